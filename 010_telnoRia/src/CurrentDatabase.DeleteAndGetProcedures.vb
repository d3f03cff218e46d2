' Exposes the database's stored procedures for deleting, reading and inserting records as methods
' on this Entity Framework 6 DbContext. Each method turns its arguments into ObjectParameter
' objects, reaches the underlying ObjectContext through IObjectContextAdapter, and calls
' ExecuteFunction with the procedure's function-import name. Delete and insert wrappers use the
' non-generic call and return its integer, while read wrappers return an ObjectResult of an entity
' or a _Result row type. Besides the context itself, the only shared state is the context's change
' tracking, which entity-typed reads feed into and which their MergeOption overloads let a caller
' steer.
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Infrastructure

Partial Public Class CurrentDatabase
    Inherits DbContext

#Region "Stored procedures"

    ''' <summary>
    ''' Every delete and insert wrapper takes the same two steps: it builds one ObjectParameter per
    ''' argument, then runs the function import named by the string literal. That literal must match
    ''' the name mapped in the model, or the call fails when it runs rather than at compile time.
    ''' </summary>
    Public Overridable Function spDeleteFolderStructure(folderGUID As String) As Integer
        ' A Nothing argument takes the type-only constructor, because the value constructor infers
        ' the parameter's type from the value and Nothing carries none. For example,
        ' spDeleteFolderStructure("abc") sends FolderGUID = "abc", while
        ' spDeleteFolderStructure(Nothing) still runs the procedure, with a null FolderGUID typed
        ' as String.
        Dim folderGUIDParam = If(folderGUID IsNot Nothing, New ObjectParameter("FolderGUID", folderGUID), New ObjectParameter("FolderGUID", GetType(String)))

        ' The cast is needed because DbContext implements IObjectContextAdapter explicitly, so
        ' ObjectContext can't be reached from Me directly. The non-generic ExecuteFunction returns
        ' the affected-row count the provider reports, which can be -1 when the procedure
        ' suppresses row counts, so the value isn't a plain success flag.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteFolderStructure", folderGUIDParam)
    End Function

    ''' <summary>
    ''' Same null rule as spDeleteFolderStructure: a Nothing GUID doesn't skip the call; the
    ''' procedure runs with a null IncLayerGUID.
    ''' </summary>
    Public Overridable Function spDeleteIncLayer(incLayerGUID As String) As Integer
        Dim incLayerGUIDParam = If(incLayerGUID IsNot Nothing, New ObjectParameter("IncLayerGUID", incLayerGUID), New ObjectParameter("IncLayerGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteIncLayer", incLayerGUIDParam)
    End Function

    ''' <summary>
    ''' No format or emptiness check happens here; whatever string is given goes to the procedure as
    ''' JobGUID, and only Nothing becomes a database null.
    ''' </summary>
    Public Overridable Function spDeleteJobRecord(jobGUID As String) As Integer
        Dim jobGUIDParam = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteJobRecord", jobGUIDParam)
    End Function

    ''' <summary>
    ''' For Nullable(Of Long) keys the test is HasValue rather than IsNot Nothing, and the null
    ''' branch names the underlying type Long. For example, spDeleteLabelCaptions(7) sends ID = 7,
    ''' and spDeleteLabelCaptions(Nothing) sends a null ID.
    ''' </summary>
    Public Overridable Function spDeleteLabelCaptions(iD As Nullable(Of Long)) As Integer
        ' When iD has a value, passing it as Object boxes the underlying Long, not the Nullable
        ' wrapper, so the value constructor infers Long, the same type the null branch declares.
        Dim iDParam = If(iD.HasValue, New ObjectParameter("ID", iD), New ObjectParameter("ID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteLabelCaptions", iDParam)
    End Function

    ''' <summary>
    ''' The string parameter is named "LabelGUID" to match the function import; the camel-case
    ''' argument name doesn't have to match anything.
    ''' </summary>
    Public Overridable Function spDeleteLabels(labelGUID As String) As Integer
        Dim labelGUIDParam = If(labelGUID IsNot Nothing, New ObjectParameter("LabelGUID", labelGUID), New ObjectParameter("LabelGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteLabels", labelGUIDParam)
    End Function

    ''' <summary>
    ''' A Nothing limitGUID still runs spDeleteLimitCheckerResults with a null LimitGUID; what the
    ''' procedure does with that null is up to the procedure.
    ''' </summary>
    Public Overridable Function spDeleteLimitCheckerResults(limitGUID As String) As Integer
        Dim limitGUIDParam = If(limitGUID IsNot Nothing, New ObjectParameter("LimitGUID", limitGUID), New ObjectParameter("LimitGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteLimitCheckerResults", limitGUIDParam)
    End Function

    ''' <summary>
    ''' Same shape as the other GUID deletes: one String parameter, named "LogGUID", null when
    ''' logGUID is Nothing.
    ''' </summary>
    Public Overridable Function spDeleteLogEntry(logGUID As String) As Integer
        Dim logGUIDParam = If(logGUID IsNot Nothing, New ObjectParameter("LogGUID", logGUID), New ObjectParameter("LogGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteLogEntry", logGUIDParam)
    End Function

    ''' <summary>
    ''' Only the string "CrossRefID" has to match the model; renaming the VB argument crossRefID
    ''' changes nothing the database sees.
    ''' </summary>
    Public Overridable Function spDeleteMatCrossRef(crossRefID As Nullable(Of Long)) As Integer
        Dim crossRefIDParam = If(crossRefID.HasValue, New ObjectParameter("CrossRefID", crossRefID), New ObjectParameter("CrossRefID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteMatCrossRef", crossRefIDParam)
    End Function

    ''' <summary>
    ''' spDeleteMaterials(42) sends MaterialID = 42, and spDeleteMaterials(Nothing) sends a null
    ''' MaterialID typed as Long.
    ''' </summary>
    Public Overridable Function spDeleteMaterials(materialID As Nullable(Of Long)) As Integer
        Dim materialIDParam = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteMaterials", materialIDParam)
    End Function

    ''' <summary>
    ''' The MergeGUID parameter is built fresh on every call, so repeated or concurrent calls on
    ''' separate contexts don't share parameter objects.
    ''' </summary>
    Public Overridable Function spDeleteMergedJobs(mergeGUID As String) As Integer
        Dim mergeGUIDParam = If(mergeGUID IsNot Nothing, New ObjectParameter("MergeGUID", mergeGUID), New ObjectParameter("MergeGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteMergedJobs", mergeGUIDParam)
    End Function

    ''' <summary>
    ''' A Long key, like MaterialID: HasValue picks between a ListID carrying the value and a typed
    ''' null.
    ''' </summary>
    Public Overridable Function spDeleteMergeList(listID As Nullable(Of Long)) As Integer
        Dim listIDParam = If(listID.HasValue, New ObjectParameter("ListID", listID), New ObjectParameter("ListID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteMergeList", listIDParam)
    End Function

    ''' <summary>
    ''' The Nothing test covers only a missing reference; an empty string is still sent as a value.
    ''' </summary>
    Public Overridable Function spDeleteOutsideLayers(outsideLayerGUID As String) As Integer
        Dim outsideLayerGUIDParam = If(outsideLayerGUID IsNot Nothing, New ObjectParameter("OutsideLayerGUID", outsideLayerGUID), New ObjectParameter("OutsideLayerGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteOutsideLayers", outsideLayerGUIDParam)
    End Function

    ''' <summary>
    ''' One String parameter, "PartGUID", handed to spDeletePartRecord; the procedure's integer
    ''' result is returned unchanged.
    ''' </summary>
    Public Overridable Function spDeletePartRecord(partGUID As String) As Integer
        Dim partGUIDParam = If(partGUID IsNot Nothing, New ObjectParameter("PartGUID", partGUID), New ObjectParameter("PartGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeletePartRecord", partGUIDParam)
    End Function

    ''' <summary>
    ''' This reuses the parameter name "ID", as spDeleteLabelCaptions does; each call builds its own
    ''' parameter, so the shared name causes no clash.
    ''' </summary>
    Public Overridable Function spDeleteReservedWords(iD As Nullable(Of Long)) As Integer
        Dim iDParam = If(iD.HasValue, New ObjectParameter("ID", iD), New ObjectParameter("ID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteReservedWords", iDParam)
    End Function

    ''' <summary>
    ''' ScrapID follows the Nullable(Of Long) pattern: the value when present, otherwise a null
    ''' typed as Long.
    ''' </summary>
    Public Overridable Function spDeleteScrap(scrapID As Nullable(Of Long)) As Integer
        Dim scrapIDParam = If(scrapID.HasValue, New ObjectParameter("ScrapID", scrapID), New ObjectParameter("ScrapID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteScrap", scrapIDParam)
    End Function

    ''' <summary>
    ''' SysPrefID is passed by name, so its position in the procedure's signature doesn't matter to
    ''' this call.
    ''' </summary>
    Public Overridable Function spDeleteSystemDefaults(sysPrefID As Nullable(Of Long)) As Integer
        Dim sysPrefIDParam = If(sysPrefID.HasValue, New ObjectParameter("SysPrefID", sysPrefID), New ObjectParameter("SysPrefID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteSystemDefaults", sysPrefIDParam)
    End Function

    ''' <summary>
    ''' The parameter name here is lowercase "id", unlike the "ID" used by other wrappers; keep it
    ''' exactly as the function import declares it.
    ''' </summary>
    Public Overridable Function spDeleteSysVarChangedEntries(id As Nullable(Of Long)) As Integer
        Dim idParam = If(id.HasValue, New ObjectParameter("id", id), New ObjectParameter("id", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteSysVarChangedEntries", idParam)
    End Function

    ''' <summary>
    ''' A Nothing taggedVarGUID still reaches spDeleteTagVars, as a null TaggedVarGUID.
    ''' </summary>
    Public Overridable Function spDeleteTagVars(taggedVarGUID As String) As Integer
        Dim taggedVarGUIDParam = If(taggedVarGUID IsNot Nothing, New ObjectParameter("TaggedVarGUID", taggedVarGUID), New ObjectParameter("TaggedVarGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteTagVars", taggedVarGUIDParam)
    End Function

    ''' <summary>
    ''' The Long key ButtonsID is sent as a value or a typed null, as in the other numeric deletes.
    ''' </summary>
    Public Overridable Function spDeleteUserButtons(buttonsID As Nullable(Of Long)) As Integer
        Dim buttonsIDParam = If(buttonsID.HasValue, New ObjectParameter("ButtonsID", buttonsID), New ObjectParameter("ButtonsID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteUserButtons", buttonsIDParam)
    End Function

    ''' <summary>
    ''' Last of the delete wrappers: it returns the row count from spDeleteWizFormat exactly as
    ''' ExecuteFunction reports it.
    ''' </summary>
    Public Overridable Function spDeleteWizFormat(formatID As Nullable(Of Long)) As Integer
        Dim formatIDParam = If(formatID.HasValue, New ObjectParameter("FormatID", formatID), New ObjectParameter("FormatID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteWizFormat", formatIDParam)
    End Function

    ''' <summary>
    ''' Read wrappers take no parameters. ExecuteFunction(Of T) runs the procedure when called and
    ''' returns an ObjectResult that streams rows as it is enumerated. An ObjectResult can be
    ''' enumerated only once, so a caller that needs both a count and a loop should copy it, for
    ''' instance with ToList, first.
    ''' </summary>
    Public Overridable Function spGetAuditTrails() As ObjectResult(Of spGetAuditTrails_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of spGetAuditTrails_Result)("spGetAuditTrails")
    End Function

    ''' <summary>
    ''' Without a MergeOption, the default AppendOnly mode applies: returned BatchedJob entities are
    ''' attached to the context, and a row whose key matches an entity already tracked keeps the
    ''' tracked values rather than the fresh ones.
    ''' </summary>
    Public Overridable Function spGetBatchedJobs() As ObjectResult(Of BatchedJob)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of BatchedJob)("spGetBatchedJobs")
    End Function

    ''' <summary>
    ''' The mergeOption overload chooses how results meet tracked entities: OverwriteChanges
    ''' replaces tracked values, PreserveChanges keeps local edits, and NoTracking returns detached
    ''' entities. In this class only entity-typed reads have such an overload; no _Result-typed read
    ''' does.
    ''' </summary>
    Public Overridable Function spGetBatchedJobs(mergeOption As MergeOption) As ObjectResult(Of BatchedJob)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of BatchedJob)("spGetBatchedJobs", mergeOption)
    End Function

    ''' <summary>
    ''' Rows are materialized into spGetBatchLists_Result, and only the no-argument form exists
    ''' here, so no merge mode can be chosen.
    ''' </summary>
    Public Overridable Function spGetBatchLists() As ObjectResult(Of spGetBatchLists_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of spGetBatchLists_Result)("spGetBatchLists")
    End Function

    ''' <summary>
    ''' spGetDefaultDynVars comes in both forms; this one tracks DefaultDynVar rows under
    ''' AppendOnly.
    ''' </summary>
    Public Overridable Function spGetDefaultDynVars() As ObjectResult(Of DefaultDynVar)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of DefaultDynVar)("spGetDefaultDynVars")
    End Function

    Public Overridable Function spGetDefaultDynVars(mergeOption As MergeOption) As ObjectResult(Of DefaultDynVar)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of DefaultDynVar)("spGetDefaultDynVars", mergeOption)
    End Function

    ''' <summary>
    ''' A _Result read like spGetBatchLists: single-pass rows with no MergeOption choice.
    ''' </summary>
    Public Overridable Function spGetDynVars() As ObjectResult(Of spGetDynVars_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of spGetDynVars_Result)("spGetDynVars")
    End Function

    ''' <summary>
    ''' Under AppendOnly, ExcLayer rows already in the context aren't refreshed; use the overload
    ''' below with OverwriteChanges to get current database values.
    ''' </summary>
    Public Overridable Function spGetExcLayers() As ObjectResult(Of ExcLayer)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of ExcLayer)("spGetExcLayers")
    End Function

    Public Overridable Function spGetExcLayers(mergeOption As MergeOption) As ObjectResult(Of ExcLayer)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of ExcLayer)("spGetExcLayers", mergeOption)
    End Function

    Public Overridable Function spGetFolderStructures() As ObjectResult(Of spGetFolderStructures_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of spGetFolderStructures_Result)("spGetFolderStructures")
    End Function

    ''' <summary>
    ''' Paired with the overload below, like every entity read in this class: the default mode here,
    ''' an explicit mode there.
    ''' </summary>
    Public Overridable Function spGetIncLayers() As ObjectResult(Of IncLayer)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of IncLayer)("spGetIncLayers")
    End Function

    Public Overridable Function spGetIncLayers(mergeOption As MergeOption) As ObjectResult(Of IncLayer)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of IncLayer)("spGetIncLayers", mergeOption)
    End Function

    ''' <summary>
    ''' JobDefault rows are tracked entities, so edits to them can be saved through this context.
    ''' </summary>
    Public Overridable Function spGetJobDefaults() As ObjectResult(Of JobDefault)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of JobDefault)("spGetJobDefaults")
    End Function

    Public Overridable Function spGetJobDefaults(mergeOption As MergeOption) As ObjectResult(Of JobDefault)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of JobDefault)("spGetJobDefaults", mergeOption)
    End Function

    Public Overridable Function spGetJobRecords() As ObjectResult(Of spGetJobRecords_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of spGetJobRecords_Result)("spGetJobRecords")
    End Function

    ''' <summary>
    ''' LabelCaption results under AppendOnly; enumerate only once.
    ''' </summary>
    Public Overridable Function spGetLabelCaptions() As ObjectResult(Of LabelCaption)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of LabelCaption)("spGetLabelCaptions")
    End Function

    Public Overridable Function spGetLabelCaptions(mergeOption As MergeOption) As ObjectResult(Of LabelCaption)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of LabelCaption)("spGetLabelCaptions", mergeOption)
    End Function

    ''' <summary>
    ''' Returns tracked Label entities; the overload below takes an explicit MergeOption.
    ''' </summary>
    Public Overridable Function spGetLabels() As ObjectResult(Of Label)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Label)("spGetLabels")
    End Function

    Public Overridable Function spGetLabels(mergeOption As MergeOption) As ObjectResult(Of Label)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Label)("spGetLabels", mergeOption)
    End Function

    ''' <summary>
    ''' spGetLimitCheckerResults_Result rows, readable in one pass only.
    ''' </summary>
    Public Overridable Function spGetLimitCheckerResults() As ObjectResult(Of spGetLimitCheckerResults_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of spGetLimitCheckerResults_Result)("spGetLimitCheckerResults")
    End Function

    Public Overridable Function spGetLogEntries() As ObjectResult(Of spGetLogEntries_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of spGetLogEntries_Result)("spGetLogEntries")
    End Function

    Public Overridable Function spGetMatCrossRefs() As ObjectResult(Of spGetMatCrossRefs_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of spGetMatCrossRefs_Result)("spGetMatCrossRefs")
    End Function

    ''' <summary>
    ''' Material results are tracked by default; pass NoTracking to the overload below for read-only
    ''' use.
    ''' </summary>
    Public Overridable Function spGetMaterials() As ObjectResult(Of Material)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("spGetMaterials")
    End Function

    Public Overridable Function spGetMaterials(mergeOption As MergeOption) As ObjectResult(Of Material)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("spGetMaterials", mergeOption)
    End Function

    Public Overridable Function spGetMergedJobs() As ObjectResult(Of spGetMergedJobs_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of spGetMergedJobs_Result)("spGetMergedJobs")
    End Function

    Public Overridable Function spGetMergeLists() As ObjectResult(Of spGetMergeLists_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of spGetMergeLists_Result)("spGetMergeLists")
    End Function

    Public Overridable Function spGetOutsideLayers() As ObjectResult(Of OutsideLayer)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of OutsideLayer)("spGetOutsideLayers")
    End Function

    Public Overridable Function spGetOutsideLayers(mergeOption As MergeOption) As ObjectResult(Of OutsideLayer)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of OutsideLayer)("spGetOutsideLayers", mergeOption)
    End Function

    ''' <summary>
    ''' Same entity-read pattern for PartRecord: default AppendOnly here, a caller-chosen mode
    ''' below.
    ''' </summary>
    Public Overridable Function spGetPartRecords() As ObjectResult(Of PartRecord)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of PartRecord)("spGetPartRecords")
    End Function

    Public Overridable Function spGetPartRecords(mergeOption As MergeOption) As ObjectResult(Of PartRecord)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of PartRecord)("spGetPartRecords", mergeOption)
    End Function

    Public Overridable Function spGetReservedWords() As ObjectResult(Of spGetReservedWords_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of spGetReservedWords_Result)("spGetReservedWords")
    End Function

    ''' <summary>
    ''' The method name is singular, but it yields every row spGetScrap returns, as Scrap entities.
    ''' </summary>
    Public Overridable Function spGetScrap() As ObjectResult(Of Scrap)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Scrap)("spGetScrap")
    End Function

    Public Overridable Function spGetScrap(mergeOption As MergeOption) As ObjectResult(Of Scrap)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Scrap)("spGetScrap", mergeOption)
    End Function

    ''' <summary>
    ''' SystemDefault rows, tracked under the default merge mode.
    ''' </summary>
    Public Overridable Function spGetSystemDefaults() As ObjectResult(Of SystemDefault)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of SystemDefault)("spGetSystemDefaults")
    End Function

    Public Overridable Function spGetSystemDefaults(mergeOption As MergeOption) As ObjectResult(Of SystemDefault)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of SystemDefault)("spGetSystemDefaults", mergeOption)
    End Function

    ''' <summary>
    ''' spGetSysVarChangedEntries_Result rows have no merge choice and can be read in one pass only.
    ''' </summary>
    Public Overridable Function spGetSysVarChangedEntries() As ObjectResult(Of spGetSysVarChangedEntries_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of spGetSysVarChangedEntries_Result)("spGetSysVarChangedEntries")
    End Function

    Public Overridable Function spGetTagVars() As ObjectResult(Of spGetTagVars_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of spGetTagVars_Result)("spGetTagVars")
    End Function

    Public Overridable Function spGetUserButtons() As ObjectResult(Of UserButton)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of UserButton)("spGetUserButtons")
    End Function

    Public Overridable Function spGetUserButtons(mergeOption As MergeOption) As ObjectResult(Of UserButton)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of UserButton)("spGetUserButtons", mergeOption)
    End Function

    ''' <summary>
    ''' Final read pair: WizFormat entities under the default or a chosen MergeOption.
    ''' </summary>
    Public Overridable Function spGetWizFormats() As ObjectResult(Of WizFormat)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of WizFormat)("spGetWizFormats")
    End Function

    Public Overridable Function spGetWizFormats(mergeOption As MergeOption) As ObjectResult(Of WizFormat)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of WizFormat)("spGetWizFormats", mergeOption)
    End Function

    ''' <summary>
    ''' Insert wrappers handle each argument on its own. For example, spInsertAuditTrail("Saved",
    ''' Nothing) sends AuditText = "Saved" and a null AuditDate, while spInsertAuditTrail(Nothing,
    ''' Nothing) still runs with both nulls.
    ''' </summary>
    Public Overridable Function spInsertAuditTrail(auditText As String, auditDate As Nullable(Of Date)) As Integer
        Dim auditTextParam = If(auditText IsNot Nothing, New ObjectParameter("AuditText", auditText), New ObjectParameter("AuditText", GetType(String)))

        ' A Date? uses the Nullable branch: HasValue gives a Date value, otherwise a null typed as
        ' Date.
        Dim auditDateParam = If(auditDate.HasValue, New ObjectParameter("AuditDate", auditDate), New ObjectParameter("AuditDate", GetType(Date)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertAuditTrail", auditTextParam, auditDateParam)
    End Function

    ''' <summary>
    ''' Neither GUID is required here; either or both may reach the procedure as nulls.
    ''' </summary>
    Public Overridable Function spInsertBatchedJobs(batchGUID As String, batchName As String) As Integer
        Dim batchGUIDParam = If(batchGUID IsNot Nothing, New ObjectParameter("BatchGUID", batchGUID), New ObjectParameter("BatchGUID", GetType(String)))

        Dim batchNameParam = If(batchName IsNot Nothing, New ObjectParameter("BatchName", batchName), New ObjectParameter("BatchName", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertBatchedJobs", batchGUIDParam, batchNameParam)
    End Function

    ''' <summary>
    ''' BatchGUID and JobGUID are passed independently; nothing here checks that they refer to
    ''' existing rows.
    ''' </summary>
    Public Overridable Function spInsertBatchList(batchGUID As String, jobGUID As String) As Integer
        Dim batchGUIDParam = If(batchGUID IsNot Nothing, New ObjectParameter("BatchGUID", batchGUID), New ObjectParameter("BatchGUID", GetType(String)))

        Dim jobGUIDParam = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertBatchList", batchGUIDParam, jobGUIDParam)
    End Function

    ''' <summary>
    ''' For example, spInsertDefaultDynVars("d1", Nothing, "Width", "10") sends DynGUID = "d1", a
    ''' null JobGUID, DynVarName = "Width" and VarValue = "10".
    ''' </summary>
    Public Overridable Function spInsertDefaultDynVars(dynGUID As String, jobGUID As String, dynVarName As String, varValue As String) As Integer
        Dim dynGUIDParam = If(dynGUID IsNot Nothing, New ObjectParameter("DynGUID", dynGUID), New ObjectParameter("DynGUID", GetType(String)))

        Dim jobGUIDParam = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim dynVarNameParam = If(dynVarName IsNot Nothing, New ObjectParameter("DynVarName", dynVarName), New ObjectParameter("DynVarName", GetType(String)))

        Dim varValueParam = If(varValue IsNot Nothing, New ObjectParameter("VarValue", varValue), New ObjectParameter("VarValue", GetType(String)))

        ' All four parameters go in one call and are matched by name, so the order of the array
        ' doesn't change which procedure argument receives which value.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertDefaultDynVars", dynGUIDParam, jobGUIDParam, dynVarNameParam, varValueParam)
    End Function

#End Region

End Class
