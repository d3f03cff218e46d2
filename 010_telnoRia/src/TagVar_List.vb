' Keeps TagVar entities, sorts them by one chosen field, and pairs Add and Remove with optional
' changes to the TagVars set on bsGlobals.AutomationDB. Option Compare Text makes the string = in
' Retrieve ignore case, but the sorts use String.CompareTo, which this option does not affect.
' Sorting copies the items, sorts the copy and writes it back through SetList.
Option Compare Text
Option Strict On

Imports System.Linq

Public Class TagVar_List
    Inherits clsBaseList(Of TagVar)

    Public Sub New(psList As List(Of TagVar))

        Me.SetList = psList

    End Sub

    Public Sub New()


    End Sub

    Public Enum SortFields
        VARNAME
        VARVALUE
        VARFORMULA
        SORTID
    End Enum

    Public Sub Sortme(psSortedField As SortFields)
        ' All cases sort ascending. An exception from a comparison, such as a VarName of Nothing
        ' on the left side, is reported through objErrorHandler before SetList runs, so the list
        ' keeps its old order.
        Try
            Select Case psSortedField
                Case SortFields.VARNAME
                    Dim newlist = (From aItem In Me).ToList()
                    newlist.Sort(Function(x As TagVar,
                                           y As TagVar) x.VarName.CompareTo(y.VarName))
                    Me.SetList = newlist

                Case SortFields.VARFORMULA
                    Dim newlist = (From aItem In Me).ToList()
                    newlist.Sort(Function(x As TagVar,
                                           y As TagVar) x.VarFormula.CompareTo(y.VarFormula))
                    Me.SetList = newlist

                Case SortFields.VARVALUE
                    Dim newlist = (From aItem In Me).ToList()
                    newlist.Sort(Function(x As TagVar,
                                           y As TagVar) x.VarValue.CompareTo(y.VarValue))
                    Me.SetList = newlist
                Case SortFields.SORTID
                    Dim newlist = (From aItem In Me).ToList()
                    newlist.Sort(Function(x As TagVar,
                                           y As TagVar) x.SortID.CompareTo(y.SortID))
                    Me.SetList = newlist
            End Select
        Catch ex As Exception
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    Public Overloads Function Add(psEntity As TagVar, bAddToDB As Boolean) As clsReturnValueBase

        Dim sReturnValue As New clsReturnValueBase

        ' The item goes into memory first; if the database Add throws, it stays in the list and
        ' the exception reaches the caller.
        Call MyBase.Add(psEntity)

        If bAddToDB Then bsGlobals.AutomationDB.TagVars.Add(psEntity)

        Return sReturnValue
    End Function

    Public Overloads Function Retrieve(objGUID As String) As TagVar

        ' Under Option Compare Text, "abc" matches a TaggedVarGUID of "ABC". The first match is
        ' returned, or the default when none matches.
        Return Me.ToList().Find(Function(x As TagVar) x.TaggedVarGUID = objGUID)

    End Function

    Public Overloads Function Remove(objItem As TagVar, bDeleteFromDatabase As Boolean) As clsReturnValueBase

        Dim sReturnValue As New clsReturnValueBase

        MyBase.Remove(objItem)

        ' Unlike Remove in the Scrap list, a failure here is not caught, and the item has already
        ' left the in-memory list.
        If bDeleteFromDatabase Then bsGlobals.AutomationDB.TagVars.Remove(objItem)

        Return sReturnValue
    End Function
End Class
