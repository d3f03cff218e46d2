Option Strict Off
Imports System
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Sends one complete job settings row to the stored procedure spUpdateJobRecord, with one
    ''' named parameter per argument. No argument is checked, trimmed, clamped or cross-validated
    ''' here. Zero, negative, empty or out-of-range values reach the procedure exactly as passed.
    ''' Nothing here makes the call a partial update. Whatever the procedure does with a null, every
    ''' argument the caller leaves as Nothing is sent as a null, not skipped.
    ''' </summary>
    Public Overridable Function spUpdateJobRecord(jobGUID As String, folderGUID As String, jobName As String, rowHeader As String, mac2CodeVersion As String, numOfDynamicVars As Nullable(Of Long), primaryDrawing As String, primaryPost As String, secondaryDrawing As String, secondaryPost As String, dOITFile As String, empty As String, printNest As Nullable(Of Boolean), printSingleParts As Nullable(Of Boolean), partNameRecNum As Nullable(Of Boolean), measurementSystem As Nullable(Of Integer), nCCodeExtension As String, primaryDrawingScrap As Nullable(Of Boolean), secondaryDrawingScrap As Nullable(Of Boolean), defaultACADPrinter As String, defaultMaterial As String, dateCreated As Nullable(Of Date), dateUpdated As Nullable(Of Date), defaultQty As Nullable(Of Long), nameSpace1 As Nullable(Of Long), nameSpace2 As Nullable(Of Long), nameSpace3 As Nullable(Of Long), nameSpace4 As Nullable(Of Long), nameSpace5 As Nullable(Of Long), imported As Nullable(Of Boolean), dXFLaser As Nullable(Of Boolean), dontInventoryScrap As Nullable(Of Boolean), saveNest As Nullable(Of Boolean), saveAnestParts As Nullable(Of Boolean), delimiter2 As String, delimiter3 As String, delimiter4 As String, delimiter5 As String, labelInfo1 As String, labelInfo2 As String, labelInfo3 As String, labelInfo4 As String, cNCNameSpace1 As Nullable(Of Long), cNCNameSpace2 As Nullable(Of Long), cNCNameSpace3 As Nullable(Of Long), cNCNameSpace4 As Nullable(Of Long), cNCNameSpace5 As Nullable(Of Long), jobDescription As String, sPCNCNameSpace1 As Nullable(Of Long), sPCNCNameSpace2 As Nullable(Of Long), sPCNCNameSpace3 As Nullable(Of Long), sPCNCNameSpace4 As Nullable(Of Long), sPCNCNameSpace5 As Nullable(Of Long), usePrimaryKnowDrawing As Nullable(Of Boolean), usePrimaryPost As Nullable(Of Boolean), template As Nullable(Of Boolean), saveGeometry As Nullable(Of Boolean), repeatedLayout As Nullable(Of Boolean), qtyPrintLabel As Nullable(Of Boolean), printSingleBarCode As Nullable(Of Boolean), useAnestDefaults As Nullable(Of Boolean), secondShiftName As String, packingDirection As Nullable(Of Long), nestingStart As String, labelParts As Nullable(Of Boolean), labelRepParts As Nullable(Of Boolean), labelTextSize As String, summaryReport As Nullable(Of Boolean), summaryTextSize As String, accuracy As Nullable(Of Long), fileFormat As String, shapeDone As Nullable(Of Boolean), sheetOrgin As Nullable(Of Long), partShapeDone As Nullable(Of Boolean), sheetNumberPersist As Nullable(Of Boolean), printJobReports As Nullable(Of Boolean), startPointLong As Nullable(Of Boolean), bridge As Nullable(Of Boolean), bridgeWidth As Nullable(Of Decimal), minCornerOffset As Nullable(Of Decimal), minAngle As Nullable(Of Decimal), minBridgePerPart As Nullable(Of Long), codeAsSinglePart As Nullable(Of Boolean), nestPart As Nullable(Of Boolean), commonLine As Nullable(Of Boolean), nestAndCodeSinglePart As Nullable(Of Boolean), renameLayers As Nullable(Of Boolean), smallArea As Nullable(Of Decimal), sequenceSort As Nullable(Of Long), createSummaryReport As Nullable(Of Boolean), defaultFillerQty As Nullable(Of Long), isIrregularPart As Nullable(Of Boolean), hasBacksidePart As Nullable(Of Boolean), labelInfo5 As String, labelInfo6 As String, labelInfo7 As String, labelInfo8 As String, assemblyUseMasterSettings As Nullable(Of Boolean), nestHorzSpacing As String, nestVertSpacing As String, nestLayoutsPerRow As String, nestSummaryLocation As String, nestSummaryLength As String, backsideNesting As Nullable(Of Boolean), openCartControlCBOKey As String, assemblyLabelsInheritSetting As Nullable(Of Long), isPartMultiplierEnabled As Nullable(Of Boolean), partMultiplier As Nullable(Of Integer), displayPoint As Nullable(Of Integer), isTextDisplayLongEdge As Nullable(Of Boolean), isTextDisplayPartRotation As Nullable(Of Boolean), isTextDisplayReduceScale As Nullable(Of Boolean), toleranceAngle As Nullable(Of Decimal), lengthScaleFactor As Nullable(Of Decimal), widthScaleFactor As Nullable(Of Decimal), autoScaleFactor As Nullable(Of Decimal), horizontalOnly As Nullable(Of Boolean), clusterName As String, clusterLocationPoint As String, clusterNormalVector As String, clusterRotation As String, clusterExpansion1 As String, clusterExpansion2 As String, clusterParts As Nullable(Of Long), tNPOutputConfig As String, sPCSmallPartZone As Nullable(Of Long), sPCPercentExtension As Nullable(Of Decimal), accNDec As Nullable(Of Integer), bridgeOverride As String, clusterBridge As Nullable(Of Decimal), forceSquare As Nullable(Of Integer), flattenSpline As Nullable(Of Integer), pIPNoCutLayer As String, nestHeaderTextHeight As Nullable(Of Decimal), printNestPDF As Nullable(Of Boolean), printSinglePDF As Nullable(Of Boolean), printMaterialUsagePDF As Nullable(Of Boolean), combinePDFs As Nullable(Of Integer), pinTrimAmount As String, pIPEnabled As Nullable(Of Integer), pIPArea As Nullable(Of Decimal), pIPLayer As String, pIPXMin As Nullable(Of Decimal), pIPYMin As Nullable(Of Decimal), plotDirection As Nullable(Of Integer), geometryScale As Nullable(Of Decimal), singlePrefix As String, singleSuffix As String, smallDimension As Nullable(Of Decimal), startPointOverride As String, singleEdgeAllowance As Nullable(Of Integer), singleSummaryReport As Nullable(Of Boolean), enableCutterBridge As Nullable(Of Boolean), smallPartEdgeOffset As Nullable(Of Decimal), staydownPIPBridging As Nullable(Of Integer), sMXArea As Nullable(Of Decimal), sMXDimension As Nullable(Of Decimal), fillerPackingControl As Nullable(Of Boolean), sKMinimumX As Nullable(Of Decimal), sKMinimumY As Nullable(Of Decimal), sKCutoffControl As Nullable(Of Boolean), pinTrimAmountX As String, enableMaterialTypeStacking As Nullable(Of Boolean), bridgeRadius As Nullable(Of Decimal), iSMLArea As Nullable(Of Decimal), iSMLDimension As Nullable(Of Decimal), iSMXArea As Nullable(Of Decimal), iSMXDimension As Nullable(Of Decimal), renameInsideLayers As Nullable(Of Boolean), labelInfo9 As String, labelInfo10 As String, labelInfo11 As String, labelInfo12 As String, labelInfo13 As String, labelInfo14 As String, labelInfo15 As String, labelInfo16 As String, createFMAFile As Nullable(Of Boolean), nestMode As Nullable(Of Integer), stockDisplayFilter As Nullable(Of Integer), enableNestingTaskSummary As Nullable(Of Boolean)) As Integer

        ' Every argument gets its own ObjectParameter variable, declared here without a value and
        ' assigned in exactly one branch of the If that follows. Because both branches assign it,
        ' each variable holds a parameter by the time the ExecuteFunction call at the end reads
        ' it. That call reaches the ObjectContext behind this DbContext through the
        ' IObjectContextAdapter cast, because DbContext itself has no ExecuteFunction method.
        ' Since the method is Overridable, a derived context can replace the whole call.
        Dim jobGUIDParameter As ObjectParameter
        ' jobGUID is handled as text and never parsed into a Guid here. Braces, letter case and
        ' surrounding spaces all reach the procedure exactly as the caller wrote them, and a
        ' malformed identifier is not caught in this method.
        If jobGUID IsNot Nothing Then
            ' Only Nothing takes the null branch. An empty string is not Nothing, so "" is sent as
            ' an empty string, not a null. This holds for every String argument in this method.
            jobGUIDParameter = New ObjectParameter("JobGUID", jobGUID)
        Else
            ' The ObjectParameter(name, Type) overload creates a parameter with no value but a
            ' known CLR type. That is how a null is sent while the parameter still has a type the
            ' provider can map. The value overload infers its type from the value, so it cannot be
            ' used with Nothing.
            jobGUIDParameter = New ObjectParameter("JobGUID", GetType(String))
        End If

        ' FolderGUID is built independently of JobGUID. A Nothing folder with a filled job, or the
        ' reverse, sends one null and one value, and the two identifiers are never compared here.
        Dim folderGUIDParameter As ObjectParameter
        If folderGUID IsNot Nothing Then
            ' The string literal "FolderGUID", not the VB argument name folderGUID, is what binds
            ' to the procedure parameter. Renaming the argument changes nothing at the database
            ' side, while editing the literal changes which parameter receives the value. The same
            ' holds for every block in this method.
            folderGUIDParameter = New ObjectParameter("FolderGUID", folderGUID)
        Else
            ' Example: folderGUID = Nothing gives an ObjectParameter named FolderGUID whose Value
            ' is Nothing and whose ParameterType is String. A typed null is sent, and the
            ' parameter is not dropped from the call.
            folderGUIDParameter = New ObjectParameter("FolderGUID", GetType(String))
        End If

        ' JobName is not trimmed or shortened here. A name of "  Job  " keeps its leading and
        ' trailing spaces, and a name longer than the column allows is not cut down by this
        ' method.
        Dim jobNameParameter As ObjectParameter
        If jobName IsNot Nothing Then
            jobNameParameter = New ObjectParameter("JobName", jobName)
        Else
            jobNameParameter = New ObjectParameter("JobName", GetType(String))
        End If

        ' RowHeader follows the plain String pattern. Text made only of spaces is not Nothing, so
        ' it takes the value branch and is sent as those spaces.
        Dim rowHeaderParameter As ObjectParameter
        If rowHeader IsNot Nothing Then
            rowHeaderParameter = New ObjectParameter("RowHeader", rowHeader)
        Else
            rowHeaderParameter = New ObjectParameter("RowHeader", GetType(String))
        End If

        ' Mac2CodeVersion is passed as a String, so a version such as "1.10" keeps its text form.
        ' No numeric comparison or normalisation happens here, and "1.1" and "1.10" are two
        ' different values to this method.
        Dim mac2CodeVersionParameter As ObjectParameter
        If mac2CodeVersion IsNot Nothing Then
            mac2CodeVersionParameter = New ObjectParameter("Mac2CodeVersion", mac2CodeVersion)
        Else
            mac2CodeVersionParameter = New ObjectParameter("Mac2CodeVersion", GetType(String))
        End If

        Dim numOfDynamicVarsParameter As ObjectParameter
        ' Nullable arguments are tested with HasValue, not IsNot Nothing. When a value is present,
        ' the Nullable is boxed to its underlying Long, so the parameter type becomes Long, the
        ' same as in the null branch below.
        If numOfDynamicVars.HasValue Then
            ' In VB, a caller who passes a plain Long variable gets an implicit conversion to a
            ' Nullable that has a value. A Long left at its default of 0 therefore arrives here
            ' with HasValue True and is sent as 0. Only an empty Nullable, or a literal Nothing
            ' written at the call, reaches the Else branch.
            numOfDynamicVarsParameter = New ObjectParameter("NumOfDynamicVars", numOfDynamicVars)
        Else
            ' GetType(Long) keeps the null parameter's type the same as the filled one. If this
            ' type differs from the function import's declared type, the call breaks for that
            ' argument only when it is null, which is easy to miss in testing.
            numOfDynamicVarsParameter = New ObjectParameter("NumOfDynamicVars", GetType(Long))
        End If

        ' PrimaryDrawing, PrimaryPost, SecondaryDrawing and SecondaryPost are four unrelated
        ' parameters in this method. Nothing copies a primary value into its secondary counterpart
        ' when the secondary argument is Nothing.
        Dim primaryDrawingParameter As ObjectParameter
        If primaryDrawing IsNot Nothing Then
            primaryDrawingParameter = New ObjectParameter("PrimaryDrawing", primaryDrawing)
        Else
            ' A Nothing primaryDrawing still produces a PrimaryDrawing parameter in the
            ' ExecuteFunction list, typed as String with no value, so the procedure receives that
            ' parameter in every call.
            primaryDrawingParameter = New ObjectParameter("PrimaryDrawing", GetType(String))
        End If

        ' PrimaryPost is text sent unchanged. It is not tied to the UsePrimaryPost flag built
        ' later, so a True flag with a Nothing post, or a post with a False flag, is sent as is.
        Dim primaryPostParameter As ObjectParameter
        If primaryPost IsNot Nothing Then
            primaryPostParameter = New ObjectParameter("PrimaryPost", primaryPost)
        Else
            primaryPostParameter = New ObjectParameter("PrimaryPost", GetType(String))
        End If

        ' SecondaryDrawing is independent of PrimaryDrawing. Passing the same text for both is not
        ' rejected or deduplicated here.
        Dim secondaryDrawingParameter As ObjectParameter
        If secondaryDrawing IsNot Nothing Then
            secondaryDrawingParameter = New ObjectParameter("SecondaryDrawing", secondaryDrawing)
        Else
            secondaryDrawingParameter = New ObjectParameter("SecondaryDrawing", GetType(String))
        End If

        ' SecondaryPost mirrors PrimaryPost in form only. The two values come from separate
        ' arguments and are never compared.
        Dim secondaryPostParameter As ObjectParameter
        If secondaryPost IsNot Nothing Then
            secondaryPostParameter = New ObjectParameter("SecondaryPost", secondaryPost)
        Else
            secondaryPostParameter = New ObjectParameter("SecondaryPost", GetType(String))
        End If

        ' The argument dOITFile maps to the literal "DOITFile". Only the case of the first letter
        ' differs, and the literal decides the binding, so the argument's spelling can change
        ' without any effect on the call.
        Dim dOITFileParameter As ObjectParameter
        If dOITFile IsNot Nothing Then
            dOITFileParameter = New ObjectParameter("DOITFile", dOITFile)
        Else
            dOITFileParameter = New ObjectParameter("DOITFile", GetType(String))
        End If

        ' Whatever its name suggests, empty is handled like every other String argument. Only
        ' Nothing takes the null branch, so a caller who passes text sends that text under this
        ' parameter.
        Dim emptyParameter As ObjectParameter
        If empty IsNot Nothing Then
            ' The parameter name "empty" is lower-case, unlike every other name here. It must stay
            ' spelled exactly this way to bind to the function import.
            emptyParameter = New ObjectParameter("empty", empty)
        Else
            ' Both branches use the same lower-case literal "empty". If one branch were spelled
            ' differently, the parameter would carry a different name depending on whether a value
            ' was passed.
            emptyParameter = New ObjectParameter("empty", GetType(String))
        End If

        ' PrintNest is tri-state as sent: True, False, or a typed null when printNest is Nothing.
        ' A False here is a real value and is not turned into a null. A plain Boolean variable
        ' passed by the caller always has a value, so it can never produce the null.
        Dim printNestParameter As ObjectParameter
        If printNest.HasValue Then
            printNestParameter = New ObjectParameter("PrintNest", printNest)
        Else
            ' GetType(Boolean) matches the type that a boxed True or False has in the value
            ' branch, so PrintNest is a Boolean parameter whichever branch runs.
            printNestParameter = New ObjectParameter("PrintNest", GetType(Boolean))
        End If

        ' PrintSingleParts is independent of PrintNest. Any mix of True, False and null across the
        ' two flags is sent, because neither block reads the other argument.
        Dim printSinglePartsParameter As ObjectParameter
        If printSingleParts.HasValue Then
            printSinglePartsParameter = New ObjectParameter("PrintSingleParts", printSingleParts)
        Else
            printSinglePartsParameter = New ObjectParameter("PrintSingleParts", GetType(Boolean))
        End If

        ' PartNameRecNum is declared Nullable(Of Boolean), so only True, False or null can be sent
        ' under this name.
        Dim partNameRecNumParameter As ObjectParameter
        If partNameRecNum.HasValue Then
            partNameRecNumParameter = New ObjectParameter("PartNameRecNum", partNameRecNum)
        Else
            partNameRecNumParameter = New ObjectParameter("PartNameRecNum", GetType(Boolean))
        End If

        ' MeasurementSystem is an Integer code sent as is. No set of allowed values is checked
        ' here, so, for example, measurementSystem = 7 becomes an Integer parameter holding 7.
        Dim measurementSystemParameter As ObjectParameter
        If measurementSystem.HasValue Then
            measurementSystemParameter = New ObjectParameter("MeasurementSystem", measurementSystem)
        Else
            ' The null branch uses GetType(Integer), not GetType(Long), matching the Nullable(Of
            ' Integer) argument. A different type in one branch would give this parameter a type
            ' that depends on whether a value was passed.
            measurementSystemParameter = New ObjectParameter("MeasurementSystem", GetType(Integer))
        End If

        ' NCCodeExtension is typed text. A leading dot, or its absence, is kept exactly, so ".nc"
        ' and "nc" reach the procedure as different strings.
        Dim nCCodeExtensionParameter As ObjectParameter
        If nCCodeExtension IsNot Nothing Then
            nCCodeExtensionParameter = New ObjectParameter("NCCodeExtension", nCCodeExtension)
        Else
            nCCodeExtensionParameter = New ObjectParameter("NCCodeExtension", GetType(String))
        End If

        ' PrimaryDrawingScrap and SecondaryDrawingScrap are flags separate from the PrimaryDrawing
        ' and SecondaryDrawing strings. A scrap flag is sent even when its drawing argument is
        ' Nothing, and neither is checked against the other.
        Dim primaryDrawingScrapParameter As ObjectParameter
        If primaryDrawingScrap.HasValue Then
            primaryDrawingScrapParameter = New ObjectParameter("PrimaryDrawingScrap", primaryDrawingScrap)
        Else
            primaryDrawingScrapParameter = New ObjectParameter("PrimaryDrawingScrap", GetType(Boolean))
        End If

        Dim secondaryDrawingScrapParameter As ObjectParameter
        If secondaryDrawingScrap.HasValue Then
            secondaryDrawingScrapParameter = New ObjectParameter("SecondaryDrawingScrap", secondaryDrawingScrap)
        Else
            secondaryDrawingScrapParameter = New ObjectParameter("SecondaryDrawingScrap", GetType(Boolean))
        End If

        ' DefaultACADPrinter is passed as text only. Nothing in this method checks that a printer
        ' by that name exists or can be reached.
        Dim defaultACADPrinterParameter As ObjectParameter
        If defaultACADPrinter IsNot Nothing Then
            defaultACADPrinterParameter = New ObjectParameter("DefaultACADPrinter", defaultACADPrinter)
        Else
            defaultACADPrinterParameter = New ObjectParameter("DefaultACADPrinter", GetType(String))
        End If

        ' DefaultMaterial is sent as text with no lookup against any material list in this method,
        ' so an unknown material name is passed through.
        Dim defaultMaterialParameter As ObjectParameter
        If defaultMaterial IsNot Nothing Then
            defaultMaterialParameter = New ObjectParameter("DefaultMaterial", defaultMaterial)
        Else
            defaultMaterialParameter = New ObjectParameter("DefaultMaterial", GetType(String))
        End If

        ' A caller holding a plain Date variable that was never set passes Date.MinValue, which
        ' converts to a Nullable with a value. That date is then sent, not a null. Only an empty
        ' Nullable(Of Date), or a literal Nothing written at the call, reaches the null branch
        ' below.
        Dim dateCreatedParameter As ObjectParameter
        ' Neither timestamp is filled in or defaulted here. A caller that passes Nothing for
        ' DateCreated or DateUpdated sends a null, and the Date value is sent as given, with no
        ' time-zone conversion.
        If dateCreated.HasValue Then
            ' The boxed value is a Date, which is System.DateTime, so the parameter type is
            ' DateTime and it carries the time of day as well as the day.
            dateCreatedParameter = New ObjectParameter("DateCreated", dateCreated)
        Else
            ' GetType(Date) is the same type as GetType(DateTime), so a null DateCreated has the
            ' same parameter type as a filled one.
            dateCreatedParameter = New ObjectParameter("DateCreated", GetType(Date))
        End If

        ' DateUpdated is not compared with DateCreated here. An update date earlier than the
        ' creation date, or equal to it, is sent unchanged.
        Dim dateUpdatedParameter As ObjectParameter
        If dateUpdated.HasValue Then
            dateUpdatedParameter = New ObjectParameter("DateUpdated", dateUpdated)
        Else
            dateUpdatedParameter = New ObjectParameter("DateUpdated", GetType(Date))
        End If

        ' DefaultQty is sent as given. Zero or a negative quantity is not rejected here.
        Dim defaultQtyParameter As ObjectParameter
        If defaultQty.HasValue Then
            ' DefaultQty is a Long, so a quantity beyond the Integer range, such as 3000000000, is
            ' accepted and boxed as a Long rather than overflowing here.
            defaultQtyParameter = New ObjectParameter("DefaultQty", defaultQty)
        Else
            defaultQtyParameter = New ObjectParameter("DefaultQty", GetType(Long))
        End If

        ' The five NameSpace values, the five CNCNameSpace values and the five SPCNCNameSpace
        ' values are separate parameters. Each one is null or not on its own, so a partly filled
        ' group is sent as partly null.
        Dim nameSpace1Parameter As ObjectParameter
        ' The NameSpace blocks differ only in their number. Each argument nameSpaceN must feed the
        ' literal "NameSpaceN". Swapping two literals would send each value under the other's name
        ' with no error in this method.
        If nameSpace1.HasValue Then
            nameSpace1Parameter = New ObjectParameter("NameSpace1", nameSpace1)
        Else
            nameSpace1Parameter = New ObjectParameter("NameSpace1", GetType(Long))
        End If

        ' Example: nameSpace1 = 4 and nameSpace2 = Nothing sends NameSpace1 as the Long 4 and
        ' NameSpace2 as a typed null Long.
        Dim nameSpace2Parameter As ObjectParameter
        If nameSpace2.HasValue Then
            nameSpace2Parameter = New ObjectParameter("NameSpace2", nameSpace2)
        Else
            nameSpace2Parameter = New ObjectParameter("NameSpace2", GetType(Long))
        End If

        Dim nameSpace3Parameter As ObjectParameter
        If nameSpace3.HasValue Then
            nameSpace3Parameter = New ObjectParameter("NameSpace3", nameSpace3)
        Else
            nameSpace3Parameter = New ObjectParameter("NameSpace3", GetType(Long))
        End If

        Dim nameSpace4Parameter As ObjectParameter
        If nameSpace4.HasValue Then
            nameSpace4Parameter = New ObjectParameter("NameSpace4", nameSpace4)
        Else
            nameSpace4Parameter = New ObjectParameter("NameSpace4", GetType(Long))
        End If

        ' NameSpace5 closes the first Long group. CNCNameSpace1 to 5 and SPCNCNameSpace1 to 5
        ' follow later as their own blocks, and none of them is filled from these values.
        Dim nameSpace5Parameter As ObjectParameter
        If nameSpace5.HasValue Then
            nameSpace5Parameter = New ObjectParameter("NameSpace5", nameSpace5)
        Else
            nameSpace5Parameter = New ObjectParameter("NameSpace5", GetType(Long))
        End If

        ' Imported is sent exactly as passed. This method never sets it to True or False on its
        ' own, so a caller that leaves it Nothing sends a null.
        Dim importedParameter As ObjectParameter
        If imported.HasValue Then
            importedParameter = New ObjectParameter("Imported", imported)
        Else
            importedParameter = New ObjectParameter("Imported", GetType(Boolean))
        End If

        ' The argument dXFLaser binds through the literal "DXFLaser". As elsewhere, the argument
        ' and the literal differ only in the case of the first letter.
        Dim dXFLaserParameter As ObjectParameter
        If dXFLaser.HasValue Then
            dXFLaserParameter = New ObjectParameter("DXFLaser", dXFLaser)
        Else
            dXFLaserParameter = New ObjectParameter("DXFLaser", GetType(Boolean))
        End If

        ' DontInventoryScrap is passed through with no inversion: True is sent as True and False
        ' as False.
        Dim dontInventoryScrapParameter As ObjectParameter
        If dontInventoryScrap.HasValue Then
            dontInventoryScrapParameter = New ObjectParameter("DontInventoryScrap", dontInventoryScrap)
        Else
            dontInventoryScrapParameter = New ObjectParameter("DontInventoryScrap", GetType(Boolean))
        End If

        ' SaveNest and SaveAnestParts are separate flags. Neither block reads the other, so
        ' SaveAnestParts can be True while SaveNest is False or null.
        Dim saveNestParameter As ObjectParameter
        If saveNest.HasValue Then
            saveNestParameter = New ObjectParameter("SaveNest", saveNest)
        Else
            saveNestParameter = New ObjectParameter("SaveNest", GetType(Boolean))
        End If

        Dim saveAnestPartsParameter As ObjectParameter
        If saveAnestParts.HasValue Then
            saveAnestPartsParameter = New ObjectParameter("SaveAnestParts", saveAnestParts)
        Else
            saveAnestPartsParameter = New ObjectParameter("SaveAnestParts", GetType(Boolean))
        End If

        ' Delimiter2 to Delimiter5 are sent as full strings. Their length and content are not
        ' checked here, so an empty string and Nothing reach the procedure differently.
        Dim delimiter2Parameter As ObjectParameter
        If delimiter2 IsNot Nothing Then
            ' Example: delimiter2 = "," and delimiter3 = Nothing sends "," under Delimiter2 and a
            ' typed null String under Delimiter3.
            delimiter2Parameter = New ObjectParameter("Delimiter2", delimiter2)
        Else
            delimiter2Parameter = New ObjectParameter("Delimiter2", GetType(String))
        End If

        Dim delimiter3Parameter As ObjectParameter
        If delimiter3 IsNot Nothing Then
            delimiter3Parameter = New ObjectParameter("Delimiter3", delimiter3)
        Else
            delimiter3Parameter = New ObjectParameter("Delimiter3", GetType(String))
        End If

        Dim delimiter4Parameter As ObjectParameter
        If delimiter4 IsNot Nothing Then
            delimiter4Parameter = New ObjectParameter("Delimiter4", delimiter4)
        Else
            delimiter4Parameter = New ObjectParameter("Delimiter4", GetType(String))
        End If

        Dim delimiter5Parameter As ObjectParameter
        ' A delimiter made of one space, " ", is not Nothing and is not trimmed, so it is sent as
        ' a one-character string, not as empty or null.
        If delimiter5 IsNot Nothing Then
            delimiter5Parameter = New ObjectParameter("Delimiter5", delimiter5)
        Else
            delimiter5Parameter = New ObjectParameter("Delimiter5", GetType(String))
        End If

        ' The label fields are split into LabelInfo1 to 4 here, 5 to 8 later, and 9 to 16 near the
        ' end. The numbers follow the procedure's parameter names, not their position in the
        ' argument list. Keep each argument paired with the parameter of the same number.
        Dim labelInfo1Parameter As ObjectParameter
        If labelInfo1 IsNot Nothing Then
            ' Each LabelInfo value is sent whole. Nothing here joins, splits or shortens label
            ' text, so no length limit is applied in this method.
            labelInfo1Parameter = New ObjectParameter("LabelInfo1", labelInfo1)
        Else
            labelInfo1Parameter = New ObjectParameter("LabelInfo1", GetType(String))
        End If

        Dim labelInfo2Parameter As ObjectParameter
        If labelInfo2 IsNot Nothing Then
            labelInfo2Parameter = New ObjectParameter("LabelInfo2", labelInfo2)
        Else
            labelInfo2Parameter = New ObjectParameter("LabelInfo2", GetType(String))
        End If

        Dim labelInfo3Parameter As ObjectParameter
        If labelInfo3 IsNot Nothing Then
            labelInfo3Parameter = New ObjectParameter("LabelInfo3", labelInfo3)
        Else
            labelInfo3Parameter = New ObjectParameter("LabelInfo3", GetType(String))
        End If

        Dim labelInfo4Parameter As ObjectParameter
        If labelInfo4 IsNot Nothing Then
            labelInfo4Parameter = New ObjectParameter("LabelInfo4", labelInfo4)
        Else
            labelInfo4Parameter = New ObjectParameter("LabelInfo4", GetType(String))
        End If

        ' CNCNameSpace1 to 5 are Long values separate from NameSpace1 to 5. A value in NameSpace1
        ' is not copied into CNCNameSpace1 when cNCNameSpace1 is Nothing.
        Dim cNCNameSpace1Parameter As ObjectParameter
        If cNCNameSpace1.HasValue Then
            ' The argument cNCNameSpace1 binds to "CNCNameSpace1". The argument keeps only its
            ' first letter in lower case, and the literal carries the name the procedure receives.
            cNCNameSpace1Parameter = New ObjectParameter("CNCNameSpace1", cNCNameSpace1)
        Else
            cNCNameSpace1Parameter = New ObjectParameter("CNCNameSpace1", GetType(Long))
        End If

        Dim cNCNameSpace2Parameter As ObjectParameter
        If cNCNameSpace2.HasValue Then
            cNCNameSpace2Parameter = New ObjectParameter("CNCNameSpace2", cNCNameSpace2)
        Else
            cNCNameSpace2Parameter = New ObjectParameter("CNCNameSpace2", GetType(Long))
        End If

        Dim cNCNameSpace3Parameter As ObjectParameter
        If cNCNameSpace3.HasValue Then
            cNCNameSpace3Parameter = New ObjectParameter("CNCNameSpace3", cNCNameSpace3)
        Else
            cNCNameSpace3Parameter = New ObjectParameter("CNCNameSpace3", GetType(Long))
        End If

        Dim cNCNameSpace4Parameter As ObjectParameter
        If cNCNameSpace4.HasValue Then
            cNCNameSpace4Parameter = New ObjectParameter("CNCNameSpace4", cNCNameSpace4)
        Else
            cNCNameSpace4Parameter = New ObjectParameter("CNCNameSpace4", GetType(Long))
        End If

        Dim cNCNameSpace5Parameter As ObjectParameter
        If cNCNameSpace5.HasValue Then
            cNCNameSpace5Parameter = New ObjectParameter("CNCNameSpace5", cNCNameSpace5)
        Else
            cNCNameSpace5Parameter = New ObjectParameter("CNCNameSpace5", GetType(Long))
        End If

        ' JobDescription is sent as given. A description with line breaks or tabs keeps them,
        ' because no text is altered here.
        Dim jobDescriptionParameter As ObjectParameter
        If jobDescription IsNot Nothing Then
            jobDescriptionParameter = New ObjectParameter("JobDescription", jobDescription)
        Else
            jobDescriptionParameter = New ObjectParameter("JobDescription", GetType(String))
        End If

        Dim sPCNCNameSpace1Parameter As ObjectParameter
        If sPCNCNameSpace1.HasValue Then
            ' The argument sPCNCNameSpace1 binds to "SPCNCNameSpace1". These five form a third
            ' Long group beside NameSpace and CNCNameSpace, each built in its own block and null
            ' on its own.
            sPCNCNameSpace1Parameter = New ObjectParameter("SPCNCNameSpace1", sPCNCNameSpace1)
        Else
            sPCNCNameSpace1Parameter = New ObjectParameter("SPCNCNameSpace1", GetType(Long))
        End If

        Dim sPCNCNameSpace2Parameter As ObjectParameter
        If sPCNCNameSpace2.HasValue Then
            sPCNCNameSpace2Parameter = New ObjectParameter("SPCNCNameSpace2", sPCNCNameSpace2)
        Else
            sPCNCNameSpace2Parameter = New ObjectParameter("SPCNCNameSpace2", GetType(Long))
        End If

        Dim sPCNCNameSpace3Parameter As ObjectParameter
        If sPCNCNameSpace3.HasValue Then
            sPCNCNameSpace3Parameter = New ObjectParameter("SPCNCNameSpace3", sPCNCNameSpace3)
        Else
            sPCNCNameSpace3Parameter = New ObjectParameter("SPCNCNameSpace3", GetType(Long))
        End If

        Dim sPCNCNameSpace4Parameter As ObjectParameter
        If sPCNCNameSpace4.HasValue Then
            sPCNCNameSpace4Parameter = New ObjectParameter("SPCNCNameSpace4", sPCNCNameSpace4)
        Else
            sPCNCNameSpace4Parameter = New ObjectParameter("SPCNCNameSpace4", GetType(Long))
        End If

        Dim sPCNCNameSpace5Parameter As ObjectParameter
        If sPCNCNameSpace5.HasValue Then
            sPCNCNameSpace5Parameter = New ObjectParameter("SPCNCNameSpace5", sPCNCNameSpace5)
        Else
            sPCNCNameSpace5Parameter = New ObjectParameter("SPCNCNameSpace5", GetType(Long))
        End If

        ' UsePrimaryKnowDrawing binds by this exact spelling. Any change to it must be made to the
        ' literal in both branches and must match the procedure's parameter name.
        Dim usePrimaryKnowDrawingParameter As ObjectParameter
        If usePrimaryKnowDrawing.HasValue Then
            usePrimaryKnowDrawingParameter = New ObjectParameter("UsePrimaryKnowDrawing", usePrimaryKnowDrawing)
        Else
            usePrimaryKnowDrawingParameter = New ObjectParameter("UsePrimaryKnowDrawing", GetType(Boolean))
        End If

        ' UsePrimaryPost, like UsePrimaryKnowDrawing, is a Nullable(Of Boolean) sent as True,
        ' False or a typed null. The two flags are independent of each other.
        Dim usePrimaryPostParameter As ObjectParameter
        If usePrimaryPost.HasValue Then
            usePrimaryPostParameter = New ObjectParameter("UsePrimaryPost", usePrimaryPost)
        Else
            usePrimaryPostParameter = New ObjectParameter("UsePrimaryPost", GetType(Boolean))
        End If

        ' Template is a plain flag here. Setting it True does not change or null any other
        ' argument in this method, and all parameters are still sent.
        Dim templateParameter As ObjectParameter
        If template.HasValue Then
            templateParameter = New ObjectParameter("Template", template)
        Else
            templateParameter = New ObjectParameter("Template", GetType(Boolean))
        End If

        ' SaveGeometry is sent from its own argument. It is not inferred from SaveNest or
        ' SaveAnestParts.
        Dim saveGeometryParameter As ObjectParameter
        If saveGeometry.HasValue Then
            saveGeometryParameter = New ObjectParameter("SaveGeometry", saveGeometry)
        Else
            saveGeometryParameter = New ObjectParameter("SaveGeometry", GetType(Boolean))
        End If

        ' RepeatedLayout is an independent flag, and its null branch uses GetType(Boolean) to
        ' match a filled value.
        Dim repeatedLayoutParameter As ObjectParameter
        If repeatedLayout.HasValue Then
            repeatedLayoutParameter = New ObjectParameter("RepeatedLayout", repeatedLayout)
        Else
            repeatedLayoutParameter = New ObjectParameter("RepeatedLayout", GetType(Boolean))
        End If

        ' QtyPrintLabel is declared Nullable(Of Boolean), so only True, False or null reach the
        ' procedure under this name. It carries no quantity.
        Dim qtyPrintLabelParameter As ObjectParameter
        If qtyPrintLabel.HasValue Then
            qtyPrintLabelParameter = New ObjectParameter("QtyPrintLabel", qtyPrintLabel)
        Else
            qtyPrintLabelParameter = New ObjectParameter("QtyPrintLabel", GetType(Boolean))
        End If

        Dim printSingleBarCodeParameter As ObjectParameter
        If printSingleBarCode.HasValue Then
            printSingleBarCodeParameter = New ObjectParameter("PrintSingleBarCode", printSingleBarCode)
        Else
            printSingleBarCodeParameter = New ObjectParameter("PrintSingleBarCode", GetType(Boolean))
        End If

        ' UseAnestDefaults is sent as given. Setting it True does not make this method skip any of
        ' the other nesting arguments, which are all still built and sent.
        Dim useAnestDefaultsParameter As ObjectParameter
        If useAnestDefaults.HasValue Then
            useAnestDefaultsParameter = New ObjectParameter("UseAnestDefaults", useAnestDefaults)
        Else
            useAnestDefaultsParameter = New ObjectParameter("UseAnestDefaults", GetType(Boolean))
        End If

        ' SecondShiftName is text sent unchanged. Nothing sends a null and "" sends an empty name,
        ' so the two reach the procedure differently.
        Dim secondShiftNameParameter As ObjectParameter
        If secondShiftName IsNot Nothing Then
            secondShiftNameParameter = New ObjectParameter("SecondShiftName", secondShiftName)
        Else
            secondShiftNameParameter = New ObjectParameter("SecondShiftName", GetType(String))
        End If

        Dim packingDirectionParameter As ObjectParameter
        If packingDirection.HasValue Then
            ' PackingDirection is a Long code with no allowed-value check. Example:
            ' packingDirection = -1 is boxed as the Long -1 and sent.
            packingDirectionParameter = New ObjectParameter("PackingDirection", packingDirection)
        Else
            packingDirectionParameter = New ObjectParameter("PackingDirection", GetType(Long))
        End If

        ' NestingStart is a String even though it sits among numeric nesting settings. Whatever
        ' text it holds is sent without parsing.
        Dim nestingStartParameter As ObjectParameter
        If nestingStart IsNot Nothing Then
            nestingStartParameter = New ObjectParameter("NestingStart", nestingStart)
        Else
            nestingStartParameter = New ObjectParameter("NestingStart", GetType(String))
        End If

        ' LabelParts and LabelRepParts are two independent flags. Neither block reads the other,
        ' and both are sent in every call.
        Dim labelPartsParameter As ObjectParameter
        If labelParts.HasValue Then
            labelPartsParameter = New ObjectParameter("LabelParts", labelParts)
        Else
            labelPartsParameter = New ObjectParameter("LabelParts", GetType(Boolean))
        End If

        Dim labelRepPartsParameter As ObjectParameter
        If labelRepParts.HasValue Then
            labelRepPartsParameter = New ObjectParameter("LabelRepParts", labelRepParts)
        Else
            labelRepPartsParameter = New ObjectParameter("LabelRepParts", GetType(Boolean))
        End If

        ' LabelTextSize and SummaryTextSize are also sent as text, with no numeric parsing or
        ' range check.
        Dim labelTextSizeParameter As ObjectParameter
        If labelTextSize IsNot Nothing Then
            labelTextSizeParameter = New ObjectParameter("LabelTextSize", labelTextSize)
        Else
            labelTextSizeParameter = New ObjectParameter("LabelTextSize", GetType(String))
        End If

        ' SummaryReport is one of three report flags in this call, with CreateSummaryReport and
        ' SingleSummaryReport sent later. Each comes from its own argument, and none is derived
        ' from another.
        Dim summaryReportParameter As ObjectParameter
        If summaryReport.HasValue Then
            summaryReportParameter = New ObjectParameter("SummaryReport", summaryReport)
        Else
            summaryReportParameter = New ObjectParameter("SummaryReport", GetType(Boolean))
        End If

        Dim summaryTextSizeParameter As ObjectParameter
        If summaryTextSize IsNot Nothing Then
            summaryTextSizeParameter = New ObjectParameter("SummaryTextSize", summaryTextSize)
        Else
            summaryTextSizeParameter = New ObjectParameter("SummaryTextSize", GetType(String))
        End If

        ' Accuracy is a Long, while AccNDec later is an Integer. They are built in separate blocks
        ' with their own null types, and neither is derived from the other.
        Dim accuracyParameter As ObjectParameter
        If accuracy.HasValue Then
            accuracyParameter = New ObjectParameter("Accuracy", accuracy)
        Else
            accuracyParameter = New ObjectParameter("Accuracy", GetType(Long))
        End If

        ' FileFormat is free text. The method does not check it against any list of formats, so an
        ' unknown format string is sent unchanged.
        Dim fileFormatParameter As ObjectParameter
        If fileFormat IsNot Nothing Then
            fileFormatParameter = New ObjectParameter("FileFormat", fileFormat)
        Else
            fileFormatParameter = New ObjectParameter("FileFormat", GetType(String))
        End If

        ' ShapeDone and PartShapeDone are separate flags built from their own arguments. One being
        ' True tells this method nothing about the other.
        Dim shapeDoneParameter As ObjectParameter
        If shapeDone.HasValue Then
            shapeDoneParameter = New ObjectParameter("ShapeDone", shapeDone)
        Else
            shapeDoneParameter = New ObjectParameter("ShapeDone", GetType(Boolean))
        End If

        Dim sheetOrginParameter As ObjectParameter
        ' The name "SheetOrgin" is passed exactly as spelled. Changing the spelling here, or in
        ' the argument name alone, breaks the binding to the function import.
        If sheetOrgin.HasValue Then
            ' SheetOrgin is a Long code with no range check. Its null branch uses GetType(Long),
            ' so the parameter type is the same in both branches.
            sheetOrginParameter = New ObjectParameter("SheetOrgin", sheetOrgin)
        Else
            sheetOrginParameter = New ObjectParameter("SheetOrgin", GetType(Long))
        End If

        Dim partShapeDoneParameter As ObjectParameter
        If partShapeDone.HasValue Then
            partShapeDoneParameter = New ObjectParameter("PartShapeDone", partShapeDone)
        Else
            partShapeDoneParameter = New ObjectParameter("PartShapeDone", GetType(Boolean))
        End If

        ' SheetNumberPersist is sent as True, False or a typed null, independently of every other
        ' flag in the call.
        Dim sheetNumberPersistParameter As ObjectParameter
        If sheetNumberPersist.HasValue Then
            sheetNumberPersistParameter = New ObjectParameter("SheetNumberPersist", sheetNumberPersist)
        Else
            sheetNumberPersistParameter = New ObjectParameter("SheetNumberPersist", GetType(Boolean))
        End If

        ' PrintJobReports is not tied to the summary report flags or the PDF flags. Each is sent
        ' from its own argument.
        Dim printJobReportsParameter As ObjectParameter
        If printJobReports.HasValue Then
            printJobReportsParameter = New ObjectParameter("PrintJobReports", printJobReports)
        Else
            printJobReportsParameter = New ObjectParameter("PrintJobReports", GetType(Boolean))
        End If

        ' StartPointLong is declared Nullable(Of Boolean). StartPointOverride, sent later as a
        ' String, is built in its own block, and neither value is checked against the other.
        Dim startPointLongParameter As ObjectParameter
        If startPointLong.HasValue Then
            startPointLongParameter = New ObjectParameter("StartPointLong", startPointLong)
        Else
            startPointLongParameter = New ObjectParameter("StartPointLong", GetType(Boolean))
        End If

        ' Bridge is the first of the bridge settings. BridgeOverride, ClusterBridge,
        ' EnableCutterBridge, StaydownPIPBridging and BridgeRadius are sent later from their own
        ' arguments, not from this flag.
        Dim bridgeParameter As ObjectParameter
        If bridge.HasValue Then
            bridgeParameter = New ObjectParameter("Bridge", bridge)
        Else
            bridgeParameter = New ObjectParameter("Bridge", GetType(Boolean))
        End If

        ' Bridge settings are sent independently. BridgeWidth, MinCornerOffset, MinAngle and
        ' MinBridgePerPart are passed even when Bridge is False or Nothing, so a disabled bridge
        ' can still carry stored values.
        Dim bridgeWidthParameter As ObjectParameter
        If bridgeWidth.HasValue Then
            ' Example: bridge = False with bridgeWidth = 0.25D still sends BridgeWidth as the
            ' Decimal 0.25, next to a False Bridge.
            bridgeWidthParameter = New ObjectParameter("BridgeWidth", bridgeWidth)
        Else
            bridgeWidthParameter = New ObjectParameter("BridgeWidth", GetType(Decimal))
        End If

        ' Decimal values are passed without setting precision or scale on the parameter. Any
        ' rounding to the column's scale happens past this call.
        Dim minCornerOffsetParameter As ObjectParameter
        If minCornerOffset.HasValue Then
            minCornerOffsetParameter = New ObjectParameter("MinCornerOffset", minCornerOffset)
        Else
            minCornerOffsetParameter = New ObjectParameter("MinCornerOffset", GetType(Decimal))
        End If

        ' MinAngle is a Decimal sent in whatever unit the caller uses. No conversion or range
        ' reduction takes place here, so 370 is sent as 370.
        Dim minAngleParameter As ObjectParameter
        If minAngle.HasValue Then
            minAngleParameter = New ObjectParameter("MinAngle", minAngle)
        Else
            minAngleParameter = New ObjectParameter("MinAngle", GetType(Decimal))
        End If

        ' MinBridgePerPart is a Long, unlike its Decimal neighbours, so its null branch uses
        ' GetType(Long) rather than GetType(Decimal).
        Dim minBridgePerPartParameter As ObjectParameter
        If minBridgePerPart.HasValue Then
            minBridgePerPartParameter = New ObjectParameter("MinBridgePerPart", minBridgePerPart)
        Else
            minBridgePerPartParameter = New ObjectParameter("MinBridgePerPart", GetType(Long))
        End If

        ' CodeAsSinglePart, NestPart and NestAndCodeSinglePart are three separate flags. No
        ' combination is checked here, so all three may be sent as True together.
        Dim codeAsSinglePartParameter As ObjectParameter
        If codeAsSinglePart.HasValue Then
            codeAsSinglePartParameter = New ObjectParameter("CodeAsSinglePart", codeAsSinglePart)
        Else
            codeAsSinglePartParameter = New ObjectParameter("CodeAsSinglePart", GetType(Boolean))
        End If

        Dim nestPartParameter As ObjectParameter
        If nestPart.HasValue Then
            nestPartParameter = New ObjectParameter("NestPart", nestPart)
        Else
            nestPartParameter = New ObjectParameter("NestPart", GetType(Boolean))
        End If

        ' CommonLine is an independent flag sent as True, False or a typed null.
        Dim commonLineParameter As ObjectParameter
        If commonLine.HasValue Then
            commonLineParameter = New ObjectParameter("CommonLine", commonLine)
        Else
            commonLineParameter = New ObjectParameter("CommonLine", GetType(Boolean))
        End If

        Dim nestAndCodeSinglePartParameter As ObjectParameter
        If nestAndCodeSinglePart.HasValue Then
            nestAndCodeSinglePartParameter = New ObjectParameter("NestAndCodeSinglePart", nestAndCodeSinglePart)
        Else
            nestAndCodeSinglePartParameter = New ObjectParameter("NestAndCodeSinglePart", GetType(Boolean))
        End If

        ' RenameLayers here and RenameInsideLayers near the end are independent flags from
        ' separate arguments. Neither implies the other in this method.
        Dim renameLayersParameter As ObjectParameter
        If renameLayers.HasValue Then
            renameLayersParameter = New ObjectParameter("RenameLayers", renameLayers)
        Else
            renameLayersParameter = New ObjectParameter("RenameLayers", GetType(Boolean))
        End If

        ' SmallArea is a Decimal threshold sent without checks. A negative value such as -1.5D is
        ' boxed and sent as is.
        Dim smallAreaParameter As ObjectParameter
        If smallArea.HasValue Then
            smallAreaParameter = New ObjectParameter("SmallArea", smallArea)
        Else
            smallAreaParameter = New ObjectParameter("SmallArea", GetType(Decimal))
        End If

        ' SequenceSort is a Long code sent unchanged, with no allowed-value check.
        Dim sequenceSortParameter As ObjectParameter
        If sequenceSort.HasValue Then
            sequenceSortParameter = New ObjectParameter("SequenceSort", sequenceSort)
        Else
            sequenceSortParameter = New ObjectParameter("SequenceSort", GetType(Long))
        End If

        ' CreateSummaryReport is built separately from SummaryReport above, so the two can be sent
        ' with different values.
        Dim createSummaryReportParameter As ObjectParameter
        If createSummaryReport.HasValue Then
            createSummaryReportParameter = New ObjectParameter("CreateSummaryReport", createSummaryReport)
        Else
            createSummaryReportParameter = New ObjectParameter("CreateSummaryReport", GetType(Boolean))
        End If

        ' DefaultFillerQty is a Long sent independently of DefaultQty. The two quantities are not
        ' compared or combined here, and zero or negative values pass through.
        Dim defaultFillerQtyParameter As ObjectParameter
        If defaultFillerQty.HasValue Then
            defaultFillerQtyParameter = New ObjectParameter("DefaultFillerQty", defaultFillerQty)
        Else
            defaultFillerQtyParameter = New ObjectParameter("DefaultFillerQty", GetType(Long))
        End If

        ' IsIrregularPart is an independent flag, and its null branch keeps the Boolean type.
        Dim isIrregularPartParameter As ObjectParameter
        If isIrregularPart.HasValue Then
            isIrregularPartParameter = New ObjectParameter("IsIrregularPart", isIrregularPart)
        Else
            isIrregularPartParameter = New ObjectParameter("IsIrregularPart", GetType(Boolean))
        End If

        ' HasBacksidePart here and BacksideNesting later are separate flags. Neither block reads
        ' the other.
        Dim hasBacksidePartParameter As ObjectParameter
        If hasBacksidePart.HasValue Then
            hasBacksidePartParameter = New ObjectParameter("HasBacksidePart", hasBacksidePart)
        Else
            hasBacksidePartParameter = New ObjectParameter("HasBacksidePart", GetType(Boolean))
        End If

        ' Example: labelInfo5 = "A" and labelInfo6 = Nothing sends "A" under LabelInfo5 and a
        ' typed null String under LabelInfo6.
        Dim labelInfo5Parameter As ObjectParameter
        If labelInfo5 IsNot Nothing Then
            labelInfo5Parameter = New ObjectParameter("LabelInfo5", labelInfo5)
        Else
            labelInfo5Parameter = New ObjectParameter("LabelInfo5", GetType(String))
        End If

        Dim labelInfo6Parameter As ObjectParameter
        If labelInfo6 IsNot Nothing Then
            labelInfo6Parameter = New ObjectParameter("LabelInfo6", labelInfo6)
        Else
            labelInfo6Parameter = New ObjectParameter("LabelInfo6", GetType(String))
        End If

        Dim labelInfo7Parameter As ObjectParameter
        If labelInfo7 IsNot Nothing Then
            labelInfo7Parameter = New ObjectParameter("LabelInfo7", labelInfo7)
        Else
            labelInfo7Parameter = New ObjectParameter("LabelInfo7", GetType(String))
        End If

        Dim labelInfo8Parameter As ObjectParameter
        If labelInfo8 IsNot Nothing Then
            labelInfo8Parameter = New ObjectParameter("LabelInfo8", labelInfo8)
        Else
            labelInfo8Parameter = New ObjectParameter("LabelInfo8", GetType(String))
        End If

        ' AssemblyUseMasterSettings is sent as a flag only. This method does not replace any other
        ' argument with different values when it is True.
        Dim assemblyUseMasterSettingsParameter As ObjectParameter
        If assemblyUseMasterSettings.HasValue Then
            assemblyUseMasterSettingsParameter = New ObjectParameter("AssemblyUseMasterSettings", assemblyUseMasterSettings)
        Else
            assemblyUseMasterSettingsParameter = New ObjectParameter("AssemblyUseMasterSettings", GetType(Boolean))
        End If

        ' NestHorzSpacing, NestVertSpacing, NestLayoutsPerRow, NestSummaryLocation and
        ' NestSummaryLength are Strings, though some look numeric. They are not parsed here, so
        ' text such as "abc" is sent unchanged.
        Dim nestHorzSpacingParameter As ObjectParameter
        If nestHorzSpacing IsNot Nothing Then
            nestHorzSpacingParameter = New ObjectParameter("NestHorzSpacing", nestHorzSpacing)
        Else
            nestHorzSpacingParameter = New ObjectParameter("NestHorzSpacing", GetType(String))
        End If

        Dim nestVertSpacingParameter As ObjectParameter
        If nestVertSpacing IsNot Nothing Then
            nestVertSpacingParameter = New ObjectParameter("NestVertSpacing", nestVertSpacing)
        Else
            nestVertSpacingParameter = New ObjectParameter("NestVertSpacing", GetType(String))
        End If

        ' NestLayoutsPerRow is text, so "0" and "-3" are sent unchanged. No conversion to a count
        ' and no minimum are applied.
        Dim nestLayoutsPerRowParameter As ObjectParameter
        If nestLayoutsPerRow IsNot Nothing Then
            nestLayoutsPerRowParameter = New ObjectParameter("NestLayoutsPerRow", nestLayoutsPerRow)
        Else
            nestLayoutsPerRowParameter = New ObjectParameter("NestLayoutsPerRow", GetType(String))
        End If

        ' NestSummaryLocation and NestSummaryLength are two separate strings. A location with a
        ' Nothing length, or the reverse, sends one value and one null.
        Dim nestSummaryLocationParameter As ObjectParameter
        If nestSummaryLocation IsNot Nothing Then
            nestSummaryLocationParameter = New ObjectParameter("NestSummaryLocation", nestSummaryLocation)
        Else
            nestSummaryLocationParameter = New ObjectParameter("NestSummaryLocation", GetType(String))
        End If

        Dim nestSummaryLengthParameter As ObjectParameter
        If nestSummaryLength IsNot Nothing Then
            nestSummaryLengthParameter = New ObjectParameter("NestSummaryLength", nestSummaryLength)
        Else
            nestSummaryLengthParameter = New ObjectParameter("NestSummaryLength", GetType(String))
        End If

        ' BacksideNesting is sent from its own argument, independent of HasBacksidePart sent
        ' earlier.
        Dim backsideNestingParameter As ObjectParameter
        If backsideNesting.HasValue Then
            backsideNestingParameter = New ObjectParameter("BacksideNesting", backsideNesting)
        Else
            backsideNestingParameter = New ObjectParameter("BacksideNesting", GetType(Boolean))
        End If

        ' OpenCartControlCBOKey is an opaque String key sent unchanged. No lookup or format check
        ' is done in this method.
        Dim openCartControlCBOKeyParameter As ObjectParameter
        If openCartControlCBOKey IsNot Nothing Then
            openCartControlCBOKeyParameter = New ObjectParameter("OpenCartControlCBOKey", openCartControlCBOKey)
        Else
            openCartControlCBOKeyParameter = New ObjectParameter("OpenCartControlCBOKey", GetType(String))
        End If

        ' AssemblyLabelsInheritSetting is a Long, not a Boolean, so codes other than 0 and 1 pass
        ' through unchanged.
        Dim assemblyLabelsInheritSettingParameter As ObjectParameter
        If assemblyLabelsInheritSetting.HasValue Then
            assemblyLabelsInheritSettingParameter = New ObjectParameter("AssemblyLabelsInheritSetting", assemblyLabelsInheritSetting)
        Else
            assemblyLabelsInheritSettingParameter = New ObjectParameter("AssemblyLabelsInheritSetting", GetType(Long))
        End If

        ' IsPartMultiplierEnabled and PartMultiplier are not checked against each other. A
        ' multiplier of zero or a negative multiplier is sent even when the flag is True.
        Dim isPartMultiplierEnabledParameter As ObjectParameter
        If isPartMultiplierEnabled.HasValue Then
            isPartMultiplierEnabledParameter = New ObjectParameter("IsPartMultiplierEnabled", isPartMultiplierEnabled)
        Else
            isPartMultiplierEnabledParameter = New ObjectParameter("IsPartMultiplierEnabled", GetType(Boolean))
        End If

        ' PartMultiplier, DisplayPoint and the other Integer-typed settings use GetType(Integer)
        ' in their null branch. They must stay Integer, unlike the Long settings, to match the
        ' function import's declared types.
        Dim partMultiplierParameter As ObjectParameter
        If partMultiplier.HasValue Then
            partMultiplierParameter = New ObjectParameter("PartMultiplier", partMultiplier)
        Else
            partMultiplierParameter = New ObjectParameter("PartMultiplier", GetType(Integer))
        End If

        Dim displayPointParameter As ObjectParameter
        ' DisplayPoint is an Integer sent without a range check. A value of 0 is sent as 0 and is
        ' not treated as absent. Only an empty Nullable gives a null.
        If displayPoint.HasValue Then
            displayPointParameter = New ObjectParameter("DisplayPoint", displayPoint)
        Else
            displayPointParameter = New ObjectParameter("DisplayPoint", GetType(Integer))
        End If

        ' The three IsTextDisplay flags are independent. Each reaches the procedure as True, False
        ' or a typed null on its own.
        Dim isTextDisplayLongEdgeParameter As ObjectParameter
        If isTextDisplayLongEdge.HasValue Then
            isTextDisplayLongEdgeParameter = New ObjectParameter("IsTextDisplayLongEdge", isTextDisplayLongEdge)
        Else
            isTextDisplayLongEdgeParameter = New ObjectParameter("IsTextDisplayLongEdge", GetType(Boolean))
        End If

        Dim isTextDisplayPartRotationParameter As ObjectParameter
        If isTextDisplayPartRotation.HasValue Then
            isTextDisplayPartRotationParameter = New ObjectParameter("IsTextDisplayPartRotation", isTextDisplayPartRotation)
        Else
            isTextDisplayPartRotationParameter = New ObjectParameter("IsTextDisplayPartRotation", GetType(Boolean))
        End If

        Dim isTextDisplayReduceScaleParameter As ObjectParameter
        If isTextDisplayReduceScale.HasValue Then
            isTextDisplayReduceScaleParameter = New ObjectParameter("IsTextDisplayReduceScale", isTextDisplayReduceScale)
        Else
            isTextDisplayReduceScaleParameter = New ObjectParameter("IsTextDisplayReduceScale", GetType(Boolean))
        End If

        ' ToleranceAngle is a Decimal sent as is. A negative value is not clamped to zero here.
        Dim toleranceAngleParameter As ObjectParameter
        If toleranceAngle.HasValue Then
            toleranceAngleParameter = New ObjectParameter("ToleranceAngle", toleranceAngle)
        Else
            toleranceAngleParameter = New ObjectParameter("ToleranceAngle", GetType(Decimal))
        End If

        ' LengthScaleFactor, WidthScaleFactor and AutoScaleFactor are sent as given. A zero factor
        ' is not rejected here, even though it would scale geometry to nothing wherever it is
        ' applied.
        Dim lengthScaleFactorParameter As ObjectParameter
        If lengthScaleFactor.HasValue Then
            lengthScaleFactorParameter = New ObjectParameter("LengthScaleFactor", lengthScaleFactor)
        Else
            lengthScaleFactorParameter = New ObjectParameter("LengthScaleFactor", GetType(Decimal))
        End If

        Dim widthScaleFactorParameter As ObjectParameter
        If widthScaleFactor.HasValue Then
            widthScaleFactorParameter = New ObjectParameter("WidthScaleFactor", widthScaleFactor)
        Else
            widthScaleFactorParameter = New ObjectParameter("WidthScaleFactor", GetType(Decimal))
        End If

        ' AutoScaleFactor is not derived from LengthScaleFactor or WidthScaleFactor. All three
        ' come straight from their own arguments.
        Dim autoScaleFactorParameter As ObjectParameter
        If autoScaleFactor.HasValue Then
            autoScaleFactorParameter = New ObjectParameter("AutoScaleFactor", autoScaleFactor)
        Else
            autoScaleFactorParameter = New ObjectParameter("AutoScaleFactor", GetType(Decimal))
        End If

        ' HorizontalOnly is an independent flag, sent as True, False or a typed null.
        Dim horizontalOnlyParameter As ObjectParameter
        If horizontalOnly.HasValue Then
            horizontalOnlyParameter = New ObjectParameter("HorizontalOnly", horizontalOnly)
        Else
            horizontalOnlyParameter = New ObjectParameter("HorizontalOnly", GetType(Boolean))
        End If

        ' The cluster location, normal vector, rotation and both expansions are sent as opaque
        ' strings. No coordinate format is checked here.
        Dim clusterNameParameter As ObjectParameter
        If clusterName IsNot Nothing Then
            clusterNameParameter = New ObjectParameter("ClusterName", clusterName)
        Else
            clusterNameParameter = New ObjectParameter("ClusterName", GetType(String))
        End If

        ' Example: clusterLocationPoint = "1,2,3" is sent as that exact string. It is not split
        ' into coordinates, and the number of components is not checked.
        Dim clusterLocationPointParameter As ObjectParameter
        If clusterLocationPoint IsNot Nothing Then
            clusterLocationPointParameter = New ObjectParameter("ClusterLocationPoint", clusterLocationPoint)
        Else
            clusterLocationPointParameter = New ObjectParameter("ClusterLocationPoint", GetType(String))
        End If

        Dim clusterNormalVectorParameter As ObjectParameter
        If clusterNormalVector IsNot Nothing Then
            clusterNormalVectorParameter = New ObjectParameter("ClusterNormalVector", clusterNormalVector)
        Else
            clusterNormalVectorParameter = New ObjectParameter("ClusterNormalVector", GetType(String))
        End If

        Dim clusterRotationParameter As ObjectParameter
        If clusterRotation IsNot Nothing Then
            clusterRotationParameter = New ObjectParameter("ClusterRotation", clusterRotation)
        Else
            clusterRotationParameter = New ObjectParameter("ClusterRotation", GetType(String))
        End If

        Dim clusterExpansion1Parameter As ObjectParameter
        If clusterExpansion1 IsNot Nothing Then
            clusterExpansion1Parameter = New ObjectParameter("ClusterExpansion1", clusterExpansion1)
        Else
            clusterExpansion1Parameter = New ObjectParameter("ClusterExpansion1", GetType(String))
        End If

        Dim clusterExpansion2Parameter As ObjectParameter
        If clusterExpansion2 IsNot Nothing Then
            clusterExpansion2Parameter = New ObjectParameter("ClusterExpansion2", clusterExpansion2)
        Else
            clusterExpansion2Parameter = New ObjectParameter("ClusterExpansion2", GetType(String))
        End If

        ' ClusterParts is a Long and ClusterName is a String. A count of zero with a non-empty
        ' name, or a count with a Nothing name, is sent unchanged.
        Dim clusterPartsParameter As ObjectParameter
        If clusterParts.HasValue Then
            clusterPartsParameter = New ObjectParameter("ClusterParts", clusterParts)
        Else
            clusterPartsParameter = New ObjectParameter("ClusterParts", GetType(Long))
        End If

        ' The argument tNPOutputConfig binds to "TNPOutputConfig". The configuration text is sent
        ' whole and is not parsed here.
        Dim tNPOutputConfigParameter As ObjectParameter
        If tNPOutputConfig IsNot Nothing Then
            tNPOutputConfigParameter = New ObjectParameter("TNPOutputConfig", tNPOutputConfig)
        Else
            tNPOutputConfigParameter = New ObjectParameter("TNPOutputConfig", GetType(String))
        End If

        ' SPCSmallPartZone is a Long and SPCPercentExtension is a Decimal. Neither is checked
        ' against the other or limited to a range.
        Dim sPCSmallPartZoneParameter As ObjectParameter
        If sPCSmallPartZone.HasValue Then
            sPCSmallPartZoneParameter = New ObjectParameter("SPCSmallPartZone", sPCSmallPartZone)
        Else
            sPCSmallPartZoneParameter = New ObjectParameter("SPCSmallPartZone", GetType(Long))
        End If

        ' SPCPercentExtension is sent as the Decimal passed. No division by 100 or other
        ' conversion takes place here, so 5 is sent as 5.
        Dim sPCPercentExtensionParameter As ObjectParameter
        If sPCPercentExtension.HasValue Then
            sPCPercentExtensionParameter = New ObjectParameter("SPCPercentExtension", sPCPercentExtension)
        Else
            sPCPercentExtensionParameter = New ObjectParameter("SPCPercentExtension", GetType(Decimal))
        End If

        ' AccNDec is an Integer, so its null branch uses GetType(Integer), while Accuracy earlier
        ' uses GetType(Long).
        Dim accNDecParameter As ObjectParameter
        If accNDec.HasValue Then
            accNDecParameter = New ObjectParameter("AccNDec", accNDec)
        Else
            accNDecParameter = New ObjectParameter("AccNDec", GetType(Integer))
        End If

        ' BridgeOverride and StartPointOverride are free-text strings. They are sent unchanged,
        ' and an empty string is not treated as "no override" here.
        Dim bridgeOverrideParameter As ObjectParameter
        If bridgeOverride IsNot Nothing Then
            bridgeOverrideParameter = New ObjectParameter("BridgeOverride", bridgeOverride)
        Else
            bridgeOverrideParameter = New ObjectParameter("BridgeOverride", GetType(String))
        End If

        ' ClusterBridge is a Decimal sent independently of BridgeWidth and Bridge. No value here
        ' is copied from the main bridge settings.
        Dim clusterBridgeParameter As ObjectParameter
        If clusterBridge.HasValue Then
            clusterBridgeParameter = New ObjectParameter("ClusterBridge", clusterBridge)
        Else
            clusterBridgeParameter = New ObjectParameter("ClusterBridge", GetType(Decimal))
        End If

        ' ForceSquare and FlattenSpline are Integers, not Booleans, so any Integer value is sent
        ' unchanged, not only 0 or 1.
        Dim forceSquareParameter As ObjectParameter
        If forceSquare.HasValue Then
            forceSquareParameter = New ObjectParameter("ForceSquare", forceSquare)
        Else
            forceSquareParameter = New ObjectParameter("ForceSquare", GetType(Integer))
        End If

        Dim flattenSplineParameter As ObjectParameter
        If flattenSpline.HasValue Then
            flattenSplineParameter = New ObjectParameter("FlattenSpline", flattenSpline)
        Else
            flattenSplineParameter = New ObjectParameter("FlattenSpline", GetType(Integer))
        End If

        ' PIPNoCutLayer and PIPLayer are two separate layer-name strings. The same text in both is
        ' not rejected here.
        Dim pIPNoCutLayerParameter As ObjectParameter
        If pIPNoCutLayer IsNot Nothing Then
            pIPNoCutLayerParameter = New ObjectParameter("PIPNoCutLayer", pIPNoCutLayer)
        Else
            pIPNoCutLayerParameter = New ObjectParameter("PIPNoCutLayer", GetType(String))
        End If

        ' NestHeaderTextHeight is a Decimal, unlike LabelTextSize and SummaryTextSize, which are
        ' Strings. Each is sent in its own type with no conversion between them.
        Dim nestHeaderTextHeightParameter As ObjectParameter
        If nestHeaderTextHeight.HasValue Then
            nestHeaderTextHeightParameter = New ObjectParameter("NestHeaderTextHeight", nestHeaderTextHeight)
        Else
            nestHeaderTextHeightParameter = New ObjectParameter("NestHeaderTextHeight", GetType(Decimal))
        End If

        ' PrintNestPDF, PrintSinglePDF and PrintMaterialUsagePDF are separate flags. None is
        ' implied by PrintNest or PrintSingleParts sent earlier.
        Dim printNestPDFParameter As ObjectParameter
        If printNestPDF.HasValue Then
            printNestPDFParameter = New ObjectParameter("PrintNestPDF", printNestPDF)
        Else
            printNestPDFParameter = New ObjectParameter("PrintNestPDF", GetType(Boolean))
        End If

        Dim printSinglePDFParameter As ObjectParameter
        If printSinglePDF.HasValue Then
            printSinglePDFParameter = New ObjectParameter("PrintSinglePDF", printSinglePDF)
        Else
            printSinglePDFParameter = New ObjectParameter("PrintSinglePDF", GetType(Boolean))
        End If

        Dim printMaterialUsagePDFParameter As ObjectParameter
        If printMaterialUsagePDF.HasValue Then
            printMaterialUsagePDFParameter = New ObjectParameter("PrintMaterialUsagePDF", printMaterialUsagePDF)
        Else
            printMaterialUsagePDFParameter = New ObjectParameter("PrintMaterialUsagePDF", GetType(Boolean))
        End If

        ' CombinePDFs is likewise an Integer, not a Boolean, so values beyond 0 and 1 pass through
        ' unchanged.
        Dim combinePDFsParameter As ObjectParameter
        If combinePDFs.HasValue Then
            combinePDFsParameter = New ObjectParameter("CombinePDFs", combinePDFs)
        Else
            combinePDFsParameter = New ObjectParameter("CombinePDFs", GetType(Integer))
        End If

        ' PinTrimAmount and PinTrimAmountX are Strings even though the related PIP limits are
        ' Decimals. Each is sent in its own form, with no conversion between them.
        Dim pinTrimAmountParameter As ObjectParameter
        If pinTrimAmount IsNot Nothing Then
            pinTrimAmountParameter = New ObjectParameter("PinTrimAmount", pinTrimAmount)
        Else
            pinTrimAmountParameter = New ObjectParameter("PinTrimAmount", GetType(String))
        End If

        ' PIPEnabled is an Integer rather than a Boolean. Any value, not just 0 or 1, is sent as
        ' given.
        Dim pIPEnabledParameter As ObjectParameter
        If pIPEnabled.HasValue Then
            pIPEnabledParameter = New ObjectParameter("PIPEnabled", pIPEnabled)
        Else
            pIPEnabledParameter = New ObjectParameter("PIPEnabled", GetType(Integer))
        End If

        ' PIPArea is sent whether or not PIPEnabled is non-zero. The Decimal is not tied to the
        ' enable value here.
        Dim pIPAreaParameter As ObjectParameter
        If pIPArea.HasValue Then
            pIPAreaParameter = New ObjectParameter("PIPArea", pIPArea)
        Else
            pIPAreaParameter = New ObjectParameter("PIPArea", GetType(Decimal))
        End If

        ' PIPLayer is text sent unchanged. Nothing gives a typed null String and "" gives an empty
        ' layer name.
        Dim pIPLayerParameter As ObjectParameter
        If pIPLayer IsNot Nothing Then
            pIPLayerParameter = New ObjectParameter("PIPLayer", pIPLayer)
        Else
            pIPLayerParameter = New ObjectParameter("PIPLayer", GetType(String))
        End If

        ' PIPXMin and PIPYMin are sent independently. Setting one while leaving the other as
        ' Nothing sends a value and a null.
        Dim pIPXMinParameter As ObjectParameter
        If pIPXMin.HasValue Then
            pIPXMinParameter = New ObjectParameter("PIPXMin", pIPXMin)
        Else
            pIPXMinParameter = New ObjectParameter("PIPXMin", GetType(Decimal))
        End If

        Dim pIPYMinParameter As ObjectParameter
        If pIPYMin.HasValue Then
            pIPYMinParameter = New ObjectParameter("PIPYMin", pIPYMin)
        Else
            pIPYMinParameter = New ObjectParameter("PIPYMin", GetType(Decimal))
        End If

        ' PlotDirection is an Integer code sent without an allowed-value check. PackingDirection
        ' earlier is a Long, so the two use different null types.
        Dim plotDirectionParameter As ObjectParameter
        If plotDirection.HasValue Then
            plotDirectionParameter = New ObjectParameter("PlotDirection", plotDirection)
        Else
            plotDirectionParameter = New ObjectParameter("PlotDirection", GetType(Integer))
        End If

        ' GeometryScale is independent of the length, width and auto scale factors sent earlier.
        ' It is not multiplied with them here.
        Dim geometryScaleParameter As ObjectParameter
        If geometryScale.HasValue Then
            geometryScaleParameter = New ObjectParameter("GeometryScale", geometryScale)
        Else
            geometryScaleParameter = New ObjectParameter("GeometryScale", GetType(Decimal))
        End If

        ' SinglePrefix and SingleSuffix are sent as separate strings and are not joined with any
        ' name in this method.
        Dim singlePrefixParameter As ObjectParameter
        If singlePrefix IsNot Nothing Then
            singlePrefixParameter = New ObjectParameter("SinglePrefix", singlePrefix)
        Else
            singlePrefixParameter = New ObjectParameter("SinglePrefix", GetType(String))
        End If

        Dim singleSuffixParameter As ObjectParameter
        If singleSuffix IsNot Nothing Then
            singleSuffixParameter = New ObjectParameter("SingleSuffix", singleSuffix)
        Else
            singleSuffixParameter = New ObjectParameter("SingleSuffix", GetType(String))
        End If

        ' SmallDimension is built in its own block and is not checked against SmallArea, which was
        ' sent earlier.
        Dim smallDimensionParameter As ObjectParameter
        If smallDimension.HasValue Then
            smallDimensionParameter = New ObjectParameter("SmallDimension", smallDimension)
        Else
            smallDimensionParameter = New ObjectParameter("SmallDimension", GetType(Decimal))
        End If

        ' Example: startPointOverride = "" sends an empty string under StartPointOverride, while
        ' Nothing sends a typed null.
        Dim startPointOverrideParameter As ObjectParameter
        If startPointOverride IsNot Nothing Then
            startPointOverrideParameter = New ObjectParameter("StartPointOverride", startPointOverride)
        Else
            startPointOverrideParameter = New ObjectParameter("StartPointOverride", GetType(String))
        End If

        ' SingleEdgeAllowance is an Integer, while SmallPartEdgeOffset below is a Decimal. Each
        ' keeps its own type in both branches.
        Dim singleEdgeAllowanceParameter As ObjectParameter
        If singleEdgeAllowance.HasValue Then
            singleEdgeAllowanceParameter = New ObjectParameter("SingleEdgeAllowance", singleEdgeAllowance)
        Else
            singleEdgeAllowanceParameter = New ObjectParameter("SingleEdgeAllowance", GetType(Integer))
        End If

        ' SingleSummaryReport is the third report flag. It is sent whatever SummaryReport and
        ' CreateSummaryReport hold.
        Dim singleSummaryReportParameter As ObjectParameter
        If singleSummaryReport.HasValue Then
            singleSummaryReportParameter = New ObjectParameter("SingleSummaryReport", singleSummaryReport)
        Else
            singleSummaryReportParameter = New ObjectParameter("SingleSummaryReport", GetType(Boolean))
        End If

        ' EnableCutterBridge is a flag sent independently of Bridge, so the two may differ.
        Dim enableCutterBridgeParameter As ObjectParameter
        If enableCutterBridge.HasValue Then
            enableCutterBridgeParameter = New ObjectParameter("EnableCutterBridge", enableCutterBridge)
        Else
            enableCutterBridgeParameter = New ObjectParameter("EnableCutterBridge", GetType(Boolean))
        End If

        ' SmallPartEdgeOffset is a Decimal with no range check, so a negative offset is sent as
        ' given.
        Dim smallPartEdgeOffsetParameter As ObjectParameter
        If smallPartEdgeOffset.HasValue Then
            smallPartEdgeOffsetParameter = New ObjectParameter("SmallPartEdgeOffset", smallPartEdgeOffset)
        Else
            smallPartEdgeOffsetParameter = New ObjectParameter("SmallPartEdgeOffset", GetType(Decimal))
        End If

        ' StaydownPIPBridging is an Integer, not a Boolean, so any Integer value is sent as given.
        Dim staydownPIPBridgingParameter As ObjectParameter
        If staydownPIPBridging.HasValue Then
            staydownPIPBridgingParameter = New ObjectParameter("StaydownPIPBridging", staydownPIPBridging)
        Else
            staydownPIPBridgingParameter = New ObjectParameter("StaydownPIPBridging", GetType(Integer))
        End If

        ' SMXArea and SMXDimension are sent independently of SmallArea and SmallDimension. The
        ' small-part thresholds are not reconciled here.
        Dim sMXAreaParameter As ObjectParameter
        If sMXArea.HasValue Then
            sMXAreaParameter = New ObjectParameter("SMXArea", sMXArea)
        Else
            sMXAreaParameter = New ObjectParameter("SMXArea", GetType(Decimal))
        End If

        Dim sMXDimensionParameter As ObjectParameter
        If sMXDimension.HasValue Then
            sMXDimensionParameter = New ObjectParameter("SMXDimension", sMXDimension)
        Else
            sMXDimensionParameter = New ObjectParameter("SMXDimension", GetType(Decimal))
        End If

        ' FillerPackingControl is a flag sent independently of DefaultFillerQty. A True flag with
        ' a null quantity is not rejected here.
        Dim fillerPackingControlParameter As ObjectParameter
        If fillerPackingControl.HasValue Then
            fillerPackingControlParameter = New ObjectParameter("FillerPackingControl", fillerPackingControl)
        Else
            fillerPackingControlParameter = New ObjectParameter("FillerPackingControl", GetType(Boolean))
        End If

        ' SKMinimumX and SKMinimumY are likewise independent. A null in one does not null the
        ' other.
        Dim sKMinimumXParameter As ObjectParameter
        If sKMinimumX.HasValue Then
            sKMinimumXParameter = New ObjectParameter("SKMinimumX", sKMinimumX)
        Else
            sKMinimumXParameter = New ObjectParameter("SKMinimumX", GetType(Decimal))
        End If

        Dim sKMinimumYParameter As ObjectParameter
        If sKMinimumY.HasValue Then
            sKMinimumYParameter = New ObjectParameter("SKMinimumY", sKMinimumY)
        Else
            sKMinimumYParameter = New ObjectParameter("SKMinimumY", GetType(Decimal))
        End If

        ' SKCutoffControl is sent as True, False or a typed null, whatever SKMinimumX and
        ' SKMinimumY hold.
        Dim sKCutoffControlParameter As ObjectParameter
        If sKCutoffControl.HasValue Then
            sKCutoffControlParameter = New ObjectParameter("SKCutoffControl", sKCutoffControl)
        Else
            sKCutoffControlParameter = New ObjectParameter("SKCutoffControl", GetType(Boolean))
        End If

        ' PinTrimAmountX comes right after the SK settings but is unrelated to them in this
        ' method. Only the literal "PinTrimAmountX" ties it to its parameter.
        Dim pinTrimAmountXParameter As ObjectParameter
        If pinTrimAmountX IsNot Nothing Then
            pinTrimAmountXParameter = New ObjectParameter("PinTrimAmountX", pinTrimAmountX)
        Else
            pinTrimAmountXParameter = New ObjectParameter("PinTrimAmountX", GetType(String))
        End If

        ' EnableMaterialTypeStacking is an independent flag. Nothing here checks it against
        ' DefaultMaterial.
        Dim enableMaterialTypeStackingParameter As ObjectParameter
        If enableMaterialTypeStacking.HasValue Then
            enableMaterialTypeStackingParameter = New ObjectParameter("EnableMaterialTypeStacking", enableMaterialTypeStacking)
        Else
            enableMaterialTypeStackingParameter = New ObjectParameter("EnableMaterialTypeStacking", GetType(Boolean))
        End If

        ' BridgeRadius is the last bridge-related Decimal. Like BridgeWidth, it is sent even when
        ' Bridge is False or Nothing.
        Dim bridgeRadiusParameter As ObjectParameter
        If bridgeRadius.HasValue Then
            bridgeRadiusParameter = New ObjectParameter("BridgeRadius", bridgeRadius)
        Else
            bridgeRadiusParameter = New ObjectParameter("BridgeRadius", GetType(Decimal))
        End If

        ' The ISML and ISMX area and dimension pairs are four separate Decimals. No ordering is
        ' enforced between the minimum and maximum, or between area and dimension, so a minimum
        ' above its maximum is sent as is.
        Dim iSMLAreaParameter As ObjectParameter
        If iSMLArea.HasValue Then
            iSMLAreaParameter = New ObjectParameter("ISMLArea", iSMLArea)
        Else
            iSMLAreaParameter = New ObjectParameter("ISMLArea", GetType(Decimal))
        End If

        Dim iSMLDimensionParameter As ObjectParameter
        ' Example: iSMLArea = 10 and iSMXArea = 2 sends 10 and 2 as they are. No swap and no error
        ' happen here.
        If iSMLDimension.HasValue Then
            iSMLDimensionParameter = New ObjectParameter("ISMLDimension", iSMLDimension)
        Else
            iSMLDimensionParameter = New ObjectParameter("ISMLDimension", GetType(Decimal))
        End If

        Dim iSMXAreaParameter As ObjectParameter
        If iSMXArea.HasValue Then
            iSMXAreaParameter = New ObjectParameter("ISMXArea", iSMXArea)
        Else
            iSMXAreaParameter = New ObjectParameter("ISMXArea", GetType(Decimal))
        End If

        Dim iSMXDimensionParameter As ObjectParameter
        If iSMXDimension.HasValue Then
            iSMXDimensionParameter = New ObjectParameter("ISMXDimension", iSMXDimension)
        Else
            iSMXDimensionParameter = New ObjectParameter("ISMXDimension", GetType(Decimal))
        End If

        ' RenameInsideLayers is built from its own argument and is sent whatever RenameLayers
        ' holds.
        Dim renameInsideLayersParameter As ObjectParameter
        If renameInsideLayers.HasValue Then
            renameInsideLayersParameter = New ObjectParameter("RenameInsideLayers", renameInsideLayers)
        Else
            renameInsideLayersParameter = New ObjectParameter("RenameInsideLayers", GetType(Boolean))
        End If

        ' LabelInfo9 to LabelInfo16 are eight more independent Strings. A Nothing in LabelInfo9
        ' does not affect LabelInfo10 or any later label.
        Dim labelInfo9Parameter As ObjectParameter
        If labelInfo9 IsNot Nothing Then
            labelInfo9Parameter = New ObjectParameter("LabelInfo9", labelInfo9)
        Else
            labelInfo9Parameter = New ObjectParameter("LabelInfo9", GetType(String))
        End If

        Dim labelInfo10Parameter As ObjectParameter
        If labelInfo10 IsNot Nothing Then
            labelInfo10Parameter = New ObjectParameter("LabelInfo10", labelInfo10)
        Else
            labelInfo10Parameter = New ObjectParameter("LabelInfo10", GetType(String))
        End If

        Dim labelInfo11Parameter As ObjectParameter
        If labelInfo11 IsNot Nothing Then
            labelInfo11Parameter = New ObjectParameter("LabelInfo11", labelInfo11)
        Else
            labelInfo11Parameter = New ObjectParameter("LabelInfo11", GetType(String))
        End If

        Dim labelInfo12Parameter As ObjectParameter
        If labelInfo12 IsNot Nothing Then
            labelInfo12Parameter = New ObjectParameter("LabelInfo12", labelInfo12)
        Else
            labelInfo12Parameter = New ObjectParameter("LabelInfo12", GetType(String))
        End If

        Dim labelInfo13Parameter As ObjectParameter
        If labelInfo13 IsNot Nothing Then
            labelInfo13Parameter = New ObjectParameter("LabelInfo13", labelInfo13)
        Else
            labelInfo13Parameter = New ObjectParameter("LabelInfo13", GetType(String))
        End If

        Dim labelInfo14Parameter As ObjectParameter
        If labelInfo14 IsNot Nothing Then
            labelInfo14Parameter = New ObjectParameter("LabelInfo14", labelInfo14)
        Else
            labelInfo14Parameter = New ObjectParameter("LabelInfo14", GetType(String))
        End If

        Dim labelInfo15Parameter As ObjectParameter
        If labelInfo15 IsNot Nothing Then
            labelInfo15Parameter = New ObjectParameter("LabelInfo15", labelInfo15)
        Else
            labelInfo15Parameter = New ObjectParameter("LabelInfo15", GetType(String))
        End If

        Dim labelInfo16Parameter As ObjectParameter
        If labelInfo16 IsNot Nothing Then
            labelInfo16Parameter = New ObjectParameter("LabelInfo16", labelInfo16)
        Else
            labelInfo16Parameter = New ObjectParameter("LabelInfo16", GetType(String))
        End If

        ' CreateFMAFile is an independent flag, sent as True, False or a typed null.
        Dim createFMAFileParameter As ObjectParameter
        If createFMAFile.HasValue Then
            createFMAFileParameter = New ObjectParameter("CreateFMAFile", createFMAFile)
        Else
            createFMAFileParameter = New ObjectParameter("CreateFMAFile", GetType(Boolean))
        End If

        ' NestMode and StockDisplayFilter are Integers that are sent without range checks. Any
        ' value outside what the procedure expects reaches it unchanged.
        Dim nestModeParameter As ObjectParameter
        If nestMode.HasValue Then
            nestModeParameter = New ObjectParameter("NestMode", nestMode)
        Else
            nestModeParameter = New ObjectParameter("NestMode", GetType(Integer))
        End If

        ' StockDisplayFilter uses GetType(Integer) in its null branch to match its Nullable(Of
        ' Integer) argument.
        Dim stockDisplayFilterParameter As ObjectParameter
        If stockDisplayFilter.HasValue Then
            stockDisplayFilterParameter = New ObjectParameter("StockDisplayFilter", stockDisplayFilter)
        Else
            stockDisplayFilterParameter = New ObjectParameter("StockDisplayFilter", GetType(Integer))
        End If

        ' This is the last parameter in both the signature and the ExecuteFunction list. A new
        ' procedure parameter needs an argument, a block like this one, and a list entry, each
        ' matching its name.
        Dim enableNestingTaskSummaryParameter As ObjectParameter
        If enableNestingTaskSummary.HasValue Then
            ' Nothing is sent to the database until the single ExecuteFunction call after this
            ' block. Every parameter object is built first, in the order written.
            enableNestingTaskSummaryParameter = New ObjectParameter("EnableNestingTaskSummary", enableNestingTaskSummary)
        Else
            ' Rows that the procedure changes are not reloaded into any entities this context
            ' already tracks. Nothing in this method refreshes them after the call.
            enableNestingTaskSummaryParameter = New ObjectParameter("EnableNestingTaskSummary", GetType(Boolean))
        End If

        ' The Integer comes from ObjectContext.ExecuteFunction called without a result type. For
        ' that overload it is the affected-row count the data provider reports. It is not a value
        ' the procedure selects, and nothing here reads an output parameter. Callers that treat it
        ' as a status code depend on what the procedure does with row counting.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateJobRecord", jobGUIDParameter, folderGUIDParameter, jobNameParameter, rowHeaderParameter, mac2CodeVersionParameter, numOfDynamicVarsParameter, primaryDrawingParameter, primaryPostParameter, secondaryDrawingParameter, secondaryPostParameter, dOITFileParameter, emptyParameter, printNestParameter, printSinglePartsParameter, partNameRecNumParameter, measurementSystemParameter, nCCodeExtensionParameter, primaryDrawingScrapParameter, secondaryDrawingScrapParameter, defaultACADPrinterParameter, defaultMaterialParameter, dateCreatedParameter, dateUpdatedParameter, defaultQtyParameter, nameSpace1Parameter, nameSpace2Parameter, nameSpace3Parameter, nameSpace4Parameter, nameSpace5Parameter, importedParameter, dXFLaserParameter, dontInventoryScrapParameter, saveNestParameter, saveAnestPartsParameter, delimiter2Parameter, delimiter3Parameter, delimiter4Parameter, delimiter5Parameter, labelInfo1Parameter, labelInfo2Parameter, labelInfo3Parameter, labelInfo4Parameter, cNCNameSpace1Parameter, cNCNameSpace2Parameter, cNCNameSpace3Parameter, cNCNameSpace4Parameter, cNCNameSpace5Parameter, jobDescriptionParameter, sPCNCNameSpace1Parameter, sPCNCNameSpace2Parameter, sPCNCNameSpace3Parameter, sPCNCNameSpace4Parameter, sPCNCNameSpace5Parameter, usePrimaryKnowDrawingParameter, usePrimaryPostParameter, templateParameter, saveGeometryParameter, repeatedLayoutParameter, qtyPrintLabelParameter, printSingleBarCodeParameter, useAnestDefaultsParameter, secondShiftNameParameter, packingDirectionParameter, nestingStartParameter, labelPartsParameter, labelRepPartsParameter, labelTextSizeParameter, summaryReportParameter, summaryTextSizeParameter, accuracyParameter, fileFormatParameter, shapeDoneParameter, sheetOrginParameter, partShapeDoneParameter, sheetNumberPersistParameter, printJobReportsParameter, startPointLongParameter, bridgeParameter, bridgeWidthParameter, minCornerOffsetParameter, minAngleParameter, minBridgePerPartParameter, codeAsSinglePartParameter, nestPartParameter, commonLineParameter, nestAndCodeSinglePartParameter, renameLayersParameter, smallAreaParameter, sequenceSortParameter, createSummaryReportParameter, defaultFillerQtyParameter, isIrregularPartParameter, hasBacksidePartParameter, labelInfo5Parameter, labelInfo6Parameter, labelInfo7Parameter, labelInfo8Parameter, assemblyUseMasterSettingsParameter, nestHorzSpacingParameter, nestVertSpacingParameter, nestLayoutsPerRowParameter, nestSummaryLocationParameter, nestSummaryLengthParameter, backsideNestingParameter, openCartControlCBOKeyParameter, assemblyLabelsInheritSettingParameter, isPartMultiplierEnabledParameter, partMultiplierParameter, displayPointParameter, isTextDisplayLongEdgeParameter, isTextDisplayPartRotationParameter, isTextDisplayReduceScaleParameter, toleranceAngleParameter, lengthScaleFactorParameter, widthScaleFactorParameter, autoScaleFactorParameter, horizontalOnlyParameter, clusterNameParameter, clusterLocationPointParameter, clusterNormalVectorParameter, clusterRotationParameter, clusterExpansion1Parameter, clusterExpansion2Parameter, clusterPartsParameter, tNPOutputConfigParameter, sPCSmallPartZoneParameter, sPCPercentExtensionParameter, accNDecParameter, bridgeOverrideParameter, clusterBridgeParameter, forceSquareParameter, flattenSplineParameter, pIPNoCutLayerParameter, nestHeaderTextHeightParameter, printNestPDFParameter, printSinglePDFParameter, printMaterialUsagePDFParameter, combinePDFsParameter, pinTrimAmountParameter, pIPEnabledParameter, pIPAreaParameter, pIPLayerParameter, pIPXMinParameter, pIPYMinParameter, plotDirectionParameter, geometryScaleParameter, singlePrefixParameter, singleSuffixParameter, smallDimensionParameter, startPointOverrideParameter, singleEdgeAllowanceParameter, singleSummaryReportParameter, enableCutterBridgeParameter, smallPartEdgeOffsetParameter, staydownPIPBridgingParameter, sMXAreaParameter, sMXDimensionParameter, fillerPackingControlParameter, sKMinimumXParameter, sKMinimumYParameter, sKCutoffControlParameter, pinTrimAmountXParameter, enableMaterialTypeStackingParameter, bridgeRadiusParameter, iSMLAreaParameter, iSMLDimensionParameter, iSMXAreaParameter, iSMXDimensionParameter, renameInsideLayersParameter, labelInfo9Parameter, labelInfo10Parameter, labelInfo11Parameter, labelInfo12Parameter, labelInfo13Parameter, labelInfo14Parameter, labelInfo15Parameter, labelInfo16Parameter, createFMAFileParameter, nestModeParameter, stockDisplayFilterParameter, enableNestingTaskSummaryParameter)
    End Function

End Class
