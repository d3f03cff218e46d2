' Wraps a set of database functions from the entity model as overridable methods on the context,
' covering scrap rows, material lookups, version registration, multi-post templates and inside
' layers. Every method follows the same path. Each argument becomes a named ObjectParameter,
' either with its value or, when the argument is Nothing, as a typed null. The parameters then go
' to ObjectContext.ExecuteFunction under a function-import name that has to match the model
' exactly. Methods typed ObjectResult stream rows back, Integer methods return the count the
' provider reports, and nothing here holds state beyond the context or requires any call order.
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Runs the scrap insert and hands back the procedure's single nullable Long column. The caller
    ''' usually reads it with First or FirstOrDefault, because an ObjectResult can be enumerated
    ''' only once. Dimensions and cost go in as strings, unlike the Double sizes taken by
    ''' sp_Materials_GetAlternateMaterialByCodeAndSize, so callers must format numbers themselves.
    ''' </summary>
    Public Overridable Function sp_Scrap_Insert_Return_ScrapID(materialID As Nullable(Of Long), yDim As String, xDim As String, qty As Nullable(Of Integer), priority As Nullable(Of Integer), description As String, materialCode As String, stockType As String, cost As String, recordLocked As Nullable(Of Boolean), bin As String, customID As String) As ObjectResult(Of Nullable(Of Long))
        ' A Nothing argument still produces a parameter, typed but with no value, so the database
        ' receives NULL instead of a missing argument. For example, materialID = 42 sends
        ' MaterialID = 42, while materialID = Nothing sends MaterialID as an Int64 NULL.
        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))
        ' String arguments are tested only against Nothing, so an empty string is sent as an empty
        ' string and not as NULL.
        Dim yDimParameter As ObjectParameter = If(yDim IsNot Nothing, New ObjectParameter("YDim", yDim), New ObjectParameter("YDim", GetType(String)))
        Dim xDimParameter As ObjectParameter = If(xDim IsNot Nothing, New ObjectParameter("XDim", xDim), New ObjectParameter("XDim", GetType(String)))
        Dim qtyParameter As ObjectParameter = If(qty.HasValue, New ObjectParameter("Qty", qty), New ObjectParameter("Qty", GetType(Integer)))
        Dim priorityParameter As ObjectParameter = If(priority.HasValue, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(Integer)))
        Dim descriptionParameter As ObjectParameter = If(description IsNot Nothing, New ObjectParameter("Description", description), New ObjectParameter("Description", GetType(String)))
        Dim materialCodeParameter As ObjectParameter = If(materialCode IsNot Nothing, New ObjectParameter("MaterialCode", materialCode), New ObjectParameter("MaterialCode", GetType(String)))
        Dim stockTypeParameter As ObjectParameter = If(stockType IsNot Nothing, New ObjectParameter("StockType", stockType), New ObjectParameter("StockType", GetType(String)))
        Dim costParameter As ObjectParameter = If(cost IsNot Nothing, New ObjectParameter("Cost", cost), New ObjectParameter("Cost", GetType(String)))
        ' Leaving recordLocked as Nothing sends NULL, not False; what the procedure does with a
        ' NULL lock flag is decided on the database side.
        Dim recordLockedParameter As ObjectParameter = If(recordLocked.HasValue, New ObjectParameter("RecordLocked", recordLocked), New ObjectParameter("RecordLocked", GetType(Boolean)))
        Dim binParameter As ObjectParameter = If(bin IsNot Nothing, New ObjectParameter("Bin", bin), New ObjectParameter("Bin", GetType(String)))
        Dim customIDParameter As ObjectParameter = If(customID IsNot Nothing, New ObjectParameter("CustomID", customID), New ObjectParameter("CustomID", GetType(String)))

        ' DbContext implements IObjectContextAdapter explicitly, so the DirectCast is needed to
        ' reach the underlying ObjectContext. The quoted names passed here and to each
        ' ObjectParameter must match the function import and its parameter names, or the call
        ' fails at run time.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Long))("sp_Scrap_Insert_Return_ScrapID", materialIDParameter, yDimParameter, xDimParameter, qtyParameter, priorityParameter, descriptionParameter, materialCodeParameter, stockTypeParameter, costParameter, recordLockedParameter, binParameter, customIDParameter)
    End Function

    ''' <summary>
    ''' Returns the rows of strings the procedure selects for a material ID. If nothing matches, the
    ''' result is empty, so FirstOrDefault on it yields Nothing.
    ''' </summary>
    Public Overridable Function sp_Materials_GetCodeFromMatID(matID As Nullable(Of Long)) As ObjectResult(Of String)
        Dim matIDParameter As ObjectParameter = If(matID.HasValue, New ObjectParameter("MatID", matID), New ObjectParameter("MatID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of String)("sp_Materials_GetCodeFromMatID", matIDParameter)
    End Function

    ''' <summary>
    ''' The Integer is the affected-row count reported by the provider. It can be -1 when the
    ''' procedure suppresses row counts, so callers should not treat a non-positive value alone as
    ''' failure.
    ''' </summary>
    Public Overridable Function sp_Scrap_Make_Available(scrapID As Nullable(Of Long)) As Integer
        Dim scrapIDParameter As ObjectParameter = If(scrapID.HasValue, New ObjectParameter("ScrapID", scrapID), New ObjectParameter("ScrapID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_Scrap_Make_Available", scrapIDParameter)
    End Function

    ''' <summary>
    ''' Takes the same single ScrapID parameter as sp_Scrap_Make_Available but runs a different
    ''' procedure. A Nothing scrapID sends NULL rather than raising an error here.
    ''' </summary>
    Public Overridable Function sp_Scrap_Set_On_Hold(scrapID As Nullable(Of Long)) As Integer
        Dim scrapIDParameter As ObjectParameter = If(scrapID.HasValue, New ObjectParameter("ScrapID", scrapID), New ObjectParameter("ScrapID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_Scrap_Set_On_Hold", scrapIDParameter)
    End Function

    ''' <summary>
    ''' Sizes travel as Double. Passing Nothing for either one sends NULL for that dimension, and
    ''' the rows come back as sp_Materials_GetAlternateMaterialByCodeAndSize_Result objects, not as
    ''' tracked entities.
    ''' </summary>
    Public Overridable Function sp_Materials_GetAlternateMaterialByCodeAndSize(matCode As String, xDIM As Nullable(Of Double), yDIM As Nullable(Of Double)) As ObjectResult(Of sp_Materials_GetAlternateMaterialByCodeAndSize_Result)
        Dim matCodeParameter As ObjectParameter = If(matCode IsNot Nothing, New ObjectParameter("MatCode", matCode), New ObjectParameter("MatCode", GetType(String)))
        Dim xDIMParameter As ObjectParameter = If(xDIM.HasValue, New ObjectParameter("XDIM", xDIM), New ObjectParameter("XDIM", GetType(Double)))
        Dim yDIMParameter As ObjectParameter = If(yDIM.HasValue, New ObjectParameter("YDIM", yDIM), New ObjectParameter("YDIM", GetType(Double)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_Materials_GetAlternateMaterialByCodeAndSize_Result)("sp_Materials_GetAlternateMaterialByCodeAndSize", matCodeParameter, xDIMParameter, yDIMParameter)
    End Function

    ''' <summary>
    ''' Without a MergeOption, ExecuteFunction uses AppendOnly. Returned VersionRegistration
    ''' entities already tracked by this context keep their in-memory values and are not overwritten
    ''' by the database row.
    ''' </summary>
    Public Overridable Function sp_VersionRegistration_GetRow() As ObjectResult(Of VersionRegistration)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of VersionRegistration)("sp_VersionRegistration_GetRow")
    End Function

    ''' <summary>
    ''' Lets the caller choose how returned entities merge with ones the context already tracks. For
    ''' example, OverwriteChanges refreshes them from the database and NoTracking leaves them
    ''' detached.
    ''' </summary>
    Public Overridable Function sp_VersionRegistration_GetRow(mergeOption As MergeOption) As ObjectResult(Of VersionRegistration)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of VersionRegistration)("sp_VersionRegistration_GetRow", mergeOption)
    End Function

    ''' <summary>
    ''' All five version fields are optional at this layer, and any Nothing is sent as a typed NULL,
    ''' with DateChanged typed as Date.
    ''' </summary>
    Public Overridable Function sp_VersionRegistration_Insert(productYear As Nullable(Of Integer), majorRevision As Nullable(Of Integer), minor As Nullable(Of Integer), minorRevision As Nullable(Of Integer), dateChanged As Nullable(Of Date)) As Integer
        Dim productYearParameter As ObjectParameter = If(productYear.HasValue, New ObjectParameter("ProductYear", productYear), New ObjectParameter("ProductYear", GetType(Integer)))
        Dim majorRevisionParameter As ObjectParameter = If(majorRevision.HasValue, New ObjectParameter("MajorRevision", majorRevision), New ObjectParameter("MajorRevision", GetType(Integer)))
        Dim minorParameter As ObjectParameter = If(minor.HasValue, New ObjectParameter("Minor", minor), New ObjectParameter("Minor", GetType(Integer)))
        Dim minorRevisionParameter As ObjectParameter = If(minorRevision.HasValue, New ObjectParameter("MinorRevision", minorRevision), New ObjectParameter("MinorRevision", GetType(Integer)))
        Dim dateChangedParameter As ObjectParameter = If(dateChanged.HasValue, New ObjectParameter("DateChanged", dateChanged), New ObjectParameter("DateChanged", GetType(Date)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_VersionRegistration_Insert", productYearParameter, majorRevisionParameter, minorParameter, minorRevisionParameter, dateChangedParameter)
    End Function

    ''' <summary>
    ''' Returns sp_VersionRegistration_SelectAll_Result rows. Unlike sp_VersionRegistration_GetRow,
    ''' this has no MergeOption overload, and its rows are not attached to the context.
    ''' </summary>
    Public Overridable Function sp_VersionRegistration_SelectAll() As ObjectResult(Of sp_VersionRegistration_SelectAll_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_VersionRegistration_SelectAll_Result)("sp_VersionRegistration_SelectAll")
    End Function

    ''' <summary>
    ''' No key parameter is passed, so which row or rows change is decided entirely by the
    ''' procedure. The returned count is the provider's affected-row figure.
    ''' </summary>
    Public Overridable Function sp_VersionRegistration_Update(productYear As Nullable(Of Integer), majorRevision As Nullable(Of Integer), minor As Nullable(Of Integer), minorRevision As Nullable(Of Integer), dateChanged As Nullable(Of Date)) As Integer
        Dim productYearParameter As ObjectParameter = If(productYear.HasValue, New ObjectParameter("ProductYear", productYear), New ObjectParameter("ProductYear", GetType(Integer)))
        Dim majorRevisionParameter As ObjectParameter = If(majorRevision.HasValue, New ObjectParameter("MajorRevision", majorRevision), New ObjectParameter("MajorRevision", GetType(Integer)))
        Dim minorParameter As ObjectParameter = If(minor.HasValue, New ObjectParameter("Minor", minor), New ObjectParameter("Minor", GetType(Integer)))
        Dim minorRevisionParameter As ObjectParameter = If(minorRevision.HasValue, New ObjectParameter("MinorRevision", minorRevision), New ObjectParameter("MinorRevision", GetType(Integer)))
        Dim dateChangedParameter As ObjectParameter = If(dateChanged.HasValue, New ObjectParameter("DateChanged", dateChanged), New ObjectParameter("DateChanged", GetType(Date)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_VersionRegistration_Update", productYearParameter, majorRevisionParameter, minorParameter, minorRevisionParameter, dateChangedParameter)
    End Function

    ''' <summary>
    ''' Returns the scrap row for the given ID, shaped as
    ''' sp_Scrap_SelectScrapByIDWithWinstoreData_Result. A Nothing ID sends NULL, and the result may
    ''' then be empty.
    ''' </summary>
    Public Overridable Function sp_Scrap_SelectScrapByIDWithWinstoreData(scrapID As Nullable(Of Long)) As ObjectResult(Of sp_Scrap_SelectScrapByIDWithWinstoreData_Result)
        Dim scrapIDParameter As ObjectParameter = If(scrapID.HasValue, New ObjectParameter("ScrapID", scrapID), New ObjectParameter("ScrapID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_Scrap_SelectScrapByIDWithWinstoreData_Result)("sp_Scrap_SelectScrapByIDWithWinstoreData", scrapIDParameter)
    End Function

    ''' <summary>
    ''' The job identifier is passed as a string, not a Guid, so its text form must match what the
    ''' database stores. Results are MultiPostTemplate entities merged with AppendOnly.
    ''' </summary>
    Public Overridable Function sp_MultiPostTemplate_SelectAll_By_Job(jobGUID As String) As ObjectResult(Of MultiPostTemplate)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of MultiPostTemplate)("sp_MultiPostTemplate_SelectAll_By_Job", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' In this overload the MergeOption argument comes before the parameter list in the
    ''' ExecuteFunction call. That is the order the overload requires, and a MergeOption placed
    ''' anywhere else would not be accepted as an ObjectParameter.
    ''' </summary>
    Public Overridable Function sp_MultiPostTemplate_SelectAll_By_Job(jobGUID As String, mergeOption As MergeOption) As ObjectResult(Of MultiPostTemplate)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of MultiPostTemplate)("sp_MultiPostTemplate_SelectAll_By_Job", mergeOption, jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Removes templates by PrimGUID and returns the reported row count. Deleting through the
    ''' procedure does not detach any matching MultiPostTemplate the context already tracks.
    ''' </summary>
    Public Overridable Function spDeleteMultiPostTemplate(primGUID As String) As Integer
        Dim primGUIDParameter As ObjectParameter = If(primGUID IsNot Nothing, New ObjectParameter("PrimGUID", primGUID), New ObjectParameter("PrimGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteMultiPostTemplate", primGUIDParameter)
    End Function

    ''' <summary>
    ''' Takes no parameters and returns MultiPostTemplate entities using the default AppendOnly
    ''' merge.
    ''' </summary>
    Public Overridable Function spGetMultiPostTemplate() As ObjectResult(Of MultiPostTemplate)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of MultiPostTemplate)("spGetMultiPostTemplate")
    End Function

    ''' <summary>
    ''' Same procedure as the overload above, with the caller choosing the merge behaviour, for
    ''' example NoTracking for read-only lists.
    ''' </summary>
    Public Overridable Function spGetMultiPostTemplate(mergeOption As MergeOption) As ObjectResult(Of MultiPostTemplate)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of MultiPostTemplate)("spGetMultiPostTemplate", mergeOption)
    End Function

    ''' <summary>
    ''' Takes ten fields. Both the template's PrimGUID and its JobGUID are plain strings, and the
    ''' five settings flags plus Active are nullable, so a Nothing flag is stored or handled as NULL
    ''' by the procedure, not as False.
    ''' </summary>
    Public Overridable Function spInsertMultiPostTemplate(primGUID As String, name As String, jobSettings As Nullable(Of Boolean), systemSettings As Nullable(Of Boolean), materialSettings As Nullable(Of Boolean), postProcessor As Nullable(Of Boolean), nCVarFile As Nullable(Of Boolean), templateFilename As String, jobGUID As String, active As Nullable(Of Boolean)) As Integer
        Dim primGUIDParameter As ObjectParameter = If(primGUID IsNot Nothing, New ObjectParameter("PrimGUID", primGUID), New ObjectParameter("PrimGUID", GetType(String)))
        Dim nameParameter As ObjectParameter = If(name IsNot Nothing, New ObjectParameter("Name", name), New ObjectParameter("Name", GetType(String)))
        Dim jobSettingsParameter As ObjectParameter = If(jobSettings.HasValue, New ObjectParameter("JobSettings", jobSettings), New ObjectParameter("JobSettings", GetType(Boolean)))
        Dim systemSettingsParameter As ObjectParameter = If(systemSettings.HasValue, New ObjectParameter("SystemSettings", systemSettings), New ObjectParameter("SystemSettings", GetType(Boolean)))
        Dim materialSettingsParameter As ObjectParameter = If(materialSettings.HasValue, New ObjectParameter("MaterialSettings", materialSettings), New ObjectParameter("MaterialSettings", GetType(Boolean)))
        Dim postProcessorParameter As ObjectParameter = If(postProcessor.HasValue, New ObjectParameter("PostProcessor", postProcessor), New ObjectParameter("PostProcessor", GetType(Boolean)))
        Dim nCVarFileParameter As ObjectParameter = If(nCVarFile.HasValue, New ObjectParameter("NCVarFile", nCVarFile), New ObjectParameter("NCVarFile", GetType(Boolean)))
        Dim templateFilenameParameter As ObjectParameter = If(templateFilename IsNot Nothing, New ObjectParameter("TemplateFilename", templateFilename), New ObjectParameter("TemplateFilename", GetType(String)))
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))
        Dim activeParameter As ObjectParameter = If(active.HasValue, New ObjectParameter("Active", active), New ObjectParameter("Active", GetType(Boolean)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertMultiPostTemplate", primGUIDParameter, nameParameter, jobSettingsParameter, systemSettingsParameter, materialSettingsParameter, postProcessorParameter, nCVarFileParameter, templateFilenameParameter, jobGUIDParameter, activeParameter)
    End Function

    ''' <summary>
    ''' Takes the same ten parameters in the same order as spInsertInsideLayers' template
    ''' counterpart spInsertMultiPostTemplate. Every field is sent on each call, so a field left as
    ''' Nothing goes down as NULL, and whether that clears the stored value is up to the procedure.
    ''' </summary>
    Public Overridable Function spUpdateMultiPostTemplate(primGUID As String, name As String, jobSettings As Nullable(Of Boolean), systemSettings As Nullable(Of Boolean), materialSettings As Nullable(Of Boolean), postProcessor As Nullable(Of Boolean), nCVarFile As Nullable(Of Boolean), templateFilename As String, jobGUID As String, active As Nullable(Of Boolean)) As Integer
        Dim primGUIDParameter As ObjectParameter = If(primGUID IsNot Nothing, New ObjectParameter("PrimGUID", primGUID), New ObjectParameter("PrimGUID", GetType(String)))
        Dim nameParameter As ObjectParameter = If(name IsNot Nothing, New ObjectParameter("Name", name), New ObjectParameter("Name", GetType(String)))
        Dim jobSettingsParameter As ObjectParameter = If(jobSettings.HasValue, New ObjectParameter("JobSettings", jobSettings), New ObjectParameter("JobSettings", GetType(Boolean)))
        Dim systemSettingsParameter As ObjectParameter = If(systemSettings.HasValue, New ObjectParameter("SystemSettings", systemSettings), New ObjectParameter("SystemSettings", GetType(Boolean)))
        Dim materialSettingsParameter As ObjectParameter = If(materialSettings.HasValue, New ObjectParameter("MaterialSettings", materialSettings), New ObjectParameter("MaterialSettings", GetType(Boolean)))
        Dim postProcessorParameter As ObjectParameter = If(postProcessor.HasValue, New ObjectParameter("PostProcessor", postProcessor), New ObjectParameter("PostProcessor", GetType(Boolean)))
        Dim nCVarFileParameter As ObjectParameter = If(nCVarFile.HasValue, New ObjectParameter("NCVarFile", nCVarFile), New ObjectParameter("NCVarFile", GetType(Boolean)))
        Dim templateFilenameParameter As ObjectParameter = If(templateFilename IsNot Nothing, New ObjectParameter("TemplateFilename", templateFilename), New ObjectParameter("TemplateFilename", GetType(String)))
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))
        Dim activeParameter As ObjectParameter = If(active.HasValue, New ObjectParameter("Active", active), New ObjectParameter("Active", GetType(Boolean)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateMultiPostTemplate", primGUIDParameter, nameParameter, jobSettingsParameter, systemSettingsParameter, materialSettingsParameter, postProcessorParameter, nCVarFileParameter, templateFilenameParameter, jobGUIDParameter, activeParameter)
    End Function

    ''' <summary>
    ''' Takes no parameters and returns only the reported row count. A caller cannot limit which
    ''' rows the procedure clears.
    ''' </summary>
    Public Overridable Function sp_SysVarChangedEntries_ClearTable() As Integer
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_SysVarChangedEntries_ClearTable")
    End Function

    ''' <summary>
    ''' The import parameter here is named in lowercase as "table", and that exact spelling is what
    ''' must match the model.
    ''' </summary>
    Public Overridable Function sp_FixCollationProblem(table As String) As Integer
        Dim tableParameter As ObjectParameter = If(table IsNot Nothing, New ObjectParameter("table", table), New ObjectParameter("table", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_FixCollationProblem", tableParameter)
    End Function

    ''' <summary>
    ''' Returns the procedure's rows as Ardis_Export objects, without parameters and without a
    ''' MergeOption overload.
    ''' </summary>
    Public Overridable Function sp_Materials_Ardis_Export() As ObjectResult(Of Ardis_Export)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Ardis_Export)("sp_Materials_Ardis_Export")
    End Function

    ''' <summary>
    ''' Runs with no parameters. Like the other delete calls, it does not touch InsideLayer entities
    ''' already tracked by the context.
    ''' </summary>
    Public Overridable Function sp_InsideLayers_DeleteAll() As Integer
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_InsideLayers_DeleteAll")
    End Function

    ''' <summary>
    ''' Deletes by InsideLayerGUID. spDeleteInsideLayers takes the same single parameter but calls a
    ''' different procedure, so callers must pick the one they intend.
    ''' </summary>
    Public Overridable Function sp_InsideLayers_DeleteRow(insideLayerGUID As String) As Integer
        Dim insideLayerGUIDParameter As ObjectParameter = If(insideLayerGUID IsNot Nothing, New ObjectParameter("InsideLayerGUID", insideLayerGUID), New ObjectParameter("InsideLayerGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_InsideLayers_DeleteRow", insideLayerGUIDParameter)
    End Function

    ''' <summary>
    ''' Takes the same four parameters as spInsertInsideLayers and differs only in the procedure
    ''' name it runs. Priority here is a Long, whereas the scrap insert uses an Integer priority.
    ''' </summary>
    Public Overridable Function sp_InsideLayers_Insert(insideLayerGUID As String, layerName As String, priority As Nullable(Of Long), recordLocked As Nullable(Of Boolean)) As Integer
        Dim insideLayerGUIDParameter As ObjectParameter = If(insideLayerGUID IsNot Nothing, New ObjectParameter("InsideLayerGUID", insideLayerGUID), New ObjectParameter("InsideLayerGUID", GetType(String)))
        Dim layerNameParameter As ObjectParameter = If(layerName IsNot Nothing, New ObjectParameter("LayerName", layerName), New ObjectParameter("LayerName", GetType(String)))
        Dim priorityParameter As ObjectParameter = If(priority.HasValue, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(Long)))
        Dim recordLockedParameter As ObjectParameter = If(recordLocked.HasValue, New ObjectParameter("RecordLocked", recordLocked), New ObjectParameter("RecordLocked", GetType(Boolean)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_InsideLayers_Insert", insideLayerGUIDParameter, layerNameParameter, priorityParameter, recordLockedParameter)
    End Function

    ''' <summary>
    ''' Returns sp_InsideLayers_SelectAll_Result rows, which are not tracked. spGetInsideLayers
    ''' returns InsideLayer entities instead.
    ''' </summary>
    Public Overridable Function sp_InsideLayers_SelectAll() As ObjectResult(Of sp_InsideLayers_SelectAll_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_InsideLayers_SelectAll_Result)("sp_InsideLayers_SelectAll")
    End Function

    ''' <summary>
    ''' Selects by InsideLayerGUID. Passing Nothing sends NULL, and an unknown GUID gives an empty
    ''' result.
    ''' </summary>
    Public Overridable Function sp_InsideLayers_SelectRow(insideLayerGUID As String) As ObjectResult(Of sp_InsideLayers_SelectRow_Result)
        Dim insideLayerGUIDParameter As ObjectParameter = If(insideLayerGUID IsNot Nothing, New ObjectParameter("InsideLayerGUID", insideLayerGUID), New ObjectParameter("InsideLayerGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_InsideLayers_SelectRow_Result)("sp_InsideLayers_SelectRow", insideLayerGUIDParameter)
    End Function

    ''' <summary>
    ''' Takes no RecordLocked parameter, so this wrapper can change only the name and priority. The
    ''' lock flag can be set only through the insert calls.
    ''' </summary>
    Public Overridable Function sp_InsideLayers_Update(insideLayerGUID As String, layerName As String, priority As Nullable(Of Long)) As Integer
        Dim insideLayerGUIDParameter As ObjectParameter = If(insideLayerGUID IsNot Nothing, New ObjectParameter("InsideLayerGUID", insideLayerGUID), New ObjectParameter("InsideLayerGUID", GetType(String)))
        Dim layerNameParameter As ObjectParameter = If(layerName IsNot Nothing, New ObjectParameter("LayerName", layerName), New ObjectParameter("LayerName", GetType(String)))
        Dim priorityParameter As ObjectParameter = If(priority.HasValue, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_InsideLayers_Update", insideLayerGUIDParameter, layerNameParameter, priorityParameter)
    End Function

    ''' <summary>
    ''' Uses the same single InsideLayerGUID parameter as sp_InsideLayers_DeleteRow and returns the
    ''' reported row count.
    ''' </summary>
    Public Overridable Function spDeleteInsideLayers(insideLayerGUID As String) As Integer
        Dim insideLayerGUIDParameter As ObjectParameter = If(insideLayerGUID IsNot Nothing, New ObjectParameter("InsideLayerGUID", insideLayerGUID), New ObjectParameter("InsideLayerGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteInsideLayers", insideLayerGUIDParameter)
    End Function

    ''' <summary>
    ''' Returns InsideLayer entities with the default AppendOnly merge, so layers already tracked
    ''' keep their in-memory values.
    ''' </summary>
    Public Overridable Function spGetInsideLayers() As ObjectResult(Of InsideLayer)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of InsideLayer)("spGetInsideLayers")
    End Function

    ''' <summary>
    ''' Same procedure as the overload above, with the caller choosing the merge behaviour, for
    ''' example OverwriteChanges to refresh tracked layers.
    ''' </summary>
    Public Overridable Function spGetInsideLayers(mergeOption As MergeOption) As ObjectResult(Of InsideLayer)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of InsideLayer)("spGetInsideLayers", mergeOption)
    End Function

    ''' <summary>
    ''' Sends the same four parameters, under the same names, as sp_InsideLayers_Insert but runs
    ''' spInsertInsideLayers. Any Nothing argument is sent as a typed NULL.
    ''' </summary>
    Public Overridable Function spInsertInsideLayers(insideLayerGUID As String, layerName As String, priority As Nullable(Of Long), recordLocked As Nullable(Of Boolean)) As Integer
        Dim insideLayerGUIDParameter As ObjectParameter = If(insideLayerGUID IsNot Nothing, New ObjectParameter("InsideLayerGUID", insideLayerGUID), New ObjectParameter("InsideLayerGUID", GetType(String)))
        Dim layerNameParameter As ObjectParameter = If(layerName IsNot Nothing, New ObjectParameter("LayerName", layerName), New ObjectParameter("LayerName", GetType(String)))
        Dim priorityParameter As ObjectParameter = If(priority.HasValue, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(Long)))
        Dim recordLockedParameter As ObjectParameter = If(recordLocked.HasValue, New ObjectParameter("RecordLocked", recordLocked), New ObjectParameter("RecordLocked", GetType(Boolean)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertInsideLayers", insideLayerGUIDParameter, layerNameParameter, priorityParameter, recordLockedParameter)
    End Function

End Class
