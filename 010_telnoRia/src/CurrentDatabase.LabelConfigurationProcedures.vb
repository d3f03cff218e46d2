' Exposes stored procedures for label configurations, job-to-configuration cross-reference rows,
' part records and changed-entry records as typed methods on the Entity Framework context. Each
' method wraps its arguments in named ObjectParameter objects. A null string or an empty nullable
' becomes a typed parameter with no value. The method then calls the matching function import
' through the ObjectContext that sits under this DbContext. The insert, update and cross-reference
' delete wrappers return the integer from ExecuteFunction; the select wrappers return an
' ObjectResult of entities, each with a second overload whose MergeOption decides how returned
' rows meet entities the context already tracks.
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Runs the cross-reference insert procedure with six arguments, each mapped to a parameter of
    ''' the same name. Nothing is checked here, so missing or malformed identifiers reach the
    ''' procedure unchanged.
    ''' </summary>
    Public Overridable Function spInsertXREF_JobRecord_LabelConfiguration(primGUID As String, jobGUID As String, configGUID As String, active As Nullable(Of Boolean), outputTNP As Nullable(Of Boolean), outputSaw As Nullable(Of Boolean)) As Integer
        ' A null primGUID becomes a String-typed parameter whose value is null, so the procedure
        ' receives a database NULL rather than an empty string. The type is still given because
        ' there is no value to infer it from.
        Dim primGUIDParameter As ObjectParameter = If(primGUID IsNot Nothing, New ObjectParameter("PrimGUID", primGUID), New ObjectParameter("PrimGUID", GetType(String)))

        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim configGUIDParameter As ObjectParameter = If(configGUID IsNot Nothing, New ObjectParameter("ConfigGUID", configGUID), New ObjectParameter("ConfigGUID", GetType(String)))

        ' For nullable Booleans, HasValue chooses the branch. For example, active = True sends a
        ' parameter holding True, while active = Nothing sends a Boolean-typed parameter with a
        ' null value, so the parameter is still present in the call.
        Dim activeParameter As ObjectParameter = If(active.HasValue, New ObjectParameter("Active", active), New ObjectParameter("Active", GetType(Boolean)))

        Dim outputTNPParameter As ObjectParameter = If(outputTNP.HasValue, New ObjectParameter("OutputTNP", outputTNP), New ObjectParameter("OutputTNP", GetType(Boolean)))

        Dim outputSawParameter As ObjectParameter = If(outputSaw.HasValue, New ObjectParameter("OutputSaw", outputSaw), New ObjectParameter("OutputSaw", GetType(Boolean)))

        ' ExecuteFunction without a type argument runs the procedure at once and returns the
        ' rows-affected count the provider reports, and that count is this method's result. The
        ' name of each ObjectParameter must match a parameter declared on the function import
        ' named here.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertXREF_JobRecord_LabelConfiguration", primGUIDParameter, jobGUIDParameter, configGUIDParameter, activeParameter, outputTNPParameter, outputSawParameter)
    End Function

    ''' <summary>
    ''' Takes one argument per field of a label configuration and passes all of them on every call.
    ''' Passing Nothing for a field therefore sends NULL for it rather than leaving it out; whether
    ''' NULL means "keep the old value" depends on the procedure, not on this method.
    ''' </summary>
    Public Overridable Function spUpdateLabelConfiguration(primGUID As String, singleLabelEnabled As Nullable(Of Boolean), sheetLabelEnabled As Nullable(Of Boolean), partLabelEnabled As Nullable(Of Boolean), scrapLabelEnabled As Nullable(Of Boolean), materialLabelEnabled As Nullable(Of Boolean), jobLabelEnabled As Nullable(Of Boolean), nCCodeLabelEnabled As Nullable(Of Boolean), borderEnabled As Nullable(Of Boolean), labelImage As Nullable(Of Boolean), labelImageDPI As Nullable(Of Integer), labelPrint As Nullable(Of Boolean), labelPrinter As String, labelPrinterResolution As String, sheetLabelTemplate As String, nCCodeLabelTemplate As String, materialLabelTemplate As String, jobLabelTemplate As String, scrapLabelTemplate As String, partLabelTemplate As String, partLabelNamingScheme As String, imageFormat As String, name As String) As Integer
        ' The same null-to-typed-NULL rule as the other wrappers applies to every one of the
        ' twenty-three arguments that follow, so only the type given in the second constructor
        ' differs from one line to the next.
        Dim primGUIDParameter As ObjectParameter = If(primGUID IsNot Nothing, New ObjectParameter("PrimGUID", primGUID), New ObjectParameter("PrimGUID", GetType(String)))

        Dim singleLabelEnabledParameter As ObjectParameter = If(singleLabelEnabled.HasValue, New ObjectParameter("SingleLabelEnabled", singleLabelEnabled), New ObjectParameter("SingleLabelEnabled", GetType(Boolean)))

        Dim sheetLabelEnabledParameter As ObjectParameter = If(sheetLabelEnabled.HasValue, New ObjectParameter("SheetLabelEnabled", sheetLabelEnabled), New ObjectParameter("SheetLabelEnabled", GetType(Boolean)))

        Dim partLabelEnabledParameter As ObjectParameter = If(partLabelEnabled.HasValue, New ObjectParameter("PartLabelEnabled", partLabelEnabled), New ObjectParameter("PartLabelEnabled", GetType(Boolean)))

        Dim scrapLabelEnabledParameter As ObjectParameter = If(scrapLabelEnabled.HasValue, New ObjectParameter("ScrapLabelEnabled", scrapLabelEnabled), New ObjectParameter("ScrapLabelEnabled", GetType(Boolean)))

        Dim materialLabelEnabledParameter As ObjectParameter = If(materialLabelEnabled.HasValue, New ObjectParameter("MaterialLabelEnabled", materialLabelEnabled), New ObjectParameter("MaterialLabelEnabled", GetType(Boolean)))

        Dim jobLabelEnabledParameter As ObjectParameter = If(jobLabelEnabled.HasValue, New ObjectParameter("JobLabelEnabled", jobLabelEnabled), New ObjectParameter("JobLabelEnabled", GetType(Boolean)))

        Dim nCCodeLabelEnabledParameter As ObjectParameter = If(nCCodeLabelEnabled.HasValue, New ObjectParameter("NCCodeLabelEnabled", nCCodeLabelEnabled), New ObjectParameter("NCCodeLabelEnabled", GetType(Boolean)))

        Dim borderEnabledParameter As ObjectParameter = If(borderEnabled.HasValue, New ObjectParameter("BorderEnabled", borderEnabled), New ObjectParameter("BorderEnabled", GetType(Boolean)))

        Dim labelImageParameter As ObjectParameter = If(labelImage.HasValue, New ObjectParameter("LabelImage", labelImage), New ObjectParameter("LabelImage", GetType(Boolean)))

        ' LabelImageDPI is the only Integer parameter in this method. Its empty case needs
        ' GetType(Integer), so the NULL parameter is declared numeric rather than Boolean like its
        ' neighbours.
        Dim labelImageDPIParameter As ObjectParameter = If(labelImageDPI.HasValue, New ObjectParameter("LabelImageDPI", labelImageDPI), New ObjectParameter("LabelImageDPI", GetType(Integer)))

        Dim labelPrintParameter As ObjectParameter = If(labelPrint.HasValue, New ObjectParameter("LabelPrint", labelPrint), New ObjectParameter("LabelPrint", GetType(Boolean)))

        ' From here on the arguments are strings, tested with IsNot Nothing. An empty string is
        ' not Nothing, so it is passed through as a value, not turned into NULL.
        Dim labelPrinterParameter As ObjectParameter = If(labelPrinter IsNot Nothing, New ObjectParameter("LabelPrinter", labelPrinter), New ObjectParameter("LabelPrinter", GetType(String)))

        Dim labelPrinterResolutionParameter As ObjectParameter = If(labelPrinterResolution IsNot Nothing, New ObjectParameter("LabelPrinterResolution", labelPrinterResolution), New ObjectParameter("LabelPrinterResolution", GetType(String)))

        Dim sheetLabelTemplateParameter As ObjectParameter = If(sheetLabelTemplate IsNot Nothing, New ObjectParameter("SheetLabelTemplate", sheetLabelTemplate), New ObjectParameter("SheetLabelTemplate", GetType(String)))

        Dim nCCodeLabelTemplateParameter As ObjectParameter = If(nCCodeLabelTemplate IsNot Nothing, New ObjectParameter("NCCodeLabelTemplate", nCCodeLabelTemplate), New ObjectParameter("NCCodeLabelTemplate", GetType(String)))

        Dim materialLabelTemplateParameter As ObjectParameter = If(materialLabelTemplate IsNot Nothing, New ObjectParameter("MaterialLabelTemplate", materialLabelTemplate), New ObjectParameter("MaterialLabelTemplate", GetType(String)))

        Dim jobLabelTemplateParameter As ObjectParameter = If(jobLabelTemplate IsNot Nothing, New ObjectParameter("JobLabelTemplate", jobLabelTemplate), New ObjectParameter("JobLabelTemplate", GetType(String)))

        Dim scrapLabelTemplateParameter As ObjectParameter = If(scrapLabelTemplate IsNot Nothing, New ObjectParameter("ScrapLabelTemplate", scrapLabelTemplate), New ObjectParameter("ScrapLabelTemplate", GetType(String)))

        Dim partLabelTemplateParameter As ObjectParameter = If(partLabelTemplate IsNot Nothing, New ObjectParameter("PartLabelTemplate", partLabelTemplate), New ObjectParameter("PartLabelTemplate", GetType(String)))

        Dim partLabelNamingSchemeParameter As ObjectParameter = If(partLabelNamingScheme IsNot Nothing, New ObjectParameter("PartLabelNamingScheme", partLabelNamingScheme), New ObjectParameter("PartLabelNamingScheme", GetType(String)))

        Dim imageFormatParameter As ObjectParameter = If(imageFormat IsNot Nothing, New ObjectParameter("ImageFormat", imageFormat), New ObjectParameter("ImageFormat", GetType(String)))

        Dim nameParameter As ObjectParameter = If(name IsNot Nothing, New ObjectParameter("Name", name), New ObjectParameter("Name", GetType(String)))

        ' The parameters are passed in the same order as the method's arguments. The returned
        ' integer is whatever count the provider reports for the procedure, so its meaning depends
        ' on how the procedure reports affected rows.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateLabelConfiguration", primGUIDParameter, singleLabelEnabledParameter, sheetLabelEnabledParameter, partLabelEnabledParameter, scrapLabelEnabledParameter, materialLabelEnabledParameter, jobLabelEnabledParameter, nCCodeLabelEnabledParameter, borderEnabledParameter, labelImageParameter, labelImageDPIParameter, labelPrintParameter, labelPrinterParameter, labelPrinterResolutionParameter, sheetLabelTemplateParameter, nCCodeLabelTemplateParameter, materialLabelTemplateParameter, jobLabelTemplateParameter, scrapLabelTemplateParameter, partLabelTemplateParameter, partLabelNamingSchemeParameter, imageFormatParameter, nameParameter)
    End Function

    ''' <summary>
    ''' Builds exactly the same six parameters as spInsertXREF_JobRecord_LabelConfiguration; only
    ''' the function import name at the end differs. The two parameter lists stay in step only if
    ''' they are edited together.
    ''' </summary>
    Public Overridable Function spUpdateXREF_JobRecord_LabelConfiguration(primGUID As String, jobGUID As String, configGUID As String, active As Nullable(Of Boolean), outputTNP As Nullable(Of Boolean), outputSaw As Nullable(Of Boolean)) As Integer
        Dim primGUIDParameter As ObjectParameter = If(primGUID IsNot Nothing, New ObjectParameter("PrimGUID", primGUID), New ObjectParameter("PrimGUID", GetType(String)))

        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim configGUIDParameter As ObjectParameter = If(configGUID IsNot Nothing, New ObjectParameter("ConfigGUID", configGUID), New ObjectParameter("ConfigGUID", GetType(String)))

        Dim activeParameter As ObjectParameter = If(active.HasValue, New ObjectParameter("Active", active), New ObjectParameter("Active", GetType(Boolean)))

        Dim outputTNPParameter As ObjectParameter = If(outputTNP.HasValue, New ObjectParameter("OutputTNP", outputTNP), New ObjectParameter("OutputTNP", GetType(Boolean)))

        Dim outputSawParameter As ObjectParameter = If(outputSaw.HasValue, New ObjectParameter("OutputSaw", outputSaw), New ObjectParameter("OutputSaw", GetType(Boolean)))

        ' Returns the reported count in the same way as the insert wrapper, with no check of its
        ' value here.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateXREF_JobRecord_LabelConfiguration", primGUIDParameter, jobGUIDParameter, configGUIDParameter, activeParameter, outputTNPParameter, outputSawParameter)
    End Function

    ''' <summary>
    ''' The generic ExecuteFunction materialises each returned row as an
    ''' XREF_JobRecord_LabelConfiguration entity. An ObjectResult can be enumerated only once, so a
    ''' caller needing the rows twice must copy them first, for example with ToList. This overload
    ''' uses the default AppendOnly merge, which keeps the in-memory values of entities already
    ''' tracked.
    ''' </summary>
    Public Overridable Function sp_XREF_SelectAssocByJobGUID(jobGUID As String) As ObjectResult(Of XREF_JobRecord_LabelConfiguration)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of XREF_JobRecord_LabelConfiguration)("sp_XREF_SelectAssocByJobGUID", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Runs the same procedure as the overload above, passing mergeOption before the parameters.
    ''' With OverwriteChanges, tracked entities take the database values. PreserveChanges keeps
    ''' local edits. NoTracking returns objects the context does not track.
    ''' </summary>
    Public Overridable Function sp_XREF_SelectAssocByJobGUID(jobGUID As String, mergeOption As MergeOption) As ObjectResult(Of XREF_JobRecord_LabelConfiguration)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of XREF_JobRecord_LabelConfiguration)("sp_XREF_SelectAssocByJobGUID", mergeOption, jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Looks up configurations by the Name parameter. Because the result is a sequence, no match
    ''' gives an empty ObjectResult and several matches give several entities, rather than an error.
    ''' </summary>
    Public Overridable Function sp_SelectConfigByName(name As String) As ObjectResult(Of LabelConfiguration)
        Dim nameParameter As ObjectParameter = If(name IsNot Nothing, New ObjectParameter("Name", name), New ObjectParameter("Name", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of LabelConfiguration)("sp_SelectConfigByName", nameParameter)
    End Function

    ''' <summary>
    ''' Same lookup as the overload above, with mergeOption passed between the function name and the
    ''' parameter as ExecuteFunction expects.
    ''' </summary>
    Public Overridable Function sp_SelectConfigByName(name As String, mergeOption As MergeOption) As ObjectResult(Of LabelConfiguration)
        Dim nameParameter As ObjectParameter = If(name IsNot Nothing, New ObjectParameter("Name", name), New ObjectParameter("Name", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of LabelConfiguration)("sp_SelectConfigByName", mergeOption, nameParameter)
    End Function

    ''' <summary>
    ''' Takes no arguments, so no ObjectParameter is built and only the function import name is
    ''' passed. Each configuration the procedure returns comes back as a LabelConfiguration entity
    ''' under AppendOnly merging.
    ''' </summary>
    Public Overridable Function spGetLabelConfigurations() As ObjectResult(Of LabelConfiguration)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of LabelConfiguration)("spGetLabelConfigurations")
    End Function

    ''' <summary>
    ''' Same call as the parameterless overload, with the caller choosing the merge option, for
    ''' example NoTracking for a read-only list.
    ''' </summary>
    Public Overridable Function spGetLabelConfigurations(mergeOption As MergeOption) As ObjectResult(Of LabelConfiguration)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of LabelConfiguration)("spGetLabelConfigurations", mergeOption)
    End Function

    ''' <summary>
    ''' Although the method name mentions a config GUID, both the argument and the procedure
    ''' parameter are named PrimGUID, unlike the cross-reference wrappers, which send ConfigGUID.
    ''' </summary>
    Public Overridable Function sp_LabelConfiguration_GetConfigByConfigGUID(primGUID As String) As ObjectResult(Of LabelConfiguration)
        Dim primGUIDParameter As ObjectParameter = If(primGUID IsNot Nothing, New ObjectParameter("PrimGUID", primGUID), New ObjectParameter("PrimGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of LabelConfiguration)("sp_LabelConfiguration_GetConfigByConfigGUID", primGUIDParameter)
    End Function

    ''' <summary>
    ''' Same lookup as the overload above, with mergeOption controlling how a returned configuration
    ''' is merged with one the context may already track.
    ''' </summary>
    Public Overridable Function sp_LabelConfiguration_GetConfigByConfigGUID(primGUID As String, mergeOption As MergeOption) As ObjectResult(Of LabelConfiguration)
        Dim primGUIDParameter As ObjectParameter = If(primGUID IsNot Nothing, New ObjectParameter("PrimGUID", primGUID), New ObjectParameter("PrimGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of LabelConfiguration)("sp_LabelConfiguration_GetConfigByConfigGUID", mergeOption, primGUIDParameter)
    End Function

    ''' <summary>
    ''' Maps returned rows to PartRecord entities. The single argument travels under the name
    ''' JobGUID, the same name the job-scoped cross-reference and changed-entry wrappers use.
    ''' </summary>
    Public Overridable Function sp_PartRecord_SelectAll_By_Assembly(jobGUID As String) As ObjectResult(Of PartRecord)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of PartRecord)("sp_PartRecord_SelectAll_By_Assembly", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Same query as the overload above, with the merge option passed through; NoTracking here
    ''' leaves returned PartRecord objects out of the change tracker.
    ''' </summary>
    Public Overridable Function sp_PartRecord_SelectAll_By_Assembly(jobGUID As String, mergeOption As MergeOption) As ObjectResult(Of PartRecord)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of PartRecord)("sp_PartRecord_SelectAll_By_Assembly", mergeOption, jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Runs as a non-query like the insert and update wrappers and returns the reported count
    ''' rather than entities. A null configGUID still calls the procedure, with a String-typed NULL
    ''' parameter.
    ''' </summary>
    Public Overridable Function sp_XREF_DeleteAllAssocByConfigGUID(configGUID As String) As Integer
        Dim configGUIDParameter As ObjectParameter = If(configGUID IsNot Nothing, New ObjectParameter("ConfigGUID", configGUID), New ObjectParameter("ConfigGUID", GetType(String)))

        ' The count comes from a call keyed only by ConfigGUID, so it may be zero, one or more
        ' than one.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_XREF_DeleteAllAssocByConfigGUID", configGUIDParameter)
    End Function

    ''' <summary>
    ''' Maps the returned rows to SysVarChangedEntry entities for the given JobGUID. The result is
    ''' an ObjectResult like the other select wrappers, so it can be enumerated only once.
    ''' </summary>
    Public Overridable Function sp_SysVarChangedEntries_SelectDoneRecord(jobGUID As String) As ObjectResult(Of SysVarChangedEntry)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of SysVarChangedEntry)("sp_SysVarChangedEntries_SelectDoneRecord", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Same query as the overload above; mergeOption is placed before the parameter, as in every
    ''' merge-option overload in this class.
    ''' </summary>
    Public Overridable Function sp_SysVarChangedEntries_SelectDoneRecord(jobGUID As String, mergeOption As MergeOption) As ObjectResult(Of SysVarChangedEntry)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of SysVarChangedEntry)("sp_SysVarChangedEntries_SelectDoneRecord", mergeOption, jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Mirrors sp_XREF_SelectAssocByJobGUID but filters on ConfigGUID. It returns the same entity
    ''' type, so rows from either lookup meet the same tracked XREF_JobRecord_LabelConfiguration
    ''' instances under AppendOnly merging.
    ''' </summary>
    Public Overridable Function sp_XREF_SelectAssocByConfigGUID(configGUID As String) As ObjectResult(Of XREF_JobRecord_LabelConfiguration)
        Dim configGUIDParameter As ObjectParameter = If(configGUID IsNot Nothing, New ObjectParameter("ConfigGUID", configGUID), New ObjectParameter("ConfigGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of XREF_JobRecord_LabelConfiguration)("sp_XREF_SelectAssocByConfigGUID", configGUIDParameter)
    End Function

    ''' <summary>
    ''' Same query as the overload above. With OverwriteChanges, cross-reference entities already
    ''' loaded through the job-based lookup are refreshed from these rows.
    ''' </summary>
    Public Overridable Function sp_XREF_SelectAssocByConfigGUID(configGUID As String, mergeOption As MergeOption) As ObjectResult(Of XREF_JobRecord_LabelConfiguration)
        Dim configGUIDParameter As ObjectParameter = If(configGUID IsNot Nothing, New ObjectParameter("ConfigGUID", configGUID), New ObjectParameter("ConfigGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of XREF_JobRecord_LabelConfiguration)("sp_XREF_SelectAssocByConfigGUID", mergeOption, configGUIDParameter)
    End Function
End Class
