' Keeps WizFormat entities, sorts them by ID, name or spec, and pairs Add and Remove with optional
' changes to the WizFormats set on bsGlobals.AutomationDB. Lookup goes by FormatName, not by an
' ID, and ignores letter case.
Option Compare Text
Option Strict On

Imports System.Linq

Public Class WizFormats_List
    Inherits clsBaseList(Of WizFormat)

    Public Sub New(psList As List(Of WizFormat))

        Me.SetList = psList

    End Sub

    Public Sub New()


    End Sub

    Public Enum SortFields
        FORMATID
        FORMATNAME
        FORMATSPEC
    End Enum

    Public Sub Sortme(psSortedField As SortFields)
        ' Each case copies the items, sorts the copy ascending and writes it back through SetList.
        ' An exception, such as a FormatName or FormatSpec of Nothing on the left side, is
        ' reported and leaves the old order. Option Compare Text does not change String.CompareTo.
        Try
            Select Case psSortedField
                Case SortFields.FORMATID
                    Dim newlist = (From aItem In Me).ToList()
                    newlist.Sort(Function(x As WizFormat,
                                           y As WizFormat) x.FormatID.CompareTo(y.FormatID))
                    Me.SetList = newlist

                Case SortFields.FORMATNAME
                    Dim newlist = (From aItem In Me).ToList()
                    newlist.Sort(Function(x As WizFormat,
                                           y As WizFormat) x.FormatName.CompareTo(y.FormatName))
                    Me.SetList = newlist

                Case SortFields.FORMATSPEC
                    Dim newlist = (From aItem In Me).ToList()
                    newlist.Sort(Function(x As WizFormat,
                                           y As WizFormat) x.FormatSpec.CompareTo(y.FormatSpec))
                    Me.SetList = newlist
            End Select
        Catch ex As Exception
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    Public Overloads Function Add(psEntity As WizFormat, bAddToDB As Boolean) As clsReturnValueBase

        Dim sReturnValue As New clsReturnValueBase

        Call MyBase.Add(psEntity)

        If bAddToDB Then bsGlobals.AutomationDB.WizFormats.Add(psEntity)

        Return sReturnValue
    End Function

    Public Overloads Function Retrieve(objGUID As String) As WizFormat

        ' Both sides are upper-cased, so "abc" finds a FormatName of "ABC". A Nothing objGUID or
        ' FormatName throws here and is not caught. The first match wins, and no match gives the
        ' default.
        Return Me.ToList().Find(Function(x As WizFormat) x.FormatName.ToUpper = objGUID.ToUpper)

    End Function

    Public Overloads Function Remove(objItem As WizFormat, bDeleteFromDatabase As Boolean) As clsReturnValueBase

        Dim sReturnValue As New clsReturnValueBase

        ' The in-memory removal comes first, so an exception from the database Remove reaches the
        ' caller with the item already gone from the list.
        MyBase.Remove(objItem)

        If bDeleteFromDatabase Then bsGlobals.AutomationDB.WizFormats.Remove(objItem)

        Return sReturnValue
    End Function
End Class
