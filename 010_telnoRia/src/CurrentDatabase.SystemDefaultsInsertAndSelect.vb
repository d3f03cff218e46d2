' Exposes the system-defaults stored procedures as methods on an Entity Framework DbContext: one
' insert procedure and two read procedures. Each method reaches the underlying ObjectContext
' through IObjectContextAdapter and calls ExecuteFunction with a function-import name. The quoted
' procedure and parameter names must therefore stay in step with the function imports defined in
' the entity model. The insert method wraps each argument in a named ObjectParameter, sending a
' typed NULL for any value that is absent, and returns the count of affected rows. The select
' methods return ObjectResult sequences, which read rows from the database as they are enumerated.
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Takes one argument per column value and passes all of them to the insert procedure in a
    ''' single call. A string argument of Nothing, or a Nullable argument with no value, means NULL
    ''' for that column. Nothing is validated here, so empty strings and zero or negative sizes
    ''' reach the procedure as given. To add or remove a column, change the signature, add or remove
    ''' a matching parameter line, and update the ExecuteFunction argument list, keeping all three
    ''' in step with the model's function import.
    ''' </summary>
    Public Overridable Function sp_SystemDefaults_Insert(acadLoc As String, zalrelioLoc As String, knwDwgDir As String, dOITFileDir As String, gCodeFileDir As String, defaultSCNDir As String, defaultDWGDir As String, defaultDXFDir As String, defaultMultiPostDir As String, outsideNestLayers As String, dOITLayers As String, startPointShiftLayers As String, m2CPath As String, m2CVersion As String, m2CFullVersion As String, dataBasePath As String, labelFile As String, smallArea As String, gCodeExt As String, isOldFormat As Nullable(Of Boolean), scrapManagement As Nullable(Of Boolean), wmfFile As Nullable(Of Boolean), renameLayers As Nullable(Of Boolean), measurementSystem As Nullable(Of Integer), defaultMaterial As String, defaultInQueue As String, defaultOutQueue As String, defaultStaticQueue As String, defaultQty As Nullable(Of Integer), nameSpace1 As Nullable(Of Integer), nameSpace2 As Nullable(Of Integer), nameSpace3 As Nullable(Of Integer), nameSpace4 As Nullable(Of Integer), nameSpace5 As Nullable(Of Integer), axesIdentifier As Nullable(Of Boolean), useDelimiter As Nullable(Of Boolean), delimiterStandard As Nullable(Of Integer), delimiterOther As String, matAttrib1 As String, matAttrib2 As String, matAttrib3 As String, matAttrib4 As String, matAttrib5 As String, matAttrib6 As String, matAttrib7 As String, matAttrib8 As String, matAttrib9 As String, matAttrib10 As String, turnOffThoughtBubbleHelp As Nullable(Of Boolean), shapeDoneFolder As String, shapeDone As Nullable(Of Boolean), autoNestPartsPath As String, outsideLayerPrefix As Nullable(Of Boolean), enableTiaraSS As Nullable(Of Boolean), enableMaterialHandling As Nullable(Of Boolean), enableGCodeScanning As Nullable(Of Boolean), defaultPrinter As String, autoPrintLimitCheckRpt As Nullable(Of Boolean), includeDynVars As Nullable(Of Boolean), enablePartPreview As Nullable(Of Boolean), matDescCode As Nullable(Of Long), windowWidth As Nullable(Of Long), windowHeight As Nullable(Of Long), lvJobsHeight As Nullable(Of Long), dgPartsHeight As Nullable(Of Long), splitContainerDistance As Nullable(Of Long), pAGMaterials As Nullable(Of Long), continuousJobId As Nullable(Of Boolean), subfolderCodeSingleDWGs As Nullable(Of Boolean), subfolderLabels As Nullable(Of Boolean), subfolderNestedDWGS As Nullable(Of Boolean), subfolderReports As Nullable(Of Boolean), defaultImpWizard As String, showPartProperties As Nullable(Of Boolean), touchNPrintLabel As String, defMatNewMaterials As String, recordLocked As Nullable(Of Boolean)) As Integer
        ' Each string argument below follows this pattern. A non-null value is wrapped in a
        ' parameter that carries it. Nothing yields a parameter with only a name and a CLR type,
        ' which EF sends as a NULL of that type; the type must be given because there is no value
        ' to infer it from. For example, acadLoc = "abc" sends that text, while acadLoc = Nothing
        ' sends NULL for AcadLoc. An empty string is not Nothing, so it is sent as an empty
        ' string, not as NULL.
        Dim acadLocParameter = If(acadLoc IsNot Nothing, New ObjectParameter("AcadLoc", acadLoc), New ObjectParameter("AcadLoc", GetType(String)))

        ' EF binds each parameter by its quoted name, not by the Visual Basic variable name.
        ' Renaming only the argument or the local variable leaves the call unchanged, but changing
        ' the quoted string breaks the match with the function import.
        Dim zalrelioLocParameter = If(zalrelioLoc IsNot Nothing, New ObjectParameter("ZalrelioLoc", zalrelioLoc), New ObjectParameter("ZalrelioLoc", GetType(String)))

        Dim knwDwgDirParameter = If(knwDwgDir IsNot Nothing, New ObjectParameter("KnwDwgDir", knwDwgDir), New ObjectParameter("KnwDwgDir", GetType(String)))

        Dim dOITFileDirParameter = If(dOITFileDir IsNot Nothing, New ObjectParameter("DOITFileDir", dOITFileDir), New ObjectParameter("DOITFileDir", GetType(String)))

        Dim gCodeFileDirParameter = If(gCodeFileDir IsNot Nothing, New ObjectParameter("GCodeFileDir", gCodeFileDir), New ObjectParameter("GCodeFileDir", GetType(String)))

        Dim defaultSCNDirParameter = If(defaultSCNDir IsNot Nothing, New ObjectParameter("DefaultSCNDir", defaultSCNDir), New ObjectParameter("DefaultSCNDir", GetType(String)))

        Dim defaultDWGDirParameter = If(defaultDWGDir IsNot Nothing, New ObjectParameter("DefaultDWGDir", defaultDWGDir), New ObjectParameter("DefaultDWGDir", GetType(String)))

        Dim defaultDXFDirParameter = If(defaultDXFDir IsNot Nothing, New ObjectParameter("DefaultDXFDir", defaultDXFDir), New ObjectParameter("DefaultDXFDir", GetType(String)))

        Dim defaultMultiPostDirParameter = If(defaultMultiPostDir IsNot Nothing, New ObjectParameter("DefaultMultiPostDir", defaultMultiPostDir), New ObjectParameter("DefaultMultiPostDir", GetType(String)))

        Dim outsideNestLayersParameter = If(outsideNestLayers IsNot Nothing, New ObjectParameter("OutsideNestLayers", outsideNestLayers), New ObjectParameter("OutsideNestLayers", GetType(String)))

        Dim dOITLayersParameter = If(dOITLayers IsNot Nothing, New ObjectParameter("DOITLayers", dOITLayers), New ObjectParameter("DOITLayers", GetType(String)))

        Dim startPointShiftLayersParameter = If(startPointShiftLayers IsNot Nothing, New ObjectParameter("StartPointShiftLayers", startPointShiftLayers), New ObjectParameter("StartPointShiftLayers", GetType(String)))

        Dim m2CPathParameter = If(m2CPath IsNot Nothing, New ObjectParameter("M2CPath", m2CPath), New ObjectParameter("M2CPath", GetType(String)))

        Dim m2CVersionParameter = If(m2CVersion IsNot Nothing, New ObjectParameter("M2CVersion", m2CVersion), New ObjectParameter("M2CVersion", GetType(String)))

        Dim m2CFullVersionParameter = If(m2CFullVersion IsNot Nothing, New ObjectParameter("M2CFullVersion", m2CFullVersion), New ObjectParameter("M2CFullVersion", GetType(String)))

        Dim dataBasePathParameter = If(dataBasePath IsNot Nothing, New ObjectParameter("DataBasePath", dataBasePath), New ObjectParameter("DataBasePath", GetType(String)))

        Dim labelFileParameter = If(labelFile IsNot Nothing, New ObjectParameter("LabelFile", labelFile), New ObjectParameter("LabelFile", GetType(String)))

        Dim smallAreaParameter = If(smallArea IsNot Nothing, New ObjectParameter("SmallArea", smallArea), New ObjectParameter("SmallArea", GetType(String)))

        Dim gCodeExtParameter = If(gCodeExt IsNot Nothing, New ObjectParameter("GCodeExt", gCodeExt), New ObjectParameter("GCodeExt", GetType(String)))

        ' Nullable arguments follow this pattern. HasValue, not a test for Nothing, chooses
        ' between a value and a typed NULL. With isOldFormat = False, the parameter carries False,
        ' which is a real value and is not treated as absent. Only a Nullable with no value
        ' produces the Boolean-typed NULL.
        Dim isOldFormatParameter = If(isOldFormat.HasValue, New ObjectParameter("IsOldFormat", isOldFormat), New ObjectParameter("IsOldFormat", GetType(Boolean)))

        Dim scrapManagementParameter = If(scrapManagement.HasValue, New ObjectParameter("ScrapManagement", scrapManagement), New ObjectParameter("ScrapManagement", GetType(Boolean)))

        Dim wmfFileParameter = If(wmfFile.HasValue, New ObjectParameter("WmfFile", wmfFile), New ObjectParameter("WmfFile", GetType(Boolean)))

        Dim renameLayersParameter = If(renameLayers.HasValue, New ObjectParameter("RenameLayers", renameLayers), New ObjectParameter("RenameLayers", GetType(Boolean)))

        ' Integer options are passed through unchecked, so any Int32 reaches the procedure. Any
        ' limit on the values, or what each number means, is not decided in this method.
        Dim measurementSystemParameter = If(measurementSystem.HasValue, New ObjectParameter("MeasurementSystem", measurementSystem), New ObjectParameter("MeasurementSystem", GetType(Integer)))

        Dim defaultMaterialParameter = If(defaultMaterial IsNot Nothing, New ObjectParameter("DefaultMaterial", defaultMaterial), New ObjectParameter("DefaultMaterial", GetType(String)))

        Dim defaultInQueueParameter = If(defaultInQueue IsNot Nothing, New ObjectParameter("DefaultInQueue", defaultInQueue), New ObjectParameter("DefaultInQueue", GetType(String)))

        Dim defaultOutQueueParameter = If(defaultOutQueue IsNot Nothing, New ObjectParameter("DefaultOutQueue", defaultOutQueue), New ObjectParameter("DefaultOutQueue", GetType(String)))

        Dim defaultStaticQueueParameter = If(defaultStaticQueue IsNot Nothing, New ObjectParameter("DefaultStaticQueue", defaultStaticQueue), New ObjectParameter("DefaultStaticQueue", GetType(String)))

        ' defaultQty is not range-checked, so zero or a negative quantity is sent as is. Only an
        ' unset value becomes NULL.
        Dim defaultQtyParameter = If(defaultQty.HasValue, New ObjectParameter("DefaultQty", defaultQty), New ObjectParameter("DefaultQty", GetType(Integer)))

        ' The five NameSpace values each follow the same pattern on their own, so any mix of set
        ' and unset values is accepted. For example, setting only nameSpace2 sends one number and
        ' four Integer-typed NULLs.
        Dim nameSpace1Parameter = If(nameSpace1.HasValue, New ObjectParameter("NameSpace1", nameSpace1), New ObjectParameter("NameSpace1", GetType(Integer)))

        Dim nameSpace2Parameter = If(nameSpace2.HasValue, New ObjectParameter("NameSpace2", nameSpace2), New ObjectParameter("NameSpace2", GetType(Integer)))

        Dim nameSpace3Parameter = If(nameSpace3.HasValue, New ObjectParameter("NameSpace3", nameSpace3), New ObjectParameter("NameSpace3", GetType(Integer)))

        Dim nameSpace4Parameter = If(nameSpace4.HasValue, New ObjectParameter("NameSpace4", nameSpace4), New ObjectParameter("NameSpace4", GetType(Integer)))

        Dim nameSpace5Parameter = If(nameSpace5.HasValue, New ObjectParameter("NameSpace5", nameSpace5), New ObjectParameter("NameSpace5", GetType(Integer)))

        Dim axesIdentifierParameter = If(axesIdentifier.HasValue, New ObjectParameter("AxesIdentifier", axesIdentifier), New ObjectParameter("AxesIdentifier", GetType(Boolean)))

        Dim useDelimiterParameter = If(useDelimiter.HasValue, New ObjectParameter("UseDelimiter", useDelimiter), New ObjectParameter("UseDelimiter", GetType(Boolean)))

        ' delimiterStandard, useDelimiter and delimiterOther are sent independently. No
        ' cross-check between them happens here, so any combination, including useDelimiter =
        ' False with a delimiter given, reaches the procedure.
        Dim delimiterStandardParameter = If(delimiterStandard.HasValue, New ObjectParameter("DelimiterStandard", delimiterStandard), New ObjectParameter("DelimiterStandard", GetType(Integer)))

        Dim delimiterOtherParameter = If(delimiterOther IsNot Nothing, New ObjectParameter("DelimiterOther", delimiterOther), New ObjectParameter("DelimiterOther", GetType(String)))

        ' The ten MatAttrib parameters are ten separate columns with identical handling. Each one
        ' becomes NULL or text on its own, so the caller can leave any of them unset without
        ' shifting the others.
        Dim matAttrib1Parameter = If(matAttrib1 IsNot Nothing, New ObjectParameter("MatAttrib1", matAttrib1), New ObjectParameter("MatAttrib1", GetType(String)))

        Dim matAttrib2Parameter = If(matAttrib2 IsNot Nothing, New ObjectParameter("MatAttrib2", matAttrib2), New ObjectParameter("MatAttrib2", GetType(String)))

        Dim matAttrib3Parameter = If(matAttrib3 IsNot Nothing, New ObjectParameter("MatAttrib3", matAttrib3), New ObjectParameter("MatAttrib3", GetType(String)))

        Dim matAttrib4Parameter = If(matAttrib4 IsNot Nothing, New ObjectParameter("MatAttrib4", matAttrib4), New ObjectParameter("MatAttrib4", GetType(String)))

        Dim matAttrib5Parameter = If(matAttrib5 IsNot Nothing, New ObjectParameter("MatAttrib5", matAttrib5), New ObjectParameter("MatAttrib5", GetType(String)))

        Dim matAttrib6Parameter = If(matAttrib6 IsNot Nothing, New ObjectParameter("MatAttrib6", matAttrib6), New ObjectParameter("MatAttrib6", GetType(String)))

        Dim matAttrib7Parameter = If(matAttrib7 IsNot Nothing, New ObjectParameter("MatAttrib7", matAttrib7), New ObjectParameter("MatAttrib7", GetType(String)))

        Dim matAttrib8Parameter = If(matAttrib8 IsNot Nothing, New ObjectParameter("MatAttrib8", matAttrib8), New ObjectParameter("MatAttrib8", GetType(String)))

        Dim matAttrib9Parameter = If(matAttrib9 IsNot Nothing, New ObjectParameter("MatAttrib9", matAttrib9), New ObjectParameter("MatAttrib9", GetType(String)))

        Dim matAttrib10Parameter = If(matAttrib10 IsNot Nothing, New ObjectParameter("MatAttrib10", matAttrib10), New ObjectParameter("MatAttrib10", GetType(String)))

        ' The Boolean flags from here on are all tri-state: True, False, or NULL when the caller
        ' leaves them unset.
        Dim turnOffThoughtBubbleHelpParameter = If(turnOffThoughtBubbleHelp.HasValue, New ObjectParameter("TurnOffThoughtBubbleHelp", turnOffThoughtBubbleHelp), New ObjectParameter("TurnOffThoughtBubbleHelp", GetType(Boolean)))

        Dim shapeDoneFolderParameter = If(shapeDoneFolder IsNot Nothing, New ObjectParameter("ShapeDoneFolder", shapeDoneFolder), New ObjectParameter("ShapeDoneFolder", GetType(String)))

        Dim shapeDoneParameter = If(shapeDone.HasValue, New ObjectParameter("ShapeDone", shapeDone), New ObjectParameter("ShapeDone", GetType(Boolean)))

        Dim autoNestPartsPathParameter = If(autoNestPartsPath IsNot Nothing, New ObjectParameter("AutoNestPartsPath", autoNestPartsPath), New ObjectParameter("AutoNestPartsPath", GetType(String)))

        Dim outsideLayerPrefixParameter = If(outsideLayerPrefix.HasValue, New ObjectParameter("OutsideLayerPrefix", outsideLayerPrefix), New ObjectParameter("OutsideLayerPrefix", GetType(Boolean)))

        Dim enableTiaraSSParameter = If(enableTiaraSS.HasValue, New ObjectParameter("EnableTiaraSS", enableTiaraSS), New ObjectParameter("EnableTiaraSS", GetType(Boolean)))

        Dim enableMaterialHandlingParameter = If(enableMaterialHandling.HasValue, New ObjectParameter("EnableMaterialHandling", enableMaterialHandling), New ObjectParameter("EnableMaterialHandling", GetType(Boolean)))

        Dim enableGCodeScanningParameter = If(enableGCodeScanning.HasValue, New ObjectParameter("EnableGCodeScanning", enableGCodeScanning), New ObjectParameter("EnableGCodeScanning", GetType(Boolean)))

        Dim defaultPrinterParameter = If(defaultPrinter IsNot Nothing, New ObjectParameter("DefaultPrinter", defaultPrinter), New ObjectParameter("DefaultPrinter", GetType(String)))

        Dim autoPrintLimitCheckRptParameter = If(autoPrintLimitCheckRpt.HasValue, New ObjectParameter("AutoPrintLimitCheckRpt", autoPrintLimitCheckRpt), New ObjectParameter("AutoPrintLimitCheckRpt", GetType(Boolean)))

        Dim includeDynVarsParameter = If(includeDynVars.HasValue, New ObjectParameter("IncludeDynVars", includeDynVars), New ObjectParameter("IncludeDynVars", GetType(Boolean)))

        Dim enablePartPreviewParameter = If(enablePartPreview.HasValue, New ObjectParameter("EnablePartPreview", enablePartPreview), New ObjectParameter("EnablePartPreview", GetType(Boolean)))

        ' From here the numeric arguments are Long, so the NULL branch passes GetType(Long). The
        ' type in the NULL branch needs to agree with the value branch, so that a set value and an
        ' unset value map to the same store type for that parameter.
        Dim matDescCodeParameter = If(matDescCode.HasValue, New ObjectParameter("MatDescCode", matDescCode), New ObjectParameter("MatDescCode", GetType(Long)))

        ' windowWidth and windowHeight are sent as given. A zero or negative size is not rejected
        ' here.
        Dim windowWidthParameter = If(windowWidth.HasValue, New ObjectParameter("WindowWidth", windowWidth), New ObjectParameter("WindowWidth", GetType(Long)))

        Dim windowHeightParameter = If(windowHeight.HasValue, New ObjectParameter("WindowHeight", windowHeight), New ObjectParameter("WindowHeight", GetType(Long)))

        ' Unlike the surrounding names, this quoted name and the next begin in lower case. They
        ' are passed to EF exactly as spelled and must match the parameter names in the function
        ' import, so keep the spelling unchanged.
        Dim lvJobsHeightParameter = If(lvJobsHeight.HasValue, New ObjectParameter("lvJobsHeight", lvJobsHeight), New ObjectParameter("lvJobsHeight", GetType(Long)))

        Dim dgPartsHeightParameter = If(dgPartsHeight.HasValue, New ObjectParameter("dgPartsHeight", dgPartsHeight), New ObjectParameter("dgPartsHeight", GetType(Long)))

        Dim splitContainerDistanceParameter = If(splitContainerDistance.HasValue, New ObjectParameter("SplitContainerDistance", splitContainerDistance), New ObjectParameter("SplitContainerDistance", GetType(Long)))

        Dim pAGMaterialsParameter = If(pAGMaterials.HasValue, New ObjectParameter("PAGMaterials", pAGMaterials), New ObjectParameter("PAGMaterials", GetType(Long)))

        Dim continuousJobIdParameter = If(continuousJobId.HasValue, New ObjectParameter("ContinuousJobId", continuousJobId), New ObjectParameter("ContinuousJobId", GetType(Boolean)))

        Dim subfolderCodeSingleDWGsParameter = If(subfolderCodeSingleDWGs.HasValue, New ObjectParameter("SubfolderCodeSingleDWGs", subfolderCodeSingleDWGs), New ObjectParameter("SubfolderCodeSingleDWGs", GetType(Boolean)))

        Dim subfolderLabelsParameter = If(subfolderLabels.HasValue, New ObjectParameter("SubfolderLabels", subfolderLabels), New ObjectParameter("SubfolderLabels", GetType(Boolean)))

        Dim subfolderNestedDWGSParameter = If(subfolderNestedDWGS.HasValue, New ObjectParameter("SubfolderNestedDWGS", subfolderNestedDWGS), New ObjectParameter("SubfolderNestedDWGS", GetType(Boolean)))

        Dim subfolderReportsParameter = If(subfolderReports.HasValue, New ObjectParameter("SubfolderReports", subfolderReports), New ObjectParameter("SubfolderReports", GetType(Boolean)))

        ' defaultImpWizard, touchNPrintLabel and defMatNewMaterials are strings and use the
        ' Nothing test. The Boolean options between them use HasValue, so check each argument's
        ' declared type before copying a line.
        Dim defaultImpWizardParameter = If(defaultImpWizard IsNot Nothing, New ObjectParameter("DefaultImpWizard", defaultImpWizard), New ObjectParameter("DefaultImpWizard", GetType(String)))

        Dim showPartPropertiesParameter = If(showPartProperties.HasValue, New ObjectParameter("ShowPartProperties", showPartProperties), New ObjectParameter("ShowPartProperties", GetType(Boolean)))

        Dim touchNPrintLabelParameter = If(touchNPrintLabel IsNot Nothing, New ObjectParameter("TouchNPrintLabel", touchNPrintLabel), New ObjectParameter("TouchNPrintLabel", GetType(String)))

        Dim defMatNewMaterialsParameter = If(defMatNewMaterials IsNot Nothing, New ObjectParameter("DefMatNewMaterials", defMatNewMaterials), New ObjectParameter("DefMatNewMaterials", GetType(String)))

        ' recordLocked is the last parameter built. Any new parameter needs its own line above and
        ' a place in the ExecuteFunction call below, or it is silently not sent.
        Dim recordLockedParameter = If(recordLocked.HasValue, New ObjectParameter("RecordLocked", recordLocked), New ObjectParameter("RecordLocked", GetType(Boolean)))

        ' The non-generic ExecuteFunction runs the procedure at once and returns the number of
        ' rows the database reports as affected. It does not return generated keys or materialize
        ' entities. The cast to IObjectContextAdapter is needed because DbContext exposes its
        ' ObjectContext only through that interface. A database error surfaces as an exception
        ' from this call, not as a special return value.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_SystemDefaults_Insert", acadLocParameter, zalrelioLocParameter, knwDwgDirParameter, dOITFileDirParameter, gCodeFileDirParameter, defaultSCNDirParameter, defaultDWGDirParameter, defaultDXFDirParameter, defaultMultiPostDirParameter, outsideNestLayersParameter, dOITLayersParameter, startPointShiftLayersParameter, m2CPathParameter, m2CVersionParameter, m2CFullVersionParameter, dataBasePathParameter, labelFileParameter, smallAreaParameter, gCodeExtParameter, isOldFormatParameter, scrapManagementParameter, wmfFileParameter, renameLayersParameter, measurementSystemParameter, defaultMaterialParameter, defaultInQueueParameter, defaultOutQueueParameter, defaultStaticQueueParameter, defaultQtyParameter, nameSpace1Parameter, nameSpace2Parameter, nameSpace3Parameter, nameSpace4Parameter, nameSpace5Parameter, axesIdentifierParameter, useDelimiterParameter, delimiterStandardParameter, delimiterOtherParameter, matAttrib1Parameter, matAttrib2Parameter, matAttrib3Parameter, matAttrib4Parameter, matAttrib5Parameter, matAttrib6Parameter, matAttrib7Parameter, matAttrib8Parameter, matAttrib9Parameter, matAttrib10Parameter, turnOffThoughtBubbleHelpParameter, shapeDoneFolderParameter, shapeDoneParameter, autoNestPartsPathParameter, outsideLayerPrefixParameter, enableTiaraSSParameter, enableMaterialHandlingParameter, enableGCodeScanningParameter, defaultPrinterParameter, autoPrintLimitCheckRptParameter, includeDynVarsParameter, enablePartPreviewParameter, matDescCodeParameter, windowWidthParameter, windowHeightParameter, lvJobsHeightParameter, dgPartsHeightParameter, splitContainerDistanceParameter, pAGMaterialsParameter, continuousJobIdParameter, subfolderCodeSingleDWGsParameter, subfolderLabelsParameter, subfolderNestedDWGSParameter, subfolderReportsParameter, defaultImpWizardParameter, showPartPropertiesParameter, touchNPrintLabelParameter, defMatNewMaterialsParameter, recordLockedParameter)
    End Function

    ''' <summary>
    ''' Maps each row returned by the procedure to a SystemDefault. With the default merge option,
    ''' AppendOnly, the results are attached to this context's change tracker, and an already
    ''' tracked instance with the same key is returned as it is rather than refreshed. The
    ''' ObjectResult reads from the database while it is enumerated and can be enumerated only once,
    ''' so call ToList if the rows are needed more than once.
    ''' </summary>
    Public Overridable Function sp_SystemDefaults_SelectAll() As ObjectResult(Of SystemDefault)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of SystemDefault)("sp_SystemDefaults_SelectAll")
    End Function

    ''' <summary>
    ''' Runs the same procedure, but the caller chooses how the results merge with tracked entities.
    ''' NoTracking reads the rows without attaching them to the context. OverwriteChanges replaces
    ''' tracked values with the values just read from the database.
    ''' </summary>
    Public Overridable Function sp_SystemDefaults_SelectAll(mergeOption As MergeOption) As ObjectResult(Of SystemDefault)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of SystemDefault)("sp_SystemDefaults_SelectAll", mergeOption)
    End Function

    ''' <summary>
    ''' Returns rows as sp_SystemDefaults_SelectRow_Result, a different type from the SystemDefault
    ''' used by SelectAll, and has no MergeOption overload. Code that uses both reads must map
    ''' between the two types. Like the other results, the sequence can be enumerated only once.
    ''' </summary>
    Public Overridable Function sp_SystemDefaults_SelectRow() As ObjectResult(Of sp_SystemDefaults_SelectRow_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_SystemDefaults_SelectRow_Result)("sp_SystemDefaults_SelectRow")
    End Function

End Class
