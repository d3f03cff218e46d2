Imports System
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Infrastructure

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Each argument maps to one procedure parameter of the same name, and all 74 are sent on every
    ''' call. A Nothing argument sends NULL for that column rather than being left out. Whatever the
    ''' procedure does with NULL therefore decides what is stored. Overridable lets a derived
    ''' context replace this call without reaching the database.
    ''' </summary>
    Public Overridable Function spInsertSystemDefaults(knwDwgDir As String, dOITFileDir As String, gCodeFileDir As String, defaultSCNDir As String, defaultDWGDir As String, defaultDXFDir As String, defaultMultipostDir As String, outsideNestLayers As String, dOITLayers As String, startPointShiftLayers As String, m2CPath As String, m2CVersion As String, m2CFullVersion As String, dataBasePath As String, labelFile As String, smallArea As String, isOldFormat As Nullable(Of Boolean), scrapManagement As Nullable(Of Boolean), wmfFile As Nullable(Of Boolean), renameLayers As Nullable(Of Boolean), measurementSystem As Nullable(Of Integer), defaultMaterial As String, defaultInQueue As String, defaultOutQueue As String, defaultStaticQueue As String, defaultQty As Nullable(Of Integer), nameSpace1 As Nullable(Of Integer), nameSpace2 As Nullable(Of Integer), nameSpace3 As Nullable(Of Integer), nameSpace4 As Nullable(Of Integer), nameSpace5 As Nullable(Of Integer), axesIdentifier As Nullable(Of Boolean), useDelimiter As Nullable(Of Boolean), delimiterStandard As Nullable(Of Integer), delimiterOther As String, matAttrib1 As String, matAttrib2 As String, matAttrib3 As String, matAttrib4 As String, matAttrib5 As String, matAttrib6 As String, matAttrib7 As String, matAttrib8 As String, matAttrib9 As String, matAttrib10 As String, turnOffThoughtBubbleHelp As Nullable(Of Boolean), shapeDoneFolder As String, shapeDone As Nullable(Of Boolean), autoNestPartsPath As String, outsideLayerPrefix As Nullable(Of Boolean), enableTiaraSS As Nullable(Of Boolean), enableMaterialHandling As Nullable(Of Boolean), enableGCodeScanning As Nullable(Of Boolean), defaultPrinter As String, autoPrintLimitCheckRpt As Nullable(Of Boolean), includeDynVars As Nullable(Of Boolean), enablePartPreview As Nullable(Of Boolean), matDescCode As Nullable(Of Long), windowWidth As Nullable(Of Long), windowHeight As Nullable(Of Long), lvJobsHeight As Nullable(Of Long), dgPartsHeight As Nullable(Of Long), splitContainerDistance As Nullable(Of Long), pAGMaterials As Nullable(Of Long), continuousJobId As Nullable(Of Boolean), subfolderCodeSingleDWGs As Nullable(Of Boolean), subfolderLabels As Nullable(Of Boolean), subfolderNestedDWGS As Nullable(Of Boolean), subfolderReports As Nullable(Of Boolean), defaultImpWizard As String, showPartProperties As Nullable(Of Boolean), recordLocked As Nullable(Of Boolean), showLimitCheckDialog As Nullable(Of Boolean), codeSingleOutput As Nullable(Of Integer)) As Integer
        ' When the argument is Nothing, the parameter is built from the type alone. That parameter
        ' carries no value and reaches the procedure as NULL. The type is required because a null
        ' value gives EF nothing to infer the parameter type from. An empty string is not Nothing,
        ' so "" is sent as an empty string, not as NULL. Every String parameter below follows this
        ' same rule.
        Dim knwDwgDirParameter = If(knwDwgDir IsNot Nothing, New ObjectParameter("KnwDwgDir", knwDwgDir), New ObjectParameter("KnwDwgDir", GetType(String)))

        ' The Nothing test is made per argument, so DOITFileDir can be sent as NULL while its
        ' neighbours carry text; no argument's value affects how any other parameter is built.
        Dim dOITFileDirParameter = If(dOITFileDir IsNot Nothing, New ObjectParameter("DOITFileDir", dOITFileDir), New ObjectParameter("DOITFileDir", GetType(String)))

        ' A path is sent exactly as given, with no trailing separator added, no existence check
        ' and no normalising, so "D:\out" and "D:\out\" reach the procedure as two different
        ' strings.
        Dim gCodeFileDirParameter = If(gCodeFileDir IsNot Nothing, New ObjectParameter("GCodeFileDir", gCodeFileDir), New ObjectParameter("GCodeFileDir", GetType(String)))

        ' Every ObjectParameter is created anew on each call, so no parameter object or value
        ' carries over from one call to the next.
        Dim defaultSCNDirParameter = If(defaultSCNDir IsNot Nothing, New ObjectParameter("DefaultSCNDir", defaultSCNDir), New ObjectParameter("DefaultSCNDir", GetType(String)))

        ' Whitespace is not trimmed. An argument of " " has a value, so it is sent as one space,
        ' neither NULL nor an empty string.
        Dim defaultDWGDirParameter = If(defaultDWGDir IsNot Nothing, New ObjectParameter("DefaultDWGDir", defaultDWGDir), New ObjectParameter("DefaultDWGDir", GetType(String)))

        Dim defaultDXFDirParameter = If(defaultDXFDir IsNot Nothing, New ObjectParameter("DefaultDXFDir", defaultDXFDir), New ObjectParameter("DefaultDXFDir", GetType(String)))

        ' No length is checked here. If the text is longer than the procedure's parameter or
        ' column allows, the database decides what happens, not this method.
        Dim defaultMultipostDirParameter = If(defaultMultipostDir IsNot Nothing, New ObjectParameter("DefaultMultipostDir", defaultMultipostDir), New ObjectParameter("DefaultMultipostDir", GetType(String)))

        ' OutsideNestLayers is one String. If it holds several layer names, whatever separates
        ' them is passed through untouched, because this method never splits or joins lists.
        Dim outsideNestLayersParameter = If(outsideNestLayers IsNot Nothing, New ObjectParameter("OutsideNestLayers", outsideNestLayers), New ObjectParameter("OutsideNestLayers", GetType(String)))

        Dim dOITLayersParameter = If(dOITLayers IsNot Nothing, New ObjectParameter("DOITLayers", dOITLayers), New ObjectParameter("DOITLayers", GetType(String)))

        Dim startPointShiftLayersParameter = If(startPointShiftLayers IsNot Nothing, New ObjectParameter("StartPointShiftLayers", startPointShiftLayers), New ObjectParameter("StartPointShiftLayers", GetType(String)))

        ' M2CPath, M2CVersion and M2CFullVersion are three separate parameters. Version text stays
        ' a string, so "10.2" and "10.20" stay distinct and no version comparison happens here.
        Dim m2CPathParameter = If(m2CPath IsNot Nothing, New ObjectParameter("M2CPath", m2CPath), New ObjectParameter("M2CPath", GetType(String)))

        ' Sending Nothing here while M2CFullVersion carries a value is accepted, since the method
        ' does not require related arguments to be given together.
        Dim m2CVersionParameter = If(m2CVersion IsNot Nothing, New ObjectParameter("M2CVersion", m2CVersion), New ObjectParameter("M2CVersion", GetType(String)))

        Dim m2CFullVersionParameter = If(m2CFullVersion IsNot Nothing, New ObjectParameter("M2CFullVersion", m2CFullVersion), New ObjectParameter("M2CFullVersion", GetType(String)))

        ' DataBasePath is only a value handed to the procedure. The connection that
        ' ExecuteFunction uses belongs to this context and is neither read from nor changed by
        ' this argument.
        Dim dataBasePathParameter = If(dataBasePath IsNot Nothing, New ObjectParameter("DataBasePath", dataBasePath), New ObjectParameter("DataBasePath", GetType(String)))

        ' LabelFile is never opened or checked, so a path to a file that does not exist is sent
        ' just as readily as a real one.
        Dim labelFileParameter = If(labelFile IsNot Nothing, New ObjectParameter("LabelFile", labelFile), New ObjectParameter("LabelFile", GetType(String)))

        ' SmallArea is typed String, so "12.5" is sent as the text 12.5 and "abc" is not rejected
        ' here. Any number parsing or validation falls to the procedure or to whatever reads the
        ' stored value.
        Dim smallAreaParameter = If(smallArea IsNot Nothing, New ObjectParameter("SmallArea", smallArea), New ObjectParameter("SmallArea", GetType(String)))

        ' Boxing a Nullable that holds a value yields the plain Boolean, so the parameter is typed
        ' Boolean either way. A Nullable without a value is sent as NULL, not as False. Every
        ' Nullable parameter below follows this pattern, for Integer and Long as well as Boolean.
        Dim isOldFormatParameter = If(isOldFormat.HasValue, New ObjectParameter("IsOldFormat", isOldFormat), New ObjectParameter("IsOldFormat", GetType(Boolean)))

        ' HasValue, not the Boolean itself, picks the branch. For example, scrapManagement = False
        ' takes the first branch and sends False.
        Dim scrapManagementParameter = If(scrapManagement.HasValue, New ObjectParameter("ScrapManagement", scrapManagement), New ObjectParameter("ScrapManagement", GetType(Boolean)))

        ' If a procedure parameter's type changes, the Nullable type in the signature and the
        ' GetType in the fallback branch must change together, or the two branches send different
        ' types.
        Dim wmfFileParameter = If(wmfFile.HasValue, New ObjectParameter("WmfFile", wmfFile), New ObjectParameter("WmfFile", GetType(Boolean)))

        Dim renameLayersParameter = If(renameLayers.HasValue, New ObjectParameter("RenameLayers", renameLayers), New ObjectParameter("RenameLayers", GetType(Boolean)))

        ' MeasurementSystem has no range check. measurementSystem = 0 has a value and sends 0, and
        ' -1 sends -1; only Nothing sends NULL.
        Dim measurementSystemParameter = If(measurementSystem.HasValue, New ObjectParameter("MeasurementSystem", measurementSystem), New ObjectParameter("MeasurementSystem", GetType(Integer)))

        ' DefaultMaterial is passed as text, not as a key. No lookup is made, so a material that
        ' exists nowhere is still sent.
        Dim defaultMaterialParameter = If(defaultMaterial IsNot Nothing, New ObjectParameter("DefaultMaterial", defaultMaterial), New ObjectParameter("DefaultMaterial", GetType(String)))

        ' The In, Out and Static queue strings are independent. Nothing checks that they differ,
        ' so the same name given for all three is sent three times.
        Dim defaultInQueueParameter = If(defaultInQueue IsNot Nothing, New ObjectParameter("DefaultInQueue", defaultInQueue), New ObjectParameter("DefaultInQueue", GetType(String)))

        Dim defaultOutQueueParameter = If(defaultOutQueue IsNot Nothing, New ObjectParameter("DefaultOutQueue", defaultOutQueue), New ObjectParameter("DefaultOutQueue", GetType(String)))

        Dim defaultStaticQueueParameter = If(defaultStaticQueue IsNot Nothing, New ObjectParameter("DefaultStaticQueue", defaultStaticQueue), New ObjectParameter("DefaultStaticQueue", GetType(String)))

        ' DefaultQty has no lower bound here. A quantity of 0 or a negative number is sent
        ' unchanged unless the procedure rejects it, while Nothing sends NULL.
        Dim defaultQtyParameter = If(defaultQty.HasValue, New ObjectParameter("DefaultQty", defaultQty), New ObjectParameter("DefaultQty", GetType(Integer)))

        ' NameSpace1 to NameSpace5 are five separate Integer parameters, not a list. Each has its
        ' own HasValue test, so NameSpace3 can be NULL while the other four carry values.
        Dim nameSpace1Parameter = If(nameSpace1.HasValue, New ObjectParameter("NameSpace1", nameSpace1), New ObjectParameter("NameSpace1", GetType(Integer)))

        Dim nameSpace2Parameter = If(nameSpace2.HasValue, New ObjectParameter("NameSpace2", nameSpace2), New ObjectParameter("NameSpace2", GetType(Integer)))

        Dim nameSpace3Parameter = If(nameSpace3.HasValue, New ObjectParameter("NameSpace3", nameSpace3), New ObjectParameter("NameSpace3", GetType(Integer)))

        Dim nameSpace4Parameter = If(nameSpace4.HasValue, New ObjectParameter("NameSpace4", nameSpace4), New ObjectParameter("NameSpace4", GetType(Integer)))

        ' There is no loop over these values. A sixth one would need a new method parameter, a new
        ' ObjectParameter line, a new entry in the ExecuteFunction call and a matching procedure
        ' parameter.
        Dim nameSpace5Parameter = If(nameSpace5.HasValue, New ObjectParameter("NameSpace5", nameSpace5), New ObjectParameter("NameSpace5", GetType(Integer)))

        Dim axesIdentifierParameter = If(axesIdentifier.HasValue, New ObjectParameter("AxesIdentifier", axesIdentifier), New ObjectParameter("AxesIdentifier", GetType(Boolean)))

        ' UseDelimiter, DelimiterStandard and DelimiterOther are sent side by side with no
        ' cross-check. For example, UseDelimiter = False with DelimiterOther = ";" still sends
        ' ";".
        Dim useDelimiterParameter = If(useDelimiter.HasValue, New ObjectParameter("UseDelimiter", useDelimiter), New ObjectParameter("UseDelimiter", GetType(Boolean)))

        ' DelimiterStandard is an Integer sent unchecked, so 2 is sent as 2 whatever the procedure
        ' makes of it.
        Dim delimiterStandardParameter = If(delimiterStandard.HasValue, New ObjectParameter("DelimiterStandard", delimiterStandard), New ObjectParameter("DelimiterStandard", GetType(Integer)))

        ' DelimiterOther has no length limit here. An empty string is sent as empty, not as NULL.
        Dim delimiterOtherParameter = If(delimiterOther IsNot Nothing, New ObjectParameter("DelimiterOther", delimiterOther), New ObjectParameter("DelimiterOther", GetType(String)))

        ' The ten MatAttrib lines differ only in the argument and the digit in the name string.
        ' Nothing checks that the two match, so sending matAttrib4 under "MatAttrib5" would
        ' silently store that value in the wrong slot.
        Dim matAttrib1Parameter = If(matAttrib1 IsNot Nothing, New ObjectParameter("MatAttrib1", matAttrib1), New ObjectParameter("MatAttrib1", GetType(String)))

        Dim matAttrib2Parameter = If(matAttrib2 IsNot Nothing, New ObjectParameter("MatAttrib2", matAttrib2), New ObjectParameter("MatAttrib2", GetType(String)))

        Dim matAttrib3Parameter = If(matAttrib3 IsNot Nothing, New ObjectParameter("MatAttrib3", matAttrib3), New ObjectParameter("MatAttrib3", GetType(String)))

        Dim matAttrib4Parameter = If(matAttrib4 IsNot Nothing, New ObjectParameter("MatAttrib4", matAttrib4), New ObjectParameter("MatAttrib4", GetType(String)))

        Dim matAttrib5Parameter = If(matAttrib5 IsNot Nothing, New ObjectParameter("MatAttrib5", matAttrib5), New ObjectParameter("MatAttrib5", GetType(String)))

        Dim matAttrib6Parameter = If(matAttrib6 IsNot Nothing, New ObjectParameter("MatAttrib6", matAttrib6), New ObjectParameter("MatAttrib6", GetType(String)))

        Dim matAttrib7Parameter = If(matAttrib7 IsNot Nothing, New ObjectParameter("MatAttrib7", matAttrib7), New ObjectParameter("MatAttrib7", GetType(String)))

        Dim matAttrib8Parameter = If(matAttrib8 IsNot Nothing, New ObjectParameter("MatAttrib8", matAttrib8), New ObjectParameter("MatAttrib8", GetType(String)))

        Dim matAttrib9Parameter = If(matAttrib9 IsNot Nothing, New ObjectParameter("MatAttrib9", matAttrib9), New ObjectParameter("MatAttrib9", GetType(String)))

        ' Each of the ten parameters built here must also appear in the ExecuteFunction argument
        ' list. A parameter that is built but left out of that call is never sent.
        Dim matAttrib10Parameter = If(matAttrib10 IsNot Nothing, New ObjectParameter("MatAttrib10", matAttrib10), New ObjectParameter("MatAttrib10", GetType(String)))

        ' True is sent as True. This method never inverts a Boolean or combines it with any other
        ' flag.
        Dim turnOffThoughtBubbleHelpParameter = If(turnOffThoughtBubbleHelp.HasValue, New ObjectParameter("TurnOffThoughtBubbleHelp", turnOffThoughtBubbleHelp), New ObjectParameter("TurnOffThoughtBubbleHelp", GetType(Boolean)))

        ' ShapeDoneFolder and ShapeDone are independent. ShapeDone = True with ShapeDoneFolder =
        ' Nothing sends True and NULL, and no check here ties the folder to the flag.
        Dim shapeDoneFolderParameter = If(shapeDoneFolder IsNot Nothing, New ObjectParameter("ShapeDoneFolder", shapeDoneFolder), New ObjectParameter("ShapeDoneFolder", GetType(String)))

        Dim shapeDoneParameter = If(shapeDone.HasValue, New ObjectParameter("ShapeDone", shapeDone), New ObjectParameter("ShapeDone", GetType(Boolean)))

        Dim autoNestPartsPathParameter = If(autoNestPartsPath IsNot Nothing, New ObjectParameter("AutoNestPartsPath", autoNestPartsPath), New ObjectParameter("AutoNestPartsPath", GetType(String)))

        ' OutsideLayerPrefix is typed Boolean, unlike the String OutsideNestLayers, so it can only
        ' carry True, False or NULL.
        Dim outsideLayerPrefixParameter = If(outsideLayerPrefix.HasValue, New ObjectParameter("OutsideLayerPrefix", outsideLayerPrefix), New ObjectParameter("OutsideLayerPrefix", GetType(Boolean)))

        ' Each Enable flag is its own parameter. Setting one to True has no effect on how the
        ' others are built or sent.
        Dim enableTiaraSSParameter = If(enableTiaraSS.HasValue, New ObjectParameter("EnableTiaraSS", enableTiaraSS), New ObjectParameter("EnableTiaraSS", GetType(Boolean)))

        Dim enableMaterialHandlingParameter = If(enableMaterialHandling.HasValue, New ObjectParameter("EnableMaterialHandling", enableMaterialHandling), New ObjectParameter("EnableMaterialHandling", GetType(Boolean)))

        Dim enableGCodeScanningParameter = If(enableGCodeScanning.HasValue, New ObjectParameter("EnableGCodeScanning", enableGCodeScanning), New ObjectParameter("EnableGCodeScanning", GetType(Boolean)))

        ' DefaultPrinter is sent as a name only. No printer is looked up or contacted here, so one
        ' that is not installed is still accepted.
        Dim defaultPrinterParameter = If(defaultPrinter IsNot Nothing, New ObjectParameter("DefaultPrinter", defaultPrinter), New ObjectParameter("DefaultPrinter", GetType(String)))

        Dim autoPrintLimitCheckRptParameter = If(autoPrintLimitCheckRpt.HasValue, New ObjectParameter("AutoPrintLimitCheckRpt", autoPrintLimitCheckRpt), New ObjectParameter("AutoPrintLimitCheckRpt", GetType(Boolean)))

        Dim includeDynVarsParameter = If(includeDynVars.HasValue, New ObjectParameter("IncludeDynVars", includeDynVars), New ObjectParameter("IncludeDynVars", GetType(Boolean)))

        Dim enablePartPreviewParameter = If(enablePartPreview.HasValue, New ObjectParameter("EnablePartPreview", enablePartPreview), New ObjectParameter("EnablePartPreview", GetType(Boolean)))

        ' MatDescCode is a Long. An Integer argument such as 5 widens to Long implicitly in Visual
        ' Basic, so callers need no explicit conversion.
        Dim matDescCodeParameter = If(matDescCode.HasValue, New ObjectParameter("MatDescCode", matDescCode), New ObjectParameter("MatDescCode", GetType(Long)))

        ' Window sizes are not range-checked. windowWidth = 1024 sends 1024, and 0 or a negative
        ' number is sent unchanged.
        Dim windowWidthParameter = If(windowWidth.HasValue, New ObjectParameter("WindowWidth", windowWidth), New ObjectParameter("WindowWidth", GetType(Long)))

        Dim windowHeightParameter = If(windowHeight.HasValue, New ObjectParameter("WindowHeight", windowHeight), New ObjectParameter("WindowHeight", GetType(Long)))

        ' The name string, not the variable name, binds this value to the function import's
        ' parameter. This name and dgPartsHeight begin in lower case, unlike their neighbours.
        ' Changing the spelling breaks the binding, so the string must match the model exactly as
        ' it stands.
        Dim lvJobsHeightParameter = If(lvJobsHeight.HasValue, New ObjectParameter("lvJobsHeight", lvJobsHeight), New ObjectParameter("lvJobsHeight", GetType(Long)))

        Dim dgPartsHeightParameter = If(dgPartsHeight.HasValue, New ObjectParameter("dgPartsHeight", dgPartsHeight), New ObjectParameter("dgPartsHeight", GetType(Long)))

        ' SplitContainerDistance is not compared with WindowWidth or WindowHeight, so a distance
        ' larger than the width is still sent.
        Dim splitContainerDistanceParameter = If(splitContainerDistance.HasValue, New ObjectParameter("SplitContainerDistance", splitContainerDistance), New ObjectParameter("SplitContainerDistance", GetType(Long)))

        ' PAGMaterials is a Long sent as given and is not interpreted by this method.
        Dim pAGMaterialsParameter = If(pAGMaterials.HasValue, New ObjectParameter("PAGMaterials", pAGMaterials), New ObjectParameter("PAGMaterials", GetType(Long)))

        ' Only the ContinuousJobId flag is sent. No job identifier is created or read by this
        ' method.
        Dim continuousJobIdParameter = If(continuousJobId.HasValue, New ObjectParameter("ContinuousJobId", continuousJobId), New ObjectParameter("ContinuousJobId", GetType(Boolean)))

        ' The four Subfolder flags are sent independently, so True for SubfolderLabels together
        ' with NULL for SubfolderReports is a valid mix at this layer.
        Dim subfolderCodeSingleDWGsParameter = If(subfolderCodeSingleDWGs.HasValue, New ObjectParameter("SubfolderCodeSingleDWGs", subfolderCodeSingleDWGs), New ObjectParameter("SubfolderCodeSingleDWGs", GetType(Boolean)))

        Dim subfolderLabelsParameter = If(subfolderLabels.HasValue, New ObjectParameter("SubfolderLabels", subfolderLabels), New ObjectParameter("SubfolderLabels", GetType(Boolean)))

        Dim subfolderNestedDWGSParameter = If(subfolderNestedDWGS.HasValue, New ObjectParameter("SubfolderNestedDWGS", subfolderNestedDWGS), New ObjectParameter("SubfolderNestedDWGS", GetType(Boolean)))

        Dim subfolderReportsParameter = If(subfolderReports.HasValue, New ObjectParameter("SubfolderReports", subfolderReports), New ObjectParameter("SubfolderReports", GetType(Boolean)))

        ' DefaultImpWizard is sent as text. It is not looked up against anything before the call.
        Dim defaultImpWizardParameter = If(defaultImpWizard IsNot Nothing, New ObjectParameter("DefaultImpWizard", defaultImpWizard), New ObjectParameter("DefaultImpWizard", GetType(String)))

        Dim showPartPropertiesParameter = If(showPartProperties.HasValue, New ObjectParameter("ShowPartProperties", showPartProperties), New ObjectParameter("ShowPartProperties", GetType(Boolean)))

        ' RecordLocked is only a value handed to the procedure. This method takes no lock and
        ' checks no existing lock before the call.
        Dim recordLockedParameter = If(recordLocked.HasValue, New ObjectParameter("RecordLocked", recordLocked), New ObjectParameter("RecordLocked", GetType(Boolean)))

        Dim showLimitCheckDialogParameter = If(showLimitCheckDialog.HasValue, New ObjectParameter("ShowLimitCheckDialog", showLimitCheckDialog), New ObjectParameter("ShowLimitCheckDialog", GetType(Boolean)))

        ' Adding a parameter means editing the signature, a line like this one and the
        ' ExecuteFunction argument list together, plus the matching procedure parameter and
        ' function import. Here codeSingleOutput = 0 has a value and sends 0.
        Dim codeSingleOutputParameter = If(codeSingleOutput.HasValue, New ObjectParameter("CodeSingleOutput", codeSingleOutput), New ObjectParameter("CodeSingleOutput", GetType(Integer)))

        ' ExecuteFunction runs the procedure at once, on this context's connection and outside
        ' SaveChanges. Tracked entity changes on this context are neither saved nor discarded by
        ' this call. The Integer returned is the rows-affected count the provider reports for the
        ' command. It is not the procedure's RETURN value and not a new key.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertSystemDefaults", knwDwgDirParameter, dOITFileDirParameter, gCodeFileDirParameter, defaultSCNDirParameter, defaultDWGDirParameter, defaultDXFDirParameter, defaultMultipostDirParameter, outsideNestLayersParameter, dOITLayersParameter, startPointShiftLayersParameter, m2CPathParameter, m2CVersionParameter, m2CFullVersionParameter, dataBasePathParameter, labelFileParameter, smallAreaParameter, isOldFormatParameter, scrapManagementParameter, wmfFileParameter, renameLayersParameter, measurementSystemParameter, defaultMaterialParameter, defaultInQueueParameter, defaultOutQueueParameter, defaultStaticQueueParameter, defaultQtyParameter, nameSpace1Parameter, nameSpace2Parameter, nameSpace3Parameter, nameSpace4Parameter, nameSpace5Parameter, axesIdentifierParameter, useDelimiterParameter, delimiterStandardParameter, delimiterOtherParameter, matAttrib1Parameter, matAttrib2Parameter, matAttrib3Parameter, matAttrib4Parameter, matAttrib5Parameter, matAttrib6Parameter, matAttrib7Parameter, matAttrib8Parameter, matAttrib9Parameter, matAttrib10Parameter, turnOffThoughtBubbleHelpParameter, shapeDoneFolderParameter, shapeDoneParameter, autoNestPartsPathParameter, outsideLayerPrefixParameter, enableTiaraSSParameter, enableMaterialHandlingParameter, enableGCodeScanningParameter, defaultPrinterParameter, autoPrintLimitCheckRptParameter, includeDynVarsParameter, enablePartPreviewParameter, matDescCodeParameter, windowWidthParameter, windowHeightParameter, lvJobsHeightParameter, dgPartsHeightParameter, splitContainerDistanceParameter, pAGMaterialsParameter, continuousJobIdParameter, subfolderCodeSingleDWGsParameter, subfolderLabelsParameter, subfolderNestedDWGSParameter, subfolderReportsParameter, defaultImpWizardParameter, showPartPropertiesParameter, recordLockedParameter, showLimitCheckDialogParameter, codeSingleOutputParameter)
    End Function

    ''' <summary>
    ''' Writes one changed-variable entry for a job. Entry_Date_Time is passed as given and no clock
    ''' is read here, so a Nothing date reaches the procedure as NULL. Status is sent as a Decimal
    ''' and Color as a String, and neither is checked or converted here.
    ''' </summary>
    Public Overridable Function spInsertSysVarChangedEntries(jobGUID As String, description As String, entry_Date_Time As Nullable(Of DateTime), status As Nullable(Of Decimal), color As String) As Integer
        ' JobGUID is not parsed, so "abc" is sent as is. A Guid value must be turned into text by
        ' the caller first.
        Dim jobGUIDParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim descriptionParameter = If(description IsNot Nothing, New ObjectParameter("Description", description), New ObjectParameter("Description", GetType(String)))

        Dim entry_Date_TimeParameter = If(entry_Date_Time.HasValue, New ObjectParameter("Entry_Date_Time", entry_Date_Time), New ObjectParameter("Entry_Date_Time", GetType(DateTime)))

        ' status = 2.5D is sent as 2.5. status = 0D has a value and sends 0, not NULL.
        Dim statusParameter = If(status.HasValue, New ObjectParameter("Status", status), New ObjectParameter("Status", GetType(Decimal)))

        ' Color is free text. A value such as "Red" is sent unchanged, and this method never
        ' checks it against any list.
        Dim colorParameter = If(color IsNot Nothing, New ObjectParameter("Color", color), New ObjectParameter("Color", GetType(String)))

        ' The string "spInsertSysVarChangedEntries" must match the function import name exactly.
        ' DbContext has no ExecuteFunction of its own, so the call goes through the ObjectContext
        ' reached by the IObjectContextAdapter cast.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertSysVarChangedEntries", jobGUIDParameter, descriptionParameter, entry_Date_TimeParameter, statusParameter, colorParameter)
    End Function

    ''' <summary>
    ''' Stores one variable for a part. TaggedVarGUID and PartGUID are plain strings and are not
    ''' parsed as GUIDs here. Any text, including an empty string, reaches the procedure unchanged.
    ''' </summary>
    Public Overridable Function spInsertTagVars(taggedVarGUID As String, partGUID As String, varName As String, varValue As String, varFormula As String) As Integer
        ' TaggedVarGUID is supplied by the caller, not generated here. Two calls with the same
        ' value send the same key twice, and the procedure and the table decide what becomes of
        ' the duplicate.
        Dim taggedVarGUIDParameter = If(taggedVarGUID IsNot Nothing, New ObjectParameter("TaggedVarGUID", taggedVarGUID), New ObjectParameter("TaggedVarGUID", GetType(String)))

        ' PartGUID is not checked against any part, so a value that names no part is still sent.
        Dim partGUIDParameter = If(partGUID IsNot Nothing, New ObjectParameter("PartGUID", partGUID), New ObjectParameter("PartGUID", GetType(String)))

        ' VarName keeps its case and spacing, so "Width" and "width" reach the procedure as
        ' different names.
        Dim varNameParameter = If(varName IsNot Nothing, New ObjectParameter("VarName", varName), New ObjectParameter("VarName", GetType(String)))

        ' VarValue is text, so a number such as 3.5 must be formatted by the caller. VarFormula
        ' beside it is not evaluated here.
        Dim varValueParameter = If(varValue IsNot Nothing, New ObjectParameter("VarValue", varValue), New ObjectParameter("VarValue", GetType(String)))

        Dim varFormulaParameter = If(varFormula IsNot Nothing, New ObjectParameter("VarFormula", varFormula), New ObjectParameter("VarFormula", GetType(String)))

        ' An error from the procedure or the connection reaches the caller as an exception.
        ' Nothing in this method catches it, and no partial result is returned.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertTagVars", taggedVarGUIDParameter, partGUIDParameter, varNameParameter, varValueParameter, varFormulaParameter)
    End Function

    ''' <summary>
    ''' Here the parameter names are the lower-case strings "description" and "path", unlike the
    ''' other procedures in this class. They must keep that exact spelling to bind to the function
    ''' import.
    ''' </summary>
    Public Overridable Function spInsertUserButtons(description As String, path As String) As Integer
        ' The lower-case "description" binds only within this function import. It is unrelated to
        ' the "Description" parameter of spInsertSysVarChangedEntries.
        Dim descriptionParameter = If(description IsNot Nothing, New ObjectParameter("description", description), New ObjectParameter("description", GetType(String)))

        ' path is sent unchanged. Nothing checks that it exists or can be opened or run.
        Dim pathParameter = If(path IsNot Nothing, New ObjectParameter("path", path), New ObjectParameter("path", GetType(String)))

        ' The Integer is passed straight back. A caller that ignores it has no other sign of how
        ' many rows changed, though a failure still arrives as an exception.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertUserButtons", descriptionParameter, pathParameter)
    End Function

    ''' <summary>
    ''' MaterialFormat is a Nullable Boolean and FormatType a Nullable Long. Nothing in either sends
    ''' NULL, not False or zero. FormatSpec is passed through as one string, with no parsing at this
    ''' layer.
    ''' </summary>
    Public Overridable Function spInsertWizFormat(formatName As String, formatSpec As String, materialFormat As Nullable(Of Boolean), formatType As Nullable(Of Long)) As Integer
        ' FormatName is not checked for uniqueness, so two calls with the same name both reach the
        ' procedure.
        Dim formatNameParameter = If(formatName IsNot Nothing, New ObjectParameter("FormatName", formatName), New ObjectParameter("FormatName", GetType(String)))

        Dim formatSpecParameter = If(formatSpec IsNot Nothing, New ObjectParameter("FormatSpec", formatSpec), New ObjectParameter("FormatSpec", GetType(String)))

        ' materialFormat = False sends False. A caller meaning "not a material format" must pass
        ' False, because leaving the argument as Nothing sends NULL instead.
        Dim materialFormatParameter = If(materialFormat.HasValue, New ObjectParameter("MaterialFormat", materialFormat), New ObjectParameter("MaterialFormat", GetType(Boolean)))

        ' FormatType has no range check. formatType = 0 sends 0, and a negative value is sent
        ' unchanged.
        Dim formatTypeParameter = If(formatType.HasValue, New ObjectParameter("FormatType", formatType), New ObjectParameter("FormatType", GetType(Long)))

        ' Only the four parameters listed in this call are sent, so any parameter built above but
        ' dropped from this list would never reach the procedure.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertWizFormat", formatNameParameter, formatSpecParameter, materialFormatParameter, formatTypeParameter)
    End Function

End Class
