' Wraps the shared AutomationDB database context for the rest of the interface class: thin calls
' to batch-list and reserved-word stored procedures, proxy and change-detection switches, and the
' save, rollback and pending-change checks over the context's change tracker. SaveChanges works
' with RollBack, RollBackAllChanges and RefreshJob. When managed record locking is on, it reverts
' one locked entity type before saving and reloads the job records after. RecreateContextObject
' swaps AutomationDB for a fresh context, so callers hold whichever context the field points to at
' the time. The job and label lookups run stored procedures and return records or lists from them.
Option Compare Text

Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Reflection

Partial Public Class clsInterface
    Implements INotifyPropertyChanged

#Region " BatchList Object - USES SPROCS "

    ''' <summary>
    ''' CLng turns the string argument into the Long that the delete procedure takes, so a
    ''' non-numeric value throws InvalidCastException. The Catch block reports it, and the function
    ''' then ends without a Return, so the caller gets Nothing rather than a return object.
    ''' </summary>
    Public Function BatchList_Function_DeleteRecord(ByRef sGUID As String) As clsReturnValueBase
        Try

            Dim objReturnvalue As New clsReturnValueBase

            AutomationDB.spDeleteBatchList(CLng(sGUID))

            Return objReturnvalue

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodInfo.GetCurrentMethod.DeclaringType.FullName, MethodInfo.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    Public Function BatchList_Function_GetRecord() As clsReturnValueBase
        Try

            Dim objReturnvalue As New clsReturnValueBase
            AutomationDB.spGetBatchLists()

            Return objReturnvalue

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodInfo.GetCurrentMethod.DeclaringType.FullName, MethodInfo.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    Public Function BatchList_Function_GetBatchListByBatchGUID(ByVal psBatchGUID) As clsReturnValueBase
        Try
            Dim objReturnValue As New clsReturnValueBase

            ' The list is cleared first so that it never keeps rows from an earlier batch. ToList
            ' runs the stored procedure at once and hands SetList a finished list rather than a
            ' deferred query.
            Entity_List_BatchList.Clear()
            Entity_List_BatchList.SetList = AutomationDB.sp_BatchLists_GetListByBatchJobGUID(psBatchGUID).ToList

            Return objReturnValue
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodInfo.GetCurrentMethod.DeclaringType.FullName, MethodInfo.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Unlike the single-record delete, this passes the string straight to the procedure without
    ''' converting it to a number.
    ''' </summary>
    Public Function BatchedJobs_Function_Delete_Jobs_From_BatchList_By_BatchGUID(ByRef sGUID As String) As clsReturnValueBase
        Try
            Dim objReturnvalue As New clsReturnValueBase

            AutomationDB.spDeleteBatchListJobsByBatchGUID(sGUID)

            Return objReturnvalue

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodInfo.GetCurrentMethod.DeclaringType.FullName, MethodInfo.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

#End Region

#Region " Utilities "

    Public Function IsReservedWord(psString As String) As clsReturnValueBase
        Try
            Dim objReturnValue As New clsReturnValueBase

            ' Count runs the procedure. Any row returned marks the word as reserved, and zero rows
            ' gives False. If the call throws, the error is reported and the function returns
            ' Nothing.
            If AutomationDB.sp_ReservedWords_GetRow(psString).Count > 0 Then
                objReturnValue.ReturnValueBoolean = True
            Else
                objReturnValue.ReturnValueBoolean = False
            End If

            Return objReturnValue
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodInfo.GetCurrentMethod.DeclaringType.FullName, MethodInfo.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    Public Function SetGenerateProxyEntitiesFlag(ByVal value As Boolean)
        ' The flag only affects entities loaded after it is set; entities already in memory keep
        ' whatever type they were created with.
        AutomationDB.Configuration.ProxyCreationEnabled = value
    End Function

    Public Function GetGenerateProxyEntitiesFlag() As Boolean
        Return AutomationDB.Configuration.ProxyCreationEnabled
    End Function

#End Region

    ''' <summary>
    ''' Reload overwrites each entry's current values with the database values and marks it
    ''' Unchanged, so any pending edits to these records are lost. Any exception from a reload is
    ''' caught and discarded, so a failure leaves the remaining reloads skipped without telling the
    ''' caller.
    ''' </summary>
    Public Sub RefreshJob()
        Try
            AutomationDB.Entry(Container_JobRecord).Reload()
            AutomationDB.Entry(Container_PartRecord).Reload()
            AutomationDB.Entry(Entity_List_JobRecord).Reload()
            AutomationDB.Entry(Entity_List_PartRecord).Reload()

        Catch ex As Exception

        End Try

    End Sub

#Region " Context Management "

    ''' <summary>
    ''' This detaches all objects from the current database context, creates a new context, and reattaches the objects to it.
    ''' </summary>
    ''' <remarks>FORGIVE ME FATHER FOR I have sinned</remarks>
    Public Sub RecreateContextObject()
        ' Change detection is switched off on the old context so that detaching many entries does
        ' not trigger repeated scans. The old context is then thrown away with the setting still
        ' off.
        RaiseEvent RecreateContextObjectStart()
        AutomationDB.Configuration.AutoDetectChangesEnabled = False

        Try
            'Iterate through all entity objects in the interface, detaching them from the current context object

            For Each item In Entity_List_FolderStructures
                ' Each entity is detached from the old context before it is dropped, because an
                ' entity tracked by one context cannot be attached to another.
                AutomationDB.Entry(item).State = EntityState.Detached
            Next

            For Each item In Entity_List_DynamicVariables
                AutomationDB.Entry(item).State = EntityState.Detached
            Next

            For Each item In Entity_List_tagVar
                AutomationDB.Entry(item).State = EntityState.Detached
            Next

            For Each item In Entity_List_WizFormats
                AutomationDB.Entry(item).State = EntityState.Detached
            Next

            AutomationDB.Entry(Container_DefaultJob).State = EntityState.Detached
            AutomationDB.Entry(SysDef).State = EntityState.Detached
            AutomationDB.Entry(Container_LabelCaptions).State = EntityState.Detached

            'Create a new context object
            AutomationDB = Nothing
            ' The new context starts with default configuration, so the proxy flag and change
            ' detection have to be set again from the settings here.
            AutomationDB = New CurrentDatabase(objCommonSettings.DatabaseSettings.CurrentlyActiveDatabase, False)

            If objCommonSettings.DynamicProxyEnabled = True Then
                SetGenerateProxyEntitiesFlag(True)
            Else
                SetGenerateProxyEntitiesFlag(False)
            End If
            AutomationDB.Configuration.AutoDetectChangesEnabled = True

            'Reattach entity objects to the new context object

            For Each item In Entity_List_FolderStructures
                ' Each attach has its own Try so that one entity whose key is already tracked,
                ' which raises InvalidOperationException, is reported and skipped while the rest
                ' are still attached.
                Try
                    AutomationDB.FolderStructures.Attach(item)
                Catch ex As InvalidOperationException
                    objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodInfo.GetCurrentMethod.DeclaringType.FullName, MethodInfo.GetCurrentMethod.Name, False, "Reattaching a folder structure entity object"))
                End Try
            Next

            For Each item In Entity_List_DynamicVariables
                Try
                    AutomationDB.DynVars.Attach(item)
                Catch ex As InvalidOperationException
                    objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodInfo.GetCurrentMethod.DeclaringType.FullName, MethodInfo.GetCurrentMethod.Name, False, "Reattaching a dynamic variable entity object"))
                End Try
            Next

            For Each item In Entity_List_tagVar
                Try
                    AutomationDB.TagVars.Attach(item)
                Catch ex As InvalidOperationException
                    objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodInfo.GetCurrentMethod.DeclaringType.FullName, MethodInfo.GetCurrentMethod.Name, False, "Reattaching a tagged variable entity object"))
                End Try
            Next

            For Each item In Entity_List_WizFormats
                Try
                    AutomationDB.WizFormats.Attach(item)
                Catch ex As InvalidOperationException
                    objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodInfo.GetCurrentMethod.DeclaringType.FullName, MethodInfo.GetCurrentMethod.Name, False, "Reattaching an import wizard format entity object"))
                End Try
            Next

            ' These three single records are attached without a per-item Try, so a failure here
            ' falls to the outer Catch and leaves any later ones unattached.
            AutomationDB.JobDefaults.Attach(Container_DefaultJob)
            AutomationDB.SystemDefaults.Attach(SysDef)
            AutomationDB.LabelCaptions.Attach(Container_LabelCaptions)

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodInfo.GetCurrentMethod.DeclaringType.FullName, MethodInfo.GetCurrentMethod.Name, False, ""))
        End Try

        ' Raised outside the Try, so listeners get the completion event even when recreation
        ' failed part way.
        RaiseEvent RecreateContextObjectComplete()
    End Sub

    ''' <summary>
    ''' With detection off, edits to plain non-proxy entities are not seen by ChangeTracker.Entries
    ''' or SaveChanges until detection is turned back on.
    ''' </summary>
    Public Sub SetAutoDetectChanges(ByVal psValue As Boolean)
        AutomationDB.Configuration.AutoDetectChangesEnabled = psValue
    End Sub

    ''' <summary>
    ''' Calls the SaveChanges function of the dbContext and grabs the number of records affected by the update
    ''' </summary>
    ''' <remarks>OVERLOADED</remarks>
    Public Sub SaveChanges(ByVal psCallingFunction As String)

        Dim dtStartTime As DateTime
        Dim dtEndTime As DateTime

        dtStartTime = Now

        Try
            Dim lcount As Long

            ' Because of the ElseIf chain, only the first locked type is rolled back, in the order
            ' JobRecord, Materials, Scrap, PartRecord. For example, if both Materials and Scrap
            ' are locked, only Materials changes are reverted and Scrap changes are still saved.
            If SysDef.ManagedRecordLocking = True Then
                If EntityRecordLockStatus.JobRecord = True Then
                    RollBack("JobRecord")
                ElseIf EntityRecordLockStatus.Materials = True Then
                    RollBack("Materials")
                ElseIf EntityRecordLockStatus.Scrap = True Then
                    RollBack("Scrap")
                ElseIf EntityRecordLockStatus.PartRecord = True Then
                    RollBack("PartRecord")
                End If

            End If

            ' SaveChanges returns the number of rows written, and the modified-date event is
            ' raised only when that is above zero.
            lcount = AutomationDB.SaveChanges

            If lcount > 0 Then
                RaiseEvent UpdateDateModified()
            End If

            If SysDef.ManagedRecordLocking = True Then
                RefreshJob()
            End If
        Catch ex As System.Data.Entity.Infrastructure.DbUpdateConcurrencyException
            RollBackAllChanges()
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, psCallingFunction, MethodInfo.GetCurrentMethod.DeclaringType.FullName, MethodInfo.GetCurrentMethod.Name, False, ""))
        End Try

        dtEndTime = Now

        dtEndTime.Subtract(dtStartTime)

    End Sub

    Public Sub RollBack(ByVal objEntityType As String)
        Dim lEntries As List(Of System.Data.Entity.Infrastructure.DbEntityEntry)

        ' The entries are copied with ToList before the loop, because changing entry states while
        ' enumerating the change tracker would alter the collection being read.
        lEntries = (From x In AutomationDB.ChangeTracker.Entries Where x.State <> EntityState.Unchanged).ToList

        For Each entry In lEntries
            ' Matching relies on each entity's ToString text, which by default is its type name,
            ' and a proxy type name includes the entity name. Matching is a case-insensitive
            ' substring test, so "Scrap" matches any type whose name contains SCRAP.
            If entry.Entity.ToString.ToUpper.Contains(objEntityType.ToString.ToUpper) Then
                Select Case entry.State
                    Case EntityState.Deleted
                        ' Each state is undone in its own way: a pending delete is cancelled by
                        ' returning it to Unchanged, a pending insert is dropped by detaching it,
                        ' and an edit is undone by copying the original values back before marking
                        ' it Unchanged.
                        entry.State = EntityState.Unchanged
                    Case EntityState.Added
                        entry.State = EntityState.Detached
                    Case EntityState.Modified
                        entry.CurrentValues.SetValues(entry.OriginalValues)
                        entry.State = EntityState.Unchanged
                End Select
            End If
        Next
    End Sub

    Public Function RollBackAllChanges() As String
        Dim lEntries As List(Of System.Data.Entity.Infrastructure.DbEntityEntry)
        Dim sResult As String = ""

        lEntries = (From x In AutomationDB.ChangeTracker.Entries Where x.State <> EntityState.Unchanged).ToList

        For Each entry In lEntries
            Select Case entry.State
                Case EntityState.Deleted
                    entry.State = EntityState.Unchanged
                    ' Each reverted entry adds one line to the result. For example, one modified
                    ' and one added entry give two lines, and an empty string means there was
                    ' nothing to revert.
                    sResult &= "A record has been deleted from the table " & entry.Entity.ToString.Trim & vbCrLf
                Case EntityState.Added
                    entry.State = EntityState.Detached
                    sResult &= "A new record has been add to table " & entry.Entity.ToString.Trim & vbCrLf
                Case EntityState.Modified
                    entry.CurrentValues.SetValues(entry.OriginalValues)
                    entry.State = EntityState.Unchanged
                    sResult &= "A record in table " & entry.Entity.ToString.Trim & " has been modified" & vbCrLf
            End Select
        Next
        Return sResult
    End Function

    ''' <summary>
    ''' Checks the object state of each monitored context object.  Those with an ObjectState different from ObjectState.Unchanged are collected and 
    ''' a response based on the ObjectState is sent back to the calling procedure.  No value is returned if the ObjectState is Unchanged for all monitored context objects
    ''' </summary>
    ''' <returns>String - a string indicating the status of the monitored context object if it is different from ObjectState.Unchanged</returns>
    ''' <remarks>Used to query database a string to the calling function about the pending change status of the returned context object. 
    ''' </remarks>
    Function QueryPendingChanges() As String
        ' Reading Entries runs change detection first when auto-detect is on, so the report also
        ' covers plain property edits made since the last save.
        Dim lEntries As List(Of System.Data.Entity.Infrastructure.DbEntityEntry) = (From x In AutomationDB.ChangeTracker.Entries Where x.State <> EntityState.Unchanged).ToList
        Dim sResult As String = ""

        ' Only reports; no entry's state is changed. An empty result means every tracked entry is
        ' Unchanged.
        For Each entry In lEntries
            Select Case entry.State
                Case EntityState.Added
                    sResult &= "A new record has been add to table " & entry.Entity.ToString.Trim & vbCrLf
                Case EntityState.Deleted
                    sResult &= "A record has been deleted from the table " & entry.Entity.ToString.Trim & vbCrLf
                Case EntityState.Modified
                    sResult &= "A record in table " & entry.Entity.ToString.Trim & " has been modified" & vbCrLf
            End Select
        Next
        Return sResult
    End Function

    Private Sub QuerySavedRecords(objEntries As IEnumerable(Of System.Data.Entity.Infrastructure.DbEntityEntry))

        Dim lRecords As List(Of Data.Entity.Infrastructure.DbEntityEntry)

        Try

            'Returns a collection of changed entity objects
            lRecords = objEntries.ToList

            For Each item In lRecords
                item.GetDatabaseValues()
            Next

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodInfo.GetCurrentMethod.DeclaringType.FullName, MethodInfo.GetCurrentMethod.Name, False, ""))
        End Try

    End Sub

    ''' <summary>
    ''' Queries the database for entity being changed (check for refreshing data from the database
    ''' </summary>
    ''' <param name="psCallingFunction">Pass a String value so you can figure out which one is calling this function</param>
    ''' <returns>Boolean value - true means reload data into memory using procedures in GUI, otherwise reload</returns>
    Public Function RefreshConflicts(ByVal psCallingFunction As String) As Boolean
        Try
            Dim lEntries As List(Of System.Data.Entity.Infrastructure.DbEntityEntry)
            lEntries = AutomationDB.ChangeTracker.Entries.ToList

            For Each entry In lEntries
                ' RefreshContext is applied to every tracked entry, including unchanged ones. The
                ' result is then whether any entry is still Added, Modified or Deleted after the
                ' refresh.
                AutomationDB.RefreshContext(entry)
            Next

            Return AutomationDB.ChangeTracker.Entries.Any(Function(e) e.State = EntityState.Added OrElse e.State = EntityState.Modified OrElse e.State = EntityState.Deleted)
        Catch ex As Exception
            ' After reporting, the Boolean function ends without a Return, so it yields False.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodInfo.GetCurrentMethod.DeclaringType.FullName, MethodInfo.GetCurrentMethod.Name, False, "The original calling function was " & psCallingFunction))
        End Try

    End Function

    Function HasUnsavedChanges() As Boolean
        Try
            'returns true if changes were detected and false if no changes were detected
            Return AutomationDB.ChangeTracker.Entries.Any(Function(e) e.State = EntityState.Added OrElse e.State = EntityState.Modified OrElse e.State = EntityState.Deleted)
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodInfo.GetCurrentMethod.DeclaringType.FullName, MethodInfo.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    Public Function QuerySavedRecords() As Boolean
        Try

            'Returns a list of the updated, deleted, and new objects in the context object
            Dim lEntries As List(Of System.Data.Entity.Infrastructure.DbEntityEntry) = AutomationDB.ChangeTracker.Entries.ToList

            For Each entry In lEntries
                Select Case entry.State
                    Case EntityState.Added, EntityState.Deleted
                    Case EntityState.Modified
                End Select
            Next

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodInfo.GetCurrentMethod.DeclaringType.FullName, MethodInfo.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

#End Region

#Region "Job and Label"

    Public Function GetjobGUIDFromFolderGUID(psFolderGUID As String, psJobName As String) As JobRecord
        ' The returned record starts as a copy built from the default job, with ReturnInteger -1.
        ' It keeps that value when the procedure throws, since the Catch block is empty, and when
        ' the folder has jobs but none has the given name.
        Dim objJobRecord As New JobRecord(Container_DefaultJob, False)
        objJobRecord.ReturnInteger = -1

        Try

            Dim lJobs = (From x In AutomationDB.sp_JobRecord_SelectRowsByFolderGUID(psFolderGUID)).ToList
            If lJobs.Count > 0 Then
                For Each item In lJobs
                    ' Under Option Compare Text this comparison ignores case. If several jobs
                    ' share the name, the last one wins. For example, in a folder of 3 jobs where
                    ' one is named "Alpha", asking for "ALPHA" returns that job with ReturnInteger
                    ' 3, which is the folder's job count and not the number of matches.
                    If item.JobName.ToString.ToUpper = psJobName.ToString.ToUpper Then

                        objJobRecord = item
                        objJobRecord.ReturnStatus = True
                        objJobRecord.ReturnInteger = lJobs.Count
                    End If
                Next
            Else
                ' An empty folder is a successful lookup with a count of 0, which callers can tell
                ' apart from the -1 of a failed or unmatched search.
                objJobRecord.ReturnStatus = True
                objJobRecord.ReturnInteger = 0
            End If
        Catch ex As Exception
        End Try
        Return objJobRecord
    End Function

    Public Function LabelConfiguration_GetLabelConfigsByJobGUID(ByVal psJobGUID As String) As List(Of LabelConfiguration)

        Dim lConfigs = (From x In AutomationDB.sp_XREF_SelectConfigsByJobGUID(psJobGUID)).ToList

        ' Returns Nothing rather than an empty list when the job has no configurations, so callers
        ' must check for Nothing before iterating. Exceptions are not caught here.
        If lConfigs.Count > 0 Then
            Return lConfigs
        Else
            Return Nothing
        End If

    End Function

    Public Function LabelConfiguration_GetAllLabelConfigs() As List(Of LabelConfiguration)
        Dim lConfigs = (From x In AutomationDB.spGetLabelConfigurations()).ToList

        ' Same rule as the per-job lookup: zero configurations gives Nothing rather than an empty
        ' list.
        If lConfigs.Count > 0 Then
            Return lConfigs
        Else
            Return Nothing
        End If
    End Function

#End Region

End Class
