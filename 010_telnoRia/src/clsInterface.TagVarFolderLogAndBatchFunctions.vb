Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection
Imports System.Type
Imports System.Runtime.CompilerServices

Partial Public Class clsInterface : Implements INotifyPropertyChanged

#Region "Define Datastructures"

#End Region

#Region "Define List Variables"
#End Region

#Region "Tagged Var Functions"

    ''' <summary>
    ''' Returns the tag variables of one part as a new TagVar_List and leaves Entity_List_tagVar
    ''' untouched. TagVars_Function_PopulateListByPart runs the same procedure but writes into that
    ''' shared list instead.
    ''' </summary>
    Public Function TagVar_Functions_GetTaggedVarsByPart(psPartGUID As String) As TagVar_List
        ' Created before the Try so that, if the query throws, the caller still receives a list
        ' object (one that SetList never filled) rather than Nothing.
        Dim objReturn = New TagVar_List
        Try
            'find matching partGUIDs
            objReturn.SetList = bsGlobals.AutomationDB.sp_TagVars_GetByPartGUID(psPartGUID).ToList()
        Catch ex As Exception
            ' The exception is swallowed here. ReportErrorToGlobalHandler gets the exception plus
            ' the declaring type's full name and the method name as context, and its result is
            ' passed to ReportAndLogError. Execution then continues after End Try; every other
            ' Catch in this file except CreateMachinesDB's uses this same pattern.
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        Return objReturn
    End Function
    ''' <summary>
    ''' Finds the tag variables that match both a part and a variable name, and flags whether any
    ''' matched. One matching row gives Count 1 and ReturnValueBoolean True; no rows gives Count 0
    ''' and False.
    ''' </summary>
    Public Function TagVar_Functions_GetVarsByPartAndName(psPartGUID As String,
                                                          psVarName As String) As TagVar_List
        Try
            ' The procedure result is materialised with ToList and handed straight to the
            ' TagVar_List constructor, so the list exists only if the query succeeds.
            Dim objList = New TagVar_List(bsGlobals.AutomationDB.sp_TagVars_GetByPartGUIDAndVarName(psPartGUID, 
                                                                                                    psVarName).ToList())
            If objList.Count > 0 Then
                objList.ReturnValueBoolean = True
            Else
                objList.ReturnValueBoolean = False
            End If
            Return objList
        Catch ex As Exception
            ' No Return follows End Try, so on this path the function ends with Nothing instead of
            ' a list whose ReturnValueBoolean is False. Callers reading ReturnValueBoolean need to
            ' test for Nothing first.
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
    End Function


    ''' <summary>
    ''' Inserts one TagVar and passes the integer returned by spInsertTagVars back in ReturnInteger.
    ''' After an exception the result object is still returned, but ReturnInteger is never assigned.
    ''' </summary>
    Public Function TagVar_Functions_InsertNewTaggedVar(psTaggedVar As TagVar) As clsReturnValueBase
        Dim objReturn = New clsReturnValueBase

        Try

            objReturn.ReturnInteger = bsGlobals.AutomationDB.spInsertTagVars(psTaggedVar)

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        Return objReturn
    End Function
    ''' <summary>
    ''' Same shape as the insert, except the whole TagVar is handed to spUpdateTagVars. Its integer
    ''' result goes to ReturnInteger, which is left unassigned if the call throws.
    ''' </summary>
    Public Function TagVar_Functions_UpdateTaggedVars(psTaggedVar As TagVar) As clsReturnValueBase
        Dim objReturn = New clsReturnValueBase

        Try

            objReturn.ReturnInteger = bsGlobals.AutomationDB.spUpdateTagVars(psTaggedVar)

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        Return objReturn
    End Function
    ''' <summary>
    ''' Loads a part's tag variables into the class-level Entity_List_tagVar through SetList instead
    ''' of returning them. Code elsewhere in clsInterface that reads Entity_List_tagVar sees this
    ''' part's rows after the call.
    ''' </summary>
    Public Function TagVars_Function_PopulateListByPart(psPartGUID As String) As clsReturnValueBase
        Try
            ' The returned object only marks that the load ran; it carries no query data. If the
            ' query throws, the function returns Nothing, because the Return sits inside the Try.
            Dim objReturn = New clsReturnValueBase

            Entity_List_tagVar.SetList = bsGlobals.AutomationDB.sp_TagVars_GetByPartGUID(psPartGUID).ToList

            Return objReturn

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        
    End Function
    ''' <summary>
    ''' Deletes every tag variable stored for one part. psPartGUID has no declared type, so it is an
    ''' Object and is passed to sp_TagVars_DeleteByPartGUID as such.
    ''' </summary>
    Public Function TagVar_Functions_DeleteTaggedVars(psPartGUID) As clsReturnValueBase
        Dim objReturn = New clsReturnValueBase

        Try

            ' ReturnInteger holds whatever integer the delete procedure yields; it is left
            ' unassigned when the call throws.
            objReturn.ReturnInteger = bsGlobals.AutomationDB.sp_TagVars_DeleteByPartGUID(psPartGUID)

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))

        End Try
        Return objReturn
    End Function

#End Region


#Region "FolderStructure Functions"
    ''' <summary>
    ''' Inserts a FolderStructure and returns the procedure's integer in ReturnInteger. The result
    ''' object is returned even after an exception, with ReturnInteger unassigned.
    ''' </summary>
    Public Function FolderStructure_Function_Insert_New_FolderStructure(psFolderStructure As FolderStructure) As clsReturnValueBase
        Dim objReturn = New clsReturnValueBase
        Try
            objReturn.ReturnInteger = bsGlobals.AutomationDB.spInsertFolderStructure(psFolderStructure)
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        Return objReturn
    End Function

    ''' <summary>
    ''' Update counterpart of the insert above: the whole FolderStructure goes to
    ''' spUpdateFolderStructure, with the same return and failure behaviour.
    ''' </summary>
    Public Function FolderStructure_Function_Update_FolderStructure(psFolderStructure As FolderStructure) As clsReturnValueBase
        Dim objReturn = New clsReturnValueBase
        Try
            objReturn.ReturnInteger = bsGlobals.AutomationDB.spUpdateFolderStructure(psFolderStructure)
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        Return objReturn
    End Function

    ''' <summary>
    ''' Fetches one folder by GUID. When rows come back, the first one becomes the result and
    ''' ReturnStatus is True; with no rows, a new FolderStructure comes back with ReturnStatus
    ''' False. A GUID that matched two rows would yield only the first.
    ''' </summary>
    Public Function FolderStructure_Function_Get_FolderStructure(psFolderGUID As String) As FolderStructure
        ' Pre-created so the exception path still returns an object, though on that path
        ' ReturnStatus is never assigned here.
        Dim objReturn = New FolderStructure
        Try
            Dim objFolderList = New FolderStructures_List()
            objFolderList.SetList = bsGlobals.AutomationDB.sp_FolderStructure_GetRow(psFolderGUID).ToList()
            If objFolderList.Count > 0 Then
                ' Swaps the placeholder for the fetched row, so ReturnStatus is set on the row
                ' object that is actually returned.
                objReturn = objFolderList.First()
                objReturn.ReturnStatus = True
            Else
                objReturn.ReturnStatus = False
            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        Return objReturn
    End Function

    ''' <summary>
    ''' Returns the folders that sp_FolderStructures_GetAllSubordinate yields for the given GUID. If
    ''' the query throws after the list was created, the caller gets that unfilled list.
    ''' </summary>
    Public Function FolderStructure_Function_GetAllSubordinateTo(psSubordinateToGUID As String) As FolderStructures_List
        Dim objReturn As FolderStructures_List
        Try
            objReturn = New FolderStructures_List
            objReturn.SetList = bsGlobals.AutomationDB.sp_FolderStructures_GetAllSubordinate(psSubordinateToGUID).ToList()

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        Return objReturn
    End Function

#End Region

#Region "SysVarChangedEntry Functions"
    ''' <summary>
    ''' Stores one change entry, passing JobGUID, Description, Entry_Date_Time, Status and Color as
    ''' separate arguments. Other properties of SysVarChangedEntry are not sent by this call. The
    ''' function returns Nothing if the insert throws.
    ''' </summary>
    Public Function SysVarChangedEntries_Function_InsertEntry(objItem As SysVarChangedEntry) As clsReturnValueBase
        Try
            Dim MyReturn = New clsReturnValueBase

            bsGlobals.AutomationDB.sp_SysVarChangedEntries_Insert(objItem.JobGUID, objItem.Description, objItem.Entry_Date_Time, objItem.Status, objItem.Color)
            Return MyReturn
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
    End Function

    ''' <summary>
    ''' Empties the change-entry table with no job filter, unlike
    ''' SysVarChangedEntries_Function_DeleteAll, which is scoped by a job GUID.
    ''' </summary>
    Public Function SysVarChangedEntries_Function_ClearTable() As clsReturnValueBase
        Try
            Dim MyReturn = New clsReturnValueBase
            bsGlobals.AutomationDB.sp_SysVarChangedEntries_ClearTable()
            Return MyReturn
        Catch ex As Exception

            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
    End Function

    ''' <summary>
    ''' Removes change entries through a procedure that takes only the job GUID. The returned object
    ''' carries no result data, and it is Nothing if the call throws.
    ''' </summary>
    Public Function SysVarChangedEntries_Function_DeleteAll(psJobGUID As String) As clsReturnValueBase
        Try
            Dim myReturn = New clsReturnValueBase

            bsGlobals.AutomationDB.sp_SysVarChangedEntries_DeleteAll(psJobGUID)
            Return myReturn
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
    End Function

    ''' <summary>
    ''' Runs the status-update procedure for one job. Nothing comes back from the procedure into the
    ''' result object.
    ''' </summary>
    Public Function SysVarChangedEntries_Function_UpdateStatus(psJobGUID As String) As clsReturnValueBase
        Try
            Dim myReturn = New clsReturnValueBase

            bsGlobals.AutomationDB.sp_SysVarChangedEntries_UpdateStatus(psJobGUID)
            Return myReturn
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
    End Function

    ''' <summary>
    ''' Job-scoped status procedure, separate from SysVarChangedEntries_Function_UpdateStatus. As
    ''' with the others, the caller gets Nothing when it throws.
    ''' </summary>
    Public Function SysVarChangedEntries_Function_UpdateStatusFromOneToTwo(psJobGUID As String) As clsReturnValueBase
        Try
            Dim myReturn = New clsReturnValueBase

            bsGlobals.AutomationDB.sp_SysVarChangedEntries_UpdateStatusFromOneToTwo(psJobGUID)
            Return myReturn
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
    End Function

    ''' <summary>
    ''' Loads a job's entries from sp_SysVarChangedEntries_SelectAllStatusOne into the shared
    ''' Entity_List_SysVarChangedEntry instead of returning them. Callers read that field after this
    ''' returns.
    ''' </summary>
    Public Function SysVarChangedEntries_Function_SelectStatusOne(psJobGUID As String) As clsReturnValueBase
        Try
            Dim myReturn = New clsReturnValueBase
            ' Clear empties the current list object before the field is pointed at the new query
            ' result. Any other code still holding a reference to the old list therefore sees it
            ' empty.
            Entity_List_SysVarChangedEntry.Clear()
            Entity_List_SysVarChangedEntry = bsGlobals.AutomationDB.sp_SysVarChangedEntries_SelectAllStatusOne(psJobGUID).ToList()
            Return myReturn
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
    End Function

    ''' <summary>
    ''' Returns a job's rows from sp_SysVarChangedEntries_SelectDoneRecord as a plain List rather
    ''' than a wrapper class.
    ''' </summary>
    Public Function SysVarChangedEntries_Function_SelectDoneRecord(psJobGUID As String) As List(Of SysVarChangedEntry)
        Dim NEntity_List As List(Of SysVarChangedEntry)
        Try
            ' Gives the exception path an empty list to return. On success, the query's list
            ' replaces it on the next line.
            NEntity_List = New List(Of SysVarChangedEntry)
            NEntity_List = bsGlobals.AutomationDB.sp_SysVarChangedEntries_SelectDoneRecord(psJobGUID).ToList
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        Return NEntity_List
    End Function

#End Region

    ''' <summary>
    ''' Reloads MachineData from Machines.XML in the ZALRELIOWork folder. Clearing first keeps the
    ''' rows read from the file from being added to rows already held. If the file is missing or
    ''' unreadable, the error is reported and MachineData stays empty.
    ''' </summary>
    Public Sub ReInitMachineTable()
        Try
            MachineData.Clear()
            MachineData.ReadXml(bsGlobals.objCommonSettings.ZALRELIOWork & "\Machines.XML")
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try

    End Sub
    ''' <summary>
    ''' Creates Machines.XML from the current MachineData only when the file does not exist. It
    ''' returns True only when it wrote the file. If the file already exists, the If is skipped and
    ''' the function ends with the Boolean default, False, so False does not tell "already present"
    ''' from "failed".
    ''' </summary>
    Public Function CreateMachinesDB() As Boolean
        Try

            If My.Computer.FileSystem.FileExists(bsGlobals.objCommonSettings.ZALRELIOWork & "\Machines.XML") = False Then
                ' IgnoreSchema writes only the data with no inline schema. A later ReadXml
                ' therefore relies on the columns MachineData already has, which Clear in
                ' ReInitMachineTable does not remove.
                MachineData.WriteXml(bsGlobals.objCommonSettings.ZALRELIOWork & "\Machines.XML", System.Data.XmlWriteMode.IgnoreSchema)
                Return True
            End If
        Catch ex As Exception
            ' This is the only Catch here that bypasses objExceptHandle. The error is shown to the
            ' user in a message box and is not logged.
            MsgBox("Function CreateMachinesDB failed with the following error: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Overwrites Machines.XML with whatever MachineData holds now, which is the counterpart to
    ''' ReInitMachineTable's read. The same IgnoreSchema mode is used as in CreateMachinesDB.
    ''' </summary>
    Public Sub SaveInstalledMachines()
        Try
            MachineData.WriteXml(bsGlobals.objCommonSettings.ZALRELIOWork & "\Machines.XML", System.Data.XmlWriteMode.IgnoreSchema)
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try

    End Sub

#Region "LimitsChecker functions"
    ''' <summary>
    ''' Deletes all limit-checker results with no filter. The result object is only a completion
    ''' marker and is Nothing on failure.
    ''' </summary>
    Public Function LimitsChecker_Function_DeleteAll() As clsReturnValueBase
        Try
            Dim retval = New clsReturnValueBase
            bsGlobals.AutomationDB.sp_LimitCheckerResults_DeleteAll()
            Return retval
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
    End Function
#End Region


#Region "Log_Entry_Functions"
    ''' <summary>
    ''' Generates the log entry's GUID through ReturnGUID before inserting and returns it, so the
    ''' caller can later update or delete that exact entry. On failure it returns Nothing, so the
    ''' caller should check before using the GUID.
    ''' </summary>
    Public Function Log_Entry_Functions_Add_New_LogEntry(psJobGUID As String, _
                                                         psLogType As Integer, _
                                                         psLogDate As Date, _
                                                         psLogText As String) As String

        Try
            Dim sLogGuid = bsGlobals.objCommonSettings.ReturnGUID
            bsGlobals.AutomationDB.sp_LogEntry_Insert(sLogGuid, psJobGUID, psLogType, psLogDate, psLogText)
            Return sLogGuid
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
    End Function
    ''' <summary>
    ''' Returns a job's log entries as generated result rows, which can be passed back to the
    ''' overload of Log_Entry_Functions_Update_LogEntry that takes such a row.
    ''' </summary>
    Public Function Log_Entry_Functions_Select_By_Job(psJobGUID As String) As List(Of sp_LogEntries_SelectByJob_Result)
        Dim objListLoEntries As List(Of sp_LogEntries_SelectByJob_Result)
        Try
            ' Gives the exception path an empty list; a successful query replaces it.
            objListLoEntries = New List(Of sp_LogEntries_SelectByJob_Result)
            objListLoEntries = bsGlobals.AutomationDB.sp_LogEntries_SelectByJob(psJobGUID).ToList

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        Return objListLoEntries
    End Function
    ''' <summary>
    ''' Has no declared return type, so it returns Object, and since nothing is assigned that value
    ''' is Nothing. All five fields are passed to sp_LogEntry_Update, so every one of them is
    ''' written, not just the changed ones.
    ''' </summary>
    Public Function Log_Entry_Functions_Update_LogEntry(psLogGUID As String, _
                                                        psJobGUID As String, _
                                                        psLogType As Integer, _
                                                        psLogDate As Date, _
                                                        psLogText As String)
        Try

            bsGlobals.AutomationDB.sp_LogEntry_Update(psLogGUID, _
                                                      psJobGUID, _
                                                      psLogType, _
                                                      psLogDate, _
                                                      psLogText)
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
    End Function
    ''' <summary>
    ''' Overload for a row read through Log_Entry_Functions_Select_By_Job. A caller can edit the row
    ''' and write it back, with LogGUID identifying the entry.
    ''' </summary>
    Public Function Log_Entry_Functions_Update_LogEntry(logEntry As sp_LogEntries_SelectByJob_Result)
        Try

            bsGlobals.AutomationDB.sp_LogEntry_Update(logEntry.LogGUID, _
                                                      logEntry.JobGUID, _
                                                      logEntry.LogType, _
                                                      logEntry.LogDate, _
                                                      logEntry.LogText)
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
    End Function
    ''' <summary>
    ''' Deletes one log entry by its GUID, which is the one returned when the entry was added. Like
    ''' the update methods, it returns Nothing as an Object.
    ''' </summary>
    Public Function Log_Entry_Functions_Delete_LogEntry(psLogGUID As String)
        Try

            bsGlobals.AutomationDB.sp_LogEntry_DeleteRow(psLogGUID)
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
    End Function


#End Region

#Region "MergedJobs Functions"
    ''' <summary>
    ''' Clears all merged-job rows with no job filter. The result object is Nothing if the procedure
    ''' throws.
    ''' </summary>
    Public Function DeleteAllMergedJobs() As clsReturnValueBase
        Try
            Dim myReturn = New clsReturnValueBase
            bsGlobals.AutomationDB.sp_MergedJobs_DeleteAll()
            Return myReturn
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
    End Function
#End Region

#Region "Batched Jobs Functions"
    ''' <summary>
    ''' Inserts a batch from BatchGUID and BatchName only. objEntity is ByRef, but the method only
    ''' reads from it and never replaces the caller's object.
    ''' </summary>
    Public Function BatchedJobs_Function_InsertRecord(ByRef objEntity As BatchedJob) As clsReturnValueBase
        Try
            Dim objReturn = New clsReturnValueBase

            bsGlobals.AutomationDB.spInsertBatchedJobs(objEntity.BatchGUID, objEntity.BatchName)

            Return objReturn
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))

        End Try

    End Function

    ''' <summary>
    ''' Sends the same two fields as the insert, BatchGUID and BatchName, to spUpdateBatchedJobs.
    ''' The result object is Nothing on failure.
    ''' </summary>
    Public Function BatchedJobs_Function_UpdateRecord(ByRef objEntity As BatchedJob) As clsReturnValueBase
        Try
            Dim objReturn = New clsReturnValueBase

            bsGlobals.AutomationDB.spUpdateBatchedJobs(objEntity.BatchGUID, objEntity.BatchName)

            Return objReturn
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))

        End Try

    End Function

    ''' <summary>
    ''' Deletes a batched job by GUID. sGUID is ByRef but is only read.
    ''' </summary>
    Public Function BatchedJobs_Function_DeleteRecord(ByRef sGUID As String) As clsReturnValueBase
        Try
            Dim objReturn = New clsReturnValueBase

            bsGlobals.AutomationDB.spDeleteBatchedJobs(sGUID)

            Return objReturn
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))

        End Try

    End Function

    ''' <summary>
    ''' Returns every batched job with no filter. If the query throws after the list was created,
    ''' the caller gets that unfilled list.
    ''' </summary>
    Public Function BatchedJobs_Function_GetRecord() As BatchedJob_List
        Dim objReturn As BatchedJob_List
        Try
            objReturn = New BatchedJob_List
            objReturn.SetList = bsGlobals.AutomationDB.spGetBatchedJobs.ToList

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))

        End Try
        Return objReturn

    End Function
    ''' <summary>
    ''' Reports whether any batch has the given name. RetVal starts False, so both "no rows" and an
    ''' exception give False, while one matching row or several give True.
    ''' </summary>
    Public Function BatchedJobs_Function_GetBatchJob_By_Name(psBatchName As String) As Boolean
        Dim objLIst As BatchedJob_List
        Dim RetVal = False
        Try
            objLIst = New BatchedJob_List()
            objLIst.SetList = bsGlobals.AutomationDB.sp_BatchedJobs_By_BatchName(psBatchName).ToList()
            If objLIst.Count > 0 Then
                RetVal = True
            Else
                RetVal = False
            End If
        Catch ex As Exception

            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        Return RetVal
    End Function
#End Region

#Region "Batch List Functions"
    ''' <summary>
    ''' Adds one BatchGUID/JobGUID pair, which links a single job to a batch. Adding several jobs
    ''' takes one call per job.
    ''' </summary>
    Public Function BatchList_Function_InsertRecord(ByRef objEntity As BatchList) As clsReturnValueBase
        Try
            Dim objReturn = New clsReturnValueBase

            bsGlobals.AutomationDB.spInsertBatchList(objEntity.BatchGUID, objEntity.JobGUID)

            Return objReturn
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))

        End Try

    End Function

    ''' <summary>
    ''' Unlike the insert, this also passes BatchID, which BatchList_Function_InsertRecord never
    ''' sends. The entity therefore needs a BatchID value when the update is called.
    ''' </summary>
    Public Function BatchList_Function_UpdateRecord(ByRef objEntity As BatchList) As clsReturnValueBase
        Try
            Dim objReturn = New clsReturnValueBase

            bsGlobals.AutomationDB.spUpdateBatchList(objEntity.BatchID, objEntity.BatchGUID, objEntity.JobGUID)

            Return objReturn
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name))

        End Try

    End Function

#End Region

End Class
