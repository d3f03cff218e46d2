Option Compare Text

Partial Public Class clsInterface
    Implements System.ComponentModel.INotifyPropertyChanged

#Region "Scrap Functions"

    ''' <summary>
    ''' Returns all scrap bins for a material - Original stock - only
    ''' </summary>
    ''' <param name="psMatID"></param>
    ''' <returns>Scrap_List object</returns>
    Public Function GetAllScrapByMaterialID(psMatID As Long) As Scrap_List

        Try
            ' ToList runs the procedure and buffers the rows inside the Try, so database errors
            ' are reported here. It also lets the list be enumerated more than once, since an
            ' Entity Framework function-import result can only be read once. On failure the
            ' function returns Nothing, not an empty list, so callers must check before
            ' enumerating. The other list-returning functions in this class behave the same way.
            Return New Scrap_List(AutomationDB.sp_Scrap_SelectAllByMaterialID(psMatID).ToList)
        Catch ex As System.Exception
            ' Errors go to the shared reporter and are never rethrown. The caller learns of a
            ' failure only through the return value. Every function in this class handles errors
            ' this way.
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Used at runtime of a job to get all scrap bins for a material
    ''' </summary>
    ''' <param name="psMatID"></param>
    ''' <returns>Scrap_List object</returns>
    Public Function GetAllScrapByMaterialID_ForJobRun(psMatID As Long) As Scrap_List

        Try
            Return New Scrap_List(AutomationDB.sp_Scrap_SelectAllByMaterialID_ForJobRun(psMatID).ToList)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Delete scrap bin by its scrap ID
    ''' </summary>
    ''' <param name="psScrapID">The scrap ID</param>
    ''' <returns>clsReturnValueBase</returns>
    Public Function DeleteScrapByScrapID(psScrapID As Long) As clsReturnValueBase

        ' ReturnInteger is assigned only when the procedure call returns. If it throws, the field
        ' keeps the default of a new clsReturnValueBase.
        Dim returnValue As New clsReturnValueBase

        Try
            returnValue.ReturnInteger = AutomationDB.sp_Scrap_DeleteRow(psScrapID)
        Catch ex As System.Exception
            returnValue.ReturnStatus = False
            returnValue.ReturnStatusMessage = ex.Message
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

        Return returnValue

    End Function

    ''' <summary>
    ''' Delete ALL Scrap bins associated with this Material Code
    ''' </summary>
    ''' <param name="psMatCode"></param>
    ''' <param name="psStockType"></param>
    ''' <returns></returns>
    Public Function DeleteScrapByMatCode(psMatCode As String, psStockType As Integer) As clsReturnValueBase

        Dim returnValue As New clsReturnValueBase

        Try
            returnValue.ReturnInteger = AutomationDB.sp_Scrap_DeleteRowByMatCode(psMatCode, psStockType)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

        Return returnValue

    End Function

    ''' <summary>
    ''' Delete ALL Scrap bins associated with this Material ID
    ''' </summary>
    ''' <param name="psMatID"></param>
    ''' <returns></returns>
    Public Function DeleteScrapByMatID(psMatID As Long, psStockType As Integer) As clsReturnValueBase

        Dim returnValue As New clsReturnValueBase

        Try
            returnValue.ReturnInteger = AutomationDB.sp_Scrap_DeleteRowByMatID(psMatID, psStockType)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

        Return returnValue

    End Function

    ''' <summary>
    ''' Returns ALL alternate bins for a material by material code 
    ''' </summary>
    ''' <param name="psMatCode">The material code of Material we need to find its alternate bins</param>
    ''' <param name="psList">Ignored</param>
    ''' <returns>Scrap_List object</returns>
    Public Function GetAllAlternateSizeByMaterialCode(psMatCode As String, psList As Boolean) As Scrap_List

        Dim alternateScraps As New Scrap_List

        Try
            ' psList is never read. This overload returns the same rows as the single-argument
            ' version.
            alternateScraps.SetList = AutomationDB.sp_Scrap_SelectAllByMaterialCodeAlternate(psMatCode).ToList
            Return alternateScraps
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    Public Function GetAllAlternateSizeByMaterialCode(psMatCode As String) As Scrap_List

        Try
            Return New Scrap_List(AutomationDB.sp_Scrap_SelectAllByMaterialCodeAlternate(psMatCode).ToList)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' psList is never read. This returns the same rows as the single-argument overload.
    ''' </summary>
    Public Function GetAllAlternateSizeByMaterialID(psMatID As Long, psList As Boolean) As Scrap_List

        Try
            Return New Scrap_List(AutomationDB.sp_Scrap_SelectAllByMaterialIDAlternate(psMatID).ToList)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    Public Function GetAllAlternateSizeByMaterialID(psMatID As Long) As Scrap_List

        Try
            Return New Scrap_List(AutomationDB.sp_Scrap_SelectAllByMaterialIDAlternate(psMatID).ToList)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Lock ALL scrap bins for this material.  They are typically locked once set by PLC
    ''' </summary>
    ''' <param name="psMatID">The material REC ID</param>
    ''' <returns>clsReturnValue object - contains the return status</returns>
    Public Function LockAllScrapByMaterialID(psMatID As Long) As clsReturnValueBase

        Dim returnValue As New clsReturnValueBase

        Try

            ' The status is set True before the call, so only an exception from the stored
            ' procedure turns it False. The lock is recorded with objCommonSettings.SystemName,
            ' the same value ClearAllScrapLocks passes.
            returnValue.ReturnStatus = True
            AutomationDB.sp_Scrap_LockByMaterialID(psMatID, objCommonSettings.SystemName)

        Catch ex As System.Exception

            returnValue.ReturnStatus = False
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

        Return returnValue

    End Function

    ''' <summary>
    ''' Clears all scrap locks for this station.
    ''' </summary>
    ''' <returns>clsReturnValue object - contains the return status</returns>
    Public Function ClearAllScrapLocks() As clsReturnValueBase

        ClearAllScrapLocks = New clsReturnValueBase

        Try
            ' Same pattern as LockAllScrapByMaterialID: True first, then False only if the call
            ' throws. Only this station's SystemName is passed to the clear.
            ClearAllScrapLocks.ReturnStatus = True
            AutomationDB.sp_Scrap_ClearLocks(objCommonSettings.SystemName)
        Catch ex As System.Exception
            ClearAllScrapLocks.ReturnStatus = False
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Check if Scrap bin exists for this material.  One bin per material
    ''' </summary>
    ''' <param name="psMatID">The material rec ID</param>
    ''' <returns>Integer - if records > 0 then 'bin exists'</returns>
    Public Function DoesScrapExistForMaterial(psMatID As Long) As Integer

        Try
            ' On an exception this returns 0, the same value as "no bin exists", so a failed count
            ' reads as no scrap bin.
            Return CountScrapByMaterialID(psMatID, True, 0).ReturnValueInteger
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Check if Scrap bin exists for this material.  One bin per material
    ''' </summary>
    ''' <param name="psMatID">The material rec ID</param>
    ''' <returns>Integer - if records > 0 then 'bin exists'</returns>
    Public Function DoesAlternateExistForMaterial(psMatID As Long) As Integer

        Try
            ' Identical to DoesScrapExistForMaterial except the last argument is 1 instead of 0. A
            ' failure here also returns 0.
            Return CountScrapByMaterialID(psMatID, True, 1).ReturnValueInteger
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

#End Region

    ''' <summary>
    '''  Load Default Job record (1 record table) into the Container_DefaultJob object for use.
    ''' </summary>
    ''' <returns></returns>
    Public Function LoadDefaultJob() As clsReturnValueBase

        ' The result object is created before the Try, so a non-Nothing object comes back even
        ' when loading fails. Its status is never set in this function, so it does not report
        ' success or failure.
        LoadDefaultJob = New clsReturnValueBase

        Try

            ' First throws when the procedure returns no rows. That exception is caught here, so
            ' Container_DefaultJob keeps its earlier value. Any rows after the first are ignored.
            Me.Container_DefaultJob = AutomationDB.spGetJobDefaults.ToList.First

        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

#Region "Layer Mapping Functions"

    ''' <summary>
    '''  Delete an the entire outside layer table, so we can refresh it from the layer mapper program
    ''' </summary>
    ''' <returns></returns>
    Public Function DeleteOutsideLayerList() As Integer

        Try
            ' This is an Integer function with no return in the Catch, so a failed delete returns
            ' 0.
            Return AutomationDB.sp_OutsideLayers_DeleteAll()
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Used to insert a new outside layer from the layer mapper program
    ''' </summary>
    ''' <param name="psOutsideLayer"></param>
    ''' <returns></returns>
    Public Function InsertNewOutsideLayer(psOutsideLayer As OutsideLayer) As clsReturnValueBase

        ' The result object is created before the Try, so a failed insert still returns an object.
        ' Its ReturnInteger stays unset, and the failure appears only in the error log.
        InsertNewOutsideLayer = New clsReturnValueBase

        Try
            InsertNewOutsideLayer.ReturnInteger = AutomationDB.spInsertOutsideLayers(psOutsideLayer)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Delete an outside layer from the layer mapping database for a single material type
    ''' </summary>
    ''' <param name="psOutsideLayerGUID"></param>
    ''' <returns></returns>
    Public Function DeleteOutSideLayer(psOutsideLayerGUID As String) As clsReturnValueBase
        DeleteOutSideLayer = New clsReturnValueBase
        Try
            DeleteOutSideLayer.ReturnInteger = AutomationDB.spDeleteOutsideLayers(psOutsideLayerGUID)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Delete an the entire Inside layer table, so we can refresh it from the layer mapper program
    ''' </summary>
    ''' <returns></returns>
    Public Function DeleteInsideLayerList() As Integer

        Try
            ' Returns 0 when the delete throws, the same as DeleteOutsideLayerList.
            Return AutomationDB.sp_InsideLayers_DeleteAll()
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Used to insert a new inside layer from the layer mapper program
    ''' </summary>
    ''' <param name="psInsideLayer"></param>
    ''' <returns></returns>
    Public Function InsertNewInsideLayer(psInsideLayer As InsideLayer) As clsReturnValueBase

        InsertNewInsideLayer = New clsReturnValueBase

        Try
            ' Unlike the other insert functions, the fields are passed one by one. A column added
            ' to InsideLayer must also be added to this call, or it will not be stored.
            InsertNewInsideLayer.ReturnInteger = AutomationDB.spInsertInsideLayers(psInsideLayer.InsideLayerGUID, psInsideLayer.LayerName, psInsideLayer.Priority, psInsideLayer.RecordLocked)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Delete an entire  Material Type table, so we can refresh it from the layer mapper program
    ''' </summary>
    ''' <returns></returns>
    Public Function DeleteMaterialTypeList() As Integer

        ' Starts at zero, so an empty table or a failure in the initial read returns 0.
        DeleteMaterialTypeList = 0

        Dim lMatTypes As List(Of MaterialType)

        Try

            lMatTypes = New List(Of MaterialType)
            lMatTypes = AutomationDB.sp_MaterialType_GetAllRecords.ToList

            ' Rows are removed one at a time by MaterialTypeGUID, each in its own procedure call.
            ' A failure partway leaves the table partly cleared, not restored.
            For Each oMatType As MaterialType In lMatTypes
                AutomationDB.sp_MaterialType_DeleteRow(oMatType.MaterialTypeGUID)
                ' The count goes up only after each row's delete returns. If a delete throws
                ' partway, the function still returns the number removed before the failure. For
                ' example, if the third of 5 types fails, it returns 2 and 3 rows stay in the
                ' table.
                DeleteMaterialTypeList += 1
            Next

        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Used to insert a new material type from the layer mapper program
    ''' </summary>
    ''' <param name="psMaterialType"></param>
    ''' <returns></returns>
    Public Function InsertNewMaterialType(psMaterialType As MaterialType) As clsReturnValueBase

        InsertNewMaterialType = New clsReturnValueBase

        Try
            InsertNewMaterialType.ReturnInteger = AutomationDB.sp_MaterialType_Insert(psMaterialType.MaterialTypeGUID, psMaterialType.MaterialTypeName)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    '''  Delete the entire excluded layer table, so we can refresh it from the layer mapper program
    ''' </summary>
    ''' <returns></returns>
    Public Function DeleteExcludedLayerList() As Integer

        Try
            ' Returns 0 when the delete throws.
            Return AutomationDB.sp_ExcLayer_DeleteAll()
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Used to insert a new excluded layer from the layer mapper program
    ''' </summary>
    ''' <param name="psExcludedLayer"></param>
    ''' <returns></returns>
    Public Function InsertNewExcludedeLayer(psExcludedLayer As ExcLayer) As clsReturnValueBase

        InsertNewExcludedeLayer = New clsReturnValueBase

        Try
            InsertNewExcludedeLayer.ReturnInteger = AutomationDB.spInsertExcLayer(psExcludedLayer)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Used to update an excluded layer record from the layer mapper program
    ''' </summary>
    ''' <param name="psExcludedLayer"></param>
    ''' <returns></returns>
    Public Function UpdateExcludedLayer(psExcludedLayer As ExcLayer) As clsReturnValueBase

        UpdateExcludedLayer = New clsReturnValueBase

        Try
            UpdateExcludedLayer.ReturnInteger = AutomationDB.spUpdateExcLayer(psExcludedLayer)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Used to insert a new included layer from the layer mapper program
    ''' </summary>
    ''' <param name="psIncludedLayer"></param>
    ''' <returns></returns>
    Public Function InsertNewIncludedLayer(psIncludedLayer As IncLayer) As clsReturnValueBase

        InsertNewIncludedLayer = New clsReturnValueBase

        Try
            InsertNewIncludedLayer.ReturnInteger = AutomationDB.spInsertIncLayer(psIncludedLayer)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Used to update an included layer record from the layer mapper program
    ''' </summary>
    ''' <param name="psIncludedLayer"></param>
    ''' <returns></returns>
    Public Function UpdateIncludedLayer(psIncludedLayer As IncLayer) As clsReturnValueBase

        UpdateIncludedLayer = New clsReturnValueBase

        Try
            UpdateIncludedLayer.ReturnInteger = AutomationDB.spUpdateIncLayer(psIncludedLayer)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Used to insert a new wiz format record from the layer mapper program
    ''' </summary>
    ''' <param name="psWizFormat"></param>
    ''' <returns></returns>
    Public Function InsertNewWizFormat(psWizFormat As WizFormat) As clsReturnValueBase

        InsertNewWizFormat = New clsReturnValueBase

        Try
            InsertNewWizFormat.ReturnInteger = AutomationDB.spInsertWizFormat(psWizFormat)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Used to update a wiz format layer record from the layer mapper program
    ''' </summary>
    ''' <param name="psWizFormat"></param>
    ''' <returns></returns>
    Public Function UpdateWizFormat(psWizFormat As WizFormat) As clsReturnValueBase

        UpdateWizFormat = New clsReturnValueBase

        Try
            UpdateWizFormat.ReturnInteger = AutomationDB.spUpdateWizFormat(psWizFormat)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

#End Region

#Region "Dynamic Variables"

    ''' <summary>
    ''' Check if the dyn var exists in the DB  for this job.  Checks based on name and job only
    ''' If from the interface, need to also see if we inserted a new dyn var, then edited its name
    ''' then attempted to save again.
    ''' </summary>
    ''' <param name="psJobGUID"></param>
    ''' <param name="psDynVarName"></param>
    ''' <returns></returns>
    Public Function DynVar_Functions_DoesVarExistByJobAndName(psJobGUID As String, psDynVarName As String) As clsReturnValueBase

        ' The function's return value is Nothing until the Try completes. Any failure, including a
        ' null in-memory list, returns Nothing rather than a result object, so callers must check
        ' for Nothing before reading ReturnValueBoolean.
        DynVar_Functions_DoesVarExistByJobAndName = Nothing

        Dim rv As clsReturnValueBase

        Try

            rv = New clsReturnValueBase

            Dim ls As New DynVar_List
            ls.SetList = AutomationDB.sp_DynVars_GetByJobAndName(psJobGUID, psDynVarName).ToList

            If ls.Count > 0 Then
                rv.ReturnValueBoolean = True
            Else
                rv.ReturnValueBoolean = False
            End If

            ' IF we call this from an interface, we then insert a new dyn var
            ' edit its name, then alter the name to that of one aready in the DB
            ' Need to check the in memory object too.

            For Each oDynVar As DynVar In Entity_List_DynamicVariables
                ' The match is case-insensitive, and a match can only set the result to True. A
                ' hit from the database query above is never reset by this in-memory pass. For
                ' example, a name saved as "Width" in the database but renamed to "Height" in
                ' memory still reports True for "Width". If Entity_List_DynamicVariables is
                ' Nothing, this throws and the function returns Nothing.
                If oDynVar.DynVarName.ToUpper = psDynVarName.ToUpper Then
                    rv.ReturnValueBoolean = True
                End If
            Next

            Return rv

        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Used to get a list of all Dyn Vars for a job, so you can populate your job wizard etc. 
    ''' </summary>
    ''' <param name="psJobGUID"></param>
    ''' <returns>DynVar List object</returns>
    Public Function DynVar_Functions_GetDynVarsByJobGUID(psJobGUID As String) As DynVar_List

        Try
            Return New DynVar_List(AutomationDB.sp_DynVars_Get_By_Job(psJobGUID).ToList)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' Used to delete all dyn vars for this job GUID -  could be done automatically via constraints
    ''' </summary>
    ''' <param name="psJobGUID">The job GUID</param>
    ''' <param name="psDeleteEntityList">Entity list - be careful</param>
    ''' <returns></returns>
    Public Function DynVar_Functions_DeleteAllDynVarByJob(psJobGUID As String, psDeleteEntityList As Boolean) As clsReturnValueBase

        ' The result object is created inside the Try, so a failure returns Nothing instead of an
        ' object.
        Try
            Dim rv As New clsReturnValueBase
            AutomationDB.sp_DynVars_DeleteAllByJob(psJobGUID)
            ' The in-memory list is cleared only after the database delete returns, so a database
            ' failure leaves the list untouched. With False, the list keeps variables that may no
            ' longer be in the database for this job.
            If psDeleteEntityList Then Entity_List_DynamicVariables.Clear()
            Return rv
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

    End Function

    ''' <summary>
    ''' When we copy a job from under House Jobs - that has multiple standard variables - we copy the dyn vars in
    ''' the copy code (that has new GUIDs) then-call this function to insert the variables for the job from list
    ''' </summary>
    ''' <param name="psJobGUID"></param>
    ''' <returns></returns>
    Public Function DynVar_Functions_Insert_New_DynVars_NewJob(psJobGUID As String) As clsReturnValueBase

        ' The result object is created before the Try, so this always returns an object.
        ' ReturnInteger is set only if the procedure call returns.
        Dim rv As New clsReturnValueBase

        Try
            rv.ReturnInteger = AutomationDB.sp_Insert_DynVars_NewJob(psJobGUID) ' <-- GUID values are updated based on job GUID
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

        Return rv

    End Function

    ''' <summary>
    ''' Insert new dynamic variable into the database
    ''' </summary>
    ''' <param name="psDynVar">The new variable object</param>
    ''' <returns></returns>
    Public Function DynVar_Functions_Insert_New_DynVar(psDynVar As DynVar) As clsReturnValueBase

        Dim rv As New clsReturnValueBase

        Try
            rv.ReturnInteger = AutomationDB.spInsertDynVars(psDynVar)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

        Return rv

    End Function

    ''' <summary>
    ''' Update dynamic variable in database that already exists
    ''' </summary>
    ''' <param name="psDynVar"></param>
    ''' <returns></returns>
    Public Function DynVar_Functions_Update_DynVar(psDynVar As DynVar) As clsReturnValueBase

        Dim rv As New clsReturnValueBase

        Try
            rv.ReturnInteger = AutomationDB.spUpdateDynVars(psDynVar)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

        Return rv

    End Function

    Public Function DynVar_Functions_Delete_DynVar(ByVal nDynID As Long) As clsReturnValueBase

        Dim rv As New clsReturnValueBase

        Try
            rv.ReturnInteger = AutomationDB.spDeleteDefaultDynVars(nDynID)
        Catch ex As System.Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

        Return rv

    End Function

#End Region

#Region "Tag Var copy code"

    Public Sub TagVar_Functions_BulkInsert()
        Try
            ' This is a Sub, so a failed bulk insert is visible only through the error reporter.
            ' Callers get no status back.
            AutomationDB.spBulkInsertTaggedVars()
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(
                objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
    End Sub

#End Region

End Class
