''' <summary>
''' Holds one record of job settings as a flat set of auto-implemented read-write properties, with
''' no explicit constructor, validation or behavior of its own, and no property depends on another.
''' Every non-string property is Nullable, so a value that is never assigned stays Nothing rather
''' than becoming 0, False or a default date, and each String property likewise starts as Nothing.
''' Identifiers such as JobGUID and FolderGUID, along with the spacing, size and cluster settings,
''' are kept as strings, so any parsing or format checking falls to the code that reads them.
''' </summary>
Public Class sp_JobRecord_SelectRowsByFolderGUID_Result
    Public Property JobGUID() As String
    Public Property FolderGUID() As String
    Public Property JobName() As String
    Public Property RowHeader() As String
    Public Property Mac2CodeVersion() As String
    Public Property NumOfDynamicVars() As Nullable(Of Long)
    Public Property PrimaryDrawing() As String
    Public Property PrimaryPost() As String
    Public Property SecondaryDrawing() As String
    Public Property SecondaryPost() As String
    Public Property DOITFile() As String
    Public Property empty() As String
    Public Property PrintNest() As Nullable(Of Boolean)
    Public Property PrintSingleParts() As Nullable(Of Boolean)
    Public Property PartNameRecNum() As Nullable(Of Boolean)
    Public Property MeasurementSystem() As Nullable(Of Integer)
    Public Property NCCodeExtension() As String
    Public Property PrimaryDrawingScrap() As Nullable(Of Boolean)
    Public Property SecondaryDrawingScrap() As Nullable(Of Boolean)
    Public Property DefaultACADPrinter() As String
    Public Property DefaultMaterial() As String
    Public Property DateCreated() As Nullable(Of Date)
    Public Property DateUpdated() As Nullable(Of Date)
    Public Property DefaultQty() As Nullable(Of Long)
    Public Property NameSpace1() As Nullable(Of Long)
    Public Property NameSpace2() As Nullable(Of Long)
    Public Property NameSpace3() As Nullable(Of Long)
    Public Property NameSpace4() As Nullable(Of Long)
    Public Property NameSpace5() As Nullable(Of Long)
    Public Property Imported() As Nullable(Of Boolean)
    Public Property DXFLaser() As Nullable(Of Boolean)
    Public Property DontInventoryScrap() As Nullable(Of Boolean)
    Public Property SaveNest() As Nullable(Of Boolean)
    Public Property SaveAnestParts() As Nullable(Of Boolean)
    Public Property Delimiter2() As String
    Public Property Delimiter3() As String
    Public Property Delimiter4() As String
    Public Property Delimiter5() As String
    Public Property LabelInfo1() As String
    Public Property LabelInfo2() As String
    Public Property LabelInfo3() As String
    Public Property LabelInfo4() As String
    Public Property CNCNameSpace1() As Nullable(Of Long)
    Public Property CNCNameSpace2() As Nullable(Of Long)
    Public Property CNCNameSpace3() As Nullable(Of Long)
    Public Property CNCNameSpace4() As Nullable(Of Long)
    Public Property CNCNameSpace5() As Nullable(Of Long)
    Public Property JobDescription() As String
    Public Property SPCNCNameSpace1() As Nullable(Of Long)
    Public Property SPCNCNameSpace2() As Nullable(Of Long)
    Public Property SPCNCNameSpace3() As Nullable(Of Long)
    Public Property SPCNCNameSpace4() As Nullable(Of Long)
    Public Property SPCNCNameSpace5() As Nullable(Of Long)
    Public Property UsePrimaryKnowDrawing() As Nullable(Of Boolean)
    Public Property UsePrimaryPost() As Nullable(Of Boolean)
    Public Property Template() As Nullable(Of Boolean)
    Public Property SaveGeometry() As Nullable(Of Boolean)
    Public Property RepeatedLayout() As Nullable(Of Boolean)
    Public Property QtyPrintLabel() As Nullable(Of Boolean)
    Public Property PrintSingleBarCode() As Nullable(Of Boolean)
    Public Property UseAnestDefaults() As Nullable(Of Boolean)
    Public Property SecondShiftName() As String
    Public Property PackingDirection() As Nullable(Of Long)
    Public Property NestingStart() As String
    Public Property LabelParts() As Nullable(Of Boolean)
    Public Property LabelRepParts() As Nullable(Of Boolean)
    Public Property LabelTextSize() As String
    Public Property SummaryReport() As Nullable(Of Boolean)
    Public Property SummaryTextSize() As String
    Public Property Accuracy() As Nullable(Of Long)
    Public Property FileFormat() As String
    Public Property ShapeDone() As Nullable(Of Boolean)
    Public Property SheetOrgin() As Nullable(Of Long)
    Public Property PartShapeDone() As Nullable(Of Boolean)
    Public Property SheetNumberPersist() As Nullable(Of Boolean)
    Public Property PrintJobReports() As Nullable(Of Boolean)
    Public Property StartPointLong() As Nullable(Of Boolean)
    Public Property Bridge() As Nullable(Of Boolean)
    Public Property BridgeWidth() As Nullable(Of Decimal)
    Public Property MinCornerOffset() As Nullable(Of Decimal)
    Public Property MinAngle() As Nullable(Of Decimal)
    Public Property MinBridgePerPart() As Nullable(Of Long)
    Public Property CodeAsSinglePart() As Nullable(Of Boolean)
    Public Property NestPart() As Nullable(Of Boolean)
    Public Property CommonLine() As Nullable(Of Boolean)
    Public Property NestAndCodeSinglePart() As Nullable(Of Boolean)
    Public Property RenameLayers() As Nullable(Of Boolean)
    Public Property SmallArea() As Nullable(Of Decimal)
    Public Property SequenceSort() As Nullable(Of Long)
    Public Property CreateSummaryReport() As Nullable(Of Boolean)
    Public Property DefaultFillerQty() As Nullable(Of Long)
    Public Property IsIrregularPart() As Nullable(Of Boolean)
    Public Property HasBacksidePart() As Nullable(Of Boolean)
    Public Property LabelInfo5() As String
    Public Property LabelInfo6() As String
    Public Property LabelInfo7() As String
    Public Property LabelInfo8() As String
    Public Property AssemblyUseMasterSettings() As Nullable(Of Boolean)
    Public Property NestHorzSpacing() As String
    Public Property NestVertSpacing() As String
    Public Property NestLayoutsPerRow() As String
    Public Property NestSummaryLocation() As String
    Public Property NestSummaryLength() As String
    Public Property OpenCartControlCBOKey() As String
    Public Property BacksideNesting() As Nullable(Of Boolean)
    Public Property AssemblyLabelsInheritSetting() As Nullable(Of Long)
    Public Property IsPartMultiplierEnabled() As Nullable(Of Boolean)
    Public Property PartMultiplier() As Nullable(Of Integer)
    Public Property DisplayPoint() As Nullable(Of Integer)
    Public Property IsTextDisplayLongEdge() As Nullable(Of Boolean)
    Public Property IsTextDisplayPartRotation() As Nullable(Of Boolean)
    Public Property IsTextDisplayReduceScale() As Nullable(Of Boolean)
    Public Property ToleranceAngle() As Nullable(Of Decimal)
    Public Property LengthScaleFactor() As Nullable(Of Decimal)
    Public Property WidthScaleFactor() As Nullable(Of Decimal)
    Public Property AutoScaleFactor() As Nullable(Of Decimal)
    Public Property HorizontalOnly() As Nullable(Of Boolean)
    Public Property ClusterName() As String
    Public Property ClusterLocationPoint() As String
    Public Property ClusterNormalVector() As String
    Public Property ClusterRotation() As String
    Public Property ClusterExpansion1() As String
    Public Property ClusterExpansion2() As String

End Class
