Option Compare Text

Imports System.ComponentModel
Imports System.IO

Partial Public Class clsInterface
    Implements INotifyPropertyChanged


    '------------------------------------[ START OF CODE SECTION ]------------------------------------
    '
    '   Assembly GUID Functions Used In The SLD Program To Look For N/C Code
    '
    '       Application      : SLD Design Tool.
    '
#Region "PartDatabase & RabbitCalculation Assembly GUID Functions"

    ' Returns the NC Code associated with a shape based on the
    ' assemblyGUID of the shape.
    '
    Public Function ReturnNCCodeExtension(ByVal assemblyGUID As String) As String
        Dim NCCodeExtension As String = ""
        Dim NCCodeExtensionList As List(Of String)
        Try

            ' Only the first returned row is used; an empty result or an error gives an empty
            ' string.
            NCCodeExtensionList = AutomationDB.sp_JobRecords_ReturnNCCodeExtension(assemblyGUID).ToList

            ' If the record was returned then set the return string.
            If NCCodeExtensionList.Count > 0 Then NCCodeExtension = NCCodeExtensionList.Item(0)
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return NCCodeExtension
    End Function

#End Region
    '
    ' PartDatabase & RabbitCalculation Assembly GUID Functions - End Of Region
    '
    '
    '-------------------------------------[ END OF CODE SECTION ]-------------------------------------

    '------------------------------------[ START OF CODE SECTION ]------------------------------------
    '
    '   Job Record Function Region, This section has all Job Records Related Functions.
    '
    '       Application      : SLD Design Tool.
    '
#Region "Job Record Functions"
    Public Function Job_Function_ReturnJobList() As List(Of spGetJobRecords_Result)
        Dim ReturnJobList As New List(Of spGetJobRecords_Result)
        Try
            ' On error an empty list is returned.
            ReturnJobList = AutomationDB.spGetJobRecords().ToList
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnJobList
    End Function


    ' Gets a job record from the database using the assemblyGut passed in by the calling process.
    '
    ' psSortedField  : What part record field list to sort by ?
    ' Return Values  : A return status object
    '
    Function Job_Function_GetJobRecordAndAllChildRecords(ByVal psJobGUID As String, ByVal UseRecordLocksIfRequired As Boolean, Optional ByVal psSortedField As PartRecord_List.SortFields = PartRecord_List.SortFields.PartNum) As clsReturnValueBase
        ' Loads the job, its dynamic variables and its parts into the containers; ReturnStatus is
        ' True only when the job row was found.
        Dim ReturnStatus As New clsReturnValueBase
        Dim LockedList As New List(Of JobRecord)
        Try
            ' With managed locking on and locks requested, the job is editable only if the lock
            ' procedure returns the row. An empty result means another system holds the lock, so
            ' the job is read again without locking and opened read-only.
            If SysDef.ManagedRecordLocking And UseRecordLocksIfRequired = True Then
                ClearMyLocks()
                ' Runs before every managed lock request, including a reload of the job already
                ' open.
                LockedList = AutomationDB.sp_JobRecord_SelectRow_and_Lock(psJobGUID, objCommonSettings.SystemName).ToList
                If LockedList.Count = 0 Then
                    LockedList = Nothing
                    LockedList = AutomationDB.sp_JobRecord_SelectRow(psJobGUID, System.Data.Entity.Core.Objects.MergeOption.OverwriteChanges).ToList
                    ' Both flags set to True mark the loaded job and its parts as read-only. The
                    ' flags change only on the managed-locking path, so with locking off they keep
                    ' whatever value they had.
                    EntityRecordLockStatus.PartRecord = True
                    EntityRecordLockStatus.JobRecord = True
                    ' this job is locked by someone else or may be this user just refreshed the page without closing it properly.
                    ' the job is opened in read only mode and the locked event is raised.

                    Dim lockedData As New JobLockedData
                    ' If the plain read also returns nothing, the job does not exist, no event is
                    ' raised and the function returns a False status.
                    If LockedList.Count > 0 Then
                        lockedData.JobName = LockedList(0).JobName.ToString
                        lockedData.LockedBy = LockedList(0).LockedBy
                        lockedData.LockedAt = LockedList(0).LockedAtTimeStamp.ToString
                        RaiseEvent JobLocked(lockedData)
                    End If
                Else
                    RaiseEvent JobUnlocked()
                    EntityRecordLockStatus.PartRecord = False
                    EntityRecordLockStatus.JobRecord = False
                End If
            Else ' not managed record locking
                LockedList = AutomationDB.sp_JobRecord_SelectRow(psJobGUID).ToList
                ' Without managed locking JobUnlocked is always raised, so listeners treat the job
                ' as editable.
                RaiseEvent JobUnlocked()
            End If
            ' When no row comes back, the job and part containers keep their previous contents and
            ' only the returned status shows the failure.
            If LockedList.Count > 0 Then
                ' Records were returned from the database.
                If SysDef.ManagedRecordLocking And UseRecordLocksIfRequired = True Then
                    Me.RefreshJob()
                End If
                Me.Container_JobRecord = LockedList.First

                If SysDef.ManagedRecordLocking And UseRecordLocksIfRequired = True Then
                    Me.RefreshJob()
                End If
                'Call to set the part editing area for DynamicVariables.
                Me.Entity_List_DynamicVariables.SetList = AutomationDB.sp_DynVars_Get_By_Job(psJobGUID).ToList
                ' Dynamic variables are kept in descending SortID order.
                Me.Entity_List_DynamicVariables.SortMe(DynVar_List.SortFields.SortID, DynVar_List.SortOrderEnum.DES)

                Me.Entity_List_PartRecord.SetList = AutomationDB.sp_PartRecord_SelectAll_By_Job(psJobGUID).ToList
                ' Renumbering runs before the sort, so PartNum follows the order the procedure
                ' returned the rows. Rows numbered 2, 5, 9 become 1, 2, 3; the PartNum sort keeps
                ' that order, while the PartMaterial sort reorders the parts but keeps the new
                ' numbers.
                PartRecord_Function_RenumberParts()
                If psSortedField = PartRecord_List.SortFields.PartNum Then
                    Me.Entity_List_PartRecord.SortMe(PartRecord_List.SortFields.PartNum)
                Else
                    Me.Entity_List_PartRecord.SortMe(PartRecord_List.SortFields.PartMaterial)
                End If

                ReturnStatus.ReturnStatus = True

            Else
                ' No records were returned.
                ReturnStatus.ReturnStatus = False
            End If
        Catch ex As Exception
            ' Errors here and in the other methods of this class are logged and not rethrown; the
            ' caller sees only the return value in its state at the point of failure.
            ReturnStatus.ReturnStatus = False
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        ' Return the status object.
        Return ReturnStatus
    End Function


    '
    ' This Function Will Populate a Job Record Object and Passes Back JobRecordName By Assembly GUID.
    '   psJobGUID - The assembly GUID of the job record
    ' This function returns the JobName to the calling class id found
    Function Job_Function_GetJobNameFromJobGUID(ByVal psJobGUID As String) As clsReturnValueBase
        Dim ReturnStatus As New clsReturnValueBase
        ' The query runs outside the Try, so a database error here reaches the caller instead of
        ' being logged.
        Dim JobRecord As List(Of JobRecord) = AutomationDB.sp_JobRecord_SelectRow(psJobGUID).ToList
        Dim JobRecordItem As New JobRecord(Container_DefaultJob, True)

        Try

            If JobRecord.Count > 0 Then
                JobRecordItem = JobRecord.ToList.First
                ' The job name and the found status are copied into the returned object; when no
                ' row is found ReturnValueString keeps its default.
                ReturnStatus.ReturnValueString = JobRecordItem.JobName
                ReturnStatus.ReturnStatus = True
            Else
                ReturnStatus.ReturnStatusMessage = "Record Not Found"
                ReturnStatus.ReturnStatus = False
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        ' Return the status object.
        Return ReturnStatus
    End Function

    '
    ' This Function Will Populate a Job Record Object By Assembly GUID and Passes It Back.
    '   psJobGUID - The assembly GUID of the job record
    Function Job_Function_GetJobRecordByGUID(ByVal psJobGUID As String) As JobRecord
        Dim DefaultJobRecord As New JobRecord(Container_DefaultJob, True)
        ' The query runs before the Try, so a database error reaches the caller.
        Dim JobRecord As List(Of JobRecord) = AutomationDB.sp_JobRecord_SelectRow(psJobGUID).ToList
        Dim JobRecordItem As New JobRecord(Container_DefaultJob, True)

        Try

            ' A missing job gives a default-built record with ReturnStatus False and "Record Not
            ' Found", not Nothing, so callers check ReturnStatus.
            If JobRecord.Count > 0 Then
                JobRecordItem = JobRecord.ToList.First
                JobRecordItem.ReturnStatus = True
            Else
                JobRecordItem.ReturnStatusMessage = "Record Not Found"
                JobRecordItem.ReturnStatus = False
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        ' Return the status object.
        Return JobRecordItem
    End Function

    '
    ' This Function Will Return the FolderGUID field of a Job Record Object based on the JOB GUID passed by the Isolated Storage
    '  psJobGUID - The assembly GUID of the job record
    Function Job_Function_GetFolderGUID(ByVal psJobGUID As String) As String
        Dim DefaultJobRecord As New JobRecord(Container_DefaultJob, True)
        Dim FolderGUID As String = ""
        ' The query runs before the Try, so a database error reaches the caller.
        Dim JobRecord As List(Of JobRecord) = AutomationDB.sp_JobRecord_SelectRow(psJobGUID).ToList
        Dim JobRecordItem As New JobRecord(Container_DefaultJob, True)

        Try

            If JobRecord.Count > 0 Then
                JobRecordItem = JobRecord.ToList.First
                FolderGUID = JobRecordItem.FolderGUID
            Else
                JobRecordItem.ReturnStatusMessage = "Record Not Found"
                JobRecordItem.ReturnStatus = False
                ' An empty string means no job row matched.
                FolderGUID = ""
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        ' Return the status object.
        Return FolderGUID
    End Function

    '
    ' This function Deletes a JobRecord from the database.
    '   psJobGUID   : Job GUID of the record to be deleted.
    Function Job_Function_DeleteJob(ByVal psJobGUID As String) As clsReturnValueBase
        Dim ReturnStatus As clsReturnValueBase
        Try
            ' If the call throws, ReturnStatus is never assigned and Nothing is returned after the
            ' error is logged.
            ReturnStatus = New clsReturnValueBase With {.ReturnInteger = AutomationDB.spDeleteJobRecord(psJobGUID)}
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnStatus
    End Function

    ''' <summary>
    ''' ReturnStatus is False only when the job row is missing. Otherwise it is True,
    ''' ReturnValueBoolean says whether the delete may go on, and ReturnValueString holds the
    ''' message to show when it may not.
    ''' </summary>
    Public Function Job_Function_Is_Job_Locked(ByVal key As String, ByVal objReturnJobRecord As JobRecord_List) As clsReturnValueBase
        Dim ReturnStatus As New clsReturnValueBase
        Dim readJobRecord As New JobRecord_List
        Dim lockedJobRecord As New JobRecord_List
        Try
            readJobRecord.SetList = AutomationDB.sp_JobRecord_SelectRow(key).ToList
            If readJobRecord.Count > 0 Then
                ' The lock flag read here can change before the lock call below, so an empty
                ' result from the lock procedure is also treated as a lock held by someone else.
                If readJobRecord(0).RecordLocked = False Then

                    ' lock the record and proceed with the delete of folder and database objects.
                    lockedJobRecord.SetList = AutomationDB.sp_JobRecord_SelectRow_and_Lock(key, objCommonSettings.SystemName).ToList

                    If lockedJobRecord.Count > 0 Then
                        ' job was locked on sq server and brought back here by sp.
                        ReturnStatus.ReturnStatus = True
                        ReturnStatus.ReturnValueBoolean = True
                        ' Only a job locked by this call is added to objReturnJobRecord; a job
                        ' this machine had already locked is allowed through without being added.
                        objReturnJobRecord.Add(lockedJobRecord(0))
                    Else
                        ' Job could not be locked on server either it was locked or some issue..
                        ReturnStatus.ReturnStatus = True
                        ReturnStatus.ReturnValueBoolean = False
                        ReturnStatus.ReturnValueString = "The job " & readJobRecord(0).JobName & " has been locked by " & readJobRecord(0).LockedBy & " and cannot be deleted. This Delete action will be cancelled."
                    End If

                Else
                    ' is the record locked by the user trying to delete it ?
                    If readJobRecord(0).LockedBy.ToString.ToUpper <> My.Computer.Name.ToString.ToUpper() Then

                        ' tell the user you are unable to delete the job because of a lock and the user name who has
                        ' locked this job.
                        ReturnStatus.ReturnStatus = True
                        ReturnStatus.ReturnValueBoolean = False
                        ReturnStatus.ReturnValueString = "The job " & readJobRecord(0).JobName & " has been locked by " & readJobRecord(0).LockedBy & " and cannot be deleted. This Delete action will be cancelled."
                    Else
                        ' the user who is trying to delete the job is the person who has locked 
                        ' it in the first place. so give him a prompt and ask if he wants to continue deleting.
                        ReturnStatus.ReturnStatus = True
                        ReturnStatus.ReturnValueBoolean = True
                    End If
                End If
            Else
                ' Job record not found.
                ReturnStatus.ReturnStatus = False
                ReturnStatus.ReturnValueBoolean = False
                ReturnStatus.ReturnValueString = "A job in your job tree was tagged to be deleted but it could not be found in the database. Refresh your job tree and try again. This Delete action will be cancelled."
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

        Return ReturnStatus

    End Function


    ''' <summary>
    ''' This Function takes a JobRecord and tries to save it to the database
    ''' only saving it if all the basic fields have been populated.
    ''' </summary>
    ''' <param name="psJobRecord"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function Job_Function_InsertNewJobRecord(ByVal psJobRecord As JobRecord) As clsReturnValueBase
        Dim ReturnStatus As New clsReturnValueBase
        Try
            ReturnStatus.ReturnStatus = True
            ReturnStatus.ReturnStatusMessage = ""
            ' The insert receives the record as VerifyNullValues leaves it.
            psJobRecord.VerifyNullValues()
            ReturnStatus.ReturnInteger = AutomationDB.spInsertJobRecord(psJobRecord)
        Catch ex As Exception
            ' Only a thrown exception sets ReturnStatus False; the procedure result goes to
            ' ReturnInteger and is not checked here.
            ReturnStatus.ReturnStatus = False
            ReturnStatus.ReturnStatusMessage = ""
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnStatus
    End Function


    ''' <summary>
    ''' This function takes a JobRecord and attempts to save it to the database.
    ''' This function can be used to update existing job records.
    ''' </summary>
    ''' <param name="psJobRecord"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function Job_Function_UpdateJobRecord(ByVal psJobRecord As JobRecord) As clsReturnValueBase
        Try
            Dim ReturnStatus As New clsReturnValueBase
            ' The inner handler catches anything from the update, so after a failure the caller
            ' gets a status whose ReturnInteger was never set.
            Try
                psJobRecord.VerifyNullValues()
                ReturnStatus.ReturnInteger = AutomationDB.spUpdateJobRecord(psJobRecord)
            Catch ex As Exception
                ReturnStatus.ReturnStatus = False
                objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
            End Try
            ' Return the status object.
            Return ReturnStatus
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function
#End Region
    '
    ' Job Record Function Region - End Of Region
    '
    '
    '-------------------------------------[ END OF CODE SECTION ]-------------------------------------

    '------------------------------------[ START OF CODE SECTION ]------------------------------------
    '
    '   Part Record Function Region, This section has all Part Records Related Functions.
    '
    '       Application      : SLD Design Tool.
    '
#Region "Part Record Functions"
    ''' <summary>
    ''' This sub gets a list of all the parts records associated with
    ''' a certain job record using the psJobGUID passed in.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Function PartRecord_Function_Does_Job_Belong_To_Assembly(ByVal psJobGUID As String) As PartRecord_List
        '
        ' This module will check the passed in assemblyGuid to see if it 
        ' belongs to PartRecords. If it is a part in an assembly JobRecord then return the parts that belong to the assembly.
        Dim ReturnStatus As PartRecord_List = Nothing
        Dim ReturnedPartsList As New PartRecord_List
        ' Does the assemblyGUID match a PartRecord in an Assembly in the database 
        ' then return true.
        Try

            ReturnedPartsList.SetList = AutomationDB.sp_PartRecord_SelectAll_By_Assembly(psJobGUID).ToList

            ' Returns Nothing both when no parts belong to the assembly and after an error, never
            ' an empty list.
            If ReturnedPartsList.Count > 0 Then
                ReturnStatus = ReturnedPartsList
            Else
                ReturnStatus = Nothing
            End If


        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        ' Return the status object.
        Return ReturnStatus
    End Function
    '
    ' This module renumbers all parts 
    '
    Public Sub PartRecord_Function_RenumberParts()
        Try

            ' Parts are numbered from 1 in the list's current order; four parts become 1, 2, 3, 4
            ' whatever their numbers were before.
            Dim PartCount As Integer = 1
            For Each PartRecord In Entity_List_PartRecord

                ' PartNum is assigned only where it differs, so records already in place are not
                ' written.
                If PartRecord.PartNum <> PartCount Then
                    PartRecord.PartNum = PartCount
                End If
                PartCount = PartCount + 1
            Next
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Sub

    Function PartRecord_Function_ReturnPartRecord(ByVal psPartGuid As String) As PartRecord
        Dim ReturnStatus As PartRecord
        Dim PRecord As List(Of PartRecord)
        Try
            ' The GUID is trimmed before the lookup. A Nothing argument throws on Trim, which is
            ' logged, and Nothing is returned; Nothing is also returned when no row matches.
            PRecord = AutomationDB.sp_PartRecord_SelectRow(psPartGuid.Trim).ToList
            If PRecord.Count > 0 Then
                ReturnStatus = PRecord.ToList.First
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        ' Return the status object.
        Return ReturnStatus
    End Function

    Sub PartRecord_Function_GetRecord(ByVal psPartGuid As String)
        Dim PRecord As List(Of PartRecord)
        Try
            PRecord = AutomationDB.sp_PartRecord_SelectRow(psPartGuid.Trim).ToList
            If PRecord.Count > 0 Then
                ' Container_PartRecord is left unchanged when no row matches.
                Container_PartRecord = PRecord.ToList.First
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Sub

    Function PartRecord_Function_GetRecord_AndReturn(ByVal psPartGuid As String) As PartRecord
        Dim PartRecord As New PartRecord
        Dim PRecord As List(Of PartRecord)
        Try
            PRecord = AutomationDB.sp_PartRecord_SelectRow(psPartGuid.Trim).ToList
            ' Unlike PartRecord_Function_ReturnPartRecord, a missing row gives a new empty
            ' PartRecord rather than Nothing.
            If PRecord.Count > 0 Then
                PartRecord = PRecord.ToList.First
            End If

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        ' Return the status object.
        Return PartRecord
    End Function

    ''' <summary>
    ''' This function gets a list of all the part records in the database.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Function PartRecord_Function_GetAllPartRecords() As PartRecord_List
        Dim ReturnedPartsList As New PartRecord_List

        Try
            ' On error an empty list is returned, so callers cannot tell a failure from a database
            ' with no parts.
            ReturnedPartsList.SetList = AutomationDB.spGetPartRecords.ToList
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

        Return ReturnedPartsList
    End Function

    ''' <summary>
    ''' This sub gets a list of all the parts records associated with
    ''' a certain job record using the psJobGUID passed in.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Function PartRecord_Function_GetAllPartsByJobGUID_InCartKeyOrder(ByVal psJobGUID As String, ByVal psCartKey As String) As PartRecord_List
        Dim ReturnedPartsList As New PartRecord_List

        Try
            ReturnedPartsList.SetList = AutomationDB.sp_PartRecord_SelectAll_By_Job_ByGroupingKey(psJobGUID, psCartKey).ToList
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

        Return ReturnedPartsList
    End Function

    ''' <summary>
    ''' This sub gets a list of all the parts records associated with
    ''' a certain job record using the psJobGUID passed in.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Function PartRecord_Function_GetAllPartsByJobGUID(ByVal psJobGUID As String) As PartRecord_List
        Dim ReturnedPartsList As New PartRecord_List

        Try
            ReturnedPartsList.SetList = AutomationDB.sp_PartRecord_SelectAll_By_Job(psJobGUID).ToList
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

        Return ReturnedPartsList
    End Function

    Public Function PartRecord_Function_InsertNewRecord(ByVal psPartRecord As PartRecord) As clsReturnValueBase
        Dim ReturnStatus As New clsReturnValueBase
        ReturnStatus.ReturnStatus = True
        Try
            psPartRecord.VerifyNullValues()
            ReturnStatus.ReturnInteger = AutomationDB.sp_PartRecord_Insert(psPartRecord)
        Catch ex As Exception
            ReturnStatus.ReturnStatus = False
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnStatus
    End Function

    ''' <summary>
    ''' This Function updates a part in
    ''' the database with the information that is provided by the PartRecord
    ''' object that is passed into the function.
    ''' </summary>
    ''' <param name="psPartRecord"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PartRecord_Function_UpdateRecord(ByVal psPartRecord As PartRecord)
        Dim ReturnStatus As New clsReturnValueBase
        Try
            psPartRecord.VerifyNullValues()
            ReturnStatus.ReturnInteger = AutomationDB.sp_PartRecord_Update(psPartRecord)
        Catch ex As Exception
            ReturnStatus.ReturnStatus = False
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnStatus
    End Function

    Function PartRecord_Function_DoesPartRecordExist(ByVal psPartRecordGUID) As clsReturnValueBase
        Dim ReturnStatus As clsReturnValueBase
        Try
            ReturnStatus = New clsReturnValueBase
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnStatus
    End Function

    Function PartRecord_Function_DeleteAllPartsInJob(ByRef psJobGUID As String, ByVal psClearEntityList As Boolean) As clsReturnValueBase
        Dim ReturnStatus As New clsReturnValueBase
        Try
            AutomationDB.sp_PartRecord_DeleteAllByJob(psJobGUID)
            ' The in-memory list is cleared only after the delete call returns without error, and
            ' only when psClearEntityList is True; otherwise it still holds the deleted parts.
            If psClearEntityList = True Then
                Me.Entity_List_PartRecord.Clear()
            End If
        Catch ex As Exception
            ReturnStatus.ReturnStatus = False
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnStatus
    End Function

    ''' <summary>
    ''' This sub goes through all the parts in the PartRecord_List and checks
    ''' if any duplicate parts have been added to the PartRecord_List.
    ''' </summary>
    Function PartRecord_Function_DoDuplicatePartsExist() As clsReturnValueBase
        ' Compares every pair of parts, so the cost grows with the square of the part count; the
        ' result stays True once any pair matches.
        Dim ReturnStatus As New clsReturnValueBase
        ReturnStatus.ReturnValueBoolean = False
        Try

            For Each TopPartRecord In Me.Entity_List_PartRecord

                For Each BottomPartRecord In Me.Entity_List_PartRecord
                    Dim got As Boolean = False
                    ' Records with the same PartGUID are skipped, so a part is never compared with
                    ' itself. Under Option Compare Text, GUIDs that differ only in case count as
                    ' the same part.
                    If BottomPartRecord.PartGUID <> TopPartRecord.PartGUID Then
                        ' using filename without extension, both "ABC.dxf" and "ABC.txt" will give the same value and result in duplicate part
                        If Path.GetFileNameWithoutExtension(BottomPartRecord.PartName.ToString.Trim.ToUpper) = Path.GetFileNameWithoutExtension(TopPartRecord.PartName.ToString.Trim.ToUpper) Then
                            ReturnStatus.ReturnValueBoolean = True
                            got = True
                            ' Exit For leaves only the inner loop; the outer loop keeps scanning,
                            ' but the result cannot go back to False.
                            Exit For
                        End If
                    End If
                    If got Then Exit For
                Next
            Next
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return ReturnStatus
    End Function

#End Region
    '
    ' Part Record Function Region - End Of Region
    '
    '
    '-------------------------------------[ END OF CODE SECTION ]-------------------------------------
End Class
