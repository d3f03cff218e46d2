' Sends every setting held in a JobDefault object to the database in one call to the stored
' function spUpdateJobDefaults. Each property becomes a named ObjectParameter, and the shape of
' that parameter depends on the property's kind. String properties are checked with IsNot Nothing
' and nullable value properties with HasValue. An empty one becomes a parameter that carries only
' a CLR type, so the function still gets a typed NULL. Properties with no check are wrapped
' directly. All parameters are built first, then passed together to ObjectAdapter.ExecuteFunction,
' and its Integer result is returned.
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity
Imports System.Diagnostics.CodeAnalysis

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Takes one JobDefault and returns the Integer from ExecuteFunction without looking at it. If
    ''' psJobDefaults is Nothing, the first property read throws a NullReferenceException, before
    ''' any parameter exists or the database is reached. Every parameter is local to the call, so
    ''' repeated calls share nothing and each call builds a new set. The method is Overridable, so a
    ''' derived context can replace the whole update.
    ''' </summary>
    Public Overridable Function spUpdateJobDefaults(ByVal psJobDefaults As JobDefault) As Integer
        ' Every string property follows this pattern. A non-Nothing value uses the two-argument
        ' value constructor, which takes its type from the value. Nothing instead uses the (name,
        ' Type) constructor, which carries GetType(String) and no value. The branch is needed
        ' because the value constructor does not accept Nothing and could not infer a type from it
        ' anyway. Example: JobName = "Job A" gives a String parameter holding that text, while
        ' JobName = Nothing gives a String parameter whose value is null, sent as a database NULL.
        Dim JobNameParameter As ObjectParameter = If(psJobDefaults.JobName IsNot Nothing, New ObjectParameter("JobName", psJobDefaults.JobName), New ObjectParameter("JobName", GetType(String)))

        ' The quoted name identifies the value to the function import, not the local variable
        ' name. Renaming the local is harmless, but changing "PrimaryDrawing" has to be matched by
        ' a parameter of that name in the function import.
        Dim PrimaryDrawingParameter As ObjectParameter = If(psJobDefaults.PrimaryDrawing IsNot Nothing, New ObjectParameter("PrimaryDrawing", psJobDefaults.PrimaryDrawing), New ObjectParameter("PrimaryDrawing", GetType(String)))

        ' Same string rule as JobName: only Nothing turns into a typed null, and any other string,
        ' whatever its content, is sent as it is.
        Dim PrimaryPostParameter As ObjectParameter = If(psJobDefaults.PrimaryPost IsNot Nothing, New ObjectParameter("PrimaryPost", psJobDefaults.PrimaryPost), New ObjectParameter("PrimaryPost", GetType(String)))

        Dim SecondaryDrawingParameter As ObjectParameter = If(psJobDefaults.SecondaryDrawing IsNot Nothing, New ObjectParameter("SecondaryDrawing", psJobDefaults.SecondaryDrawing), New ObjectParameter("SecondaryDrawing", GetType(String)))

        Dim SecondaryPostParameter As ObjectParameter = If(psJobDefaults.SecondaryPost IsNot Nothing, New ObjectParameter("SecondaryPost", psJobDefaults.SecondaryPost), New ObjectParameter("SecondaryPost", GetType(String)))

        ' DOITFile is passed through as text. Nothing here checks paths or files, so whatever the
        ' caller stored reaches the database unchanged.
        Dim DOITFileParameter As ObjectParameter = If(psJobDefaults.DOITFile IsNot Nothing, New ObjectParameter("DOITFile", psJobDefaults.DOITFile), New ObjectParameter("DOITFile", GetType(String)))

        ' PrintNest gets no null check. Its value goes straight to the value constructor, so the
        ' parameter's type comes from the property's runtime type. This form only works while the
        ' property always yields a value, because that constructor rejects Nothing.
        Dim PrintNestParameter As ObjectParameter = New ObjectParameter("PrintNest", psJobDefaults.PrintNest)

        ' Built the same unchecked way as PrintNest, so it too depends on the property never
        ' giving back Nothing.
        Dim PrintSinglePartsParameter As ObjectParameter = New ObjectParameter("PrintSingleParts", psJobDefaults.PrintSingleParts)

        ' PartNameRecNum is also wrapped without a check, so the type sent is whatever type the
        ' property's value has at run time.
        Dim PartNameRecNumParameter As ObjectParameter = New ObjectParameter("PartNameRecNum", psJobDefaults.PartNameRecNum)

        ' Nullable value properties are tested with HasValue instead of IsNot Nothing. When set,
        ' the Nullable is boxed as its underlying value, so MeasurementSystem = 2 gives an Integer
        ' parameter holding 2. When empty, GetType(Integer) supplies the type for a null
        ' parameter. Keeping this GetType equal to the underlying type means the set and empty
        ' cases send the same parameter type.
        Dim MeasurementSystemParameter As ObjectParameter = If(psJobDefaults.MeasurementSystem.HasValue, New ObjectParameter("MeasurementSystem", psJobDefaults.MeasurementSystem), New ObjectParameter("MeasurementSystem", GetType(Integer)))

        ' Another plain string: NCCodeExtension is sent as given, and only Nothing becomes a typed
        ' String null.
        Dim NCCodeExtensionParameter As ObjectParameter = If(psJobDefaults.NCCodeExtension IsNot Nothing, New ObjectParameter("NCCodeExtension", psJobDefaults.NCCodeExtension), New ObjectParameter("NCCodeExtension", GetType(String)))

        ' The two scrap values are unchecked, like PrintNest. Each one's type comes from its
        ' value, and neither can be sent as NULL from this method.
        Dim PrimaryDrawingScrapParameter As ObjectParameter = New ObjectParameter("PrimaryDrawingScrap", psJobDefaults.PrimaryDrawingScrap)

        Dim SecondaryDrawingScrapParameter As ObjectParameter = New ObjectParameter("SecondaryDrawingScrap", psJobDefaults.SecondaryDrawingScrap)

        ' DefaultMaterial is sent as text. Nothing in this method looks it up or checks it against
        ' a material list.
        Dim DefaultMaterialParameter As ObjectParameter = If(psJobDefaults.DefaultMaterial IsNot Nothing, New ObjectParameter("DefaultMaterial", psJobDefaults.DefaultMaterial), New ObjectParameter("DefaultMaterial", GetType(String)))

        ' The empty case uses Long, so a set value such as DefaultQty = 10 from a Nullable(Of
        ' Long) becomes an Int64 parameter holding 10. The same type is used whether the quantity
        ' is present or not.
        Dim DefaultQtyParameter As ObjectParameter = If(psJobDefaults.DefaultQty.HasValue, New ObjectParameter("DefaultQty", psJobDefaults.DefaultQty), New ObjectParameter("DefaultQty", GetType(Long)))

        ' The five NameSpace values are tested one by one. Any subset may be empty, and each empty
        ' one becomes its own typed Long null. So setting only NameSpace3 = 4 sends 4 for that
        ' parameter and NULL for NameSpace1, 2, 4 and 5.
        Dim NameSpace1Parameter As ObjectParameter = If(psJobDefaults.NameSpace1.HasValue, New ObjectParameter("NameSpace1", psJobDefaults.NameSpace1), New ObjectParameter("NameSpace1", GetType(Long)))

        Dim NameSpace2Parameter As ObjectParameter = If(psJobDefaults.NameSpace2.HasValue, New ObjectParameter("NameSpace2", psJobDefaults.NameSpace2), New ObjectParameter("NameSpace2", GetType(Long)))

        Dim NameSpace3Parameter As ObjectParameter = If(psJobDefaults.NameSpace3.HasValue, New ObjectParameter("NameSpace3", psJobDefaults.NameSpace3), New ObjectParameter("NameSpace3", GetType(Long)))

        Dim NameSpace4Parameter As ObjectParameter = If(psJobDefaults.NameSpace4.HasValue, New ObjectParameter("NameSpace4", psJobDefaults.NameSpace4), New ObjectParameter("NameSpace4", GetType(Long)))

        Dim NameSpace5Parameter As ObjectParameter = If(psJobDefaults.NameSpace5.HasValue, New ObjectParameter("NameSpace5", psJobDefaults.NameSpace5), New ObjectParameter("NameSpace5", GetType(Long)))

        ' JobGUID is tested with IsNot Nothing, and when absent it is typed as String. The
        ' function therefore receives it as text rather than as a Guid-typed parameter.
        Dim JobGUIDParameter As ObjectParameter = If(psJobDefaults.JobGUID IsNot Nothing, New ObjectParameter("JobGUID", psJobDefaults.JobGUID), New ObjectParameter("JobGUID", GetType(String)))

        ' The run of unchecked settings from DXFLaser to SaveAnestParts is wrapped directly. None
        ' of them can reach the function as NULL through this method.
        Dim DXFLaserParameter As ObjectParameter = New ObjectParameter("DXFLaser", psJobDefaults.DXFLaser)

        Dim DontInventoryScrapParameter As ObjectParameter = New ObjectParameter("DontInventoryScrap", psJobDefaults.DontInventoryScrap)

        Dim SaveNestParameter As ObjectParameter = New ObjectParameter("SaveNest", psJobDefaults.SaveNest)

        Dim SaveAnestPartsParameter As ObjectParameter = New ObjectParameter("SaveAnestParts", psJobDefaults.SaveAnestParts)

        ' Each delimiter is sent as a separate string parameter. An absent one turns into a String
        ' null on its own, without changing the others.
        Dim Delimiter2Parameter As ObjectParameter = If(psJobDefaults.Delimiter2 IsNot Nothing, New ObjectParameter("Delimiter2", psJobDefaults.Delimiter2), New ObjectParameter("Delimiter2", GetType(String)))

        Dim Delimiter3Parameter As ObjectParameter = If(psJobDefaults.Delimiter3 IsNot Nothing, New ObjectParameter("Delimiter3", psJobDefaults.Delimiter3), New ObjectParameter("Delimiter3", GetType(String)))

        Dim Delimiter4Parameter As ObjectParameter = If(psJobDefaults.Delimiter4 IsNot Nothing, New ObjectParameter("Delimiter4", psJobDefaults.Delimiter4), New ObjectParameter("Delimiter4", GetType(String)))

        Dim Delimiter5Parameter As ObjectParameter = If(psJobDefaults.Delimiter5 IsNot Nothing, New ObjectParameter("Delimiter5", psJobDefaults.Delimiter5), New ObjectParameter("Delimiter5", GetType(String)))

        ' LabelInfo1 to LabelInfo4 are independent text slots, and each one is typed String
        ' whether it holds text or is Nothing.
        Dim LabelInfo1Parameter As ObjectParameter = If(psJobDefaults.LabelInfo1 IsNot Nothing, New ObjectParameter("LabelInfo1", psJobDefaults.LabelInfo1), New ObjectParameter("LabelInfo1", GetType(String)))

        Dim LabelInfo2Parameter As ObjectParameter = If(psJobDefaults.LabelInfo2 IsNot Nothing, New ObjectParameter("LabelInfo2", psJobDefaults.LabelInfo2), New ObjectParameter("LabelInfo2", GetType(String)))

        Dim LabelInfo3Parameter As ObjectParameter = If(psJobDefaults.LabelInfo3 IsNot Nothing, New ObjectParameter("LabelInfo3", psJobDefaults.LabelInfo3), New ObjectParameter("LabelInfo3", GetType(String)))

        Dim LabelInfo4Parameter As ObjectParameter = If(psJobDefaults.LabelInfo4 IsNot Nothing, New ObjectParameter("LabelInfo4", psJobDefaults.LabelInfo4), New ObjectParameter("LabelInfo4", GetType(String)))

        ' The CNC namespace group uses the Long nullable pattern. For example, CNCNameSpace1 = 7
        ' becomes Int64 7, and an empty CNCNameSpace2 becomes a typed Long null.
        Dim CNCNameSpace1Parameter As ObjectParameter = If(psJobDefaults.CNCNameSpace1.HasValue, New ObjectParameter("CNCNameSpace1", psJobDefaults.CNCNameSpace1), New ObjectParameter("CNCNameSpace1", GetType(Long)))

        Dim CNCNameSpace2Parameter As ObjectParameter = If(psJobDefaults.CNCNameSpace2.HasValue, New ObjectParameter("CNCNameSpace2", psJobDefaults.CNCNameSpace2), New ObjectParameter("CNCNameSpace2", GetType(Long)))

        Dim CNCNameSpace3Parameter As ObjectParameter = If(psJobDefaults.CNCNameSpace3.HasValue, New ObjectParameter("CNCNameSpace3", psJobDefaults.CNCNameSpace3), New ObjectParameter("CNCNameSpace3", GetType(Long)))

        Dim CNCNameSpace4Parameter As ObjectParameter = If(psJobDefaults.CNCNameSpace4.HasValue, New ObjectParameter("CNCNameSpace4", psJobDefaults.CNCNameSpace4), New ObjectParameter("CNCNameSpace4", GetType(Long)))

        Dim CNCNameSpace5Parameter As ObjectParameter = If(psJobDefaults.CNCNameSpace5.HasValue, New ObjectParameter("CNCNameSpace5", psJobDefaults.CNCNameSpace5), New ObjectParameter("CNCNameSpace5", GetType(Long)))

        ' JobDescription is free text passed through unchanged, and only Nothing turns into NULL.
        Dim JobDescriptionParameter As ObjectParameter = If(psJobDefaults.JobDescription IsNot Nothing, New ObjectParameter("JobDescription", psJobDefaults.JobDescription), New ObjectParameter("JobDescription", GetType(String)))

        ' The SP-prefixed namespace group works exactly like the CNC group: five separate HasValue
        ' tests, each falling back to a Long-typed null.
        Dim SPCNCNameSpace1Parameter As ObjectParameter = If(psJobDefaults.SPCNCNameSpace1.HasValue, New ObjectParameter("SPCNCNameSpace1", psJobDefaults.SPCNCNameSpace1), New ObjectParameter("SPCNCNameSpace1", GetType(Long)))

        Dim SPCNCNameSpace2Parameter As ObjectParameter = If(psJobDefaults.SPCNCNameSpace2.HasValue, New ObjectParameter("SPCNCNameSpace2", psJobDefaults.SPCNCNameSpace2), New ObjectParameter("SPCNCNameSpace2", GetType(Long)))

        Dim SPCNCNameSpace3Parameter As ObjectParameter = If(psJobDefaults.SPCNCNameSpace3.HasValue, New ObjectParameter("SPCNCNameSpace3", psJobDefaults.SPCNCNameSpace3), New ObjectParameter("SPCNCNameSpace3", GetType(Long)))

        Dim SPCNCNameSpace4Parameter As ObjectParameter = If(psJobDefaults.SPCNCNameSpace4.HasValue, New ObjectParameter("SPCNCNameSpace4", psJobDefaults.SPCNCNameSpace4), New ObjectParameter("SPCNCNameSpace4", GetType(Long)))

        Dim SPCNCNameSpace5Parameter As ObjectParameter = If(psJobDefaults.SPCNCNameSpace5.HasValue, New ObjectParameter("SPCNCNameSpace5", psJobDefaults.SPCNCNameSpace5), New ObjectParameter("SPCNCNameSpace5", GetType(Long)))

        ' UsePrimaryKnowDrawing and the settings down to UseAnestDefaults are unchecked values.
        ' Their parameter types come from the values themselves at run time.
        Dim UsePrimaryKnowDrawingParameter As ObjectParameter = New ObjectParameter("UsePrimaryKnowDrawing", psJobDefaults.UsePrimaryKnowDrawing)

        Dim UsePrimaryPostParameter As ObjectParameter = New ObjectParameter("UsePrimaryPost", psJobDefaults.UsePrimaryPost)

        ' Template is wrapped with no check, so an object with Template left unset still sends the
        ' property's current value rather than NULL.
        Dim TemplateParameter As ObjectParameter = New ObjectParameter("Template", psJobDefaults.Template)

        Dim SaveGeometryParameter As ObjectParameter = New ObjectParameter("SaveGeometry", psJobDefaults.SaveGeometry)

        Dim RepeatedLayoutParameter As ObjectParameter = New ObjectParameter("RepeatedLayout", psJobDefaults.RepeatedLayout)

        Dim QtyPrintLabelParameter As ObjectParameter = New ObjectParameter("QtyPrintLabel", psJobDefaults.QtyPrintLabel)

        Dim PrintSingleBarCodeParameter As ObjectParameter = New ObjectParameter("PrintSingleBarCode", psJobDefaults.PrintSingleBarCode)

        Dim UseAnestDefaultsParameter As ObjectParameter = New ObjectParameter("UseAnestDefaults", psJobDefaults.UseAnestDefaults)

        ' SecondShiftName is a string and follows the IsNot Nothing rule.
        Dim SecondShiftNameParameter As ObjectParameter = If(psJobDefaults.SecondShiftName IsNot Nothing, New ObjectParameter("SecondShiftName", psJobDefaults.SecondShiftName), New ObjectParameter("SecondShiftName", GetType(String)))

        ' PackingDirection is a nullable Long, so an unset direction reaches the function as NULL
        ' rather than as a number chosen here.
        Dim PackingDirectionParameter As ObjectParameter = If(psJobDefaults.PackingDirection.HasValue, New ObjectParameter("PackingDirection", psJobDefaults.PackingDirection), New ObjectParameter("PackingDirection", GetType(Long)))

        ' NestingStart is sent as a string, even though it sits among numeric layout settings.
        ' Nothing here converts it.
        Dim NestingStartParameter As ObjectParameter = If(psJobDefaults.NestingStart IsNot Nothing, New ObjectParameter("NestingStart", psJobDefaults.NestingStart), New ObjectParameter("NestingStart", GetType(String)))

        ' LabelParts and LabelRepParts are unchecked, and their types come from the property
        ' values.
        Dim LabelPartsParameter As ObjectParameter = New ObjectParameter("LabelParts", psJobDefaults.LabelParts)

        Dim LabelRepPartsParameter As ObjectParameter = New ObjectParameter("LabelRepParts", psJobDefaults.LabelRepParts)

        ' The label text size travels as a string. Any number it holds is not parsed or rounded on
        ' this side.
        Dim LabelTextSizeParameter As ObjectParameter = If(psJobDefaults.LabelTextSize IsNot Nothing, New ObjectParameter("LabelTextSize", psJobDefaults.LabelTextSize), New ObjectParameter("LabelTextSize", GetType(String)))

        ' SummaryReport is unchecked. SummaryTextSize, next, is a string with the usual
        ' Nothing-to-NULL rule.
        Dim SummaryReportParameter As ObjectParameter = New ObjectParameter("SummaryReport", psJobDefaults.SummaryReport)

        Dim SummaryTextSizeParameter As ObjectParameter = If(psJobDefaults.SummaryTextSize IsNot Nothing, New ObjectParameter("SummaryTextSize", psJobDefaults.SummaryTextSize), New ObjectParameter("SummaryTextSize", GetType(String)))

        ' Accuracy uses the Long nullable pattern, so an unset accuracy sends NULL and not zero.
        Dim AccuracyParameter As ObjectParameter = If(psJobDefaults.Accuracy.HasValue, New ObjectParameter("Accuracy", psJobDefaults.Accuracy), New ObjectParameter("Accuracy", GetType(Long)))

        ' FileFormat is text. No list of allowed formats is checked here.
        Dim FileFormatParameter As ObjectParameter = If(psJobDefaults.FileFormat IsNot Nothing, New ObjectParameter("FileFormat", psJobDefaults.FileFormat), New ObjectParameter("FileFormat", GetType(String)))

        ' ShapeDone, PartShapeDone, SheetNumberPersist and PrintJobReports are unchecked.
        ' SheetOrgin, between them, is a nullable Long.
        Dim ShapeDoneParameter As ObjectParameter = New ObjectParameter("ShapeDone", psJobDefaults.ShapeDone)

        ' The quoted name "SheetOrgin" has to be spelled exactly as the function import's
        ' parameter, so it cannot be respelled here alone.
        Dim SheetOrginParameter As ObjectParameter = If(psJobDefaults.SheetOrgin.HasValue, New ObjectParameter("SheetOrgin", psJobDefaults.SheetOrgin), New ObjectParameter("SheetOrgin", GetType(Long)))

        Dim PartShapeDoneParameter As ObjectParameter = New ObjectParameter("PartShapeDone", psJobDefaults.PartShapeDone)

        Dim SheetNumberPersistParameter As ObjectParameter = New ObjectParameter("SheetNumberPersist", psJobDefaults.SheetNumberPersist)

        Dim PrintJobReportsParameter As ObjectParameter = New ObjectParameter("PrintJobReports", psJobDefaults.PrintJobReports)

        ' StartPointLong and Bridge are wrapped directly. The bridge sizing values that follow can
        ' each be NULL.
        Dim StartPointLongParameter As ObjectParameter = New ObjectParameter("StartPointLong", psJobDefaults.StartPointLong)

        Dim BridgeParameter As ObjectParameter = New ObjectParameter("Bridge", psJobDefaults.Bridge)

        ' The bridge measurements use Decimal for the empty type. A set BridgeWidth of 0.25 from a
        ' Nullable(Of Decimal) is sent as the exact Decimal 0.25, with no binary floating-point
        ' rounding.
        Dim BridgeWidthParameter As ObjectParameter = If(psJobDefaults.BridgeWidth.HasValue, New ObjectParameter("BridgeWidth", psJobDefaults.BridgeWidth), New ObjectParameter("BridgeWidth", GetType(Decimal)))

        Dim MinCornerOffsetParameter As ObjectParameter = If(psJobDefaults.MinCornerOffset.HasValue, New ObjectParameter("MinCornerOffset", psJobDefaults.MinCornerOffset), New ObjectParameter("MinCornerOffset", GetType(Decimal)))

        ' MinAngle is also a nullable Decimal, so fractional angles such as 12.5 keep their digits
        ' when sent.
        Dim MinAngleParameter As ObjectParameter = If(psJobDefaults.MinAngle.HasValue, New ObjectParameter("MinAngle", psJobDefaults.MinAngle), New ObjectParameter("MinAngle", GetType(Decimal)))

        ' MinBridgePerPart is a count, so its empty case is typed Long and not Decimal like the
        ' sizes above it.
        Dim MinBridgePerPartParameter As ObjectParameter = If(psJobDefaults.MinBridgePerPart.HasValue, New ObjectParameter("MinBridgePerPart", psJobDefaults.MinBridgePerPart), New ObjectParameter("MinBridgePerPart", GetType(Long)))

        ' The part-handling settings from CodeAsSinglePart to RenameLayers are all unchecked.
        Dim CodeAsSinglePartParameter As ObjectParameter = New ObjectParameter("CodeAsSinglePart", psJobDefaults.CodeAsSinglePart)

        Dim NestPartParameter As ObjectParameter = New ObjectParameter("NestPart", psJobDefaults.NestPart)

        Dim CommonLineParameter As ObjectParameter = New ObjectParameter("CommonLine", psJobDefaults.CommonLine)

        Dim NestAndCodeSinglePartParameter As ObjectParameter = New ObjectParameter("NestAndCodeSinglePart", psJobDefaults.NestAndCodeSinglePart)

        Dim RenameLayersParameter As ObjectParameter = New ObjectParameter("RenameLayers", psJobDefaults.RenameLayers)

        ' SmallArea is a nullable Decimal, while SequenceSort is a nullable Long. Each falls back
        ' to NULL of its own type.
        Dim SmallAreaParameter As ObjectParameter = If(psJobDefaults.SmallArea.HasValue, New ObjectParameter("SmallArea", psJobDefaults.SmallArea), New ObjectParameter("SmallArea", GetType(Decimal)))

        Dim SequenceSortParameter As ObjectParameter = If(psJobDefaults.SequenceSort.HasValue, New ObjectParameter("SequenceSort", psJobDefaults.SequenceSort), New ObjectParameter("SequenceSort", GetType(Long)))

        ' CreateSummaryReport is unchecked, while DefaultFillerQty, next, can be NULL as a Long.
        Dim CreateSummaryReportParameter As ObjectParameter = New ObjectParameter("CreateSummaryReport", psJobDefaults.CreateSummaryReport)

        Dim DefaultFillerQtyParameter As ObjectParameter = If(psJobDefaults.DefaultFillerQty.HasValue, New ObjectParameter("DefaultFillerQty", psJobDefaults.DefaultFillerQty), New ObjectParameter("DefaultFillerQty", GetType(Long)))

        ' IsIrregularPart and HasBacksidePart are wrapped directly from the object.
        Dim IsIrregularPartParameter As ObjectParameter = New ObjectParameter("IsIrregularPart", psJobDefaults.IsIrregularPart)

        Dim HasBacksidePartParameter As ObjectParameter = New ObjectParameter("HasBacksidePart", psJobDefaults.HasBacksidePart)

        ' LabelInfo5 to LabelInfo8 extend the earlier label slots with the same per-slot string
        ' rule.
        Dim LabelInfo5Parameter As ObjectParameter = If(psJobDefaults.LabelInfo5 IsNot Nothing, New ObjectParameter("LabelInfo5", psJobDefaults.LabelInfo5), New ObjectParameter("LabelInfo5", GetType(String)))

        Dim LabelInfo6Parameter As ObjectParameter = If(psJobDefaults.LabelInfo6 IsNot Nothing, New ObjectParameter("LabelInfo6", psJobDefaults.LabelInfo6), New ObjectParameter("LabelInfo6", GetType(String)))

        Dim LabelInfo7Parameter As ObjectParameter = If(psJobDefaults.LabelInfo7 IsNot Nothing, New ObjectParameter("LabelInfo7", psJobDefaults.LabelInfo7), New ObjectParameter("LabelInfo7", GetType(String)))

        Dim LabelInfo8Parameter As ObjectParameter = If(psJobDefaults.LabelInfo8 IsNot Nothing, New ObjectParameter("LabelInfo8", psJobDefaults.LabelInfo8), New ObjectParameter("LabelInfo8", GetType(String)))

        ' AssemblyUseMasterSettings is unchecked, so it is always sent with the object's current
        ' value.
        Dim AssemblyUseMasterSettingsParameter As ObjectParameter = New ObjectParameter("AssemblyUseMasterSettings", psJobDefaults.AssemblyUseMasterSettings)

        ' The nest spacing, layouts-per-row and summary values are strings here. Numbers in them
        ' stay text and are not converted on this side.
        Dim NestHorzSpacingParameter As ObjectParameter = If(psJobDefaults.NestHorzSpacing IsNot Nothing, New ObjectParameter("NestHorzSpacing", psJobDefaults.NestHorzSpacing), New ObjectParameter("NestHorzSpacing", GetType(String)))

        Dim NestVertSpacingParameter As ObjectParameter = If(psJobDefaults.NestVertSpacing IsNot Nothing, New ObjectParameter("NestVertSpacing", psJobDefaults.NestVertSpacing), New ObjectParameter("NestVertSpacing", GetType(String)))

        Dim NestLayoutsPerRowParameter As ObjectParameter = If(psJobDefaults.NestLayoutsPerRow IsNot Nothing, New ObjectParameter("NestLayoutsPerRow", psJobDefaults.NestLayoutsPerRow), New ObjectParameter("NestLayoutsPerRow", GetType(String)))

        Dim NestSummaryLocationParameter As ObjectParameter = If(psJobDefaults.NestSummaryLocation IsNot Nothing, New ObjectParameter("NestSummaryLocation", psJobDefaults.NestSummaryLocation), New ObjectParameter("NestSummaryLocation", GetType(String)))

        Dim NestSummaryLengthParameter As ObjectParameter = If(psJobDefaults.NestSummaryLength IsNot Nothing, New ObjectParameter("NestSummaryLength", psJobDefaults.NestSummaryLength), New ObjectParameter("NestSummaryLength", GetType(String)))

        ' OpenCartControlCBOKey is passed as text.
        Dim OpenCartControlCBOKeyParameter As ObjectParameter = If(psJobDefaults.OpenCartControlCBOKey IsNot Nothing, New ObjectParameter("OpenCartControlCBOKey", psJobDefaults.OpenCartControlCBOKey), New ObjectParameter("OpenCartControlCBOKey", GetType(String)))

        ' BacksideNesting is unchecked. AssemblyLabelsInheritSetting, next, is a nullable Long.
        Dim BacksideNestingParameter As ObjectParameter = New ObjectParameter("BacksideNesting", psJobDefaults.BacksideNesting)

        Dim AssemblyLabelsInheritSettingParameter As ObjectParameter = If(psJobDefaults.AssemblyLabelsInheritSetting.HasValue, New ObjectParameter("AssemblyLabelsInheritSetting", psJobDefaults.AssemblyLabelsInheritSetting), New ObjectParameter("AssemblyLabelsInheritSetting", GetType(Long)))

        ' DisplayPoint uses Integer, not Long, for its empty case, so it has to stay in step with
        ' a Nullable(Of Integer) property.
        Dim DisplayPointParameter As ObjectParameter = If(psJobDefaults.DisplayPoint.HasValue, New ObjectParameter("DisplayPoint", psJobDefaults.DisplayPoint), New ObjectParameter("DisplayPoint", GetType(Integer)))

        ' The three IsTextDisplay settings are unchecked.
        Dim IsTextDisplayLongEdgeParameter As ObjectParameter = New ObjectParameter("IsTextDisplayLongEdge", psJobDefaults.IsTextDisplayLongEdge)

        Dim IsTextDisplayPartRotationParameter As ObjectParameter = New ObjectParameter("IsTextDisplayPartRotation", psJobDefaults.IsTextDisplayPartRotation)

        Dim IsTextDisplayReduceScaleParameter As ObjectParameter = New ObjectParameter("IsTextDisplayReduceScale", psJobDefaults.IsTextDisplayReduceScale)

        ' The angle tolerance and the three scale factors are nullable Decimals. A
        ' LengthScaleFactor of 1.05 is sent as exactly 1.05, and an unset factor is sent as NULL,
        ' not as 1.
        Dim ToleranceAngleParameter As ObjectParameter = If(psJobDefaults.ToleranceAngle.HasValue, New ObjectParameter("ToleranceAngle", psJobDefaults.ToleranceAngle), New ObjectParameter("ToleranceAngle", GetType(Decimal)))

        Dim LengthScaleFactorParameter As ObjectParameter = If(psJobDefaults.LengthScaleFactor.HasValue, New ObjectParameter("LengthScaleFactor", psJobDefaults.LengthScaleFactor), New ObjectParameter("LengthScaleFactor", GetType(Decimal)))

        Dim WidthScaleFactorParameter As ObjectParameter = If(psJobDefaults.WidthScaleFactor.HasValue, New ObjectParameter("WidthScaleFactor", psJobDefaults.WidthScaleFactor), New ObjectParameter("WidthScaleFactor", GetType(Decimal)))

        Dim AutoScaleFactorParameter As ObjectParameter = If(psJobDefaults.AutoScaleFactor.HasValue, New ObjectParameter("AutoScaleFactor", psJobDefaults.AutoScaleFactor), New ObjectParameter("AutoScaleFactor", GetType(Decimal)))

        ' HorizontalOnly is wrapped directly.
        Dim HorizontalOnlyParameter As ObjectParameter = New ObjectParameter("HorizontalOnly", psJobDefaults.HorizontalOnly)

        ' The cluster values are all strings. A location point or normal vector goes as a single
        ' text value in whatever format the caller put it in, and nothing here splits or parses
        ' it.
        Dim ClusterNameParameter As ObjectParameter = If(psJobDefaults.ClusterName IsNot Nothing, New ObjectParameter("ClusterName", psJobDefaults.ClusterName), New ObjectParameter("ClusterName", GetType(String)))

        Dim ClusterLocationPointParameter As ObjectParameter = If(psJobDefaults.ClusterLocationPoint IsNot Nothing, New ObjectParameter("ClusterLocationPoint", psJobDefaults.ClusterLocationPoint), New ObjectParameter("ClusterLocationPoint", GetType(String)))

        Dim ClusterNormalVectorParameter As ObjectParameter = If(psJobDefaults.ClusterNormalVector IsNot Nothing, New ObjectParameter("ClusterNormalVector", psJobDefaults.ClusterNormalVector), New ObjectParameter("ClusterNormalVector", GetType(String)))

        Dim ClusterRotationParameter As ObjectParameter = If(psJobDefaults.ClusterRotation IsNot Nothing, New ObjectParameter("ClusterRotation", psJobDefaults.ClusterRotation), New ObjectParameter("ClusterRotation", GetType(String)))

        Dim ClusterExpansion1Parameter As ObjectParameter = If(psJobDefaults.ClusterExpansion1 IsNot Nothing, New ObjectParameter("ClusterExpansion1", psJobDefaults.ClusterExpansion1), New ObjectParameter("ClusterExpansion1", GetType(String)))

        Dim ClusterExpansion2Parameter As ObjectParameter = If(psJobDefaults.ClusterExpansion2 IsNot Nothing, New ObjectParameter("ClusterExpansion2", psJobDefaults.ClusterExpansion2), New ObjectParameter("ClusterExpansion2", GetType(String)))

        ' TNPOutputConfig is sent as a whole string.
        Dim TNPOutputConfigParameter As ObjectParameter = If(psJobDefaults.TNPOutputConfig IsNot Nothing, New ObjectParameter("TNPOutputConfig", psJobDefaults.TNPOutputConfig), New ObjectParameter("TNPOutputConfig", GetType(String)))

        ' The multiplier flag and the multiplier are independent. A set flag with PartMultiplier =
        ' Nothing sends the flag plus an Integer-typed NULL, because only PartMultiplier has a
        ' HasValue check.
        Dim IsPartMultiplierEnabledParameter As ObjectParameter = New ObjectParameter("IsPartMultiplierEnabled", psJobDefaults.IsPartMultiplierEnabled)

        Dim PartMultiplierParameter As ObjectParameter = If(psJobDefaults.PartMultiplier.HasValue, New ObjectParameter("PartMultiplier", psJobDefaults.PartMultiplier), New ObjectParameter("PartMultiplier", GetType(Integer)))

        ' SPCSmallPartZone is a nullable Long, while SPCPercentExtension is a nullable Decimal, so
        ' a value like 7.5 keeps its fraction.
        Dim SPCSmallPartZoneParameter As ObjectParameter = If(psJobDefaults.SPCSmallPartZone.HasValue, New ObjectParameter("SPCSmallPartZone", psJobDefaults.SPCSmallPartZone), New ObjectParameter("SPCSmallPartZone", GetType(Long)))

        Dim SPCPercentExtensionParameter As ObjectParameter = If(psJobDefaults.SPCPercentExtension.HasValue, New ObjectParameter("SPCPercentExtension", psJobDefaults.SPCPercentExtension), New ObjectParameter("SPCPercentExtension", GetType(Decimal)))

        ' AccNDec's empty case is typed Integer.
        Dim AccNDecParameter As ObjectParameter = If(psJobDefaults.AccNDec.HasValue, New ObjectParameter("AccNDec", psJobDefaults.AccNDec), New ObjectParameter("AccNDec", GetType(Integer)))

        ' BridgeOverride is text, unlike the Decimal ClusterBridge that follows.
        Dim BridgeOverrideParameter As ObjectParameter = If(psJobDefaults.BridgeOverride IsNot Nothing, New ObjectParameter("BridgeOverride", psJobDefaults.BridgeOverride), New ObjectParameter("BridgeOverride", GetType(String)))

        Dim ClusterBridgeParameter As ObjectParameter = If(psJobDefaults.ClusterBridge.HasValue, New ObjectParameter("ClusterBridge", psJobDefaults.ClusterBridge), New ObjectParameter("ClusterBridge", GetType(Decimal)))

        ' ForceSquare and FlattenSpline are nullable Integers, so unlike the unchecked settings
        ' elsewhere they can reach the function as NULL.
        Dim ForceSquareParameter As ObjectParameter = If(psJobDefaults.ForceSquare.HasValue, New ObjectParameter("ForceSquare", psJobDefaults.ForceSquare), New ObjectParameter("ForceSquare", GetType(Integer)))

        Dim FlattenSplineParameter As ObjectParameter = If(psJobDefaults.FlattenSpline.HasValue, New ObjectParameter("FlattenSpline", psJobDefaults.FlattenSpline), New ObjectParameter("FlattenSpline", GetType(Integer)))

        ' PIPNoCutLayer is a layer name sent as a string.
        Dim PIPNoCutLayerParameter As ObjectParameter = If(psJobDefaults.PIPNoCutLayer IsNot Nothing, New ObjectParameter("PIPNoCutLayer", psJobDefaults.PIPNoCutLayer), New ObjectParameter("PIPNoCutLayer", GetType(String)))

        ' NestHeaderTextHeight is a nullable Decimal, so a fractional height such as 0.125 is kept
        ' exactly.
        Dim NestHeaderTextHeightParameter As ObjectParameter = If(psJobDefaults.NestHeaderTextHeight.HasValue, New ObjectParameter("NestHeaderTextHeight", psJobDefaults.NestHeaderTextHeight), New ObjectParameter("NestHeaderTextHeight", GetType(Decimal)))

        ' The three PDF printing settings are unchecked. CombinePDFs, next, is a nullable Integer.
        Dim PrintNestPDFParameter As ObjectParameter = New ObjectParameter("PrintNestPDF", psJobDefaults.PrintNestPDF)

        Dim PrintSinglePDFParameter As ObjectParameter = New ObjectParameter("PrintSinglePDF", psJobDefaults.PrintSinglePDF)

        Dim PrintMaterialUsagePDFParameter As ObjectParameter = New ObjectParameter("PrintMaterialUsagePDF", psJobDefaults.PrintMaterialUsagePDF)

        Dim CombinePDFsParameter As ObjectParameter = If(psJobDefaults.CombinePDFs.HasValue, New ObjectParameter("CombinePDFs", psJobDefaults.CombinePDFs), New ObjectParameter("CombinePDFs", GetType(Integer)))

        ' PinTrimAmount is a string, as is PinTrimAmountX further down, so trim amounts are not
        ' converted to numbers here.
        Dim PinTrimAmountParameter As ObjectParameter = If(psJobDefaults.PinTrimAmount IsNot Nothing, New ObjectParameter("PinTrimAmount", psJobDefaults.PinTrimAmount), New ObjectParameter("PinTrimAmount", GetType(String)))

        ' PIPEnabled is a nullable Integer rather than an unchecked value, so "not set" and any
        ' set value send different things: NULL versus the number.
        Dim PIPEnabledParameter As ObjectParameter = If(psJobDefaults.PIPEnabled.HasValue, New ObjectParameter("PIPEnabled", psJobDefaults.PIPEnabled), New ObjectParameter("PIPEnabled", GetType(Integer)))

        ' The PIP area and the two PIP minimums are nullable Decimals, while PIPLayer between them
        ' is a string.
        Dim PIPAreaParameter As ObjectParameter = If(psJobDefaults.PIPArea.HasValue, New ObjectParameter("PIPArea", psJobDefaults.PIPArea), New ObjectParameter("PIPArea", GetType(Decimal)))

        Dim PIPLayerParameter As ObjectParameter = If(psJobDefaults.PIPLayer IsNot Nothing, New ObjectParameter("PIPLayer", psJobDefaults.PIPLayer), New ObjectParameter("PIPLayer", GetType(String)))

        Dim PIPXMinParameter As ObjectParameter = If(psJobDefaults.PIPXMin.HasValue, New ObjectParameter("PIPXMin", psJobDefaults.PIPXMin), New ObjectParameter("PIPXMin", GetType(Decimal)))

        Dim PIPYMinParameter As ObjectParameter = If(psJobDefaults.PIPYMin.HasValue, New ObjectParameter("PIPYMin", psJobDefaults.PIPYMin), New ObjectParameter("PIPYMin", GetType(Decimal)))

        ' PlotDirection falls back to an Integer-typed null, and GeometryScale falls back to a
        ' Decimal-typed null.
        Dim PlotDirectionParameter As ObjectParameter = If(psJobDefaults.PlotDirection.HasValue, New ObjectParameter("PlotDirection", psJobDefaults.PlotDirection), New ObjectParameter("PlotDirection", GetType(Integer)))

        Dim GeometryScaleParameter As ObjectParameter = If(psJobDefaults.GeometryScale.HasValue, New ObjectParameter("GeometryScale", psJobDefaults.GeometryScale), New ObjectParameter("GeometryScale", GetType(Decimal)))

        ' SinglePrefix and SingleSuffix are strings, and each one becomes NULL only when it is
        ' Nothing.
        Dim SinglePrefixParameter As ObjectParameter = If(psJobDefaults.SinglePrefix IsNot Nothing, New ObjectParameter("SinglePrefix", psJobDefaults.SinglePrefix), New ObjectParameter("SinglePrefix", GetType(String)))

        Dim SingleSuffixParameter As ObjectParameter = If(psJobDefaults.SingleSuffix IsNot Nothing, New ObjectParameter("SingleSuffix", psJobDefaults.SingleSuffix), New ObjectParameter("SingleSuffix", GetType(String)))

        Dim SmallDimensionParameter As ObjectParameter = If(psJobDefaults.SmallDimension.HasValue, New ObjectParameter("SmallDimension", psJobDefaults.SmallDimension), New ObjectParameter("SmallDimension", GetType(Decimal)))

        ' StartPointOverride is text.
        Dim StartPointOverrideParameter As ObjectParameter = If(psJobDefaults.StartPointOverride IsNot Nothing, New ObjectParameter("StartPointOverride", psJobDefaults.StartPointOverride), New ObjectParameter("StartPointOverride", GetType(String)))

        ' SingleEdgeAllowance is a nullable Integer, and SingleSummaryReport, next, is unchecked.
        Dim SingleEdgeAllowanceParameter As ObjectParameter = If(psJobDefaults.SingleEdgeAllowance.HasValue, New ObjectParameter("SingleEdgeAllowance", psJobDefaults.SingleEdgeAllowance), New ObjectParameter("SingleEdgeAllowance", GetType(Integer)))

        Dim SingleSummaryReportParameter As ObjectParameter = New ObjectParameter("SingleSummaryReport", psJobDefaults.SingleSummaryReport)

        ' SmallPartEdgeOffset is a nullable Decimal, and StaydownPIPBridging, next, is a nullable
        ' Integer.
        Dim SmallPartEdgeOffsetParameter As ObjectParameter = If(psJobDefaults.SmallPartEdgeOffset.HasValue, New ObjectParameter("SmallPartEdgeOffset", psJobDefaults.SmallPartEdgeOffset), New ObjectParameter("SmallPartEdgeOffset", GetType(Decimal)))

        Dim StaydownPIPBridgingParameter As ObjectParameter = If(psJobDefaults.StaydownPIPBridging.HasValue, New ObjectParameter("StaydownPIPBridging", psJobDefaults.StaydownPIPBridging), New ObjectParameter("StaydownPIPBridging", GetType(Integer)))

        ' EnableCutterBridge is unchecked.
        Dim EnableCutterBridgeParameter As ObjectParameter = New ObjectParameter("EnableCutterBridge", psJobDefaults.EnableCutterBridge)

        ' SMXArea and SMXDimension are nullable Decimals.
        Dim SMXAreaParameter As ObjectParameter = If(psJobDefaults.SMXArea.HasValue, New ObjectParameter("SMXArea", psJobDefaults.SMXArea), New ObjectParameter("SMXArea", GetType(Decimal)))

        Dim SMXDimensionParameter As ObjectParameter = If(psJobDefaults.SMXDimension.HasValue, New ObjectParameter("SMXDimension", psJobDefaults.SMXDimension), New ObjectParameter("SMXDimension", GetType(Decimal)))

        ' FillerPackingControl is unchecked.
        Dim FillerPackingControlParameter As ObjectParameter = New ObjectParameter("FillerPackingControl", psJobDefaults.FillerPackingControl)

        ' The SK minimums for X and Y each fall back to a Decimal-typed null on their own, so one
        ' can be set while the other is sent as NULL.
        Dim SKMinimumXParameter As ObjectParameter = If(psJobDefaults.SKMinimumX.HasValue, New ObjectParameter("SKMinimumX", psJobDefaults.SKMinimumX), New ObjectParameter("SKMinimumX", GetType(Decimal)))

        Dim SKMinimumYParameter As ObjectParameter = If(psJobDefaults.SKMinimumY.HasValue, New ObjectParameter("SKMinimumY", psJobDefaults.SKMinimumY), New ObjectParameter("SKMinimumY", GetType(Decimal)))

        ' SKCutoffControl is unchecked.
        Dim SKCutoffControlParameter As ObjectParameter = New ObjectParameter("SKCutoffControl", psJobDefaults.SKCutoffControl)

        Dim PinTrimAmountXParameter As ObjectParameter = If(psJobDefaults.PinTrimAmountX IsNot Nothing, New ObjectParameter("PinTrimAmountX", psJobDefaults.PinTrimAmountX), New ObjectParameter("PinTrimAmountX", GetType(String)))

        ' EnableMaterialTypeStacking and BridgeRadius are wrapped directly.
        Dim EnableMaterialTypeStackingParameter As ObjectParameter = New ObjectParameter("EnableMaterialTypeStacking", psJobDefaults.EnableMaterialTypeStacking)

        Dim BridgeRadiusParameter As ObjectParameter = New ObjectParameter("BridgeRadius", psJobDefaults.BridgeRadius)

        ' Unlike SMXArea and SMXDimension above, the ISML and ISMX values are wrapped with no
        ' HasValue test. Their parameter types come only from the property values.
        Dim ISMLAreaParameter As ObjectParameter = New ObjectParameter("ISMLArea", psJobDefaults.ISMLArea)

        Dim ISMLDimensionParameter As ObjectParameter = New ObjectParameter("ISMLDimension", psJobDefaults.ISMLDimension)

        Dim ISMXAreaParameter As ObjectParameter = New ObjectParameter("ISMXArea", psJobDefaults.ISMXArea)

        Dim ISMXDimensionParameter As ObjectParameter = New ObjectParameter("ISMXDimension", psJobDefaults.ISMXDimension)

        ' RenameInsideLayers is the last parameter built. After this, every parameter exists
        ' before the database is contacted.
        Dim RenameInsideLayersParameter As ObjectParameter = New ObjectParameter("RenameInsideLayers", psJobDefaults.RenameInsideLayers)


        ' Only this one call touches the database. A property read that fails earlier therefore
        ' stops the method before any update starts. The parameters go to ExecuteFunction as a
        ' ParamArray under the function name "spUpdateJobDefaults", and its Integer result is
        ' returned unchanged. Nothing here catches exceptions, so database or parameter errors
        ' reach the caller.
        Return ObjectAdapter.ExecuteFunction("spUpdateJobDefaults", JobNameParameter, PrimaryDrawingParameter, PrimaryPostParameter, SecondaryDrawingParameter, SecondaryPostParameter, DOITFileParameter, PrintNestParameter, PrintSinglePartsParameter, PartNameRecNumParameter, MeasurementSystemParameter, NCCodeExtensionParameter, PrimaryDrawingScrapParameter, SecondaryDrawingScrapParameter, DefaultMaterialParameter, DefaultQtyParameter, NameSpace1Parameter, NameSpace2Parameter, NameSpace3Parameter, NameSpace4Parameter, NameSpace5Parameter, JobGUIDParameter, DXFLaserParameter, DontInventoryScrapParameter, SaveNestParameter, SaveAnestPartsParameter, Delimiter2Parameter, Delimiter3Parameter, Delimiter4Parameter, Delimiter5Parameter, LabelInfo1Parameter, LabelInfo2Parameter, LabelInfo3Parameter, LabelInfo4Parameter, CNCNameSpace1Parameter, CNCNameSpace2Parameter, CNCNameSpace3Parameter, CNCNameSpace4Parameter, CNCNameSpace5Parameter, JobDescriptionParameter, SPCNCNameSpace1Parameter, SPCNCNameSpace2Parameter, SPCNCNameSpace3Parameter, SPCNCNameSpace4Parameter, SPCNCNameSpace5Parameter, UsePrimaryKnowDrawingParameter, UsePrimaryPostParameter, TemplateParameter, SaveGeometryParameter, RepeatedLayoutParameter, QtyPrintLabelParameter, PrintSingleBarCodeParameter, UseAnestDefaultsParameter, SecondShiftNameParameter, PackingDirectionParameter, NestingStartParameter, LabelPartsParameter, LabelRepPartsParameter, LabelTextSizeParameter, SummaryReportParameter, SummaryTextSizeParameter, AccuracyParameter, FileFormatParameter, ShapeDoneParameter, SheetOrginParameter, PartShapeDoneParameter, SheetNumberPersistParameter, PrintJobReportsParameter, StartPointLongParameter, BridgeParameter, BridgeWidthParameter, MinCornerOffsetParameter, MinAngleParameter, MinBridgePerPartParameter, CodeAsSinglePartParameter, NestPartParameter, CommonLineParameter, NestAndCodeSinglePartParameter, RenameLayersParameter, SmallAreaParameter, SequenceSortParameter, CreateSummaryReportParameter, DefaultFillerQtyParameter, IsIrregularPartParameter, HasBacksidePartParameter, LabelInfo5Parameter, LabelInfo6Parameter, LabelInfo7Parameter, LabelInfo8Parameter, AssemblyUseMasterSettingsParameter, NestHorzSpacingParameter, NestVertSpacingParameter, NestLayoutsPerRowParameter, NestSummaryLocationParameter, NestSummaryLengthParameter, OpenCartControlCBOKeyParameter, BacksideNestingParameter, AssemblyLabelsInheritSettingParameter, DisplayPointParameter, IsTextDisplayLongEdgeParameter, IsTextDisplayPartRotationParameter, IsTextDisplayReduceScaleParameter, ToleranceAngleParameter, LengthScaleFactorParameter, WidthScaleFactorParameter, AutoScaleFactorParameter, HorizontalOnlyParameter, ClusterNameParameter, ClusterLocationPointParameter, ClusterNormalVectorParameter, ClusterRotationParameter, ClusterExpansion1Parameter, ClusterExpansion2Parameter, TNPOutputConfigParameter, PartMultiplierParameter, IsPartMultiplierEnabledParameter, SPCSmallPartZoneParameter, SPCPercentExtensionParameter, AccNDecParameter, BridgeOverrideParameter, ClusterBridgeParameter, ForceSquareParameter, FlattenSplineParameter, PIPNoCutLayerParameter, NestHeaderTextHeightParameter, PrintNestPDFParameter, PrintSinglePDFParameter, PrintMaterialUsagePDFParameter, CombinePDFsParameter, PinTrimAmountParameter, PIPEnabledParameter, PIPAreaParameter, PIPLayerParameter, PIPXMinParameter, PIPYMinParameter, PlotDirectionParameter, GeometryScaleParameter, SinglePrefixParameter, SingleSuffixParameter, SmallDimensionParameter, StartPointOverrideParameter, SingleEdgeAllowanceParameter, SingleSummaryReportParameter, SmallPartEdgeOffsetParameter, StaydownPIPBridgingParameter, EnableCutterBridgeParameter, SMXAreaParameter, SMXDimensionParameter, FillerPackingControlParameter, SKMinimumXParameter, SKMinimumYParameter, SKCutoffControlParameter, PinTrimAmountXParameter, EnableMaterialTypeStackingParameter, BridgeRadiusParameter, ISMLAreaParameter, ISMLDimensionParameter, ISMXAreaParameter, ISMXDimensionParameter, RenameInsideLayersParameter)
    End Function

End Class
