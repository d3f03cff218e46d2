' Holds BatchedJob records in memory. When the flag is set, it passes the same add or remove on to
' the BatchedJobs set of the shared AutomationDB context, and no save is made here. Sortme sorts a
' copy ascending by BatchGUID or BatchName and stores it back through SetList. Retrieve looks a
' job up by BatchGUID, and Option Compare Text makes that = test ignore case.
Option Compare Text

Imports System.Data.Common
Imports System.Data.Entity

Public Class BatchedJob_List
    Inherits clsBaseList(Of BatchedJob)

    Enum SortFields
        BATCHGUID = 0
        BATCHNAME = 1
    End Enum

    Public Sub New(ByVal psList As List(Of BatchedJob))
        Me.SetList = psList
    End Sub

    Public Sub New()
    End Sub

    'Sort our list of data
    Sub Sortme(ByVal psSortedField As SortFields)
        ' A null BatchName makes CompareTo throw; the error goes to objErrorHandler and SetList is
        ' skipped, so the old order stays.
        Try
            Dim newlist = Me.ToList
            Select Case psSortedField
                Case BatchedJob_List.SortFields.BATCHGUID
                    newlist.Sort(Function(x, y) x.BatchGUID.CompareTo(y.BatchGUID))
                Case BatchedJob_List.SortFields.BATCHNAME
                    newlist.Sort(Function(x, y) x.BatchName.CompareTo(y.BatchName))
            End Select
            Me.SetList = newlist
        Catch ex As Exception
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    Public Overloads Function Add(ByVal psEntity As BatchedJob, ByVal bAddToDB As Boolean) As clsReturnValueBase
        Dim objRet As New clsReturnValueBase

        MyBase.Add(psEntity)

        If bAddToDB Then bsGlobals.AutomationDB.BatchedJobs.Add(psEntity)

        Return objRet

    End Function

    Public Overloads Function Retrieve(ByVal objGUID As String) As BatchedJob
        ' Gives the first match, or Nothing if no job has that BatchGUID.
        Return Me.ToList.Find(Function(x) x.BatchGUID = objGUID)
    End Function

    Public Overloads Function Remove(ByVal objItem As BatchedJob, ByVal bDeleteFromDatabase As Boolean) As clsReturnValueBase
        Dim objRet As New clsReturnValueBase
        MyBase.Remove(objItem)

        If bDeleteFromDatabase Then bsGlobals.AutomationDB.BatchedJobs.Remove(objItem)

        Return objRet
    End Function
End Class
