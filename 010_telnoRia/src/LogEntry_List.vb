' Wraps a clsBaseList of LogEntry objects with sort, lookup by LogGUID, and add or remove helpers.
' The optional flags mirror each change into the LogEntries set of bsGlobals.AutomationDB after
' the in-memory change.
Option Compare Text

Public Class LogEntry_List
    Inherits clsBaseList(Of LogEntry)

    ''' <summary>
    ''' The values are set explicitly and skip 2 and 3. Passing 2 or 3 cast to SortFields matches no
    ''' Case, so Sortme reassigns the list unchanged.
    ''' </summary>
    Enum SortFields
        LOGGUID = 0
        JOBGUID = 1
        LOGTEXT = 4
    End Enum

    Public Sub New(psList As Generic.List(Of LogEntry))
        SetList = psList
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub Sortme(psSortedField As SortFields)
        Try
            Dim newlist = Me.ToList
            Select Case psSortedField
                Case SortFields.LOGGUID
                    newlist.Sort(Function(x, y) x.LogGUID.CompareTo(y.LogGUID))
                Case SortFields.JOBGUID
                    newlist.Sort(Function(x, y) x.JobGUID.CompareTo(y.JobGUID))
                Case SortFields.LOGTEXT
                    newlist.Sort(Function(x, y) x.LogText.CompareTo(y.LogText))
            End Select
            ' This line is only reached if the sort finished, so a failed sort leaves the current
            ' order in place.
            SetList = newlist
        Catch ex As Exception
            ' Exceptions such as CompareTo on a Nothing LogText are reported here instead of
            ' reaching the caller.
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod.Name, False, ""))
        End Try
    End Sub

    Public Overloads Function Add(ByVal psEntity As LogEntry, ByVal bAddToDB As Boolean) As clsReturnValueBase
        Dim rVal As clsReturnValueBase = New clsReturnValueBase

        MyBase.Add(psEntity)

        If bAddToDB Then bsGlobals.AutomationDB.LogEntries.Add(psEntity)
        Return rVal
    End Function

    Public Overloads Function Retrieve(ByVal objGUID As String) As LogEntry
        Dim rVal As LogEntry

        ' Under Option Compare Text this match ignores case, and it yields Nothing when no entry
        ' has the given LogGUID.
        rVal = Me.ToList.Find(Function(x As LogEntry) x.LogGUID = objGUID)

        Return rVal
    End Function

    Public Overloads Function Remove(ByVal objItem As LogEntry, ByVal bDeleteFromDatabase As Boolean) As clsReturnValueBase
        Dim rVal As New clsReturnValueBase

        MyBase.Remove(objItem)
        ' The entry has already left memory even when it is kept in the database set.
        If bDeleteFromDatabase Then bsGlobals.AutomationDB.LogEntries.Remove(objItem)
        Return rVal
    End Function

End Class
