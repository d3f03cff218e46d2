' Keeps UserButton entities, sorts them by ID, Description or Path in either direction, and pairs
' Add and Remove with optional changes to the UserButtons set on bsGlobals.AutomationDB. Each sort
' copies the items, sorts the copy and writes it back through SetList, so a sort that fails leaves
' the old order. Retrieve looks items up by their numeric ButtonsID.
Option Strict On

Imports System.Linq

Public Class UserButton_List
    Inherits clsBaseList(Of UserButton)

    Public Sub New(psList As List(Of UserButton))

        Me.SetList = psList

    End Sub

    Public Sub New()


    End Sub

    Public Enum SortFields
        BUTTONSID
        DESCRIPTION
        PATH
    End Enum

    Public Enum SortOrderEnum
        DES
        ASC
    End Enum

    ''' <summary>
    ''' ASC compares x to y, so the smallest value comes first; DES, the default, swaps the operands
    ''' and puts the largest first.
    ''' </summary>
    Public Sub Sortme(psSortedField As SortFields,
                      Optional psSortOrder As SortOrderEnum = SortOrderEnum.DES)
        ' With ButtonsID values 3, 1, 2, a call that gives no order yields 3, 2, 1, and ASC yields
        ' 1, 2, 3. Description and Path compare with culture-sensitive String.CompareTo. A value
        ' of Nothing on the side whose CompareTo is called throws into the Catch, where
        ' objErrorHandler reports it. A field that matches no Case changes nothing.
        Try
            Select Case psSortedField
                Case SortFields.BUTTONSID
                    If psSortOrder = SortOrderEnum.ASC Then
                        Dim newlist = (From aItem In Me).ToList()
                        newlist.Sort(Function(x As UserButton,
                                               y As UserButton) x.ButtonsID.CompareTo(y.ButtonsID))
                        Me.SetList = newlist
                    Else
                        Dim newlist = (From aItem In Me).ToList()
                        newlist.Sort(Function(x As UserButton,
                                               y As UserButton) y.ButtonsID.CompareTo(x.ButtonsID))
                        Me.SetList = newlist
                    End If
                Case SortFields.DESCRIPTION
                    If psSortOrder = SortOrderEnum.ASC Then
                        Dim newlist = (From aItem In Me).ToList()
                        newlist.Sort(Function(x As UserButton,
                                               y As UserButton) x.Description.CompareTo(y.Description))
                        Me.SetList = newlist
                    Else
                        Dim newlist = (From aItem In Me).ToList()
                        newlist.Sort(Function(x As UserButton,
                                               y As UserButton) y.Description.CompareTo(x.Description))
                        Me.SetList = newlist
                    End If

                Case SortFields.PATH
                    If psSortOrder = SortOrderEnum.ASC Then
                        Dim newlist = (From aItem In Me).ToList()
                        newlist.Sort(Function(x As UserButton,
                                               y As UserButton) x.Path.CompareTo(y.Path))
                        Me.SetList = newlist
                    Else
                        Dim newlist = (From aItem In Me).ToList()
                        newlist.Sort(Function(x As UserButton,
                                               y As UserButton) y.Path.CompareTo(x.Path))
                        Me.SetList = newlist
                    End If
            End Select
        Catch ex As Exception
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    Public Overloads Function Add(psEntity As UserButton, bAddToDB As Boolean) As clsReturnValueBase

        Dim sReturnValue As New clsReturnValueBase

        ' The item goes into memory before the database set. If that Add throws, the item stays
        ' here and the exception propagates. The return value is a new clsReturnValueBase with
        ' nothing set on it here.
        Call MyBase.Add(psEntity)

        If bAddToDB Then bsGlobals.AutomationDB.UserButtons.Add(psEntity)

        Return sReturnValue
    End Function

    Public Overloads Function Retrieve(objGUID As Long) As UserButton

        ' Does a linear search of a ToList snapshot for the first ButtonsID equal to objGUID; no
        ' match yields the default value.
        Return Me.ToList().Find(Function(x As UserButton) x.ButtonsID = objGUID)

    End Function

    Public Overloads Function Remove(objItem As UserButton, bDeleteFromDatabase As Boolean) As clsReturnValueBase

        Dim sReturnValue As New clsReturnValueBase

        ' The item leaves the list first and stays removed even if the database Remove below
        ' throws.
        MyBase.Remove(objItem)

        If bDeleteFromDatabase Then bsGlobals.AutomationDB.UserButtons.Remove(objItem)

        Return sReturnValue
    End Function
End Class
