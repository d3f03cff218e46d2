' Holds DefaultDynVar records in memory and, on request, mirrors each add or remove into the
' DefaultDynVars set of the shared AutomationDB context without saving it. Sortme sorts a copy
' ascending on any one of five keys and stores it back through SetList. Retrieve finds a record by
' DynGUID, and under Option Compare Text its = test ignores case.
Option Compare Text

Public Class DefaultDynVar_List
    Inherits clsBaseList(Of DefaultDynVar)

    Enum SortFields
        ID = 0
        DYNGUID = 1
        JOBGUID = 2
        DYNVARNAME = 3
        VARVALUE = 4
    End Enum

    Public Sub New(ByVal psList As List(Of DefaultDynVar))
        Me.SetList = psList
    End Sub

    Public Sub New()
    End Sub

    'Sort our list of data
    Sub Sortme(ByVal psSortedField As SortFields)
        ' A null string key, such as a missing VarValue, throws inside Sort; the catch logs it and
        ' SetList is never reached, so the held list is unchanged.
        Try
            Dim newlist = Me.ToList
            Select Case psSortedField
                Case DefaultDynVar_List.SortFields.ID
                    newlist.Sort(Function(x, y) x.ID.CompareTo(y.ID))
                Case DefaultDynVar_List.SortFields.DYNGUID
                    newlist.Sort(Function(x, y) x.DynGUID.CompareTo(y.DynGUID))
                Case DefaultDynVar_List.SortFields.JOBGUID
                    newlist.Sort(Function(x, y) x.JobGUID.CompareTo(y.JobGUID))
                Case DefaultDynVar_List.SortFields.DYNVARNAME
                    newlist.Sort(Function(x, y) x.DynVarName.CompareTo(y.DynVarName))
                Case DefaultDynVar_List.SortFields.VARVALUE
                    newlist.Sort(Function(x, y) x.VarValue.CompareTo(y.VarValue))
            End Select
            Me.SetList = newlist
        Catch ex As Exception
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Sub

    Public Overloads Function Add(ByVal psEntity As DefaultDynVar, ByVal bAddToDB As Boolean) As clsReturnValueBase
        Dim objRet As New clsReturnValueBase

        MyBase.Add(psEntity)

        If bAddToDB Then bsGlobals.AutomationDB.DefaultDynVars.Add(psEntity)

        Return objRet

    End Function

    Public Overloads Function Retrieve(ByVal objGUID As String) As DefaultDynVar
        ' The lookup key is DynGUID, not ID; the first match is returned, or Nothing when none
        ' matches.
        Return Me.ToList.Find(Function(x) x.DynGUID = objGUID)
    End Function

    Public Overloads Function Remove(ByVal objItem As DefaultDynVar, ByVal bDeleteFromDatabase As Boolean) As clsReturnValueBase
        Dim objRet As New clsReturnValueBase
        MyBase.Remove(objItem)

        If bDeleteFromDatabase Then bsGlobals.AutomationDB.DefaultDynVars.Remove(objItem)

        Return objRet
    End Function


End Class
