Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Infrastructure

Partial Public Class CurrentDatabase
    Inherits DbContext

  ''' <summary>
  ''' Sends one job record to the database by calling the stored-procedure function import
  ''' spInsertJobRecord through the Entity Framework ObjectContext that sits beneath this DbContext.
  ''' Each argument becomes a named ObjectParameter, and the whole set goes out in one
  ''' ExecuteFunction call at the end. Control runs straight through, with no branching except a
  ''' null check on each argument. No field of the context is read or written, and every parameter
  ''' is built fresh on each call. The integer that ExecuteFunction reports is returned unchanged,
  ''' and any database failure surfaces as an exception from that final call.
  ''' </summary>
  Public Overridable Function spInsertJobRecord(jobGUID As String, folderGUID As String, jobName As String, rowHeader As String, mac2CodeVersion As String, numOfDynamicVars As Nullable(Of Long), primaryDrawing As String, primaryPost As String, secondaryDrawing As String, secondaryPost As String, dOITFile As String, empty As String, printNest As Nullable(Of Boolean), printSingleParts As Nullable(Of Boolean), partNameRecNum As Nullable(Of Boolean), measurementSystem As Nullable(Of Integer), nCCodeExtension As String, primaryDrawingScrap As Nullable(Of Boolean), secondaryDrawingScrap As Nullable(Of Boolean), defaultACADPrinter As String, defaultMaterial As String, dateCreated As Nullable(Of Date), dateUpdated As Nullable(Of Date), defaultQty As Nullable(Of Long), nameSpace1 As Nullable(Of Long), nameSpace2 As Nullable(Of Long), nameSpace3 As Nullable(Of Long), nameSpace4 As Nullable(Of Long), nameSpace5 As Nullable(Of Long), imported As Nullable(Of Boolean), dXFLaser As Nullable(Of Boolean), dontInventoryScrap As Nullable(Of Boolean), saveNest As Nullable(Of Boolean), saveAnestParts As Nullable(Of Boolean), delimiter2 As String, delimiter3 As String, delimiter4 As String, delimiter5 As String, labelInfo1 As String, labelInfo2 As String, labelInfo3 As String, labelInfo4 As String, cNCNameSpace1 As Nullable(Of Long), cNCNameSpace2 As Nullable(Of Long), cNCNameSpace3 As Nullable(Of Long), cNCNameSpace4 As Nullable(Of Long), cNCNameSpace5 As Nullable(Of Long), jobDescription As String, sPCNCNameSpace1 As Nullable(Of Long), sPCNCNameSpace2 As Nullable(Of Long), sPCNCNameSpace3 As Nullable(Of Long), sPCNCNameSpace4 As Nullable(Of Long), sPCNCNameSpace5 As Nullable(Of Long), usePrimaryKnowDrawing As Nullable(Of Boolean), usePrimaryPost As Nullable(Of Boolean), template As Nullable(Of Boolean), saveGeometry As Nullable(Of Boolean), repeatedLayout As Nullable(Of Boolean), qtyPrintLabel As Nullable(Of Boolean), printSingleBarCode As Nullable(Of Boolean), useAnestDefaults As Nullable(Of Boolean), secondShiftName As String, packingDirection As Nullable(Of Long), nestingStart As String, labelParts As Nullable(Of Boolean), labelRepParts As Nullable(Of Boolean), labelTextSize As String, summaryReport As Nullable(Of Boolean), summaryTextSize As String, accuracy As Nullable(Of Long), fileFormat As String, shapeDone As Nullable(Of Boolean), sheetOrgin As Nullable(Of Long), partShapeDone As Nullable(Of Boolean), sheetNumberPersist As Nullable(Of Boolean), printJobReports As Nullable(Of Boolean), startPointLong As Nullable(Of Boolean), bridge As Nullable(Of Boolean), bridgeWidth As Nullable(Of Decimal), minCornerOffset As Nullable(Of Decimal), minAngle As Nullable(Of Decimal), minBridgePerPart As Nullable(Of Long), codeAsSinglePart As Nullable(Of Boolean), nestPart As Nullable(Of Boolean), commonLine As Nullable(Of Boolean), nestAndCodeSinglePart As Nullable(Of Boolean), renameLayers As Nullable(Of Boolean), smallArea As Nullable(Of Decimal), sequenceSort As Nullable(Of Long), createSummaryReport As Nullable(Of Boolean), defaultFillerQty As Nullable(Of Long), isIrregularPart As Nullable(Of Boolean), hasBacksidePart As Nullable(Of Boolean), labelInfo5 As String, labelInfo6 As String, labelInfo7 As String, labelInfo8 As String, assemblyUseMasterSettings As Nullable(Of Boolean), nestHorzSpacing As String, nestVertSpacing As String, nestLayoutsPerRow As String, nestSummaryLocation As String, nestSummaryLength As String, backsideNesting As Nullable(Of Boolean), openCartControlCBOKey As String, assemblyLabelsInheritSetting As Nullable(Of Long), isPartMultiplierEnabled As Nullable(Of Boolean), partMultiplier As Nullable(Of Integer), displayPoint As Nullable(Of Integer), isTextDisplayLongEdge As Nullable(Of Boolean), isTextDisplayPartRotation As Nullable(Of Boolean), isTextDisplayReduceScale As Nullable(Of Boolean), toleranceAngle As Nullable(Of Decimal), lengthScaleFactor As Nullable(Of Decimal), widthScaleFactor As Nullable(Of Decimal), autoScaleFactor As Nullable(Of Decimal), horizontalOnly As Nullable(Of Boolean), clusterName As String, clusterLocationPoint As String, clusterNormalVector As String, clusterRotation As String, clusterExpansion1 As String, clusterExpansion2 As String, clusterParts As Nullable(Of Long), recordLocked As Nullable(Of Boolean), tNPOutputConfig As String, sPCSmallPartZone As Nullable(Of Long), sPCPercentExtension As Nullable(Of Decimal), accNDec As Nullable(Of Integer), bridgeOverride As String, clusterBridge As Nullable(Of Decimal), forceSquare As Nullable(Of Integer), flattenSpline As Nullable(Of Integer), pIPNoCutLayer As String, nestHeaderTextHeight As Nullable(Of Decimal), printNestPDF As Nullable(Of Boolean), printSinglePDF As Nullable(Of Boolean), printMaterialUsagePDF As Nullable(Of Boolean), combinePDFs As Nullable(Of Integer), pinTrimAmount As String, pIPEnabled As Nullable(Of Integer), pIPArea As Nullable(Of Decimal), pIPLayer As String, pIPXMin As Nullable(Of Decimal), pIPYMin As Nullable(Of Decimal), plotDirection As Nullable(Of Integer), geometryScale As Nullable(Of Decimal), singlePrefix As String, singleSuffix As String, smallDimension As Nullable(Of Decimal), startPointOverride As String, singleEdgeAllowance As Nullable(Of Integer), singleSummaryReport As Nullable(Of Boolean), enableCutterBridge As Nullable(Of Boolean), smallPartEdgeOffset As Nullable(Of Decimal), staydownPIPBridging As Nullable(Of Integer), sMXArea As Nullable(Of Decimal), sMXDimension As Nullable(Of Decimal), fillerPackingControl As Nullable(Of Boolean), sKMinimumX As Nullable(Of Decimal), sKMinimumY As Nullable(Of Decimal), sKCutoffControl As Nullable(Of Boolean), pinTrimAmountX As String, enableMaterialTypeStacking As Nullable(Of Boolean), bridgeRadius As Nullable(Of Decimal), iSMLArea As Nullable(Of Decimal), iSMLDimension As Nullable(Of Decimal), iSMXArea As Nullable(Of Decimal), iSMXDimension As Nullable(Of Decimal), renameInsideLayers As Nullable(Of Boolean), labelInfo9 As String, labelInfo10 As String, labelInfo11 As String, labelInfo12 As String, labelInfo13 As String, labelInfo14 As String, labelInfo15 As String, labelInfo16 As String, createFMAFile As Nullable(Of Boolean), nestMode As Nullable(Of Integer), stockDisplayFilter As Nullable(Of Integer), enableNestingTaskSummary As Nullable(Of Boolean)) As Integer
    ' Every parameter below follows this shape. When the argument carries a value, the parameter
    ' is built with that value. When the argument is Nothing, the parameter is built with only a
    ' CLR type, which leaves its Value unset and makes Entity Framework send a database NULL. The
    ' type is still needed in the null case so the parameter can be declared. For example, jobGUID
    ' = Nothing gives a String-typed JobGUID parameter holding NULL, while jobGUID = "abc" gives
    ' JobGUID = "abc".
    Dim JobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

    ' Both GUID arguments travel as plain strings. Nothing here parses them or checks their
    ' format, so any text reaches the procedure unchanged, even text that is not a GUID. Any
    ' rejection of a malformed or duplicate value can only come from the database, and it surfaces
    ' at the ExecuteFunction call at the end.
    Dim FolderGUIDParameter As ObjectParameter = If(folderGUID IsNot Nothing, New ObjectParameter("FolderGUID", folderGUID), New ObjectParameter("FolderGUID", GetType(String)))

    ' The test is IsNot Nothing, not a length check. An empty string is therefore sent as an empty
    ' string rather than NULL, and callers who want NULL for a blank name must pass Nothing. The
    ' length of the text is not checked against the target column here either, so an over-long
    ' value fails only when the procedure runs.
    Dim JobNameParameter As ObjectParameter = If(jobName IsNot Nothing, New ObjectParameter("JobName", jobName), New ObjectParameter("JobName", GetType(String)))

    Dim RowHeaderParameter As ObjectParameter = If(rowHeader IsNot Nothing, New ObjectParameter("RowHeader", rowHeader), New ObjectParameter("RowHeader", GetType(String)))

    ' Mac2CodeVersion is passed through as text, exactly like the other string arguments. No
    ' comparison or parsing of the value happens on this side.
    Dim Mac2CodeVersionParameter As ObjectParameter = If(mac2CodeVersion IsNot Nothing, New ObjectParameter("Mac2CodeVersion", mac2CodeVersion), New ObjectParameter("Mac2CodeVersion", GetType(String)))

    ' Nullable arguments are tested with HasValue instead of IsNot Nothing. With a value, the
    ' Nullable(Of Long) is boxed to a plain Long, so numOfDynamicVars = 3 produces an Int64
    ' parameter holding 3. Without a value, GetType(Long) gives an Int64 parameter with no value,
    ' which is sent as NULL. Zero counts as a value, so 0 is sent as 0, not NULL.
    Dim NumOfDynamicVarsParameter As ObjectParameter = If(numOfDynamicVars.HasValue, New ObjectParameter("NumOfDynamicVars", numOfDynamicVars), New ObjectParameter("NumOfDynamicVars", GetType(Long)))

    Dim PrimaryDrawingParameter As ObjectParameter = If(primaryDrawing IsNot Nothing, New ObjectParameter("PrimaryDrawing", primaryDrawing), New ObjectParameter("PrimaryDrawing", GetType(String)))

    Dim PrimaryPostParameter As ObjectParameter = If(primaryPost IsNot Nothing, New ObjectParameter("PrimaryPost", primaryPost), New ObjectParameter("PrimaryPost", GetType(String)))

    Dim SecondaryDrawingParameter As ObjectParameter = If(secondaryDrawing IsNot Nothing, New ObjectParameter("SecondaryDrawing", secondaryDrawing), New ObjectParameter("SecondaryDrawing", GetType(String)))

    Dim SecondaryPostParameter As ObjectParameter = If(secondaryPost IsNot Nothing, New ObjectParameter("SecondaryPost", secondaryPost), New ObjectParameter("SecondaryPost", GetType(String)))

    Dim DOITFileParameter As ObjectParameter = If(dOITFile IsNot Nothing, New ObjectParameter("DOITFile", dOITFile), New ObjectParameter("DOITFile", GetType(String)))

    ' The argument named empty is handled like every other string argument. Whatever text the
    ' caller supplies is forwarded as it is, and only Nothing turns into NULL.
    Dim emptyParameter As ObjectParameter = If(empty IsNot Nothing, New ObjectParameter("empty", empty), New ObjectParameter("empty", GetType(String)))

    ' For the Boolean flags, False is a real value. printNest = False sends False, and only a
    ' Nullable(Of Boolean) with no value sends NULL. Each flag can therefore reach the procedure
    ' in three distinct states: True, False and NULL.
    Dim PrintNestParameter As ObjectParameter = If(printNest.HasValue, New ObjectParameter("PrintNest", printNest), New ObjectParameter("PrintNest", GetType(Boolean)))

    Dim PrintSinglePartsParameter As ObjectParameter = If(printSingleParts.HasValue, New ObjectParameter("PrintSingleParts", printSingleParts), New ObjectParameter("PrintSingleParts", GetType(Boolean)))

    Dim PartNameRecNumParameter As ObjectParameter = If(partNameRecNum.HasValue, New ObjectParameter("PartNameRecNum", partNameRecNum), New ObjectParameter("PartNameRecNum", GetType(Boolean)))

    ' MeasurementSystem is declared as Integer, while several counters are Long. The GetType in
    ' the null branch uses the same CLR type as the boxed value in the other branch. As a result
    ' the parameter is declared with one type whether or not a value is supplied, and the same
    ' holds for each other parameter.
    Dim MeasurementSystemParameter As ObjectParameter = If(measurementSystem.HasValue, New ObjectParameter("MeasurementSystem", measurementSystem), New ObjectParameter("MeasurementSystem", GetType(Integer)))

    Dim NCCodeExtensionParameter As ObjectParameter = If(nCCodeExtension IsNot Nothing, New ObjectParameter("NCCodeExtension", nCCodeExtension), New ObjectParameter("NCCodeExtension", GetType(String)))

    Dim PrimaryDrawingScrapParameter As ObjectParameter = If(primaryDrawingScrap.HasValue, New ObjectParameter("PrimaryDrawingScrap", primaryDrawingScrap), New ObjectParameter("PrimaryDrawingScrap", GetType(Boolean)))

    Dim SecondaryDrawingScrapParameter As ObjectParameter = If(secondaryDrawingScrap.HasValue, New ObjectParameter("SecondaryDrawingScrap", secondaryDrawingScrap), New ObjectParameter("SecondaryDrawingScrap", GetType(Boolean)))

    ' The default printer and default material are passed as free text. No lookup against existing
    ' printers or materials happens before the call, so the string is stored as given.
    Dim DefaultACADPrinterParameter As ObjectParameter = If(defaultACADPrinter IsNot Nothing, New ObjectParameter("DefaultACADPrinter", defaultACADPrinter), New ObjectParameter("DefaultACADPrinter", GetType(String)))

    Dim DefaultMaterialParameter As ObjectParameter = If(defaultMaterial IsNot Nothing, New ObjectParameter("DefaultMaterial", defaultMaterial), New ObjectParameter("DefaultMaterial", GetType(String)))

    ' Both timestamps come from the caller. This method neither stamps the current time nor
    ' converts the Date's Kind, so a local time is passed exactly as supplied. A Date the store
    ' type cannot hold fails at ExecuteFunction, not here. Nothing sends NULL rather than a
    ' default date.
    Dim DateCreatedParameter As ObjectParameter = If(dateCreated.HasValue, New ObjectParameter("DateCreated", dateCreated), New ObjectParameter("DateCreated", GetType(Date)))

    ' DateUpdated is independent of DateCreated. Nothing here checks that the update time is later
    ' than or equal to the creation time, so any pair of values, or a NULL in either one, is
    ' forwarded.
    Dim DateUpdatedParameter As ObjectParameter = If(dateUpdated.HasValue, New ObjectParameter("DateUpdated", dateUpdated), New ObjectParameter("DateUpdated", GetType(Date)))

    ' DefaultQty is a Long, so negative and zero quantities pass through untouched. Any range rule
    ' for the quantity has to be applied by the caller or by the procedure.
    Dim DefaultQtyParameter As ObjectParameter = If(defaultQty.HasValue, New ObjectParameter("DefaultQty", defaultQty), New ObjectParameter("DefaultQty", GetType(Long)))

    ' The five NameSpace values are built one by one, and each is nullable on its own. For
    ' example, NameSpace1 = 4 with the other four left as Nothing sends 4 followed by four NULLs.
    ' No rule here makes later slots depend on earlier ones being filled.
    Dim NameSpace1Parameter As ObjectParameter = If(nameSpace1.HasValue, New ObjectParameter("NameSpace1", nameSpace1), New ObjectParameter("NameSpace1", GetType(Long)))

    Dim NameSpace2Parameter As ObjectParameter = If(nameSpace2.HasValue, New ObjectParameter("NameSpace2", nameSpace2), New ObjectParameter("NameSpace2", GetType(Long)))

    Dim NameSpace3Parameter As ObjectParameter = If(nameSpace3.HasValue, New ObjectParameter("NameSpace3", nameSpace3), New ObjectParameter("NameSpace3", GetType(Long)))

    Dim NameSpace4Parameter As ObjectParameter = If(nameSpace4.HasValue, New ObjectParameter("NameSpace4", nameSpace4), New ObjectParameter("NameSpace4", GetType(Long)))

    Dim NameSpace5Parameter As ObjectParameter = If(nameSpace5.HasValue, New ObjectParameter("NameSpace5", nameSpace5), New ObjectParameter("NameSpace5", GetType(Long)))

    Dim ImportedParameter As ObjectParameter = If(imported.HasValue, New ObjectParameter("Imported", imported), New ObjectParameter("Imported", GetType(Boolean)))

    Dim DXFLaserParameter As ObjectParameter = If(dXFLaser.HasValue, New ObjectParameter("DXFLaser", dXFLaser), New ObjectParameter("DXFLaser", GetType(Boolean)))

    Dim DontInventoryScrapParameter As ObjectParameter = If(dontInventoryScrap.HasValue, New ObjectParameter("DontInventoryScrap", dontInventoryScrap), New ObjectParameter("DontInventoryScrap", GetType(Boolean)))

    Dim SaveNestParameter As ObjectParameter = If(saveNest.HasValue, New ObjectParameter("SaveNest", saveNest), New ObjectParameter("SaveNest", GetType(Boolean)))

    Dim SaveAnestPartsParameter As ObjectParameter = If(saveAnestParts.HasValue, New ObjectParameter("SaveAnestParts", saveAnestParts), New ObjectParameter("SaveAnestParts", GetType(Boolean)))

    ' Delimiter values are Strings, so each may hold a single character or longer text. An empty
    ' delimiter is sent as an empty string, which stays distinct from the NULL that Nothing
    ' produces.
    Dim Delimiter2Parameter As ObjectParameter = If(delimiter2 IsNot Nothing, New ObjectParameter("Delimiter2", delimiter2), New ObjectParameter("Delimiter2", GetType(String)))

    Dim Delimiter3Parameter As ObjectParameter = If(delimiter3 IsNot Nothing, New ObjectParameter("Delimiter3", delimiter3), New ObjectParameter("Delimiter3", GetType(String)))

    Dim Delimiter4Parameter As ObjectParameter = If(delimiter4 IsNot Nothing, New ObjectParameter("Delimiter4", delimiter4), New ObjectParameter("Delimiter4", GetType(String)))

    Dim Delimiter5Parameter As ObjectParameter = If(delimiter5 IsNot Nothing, New ObjectParameter("Delimiter5", delimiter5), New ObjectParameter("Delimiter5", GetType(String)))

    ' LabelInfo1 to LabelInfo4 are built here, while LabelInfo5 to LabelInfo8 and LabelInfo9 to
    ' LabelInfo16 are built further down. Their positions in the final argument list follow the
    ' same scattered order as the signature. Adding another label slot therefore means inserting
    ' it at a matching point in the signature, here, and in the ExecuteFunction call.
    Dim LabelInfo1Parameter As ObjectParameter = If(labelInfo1 IsNot Nothing, New ObjectParameter("LabelInfo1", labelInfo1), New ObjectParameter("LabelInfo1", GetType(String)))

    Dim LabelInfo2Parameter As ObjectParameter = If(labelInfo2 IsNot Nothing, New ObjectParameter("LabelInfo2", labelInfo2), New ObjectParameter("LabelInfo2", GetType(String)))

    Dim LabelInfo3Parameter As ObjectParameter = If(labelInfo3 IsNot Nothing, New ObjectParameter("LabelInfo3", labelInfo3), New ObjectParameter("LabelInfo3", GetType(String)))

    Dim LabelInfo4Parameter As ObjectParameter = If(labelInfo4 IsNot Nothing, New ObjectParameter("LabelInfo4", labelInfo4), New ObjectParameter("LabelInfo4", GetType(String)))

    ' The CNCNameSpace group matches the NameSpace group above in type and null handling, but it
    ' uses its own parameter names. Values from one group therefore never fill the other, even
    ' when the numbers line up.
    Dim CNCNameSpace1Parameter As ObjectParameter = If(cNCNameSpace1.HasValue, New ObjectParameter("CNCNameSpace1", cNCNameSpace1), New ObjectParameter("CNCNameSpace1", GetType(Long)))

    Dim CNCNameSpace2Parameter As ObjectParameter = If(cNCNameSpace2.HasValue, New ObjectParameter("CNCNameSpace2", cNCNameSpace2), New ObjectParameter("CNCNameSpace2", GetType(Long)))

    Dim CNCNameSpace3Parameter As ObjectParameter = If(cNCNameSpace3.HasValue, New ObjectParameter("CNCNameSpace3", cNCNameSpace3), New ObjectParameter("CNCNameSpace3", GetType(Long)))

    Dim CNCNameSpace4Parameter As ObjectParameter = If(cNCNameSpace4.HasValue, New ObjectParameter("CNCNameSpace4", cNCNameSpace4), New ObjectParameter("CNCNameSpace4", GetType(Long)))

    Dim CNCNameSpace5Parameter As ObjectParameter = If(cNCNameSpace5.HasValue, New ObjectParameter("CNCNameSpace5", cNCNameSpace5), New ObjectParameter("CNCNameSpace5", GetType(Long)))

    Dim JobDescriptionParameter As ObjectParameter = If(jobDescription IsNot Nothing, New ObjectParameter("JobDescription", jobDescription), New ObjectParameter("JobDescription", GetType(String)))

    ' The SPCNCNameSpace names differ from the CNCNameSpace names only by their prefix.
    ' ExecuteFunction pairs parameters with the function import by these name strings, so an error
    ' in either prefix would send the value to the wrong procedure parameter or leave a parameter
    ' unmatched.
    Dim SPCNCNameSpace1Parameter As ObjectParameter = If(sPCNCNameSpace1.HasValue, New ObjectParameter("SPCNCNameSpace1", sPCNCNameSpace1), New ObjectParameter("SPCNCNameSpace1", GetType(Long)))

    Dim SPCNCNameSpace2Parameter As ObjectParameter = If(sPCNCNameSpace2.HasValue, New ObjectParameter("SPCNCNameSpace2", sPCNCNameSpace2), New ObjectParameter("SPCNCNameSpace2", GetType(Long)))

    Dim SPCNCNameSpace3Parameter As ObjectParameter = If(sPCNCNameSpace3.HasValue, New ObjectParameter("SPCNCNameSpace3", sPCNCNameSpace3), New ObjectParameter("SPCNCNameSpace3", GetType(Long)))

    Dim SPCNCNameSpace4Parameter As ObjectParameter = If(sPCNCNameSpace4.HasValue, New ObjectParameter("SPCNCNameSpace4", sPCNCNameSpace4), New ObjectParameter("SPCNCNameSpace4", GetType(Long)))

    Dim SPCNCNameSpace5Parameter As ObjectParameter = If(sPCNCNameSpace5.HasValue, New ObjectParameter("SPCNCNameSpace5", sPCNCNameSpace5), New ObjectParameter("SPCNCNameSpace5", GetType(Long)))

    ' UsePrimaryKnowDrawing and UsePrimaryPost are separate from the PrimaryDrawing and
    ' PrimaryPost strings built earlier. Nothing here makes the flag depend on the string, so a
    ' flag can be sent True while its matching string is NULL.
    Dim UsePrimaryKnowDrawingParameter As ObjectParameter = If(usePrimaryKnowDrawing.HasValue, New ObjectParameter("UsePrimaryKnowDrawing", usePrimaryKnowDrawing), New ObjectParameter("UsePrimaryKnowDrawing", GetType(Boolean)))

    Dim UsePrimaryPostParameter As ObjectParameter = If(usePrimaryPost.HasValue, New ObjectParameter("UsePrimaryPost", usePrimaryPost), New ObjectParameter("UsePrimaryPost", GetType(Boolean)))

    ' Template is handled exactly like the other flags. At this level it is just another nullable
    ' Boolean, and this method gives it no special treatment.
    Dim TemplateParameter As ObjectParameter = If(template.HasValue, New ObjectParameter("Template", template), New ObjectParameter("Template", GetType(Boolean)))

    Dim SaveGeometryParameter As ObjectParameter = If(saveGeometry.HasValue, New ObjectParameter("SaveGeometry", saveGeometry), New ObjectParameter("SaveGeometry", GetType(Boolean)))

    Dim RepeatedLayoutParameter As ObjectParameter = If(repeatedLayout.HasValue, New ObjectParameter("RepeatedLayout", repeatedLayout), New ObjectParameter("RepeatedLayout", GetType(Boolean)))

    Dim QtyPrintLabelParameter As ObjectParameter = If(qtyPrintLabel.HasValue, New ObjectParameter("QtyPrintLabel", qtyPrintLabel), New ObjectParameter("QtyPrintLabel", GetType(Boolean)))

    Dim PrintSingleBarCodeParameter As ObjectParameter = If(printSingleBarCode.HasValue, New ObjectParameter("PrintSingleBarCode", printSingleBarCode), New ObjectParameter("PrintSingleBarCode", GetType(Boolean)))

    Dim UseAnestDefaultsParameter As ObjectParameter = If(useAnestDefaults.HasValue, New ObjectParameter("UseAnestDefaults", useAnestDefaults), New ObjectParameter("UseAnestDefaults", GetType(Boolean)))

    Dim SecondShiftNameParameter As ObjectParameter = If(secondShiftName IsNot Nothing, New ObjectParameter("SecondShiftName", secondShiftName), New ObjectParameter("SecondShiftName", GetType(String)))

    ' PackingDirection is a Long code rather than an enumeration. Any Long is forwarded without a
    ' range check, including values that no caller expects.
    Dim PackingDirectionParameter As ObjectParameter = If(packingDirection.HasValue, New ObjectParameter("PackingDirection", packingDirection), New ObjectParameter("PackingDirection", GetType(Long)))

    Dim NestingStartParameter As ObjectParameter = If(nestingStart IsNot Nothing, New ObjectParameter("NestingStart", nestingStart), New ObjectParameter("NestingStart", GetType(String)))

    Dim LabelPartsParameter As ObjectParameter = If(labelParts.HasValue, New ObjectParameter("LabelParts", labelParts), New ObjectParameter("LabelParts", GetType(Boolean)))

    Dim LabelRepPartsParameter As ObjectParameter = If(labelRepParts.HasValue, New ObjectParameter("LabelRepParts", labelRepParts), New ObjectParameter("LabelRepParts", GetType(Boolean)))

    ' LabelTextSize is carried as a String, not as a number. The exact text the caller supplies,
    ' such as "2.5" or "2,5", is stored as written, because no parsing or culture conversion
    ' happens in this method.
    Dim LabelTextSizeParameter As ObjectParameter = If(labelTextSize IsNot Nothing, New ObjectParameter("LabelTextSize", labelTextSize), New ObjectParameter("LabelTextSize", GetType(String)))

    Dim SummaryReportParameter As ObjectParameter = If(summaryReport.HasValue, New ObjectParameter("SummaryReport", summaryReport), New ObjectParameter("SummaryReport", GetType(Boolean)))

    Dim SummaryTextSizeParameter As ObjectParameter = If(summaryTextSize IsNot Nothing, New ObjectParameter("SummaryTextSize", summaryTextSize), New ObjectParameter("SummaryTextSize", GetType(String)))

    ' Accuracy is a Long, while AccNDec further down is an Integer. Each one keeps its own
    ' declared type in both the value branch and the null branch.
    Dim AccuracyParameter As ObjectParameter = If(accuracy.HasValue, New ObjectParameter("Accuracy", accuracy), New ObjectParameter("Accuracy", GetType(Long)))

    Dim FileFormatParameter As ObjectParameter = If(fileFormat IsNot Nothing, New ObjectParameter("FileFormat", fileFormat), New ObjectParameter("FileFormat", GetType(String)))

    Dim ShapeDoneParameter As ObjectParameter = If(shapeDone.HasValue, New ObjectParameter("ShapeDone", shapeDone), New ObjectParameter("ShapeDone", GetType(Boolean)))

    ' SheetOrgin is used exactly as it is spelled, in the argument and in the parameter name
    ' string alike. The string must keep that spelling for the parameter to pair with the function
    ' import by name.
    Dim SheetOrginParameter As ObjectParameter = If(sheetOrgin.HasValue, New ObjectParameter("SheetOrgin", sheetOrgin), New ObjectParameter("SheetOrgin", GetType(Long)))

    Dim PartShapeDoneParameter As ObjectParameter = If(partShapeDone.HasValue, New ObjectParameter("PartShapeDone", partShapeDone), New ObjectParameter("PartShapeDone", GetType(Boolean)))

    Dim SheetNumberPersistParameter As ObjectParameter = If(sheetNumberPersist.HasValue, New ObjectParameter("SheetNumberPersist", sheetNumberPersist), New ObjectParameter("SheetNumberPersist", GetType(Boolean)))

    Dim PrintJobReportsParameter As ObjectParameter = If(printJobReports.HasValue, New ObjectParameter("PrintJobReports", printJobReports), New ObjectParameter("PrintJobReports", GetType(Boolean)))

    Dim StartPointLongParameter As ObjectParameter = If(startPointLong.HasValue, New ObjectParameter("StartPointLong", startPointLong), New ObjectParameter("StartPointLong", GetType(Boolean)))

    ' The Bridge flag and the bridge measurements that follow are independent parameters.
    ' BridgeWidth may be sent while Bridge is False or NULL, and no combination of them is
    ' rejected here.
    Dim BridgeParameter As ObjectParameter = If(bridge.HasValue, New ObjectParameter("Bridge", bridge), New ObjectParameter("Bridge", GetType(Boolean)))

    ' Decimal values are boxed as Decimal and keep their full scale on the .NET side. Any rounding
    ' to the precision or scale of the target column happens in the provider or the database, not
    ' in this method. With no value, GetType(Decimal) makes the parameter send NULL.
    Dim BridgeWidthParameter As ObjectParameter = If(bridgeWidth.HasValue, New ObjectParameter("BridgeWidth", bridgeWidth), New ObjectParameter("BridgeWidth", GetType(Decimal)))

    Dim MinCornerOffsetParameter As ObjectParameter = If(minCornerOffset.HasValue, New ObjectParameter("MinCornerOffset", minCornerOffset), New ObjectParameter("MinCornerOffset", GetType(Decimal)))

    Dim MinAngleParameter As ObjectParameter = If(minAngle.HasValue, New ObjectParameter("MinAngle", minAngle), New ObjectParameter("MinAngle", GetType(Decimal)))

    ' MinBridgePerPart has no lower bound here. A value of 0 or a negative number is sent as it
    ' is, and only Nothing becomes NULL.
    Dim MinBridgePerPartParameter As ObjectParameter = If(minBridgePerPart.HasValue, New ObjectParameter("MinBridgePerPart", minBridgePerPart), New ObjectParameter("MinBridgePerPart", GetType(Long)))

    Dim CodeAsSinglePartParameter As ObjectParameter = If(codeAsSinglePart.HasValue, New ObjectParameter("CodeAsSinglePart", codeAsSinglePart), New ObjectParameter("CodeAsSinglePart", GetType(Boolean)))

    Dim NestPartParameter As ObjectParameter = If(nestPart.HasValue, New ObjectParameter("NestPart", nestPart), New ObjectParameter("NestPart", GetType(Boolean)))

    Dim CommonLineParameter As ObjectParameter = If(commonLine.HasValue, New ObjectParameter("CommonLine", commonLine), New ObjectParameter("CommonLine", GetType(Boolean)))

    Dim NestAndCodeSinglePartParameter As ObjectParameter = If(nestAndCodeSinglePart.HasValue, New ObjectParameter("NestAndCodeSinglePart", nestAndCodeSinglePart), New ObjectParameter("NestAndCodeSinglePart", GetType(Boolean)))

    Dim RenameLayersParameter As ObjectParameter = If(renameLayers.HasValue, New ObjectParameter("RenameLayers", renameLayers), New ObjectParameter("RenameLayers", GetType(Boolean)))

    ' SmallArea and the later SmallDimension, SMX, ISML and ISMX size values are all nullable
    ' Decimals handled in the same way. They are not compared with one another before sending, so
    ' an area and its dimension can disagree.
    Dim SmallAreaParameter As ObjectParameter = If(smallArea.HasValue, New ObjectParameter("SmallArea", smallArea), New ObjectParameter("SmallArea", GetType(Decimal)))

    Dim SequenceSortParameter As ObjectParameter = If(sequenceSort.HasValue, New ObjectParameter("SequenceSort", sequenceSort), New ObjectParameter("SequenceSort", GetType(Long)))

    Dim CreateSummaryReportParameter As ObjectParameter = If(createSummaryReport.HasValue, New ObjectParameter("CreateSummaryReport", createSummaryReport), New ObjectParameter("CreateSummaryReport", GetType(Boolean)))

    ' DefaultFillerQty is separate from DefaultQty and has its own null state. One of them can be
    ' NULL while the other carries a value.
    Dim DefaultFillerQtyParameter As ObjectParameter = If(defaultFillerQty.HasValue, New ObjectParameter("DefaultFillerQty", defaultFillerQty), New ObjectParameter("DefaultFillerQty", GetType(Long)))

    Dim IsIrregularPartParameter As ObjectParameter = If(isIrregularPart.HasValue, New ObjectParameter("IsIrregularPart", isIrregularPart), New ObjectParameter("IsIrregularPart", GetType(Boolean)))

    Dim HasBacksidePartParameter As ObjectParameter = If(hasBacksidePart.HasValue, New ObjectParameter("HasBacksidePart", hasBacksidePart), New ObjectParameter("HasBacksidePart", GetType(Boolean)))

    Dim LabelInfo5Parameter As ObjectParameter = If(labelInfo5 IsNot Nothing, New ObjectParameter("LabelInfo5", labelInfo5), New ObjectParameter("LabelInfo5", GetType(String)))

    Dim LabelInfo6Parameter As ObjectParameter = If(labelInfo6 IsNot Nothing, New ObjectParameter("LabelInfo6", labelInfo6), New ObjectParameter("LabelInfo6", GetType(String)))

    Dim LabelInfo7Parameter As ObjectParameter = If(labelInfo7 IsNot Nothing, New ObjectParameter("LabelInfo7", labelInfo7), New ObjectParameter("LabelInfo7", GetType(String)))

    Dim LabelInfo8Parameter As ObjectParameter = If(labelInfo8 IsNot Nothing, New ObjectParameter("LabelInfo8", labelInfo8), New ObjectParameter("LabelInfo8", GetType(String)))

    Dim AssemblyUseMasterSettingsParameter As ObjectParameter = If(assemblyUseMasterSettings.HasValue, New ObjectParameter("AssemblyUseMasterSettings", assemblyUseMasterSettings), New ObjectParameter("AssemblyUseMasterSettings", GetType(Boolean)))

    ' The nest spacing, layouts-per-row and summary values are Strings, even where they look
    ' numeric. A value such as "10" arrives as text, and any conversion is left to the receiving
    ' side.
    Dim NestHorzSpacingParameter As ObjectParameter = If(nestHorzSpacing IsNot Nothing, New ObjectParameter("NestHorzSpacing", nestHorzSpacing), New ObjectParameter("NestHorzSpacing", GetType(String)))

    Dim NestVertSpacingParameter As ObjectParameter = If(nestVertSpacing IsNot Nothing, New ObjectParameter("NestVertSpacing", nestVertSpacing), New ObjectParameter("NestVertSpacing", GetType(String)))

    Dim NestLayoutsPerRowParameter As ObjectParameter = If(nestLayoutsPerRow IsNot Nothing, New ObjectParameter("NestLayoutsPerRow", nestLayoutsPerRow), New ObjectParameter("NestLayoutsPerRow", GetType(String)))

    Dim NestSummaryLocationParameter As ObjectParameter = If(nestSummaryLocation IsNot Nothing, New ObjectParameter("NestSummaryLocation", nestSummaryLocation), New ObjectParameter("NestSummaryLocation", GetType(String)))

    Dim NestSummaryLengthParameter As ObjectParameter = If(nestSummaryLength IsNot Nothing, New ObjectParameter("NestSummaryLength", nestSummaryLength), New ObjectParameter("NestSummaryLength", GetType(String)))

    Dim BacksideNestingParameter As ObjectParameter = If(backsideNesting.HasValue, New ObjectParameter("BacksideNesting", backsideNesting), New ObjectParameter("BacksideNesting", GetType(Boolean)))

    ' OpenCartControlCBOKey is a String key, forwarded as given. Nothing checks whether it refers
    ' to an existing entry.
    Dim OpenCartControlCBOKeyParameter As ObjectParameter = If(openCartControlCBOKey IsNot Nothing, New ObjectParameter("OpenCartControlCBOKey", openCartControlCBOKey), New ObjectParameter("OpenCartControlCBOKey", GetType(String)))

    ' AssemblyLabelsInheritSetting is a Long rather than a Boolean, so it can carry more than two
    ' states. Every Long value is passed on without checking.
    Dim AssemblyLabelsInheritSettingParameter As ObjectParameter = If(assemblyLabelsInheritSetting.HasValue, New ObjectParameter("AssemblyLabelsInheritSetting", assemblyLabelsInheritSetting), New ObjectParameter("AssemblyLabelsInheritSetting", GetType(Long)))

    Dim IsPartMultiplierEnabledParameter As ObjectParameter = If(isPartMultiplierEnabled.HasValue, New ObjectParameter("IsPartMultiplierEnabled", isPartMultiplierEnabled), New ObjectParameter("IsPartMultiplierEnabled", GetType(Boolean)))

    ' PartMultiplier is sent even when IsPartMultiplierEnabled is False, because the two are
    ' independent here. For example, IsPartMultiplierEnabled = False with PartMultiplier = 3 still
    ' sends 3 for the multiplier.
    Dim PartMultiplierParameter As ObjectParameter = If(partMultiplier.HasValue, New ObjectParameter("PartMultiplier", partMultiplier), New ObjectParameter("PartMultiplier", GetType(Integer)))

    Dim DisplayPointParameter As ObjectParameter = If(displayPoint.HasValue, New ObjectParameter("DisplayPoint", displayPoint), New ObjectParameter("DisplayPoint", GetType(Integer)))

    Dim IsTextDisplayLongEdgeParameter As ObjectParameter = If(isTextDisplayLongEdge.HasValue, New ObjectParameter("IsTextDisplayLongEdge", isTextDisplayLongEdge), New ObjectParameter("IsTextDisplayLongEdge", GetType(Boolean)))

    Dim IsTextDisplayPartRotationParameter As ObjectParameter = If(isTextDisplayPartRotation.HasValue, New ObjectParameter("IsTextDisplayPartRotation", isTextDisplayPartRotation), New ObjectParameter("IsTextDisplayPartRotation", GetType(Boolean)))

    Dim IsTextDisplayReduceScaleParameter As ObjectParameter = If(isTextDisplayReduceScale.HasValue, New ObjectParameter("IsTextDisplayReduceScale", isTextDisplayReduceScale), New ObjectParameter("IsTextDisplayReduceScale", GetType(Boolean)))

    ' The angle and scale-factor Decimals carry no unit or range check here. A scale factor of 0
    ' is a value and is sent as 0, while Nothing sends NULL.
    Dim ToleranceAngleParameter As ObjectParameter = If(toleranceAngle.HasValue, New ObjectParameter("ToleranceAngle", toleranceAngle), New ObjectParameter("ToleranceAngle", GetType(Decimal)))

    Dim LengthScaleFactorParameter As ObjectParameter = If(lengthScaleFactor.HasValue, New ObjectParameter("LengthScaleFactor", lengthScaleFactor), New ObjectParameter("LengthScaleFactor", GetType(Decimal)))

    Dim WidthScaleFactorParameter As ObjectParameter = If(widthScaleFactor.HasValue, New ObjectParameter("WidthScaleFactor", widthScaleFactor), New ObjectParameter("WidthScaleFactor", GetType(Decimal)))

    Dim AutoScaleFactorParameter As ObjectParameter = If(autoScaleFactor.HasValue, New ObjectParameter("AutoScaleFactor", autoScaleFactor), New ObjectParameter("AutoScaleFactor", GetType(Decimal)))

    Dim HorizontalOnlyParameter As ObjectParameter = If(horizontalOnly.HasValue, New ObjectParameter("HorizontalOnly", horizontalOnly), New ObjectParameter("HorizontalOnly", GetType(Boolean)))

    ' The cluster description fields are single Strings, including the location point, the normal
    ' vector and the rotation. Any coordinate structure inside them is not split or validated in
    ' this method.
    Dim ClusterNameParameter As ObjectParameter = If(clusterName IsNot Nothing, New ObjectParameter("ClusterName", clusterName), New ObjectParameter("ClusterName", GetType(String)))

    Dim ClusterLocationPointParameter As ObjectParameter = If(clusterLocationPoint IsNot Nothing, New ObjectParameter("ClusterLocationPoint", clusterLocationPoint), New ObjectParameter("ClusterLocationPoint", GetType(String)))

    Dim ClusterNormalVectorParameter As ObjectParameter = If(clusterNormalVector IsNot Nothing, New ObjectParameter("ClusterNormalVector", clusterNormalVector), New ObjectParameter("ClusterNormalVector", GetType(String)))

    Dim ClusterRotationParameter As ObjectParameter = If(clusterRotation IsNot Nothing, New ObjectParameter("ClusterRotation", clusterRotation), New ObjectParameter("ClusterRotation", GetType(String)))

    Dim ClusterExpansion1Parameter As ObjectParameter = If(clusterExpansion1 IsNot Nothing, New ObjectParameter("ClusterExpansion1", clusterExpansion1), New ObjectParameter("ClusterExpansion1", GetType(String)))

    Dim ClusterExpansion2Parameter As ObjectParameter = If(clusterExpansion2 IsNot Nothing, New ObjectParameter("ClusterExpansion2", clusterExpansion2), New ObjectParameter("ClusterExpansion2", GetType(String)))

    Dim ClusterPartsParameter As ObjectParameter = If(clusterParts.HasValue, New ObjectParameter("ClusterParts", clusterParts), New ObjectParameter("ClusterParts", GetType(Long)))

    ' RecordLocked is only a value written with the record. This method does no locking of its own
    ' and reads no existing lock state before the insert.
    Dim RecordLockedParameter As ObjectParameter = If(recordLocked.HasValue, New ObjectParameter("RecordLocked", recordLocked), New ObjectParameter("RecordLocked", GetType(Boolean)))

    Dim TNPOutputConfigParameter As ObjectParameter = If(tNPOutputConfig IsNot Nothing, New ObjectParameter("TNPOutputConfig", tNPOutputConfig), New ObjectParameter("TNPOutputConfig", GetType(String)))

    Dim SPCSmallPartZoneParameter As ObjectParameter = If(sPCSmallPartZone.HasValue, New ObjectParameter("SPCSmallPartZone", sPCSmallPartZone), New ObjectParameter("SPCSmallPartZone", GetType(Long)))

    Dim SPCPercentExtensionParameter As ObjectParameter = If(sPCPercentExtension.HasValue, New ObjectParameter("SPCPercentExtension", sPCPercentExtension), New ObjectParameter("SPCPercentExtension", GetType(Decimal)))

    ' AccNDec is declared as Integer. Its GetType therefore uses Integer, so a NULL AccNDec is
    ' declared with the same type as a filled one.
    Dim AccNDecParameter As ObjectParameter = If(accNDec.HasValue, New ObjectParameter("AccNDec", accNDec), New ObjectParameter("AccNDec", GetType(Integer)))

    Dim BridgeOverrideParameter As ObjectParameter = If(bridgeOverride IsNot Nothing, New ObjectParameter("BridgeOverride", bridgeOverride), New ObjectParameter("BridgeOverride", GetType(String)))

    Dim ClusterBridgeParameter As ObjectParameter = If(clusterBridge.HasValue, New ObjectParameter("ClusterBridge", clusterBridge), New ObjectParameter("ClusterBridge", GetType(Decimal)))

    ' ForceSquare and FlattenSpline are Integers rather than Booleans. Values other than 0 and 1
    ' are forwarded exactly as given.
    Dim ForceSquareParameter As ObjectParameter = If(forceSquare.HasValue, New ObjectParameter("ForceSquare", forceSquare), New ObjectParameter("ForceSquare", GetType(Integer)))

    Dim FlattenSplineParameter As ObjectParameter = If(flattenSpline.HasValue, New ObjectParameter("FlattenSpline", flattenSpline), New ObjectParameter("FlattenSpline", GetType(Integer)))

    Dim PIPNoCutLayerParameter As ObjectParameter = If(pIPNoCutLayer IsNot Nothing, New ObjectParameter("PIPNoCutLayer", pIPNoCutLayer), New ObjectParameter("PIPNoCutLayer", GetType(String)))

    Dim NestHeaderTextHeightParameter As ObjectParameter = If(nestHeaderTextHeight.HasValue, New ObjectParameter("NestHeaderTextHeight", nestHeaderTextHeight), New ObjectParameter("NestHeaderTextHeight", GetType(Decimal)))

    ' The PDF output flags are independent nullable Booleans. Any mix of True, False and NULL
    ' among them is accepted, and CombinePDFs below is an Integer that is not tied to them here.
    Dim PrintNestPDFParameter As ObjectParameter = If(printNestPDF.HasValue, New ObjectParameter("PrintNestPDF", printNestPDF), New ObjectParameter("PrintNestPDF", GetType(Boolean)))

    Dim PrintSinglePDFParameter As ObjectParameter = If(printSinglePDF.HasValue, New ObjectParameter("PrintSinglePDF", printSinglePDF), New ObjectParameter("PrintSinglePDF", GetType(Boolean)))

    Dim PrintMaterialUsagePDFParameter As ObjectParameter = If(printMaterialUsagePDF.HasValue, New ObjectParameter("PrintMaterialUsagePDF", printMaterialUsagePDF), New ObjectParameter("PrintMaterialUsagePDF", GetType(Boolean)))

    Dim CombinePDFsParameter As ObjectParameter = If(combinePDFs.HasValue, New ObjectParameter("CombinePDFs", combinePDFs), New ObjectParameter("CombinePDFs", GetType(Integer)))

    ' PinTrimAmount and the later PinTrimAmountX are both Strings with separate parameter names.
    ' Each one is null-checked on its own, so either can be NULL while the other has text.
    Dim PinTrimAmountParameter As ObjectParameter = If(pinTrimAmount IsNot Nothing, New ObjectParameter("PinTrimAmount", pinTrimAmount), New ObjectParameter("PinTrimAmount", GetType(String)))

    ' PIPEnabled is an Integer, not a Boolean. The PIP area, layer and minimum values that follow
    ' are sent whatever PIPEnabled holds, including when it is 0 or NULL.
    Dim PIPEnabledParameter As ObjectParameter = If(pIPEnabled.HasValue, New ObjectParameter("PIPEnabled", pIPEnabled), New ObjectParameter("PIPEnabled", GetType(Integer)))

    Dim PIPAreaParameter As ObjectParameter = If(pIPArea.HasValue, New ObjectParameter("PIPArea", pIPArea), New ObjectParameter("PIPArea", GetType(Decimal)))

    Dim PIPLayerParameter As ObjectParameter = If(pIPLayer IsNot Nothing, New ObjectParameter("PIPLayer", pIPLayer), New ObjectParameter("PIPLayer", GetType(String)))

    Dim PIPXMinParameter As ObjectParameter = If(pIPXMin.HasValue, New ObjectParameter("PIPXMin", pIPXMin), New ObjectParameter("PIPXMin", GetType(Decimal)))

    Dim PIPYMinParameter As ObjectParameter = If(pIPYMin.HasValue, New ObjectParameter("PIPYMin", pIPYMin), New ObjectParameter("PIPYMin", GetType(Decimal)))

    Dim PlotDirectionParameter As ObjectParameter = If(plotDirection.HasValue, New ObjectParameter("PlotDirection", plotDirection), New ObjectParameter("PlotDirection", GetType(Integer)))

    Dim GeometryScaleParameter As ObjectParameter = If(geometryScale.HasValue, New ObjectParameter("GeometryScale", geometryScale), New ObjectParameter("GeometryScale", GetType(Decimal)))

    ' SinglePrefix and SingleSuffix keep the empty-string versus NULL distinction. Passing ""
    ' stores an empty affix, while passing Nothing stores NULL.
    Dim SinglePrefixParameter As ObjectParameter = If(singlePrefix IsNot Nothing, New ObjectParameter("SinglePrefix", singlePrefix), New ObjectParameter("SinglePrefix", GetType(String)))

    Dim SingleSuffixParameter As ObjectParameter = If(singleSuffix IsNot Nothing, New ObjectParameter("SingleSuffix", singleSuffix), New ObjectParameter("SingleSuffix", GetType(String)))

    Dim SmallDimensionParameter As ObjectParameter = If(smallDimension.HasValue, New ObjectParameter("SmallDimension", smallDimension), New ObjectParameter("SmallDimension", GetType(Decimal)))

    Dim StartPointOverrideParameter As ObjectParameter = If(startPointOverride IsNot Nothing, New ObjectParameter("StartPointOverride", startPointOverride), New ObjectParameter("StartPointOverride", GetType(String)))

    ' SingleEdgeAllowance is an Integer. A negative allowance is forwarded unchanged.
    Dim SingleEdgeAllowanceParameter As ObjectParameter = If(singleEdgeAllowance.HasValue, New ObjectParameter("SingleEdgeAllowance", singleEdgeAllowance), New ObjectParameter("SingleEdgeAllowance", GetType(Integer)))

    Dim SingleSummaryReportParameter As ObjectParameter = If(singleSummaryReport.HasValue, New ObjectParameter("SingleSummaryReport", singleSummaryReport), New ObjectParameter("SingleSummaryReport", GetType(Boolean)))

    Dim EnableCutterBridgeParameter As ObjectParameter = If(enableCutterBridge.HasValue, New ObjectParameter("EnableCutterBridge", enableCutterBridge), New ObjectParameter("EnableCutterBridge", GetType(Boolean)))

    Dim SmallPartEdgeOffsetParameter As ObjectParameter = If(smallPartEdgeOffset.HasValue, New ObjectParameter("SmallPartEdgeOffset", smallPartEdgeOffset), New ObjectParameter("SmallPartEdgeOffset", GetType(Decimal)))

    Dim StaydownPIPBridgingParameter As ObjectParameter = If(staydownPIPBridging.HasValue, New ObjectParameter("StaydownPIPBridging", staydownPIPBridging), New ObjectParameter("StaydownPIPBridging", GetType(Integer)))

    Dim SMXAreaParameter As ObjectParameter = If(sMXArea.HasValue, New ObjectParameter("SMXArea", sMXArea), New ObjectParameter("SMXArea", GetType(Decimal)))

    Dim SMXDimensionParameter As ObjectParameter = If(sMXDimension.HasValue, New ObjectParameter("SMXDimension", sMXDimension), New ObjectParameter("SMXDimension", GetType(Decimal)))

    Dim FillerPackingControlParameter As ObjectParameter = If(fillerPackingControl.HasValue, New ObjectParameter("FillerPackingControl", fillerPackingControl), New ObjectParameter("FillerPackingControl", GetType(Boolean)))

    ' The SK minimum X and Y values are independent nullable Decimals. One may be sent while the
    ' other is NULL, and no check makes them form a valid pair.
    Dim SKMinimumXParameter As ObjectParameter = If(sKMinimumX.HasValue, New ObjectParameter("SKMinimumX", sKMinimumX), New ObjectParameter("SKMinimumX", GetType(Decimal)))

    Dim SKMinimumYParameter As ObjectParameter = If(sKMinimumY.HasValue, New ObjectParameter("SKMinimumY", sKMinimumY), New ObjectParameter("SKMinimumY", GetType(Decimal)))

    Dim SKCutoffControlParameter As ObjectParameter = If(sKCutoffControl.HasValue, New ObjectParameter("SKCutoffControl", sKCutoffControl), New ObjectParameter("SKCutoffControl", GetType(Boolean)))

    Dim PinTrimAmountXParameter As ObjectParameter = If(pinTrimAmountX IsNot Nothing, New ObjectParameter("PinTrimAmountX", pinTrimAmountX), New ObjectParameter("PinTrimAmountX", GetType(String)))

    Dim EnableMaterialTypeStackingParameter As ObjectParameter = If(enableMaterialTypeStacking.HasValue, New ObjectParameter("EnableMaterialTypeStacking", enableMaterialTypeStacking), New ObjectParameter("EnableMaterialTypeStacking", GetType(Boolean)))

    Dim BridgeRadiusParameter As ObjectParameter = If(bridgeRadius.HasValue, New ObjectParameter("BridgeRadius", bridgeRadius), New ObjectParameter("BridgeRadius", GetType(Decimal)))

    Dim ISMLAreaParameter As ObjectParameter = If(iSMLArea.HasValue, New ObjectParameter("ISMLArea", iSMLArea), New ObjectParameter("ISMLArea", GetType(Decimal)))

    Dim ISMLDimensionParameter As ObjectParameter = If(iSMLDimension.HasValue, New ObjectParameter("ISMLDimension", iSMLDimension), New ObjectParameter("ISMLDimension", GetType(Decimal)))

    Dim ISMXAreaParameter As ObjectParameter = If(iSMXArea.HasValue, New ObjectParameter("ISMXArea", iSMXArea), New ObjectParameter("ISMXArea", GetType(Decimal)))

    Dim ISMXDimensionParameter As ObjectParameter = If(iSMXDimension.HasValue, New ObjectParameter("ISMXDimension", iSMXDimension), New ObjectParameter("ISMXDimension", GetType(Decimal)))

    Dim RenameInsideLayersParameter As ObjectParameter = If(renameInsideLayers.HasValue, New ObjectParameter("RenameInsideLayers", renameInsideLayers), New ObjectParameter("RenameInsideLayers", GetType(Boolean)))

    ' LabelInfo9 to LabelInfo16 close out the label slots. Like the earlier ones, each is sent as
    ' NULL only when its argument is Nothing.
    Dim LabelInfo9Parameter As ObjectParameter = If(labelInfo9 IsNot Nothing, New ObjectParameter("LabelInfo9", labelInfo9), New ObjectParameter("LabelInfo9", GetType(String)))

    Dim LabelInfo10Parameter As ObjectParameter = If(labelInfo10 IsNot Nothing, New ObjectParameter("LabelInfo10", labelInfo10), New ObjectParameter("LabelInfo10", GetType(String)))

    Dim LabelInfo11Parameter As ObjectParameter = If(labelInfo11 IsNot Nothing, New ObjectParameter("LabelInfo11", labelInfo11), New ObjectParameter("LabelInfo11", GetType(String)))

    Dim LabelInfo12Parameter As ObjectParameter = If(labelInfo12 IsNot Nothing, New ObjectParameter("LabelInfo12", labelInfo12), New ObjectParameter("LabelInfo12", GetType(String)))

    Dim LabelInfo13Parameter As ObjectParameter = If(labelInfo13 IsNot Nothing, New ObjectParameter("LabelInfo13", labelInfo13), New ObjectParameter("LabelInfo13", GetType(String)))

    Dim LabelInfo14Parameter As ObjectParameter = If(labelInfo14 IsNot Nothing, New ObjectParameter("LabelInfo14", labelInfo14), New ObjectParameter("LabelInfo14", GetType(String)))

    Dim LabelInfo15Parameter As ObjectParameter = If(labelInfo15 IsNot Nothing, New ObjectParameter("LabelInfo15", labelInfo15), New ObjectParameter("LabelInfo15", GetType(String)))

    Dim LabelInfo16Parameter As ObjectParameter = If(labelInfo16 IsNot Nothing, New ObjectParameter("LabelInfo16", labelInfo16), New ObjectParameter("LabelInfo16", GetType(String)))

    Dim CreateFMAFileParameter As ObjectParameter = If(createFMAFile.HasValue, New ObjectParameter("CreateFMAFile", createFMAFile), New ObjectParameter("CreateFMAFile", GetType(Boolean)))

    ' NestMode and StockDisplayFilter are Integer codes. Any Integer, in range or not, reaches the
    ' procedure unchanged.
    Dim NestModeParameter As ObjectParameter = If(nestMode.HasValue, New ObjectParameter("NestMode", nestMode), New ObjectParameter("NestMode", GetType(Integer)))

    Dim StockDisplayFilterParameter As ObjectParameter = If(stockDisplayFilter.HasValue, New ObjectParameter("StockDisplayFilter", stockDisplayFilter), New ObjectParameter("StockDisplayFilter", GetType(Integer)))

    ' EnableNestingTaskSummary is the last parameter built and the last argument passed to
    ' ExecuteFunction. A new parameter must be added in the signature, built here, and appended to
    ' the call, so that all three places stay in step.
    Dim EnableNestingTaskSummaryParameter As ObjectParameter = If(enableNestingTaskSummary.HasValue, New ObjectParameter("EnableNestingTaskSummary", enableNestingTaskSummary), New ObjectParameter("EnableNestingTaskSummary", GetType(Boolean)))

    ' DbContext implements IObjectContextAdapter explicitly, so the cast is needed to reach the
    ' underlying ObjectContext. ExecuteFunction resolves "spInsertJobRecord" as a function import
    ' in the model and pairs each ObjectParameter with it by name. It opens the connection if
    ' needed, runs the procedure and returns the affected-row count reported by the provider,
    ' which can be -1 if the procedure suppresses counts. Provider errors arrive wrapped in an
    ' Entity Framework exception. A DbContext instance does not support concurrent calls, so calls
    ' must not overlap on one instance.
    Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertJobRecord", JobGUIDParameter, FolderGUIDParameter, JobNameParameter, RowHeaderParameter, Mac2CodeVersionParameter, NumOfDynamicVarsParameter, PrimaryDrawingParameter, PrimaryPostParameter, SecondaryDrawingParameter, SecondaryPostParameter, DOITFileParameter, emptyParameter, PrintNestParameter, PrintSinglePartsParameter, PartNameRecNumParameter, MeasurementSystemParameter, NCCodeExtensionParameter, PrimaryDrawingScrapParameter, SecondaryDrawingScrapParameter, DefaultACADPrinterParameter, DefaultMaterialParameter, DateCreatedParameter, DateUpdatedParameter, DefaultQtyParameter, NameSpace1Parameter, NameSpace2Parameter, NameSpace3Parameter, NameSpace4Parameter, NameSpace5Parameter, ImportedParameter, DXFLaserParameter, DontInventoryScrapParameter, SaveNestParameter, SaveAnestPartsParameter, Delimiter2Parameter, Delimiter3Parameter, Delimiter4Parameter, Delimiter5Parameter, LabelInfo1Parameter, LabelInfo2Parameter, LabelInfo3Parameter, LabelInfo4Parameter, CNCNameSpace1Parameter, CNCNameSpace2Parameter, CNCNameSpace3Parameter, CNCNameSpace4Parameter, CNCNameSpace5Parameter, JobDescriptionParameter, SPCNCNameSpace1Parameter, SPCNCNameSpace2Parameter, SPCNCNameSpace3Parameter, SPCNCNameSpace4Parameter, SPCNCNameSpace5Parameter, UsePrimaryKnowDrawingParameter, UsePrimaryPostParameter, TemplateParameter, SaveGeometryParameter, RepeatedLayoutParameter, QtyPrintLabelParameter, PrintSingleBarCodeParameter, UseAnestDefaultsParameter, SecondShiftNameParameter, PackingDirectionParameter, NestingStartParameter, LabelPartsParameter, LabelRepPartsParameter, LabelTextSizeParameter, SummaryReportParameter, SummaryTextSizeParameter, AccuracyParameter, FileFormatParameter, ShapeDoneParameter, SheetOrginParameter, PartShapeDoneParameter, SheetNumberPersistParameter, PrintJobReportsParameter, StartPointLongParameter, BridgeParameter, BridgeWidthParameter, MinCornerOffsetParameter, MinAngleParameter, MinBridgePerPartParameter, CodeAsSinglePartParameter, NestPartParameter, CommonLineParameter, NestAndCodeSinglePartParameter, RenameLayersParameter, SmallAreaParameter, SequenceSortParameter, CreateSummaryReportParameter, DefaultFillerQtyParameter, IsIrregularPartParameter, HasBacksidePartParameter, LabelInfo5Parameter, LabelInfo6Parameter, LabelInfo7Parameter, LabelInfo8Parameter, AssemblyUseMasterSettingsParameter, NestHorzSpacingParameter, NestVertSpacingParameter, NestLayoutsPerRowParameter, NestSummaryLocationParameter, NestSummaryLengthParameter, BacksideNestingParameter, OpenCartControlCBOKeyParameter, AssemblyLabelsInheritSettingParameter, IsPartMultiplierEnabledParameter, PartMultiplierParameter, DisplayPointParameter, IsTextDisplayLongEdgeParameter, IsTextDisplayPartRotationParameter, IsTextDisplayReduceScaleParameter, ToleranceAngleParameter, LengthScaleFactorParameter, WidthScaleFactorParameter, AutoScaleFactorParameter, HorizontalOnlyParameter, ClusterNameParameter, ClusterLocationPointParameter, ClusterNormalVectorParameter, ClusterRotationParameter, ClusterExpansion1Parameter, ClusterExpansion2Parameter, ClusterPartsParameter, RecordLockedParameter, TNPOutputConfigParameter, SPCSmallPartZoneParameter, SPCPercentExtensionParameter, AccNDecParameter, BridgeOverrideParameter, ClusterBridgeParameter, ForceSquareParameter, FlattenSplineParameter, PIPNoCutLayerParameter, NestHeaderTextHeightParameter, PrintNestPDFParameter, PrintSinglePDFParameter, PrintMaterialUsagePDFParameter, CombinePDFsParameter, PinTrimAmountParameter, PIPEnabledParameter, PIPAreaParameter, PIPLayerParameter, PIPXMinParameter, PIPYMinParameter, PlotDirectionParameter, GeometryScaleParameter, SinglePrefixParameter, SingleSuffixParameter, SmallDimensionParameter, StartPointOverrideParameter, SingleEdgeAllowanceParameter, SingleSummaryReportParameter, EnableCutterBridgeParameter, SmallPartEdgeOffsetParameter, StaydownPIPBridgingParameter, SMXAreaParameter, SMXDimensionParameter, FillerPackingControlParameter, SKMinimumXParameter, SKMinimumYParameter, SKCutoffControlParameter, PinTrimAmountXParameter, EnableMaterialTypeStackingParameter, BridgeRadiusParameter, ISMLAreaParameter, ISMLDimensionParameter, ISMXAreaParameter, ISMXDimensionParameter, RenameInsideLayersParameter, LabelInfo9Parameter, LabelInfo10Parameter, LabelInfo11Parameter, LabelInfo12Parameter, LabelInfo13Parameter, LabelInfo14Parameter, LabelInfo15Parameter, LabelInfo16Parameter, CreateFMAFileParameter, NestModeParameter, StockDisplayFilterParameter, EnableNestingTaskSummaryParameter)
  End Function

End Class
