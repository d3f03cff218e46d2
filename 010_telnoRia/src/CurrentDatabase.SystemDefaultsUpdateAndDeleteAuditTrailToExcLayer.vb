' Adds wrappers to the CurrentDatabase context, each of which runs one stored procedure through
' the Entity Framework object context. One writes a long list of system default settings, one
' takes two root path strings, one takes no arguments, and six delete by a single nullable Long or
' string key. Every wrapper takes the same path: each argument becomes an ObjectParameter that
' carries the value when one is given, or only its CLR type when the argument is Nothing. The
' parameters then go to ObjectContext.ExecuteFunction under the procedure's name. The wrappers
' keep no state of their own and need no call order; they share only this context and its
' connection, and each returns the integer ExecuteFunction reports instead of any rows.
Imports System.Data.Common
Imports System.Data.Entity
Imports System.ComponentModel.DataAnnotations
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Core.Metadata.Edm
Imports System.Data.Entity.Infrastructure
Imports System.Xml.Serialization

Partial Public Class CurrentDatabase
    Inherits System.Data.Entity.DbContext



    ''' <summary>
    ''' Writes the whole set of system defaults in one procedure call, with every setting sent as
    ''' its own named parameter. Nothing is validated or trimmed here: paths, layer lists, version
    ''' strings and window sizes reach the procedure exactly as the caller passes them. Any argument
    ''' left as Nothing still goes out as a typed null, so the procedure always receives the full
    ''' parameter list. Whether a null overwrites the stored column or keeps it is decided inside
    ''' the procedure, not by this method. Adding a setting means adding the argument, building its
    ''' parameter, and appending it to the ExecuteFunction call below.
    ''' </summary>
    Public Overridable Function sp_SystemDefaults_Update(sysPrefID As Nullable(Of Long), acadLoc As String, zalrelioLoc As String, knwDwgDir As String, dOITFileDir As String, gCodeFileDir As String, defaultSCNDir As String, defaultDWGDir As String, defaultDXFDir As String, defaultMultiPostDir As String, outsideNestLayers As String, dOITLayers As String, startPointShiftLayers As String, m2CPath As String, m2CVersion As String, m2CFullVersion As String, dataBasePath As String, labelFile As String, smallArea As String, gCodeExt As String, isOldFormat As Nullable(Of Boolean), scrapManagement As Nullable(Of Boolean), wmfFile As Nullable(Of Boolean), renameLayers As Nullable(Of Boolean), measurementSystem As Nullable(Of Integer), defaultMaterial As String, defaultInQueue As String, defaultOutQueue As String, defaultStaticQueue As String, defaultQty As Nullable(Of Integer), nameSpace1 As Nullable(Of Integer), nameSpace2 As Nullable(Of Integer), nameSpace3 As Nullable(Of Integer), nameSpace4 As Nullable(Of Integer), nameSpace5 As Nullable(Of Integer), axesIdentifier As Nullable(Of Boolean), useDelimiter As Nullable(Of Boolean), delimiterStandard As Nullable(Of Integer), delimiterOther As String, matAttrib1 As String, matAttrib2 As String, matAttrib3 As String, matAttrib4 As String, matAttrib5 As String, matAttrib6 As String, matAttrib7 As String, matAttrib8 As String, matAttrib9 As String, matAttrib10 As String, turnOffThoughtBubbleHelp As Nullable(Of Boolean), shapeDoneFolder As String, shapeDone As Nullable(Of Boolean), autoNestPartsPath As String, outsideLayerPrefix As Nullable(Of Boolean), enableTiaraSS As Nullable(Of Boolean), enableMaterialHandling As Nullable(Of Boolean), enableGCodeScanning As Nullable(Of Boolean), defaultPrinter As String, autoPrintLimitCheckRpt As Nullable(Of Boolean), includeDynVars As Nullable(Of Boolean), enablePartPreview As Nullable(Of Boolean), matDescCode As Nullable(Of Long), windowWidth As Nullable(Of Long), windowHeight As Nullable(Of Long), lvJobsHeight As Nullable(Of Long), dgPartsHeight As Nullable(Of Long), splitContainerDistance As Nullable(Of Long), pAGMaterials As Nullable(Of Long), continuousJobId As Nullable(Of Boolean), subfolderCodeSingleDWGs As Nullable(Of Boolean), subfolderLabels As Nullable(Of Boolean), subfolderNestedDWGS As Nullable(Of Boolean), subfolderReports As Nullable(Of Boolean), defaultImpWizard As String, showPartProperties As Nullable(Of Boolean), touchNPrintLabel As String, defMatNewMaterials As String) As Integer
        ' Nullable value types are tested with HasValue. The type-only constructor still declares
        ' the parameter as Long, so the provider can send a null of the right type instead of an
        ' untyped one. For example, sysPrefID = 5 gives SysPrefID with value 5, while sysPrefID =
        ' Nothing gives SysPrefID with no value and type Long.
        Dim sysPrefIDParameter As ObjectParameter = If(sysPrefID.HasValue, New ObjectParameter("SysPrefID", sysPrefID), New ObjectParameter("SysPrefID", GetType(Long)))

        ' Reference-type arguments are tested with IsNot Nothing instead of HasValue. Only Nothing
        ' takes the type-only branch; any other string, whatever its content, is passed as the
        ' parameter's value.
        Dim acadLocParameter As ObjectParameter = If(acadLoc IsNot Nothing, New ObjectParameter("AcadLoc", acadLoc), New ObjectParameter("AcadLoc", GetType(String)))

        ' The quoted name is what ExecuteFunction uses to bind this value to the function import's
        ' parameter. Renaming the local variable is harmless, but changing the string breaks the
        ' binding.
        Dim zalrelioLocParameter As ObjectParameter = If(zalrelioLoc IsNot Nothing, New ObjectParameter("ZalrelioLoc", zalrelioLoc), New ObjectParameter("ZalrelioLoc", GetType(String)))

        Dim knwDwgDirParameter As ObjectParameter = If(knwDwgDir IsNot Nothing, New ObjectParameter("KnwDwgDir", knwDwgDir), New ObjectParameter("KnwDwgDir", GetType(String)))

        Dim dOITFileDirParameter As ObjectParameter = If(dOITFileDir IsNot Nothing, New ObjectParameter("DOITFileDir", dOITFileDir), New ObjectParameter("DOITFileDir", GetType(String)))

        Dim gCodeFileDirParameter As ObjectParameter = If(gCodeFileDir IsNot Nothing, New ObjectParameter("GCodeFileDir", gCodeFileDir), New ObjectParameter("GCodeFileDir", GetType(String)))

        Dim defaultSCNDirParameter As ObjectParameter = If(defaultSCNDir IsNot Nothing, New ObjectParameter("DefaultSCNDir", defaultSCNDir), New ObjectParameter("DefaultSCNDir", GetType(String)))

        Dim defaultDWGDirParameter As ObjectParameter = If(defaultDWGDir IsNot Nothing, New ObjectParameter("DefaultDWGDir", defaultDWGDir), New ObjectParameter("DefaultDWGDir", GetType(String)))

        Dim defaultDXFDirParameter As ObjectParameter = If(defaultDXFDir IsNot Nothing, New ObjectParameter("DefaultDXFDir", defaultDXFDir), New ObjectParameter("DefaultDXFDir", GetType(String)))

        Dim defaultMultiPostDirParameter As ObjectParameter = If(defaultMultiPostDir IsNot Nothing, New ObjectParameter("DefaultMultiPostDir", defaultMultiPostDir), New ObjectParameter("DefaultMultiPostDir", GetType(String)))

        Dim outsideNestLayersParameter As ObjectParameter = If(outsideNestLayers IsNot Nothing, New ObjectParameter("OutsideNestLayers", outsideNestLayers), New ObjectParameter("OutsideNestLayers", GetType(String)))

        Dim dOITLayersParameter As ObjectParameter = If(dOITLayers IsNot Nothing, New ObjectParameter("DOITLayers", dOITLayers), New ObjectParameter("DOITLayers", GetType(String)))

        Dim startPointShiftLayersParameter As ObjectParameter = If(startPointShiftLayers IsNot Nothing, New ObjectParameter("StartPointShiftLayers", startPointShiftLayers), New ObjectParameter("StartPointShiftLayers", GetType(String)))

        Dim m2CPathParameter As ObjectParameter = If(m2CPath IsNot Nothing, New ObjectParameter("M2CPath", m2CPath), New ObjectParameter("M2CPath", GetType(String)))

        Dim m2CVersionParameter As ObjectParameter = If(m2CVersion IsNot Nothing, New ObjectParameter("M2CVersion", m2CVersion), New ObjectParameter("M2CVersion", GetType(String)))

        Dim m2CFullVersionParameter As ObjectParameter = If(m2CFullVersion IsNot Nothing, New ObjectParameter("M2CFullVersion", m2CFullVersion), New ObjectParameter("M2CFullVersion", GetType(String)))

        Dim dataBasePathParameter As ObjectParameter = If(dataBasePath IsNot Nothing, New ObjectParameter("DataBasePath", dataBasePath), New ObjectParameter("DataBasePath", GetType(String)))

        Dim labelFileParameter As ObjectParameter = If(labelFile IsNot Nothing, New ObjectParameter("LabelFile", labelFile), New ObjectParameter("LabelFile", GetType(String)))

        Dim smallAreaParameter As ObjectParameter = If(smallArea IsNot Nothing, New ObjectParameter("SmallArea", smallArea), New ObjectParameter("SmallArea", GetType(String)))

        Dim gCodeExtParameter As ObjectParameter = If(gCodeExt IsNot Nothing, New ObjectParameter("GCodeExt", gCodeExt), New ObjectParameter("GCodeExt", GetType(String)))

        ' Boolean flags follow the Nullable pattern, so each flag can be True, False or absent. An
        ' absent flag becomes a null typed as Boolean, never False. For example, isOldFormat =
        ' Nothing sends IsOldFormat as a null, not as 0.
        Dim isOldFormatParameter As ObjectParameter = If(isOldFormat.HasValue, New ObjectParameter("IsOldFormat", isOldFormat), New ObjectParameter("IsOldFormat", GetType(Boolean)))

        Dim scrapManagementParameter As ObjectParameter = If(scrapManagement.HasValue, New ObjectParameter("ScrapManagement", scrapManagement), New ObjectParameter("ScrapManagement", GetType(Boolean)))

        Dim wmfFileParameter As ObjectParameter = If(wmfFile.HasValue, New ObjectParameter("WmfFile", wmfFile), New ObjectParameter("WmfFile", GetType(Boolean)))

        Dim renameLayersParameter As ObjectParameter = If(renameLayers.HasValue, New ObjectParameter("RenameLayers", renameLayers), New ObjectParameter("RenameLayers", GetType(Boolean)))

        ' The Integer is passed through as given, with no check on its range. For example,
        ' measurementSystem = 2 goes out as 2 even if the procedure only expects a few values.
        Dim measurementSystemParameter As ObjectParameter = If(measurementSystem.HasValue, New ObjectParameter("MeasurementSystem", measurementSystem), New ObjectParameter("MeasurementSystem", GetType(Integer)))

        Dim defaultMaterialParameter As ObjectParameter = If(defaultMaterial IsNot Nothing, New ObjectParameter("DefaultMaterial", defaultMaterial), New ObjectParameter("DefaultMaterial", GetType(String)))

        Dim defaultInQueueParameter As ObjectParameter = If(defaultInQueue IsNot Nothing, New ObjectParameter("DefaultInQueue", defaultInQueue), New ObjectParameter("DefaultInQueue", GetType(String)))

        Dim defaultOutQueueParameter As ObjectParameter = If(defaultOutQueue IsNot Nothing, New ObjectParameter("DefaultOutQueue", defaultOutQueue), New ObjectParameter("DefaultOutQueue", GetType(String)))

        Dim defaultStaticQueueParameter As ObjectParameter = If(defaultStaticQueue IsNot Nothing, New ObjectParameter("DefaultStaticQueue", defaultStaticQueue), New ObjectParameter("DefaultStaticQueue", GetType(String)))

        ' The quantity is not checked here for zero or negative values; defaultQty = 0 is sent as
        ' 0, which differs from Nothing, which is sent as null.
        Dim defaultQtyParameter As ObjectParameter = If(defaultQty.HasValue, New ObjectParameter("DefaultQty", defaultQty), New ObjectParameter("DefaultQty", GetType(Integer)))

        ' The five numbered integers below are independent parameters with their own names. Each
        ' one is null or valued on its own, so setting NameSpace1 alone still sends the other four
        ' as typed nulls.
        Dim nameSpace1Parameter As ObjectParameter = If(nameSpace1.HasValue, New ObjectParameter("NameSpace1", nameSpace1), New ObjectParameter("NameSpace1", GetType(Integer)))

        Dim nameSpace2Parameter As ObjectParameter = If(nameSpace2.HasValue, New ObjectParameter("NameSpace2", nameSpace2), New ObjectParameter("NameSpace2", GetType(Integer)))

        Dim nameSpace3Parameter As ObjectParameter = If(nameSpace3.HasValue, New ObjectParameter("NameSpace3", nameSpace3), New ObjectParameter("NameSpace3", GetType(Integer)))

        Dim nameSpace4Parameter As ObjectParameter = If(nameSpace4.HasValue, New ObjectParameter("NameSpace4", nameSpace4), New ObjectParameter("NameSpace4", GetType(Integer)))

        Dim nameSpace5Parameter As ObjectParameter = If(nameSpace5.HasValue, New ObjectParameter("NameSpace5", nameSpace5), New ObjectParameter("NameSpace5", GetType(Integer)))

        Dim axesIdentifierParameter As ObjectParameter = If(axesIdentifier.HasValue, New ObjectParameter("AxesIdentifier", axesIdentifier), New ObjectParameter("AxesIdentifier", GetType(Boolean)))

        Dim useDelimiterParameter As ObjectParameter = If(useDelimiter.HasValue, New ObjectParameter("UseDelimiter", useDelimiter), New ObjectParameter("UseDelimiter", GetType(Boolean)))

        ' The standard delimiter number and the free-text DelimiterOther are built as two separate
        ' parameters. This method does not enforce which one applies when UseDelimiter is set;
        ' both are always sent.
        Dim delimiterStandardParameter As ObjectParameter = If(delimiterStandard.HasValue, New ObjectParameter("DelimiterStandard", delimiterStandard), New ObjectParameter("DelimiterStandard", GetType(Integer)))

        Dim delimiterOtherParameter As ObjectParameter = If(delimiterOther IsNot Nothing, New ObjectParameter("DelimiterOther", delimiterOther), New ObjectParameter("DelimiterOther", GetType(String)))

        ' The ten material attribute strings follow the same string pattern. Each is sent under
        ' its own numbered name, so their order in the argument list must match the order of the
        ' names.
        Dim matAttrib1Parameter As ObjectParameter = If(matAttrib1 IsNot Nothing, New ObjectParameter("MatAttrib1", matAttrib1), New ObjectParameter("MatAttrib1", GetType(String)))

        Dim matAttrib2Parameter As ObjectParameter = If(matAttrib2 IsNot Nothing, New ObjectParameter("MatAttrib2", matAttrib2), New ObjectParameter("MatAttrib2", GetType(String)))

        Dim matAttrib3Parameter As ObjectParameter = If(matAttrib3 IsNot Nothing, New ObjectParameter("MatAttrib3", matAttrib3), New ObjectParameter("MatAttrib3", GetType(String)))

        Dim matAttrib4Parameter As ObjectParameter = If(matAttrib4 IsNot Nothing, New ObjectParameter("MatAttrib4", matAttrib4), New ObjectParameter("MatAttrib4", GetType(String)))

        Dim matAttrib5Parameter As ObjectParameter = If(matAttrib5 IsNot Nothing, New ObjectParameter("MatAttrib5", matAttrib5), New ObjectParameter("MatAttrib5", GetType(String)))

        Dim matAttrib6Parameter As ObjectParameter = If(matAttrib6 IsNot Nothing, New ObjectParameter("MatAttrib6", matAttrib6), New ObjectParameter("MatAttrib6", GetType(String)))

        Dim matAttrib7Parameter As ObjectParameter = If(matAttrib7 IsNot Nothing, New ObjectParameter("MatAttrib7", matAttrib7), New ObjectParameter("MatAttrib7", GetType(String)))

        Dim matAttrib8Parameter As ObjectParameter = If(matAttrib8 IsNot Nothing, New ObjectParameter("MatAttrib8", matAttrib8), New ObjectParameter("MatAttrib8", GetType(String)))

        Dim matAttrib9Parameter As ObjectParameter = If(matAttrib9 IsNot Nothing, New ObjectParameter("MatAttrib9", matAttrib9), New ObjectParameter("MatAttrib9", GetType(String)))

        Dim matAttrib10Parameter As ObjectParameter = If(matAttrib10 IsNot Nothing, New ObjectParameter("MatAttrib10", matAttrib10), New ObjectParameter("MatAttrib10", GetType(String)))

        Dim turnOffThoughtBubbleHelpParameter As ObjectParameter = If(turnOffThoughtBubbleHelp.HasValue, New ObjectParameter("TurnOffThoughtBubbleHelp", turnOffThoughtBubbleHelp), New ObjectParameter("TurnOffThoughtBubbleHelp", GetType(Boolean)))

        Dim shapeDoneFolderParameter As ObjectParameter = If(shapeDoneFolder IsNot Nothing, New ObjectParameter("ShapeDoneFolder", shapeDoneFolder), New ObjectParameter("ShapeDoneFolder", GetType(String)))

        Dim shapeDoneParameter As ObjectParameter = If(shapeDone.HasValue, New ObjectParameter("ShapeDone", shapeDone), New ObjectParameter("ShapeDone", GetType(Boolean)))

        Dim autoNestPartsPathParameter As ObjectParameter = If(autoNestPartsPath IsNot Nothing, New ObjectParameter("AutoNestPartsPath", autoNestPartsPath), New ObjectParameter("AutoNestPartsPath", GetType(String)))

        Dim outsideLayerPrefixParameter As ObjectParameter = If(outsideLayerPrefix.HasValue, New ObjectParameter("OutsideLayerPrefix", outsideLayerPrefix), New ObjectParameter("OutsideLayerPrefix", GetType(Boolean)))

        Dim enableTiaraSSParameter As ObjectParameter = If(enableTiaraSS.HasValue, New ObjectParameter("EnableTiaraSS", enableTiaraSS), New ObjectParameter("EnableTiaraSS", GetType(Boolean)))

        Dim enableMaterialHandlingParameter As ObjectParameter = If(enableMaterialHandling.HasValue, New ObjectParameter("EnableMaterialHandling", enableMaterialHandling), New ObjectParameter("EnableMaterialHandling", GetType(Boolean)))

        Dim enableGCodeScanningParameter As ObjectParameter = If(enableGCodeScanning.HasValue, New ObjectParameter("EnableGCodeScanning", enableGCodeScanning), New ObjectParameter("EnableGCodeScanning", GetType(Boolean)))

        Dim defaultPrinterParameter As ObjectParameter = If(defaultPrinter IsNot Nothing, New ObjectParameter("DefaultPrinter", defaultPrinter), New ObjectParameter("DefaultPrinter", GetType(String)))

        Dim autoPrintLimitCheckRptParameter As ObjectParameter = If(autoPrintLimitCheckRpt.HasValue, New ObjectParameter("AutoPrintLimitCheckRpt", autoPrintLimitCheckRpt), New ObjectParameter("AutoPrintLimitCheckRpt", GetType(Boolean)))

        Dim includeDynVarsParameter As ObjectParameter = If(includeDynVars.HasValue, New ObjectParameter("IncludeDynVars", includeDynVars), New ObjectParameter("IncludeDynVars", GetType(Boolean)))

        Dim enablePartPreviewParameter As ObjectParameter = If(enablePartPreview.HasValue, New ObjectParameter("EnablePartPreview", enablePartPreview), New ObjectParameter("EnablePartPreview", GetType(Boolean)))

        ' Long settings, including the window and panel sizes that follow, keep the Long type in
        ' their null branch. A missing size therefore arrives as a null Long rather than as 0.
        Dim matDescCodeParameter As ObjectParameter = If(matDescCode.HasValue, New ObjectParameter("MatDescCode", matDescCode), New ObjectParameter("MatDescCode", GetType(Long)))

        Dim windowWidthParameter As ObjectParameter = If(windowWidth.HasValue, New ObjectParameter("WindowWidth", windowWidth), New ObjectParameter("WindowWidth", GetType(Long)))

        Dim windowHeightParameter As ObjectParameter = If(windowHeight.HasValue, New ObjectParameter("WindowHeight", windowHeight), New ObjectParameter("WindowHeight", GetType(Long)))

        ' This name and the next one begin with a lowercase letter, unlike the others.
        ' ExecuteFunction matches the string as written, so it must stay identical to the function
        ' import's parameter name.
        Dim lvJobsHeightParameter As ObjectParameter = If(lvJobsHeight.HasValue, New ObjectParameter("lvJobsHeight", lvJobsHeight), New ObjectParameter("lvJobsHeight", GetType(Long)))

        Dim dgPartsHeightParameter As ObjectParameter = If(dgPartsHeight.HasValue, New ObjectParameter("dgPartsHeight", dgPartsHeight), New ObjectParameter("dgPartsHeight", GetType(Long)))

        Dim splitContainerDistanceParameter As ObjectParameter = If(splitContainerDistance.HasValue, New ObjectParameter("SplitContainerDistance", splitContainerDistance), New ObjectParameter("SplitContainerDistance", GetType(Long)))

        Dim pAGMaterialsParameter As ObjectParameter = If(pAGMaterials.HasValue, New ObjectParameter("PAGMaterials", pAGMaterials), New ObjectParameter("PAGMaterials", GetType(Long)))

        ' The four Subfolder flags that follow are separate Nullable Booleans. Turning one on does
        ' not set the others, and each absent one is sent as its own typed null.
        Dim continuousJobIdParameter As ObjectParameter = If(continuousJobId.HasValue, New ObjectParameter("ContinuousJobId", continuousJobId), New ObjectParameter("ContinuousJobId", GetType(Boolean)))

        Dim subfolderCodeSingleDWGsParameter As ObjectParameter = If(subfolderCodeSingleDWGs.HasValue, New ObjectParameter("SubfolderCodeSingleDWGs", subfolderCodeSingleDWGs), New ObjectParameter("SubfolderCodeSingleDWGs", GetType(Boolean)))

        Dim subfolderLabelsParameter As ObjectParameter = If(subfolderLabels.HasValue, New ObjectParameter("SubfolderLabels", subfolderLabels), New ObjectParameter("SubfolderLabels", GetType(Boolean)))

        Dim subfolderNestedDWGSParameter As ObjectParameter = If(subfolderNestedDWGS.HasValue, New ObjectParameter("SubfolderNestedDWGS", subfolderNestedDWGS), New ObjectParameter("SubfolderNestedDWGS", GetType(Boolean)))

        Dim subfolderReportsParameter As ObjectParameter = If(subfolderReports.HasValue, New ObjectParameter("SubfolderReports", subfolderReports), New ObjectParameter("SubfolderReports", GetType(Boolean)))

        Dim defaultImpWizardParameter As ObjectParameter = If(defaultImpWizard IsNot Nothing, New ObjectParameter("DefaultImpWizard", defaultImpWizard), New ObjectParameter("DefaultImpWizard", GetType(String)))

        Dim showPartPropertiesParameter As ObjectParameter = If(showPartProperties.HasValue, New ObjectParameter("ShowPartProperties", showPartProperties), New ObjectParameter("ShowPartProperties", GetType(Boolean)))

        Dim touchNPrintLabelParameter As ObjectParameter = If(touchNPrintLabel IsNot Nothing, New ObjectParameter("TouchNPrintLabel", touchNPrintLabel), New ObjectParameter("TouchNPrintLabel", GetType(String)))

        ' This is the last parameter built. It must also appear in the ExecuteFunction argument
        ' list below, or the procedure never receives it even though it was constructed here.
        Dim defMatNewMaterialsParameter As ObjectParameter = If(defMatNewMaterials IsNot Nothing, New ObjectParameter("DefMatNewMaterials", defMatNewMaterials), New ObjectParameter("DefMatNewMaterials", GetType(String)))

        ' CurrentDatabase is a DbContext, so the cast to IObjectContextAdapter is how it reaches
        ' the underlying ObjectContext that can run a function import. This overload returns no
        ' entities; the Integer result is the row count the provider reports for the command. Any
        ' failure, such as a parameter name the import does not declare or an error raised inside
        ' the procedure, comes back as an exception from this call rather than as a special return
        ' value.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_SystemDefaults_Update", sysPrefIDParameter, acadLocParameter, zalrelioLocParameter, knwDwgDirParameter, dOITFileDirParameter, gCodeFileDirParameter, defaultSCNDirParameter, defaultDWGDirParameter, defaultDXFDirParameter, defaultMultiPostDirParameter, outsideNestLayersParameter, dOITLayersParameter, startPointShiftLayersParameter, m2CPathParameter, m2CVersionParameter, m2CFullVersionParameter, dataBasePathParameter, labelFileParameter, smallAreaParameter, gCodeExtParameter, isOldFormatParameter, scrapManagementParameter, wmfFileParameter, renameLayersParameter, measurementSystemParameter, defaultMaterialParameter, defaultInQueueParameter, defaultOutQueueParameter, defaultStaticQueueParameter, defaultQtyParameter, nameSpace1Parameter, nameSpace2Parameter, nameSpace3Parameter, nameSpace4Parameter, nameSpace5Parameter, axesIdentifierParameter, useDelimiterParameter, delimiterStandardParameter, delimiterOtherParameter, matAttrib1Parameter, matAttrib2Parameter, matAttrib3Parameter, matAttrib4Parameter, matAttrib5Parameter, matAttrib6Parameter, matAttrib7Parameter, matAttrib8Parameter, matAttrib9Parameter, matAttrib10Parameter, turnOffThoughtBubbleHelpParameter, shapeDoneFolderParameter, shapeDoneParameter, autoNestPartsPathParameter, outsideLayerPrefixParameter, enableTiaraSSParameter, enableMaterialHandlingParameter, enableGCodeScanningParameter, defaultPrinterParameter, autoPrintLimitCheckRptParameter, includeDynVarsParameter, enablePartPreviewParameter, matDescCodeParameter, windowWidthParameter, windowHeightParameter, lvJobsHeightParameter, dgPartsHeightParameter, splitContainerDistanceParameter, pAGMaterialsParameter, continuousJobIdParameter, subfolderCodeSingleDWGsParameter, subfolderLabelsParameter, subfolderNestedDWGSParameter, subfolderReportsParameter, defaultImpWizardParameter, showPartPropertiesParameter, touchNPrintLabelParameter, defMatNewMaterialsParameter)
    End Function

    ''' <summary>
    ''' Passes two replacement root strings to the procedure. Either may be Nothing, which arrives
    ''' as a typed null String. How the roots are applied to stored paths happens entirely in the
    ''' procedure; this method adds no checks on path format or trailing separators.
    ''' </summary>
    Public Overridable Function sp_SystemDefaults_UpdateDefault(newRoot As String, newDocRoot As String) As Integer
        ' Same string pattern as above: only Nothing takes the type-only branch, and any other
        ' value, including one the procedure may reject, is sent unchanged.
        Dim newRootParameter As ObjectParameter = If(newRoot IsNot Nothing, New ObjectParameter("NewRoot", newRoot), New ObjectParameter("NewRoot", GetType(String)))

        Dim newDocRootParameter As ObjectParameter = If(newDocRoot IsNot Nothing, New ObjectParameter("NewDocRoot", newDocRoot), New ObjectParameter("NewDocRoot", GetType(String)))

        ' Parameters are passed under their names, NewRoot and NewDocRoot. The Integer result is
        ' the reported row count for the call, not a success flag.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_SystemDefaults_UpdateDefault", newRootParameter, newDocRootParameter)
    End Function

    ''' <summary>
    ''' Runs a procedure that takes no parameters, so there is nothing to build. Whatever rows it
    ''' acts on are chosen inside the procedure from data already in the database, and the caller
    ''' learns only the reported count.
    ''' </summary>
    Public Overridable Function spBulkInsertTaggedVars() As Integer
        ' ExecuteFunction is called with just the function name and an empty parameter array; the
        ' function import must therefore declare no parameters, or the call fails.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spBulkInsertTaggedVars")
    End Function

    ''' <summary>
    ''' Deletes by a numeric key. A Nothing key is still sent, as a null typed Long, so calling with
    ''' Nothing runs the procedure rather than skipping it; the procedure decides what a null key
    ''' matches.
    ''' </summary>
    Public Overridable Function spDeleteAuditTrail(auditTrailID As Nullable(Of Long)) As Integer
        ' For example, auditTrailID = 42 sends AuditTrailID = 42. A key with no matching row is
        ' not an error here; the call simply returns whatever count the provider reports.
        Dim auditTrailIDParameter As ObjectParameter = If(auditTrailID.HasValue, New ObjectParameter("AuditTrailID", auditTrailID), New ObjectParameter("AuditTrailID", GetType(Long)))

        ' Runs as a non-query through the shared ObjectContext. If the caller has opened a
        ' transaction on this context's connection, the delete takes part in it like any other
        ' command on that connection.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteAuditTrail", auditTrailIDParameter)
    End Function

    ''' <summary>
    ''' The key is a plain String, not a Guid, so no format check happens before the call. A
    ''' malformed value reaches the procedure as is, and any conversion error there surfaces as an
    ''' exception from ExecuteFunction.
    ''' </summary>
    Public Overridable Function spDeleteBatchedJobs(batchGUID As String) As Integer
        Dim batchGUIDParameter As ObjectParameter = If(batchGUID IsNot Nothing, New ObjectParameter("BatchGUID", batchGUID), New ObjectParameter("BatchGUID", GetType(String)))

        ' Passes the single BatchGUID parameter. The returned Integer reports the affected rows
        ' and is the caller's only sign of whether anything was removed.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteBatchedJobs", batchGUIDParameter)
    End Function

    ''' <summary>
    ''' Deletes by a nullable Long batch key using the same HasValue pattern. A null key is sent as
    ''' a typed null Long rather than causing an early return.
    ''' </summary>
    Public Overridable Function spDeleteBatchList(batchID As Nullable(Of Long)) As Integer
        Dim batchIDParameter As ObjectParameter = If(batchID.HasValue, New ObjectParameter("BatchID", batchID), New ObjectParameter("BatchID", GetType(Long)))

        ' Any related rows the procedure removes along with the batch are handled inside the
        ' database; this wrapper issues exactly one call.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteBatchList", batchIDParameter)
    End Function

    ''' <summary>
    ''' The parameter name is just ID. Passing Nothing sends a null typed Long; for example, iD = 7
    ''' sends ID = 7.
    ''' </summary>
    Public Overridable Function spDeleteDefaultDynVars(iD As Nullable(Of Long)) As Integer
        Dim iDParameter As ObjectParameter = If(iD.HasValue, New ObjectParameter("ID", iD), New ObjectParameter("ID", GetType(Long)))

        ' One non-query call. The result is the reported row count, so callers that need to know
        ' whether the row existed should check that value.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteDefaultDynVars", iDParameter)
    End Function

    ''' <summary>
    ''' Deletes by a string key, with the same string pattern: Nothing becomes a typed null String,
    ''' and any other value is sent unchanged with no format check.
    ''' </summary>
    Public Overridable Function spDeleteDynVars(dynGUID As String) As Integer
        Dim dynGUIDParameter As ObjectParameter = If(dynGUID IsNot Nothing, New ObjectParameter("DynGUID", dynGUID), New ObjectParameter("DynGUID", GetType(String)))

        ' Passes the single DynGUID parameter. The match and the deletion happen inside the
        ' procedure, and the wrapper returns the reported count.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteDynVars", dynGUIDParameter)
    End Function

    ''' <summary>
    ''' Deletes by a string key using the same pattern as the other string-keyed deletes. The key is
    ''' not parsed or checked before it is sent.
    ''' </summary>
    Public Overridable Function spDeleteExcLayer(excLayerGUID As String) As Integer
        Dim excLayerGUIDParameter As ObjectParameter = If(excLayerGUID IsNot Nothing, New ObjectParameter("ExcLayerGUID", excLayerGUID), New ObjectParameter("ExcLayerGUID", GetType(String)))

        ' Like every wrapper here, this does not go through the change tracker. Entities already
        ' loaded in the context are not marked deleted and may stay in memory after the row is
        ' gone.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spDeleteExcLayer", excLayerGUIDParameter)
    End Function

End Class
