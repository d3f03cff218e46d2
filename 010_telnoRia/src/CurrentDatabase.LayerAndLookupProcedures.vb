' Exposes the database's stored procedures as typed methods on the Entity Framework context. They
' cover job log entries, batch lists, job and part records, folder structures, materials, dynamic
' and tag variables, reserved words, and two layer tables with insert, update, select and delete.
' Every method gets the ObjectContext under the DbContext through IObjectContextAdapter and calls
' ExecuteFunction with the procedure name and ObjectParameter values built from its arguments. A
' Nothing argument becomes a parameter that carries only its CLR type, so the procedure receives a
' database null instead of the call failing. Methods returning ObjectResult run the procedure when
' called and return rows that can be enumerated once. Methods returning Integer give the
' affected-row count reported for the command, and overloads taking MergeOption let callers choose
' how returned entities merge with ones the context already tracks.
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Infrastructure

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Runs sp_LogEntries_SelectByJob for one JobGUID and maps each row to
    ''' sp_LogEntries_SelectByJob_Result; only this one overload exists, with no MergeOption
    ''' variant.
    ''' </summary>
    Public Overridable Function sp_LogEntries_SelectByJob(jobGUID As String) As ObjectResult(Of sp_LogEntries_SelectByJob_Result)
        ' When jobGUID is Nothing the parameter is built from GetType(String) rather than a value,
        ' because the value constructor of ObjectParameter does not accept Nothing; for example
        ' Nothing yields JobGUID as a typed null, while "abc" yields JobGUID = "abc".
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        ' The cast to IObjectContextAdapter is needed because ExecuteFunction belongs to
        ' ObjectContext, not DbContext; the procedure name and parameter name must match the
        ' function import in the model, or the call fails at runtime.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_LogEntries_SelectByJob_Result)("sp_LogEntries_SelectByJob", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Takes no arguments; the non-generic ExecuteFunction returns the affected-row count as an
    ''' Integer, not a result set.
    ''' </summary>
    Public Overridable Function sp_MergedJobs_DeleteAll() As Integer
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_MergedJobs_DeleteAll")
    End Function

    ''' <summary>
    ''' Returns BatchList entities for a batch GUID using the default AppendOnly merge, so a row
    ''' whose key is already tracked comes back as the existing tracked instance with its current
    ''' values.
    ''' </summary>
    Public Overridable Function sp_BatchLists_GetListByBatchJobGUID(batchGUID As String) As ObjectResult(Of BatchList)
        Dim batchGUIDParameter As ObjectParameter = If(batchGUID IsNot Nothing, New ObjectParameter("BatchGUID", batchGUID), New ObjectParameter("BatchGUID", GetType(String)))

        ' The procedure name carries BatchJobGUID while the model parameter is named BatchGUID;
        ' the string here must stay "BatchGUID" to match the function import.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of BatchList)("sp_BatchLists_GetListByBatchJobGUID", batchGUIDParameter)
    End Function

    ''' <summary>
    ''' Same procedure and parameter as the overload above, with the merge option passed through;
    ''' for example OverwriteChanges replaces tracked values with the database row, and NoTracking
    ''' returns detached BatchList objects.
    ''' </summary>
    Public Overridable Function sp_BatchLists_GetListByBatchJobGUID(batchGUID As String, mergeOption As MergeOption) As ObjectResult(Of BatchList)
        Dim batchGUIDParameter As ObjectParameter = If(batchGUID IsNot Nothing, New ObjectParameter("BatchGUID", batchGUID), New ObjectParameter("BatchGUID", GetType(String)))

        ' The merge option comes before the parameters because ExecuteFunction takes the
        ' ObjectParameter values as a trailing ParamArray.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of BatchList)("sp_BatchLists_GetListByBatchJobGUID", mergeOption, batchGUIDParameter)
    End Function

    ''' <summary>
    ''' Selects JobRecord entities by folder GUID with AppendOnly merging; use the overload below to
    ''' refresh or detach the results.
    ''' </summary>
    Public Overridable Function sp_JobRecord_SelectRowsByFolderGUID(folderGUID As String) As ObjectResult(Of JobRecord)
        Dim folderGUIDParameter As ObjectParameter = If(folderGUID IsNot Nothing, New ObjectParameter("FolderGUID", folderGUID), New ObjectParameter("FolderGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of JobRecord)("sp_JobRecord_SelectRowsByFolderGUID", folderGUIDParameter)
    End Function

    Public Overridable Function sp_JobRecord_SelectRowsByFolderGUID(folderGUID As String, mergeOption As MergeOption) As ObjectResult(Of JobRecord)
        Dim folderGUIDParameter As ObjectParameter = If(folderGUID IsNot Nothing, New ObjectParameter("FolderGUID", folderGUID), New ObjectParameter("FolderGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of JobRecord)("sp_JobRecord_SelectRowsByFolderGUID", mergeOption, folderGUIDParameter)
    End Function

    ''' <summary>
    ''' Returns FolderStructure entities for the SubordinateTo value; which folders count as
    ''' subordinate is decided inside the procedure, not in this method.
    ''' </summary>
    Public Overridable Function sp_FolderStructures_GetAllSubordinate(subordinateTo As String) As ObjectResult(Of FolderStructure)
        Dim subordinateToParameter As ObjectParameter = If(subordinateTo IsNot Nothing, New ObjectParameter("SubordinateTo", subordinateTo), New ObjectParameter("SubordinateTo", GetType(String)))

        ' The result is read from the command once, so a caller needing the list twice should copy
        ' it, for example with ToList, before iterating again.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of FolderStructure)("sp_FolderStructures_GetAllSubordinate", subordinateToParameter)
    End Function

    Public Overridable Function sp_FolderStructures_GetAllSubordinate(subordinateTo As String, mergeOption As MergeOption) As ObjectResult(Of FolderStructure)
        Dim subordinateToParameter As ObjectParameter = If(subordinateTo IsNot Nothing, New ObjectParameter("SubordinateTo", subordinateTo), New ObjectParameter("SubordinateTo", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of FolderStructure)("sp_FolderStructures_GetAllSubordinate", mergeOption, subordinateToParameter)
    End Function

    ''' <summary>
    ''' The material key is a nullable Long, so its presence is tested with HasValue rather than
    ''' IsNot Nothing.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectRowByMatID(materialID As Nullable(Of Long)) As ObjectResult(Of Material)
        ' With a value such as 42 the boxed Long 42 is sent; with no value the parameter is typed
        ' Long and sent as null.
        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectRowByMatID", materialIDParameter)
    End Function

    Public Overridable Function sp_Materials_SelectRowByMatID(materialID As Nullable(Of Long), mergeOption As MergeOption) As ObjectResult(Of Material)
        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectRowByMatID", mergeOption, materialIDParameter)
    End Function

    ''' <summary>
    ''' The job GUID and variable name each get their own ObjectParameter, so either can be Nothing
    ''' independently and is then sent as a typed null.
    ''' </summary>
    Public Overridable Function sp_DynVars_GetByJobAndName(jobGUID As String, dynVarName As String) As ObjectResult(Of DynVar)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim dynVarNameParameter As ObjectParameter = If(dynVarName IsNot Nothing, New ObjectParameter("DynVarName", dynVarName), New ObjectParameter("DynVarName", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of DynVar)("sp_DynVars_GetByJobAndName", jobGUIDParameter, dynVarNameParameter)
    End Function

    Public Overridable Function sp_DynVars_GetByJobAndName(jobGUID As String, dynVarName As String, mergeOption As MergeOption) As ObjectResult(Of DynVar)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim dynVarNameParameter As ObjectParameter = If(dynVarName IsNot Nothing, New ObjectParameter("DynVarName", dynVarName), New ObjectParameter("DynVarName", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of DynVar)("sp_DynVars_GetByJobAndName", mergeOption, jobGUIDParameter, dynVarNameParameter)
    End Function

    ''' <summary>
    ''' Looks up TagVar entities by part GUID and variable name; each null check is separate, so
    ''' (guid, Nothing) still sends the PartGUID value and a null VarName.
    ''' </summary>
    Public Overridable Function sp_TagVars_GetByPartGUIDAndVarName(partGUID As String, varName As String) As ObjectResult(Of TagVar)
        Dim partGUIDParameter As ObjectParameter = If(partGUID IsNot Nothing, New ObjectParameter("PartGUID", partGUID), New ObjectParameter("PartGUID", GetType(String)))

        Dim varNameParameter As ObjectParameter = If(varName IsNot Nothing, New ObjectParameter("VarName", varName), New ObjectParameter("VarName", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of TagVar)("sp_TagVars_GetByPartGUIDAndVarName", partGUIDParameter, varNameParameter)
    End Function

    Public Overridable Function sp_TagVars_GetByPartGUIDAndVarName(partGUID As String, varName As String, mergeOption As MergeOption) As ObjectResult(Of TagVar)
        Dim partGUIDParameter As ObjectParameter = If(partGUID IsNot Nothing, New ObjectParameter("PartGUID", partGUID), New ObjectParameter("PartGUID", GetType(String)))

        Dim varNameParameter As ObjectParameter = If(varName IsNot Nothing, New ObjectParameter("VarName", varName), New ObjectParameter("VarName", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of TagVar)("sp_TagVars_GetByPartGUIDAndVarName", mergeOption, partGUIDParameter, varNameParameter)
    End Function

    ''' <summary>
    ''' Filters parts by a material value passed as a String named PartMaterial, whereas
    ''' sp_Materials_SelectRowByMatID takes a nullable Long.
    ''' </summary>
    Public Overridable Function sp_PartRecord_SelectAllPartsByMaterialID(partMaterial As String) As ObjectResult(Of PartRecord)
        Dim partMaterialParameter As ObjectParameter = If(partMaterial IsNot Nothing, New ObjectParameter("PartMaterial", partMaterial), New ObjectParameter("PartMaterial", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of PartRecord)("sp_PartRecord_SelectAllPartsByMaterialID", partMaterialParameter)
    End Function

    Public Overridable Function sp_PartRecord_SelectAllPartsByMaterialID(partMaterial As String, mergeOption As MergeOption) As ObjectResult(Of PartRecord)
        Dim partMaterialParameter As ObjectParameter = If(partMaterial IsNot Nothing, New ObjectParameter("PartMaterial", partMaterial), New ObjectParameter("PartMaterial", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of PartRecord)("sp_PartRecord_SelectAllPartsByMaterialID", mergeOption, partMaterialParameter)
    End Function

    ''' <summary>
    ''' Returns a column of String values rather than entities, so nothing is tracked by the context
    ''' and no MergeOption overload is offered; an empty sequence means the procedure returned no
    ''' row for the word.
    ''' </summary>
    Public Overridable Function sp_ReservedWords_GetRow(word As String) As ObjectResult(Of String)
        Dim wordParameter As ObjectParameter = If(word IsNot Nothing, New ObjectParameter("Word", word), New ObjectParameter("Word", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of String)("sp_ReservedWords_GetRow", wordParameter)
    End Function

    ''' <summary>
    ''' Deletes one ExcLayer row through the procedure without going through the change tracker, so
    ''' an ExcLayer entity already loaded in this context keeps its state and is not marked deleted.
    ''' </summary>
    Public Overridable Function sp_ExcLayer_DeleteRow(excLayerGUID As String) As Integer
        Dim excLayerGUIDParameter As ObjectParameter = If(excLayerGUID IsNot Nothing, New ObjectParameter("ExcLayerGUID", excLayerGUID), New ObjectParameter("ExcLayerGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_ExcLayer_DeleteRow", excLayerGUIDParameter)
    End Function

    ''' <summary>
    ''' Inserts an ExcLayer row from a caller-supplied GUID, a name and a lock flag; no key is
    ''' generated here, and the Integer result is the affected-row count, not the new row.
    ''' </summary>
    Public Overridable Function sp_ExcLayer_Insert(excLayerGUID As String, layerName As String, recordLocked As Nullable(Of Boolean)) As Integer
        Dim excLayerGUIDParameter As ObjectParameter = If(excLayerGUID IsNot Nothing, New ObjectParameter("ExcLayerGUID", excLayerGUID), New ObjectParameter("ExcLayerGUID", GetType(String)))

        Dim layerNameParameter As ObjectParameter = If(layerName IsNot Nothing, New ObjectParameter("LayerName", layerName), New ObjectParameter("LayerName", GetType(String)))

        ' recordLocked is a nullable Boolean: True or False is sent as given, and no value sends a
        ' null typed as Boolean, so (guid, "Layer1", Nothing) passes RecordLocked as null.
        Dim recordLockedParameter As ObjectParameter = If(recordLocked.HasValue, New ObjectParameter("RecordLocked", recordLocked), New ObjectParameter("RecordLocked", GetType(Boolean)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_ExcLayer_Insert", excLayerGUIDParameter, layerNameParameter, recordLockedParameter)
    End Function

    ''' <summary>
    ''' Loads every ExcLayer row with AppendOnly merging; a second pass over the data needs a new
    ''' call or a copied list, because the ObjectResult can only be read once.
    ''' </summary>
    Public Overridable Function sp_ExcLayer_SelectAll() As ObjectResult(Of ExcLayer)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of ExcLayer)("sp_ExcLayer_SelectAll")
    End Function

    Public Overridable Function sp_ExcLayer_SelectAll(mergeOption As MergeOption) As ObjectResult(Of ExcLayer)
        ' NoTracking here returns ExcLayer objects that are not added to the context, so
        ' SaveChanges ignores edits made to them.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of ExcLayer)("sp_ExcLayer_SelectAll", mergeOption)
    End Function

    ''' <summary>
    ''' The result is a sequence, not a single entity, so callers take its first element and must
    ''' handle an empty sequence when the GUID matches nothing.
    ''' </summary>
    Public Overridable Function sp_ExcLayer_SelectRow(excLayerGUID As String) As ObjectResult(Of ExcLayer)
        Dim excLayerGUIDParameter As ObjectParameter = If(excLayerGUID IsNot Nothing, New ObjectParameter("ExcLayerGUID", excLayerGUID), New ObjectParameter("ExcLayerGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of ExcLayer)("sp_ExcLayer_SelectRow", excLayerGUIDParameter)
    End Function

    Public Overridable Function sp_ExcLayer_SelectRow(excLayerGUID As String, mergeOption As MergeOption) As ObjectResult(Of ExcLayer)
        Dim excLayerGUIDParameter As ObjectParameter = If(excLayerGUID IsNot Nothing, New ObjectParameter("ExcLayerGUID", excLayerGUID), New ObjectParameter("ExcLayerGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of ExcLayer)("sp_ExcLayer_SelectRow", mergeOption, excLayerGUIDParameter)
    End Function

    ''' <summary>
    ''' Only the GUID and name are passed; RecordLocked is not a parameter of this wrapper, so the
    ''' lock flag cannot be changed through it.
    ''' </summary>
    Public Overridable Function sp_ExcLayer_Update(excLayerGUID As String, layerName As String) As Integer
        Dim excLayerGUIDParameter As ObjectParameter = If(excLayerGUID IsNot Nothing, New ObjectParameter("ExcLayerGUID", excLayerGUID), New ObjectParameter("ExcLayerGUID", GetType(String)))

        Dim layerNameParameter As ObjectParameter = If(layerName IsNot Nothing, New ObjectParameter("LayerName", layerName), New ObjectParameter("LayerName", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_ExcLayer_Update", excLayerGUIDParameter, layerNameParameter)
    End Function

    ''' <summary>
    ''' Removes one OutsideLayer row by GUID through the procedure; tracked OutsideLayer entities in
    ''' the context are not updated by this call.
    ''' </summary>
    Public Overridable Function sp_OutsideLayers_DeleteRow(outsideLayerGUID As String) As Integer
        Dim outsideLayerGUIDParameter As ObjectParameter = If(outsideLayerGUID IsNot Nothing, New ObjectParameter("OutsideLayerGUID", outsideLayerGUID), New ObjectParameter("OutsideLayerGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_OutsideLayers_DeleteRow", outsideLayerGUIDParameter)
    End Function

    ''' <summary>
    ''' Unlike sp_ExcLayer_Insert this also takes a nullable Long priority; each of the four
    ''' arguments is null-checked separately, so any mix of missing values is sent as typed nulls.
    ''' </summary>
    Public Overridable Function sp_OutsideLayers_Insert(outsideLayerGUID As String, layerName As String, priority As Nullable(Of Long), recordLocked As Nullable(Of Boolean)) As Integer
        Dim outsideLayerGUIDParameter As ObjectParameter = If(outsideLayerGUID IsNot Nothing, New ObjectParameter("OutsideLayerGUID", outsideLayerGUID), New ObjectParameter("OutsideLayerGUID", GetType(String)))

        Dim layerNameParameter As ObjectParameter = If(layerName IsNot Nothing, New ObjectParameter("LayerName", layerName), New ObjectParameter("LayerName", GetType(String)))

        Dim priorityParameter As ObjectParameter = If(priority.HasValue, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(Long)))

        Dim recordLockedParameter As ObjectParameter = If(recordLocked.HasValue, New ObjectParameter("RecordLocked", recordLocked), New ObjectParameter("RecordLocked", GetType(Boolean)))

        ' Four parameters follow the procedure name as a ParamArray, and the returned Integer is
        ' the affected-row count.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_OutsideLayers_Insert", outsideLayerGUIDParameter, layerNameParameter, priorityParameter, recordLockedParameter)
    End Function

    ''' <summary>
    ''' Loads all OutsideLayer rows with AppendOnly merging, so rows already tracked keep their
    ''' in-memory values.
    ''' </summary>
    Public Overridable Function sp_OutsideLayers_SelectAll() As ObjectResult(Of OutsideLayer)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of OutsideLayer)("sp_OutsideLayers_SelectAll")
    End Function

    Public Overridable Function sp_OutsideLayers_SelectAll(mergeOption As MergeOption) As ObjectResult(Of OutsideLayer)
        ' Pass OverwriteChanges to pick up values changed by the insert or update procedures in
        ' this class for entities already tracked.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of OutsideLayer)("sp_OutsideLayers_SelectAll", mergeOption)
    End Function

    ''' <summary>
    ''' Returns a sequence for one GUID; an empty sequence means no OutsideLayer row was found.
    ''' </summary>
    Public Overridable Function sp_OutsideLayers_SelectRow(outsideLayerGUID As String) As ObjectResult(Of OutsideLayer)
        Dim outsideLayerGUIDParameter As ObjectParameter = If(outsideLayerGUID IsNot Nothing, New ObjectParameter("OutsideLayerGUID", outsideLayerGUID), New ObjectParameter("OutsideLayerGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of OutsideLayer)("sp_OutsideLayers_SelectRow", outsideLayerGUIDParameter)
    End Function

    Public Overridable Function sp_OutsideLayers_SelectRow(outsideLayerGUID As String, mergeOption As MergeOption) As ObjectResult(Of OutsideLayer)
        Dim outsideLayerGUIDParameter As ObjectParameter = If(outsideLayerGUID IsNot Nothing, New ObjectParameter("OutsideLayerGUID", outsideLayerGUID), New ObjectParameter("OutsideLayerGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of OutsideLayer)("sp_OutsideLayers_SelectRow", mergeOption, outsideLayerGUIDParameter)
    End Function

    ''' <summary>
    ''' Updates the name and priority by GUID; as with the ExcLayer update, RecordLocked is not
    ''' passed, and a missing priority is sent as a Long-typed null.
    ''' </summary>
    Public Overridable Function sp_OutsideLayers_Update(outsideLayerGUID As String, layerName As String, priority As Nullable(Of Long)) As Integer
        Dim outsideLayerGUIDParameter As ObjectParameter = If(outsideLayerGUID IsNot Nothing, New ObjectParameter("OutsideLayerGUID", outsideLayerGUID), New ObjectParameter("OutsideLayerGUID", GetType(String)))

        Dim layerNameParameter As ObjectParameter = If(layerName IsNot Nothing, New ObjectParameter("LayerName", layerName), New ObjectParameter("LayerName", GetType(String)))

        Dim priorityParameter As ObjectParameter = If(priority.HasValue, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(Long)))

        ' Tracked OutsideLayer entities do not reflect this change until they are reloaded, for
        ' example through the MergeOption overload of sp_OutsideLayers_SelectRow with
        ' OverwriteChanges.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_OutsideLayers_Update", outsideLayerGUIDParameter, layerNameParameter, priorityParameter)
    End Function

    ''' <summary>
    ''' Looks up by job name rather than GUID; nothing here limits the result to one row, so the
    ''' ObjectResult may hold zero, one or several JobRecords.
    ''' </summary>
    Public Overridable Function sp_JobRecord_SelectRow_By_Name(jobName As String) As ObjectResult(Of JobRecord)
        Dim jobNameParameter As ObjectParameter = If(jobName IsNot Nothing, New ObjectParameter("JobName", jobName), New ObjectParameter("JobName", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of JobRecord)("sp_JobRecord_SelectRow_By_Name", jobNameParameter)
    End Function

    Public Overridable Function sp_JobRecord_SelectRow_By_Name(jobName As String, mergeOption As MergeOption) As ObjectResult(Of JobRecord)
        Dim jobNameParameter As ObjectParameter = If(jobName IsNot Nothing, New ObjectParameter("JobName", jobName), New ObjectParameter("JobName", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of JobRecord)("sp_JobRecord_SelectRow_By_Name", mergeOption, jobNameParameter)
    End Function

    ''' <summary>
    ''' Removes every ExcLayer row in one procedure call; ExcLayer entities already tracked in the
    ''' context are left as they were.
    ''' </summary>
    Public Overridable Function sp_ExcLayer_DeleteAll() As Integer
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_ExcLayer_DeleteAll")
    End Function

    ''' <summary>
    ''' Although its name mentions JobRecord, it returns String values rather than JobRecord
    ''' entities, so it has no MergeOption overload.
    ''' </summary>
    Public Overridable Function sp_JobRecord_SelectRowsByFolderGUIDAndJobName(folderGUID As String, jobName As String) As ObjectResult(Of String)
        Dim folderGUIDParameter As ObjectParameter = If(folderGUID IsNot Nothing, New ObjectParameter("FolderGUID", folderGUID), New ObjectParameter("FolderGUID", GetType(String)))

        Dim jobNameParameter As ObjectParameter = If(jobName IsNot Nothing, New ObjectParameter("JobName", jobName), New ObjectParameter("JobName", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of String)("sp_JobRecord_SelectRowsByFolderGUIDAndJobName", folderGUIDParameter, jobNameParameter)
    End Function

    ''' <summary>
    ''' Filters PartRecord entities by job GUID and grouping key together; passing Nothing for
    ''' either sends that filter as a typed null.
    ''' </summary>
    Public Overridable Function sp_PartRecord_SelectAll_By_Job_ByGroupingKey(jobGUID As String, groupingKey As String) As ObjectResult(Of PartRecord)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim groupingKeyParameter As ObjectParameter = If(groupingKey IsNot Nothing, New ObjectParameter("GroupingKey", groupingKey), New ObjectParameter("GroupingKey", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of PartRecord)("sp_PartRecord_SelectAll_By_Job_ByGroupingKey", jobGUIDParameter, groupingKeyParameter)
    End Function

    Public Overridable Function sp_PartRecord_SelectAll_By_Job_ByGroupingKey(jobGUID As String, groupingKey As String, mergeOption As MergeOption) As ObjectResult(Of PartRecord)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim groupingKeyParameter As ObjectParameter = If(groupingKey IsNot Nothing, New ObjectParameter("GroupingKey", groupingKey), New ObjectParameter("GroupingKey", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of PartRecord)("sp_PartRecord_SelectAll_By_Job_ByGroupingKey", mergeOption, jobGUIDParameter, groupingKeyParameter)
    End Function

    ''' <summary>
    ''' Fetches a single FolderStructure by GUID as a sequence; callers must handle an empty result
    ''' for an unknown GUID.
    ''' </summary>
    Public Overridable Function sp_FolderStructure_GetRow(folderGUID As String) As ObjectResult(Of FolderStructure)
        Dim folderGUIDParameter As ObjectParameter = If(folderGUID IsNot Nothing, New ObjectParameter("FolderGUID", folderGUID), New ObjectParameter("FolderGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of FolderStructure)("sp_FolderStructure_GetRow", folderGUIDParameter)
    End Function

    Public Overridable Function sp_FolderStructure_GetRow(folderGUID As String, mergeOption As MergeOption) As ObjectResult(Of FolderStructure)
        Dim folderGUIDParameter As ObjectParameter = If(folderGUID IsNot Nothing, New ObjectParameter("FolderGUID", folderGUID), New ObjectParameter("FolderGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of FolderStructure)("sp_FolderStructure_GetRow", mergeOption, folderGUIDParameter)
    End Function

    ''' <summary>
    ''' Deletes TagVar rows for a part GUID through the procedure; TagVar entities loaded earlier,
    ''' for example by sp_TagVars_GetByPartGUIDAndVarName, stay in the context unchanged.
    ''' </summary>
    Public Overridable Function sp_TagVars_DeleteByPartGUID(partGUID As String) As Integer
        Dim partGUIDParameter As ObjectParameter = If(partGUID IsNot Nothing, New ObjectParameter("PartGUID", partGUID), New ObjectParameter("PartGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_TagVars_DeleteByPartGUID", partGUIDParameter)
    End Function

End Class
