' Wraps database stored procedures in a DbContext partial class. Each sp method copies one
' entity's properties into named ObjectParameters and runs the matching function import through
' the ObjectContext held in ObjectAdapter. Missing nullable or reference values go as typed null
' parameters. The constructors turn a named registry value into the connection string given to
' DbContext, then call initializeObjectContext to fetch the ObjectContext and set its command
' timeout. Every wrapper and RefreshContext depends on ObjectAdapter being set by that step first.
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
  Inherits DbContext


  ''' <summary>
  ''' Runs the folder insert procedure with seven parameters built from the FolderStructure, and
  ''' returns the Integer that ExecuteFunction reports for the call.
  ''' </summary>
  Public Overridable Function spInsertFolderStructure(psFolderStructure As FolderStructure) As Integer
    ' The value constructor of ObjectParameter takes its type from the value, so a Nothing string
    ' is sent through the typed constructor instead, which yields a String parameter holding null.
    Dim FolderGUIDParameter As ObjectParameter = If(psFolderStructure.FolderGUID IsNot Nothing, New ObjectParameter("FolderGUID", psFolderStructure.FolderGUID), New ObjectParameter("FolderGUID", GetType(System.String)))

    Dim FolderNameParameter As ObjectParameter = If(psFolderStructure.FolderName IsNot Nothing, New ObjectParameter("FolderName", psFolderStructure.FolderName), New ObjectParameter("FolderName", GetType(System.String)))

    Dim FolderDescParameter As ObjectParameter = If(psFolderStructure.FolderDesc IsNot Nothing, New ObjectParameter("FolderDesc", psFolderStructure.FolderDesc), New ObjectParameter("FolderDesc", GetType(System.String)))

    ' CreateDate is nullable: HasValue picks between the value and a DateTime-typed null, so an
    ' unset date reaches the procedure as null rather than a default date.
    Dim CreateDateParameter As ObjectParameter = If(psFolderStructure.CreateDate.HasValue, New ObjectParameter("CreateDate", psFolderStructure.CreateDate), New ObjectParameter("CreateDate", GetType(System.DateTime)))

    Dim SubordinateToParameter As ObjectParameter = If(psFolderStructure.SubordinateTo IsNot Nothing, New ObjectParameter("SubordinateTo", psFolderStructure.SubordinateTo), New ObjectParameter("SubordinateTo", GetType(System.String)))

    ' Level is typed Int64 when null, so the null parameter keeps the same type the procedure
    ' receives when a value is present.
    Dim LevelParameter As ObjectParameter = If(psFolderStructure.Level.HasValue, New ObjectParameter("Level", psFolderStructure.Level), New ObjectParameter("Level", GetType(System.Int64)))

    ' RecordLocked has no null branch, so whatever the entity holds is always passed as given.
    Dim RecordLockedParameter As ObjectParameter = New ObjectParameter("RecordLocked", psFolderStructure.RecordLocked)

    ' Each ObjectParameter carries the name the function import binds it by. Renaming one here
    ' without the matching change in the model breaks the call.
    Return ObjectAdapter.ExecuteFunction("spInsertFolderStructure", FolderGUIDParameter, FolderNameParameter, FolderDescParameter, CreateDateParameter, SubordinateToParameter, LevelParameter, RecordLockedParameter)

  End Function

  ''' <summary>
  ''' Builds the same folder parameters as the insert, with the same null handling, but runs the
  ''' update procedure.
  ''' </summary>
  Public Overridable Function spUpdateFolderStructure(psFolderStructure As FolderStructure) As Integer
    Dim FolderGUIDParameter As ObjectParameter = If(psFolderStructure.FolderGUID IsNot Nothing, New ObjectParameter("FolderGUID", psFolderStructure.FolderGUID), New ObjectParameter("FolderGUID", GetType(System.String)))

    Dim FolderNameParameter As ObjectParameter = If(psFolderStructure.FolderName IsNot Nothing, New ObjectParameter("FolderName", psFolderStructure.FolderName), New ObjectParameter("FolderName", GetType(System.String)))

    Dim FolderDescParameter As ObjectParameter = If(psFolderStructure.FolderDesc IsNot Nothing, New ObjectParameter("FolderDesc", psFolderStructure.FolderDesc), New ObjectParameter("FolderDesc", GetType(System.String)))

    Dim CreateDateParameter As ObjectParameter = If(psFolderStructure.CreateDate.HasValue, New ObjectParameter("CreateDate", psFolderStructure.CreateDate), New ObjectParameter("CreateDate", GetType(System.DateTime)))

    Dim SubordinateToParameter As ObjectParameter = If(psFolderStructure.SubordinateTo IsNot Nothing, New ObjectParameter("SubordinateTo", psFolderStructure.SubordinateTo), New ObjectParameter("SubordinateTo", GetType(System.String)))

    Dim LevelParameter As ObjectParameter = If(psFolderStructure.Level.HasValue, New ObjectParameter("Level", psFolderStructure.Level), New ObjectParameter("Level", GetType(System.Int64)))

    ' Only six parameters go to the update and RecordLocked is not among them, so this call cannot
    ' change that column through its arguments.
    Return ObjectAdapter.ExecuteFunction("spUpdateFolderStructure", FolderGUIDParameter, FolderNameParameter, FolderDescParameter, CreateDateParameter, SubordinateToParameter, LevelParameter)

  End Function


  ''' <summary>
  ''' Runs the label configuration insert with 23 parameters: the key, eight enable flags, image and
  ''' printer settings, seven template strings, the naming scheme, the image format and the name.
  ''' </summary>
  Public Overridable Function spInsertLabelConfiguration(psLabelConfig As LabelConfiguration) As Integer
    Dim PrimGUIDParameter As ObjectParameter = If(psLabelConfig.PrimGUID IsNot Nothing, New ObjectParameter("PrimGUID", psLabelConfig.PrimGUID), New ObjectParameter("PrimGUID", GetType(System.String)))

    ' The enable flags and BorderEnabled are passed straight from the entity, with no null branch.
    Dim SingleLabelEnabledParameter As ObjectParameter = New ObjectParameter("SingleLabelEnabled", psLabelConfig.SingleLabelEnabled)

    Dim SheetLabelEnabledParameter As ObjectParameter = New ObjectParameter("SheetLabelEnabled", psLabelConfig.SheetLabelEnabled)

    Dim PartLabelEnabledParameter As ObjectParameter = New ObjectParameter("PartLabelEnabled", psLabelConfig.PartLabelEnabled)

    Dim JobLabelEnabledParameter As ObjectParameter = New ObjectParameter("JobLabelEnabled", psLabelConfig.JobLabelEnabled)

    Dim NcCodeLabelEnabledParameter As ObjectParameter = New ObjectParameter("NcCodeLabelEnabled", psLabelConfig.NcCodeLabelEnabled)

    Dim ScrapLabelEnabledParameter As ObjectParameter = New ObjectParameter("ScrapLabelEnabled", psLabelConfig.ScrapLabelEnabled)

    Dim MaterialLabelEnabledParameter As ObjectParameter = New ObjectParameter("MaterialLabelEnabled", psLabelConfig.MaterialLabelEnabled)

    Dim BorderEnabledParameter As ObjectParameter = New ObjectParameter("BorderEnabled", psLabelConfig.BorderEnabled)

    ' LabelImage is also passed without a null check, unlike the string fields around it.
    Dim LabelImageParameter As ObjectParameter = New ObjectParameter("LabelImage", psLabelConfig.LabelImage)

    ' The DPI counts as present only when above zero. For example, 300 is sent as 300, while 0 or
    ' -150 both become an Integer-typed null, so the procedure never sees a non-positive DPI.
    Dim LabelImageDPIParameter As ObjectParameter = If(psLabelConfig.LabelImageDPI > 0, New ObjectParameter("LabelImageDPI", psLabelConfig.LabelImageDPI), New ObjectParameter("LabelImageDPI", GetType(Integer)))

    Dim LabelPrintParameter As ObjectParameter = New ObjectParameter("LabelPrint", psLabelConfig.LabelPrint)

    Dim LabelPrinterParameter As ObjectParameter = If(psLabelConfig.LabelPrinter IsNot Nothing, New ObjectParameter("LabelPrinter", psLabelConfig.LabelPrinter), New ObjectParameter("LabelPrinter", GetType(System.String)))

    Dim LabelPrinterResolutionParameter As ObjectParameter = If(psLabelConfig.LabelPrinterResolution IsNot Nothing, New ObjectParameter("LabelPrinterResolution", psLabelConfig.LabelPrinterResolution), New ObjectParameter("LabelPrinterResolution", GetType(System.String)))

    Dim SheetLabelTemplateParameter As ObjectParameter = If(psLabelConfig.SheetLabelTemplate IsNot Nothing, New ObjectParameter("SheetLabelTemplate", psLabelConfig.SheetLabelTemplate), New ObjectParameter("SheetLabelTemplate", GetType(System.String)))

    Dim NCCodeLabelTemplateParameter As ObjectParameter = If(psLabelConfig.NCCodeLabelTemplate IsNot Nothing, New ObjectParameter("NCCodeLabelTemplate", psLabelConfig.NCCodeLabelTemplate), New ObjectParameter("NCCodeLabelTemplate", GetType(System.String)))

    Dim MaterialLabelTemplateParameter As ObjectParameter = If(psLabelConfig.MaterialLabelTemplate IsNot Nothing, New ObjectParameter("MaterialLabelTemplate", psLabelConfig.MaterialLabelTemplate), New ObjectParameter("MaterialLabelTemplate", GetType(System.String)))

    Dim JobLabelTemplateParameter As ObjectParameter = If(psLabelConfig.JobLabelTemplate IsNot Nothing, New ObjectParameter("JobLabelTemplate", psLabelConfig.JobLabelTemplate), New ObjectParameter("JobLabelTemplate", GetType(System.String)))

    Dim ScrapLabelTemplateParameter As ObjectParameter = If(psLabelConfig.ScrapLabelTemplate IsNot Nothing, New ObjectParameter("ScrapLabelTemplate", psLabelConfig.ScrapLabelTemplate), New ObjectParameter("ScrapLabelTemplate", GetType(System.String)))

    Dim PartLabelTemplateParameter As ObjectParameter = If(psLabelConfig.PartLabelTemplate IsNot Nothing, New ObjectParameter("PartLabelTemplate", psLabelConfig.PartLabelTemplate), New ObjectParameter("PartLabelTemplate", GetType(System.String)))

    Dim PartLabelNamingSchemeParameter As ObjectParameter = If(psLabelConfig.PartLabelNamingScheme IsNot Nothing, New ObjectParameter("PartLabelNamingScheme", psLabelConfig.PartLabelNamingScheme), New ObjectParameter("PartLabelNamingScheme", GetType(System.String)))

    Dim ImageFormatParameter As ObjectParameter = If(psLabelConfig.ImageFormat IsNot Nothing, New ObjectParameter("ImageFormat", psLabelConfig.ImageFormat), New ObjectParameter("ImageFormat", GetType(System.String)))

    Dim NameParameter As ObjectParameter = If(psLabelConfig.Name IsNot Nothing, New ObjectParameter("Name", psLabelConfig.Name), New ObjectParameter("Name", GetType(System.String)))

    ' The argument order here differs from the build order: Scrap and Material come before Job and
    ' Nc. Each parameter is identified by its own name.
    Return ObjectAdapter.ExecuteFunction("spInsertLabelConfiguration", PrimGUIDParameter, SingleLabelEnabledParameter, SheetLabelEnabledParameter, PartLabelEnabledParameter, ScrapLabelEnabledParameter, MaterialLabelEnabledParameter, JobLabelEnabledParameter, NcCodeLabelEnabledParameter, BorderEnabledParameter, LabelImageParameter, LabelImageDPIParameter, LabelPrintParameter, LabelPrinterParameter, LabelPrinterResolutionParameter, SheetLabelTemplateParameter, NCCodeLabelTemplateParameter, MaterialLabelTemplateParameter, JobLabelTemplateParameter, ScrapLabelTemplateParameter, PartLabelTemplateParameter, PartLabelNamingSchemeParameter, ImageFormatParameter, NameParameter)

  End Function

  ''' <summary>
  ''' Mirrors the insert: the same 23 parameters with the same null rules, including the
  ''' DPI-above-zero rule, sent to the update procedure instead.
  ''' </summary>
  Public Overridable Function spUpdateLabelConfiguration(psLabelConfig As LabelConfiguration) As Integer
    Dim PrimGUIDParameter As ObjectParameter = If(psLabelConfig.PrimGUID IsNot Nothing, New ObjectParameter("PrimGUID", psLabelConfig.PrimGUID), New ObjectParameter("PrimGUID", GetType(System.String)))

    Dim SingleLabelEnabledParameter As ObjectParameter = New ObjectParameter("SingleLabelEnabled", psLabelConfig.SingleLabelEnabled)

    Dim SheetLabelEnabledParameter As ObjectParameter = New ObjectParameter("SheetLabelEnabled", psLabelConfig.SheetLabelEnabled)

    Dim PartLabelEnabledParameter As ObjectParameter = New ObjectParameter("PartLabelEnabled", psLabelConfig.PartLabelEnabled)

    Dim JobLabelEnabledParameter As ObjectParameter = New ObjectParameter("JobLabelEnabled", psLabelConfig.JobLabelEnabled)

    Dim NcCodeLabelEnabledParameter As ObjectParameter = New ObjectParameter("NcCodeLabelEnabled", psLabelConfig.NcCodeLabelEnabled)

    Dim ScrapLabelEnabledParameter As ObjectParameter = New ObjectParameter("ScrapLabelEnabled", psLabelConfig.ScrapLabelEnabled)

    Dim MaterialLabelEnabledParameter As ObjectParameter = New ObjectParameter("MaterialLabelEnabled", psLabelConfig.MaterialLabelEnabled)

    Dim BorderEnabledParameter As ObjectParameter = New ObjectParameter("BorderEnabled", psLabelConfig.BorderEnabled)

    Dim LabelImageParameter As ObjectParameter = New ObjectParameter("LabelImage", psLabelConfig.LabelImage)

    ' The same rule as in the insert: a DPI of 0 or below is sent as a typed null.
    Dim LabelImageDPIParameter As ObjectParameter = If(psLabelConfig.LabelImageDPI > 0, New ObjectParameter("LabelImageDPI", psLabelConfig.LabelImageDPI), New ObjectParameter("LabelImageDPI", GetType(Integer)))

    Dim LabelPrintParameter As ObjectParameter = New ObjectParameter("LabelPrint", psLabelConfig.LabelPrint)

    Dim LabelPrinterParameter As ObjectParameter = If(psLabelConfig.LabelPrinter IsNot Nothing, New ObjectParameter("LabelPrinter", psLabelConfig.LabelPrinter), New ObjectParameter("LabelPrinter", GetType(System.String)))

    Dim LabelPrinterResolutionParameter As ObjectParameter = If(psLabelConfig.LabelPrinterResolution IsNot Nothing, New ObjectParameter("LabelPrinterResolution", psLabelConfig.LabelPrinterResolution), New ObjectParameter("LabelPrinterResolution", GetType(System.String)))

    Dim SheetLabelTemplateParameter As ObjectParameter = If(psLabelConfig.SheetLabelTemplate IsNot Nothing, New ObjectParameter("SheetLabelTemplate", psLabelConfig.SheetLabelTemplate), New ObjectParameter("SheetLabelTemplate", GetType(System.String)))

    Dim NCCodeLabelTemplateParameter As ObjectParameter = If(psLabelConfig.NCCodeLabelTemplate IsNot Nothing, New ObjectParameter("NCCodeLabelTemplate", psLabelConfig.NCCodeLabelTemplate), New ObjectParameter("NCCodeLabelTemplate", GetType(System.String)))

    Dim MaterialLabelTemplateParameter As ObjectParameter = If(psLabelConfig.MaterialLabelTemplate IsNot Nothing, New ObjectParameter("MaterialLabelTemplate", psLabelConfig.MaterialLabelTemplate), New ObjectParameter("MaterialLabelTemplate", GetType(System.String)))

    Dim JobLabelTemplateParameter As ObjectParameter = If(psLabelConfig.JobLabelTemplate IsNot Nothing, New ObjectParameter("JobLabelTemplate", psLabelConfig.JobLabelTemplate), New ObjectParameter("JobLabelTemplate", GetType(System.String)))

    Dim ScrapLabelTemplateParameter As ObjectParameter = If(psLabelConfig.ScrapLabelTemplate IsNot Nothing, New ObjectParameter("ScrapLabelTemplate", psLabelConfig.ScrapLabelTemplate), New ObjectParameter("ScrapLabelTemplate", GetType(System.String)))

    Dim PartLabelTemplateParameter As ObjectParameter = If(psLabelConfig.PartLabelTemplate IsNot Nothing, New ObjectParameter("PartLabelTemplate", psLabelConfig.PartLabelTemplate), New ObjectParameter("PartLabelTemplate", GetType(System.String)))

    Dim PartLabelNamingSchemeParameter As ObjectParameter = If(psLabelConfig.PartLabelNamingScheme IsNot Nothing, New ObjectParameter("PartLabelNamingScheme", psLabelConfig.PartLabelNamingScheme), New ObjectParameter("PartLabelNamingScheme", GetType(System.String)))

    Dim ImageFormatParameter As ObjectParameter = If(psLabelConfig.ImageFormat IsNot Nothing, New ObjectParameter("ImageFormat", psLabelConfig.ImageFormat), New ObjectParameter("ImageFormat", GetType(System.String)))

    Dim NameParameter As ObjectParameter = If(psLabelConfig.Name IsNot Nothing, New ObjectParameter("Name", psLabelConfig.Name), New ObjectParameter("Name", GetType(System.String)))

    Return ObjectAdapter.ExecuteFunction("spUpdateLabelConfiguration", PrimGUIDParameter, SingleLabelEnabledParameter, SheetLabelEnabledParameter, PartLabelEnabledParameter, ScrapLabelEnabledParameter, MaterialLabelEnabledParameter, JobLabelEnabledParameter, NcCodeLabelEnabledParameter, BorderEnabledParameter, LabelImageParameter, LabelImageDPIParameter, LabelPrintParameter, LabelPrinterParameter, LabelPrinterResolutionParameter, SheetLabelTemplateParameter, NCCodeLabelTemplateParameter, MaterialLabelTemplateParameter, JobLabelTemplateParameter, ScrapLabelTemplateParameter, PartLabelTemplateParameter, PartLabelNamingSchemeParameter, ImageFormatParameter, NameParameter)

  End Function


  ''' <summary>
  ''' Runs the multi-post template insert with ten parameters. Only PrimGUID and Name get a
  ''' typed-null branch; the settings, post processor, NC variable file, template filename, JobGUID
  ''' and Active values are passed straight.
  ''' </summary>
  Public Overridable Function spInsertMultiPostTemplate(psMultiPostTemplate As MultiPostTemplate) As Integer
    Dim PrimGUIDParameter As ObjectParameter = If(psMultiPostTemplate.PrimGUID IsNot Nothing, New ObjectParameter("PrimGUID", psMultiPostTemplate.PrimGUID), New ObjectParameter("PrimGUID", GetType(System.String)))

    Dim JobSettingsParameter As ObjectParameter = New ObjectParameter("JobSettings", psMultiPostTemplate.JobSettings)

    Dim SystemSettingsParameter As ObjectParameter = New ObjectParameter("SystemSettings", psMultiPostTemplate.SystemSettings)

    Dim MaterialSettingsParameter As ObjectParameter = New ObjectParameter("MaterialSettings", psMultiPostTemplate.MaterialSettings)

    Dim PostProcessorParameter As ObjectParameter = New ObjectParameter("PostProcessor", psMultiPostTemplate.PostProcessor)

    Dim NCVarFileParameter As ObjectParameter = New ObjectParameter("NCVarFile", psMultiPostTemplate.NCVarFile)

    Dim TemplateFilenameParameter As ObjectParameter = New ObjectParameter("TemplateFilename", psMultiPostTemplate.TemplateFilename)

    Dim JobGUIDParameter As ObjectParameter = New ObjectParameter("JobGUID", psMultiPostTemplate.JobGUID)

    Dim ActiveParameter As ObjectParameter = New ObjectParameter("Active", psMultiPostTemplate.Active)

    ' Name is built last but passed second to ExecuteFunction, right after PrimGUID.
    Dim NameParameter As ObjectParameter = If(psMultiPostTemplate.Name IsNot Nothing, New ObjectParameter("Name", psMultiPostTemplate.Name), New ObjectParameter("Name", GetType(System.String)))

    Return ObjectAdapter.ExecuteFunction("spInsertMultiPostTemplate", PrimGUIDParameter, NameParameter, JobSettingsParameter, SystemSettingsParameter, MaterialSettingsParameter, PostProcessorParameter, NCVarFileParameter, TemplateFilenameParameter, JobGUIDParameter, ActiveParameter)

  End Function

  ''' <summary>
  ''' Builds the same ten parameters as the insert, with the same two null branches, and runs the
  ''' update procedure.
  ''' </summary>
  Public Overridable Function spUpdateMultiPostTemplate(psMultiPostTemplate As MultiPostTemplate) As Integer
    Dim PrimGUIDParameter As ObjectParameter = If(psMultiPostTemplate.PrimGUID IsNot Nothing, New ObjectParameter("PrimGUID", psMultiPostTemplate.PrimGUID), New ObjectParameter("PrimGUID", GetType(System.String)))

    Dim JobSettingsParameter As ObjectParameter = New ObjectParameter("JobSettings", psMultiPostTemplate.JobSettings)

    Dim SystemSettingsParameter As ObjectParameter = New ObjectParameter("SystemSettings", psMultiPostTemplate.SystemSettings)

    Dim MaterialSettingsParameter As ObjectParameter = New ObjectParameter("MaterialSettings", psMultiPostTemplate.MaterialSettings)

    Dim PostProcessorParameter As ObjectParameter = New ObjectParameter("PostProcessor", psMultiPostTemplate.PostProcessor)

    Dim NCVarFileParameter As ObjectParameter = New ObjectParameter("NCVarFile", psMultiPostTemplate.NCVarFile)

    Dim TemplateFilenameParameter As ObjectParameter = New ObjectParameter("TemplateFilename", psMultiPostTemplate.TemplateFilename)

    Dim JobGUIDParameter As ObjectParameter = New ObjectParameter("JobGUID", psMultiPostTemplate.JobGUID)

    Dim ActiveParameter As ObjectParameter = New ObjectParameter("Active", psMultiPostTemplate.Active)

    Dim NameParameter As ObjectParameter = If(psMultiPostTemplate.Name IsNot Nothing, New ObjectParameter("Name", psMultiPostTemplate.Name), New ObjectParameter("Name", GetType(System.String)))

    Return ObjectAdapter.ExecuteFunction("spUpdateMultiPostTemplate", PrimGUIDParameter, NameParameter, JobSettingsParameter, SystemSettingsParameter, MaterialSettingsParameter, PostProcessorParameter, NCVarFileParameter, TemplateFilenameParameter, JobGUIDParameter, ActiveParameter)

  End Function

  ''' <summary>
  ''' Runs the insert for the record that links a job to a label configuration. All six values,
  ''' including PrimGUID, are passed straight from the entity with no typed-null fallback.
  ''' </summary>
  Public Overridable Function spInsertXREF_JobRecord_LabelConfiguration(psLabelAssoc As XREF_JobRecord_LabelConfiguration) As Integer
    Dim primGUIDParameter As ObjectParameter = New ObjectParameter("PrimGUID", psLabelAssoc.PrimGUID)

    Dim jobGUIDParameter As ObjectParameter = New ObjectParameter("JobGUID", psLabelAssoc.JobGUID)

    Dim configGUIDParameter As ObjectParameter = New ObjectParameter("ConfigGUID", psLabelAssoc.ConfigGUID)

    Dim activeParameter As ObjectParameter = New ObjectParameter("Active", psLabelAssoc.Active)

    Dim outputTNPParameter As ObjectParameter = New ObjectParameter("OutputTNP", psLabelAssoc.OutputTNP)

    Dim outputSawParameter As ObjectParameter = New ObjectParameter("OutputSaw", psLabelAssoc.OutputSaw)

    ' The arguments are passed in the order they were built: key, job, configuration, Active, then
    ' the two output flags.
    Return ObjectAdapter.ExecuteFunction("spInsertXREF_JobRecord_LabelConfiguration", primGUIDParameter, jobGUIDParameter, configGUIDParameter, activeParameter, outputTNPParameter, outputSawParameter)

  End Function

  ''' <summary>
  ''' Sends exactly the same six parameters as the insert, built the same way, to the update
  ''' procedure.
  ''' </summary>
  Public Overridable Function spUpdateXREF_JobRecord_LabelConfiguration(psLabelAssoc As XREF_JobRecord_LabelConfiguration) As Integer
    Dim primGUIDParameter As ObjectParameter = New ObjectParameter("PrimGUID", psLabelAssoc.PrimGUID)

    Dim jobGUIDParameter As ObjectParameter = New ObjectParameter("JobGUID", psLabelAssoc.JobGUID)

    Dim configGUIDParameter As ObjectParameter = New ObjectParameter("ConfigGUID", psLabelAssoc.ConfigGUID)

    Dim activeParameter As ObjectParameter = New ObjectParameter("Active", psLabelAssoc.Active)

    Dim outputTNPParameter As ObjectParameter = New ObjectParameter("OutputTNP", psLabelAssoc.OutputTNP)

    Dim outputSawParameter As ObjectParameter = New ObjectParameter("OutputSaw", psLabelAssoc.OutputSaw)

    Return ObjectAdapter.ExecuteFunction("spUpdateXREF_JobRecord_LabelConfiguration", primGUIDParameter, jobGUIDParameter, configGUIDParameter, activeParameter, outputTNPParameter, outputSawParameter)

  End Function

  ''' <summary>
  ''' Runs the version registration insert with five parameters. Every field is nullable and, when
  ''' unset, is sent as a typed null: Integer for the four version parts, Date for DateChanged.
  ''' </summary>
  Public Overridable Function sp_VersionRegistration_Insert(ByVal objVersionReg As VersionRegistration) As Integer
    Dim ProductYearParameter As ObjectParameter = If(objVersionReg.ProductYear.HasValue, New ObjectParameter("ProductYear", objVersionReg.ProductYear), New ObjectParameter("ProductYear", GetType(Integer)))

    Dim MajorRevisionRevParameter As ObjectParameter = If(objVersionReg.MajorRevision.HasValue, New ObjectParameter("MajorRevision", objVersionReg.MajorRevision), New ObjectParameter("MajorRevision", GetType(Integer)))

    Dim MinorParameter As ObjectParameter = If(objVersionReg.Minor.HasValue, New ObjectParameter("Minor", objVersionReg.Minor), New ObjectParameter("Minor", GetType(Integer)))

    Dim MinorRevRevParameter As ObjectParameter = If(objVersionReg.MinorRevision.HasValue, New ObjectParameter("MinorRevision", objVersionReg.MinorRevision), New ObjectParameter("MinorRevision", GetType(Integer)))

    ' Date is the Visual Basic alias of DateTime, so the null here has the same type as a set
    ' value.
    Dim DateChangedParameter As ObjectParameter = If(objVersionReg.DateChanged.HasValue, New ObjectParameter("DateChanged", objVersionReg.DateChanged), New ObjectParameter("DateChanged", GetType(Date)))

    Return ObjectAdapter.ExecuteFunction("sp_VersionRegistration_Insert", ProductYearParameter, MajorRevisionRevParameter, MinorParameter, MinorRevRevParameter, DateChangedParameter)
End Function

  ''' <summary>
  ''' Sends the same five parameters as the insert, built by the same rules; no other value is
  ''' passed to identify the row.
  ''' </summary>
  Public Overridable Function sp_VersionRegistration_Update(ByVal objVersionReg As VersionRegistration) As Integer
    Dim ProductYearParameter As ObjectParameter = If(objVersionReg.ProductYear.HasValue, New ObjectParameter("ProductYear", objVersionReg.ProductYear), New ObjectParameter("ProductYear", GetType(Integer)))

    Dim MajorRevisionRevParameter As ObjectParameter = If(objVersionReg.MajorRevision.HasValue, New ObjectParameter("MajorRevision", objVersionReg.MajorRevision), New ObjectParameter("MajorRevision", GetType(Integer)))

    Dim MinorParameter As ObjectParameter = If(objVersionReg.Minor.HasValue, New ObjectParameter("Minor", objVersionReg.Minor), New ObjectParameter("Minor", GetType(Integer)))

    Dim MinorRevRevParameter As ObjectParameter = If(objVersionReg.MinorRevision.HasValue, New ObjectParameter("MinorRevision", objVersionReg.MinorRevision), New ObjectParameter("MinorRevision", GetType(Integer)))

    Dim DateChangedParameter As ObjectParameter = If(objVersionReg.DateChanged.HasValue, New ObjectParameter("DateChanged", objVersionReg.DateChanged), New ObjectParameter("DateChanged", GetType(Date)))

    Return ObjectAdapter.ExecuteFunction("sp_VersionRegistration_Update", ProductYearParameter, MajorRevisionRevParameter, MinorParameter, MinorRevRevParameter, DateChangedParameter)
End Function

End Class

Partial Public Class CurrentDatabase
  Inherits System.Data.Entity.DbContext

  ''' <summary>
  ''' psConnectionString is not a connection string here; it is the name of a value under a fixed
  ''' HKEY_CURRENT_USER registry key.
  ''' </summary>
  Public Sub New(ByVal psConnectionString As String, ByVal psIsConnectionString As Boolean)
    ' Registry.GetValue returns the given default text when the value name is absent under an
    ' existing key, and Nothing when the key itself is absent. Whatever it returns is handed to
    ' bsGlobals.Return_An_Entity_Connection_String, and that result becomes the DbContext
    ' connection string.
    MyBase.New(bsGlobals.Return_An_Entity_Connection_String(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager\ConnectionStrings", psConnectionString, "DidNotFindOne")))
    ' This must follow the base constructor, because every stored-procedure wrapper and
    ' RefreshContext goes through ObjectAdapter, which is set only here.
    initializeObjectContext()
  End Sub

  ''' <summary>
  ''' Sets ObjectAdapter and its command timeout. It is public, so calling it again re-reads the
  ''' timeout from bsGlobals.objCommonSettings and replaces the stored context reference.
  ''' </summary>
  Public Sub initializeObjectContext()
    ' The cast to IObjectContextAdapter exposes the ObjectContext behind this DbContext, the
    ' object whose ExecuteFunction and Refresh the other methods use.
    ObjectAdapter = CType(Me, Infrastructure.IObjectContextAdapter).ObjectContext
    ' The timeout applies to commands run through this ObjectContext, including every
    ' ExecuteFunction call in this class.
    ObjectAdapter.CommandTimeout = bsGlobals.objCommonSettings.DatabaseSettings.ContextTimeOut
  End Sub


  ''' <summary>
  ''' Same registry lookup, and the converted result is passed to DbContext as a connection
  ''' string itself.
  ''' </summary>
  Public Sub New(ByVal psConnectionString As String)
    MyBase.New(bsGlobals.Return_An_Entity_Connection_String(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager\ConnectionStrings", psConnectionString, "DidNotFindOne")))
    ' As in the other constructor, ObjectAdapter stays unset until this call returns.
    initializeObjectContext()
  End Sub

  ''' <summary>
  ''' ByRef does not change what the method refreshes: Refresh works on the entity object itself,
  ''' and the variable is not reassigned.
  ''' </summary>
  Public Sub RefreshContext(ByRef psEntity As Object)
    ' StoreWins overwrites the entity's in-memory property values with the current database
    ' values, discarding any unsaved local edits to that entity.
    ObjectAdapter.Refresh(Core.Objects.RefreshMode.StoreWins, psEntity)
  End Sub

End Class
