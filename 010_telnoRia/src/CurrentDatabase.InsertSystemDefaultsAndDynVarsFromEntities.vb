Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
    Inherits DbContext

#Region "Store Procedures"
    ''' <summary>
    ''' Inserts one system-defaults row by calling the spInsertSystemDefaults function import with
    ''' every SystemDefault field. If psSysDef is Nothing, the first property read throws before
    ''' anything reaches the database. Overridable, so a derived context can replace the call.
    ''' Returns the affected-row count that ExecuteFunction reports.
    ''' </summary>
    Public Overridable Function spInsertSystemDefaults(psSysDef As SystemDefault) As Integer
        ' A parameter built from a value takes its type from that value, so a Nothing string
        ' cannot go that route. The type-only constructor leaves Value empty, and the procedure
        ' receives a NULL typed as String. The same pattern repeats for every reference-type field
        ' below.
        Dim KnwDwgDirParameter As ObjectParameter = If(psSysDef.KnwDwgDir IsNot Nothing, New ObjectParameter("KnwDwgDir", psSysDef.KnwDwgDir), New ObjectParameter("KnwDwgDir", GetType(String)))
        ' VB's If operator evaluates only the branch it picks, so the value constructor is reached
        ' only when the property holds a reference. Each directory field through DataBasePath is
        ' tested on its own, so any mix of set and unset fields reaches the procedure as a
        ' matching mix of values and String-typed NULLs.
        Dim DOITFileDirParameter As ObjectParameter = If(psSysDef.DOITFileDir IsNot Nothing, New ObjectParameter("DOITFileDir", psSysDef.DOITFileDir), New ObjectParameter("DOITFileDir", GetType(String)))
        Dim GCodeFileDirParameter As ObjectParameter = If(psSysDef.GCodeFileDir IsNot Nothing, New ObjectParameter("GCodeFileDir", psSysDef.GCodeFileDir), New ObjectParameter("GCodeFileDir", GetType(String)))
        Dim DefaultSCNDirParameter As ObjectParameter = If(psSysDef.DefaultSCNDir IsNot Nothing, New ObjectParameter("DefaultSCNDir", psSysDef.DefaultSCNDir), New ObjectParameter("DefaultSCNDir", GetType(String)))
        ' DefaultSCNDir, DefaultDWGDir and DefaultDXFDir are separate arguments. Nothing in this
        ' method derives one from another or checks that a folder exists, so each goes out exactly
        ' as the entity holds it.
        Dim DefaultDWGDirParameter As ObjectParameter = If(psSysDef.DefaultDWGDir IsNot Nothing, New ObjectParameter("DefaultDWGDir", psSysDef.DefaultDWGDir), New ObjectParameter("DefaultDWGDir", GetType(String)))
        Dim DefaultDXFDirParameter As ObjectParameter = If(psSysDef.DefaultDXFDir IsNot Nothing, New ObjectParameter("DefaultDXFDir", psSysDef.DefaultDXFDir), New ObjectParameter("DefaultDXFDir", GetType(String)))
        ' OutsideNestLayers, DOITLayers and StartPointShiftLayers are each sent as one string
        ' value. Nothing here splits, trims or validates them, so whatever format the entity holds
        ' is what the procedure receives.
        Dim OutsideNestLayersParameter As ObjectParameter = If(psSysDef.OutsideNestLayers IsNot Nothing, New ObjectParameter("OutsideNestLayers", psSysDef.OutsideNestLayers), New ObjectParameter("OutsideNestLayers", GetType(String)))
        Dim DOITLayersParameter As ObjectParameter = If(psSysDef.DOITLayers IsNot Nothing, New ObjectParameter("DOITLayers", psSysDef.DOITLayers), New ObjectParameter("DOITLayers", GetType(String)))
        Dim StartPointShiftLayersParameter As ObjectParameter = If(psSysDef.StartPointShiftLayers IsNot Nothing, New ObjectParameter("StartPointShiftLayers", psSysDef.StartPointShiftLayers), New ObjectParameter("StartPointShiftLayers", GetType(String)))
        ' M2CPath, M2CVersion and M2CFullVersion are three independent arguments. None is computed
        ' from another in this method, so a caller that changes one sets the others itself.
        Dim M2CPathParameter As ObjectParameter = If(psSysDef.M2CPath IsNot Nothing, New ObjectParameter("M2CPath", psSysDef.M2CPath), New ObjectParameter("M2CPath", GetType(String)))
        Dim M2CVersionParameter As ObjectParameter = If(psSysDef.M2CVersion IsNot Nothing, New ObjectParameter("M2CVersion", psSysDef.M2CVersion), New ObjectParameter("M2CVersion", GetType(String)))
        Dim M2CFullVersionParameter As ObjectParameter = If(psSysDef.M2CFullVersion IsNot Nothing, New ObjectParameter("M2CFullVersion", psSysDef.M2CFullVersion), New ObjectParameter("M2CFullVersion", GetType(String)))
        ' DataBasePath is only forwarded as a stored value. This method neither reads nor changes
        ' the context's own connection because of it.
        Dim DataBasePathParameter As ObjectParameter = If(psSysDef.DataBasePath IsNot Nothing, New ObjectParameter("DataBasePath", psSysDef.DataBasePath), New ObjectParameter("DataBasePath", GetType(String)))
        Dim LabelFileParameter As ObjectParameter = If(psSysDef.LabelFile IsNot Nothing, New ObjectParameter("LabelFile", psSysDef.LabelFile), New ObjectParameter("LabelFile", GetType(String)))
        Dim SmallAreaParameter As ObjectParameter = If(psSysDef.SmallArea IsNot Nothing, New ObjectParameter("SmallArea", psSysDef.SmallArea), New ObjectParameter("SmallArea", GetType(String)))
        ' These members are passed without a Nothing check, so no typed-null fallback applies to
        ' them.
        Dim IsOldFormatParameter As ObjectParameter = New ObjectParameter("IsOldFormat", psSysDef.IsOldFormat)
        ' ScrapManagement, WmfFile and RenameLayers, like IsOldFormat, go straight to the value
        ' constructor. So each parameter's type is the runtime type of the boxed property value,
        ' not a fixed GetType.
        Dim ScrapManagementParameter As ObjectParameter = New ObjectParameter("ScrapManagement", psSysDef.ScrapManagement)
        Dim WmfFileParameter As ObjectParameter = New ObjectParameter("WmfFile", psSysDef.WmfFile)
        ' RenameLayers is the last of the four unchecked members before the Nullable block. Its
        ' parameter is created in the same position its argument takes in the ExecuteFunction
        ' list.
        Dim RenameLayersParameter As ObjectParameter = New ObjectParameter("RenameLayers", psSysDef.RenameLayers)
        ' Boxing a Nullable(Of Integer) that has a value yields a plain Integer. So
        ' MeasurementSystem = 2 goes out as Int32 2, and Nothing goes out as a NULL Int32. The
        ' GetType in the fallback must match the property's underlying type, or the null and
        ' non-null paths send different types.
        Dim MeasurementSystemParameter As ObjectParameter = If(psSysDef.MeasurementSystem.HasValue, New ObjectParameter("MeasurementSystem", psSysDef.MeasurementSystem), New ObjectParameter("MeasurementSystem", GetType(Integer)))
        ' DefaultMaterial and the three queue defaults are independent String-fallback arguments.
        ' A zero-length string is still a reference, so it passes IsNot Nothing and is sent as a
        ' String value rather than as NULL.
        Dim DefaultMaterialParameter As ObjectParameter = If(psSysDef.DefaultMaterial IsNot Nothing, New ObjectParameter("DefaultMaterial", psSysDef.DefaultMaterial), New ObjectParameter("DefaultMaterial", GetType(String)))
        Dim DefaultInQueueParameter As ObjectParameter = If(psSysDef.DefaultInQueue IsNot Nothing, New ObjectParameter("DefaultInQueue", psSysDef.DefaultInQueue), New ObjectParameter("DefaultInQueue", GetType(String)))
        Dim DefaultOutQueueParameter As ObjectParameter = If(psSysDef.DefaultOutQueue IsNot Nothing, New ObjectParameter("DefaultOutQueue", psSysDef.DefaultOutQueue), New ObjectParameter("DefaultOutQueue", GetType(String)))
        Dim DefaultStaticQueueParameter As ObjectParameter = If(psSysDef.DefaultStaticQueue IsNot Nothing, New ObjectParameter("DefaultStaticQueue", psSysDef.DefaultStaticQueue), New ObjectParameter("DefaultStaticQueue", GetType(String)))
        ' DefaultQty is tested with HasValue before boxing. Boxing an empty Nullable gives
        ' Nothing, which would carry no type, so the GetType(Integer) branch supplies the type
        ' instead.
        Dim DefaultQtyParameter As ObjectParameter = If(psSysDef.DefaultQty.HasValue, New ObjectParameter("DefaultQty", psSysDef.DefaultQty), New ObjectParameter("DefaultQty", GetType(Integer)))
        ' NameSpace1 to NameSpace5 are tested one by one. With NameSpace1 = 3 and NameSpace2
        ' empty, the procedure gets Int32 3 and an Int32 NULL. No later slot shifts down to fill
        ' the gap.
        Dim NameSpace1Parameter As ObjectParameter = If(psSysDef.NameSpace1.HasValue, New ObjectParameter("NameSpace1", psSysDef.NameSpace1), New ObjectParameter("NameSpace1", GetType(Integer)))
        Dim NameSpace2Parameter As ObjectParameter = If(psSysDef.NameSpace2.HasValue, New ObjectParameter("NameSpace2", psSysDef.NameSpace2), New ObjectParameter("NameSpace2", GetType(Integer)))
        Dim NameSpace3Parameter As ObjectParameter = If(psSysDef.NameSpace3.HasValue, New ObjectParameter("NameSpace3", psSysDef.NameSpace3), New ObjectParameter("NameSpace3", GetType(Integer)))
        Dim NameSpace4Parameter As ObjectParameter = If(psSysDef.NameSpace4.HasValue, New ObjectParameter("NameSpace4", psSysDef.NameSpace4), New ObjectParameter("NameSpace4", GetType(Integer)))
        ' NameSpace5 closes the group. All five take the same Integer fallback, so a change to the
        ' type of any one of them needs its own GetType changed here.
        Dim NameSpace5Parameter As ObjectParameter = If(psSysDef.NameSpace5.HasValue, New ObjectParameter("NameSpace5", psSysDef.NameSpace5), New ObjectParameter("NameSpace5", GetType(Integer)))
        ' AxesIdentifier and UseDelimiter are passed as they stand, with no Nothing check.
        Dim AxesIdentifierParameter As ObjectParameter = New ObjectParameter("AxesIdentifier", psSysDef.AxesIdentifier)
        ' UseDelimiter is sent as it stands, while DelimiterStandard and DelimiterOther are each
        ' null-checked. The code does not tie the three together, so each reaches the procedure
        ' whatever the others hold.
        Dim UseDelimiterParameter As ObjectParameter = New ObjectParameter("UseDelimiter", psSysDef.UseDelimiter)
        ' DelimiterStandard = 1 goes out as Int32 1. An empty DelimiterStandard goes out as an
        ' Int32 NULL through the GetType(Integer) branch.
        Dim DelimiterStandardParameter As ObjectParameter = If(psSysDef.DelimiterStandard.HasValue, New ObjectParameter("DelimiterStandard", psSysDef.DelimiterStandard), New ObjectParameter("DelimiterStandard", GetType(Integer)))
        Dim DelimiterOtherParameter As ObjectParameter = If(psSysDef.DelimiterOther IsNot Nothing, New ObjectParameter("DelimiterOther", psSysDef.DelimiterOther), New ObjectParameter("DelimiterOther", GetType(String)))
        ' MatAttrib1 to MatAttrib10 map one to one onto ten like-named procedure parameters. A
        ' caller that fills only MatAttrib1 and MatAttrib2 sends two String values and eight
        ' String-typed NULLs.
        Dim MatAttrib1Parameter As ObjectParameter = If(psSysDef.MatAttrib1 IsNot Nothing, New ObjectParameter("MatAttrib1", psSysDef.MatAttrib1), New ObjectParameter("MatAttrib1", GetType(String)))
        Dim MatAttrib2Parameter As ObjectParameter = If(psSysDef.MatAttrib2 IsNot Nothing, New ObjectParameter("MatAttrib2", psSysDef.MatAttrib2), New ObjectParameter("MatAttrib2", GetType(String)))
        Dim MatAttrib3Parameter As ObjectParameter = If(psSysDef.MatAttrib3 IsNot Nothing, New ObjectParameter("MatAttrib3", psSysDef.MatAttrib3), New ObjectParameter("MatAttrib3", GetType(String)))
        Dim MatAttrib4Parameter As ObjectParameter = If(psSysDef.MatAttrib4 IsNot Nothing, New ObjectParameter("MatAttrib4", psSysDef.MatAttrib4), New ObjectParameter("MatAttrib4", GetType(String)))
        Dim MatAttrib5Parameter As ObjectParameter = If(psSysDef.MatAttrib5 IsNot Nothing, New ObjectParameter("MatAttrib5", psSysDef.MatAttrib5), New ObjectParameter("MatAttrib5", GetType(String)))
        Dim MatAttrib6Parameter As ObjectParameter = If(psSysDef.MatAttrib6 IsNot Nothing, New ObjectParameter("MatAttrib6", psSysDef.MatAttrib6), New ObjectParameter("MatAttrib6", GetType(String)))
        Dim MatAttrib7Parameter As ObjectParameter = If(psSysDef.MatAttrib7 IsNot Nothing, New ObjectParameter("MatAttrib7", psSysDef.MatAttrib7), New ObjectParameter("MatAttrib7", GetType(String)))
        Dim MatAttrib8Parameter As ObjectParameter = If(psSysDef.MatAttrib8 IsNot Nothing, New ObjectParameter("MatAttrib8", psSysDef.MatAttrib8), New ObjectParameter("MatAttrib8", GetType(String)))
        Dim MatAttrib9Parameter As ObjectParameter = If(psSysDef.MatAttrib9 IsNot Nothing, New ObjectParameter("MatAttrib9", psSysDef.MatAttrib9), New ObjectParameter("MatAttrib9", GetType(String)))
        Dim MatAttrib10Parameter As ObjectParameter = If(psSysDef.MatAttrib10 IsNot Nothing, New ObjectParameter("MatAttrib10", psSysDef.MatAttrib10), New ObjectParameter("MatAttrib10", GetType(String)))
        ' TurnOffThoughtBubbleHelp, ShapeDone, OutsideLayerPrefix and the Enable flags get no
        ' typed-null fallback.
        Dim TurnOffThoughtBubbleHelpParameter As ObjectParameter = New ObjectParameter("TurnOffThoughtBubbleHelp", psSysDef.TurnOffThoughtBubbleHelp)
        ' Of the twelve members from TurnOffThoughtBubbleHelp to EnablePartPreview, only
        ' ShapeDoneFolder, AutoNestPartsPath and DefaultPrinter get a Nothing check. So
        ' ShapeDoneFolder can go out as a typed NULL while ShapeDone beside it goes to the value
        ' constructor as it stands.
        Dim ShapeDoneFolderParameter As ObjectParameter = If(psSysDef.ShapeDoneFolder IsNot Nothing, New ObjectParameter("ShapeDoneFolder", psSysDef.ShapeDoneFolder), New ObjectParameter("ShapeDoneFolder", GetType(String)))
        Dim ShapeDoneParameter As ObjectParameter = New ObjectParameter("ShapeDone", psSysDef.ShapeDone)
        Dim AutoNestPartsPathParameter As ObjectParameter = If(psSysDef.AutoNestPartsPath IsNot Nothing, New ObjectParameter("AutoNestPartsPath", psSysDef.AutoNestPartsPath), New ObjectParameter("AutoNestPartsPath", GetType(String)))
        ' OutsideLayerPrefix is sent as a single value. The outside-layer rows written by
        ' spInsertOutsideLayers are separate calls and are not read or written here.
        Dim OutsideLayerPrefixParameter As ObjectParameter = New ObjectParameter("OutsideLayerPrefix", psSysDef.OutsideLayerPrefix)
        ' EnableTiaraSS, EnableMaterialHandling and EnableGCodeScanning are independent arguments.
        ' This method sets none of them from another, and none changes which other parameters are
        ' built.
        Dim EnableTiaraSSParameter As ObjectParameter = New ObjectParameter("EnableTiaraSS", psSysDef.EnableTiaraSS)
        Dim EnableMaterialHandlingParameter As ObjectParameter = New ObjectParameter("EnableMaterialHandling", psSysDef.EnableMaterialHandling)
        Dim EnableGCodeScanningParameter As ObjectParameter = New ObjectParameter("EnableGCodeScanning", psSysDef.EnableGCodeScanning)
        Dim DefaultPrinterParameter As ObjectParameter = If(psSysDef.DefaultPrinter IsNot Nothing, New ObjectParameter("DefaultPrinter", psSysDef.DefaultPrinter), New ObjectParameter("DefaultPrinter", GetType(String)))
        Dim AutoPrintLimitCheckRptParameter As ObjectParameter = New ObjectParameter("AutoPrintLimitCheckRpt", psSysDef.AutoPrintLimitCheckRpt)
        ' IncludeDynVars is only stored as a column value. This method does not call the DynVar
        ' procedures further down, so any dynamic-variable rows need their own calls.
        Dim IncludeDynVarsParameter As ObjectParameter = New ObjectParameter("IncludeDynVars", psSysDef.IncludeDynVars)
        Dim EnablePartPreviewParameter As ObjectParameter = New ObjectParameter("EnablePartPreview", psSysDef.EnablePartPreview)
        ' These fields fall back to a NULL Long rather than an Integer. If a property's type
        ' changes, change its fallback type with it.
        Dim MatDescCodeParameter As ObjectParameter = If(psSysDef.MatDescCode.HasValue, New ObjectParameter("MatDescCode", psSysDef.MatDescCode), New ObjectParameter("MatDescCode", GetType(Long)))
        ' WindowWidth, WindowHeight, lvJobsHeight and dgPartsHeight are separate Long-fallback
        ' arguments. WindowWidth = 1024 is boxed as its underlying type with value 1024, and an
        ' empty one becomes an Int64 NULL.
        Dim WindowWidthParameter As ObjectParameter = If(psSysDef.WindowWidth.HasValue, New ObjectParameter("WindowWidth", psSysDef.WindowWidth), New ObjectParameter("WindowWidth", GetType(Long)))
        Dim WindowHeightParameter As ObjectParameter = If(psSysDef.WindowHeight.HasValue, New ObjectParameter("WindowHeight", psSysDef.WindowHeight), New ObjectParameter("WindowHeight", GetType(Long)))
        Dim lvJobsHeightParameter As ObjectParameter = If(psSysDef.lvJobsHeight.HasValue, New ObjectParameter("lvJobsHeight", psSysDef.lvJobsHeight), New ObjectParameter("lvJobsHeight", GetType(Long)))
        Dim dgPartsHeightParameter As ObjectParameter = If(psSysDef.dgPartsHeight.HasValue, New ObjectParameter("dgPartsHeight", psSysDef.dgPartsHeight), New ObjectParameter("dgPartsHeight", GetType(Long)))
        ' This method enforces no range on SplitContainerDistance or the size values above, so
        ' zero or negative numbers pass through unchanged.
        Dim SplitContainerDistanceParameter As ObjectParameter = If(psSysDef.SplitContainerDistance.HasValue, New ObjectParameter("SplitContainerDistance", psSysDef.SplitContainerDistance), New ObjectParameter("SplitContainerDistance", GetType(Long)))
        ' PAGMaterials ends the Long-fallback group. Its place in the ExecuteFunction list, right
        ' before ContinuousJobId, mirrors its place here.
        Dim PAGMaterialsParameter As ObjectParameter = If(psSysDef.PAGMaterials.HasValue, New ObjectParameter("PAGMaterials", psSysDef.PAGMaterials), New ObjectParameter("PAGMaterials", GetType(Long)))
        ' From here on only DefaultImpWizard has a Nothing check; the rest are passed as they
        ' stand.
        Dim ContinuousJobIdParameter As ObjectParameter = New ObjectParameter("ContinuousJobId", psSysDef.ContinuousJobId)
        ' The four Subfolder members are forwarded unchanged. No path joining with the directory
        ' fields above happens in this method.
        Dim SubfolderCodeSingleDWGsParameter As ObjectParameter = New ObjectParameter("SubfolderCodeSingleDWGs", psSysDef.SubfolderCodeSingleDWGs)
        Dim SubfolderLabelsParameter As ObjectParameter = New ObjectParameter("SubfolderLabels", psSysDef.SubfolderLabels)
        Dim SubfolderNestedDWGSParameter As ObjectParameter = New ObjectParameter("SubfolderNestedDWGS", psSysDef.SubfolderNestedDWGS)
        Dim SubfolderReportsParameter As ObjectParameter = New ObjectParameter("SubfolderReports", psSysDef.SubfolderReports)
        ' DefaultImpWizard is the one String-fallback member in this final group, so it alone can
        ' reach the procedure as a typed NULL through the GetType branch.
        Dim DefaultImpWizardParameter As ObjectParameter = If(psSysDef.DefaultImpWizard IsNot Nothing, New ObjectParameter("DefaultImpWizard", psSysDef.DefaultImpWizard), New ObjectParameter("DefaultImpWizard", GetType(String)))
        Dim ShowPartPropertiesParameter As ObjectParameter = New ObjectParameter("ShowPartProperties", psSysDef.ShowPartProperties)
        ' RecordLocked is only another column value in this call. Nothing here reads it or
        ' declines the insert when it is set.
        Dim RecordLockedParameter As ObjectParameter = New ObjectParameter("RecordLocked", psSysDef.RecordLocked)
        ' CodeSingleOutput is the last parameter built and also the last argument in the list
        ' passed to ExecuteFunction.
        Dim CodeSingleOutputParameter As ObjectParameter = New ObjectParameter("CodeSingleOutput", psSysDef.CodeSingleOutput)

        ' Every name string above must match a parameter of the function import. Adding a column
        ' means a new parameter here, in this argument list and in the function import.
        Return ObjectAdapter.ExecuteFunction("spInsertSystemDefaults", KnwDwgDirParameter, DOITFileDirParameter, GCodeFileDirParameter, DefaultSCNDirParameter, DefaultDWGDirParameter, DefaultDXFDirParameter, OutsideNestLayersParameter, DOITLayersParameter, StartPointShiftLayersParameter, M2CPathParameter, M2CVersionParameter, M2CFullVersionParameter, DataBasePathParameter, LabelFileParameter, SmallAreaParameter, IsOldFormatParameter, ScrapManagementParameter, WmfFileParameter, RenameLayersParameter, MeasurementSystemParameter, DefaultMaterialParameter, DefaultInQueueParameter, DefaultOutQueueParameter, DefaultStaticQueueParameter, DefaultQtyParameter, NameSpace1Parameter, NameSpace2Parameter, NameSpace3Parameter, NameSpace4Parameter, NameSpace5Parameter, AxesIdentifierParameter, UseDelimiterParameter, DelimiterStandardParameter, DelimiterOtherParameter, MatAttrib1Parameter, MatAttrib2Parameter, MatAttrib3Parameter, MatAttrib4Parameter, MatAttrib5Parameter, MatAttrib6Parameter, MatAttrib7Parameter, MatAttrib8Parameter, MatAttrib9Parameter, MatAttrib10Parameter, TurnOffThoughtBubbleHelpParameter, ShapeDoneFolderParameter, ShapeDoneParameter, AutoNestPartsPathParameter, OutsideLayerPrefixParameter, EnableTiaraSSParameter, EnableMaterialHandlingParameter, EnableGCodeScanningParameter, DefaultPrinterParameter, AutoPrintLimitCheckRptParameter, IncludeDynVarsParameter, EnablePartPreviewParameter, MatDescCodeParameter, WindowWidthParameter, WindowHeightParameter, lvJobsHeightParameter, dgPartsHeightParameter, SplitContainerDistanceParameter, PAGMaterialsParameter, ContinuousJobIdParameter, SubfolderCodeSingleDWGsParameter, SubfolderLabelsParameter, SubfolderNestedDWGSParameter, SubfolderReportsParameter, DefaultImpWizardParameter, ShowPartPropertiesParameter, RecordLockedParameter, CodeSingleOutputParameter)
    End Function

    ''' <summary>
    ''' Sends the GUID, layer name and priority to spUpdateOutsideLayers. A Nothing GUID or name
    ''' goes out as a NULL String, and a Nothing Priority as a NULL Long.
    ''' </summary>
    Public Overridable Function spUpdateOutsideLayers(psOutsideLayer As OutsideLayer) As Integer
        ' No Guid parsing or formatting happens here. OutsideLayerGUID travels with the runtime
        ' type of the property, or as a String NULL when it is Nothing.
        Dim OutsideLayerGUIDParameter As ObjectParameter = If(psOutsideLayer.OutsideLayerGUID IsNot Nothing, New ObjectParameter("OutsideLayerGUID", psOutsideLayer.OutsideLayerGUID), New ObjectParameter("OutsideLayerGUID", GetType(String)))
        Dim LayerNameParameter As ObjectParameter = If(psOutsideLayer.LayerName IsNot Nothing, New ObjectParameter("LayerName", psOutsideLayer.LayerName), New ObjectParameter("LayerName", GetType(String)))
        ' Priority = 10 goes out as its boxed underlying value 10. An empty Priority becomes an
        ' Int64 NULL, the same Long fallback the layout fields of spInsertSystemDefaults use.
        Dim PriorityParameter As ObjectParameter = If(psOutsideLayer.Priority.HasValue, New ObjectParameter("Priority", psOutsideLayer.Priority), New ObjectParameter("Priority", GetType(Long)))
        Dim RecordLockedParameter As ObjectParameter = New ObjectParameter("RecordLocked", psOutsideLayer.RecordLocked)

        ' ExecuteFunction receives the GUID, name and priority, and its integer result is returned
        ' as is. A count of 0 comes back without any check that a row matched.
        Return ObjectAdapter.ExecuteFunction("spUpdateOutsideLayers", OutsideLayerGUIDParameter, LayerNameParameter, PriorityParameter)
    End Function

    ''' <summary>
    ''' Inserts an outside layer with its GUID, name, priority and RecordLocked flag. Null handling
    ''' matches spUpdateOutsideLayers, and RecordLocked gets no Nothing check.
    ''' </summary>
    Public Overridable Function spInsertOutsideLayers(psOutsideLayer As OutsideLayer) As Integer
        ' Insert and update build their OutsideLayer parameters with the same names and fallbacks.
        ' Changing a name string or fallback type in one usually means the same change in the
        ' other.
        Dim OutsideLayerGUIDParameter As ObjectParameter = If(psOutsideLayer.OutsideLayerGUID IsNot Nothing, New ObjectParameter("OutsideLayerGUID", psOutsideLayer.OutsideLayerGUID), New ObjectParameter("OutsideLayerGUID", GetType(String)))
        Dim LayerNameParameter As ObjectParameter = If(psOutsideLayer.LayerName IsNot Nothing, New ObjectParameter("LayerName", psOutsideLayer.LayerName), New ObjectParameter("LayerName", GetType(String)))
        Dim PriorityParameter As ObjectParameter = If(psOutsideLayer.Priority.HasValue, New ObjectParameter("Priority", psOutsideLayer.Priority), New ObjectParameter("Priority", GetType(Long)))
        Dim RecordLockedParameter As ObjectParameter = New ObjectParameter("RecordLocked", psOutsideLayer.RecordLocked)

        ' The affected-row count from ExecuteFunction is returned unchanged. There is no Try
        ' block, so a failing procedure call reaches the caller as an exception.
        Return ObjectAdapter.ExecuteFunction("spInsertOutsideLayers", OutsideLayerGUIDParameter, LayerNameParameter, PriorityParameter, RecordLockedParameter)
    End Function

    ''' <summary>
    ''' Updates a default dynamic variable. ID is the only argument without a Nothing check; the
    ''' other four go out as NULL Strings when Nothing.
    ''' </summary>
    Public Overridable Function spUpdateDefaultDynVars(psDefaultDynVars As DefaultDynVar) As Integer
        ' ID goes to the value constructor as it stands, so its parameter type follows the runtime
        ' type of the ID property. It is the first argument and the only one
        ' spInsertDefaultDynVars does not send.
        Dim IDParameter As ObjectParameter = New ObjectParameter("ID", psDefaultDynVars.ID)
        ' DynGUID, JobGUID, DynVarName and VarValue repeat the four-parameter block of
        ' spInsertDefaultDynVars, spInsertDynVars and spUpdateDynVars. Renaming one of these
        ' parameters touches all four methods.
        Dim DynGUIDParameter As ObjectParameter = If(psDefaultDynVars.DynGUID IsNot Nothing, New ObjectParameter("DynGUID", psDefaultDynVars.DynGUID), New ObjectParameter("DynGUID", GetType(String)))
        Dim JobGUIDParameter As ObjectParameter = If(psDefaultDynVars.JobGUID IsNot Nothing, New ObjectParameter("JobGUID", psDefaultDynVars.JobGUID), New ObjectParameter("JobGUID", GetType(String)))
        Dim DynVarNameParameter As ObjectParameter = If(psDefaultDynVars.DynVarName IsNot Nothing, New ObjectParameter("DynVarName", psDefaultDynVars.DynVarName), New ObjectParameter("DynVarName", GetType(String)))
        ' VarValue is forwarded without conversion or parsing. When it is Nothing, the procedure
        ' receives a String-typed NULL.
        Dim VarValueParameter As ObjectParameter = If(psDefaultDynVars.VarValue IsNot Nothing, New ObjectParameter("VarValue", psDefaultDynVars.VarValue), New ObjectParameter("VarValue", GetType(String)))

        ' The returned count is the procedure's figure. Zero is passed back unchanged, so a caller
        ' that must know whether a row changed has to test the result.
        Return ObjectAdapter.ExecuteFunction("spUpdateDefaultDynVars", IDParameter, DynGUIDParameter, JobGUIDParameter, DynVarNameParameter, VarValueParameter)
    End Function

    ''' <summary>
    ''' Inserts a default dynamic variable from its GUID, job GUID, name and value, and sends no ID.
    ''' Any of the four that is Nothing goes out as a NULL String.
    ''' </summary>
    Public Overridable Function spInsertDefaultDynVars(psDefaultDynVars As DefaultDynVar) As Integer
        ' No ID is sent and none is read back. The only result of this method is the affected-row
        ' count.
        Dim DynGUIDParameter As ObjectParameter = If(psDefaultDynVars.DynGUID IsNot Nothing, New ObjectParameter("DynGUID", psDefaultDynVars.DynGUID), New ObjectParameter("DynGUID", GetType(String)))
        Dim JobGUIDParameter As ObjectParameter = If(psDefaultDynVars.JobGUID IsNot Nothing, New ObjectParameter("JobGUID", psDefaultDynVars.JobGUID), New ObjectParameter("JobGUID", GetType(String)))
        Dim DynVarNameParameter As ObjectParameter = If(psDefaultDynVars.DynVarName IsNot Nothing, New ObjectParameter("DynVarName", psDefaultDynVars.DynVarName), New ObjectParameter("DynVarName", GetType(String)))
        Dim VarValueParameter As ObjectParameter = If(psDefaultDynVars.VarValue IsNot Nothing, New ObjectParameter("VarValue", psDefaultDynVars.VarValue), New ObjectParameter("VarValue", GetType(String)))

        ' The four parameters go out in the same order they were built, matching the list used by
        ' spInsertDynVars.
        Return ObjectAdapter.ExecuteFunction("spInsertDefaultDynVars", DynGUIDParameter, JobGUIDParameter, DynVarNameParameter, VarValueParameter)
    End Function

    ''' <summary>
    ''' Inserts a dynamic variable with the same four arguments and null handling as
    ''' spInsertDefaultDynVars, but against spInsertDynVars.
    ''' </summary>
    Public Overridable Function spInsertDynVars(psDynVar As DynVar) As Integer
        ' This method takes a DynVar rather than a DefaultDynVar, but reads four properties with
        ' the same names and fallbacks.
        Dim DynGUIDParameter As ObjectParameter = If(psDynVar.DynGUID IsNot Nothing, New ObjectParameter("DynGUID", psDynVar.DynGUID), New ObjectParameter("DynGUID", GetType(String)))
        Dim JobGUIDParameter As ObjectParameter = If(psDynVar.JobGUID IsNot Nothing, New ObjectParameter("JobGUID", psDynVar.JobGUID), New ObjectParameter("JobGUID", GetType(String)))
        Dim DynVarNameParameter As ObjectParameter = If(psDynVar.DynVarName IsNot Nothing, New ObjectParameter("DynVarName", psDynVar.DynVarName), New ObjectParameter("DynVarName", GetType(String)))
        ' A Nothing VarValue does not stop the call. ExecuteFunction still runs, with a String
        ' NULL for VarValue.
        Dim VarValueParameter As ObjectParameter = If(psDynVar.VarValue IsNot Nothing, New ObjectParameter("VarValue", psDynVar.VarValue), New ObjectParameter("VarValue", GetType(String)))

        Return ObjectAdapter.ExecuteFunction("spInsertDynVars", DynGUIDParameter, JobGUIDParameter, DynVarNameParameter, VarValueParameter)
    End Function

    ''' <summary>
    ''' Updates a dynamic variable with the same four arguments as spInsertDynVars. No ID is sent,
    ''' unlike spUpdateDefaultDynVars.
    ''' </summary>
    Public Overridable Function spUpdateDynVars(psDynVar As DynVar) As Integer
        ' With no ID in this update, the four values sent here are all the procedure has to work
        ' with. Which of them it matches on is decided in the procedure, not in this method.
        Dim DynGUIDParameter As ObjectParameter = If(psDynVar.DynGUID IsNot Nothing, New ObjectParameter("DynGUID", psDynVar.DynGUID), New ObjectParameter("DynGUID", GetType(String)))
        Dim JobGUIDParameter As ObjectParameter = If(psDynVar.JobGUID IsNot Nothing, New ObjectParameter("JobGUID", psDynVar.JobGUID), New ObjectParameter("JobGUID", GetType(String)))
        Dim DynVarNameParameter As ObjectParameter = If(psDynVar.DynVarName IsNot Nothing, New ObjectParameter("DynVarName", psDynVar.DynVarName), New ObjectParameter("DynVarName", GetType(String)))
        Dim VarValueParameter As ObjectParameter = If(psDynVar.VarValue IsNot Nothing, New ObjectParameter("VarValue", psDynVar.VarValue), New ObjectParameter("VarValue", GetType(String)))

        ' As in every other wrapper in this region, the integer from ExecuteFunction is passed
        ' back without interpretation.
        Return ObjectAdapter.ExecuteFunction("spUpdateDynVars", DynGUIDParameter, JobGUIDParameter, DynVarNameParameter, VarValueParameter)
    End Function
#End Region

End Class
