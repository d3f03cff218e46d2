' Exposes stored procedures through the Entity Framework context as ordinary methods. Each method
' wraps its arguments in named ObjectParameter values and passes them, with the procedure's
' function-import name, to the ObjectContext reached through IObjectContextAdapter. Row-returning
' procedures come back as ObjectResult(Of T), and most of them also have an overload that takes a
' MergeOption. Procedures without a result type return the Integer that the non-generic
' ExecuteFunction yields. No state is kept here apart from the context itself, so the calls need
' no fixed order, and every call runs on this context's connection.
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Core.Objects.DataClasses
Imports System.Data.Entity.Infrastructure
Imports System.Linq.Expressions

Partial Public Class CurrentDatabase
    Inherits System.Data.Entity.DbContext

    ''' <summary>
    ''' Runs the procedure with all three filters and returns its rows as JobRecord objects. Without
    ''' a MergeOption, ExecuteFunction uses its default AppendOnly handling, so a JobRecord this
    ''' context already tracks keeps its in-memory values rather than taking the database's.
    ''' </summary>
    Public Overridable Function sp_JobRecord_SelectRowsByFolderGUIDAndJobNameAndJobGUID(folderGUID As String, jobName As String, jobGUID As String) As ObjectResult(Of JobRecord)
        ' A Nothing argument still yields a parameter, typed String but with no value, so the
        ' procedure receives a database null and is never called with the argument missing. Every
        ' parameterised method below repeats this If pattern, choosing the parameter's type to
        ' match its argument.
        Dim folderGUIDParameter = If(folderGUID IsNot Nothing, New ObjectParameter("FolderGUID", folderGUID), New ObjectParameter("FolderGUID", GetType(String)))

        Dim jobNameParameter = If(jobName IsNot Nothing, New ObjectParameter("JobName", jobName), New ObjectParameter("JobName", GetType(String)))

        Dim jobGUIDParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        ' The strings "FolderGUID", "JobName" and "JobGUID" must match the parameter names of the
        ' function import exactly, or the call fails. The returned ObjectResult can be enumerated
        ' only once, so callers that need the rows twice should copy them with ToList first.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of JobRecord)("sp_JobRecord_SelectRowsByFolderGUIDAndJobNameAndJobGUID", folderGUIDParameter, jobNameParameter, jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Same call as the overload above, but the caller picks how the returned JobRecord rows merge
    ''' with entities this context already tracks. For example, OverwriteChanges refreshes tracked
    ''' objects from the database, and NoTracking returns objects the context does not follow.
    ''' </summary>
    Public Overridable Function sp_JobRecord_SelectRowsByFolderGUIDAndJobNameAndJobGUID(folderGUID As String, jobName As String, jobGUID As String, mergeOption As MergeOption) As ObjectResult(Of JobRecord)
        Dim folderGUIDParameter = If(folderGUID IsNot Nothing, New ObjectParameter("FolderGUID", folderGUID), New ObjectParameter("FolderGUID", GetType(String)))

        Dim jobNameParameter = If(jobName IsNot Nothing, New ObjectParameter("JobName", jobName), New ObjectParameter("JobName", GetType(String)))

        Dim jobGUIDParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        ' The mergeOption goes second, between the function name and the parameters, because that
        ' is where this ExecuteFunction overload expects it.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of JobRecord)("sp_JobRecord_SelectRowsByFolderGUIDAndJobNameAndJobGUID", mergeOption, folderGUIDParameter, jobNameParameter, jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Takes no arguments, so the procedure's own logic alone decides which Material rows come
    ''' back, and they are merged under the default AppendOnly option.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectAllUnUsed() As ObjectResult(Of Material)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectAllUnUsed")
    End Function

    ''' <summary>
    ''' Lets the caller choose the MergeOption for the Material rows, for example NoTracking for
    ''' read-only lists that should not enter the change tracker.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectAllUnUsed(mergeOption As MergeOption) As ObjectResult(Of Material)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectAllUnUsed", mergeOption)
    End Function

    ''' <summary>
    ''' Parameterless query returning Material rows, with default merge handling.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectAllWithAlternate() As ObjectResult(Of Material)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectAllWithAlternate")
    End Function

    ''' <summary>
    ''' MergeOption variant of the query above; the option is the only difference.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectAllWithAlternate(mergeOption As MergeOption) As ObjectResult(Of Material)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectAllWithAlternate", mergeOption)
    End Function

    ''' <summary>
    ''' Parameterless query returning Material rows, merged under AppendOnly.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectAllWithScrap() As ObjectResult(Of Material)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectAllWithScrap")
    End Function

    ''' <summary>
    ''' MergeOption variant of the query above.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectAllWithScrap(mergeOption As MergeOption) As ObjectResult(Of Material)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectAllWithScrap", mergeOption)
    End Function

    ''' <summary>
    ''' The non-generic ExecuteFunction returns an Integer count that Entity Framework reports as
    ''' rows affected. If the procedure suppresses row counts, the value can be -1 rather than a
    ''' real count, so callers should not treat it as exact.
    ''' </summary>
    Public Overridable Function sp_DynVars_Delete_Orphans() As Integer
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_DynVars_Delete_Orphans")
    End Function

    ''' <summary>
    ''' Parameterless call whose Integer result is the same affected-rows count described for the
    ''' method above.
    ''' </summary>
    Public Overridable Function sp_PartRecord_Delete_Orphaned() As Integer
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_PartRecord_Delete_Orphaned")
    End Function

    ''' <summary>
    ''' Parameterless call; the returned Integer follows the same row-count rule.
    ''' </summary>
    Public Overridable Function sp_TagVars_Delete_Orphans() As Integer
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_TagVars_Delete_Orphans")
    End Function

    ''' <summary>
    ''' Sends batchGUID as "BatchGUID"; passing Nothing sends a typed null rather than omitting the
    ''' parameter.
    ''' </summary>
    Public Overridable Function spDeleteBatchListJobsByBatchGUID(batchGUID As String) As Integer
        Dim batchGUIDParameter = If(batchGUID IsNot Nothing, New ObjectParameter("BatchGUID", batchGUID), New ObjectParameter("BatchGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteBatchListJobsByBatchGUID", batchGUIDParameter)
    End Function

    ''' <summary>
    ''' Returns BatchedJob rows for the given name under default AppendOnly merging, so
    ''' already-tracked BatchedJob objects keep their current in-memory values.
    ''' </summary>
    Public Overridable Function sp_BatchedJobs_By_BatchName(batchName As String) As ObjectResult(Of BatchedJob)
        Dim batchNameParameter = If(batchName IsNot Nothing, New ObjectParameter("BatchName", batchName), New ObjectParameter("BatchName", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of BatchedJob)("sp_BatchedJobs_By_BatchName", batchNameParameter)
    End Function

    ''' <summary>
    ''' MergeOption variant of the query above, letting the caller refresh or detach the returned
    ''' BatchedJob rows.
    ''' </summary>
    Public Overridable Function sp_BatchedJobs_By_BatchName(batchName As String, mergeOption As MergeOption) As ObjectResult(Of BatchedJob)
        Dim batchNameParameter = If(batchName IsNot Nothing, New ObjectParameter("BatchName", batchName), New ObjectParameter("BatchName", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of BatchedJob)("sp_BatchedJobs_By_BatchName", mergeOption, batchNameParameter)
    End Function

    ''' <summary>
    ''' Passes one JobGUID and returns only the Integer count from ExecuteFunction, so any rows the
    ''' procedure writes are not loaded into this context's tracked entities.
    ''' </summary>
    Public Overridable Function sp_Insert_DynVars_NewJob(jobGUID As String) As Integer
        Dim jobGUIDParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_Insert_DynVars_NewJob", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Sends lockedBy as "LockedBy". sp_Scrap_LockByMaterialID takes the same LockedBy parameter,
    ''' so both calls receive whatever string the caller passes.
    ''' </summary>
    Public Overridable Function sp_Scrap_ClearLocks(lockedBy As String) As Integer
        Dim lockedByParameter = If(lockedBy IsNot Nothing, New ObjectParameter("LockedBy", lockedBy), New ObjectParameter("LockedBy", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_Scrap_ClearLocks", lockedByParameter)
    End Function

    ''' <summary>
    ''' A nullable Long is tested with HasValue rather than IsNot Nothing. For example, materialID =
    ''' 42 gives a parameter holding 42, while Nothing gives a parameter typed Long with no value,
    ''' which reaches the procedure as a null.
    ''' </summary>
    Public Overridable Function sp_Scrap_SelectAllByMaterialID_ForJobRun(materialID As Long?) As ObjectResult(Of Scrap)
        Dim materialIDParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        ' The Scrap rows are merged into the context under AppendOnly, so a Scrap entity already
        ' tracked here is returned with its in-memory values.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Scrap)("sp_Scrap_SelectAllByMaterialID_ForJobRun", materialIDParameter)
    End Function

    ''' <summary>
    ''' MergeOption variant of the query above, with the same nullable handling of materialID.
    ''' </summary>
    Public Overridable Function sp_Scrap_SelectAllByMaterialID_ForJobRun(materialID As Long?, mergeOption As MergeOption) As ObjectResult(Of Scrap)
        Dim materialIDParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Scrap)("sp_Scrap_SelectAllByMaterialID_ForJobRun", mergeOption, materialIDParameter)
    End Function

    ''' <summary>
    ''' Rows come back as sp_Scrap_SelectAllByMaterialIDAlternate_ForJobRun_Result rather than
    ''' Scrap. No MergeOption overload exists, so the default handling of ExecuteFunction always
    ''' applies.
    ''' </summary>
    Public Overridable Function sp_Scrap_SelectAllByMaterialIDAlternate_ForJobRun(materialID As Long?) As ObjectResult(Of sp_Scrap_SelectAllByMaterialIDAlternate_ForJobRun_Result)
        Dim materialIDParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_Scrap_SelectAllByMaterialIDAlternate_ForJobRun_Result)("sp_Scrap_SelectAllByMaterialIDAlternate_ForJobRun", materialIDParameter)
    End Function

    ''' <summary>
    ''' Builds two parameters of different kinds: materialID uses the nullable-Long rule and
    ''' lockedBy uses the String rule. The Integer result is only ExecuteFunction's affected-rows
    ''' count.
    ''' </summary>
    Public Overridable Function sp_Scrap_LockByMaterialID(materialID As Long?, lockedBy As String) As Integer
        Dim materialIDParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Dim lockedByParameter = If(lockedBy IsNot Nothing, New ObjectParameter("LockedBy", lockedBy), New ObjectParameter("LockedBy", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_Scrap_LockByMaterialID", materialIDParameter, lockedByParameter)
    End Function

    ''' <summary>
    ''' Parameterless call returning the affected-rows Integer; it has no inputs, so the result
    ''' depends only on database contents.
    ''' </summary>
    Public Overridable Function spUpdateFolderStructureRootFolder() As Integer
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateFolderStructureRootFolder")
    End Function

    ''' <summary>
    ''' Parameterless call; same return convention as the method above.
    ''' </summary>
    Public Overridable Function spUpdateJobRecordRootFolder() As Integer
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateJobRecordRootFolder")
    End Function

    ''' <summary>
    ''' Parameterless call returning ExecuteFunction's row-count Integer.
    ''' </summary>
    Public Overridable Function sp_FolderStructure_DeleteExistingBatchJobsFolder() As Integer
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_FolderStructure_DeleteExistingBatchJobsFolder")
    End Function

    ''' <summary>
    ''' Returns JobRecord rows, passing both the job's GUID and a lockedBy string. Under the default
    ''' AppendOnly merge, a JobRecord this context already tracks keeps its old in-memory values.
    ''' Use the MergeOption overload with OverwriteChanges when current database values must be
    ''' visible.
    ''' </summary>
    Public Overridable Function sp_JobRecord_SelectRow_and_Lock(jobGUID As String, lockedBy As String) As ObjectResult(Of JobRecord)
        Dim jobGUIDParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim lockedByParameter = If(lockedBy IsNot Nothing, New ObjectParameter("LockedBy", lockedBy), New ObjectParameter("LockedBy", GetType(String)))

        ' The argument order matches the function import: JobGUID first, then LockedBy.
        ' ExecuteFunction matches parameters by name, but keeping this order makes comparison with
        ' the import easier.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of JobRecord)("sp_JobRecord_SelectRow_and_Lock", jobGUIDParameter, lockedByParameter)
    End Function

    ''' <summary>
    ''' MergeOption variant of the method above; OverwriteChanges is the option that refreshes
    ''' already-tracked JobRecord objects from what the procedure returns.
    ''' </summary>
    Public Overridable Function sp_JobRecord_SelectRow_and_Lock(jobGUID As String, lockedBy As String, mergeOption As MergeOption) As ObjectResult(Of JobRecord)
        Dim jobGUIDParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim lockedByParameter = If(lockedBy IsNot Nothing, New ObjectParameter("LockedBy", lockedBy), New ObjectParameter("LockedBy", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of JobRecord)("sp_JobRecord_SelectRow_and_Lock", mergeOption, jobGUIDParameter, lockedByParameter)
    End Function

    ''' <summary>
    ''' Returns sp_JobRecord_SelectRow_Locked_Result rows instead of JobRecord entities, and has no
    ''' MergeOption overload, so nothing returned here changes tracked JobRecord objects.
    ''' </summary>
    Public Overridable Function sp_JobRecord_SelectRow_Locked(jobGUID As String) As ObjectResult(Of sp_JobRecord_SelectRow_Locked_Result)
        Dim jobGUIDParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_JobRecord_SelectRow_Locked_Result)("sp_JobRecord_SelectRow_Locked", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Sends lockedBy as "LockedBy" and returns the affected-rows Integer. Passing Nothing sends a
    ''' typed null, and how the procedure treats a null is decided in the database.
    ''' </summary>
    Public Overridable Function sp_JobRecord_ClearLocks(lockedBy As String) As Integer
        Dim lockedByParameter = If(lockedBy IsNot Nothing, New ObjectParameter("LockedBy", lockedBy), New ObjectParameter("LockedBy", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_JobRecord_ClearLocks", lockedByParameter)
    End Function

    ''' <summary>
    ''' ObjectResult(Of String) yields one string per returned row, read from the single result
    ''' column. Like every ObjectResult it can be enumerated only once.
    ''' </summary>
    Public Overridable Function sp_JobRecord_Get_All_Locked_Rows_Not_Yours(lockedBy As String) As ObjectResult(Of String)
        Dim lockedByParameter = If(lockedBy IsNot Nothing, New ObjectParameter("LockedBy", lockedBy), New ObjectParameter("LockedBy", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of String)("sp_JobRecord_Get_All_Locked_Rows_Not_Yours", lockedByParameter)
    End Function

    ''' <summary>
    ''' Takes one JobGUID rather than a lockedBy string, so the caller identifies the row directly.
    ''' The Integer is ExecuteFunction's row count.
    ''' </summary>
    Public Overridable Function sp_JobRecord_Clear_Specific_Lock(jobGUID As String) As Integer
        Dim jobGUIDParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_JobRecord_Clear_Specific_Lock", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Parameterless call returning the affected-rows Integer.
    ''' </summary>
    Public Overridable Function sp_TagVars_Delete_All_With_No_Value() As Integer
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_TagVars_Delete_All_With_No_Value")
    End Function

    ''' <summary>
    ''' Parameterless call; the Integer return follows the same row-count convention.
    ''' </summary>
    Public Overridable Function sp_UpdateNullValueColumns() As Integer
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_UpdateNullValueColumns")
    End Function

    ''' <summary>
    ''' Returns one string per row of the procedure's result. Because it is a plain String sequence,
    ''' nothing enters the change tracker.
    ''' </summary>
    Public Overridable Function sp_FolderStructures_GetAllGUIDOnly() As ObjectResult(Of String)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of String)("sp_FolderStructures_GetAllGUIDOnly")
    End Function

    ''' <summary>
    ''' Returns LabelConfiguration rows for a job GUID, merged under the default AppendOnly option.
    ''' </summary>
    Public Overridable Function sp_XREF_SelectConfigsByJobGUID(jobGUID As String) As ObjectResult(Of LabelConfiguration)
        Dim jobGUIDParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of LabelConfiguration)("sp_XREF_SelectConfigsByJobGUID", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' MergeOption variant of the query above, for callers that need tracked LabelConfiguration
    ''' objects refreshed or left untracked.
    ''' </summary>
    Public Overridable Function sp_XREF_SelectConfigsByJobGUID(jobGUID As String, mergeOption As MergeOption) As ObjectResult(Of LabelConfiguration)
        Dim jobGUIDParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of LabelConfiguration)("sp_XREF_SelectConfigsByJobGUID", mergeOption, jobGUIDParameter)
    End Function

    ''' <summary>
    ''' The parameter is named "primGUID" in lower camel case, and the string must match the
    ''' function import's parameter name exactly for the call to bind.
    ''' </summary>
    Public Overridable Function spDeleteLabelConfiguration(primGUID As String) As Integer
        Dim primGUIDParameter = If(primGUID IsNot Nothing, New ObjectParameter("primGUID", primGUID), New ObjectParameter("primGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteLabelConfiguration", primGUIDParameter)
    End Function

    ''' <summary>
    ''' Same single-parameter shape as the method above, with the name "primGUID"; returns the
    ''' affected-rows Integer.
    ''' </summary>
    Public Overridable Function spDeleteXREF_JobRecord_LabelConfiguration(primGUID As String) As Integer
        Dim primGUIDParameter = If(primGUID IsNot Nothing, New ObjectParameter("primGUID", primGUID), New ObjectParameter("primGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteXREF_JobRecord_LabelConfiguration", primGUIDParameter)
    End Function

    ''' <summary>
    ''' Takes 23 arguments, one for each procedure parameter: ten nullable Booleans, one nullable
    ''' Integer and twelve Strings. Each argument is converted independently, so any mix of Nothing
    ''' and real values is allowed.
    ''' </summary>
    Public Overridable Function spInsertLabelConfiguration(primGUID As String, singleLabelEnabled As Boolean?, sheetLabelEnabled As Boolean?, partLabelEnabled As Boolean?, scrapLabelEnabled As Boolean?, materialLabelEnabled As Boolean?, jobLabelEnabled As Boolean?, nCCodeLabelEnabled As Boolean?, borderEnabled As Boolean?, labelImage As Boolean?, labelImageDPI As Integer?, labelPrint As Boolean?, labelPrinter As String, labelPrinterResolution As String, sheetLabelTemplate As String, nCCodeLabelTemplate As String, materialLabelTemplate As String, jobLabelTemplate As String, scrapLabelTemplate As String, partLabelTemplate As String, partLabelNamingScheme As String, imageFormat As String, name As String) As Integer
        ' Here the parameter name is "PrimGUID" with a capital P, and it must match this function
        ' import's own parameter name.
        Dim primGUIDParameter = If(primGUID IsNot Nothing, New ObjectParameter("PrimGUID", primGUID), New ObjectParameter("PrimGUID", GetType(String)))

        ' For Boolean? arguments, Nothing becomes a parameter typed Boolean with no value, so the
        ' procedure sees a null rather than False. This differs from passing False explicitly.
        Dim singleLabelEnabledParameter = If(singleLabelEnabled.HasValue, New ObjectParameter("SingleLabelEnabled", singleLabelEnabled), New ObjectParameter("SingleLabelEnabled", GetType(Boolean)))

        Dim sheetLabelEnabledParameter = If(sheetLabelEnabled.HasValue, New ObjectParameter("SheetLabelEnabled", sheetLabelEnabled), New ObjectParameter("SheetLabelEnabled", GetType(Boolean)))

        Dim partLabelEnabledParameter = If(partLabelEnabled.HasValue, New ObjectParameter("PartLabelEnabled", partLabelEnabled), New ObjectParameter("PartLabelEnabled", GetType(Boolean)))

        Dim scrapLabelEnabledParameter = If(scrapLabelEnabled.HasValue, New ObjectParameter("ScrapLabelEnabled", scrapLabelEnabled), New ObjectParameter("ScrapLabelEnabled", GetType(Boolean)))

        Dim materialLabelEnabledParameter = If(materialLabelEnabled.HasValue, New ObjectParameter("MaterialLabelEnabled", materialLabelEnabled), New ObjectParameter("MaterialLabelEnabled", GetType(Boolean)))

        Dim jobLabelEnabledParameter = If(jobLabelEnabled.HasValue, New ObjectParameter("JobLabelEnabled", jobLabelEnabled), New ObjectParameter("JobLabelEnabled", GetType(Boolean)))

        Dim nCCodeLabelEnabledParameter = If(nCCodeLabelEnabled.HasValue, New ObjectParameter("NCCodeLabelEnabled", nCCodeLabelEnabled), New ObjectParameter("NCCodeLabelEnabled", GetType(Boolean)))

        Dim borderEnabledParameter = If(borderEnabled.HasValue, New ObjectParameter("BorderEnabled", borderEnabled), New ObjectParameter("BorderEnabled", GetType(Boolean)))

        Dim labelImageParameter = If(labelImage.HasValue, New ObjectParameter("LabelImage", labelImage), New ObjectParameter("LabelImage", GetType(Boolean)))

        ' labelImageDPI is the only nullable Integer. For example, 300 is sent as 300, while
        ' Nothing is sent as a null typed Integer rather than 0.
        Dim labelImageDPIParameter = If(labelImageDPI.HasValue, New ObjectParameter("LabelImageDPI", labelImageDPI), New ObjectParameter("LabelImageDPI", GetType(Integer)))

        Dim labelPrintParameter = If(labelPrint.HasValue, New ObjectParameter("LabelPrint", labelPrint), New ObjectParameter("LabelPrint", GetType(Boolean)))

        ' String arguments follow the IsNot Nothing rule, so an empty string is sent as an empty
        ' value while Nothing is sent as a null.
        Dim labelPrinterParameter = If(labelPrinter IsNot Nothing, New ObjectParameter("LabelPrinter", labelPrinter), New ObjectParameter("LabelPrinter", GetType(String)))

        Dim labelPrinterResolutionParameter = If(labelPrinterResolution IsNot Nothing, New ObjectParameter("LabelPrinterResolution", labelPrinterResolution), New ObjectParameter("LabelPrinterResolution", GetType(String)))

        Dim sheetLabelTemplateParameter = If(sheetLabelTemplate IsNot Nothing, New ObjectParameter("SheetLabelTemplate", sheetLabelTemplate), New ObjectParameter("SheetLabelTemplate", GetType(String)))

        Dim nCCodeLabelTemplateParameter = If(nCCodeLabelTemplate IsNot Nothing, New ObjectParameter("NCCodeLabelTemplate", nCCodeLabelTemplate), New ObjectParameter("NCCodeLabelTemplate", GetType(String)))

        Dim materialLabelTemplateParameter = If(materialLabelTemplate IsNot Nothing, New ObjectParameter("MaterialLabelTemplate", materialLabelTemplate), New ObjectParameter("MaterialLabelTemplate", GetType(String)))

        Dim jobLabelTemplateParameter = If(jobLabelTemplate IsNot Nothing, New ObjectParameter("JobLabelTemplate", jobLabelTemplate), New ObjectParameter("JobLabelTemplate", GetType(String)))

        Dim scrapLabelTemplateParameter = If(scrapLabelTemplate IsNot Nothing, New ObjectParameter("ScrapLabelTemplate", scrapLabelTemplate), New ObjectParameter("ScrapLabelTemplate", GetType(String)))

        Dim partLabelTemplateParameter = If(partLabelTemplate IsNot Nothing, New ObjectParameter("PartLabelTemplate", partLabelTemplate), New ObjectParameter("PartLabelTemplate", GetType(String)))

        Dim partLabelNamingSchemeParameter = If(partLabelNamingScheme IsNot Nothing, New ObjectParameter("PartLabelNamingScheme", partLabelNamingScheme), New ObjectParameter("PartLabelNamingScheme", GetType(String)))

        Dim imageFormatParameter = If(imageFormat IsNot Nothing, New ObjectParameter("ImageFormat", imageFormat), New ObjectParameter("ImageFormat", GetType(String)))

        Dim nameParameter = If(name IsNot Nothing, New ObjectParameter("Name", name), New ObjectParameter("Name", GetType(String)))

        ' All 23 parameters are passed in declaration order, and the Integer result is
        ' ExecuteFunction's affected-rows count, not an identifier for the new configuration.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertLabelConfiguration", primGUIDParameter, singleLabelEnabledParameter, sheetLabelEnabledParameter, partLabelEnabledParameter, scrapLabelEnabledParameter, materialLabelEnabledParameter, jobLabelEnabledParameter, nCCodeLabelEnabledParameter, borderEnabledParameter, labelImageParameter, labelImageDPIParameter, labelPrintParameter, labelPrinterParameter, labelPrinterResolutionParameter, sheetLabelTemplateParameter, nCCodeLabelTemplateParameter, materialLabelTemplateParameter, jobLabelTemplateParameter, scrapLabelTemplateParameter, partLabelTemplateParameter, partLabelNamingSchemeParameter, imageFormatParameter, nameParameter)
    End Function
End Class
