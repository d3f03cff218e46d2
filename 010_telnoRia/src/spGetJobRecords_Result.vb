''' <summary>
''' Carries one record of job settings as plain auto-implemented properties, with no logic of its
''' own, adding these fields to whatever it inherits from clsReturnValueBase. Value-type fields are
''' declared nullable (Long?, Integer?, Boolean?, Decimal?, Date?), so a missing value stays Nothing
''' instead of turning into 0, False or a default date. Callers must check HasValue or use
''' GetValueOrDefault before reading them. Related settings come in numbered groups, such as
''' NameSpace1 to NameSpace5, CNCNameSpace1 to CNCNameSpace5, SPCNCNameSpace1 to SPCNCNameSpace5 and
''' LabelInfo1 to LabelInfo8. Several measurement-like values, such as NestHorzSpacing and
''' LabelTextSize, are held as String and need parsing before arithmetic.
''' </summary>
Public Class spGetJobRecords_Result
    Inherits clsReturnValueBase

    Public Property JobGUID As String
    Public Property FolderGUID As String
    Public Property JobName As String
    Public Property RowHeader As String
    Public Property Mac2CodeVersion As String
    Public Property NumOfDynamicVars As Long?
    Public Property PrimaryDrawing As String
    Public Property PrimaryPost As String
    Public Property SecondaryDrawing As String
    Public Property SecondaryPost As String
    Public Property DOITFile As String
    Public Property empty As String
    Public Property PrintNest As Boolean?
    Public Property PrintSingleParts As Boolean?
    Public Property PartNameRecNum As Boolean?
    Public Property MeasurementSystem As Integer?
    Public Property NCCodeExtension As String
    Public Property PrimaryDrawingScrap As Boolean?
    Public Property SecondaryDrawingScrap As Boolean?
    Public Property DefaultACADPrinter As String
    Public Property DefaultMaterial As String
    Public Property DateCreated As Date?
    Public Property DateUpdated As Date?
    Public Property DefaultQty As Long?
    Public Property NameSpace1 As Long?
    Public Property NameSpace2 As Long?
    Public Property NameSpace3 As Long?
    Public Property NameSpace4 As Long?
    Public Property NameSpace5 As Long?
    Public Property Imported As Boolean?
    Public Property DXFLaser As Boolean?
    Public Property DontInventoryScrap As Boolean?
    Public Property SaveNest As Boolean?
    Public Property SaveAnestParts As Boolean?
    Public Property Delimiter2 As String
    Public Property Delimiter3 As String
    Public Property Delimiter4 As String
    Public Property Delimiter5 As String
    Public Property LabelInfo1 As String
    Public Property LabelInfo2 As String
    Public Property LabelInfo3 As String
    Public Property LabelInfo4 As String
    Public Property CNCNameSpace1 As Long?
    Public Property CNCNameSpace2 As Long?
    Public Property CNCNameSpace3 As Long?
    Public Property CNCNameSpace4 As Long?
    Public Property CNCNameSpace5 As Long?
    Public Property JobDescription As String
    Public Property SPCNCNameSpace1 As Long?
    Public Property SPCNCNameSpace2 As Long?
    Public Property SPCNCNameSpace3 As Long?
    Public Property SPCNCNameSpace4 As Long?
    Public Property SPCNCNameSpace5 As Long?
    Public Property UsePrimaryKnowDrawing As Boolean?
    Public Property UsePrimaryPost As Boolean?
    Public Property Template As Boolean?
    Public Property SaveGeometry As Boolean?
    Public Property RepeatedLayout As Boolean?
    Public Property QtyPrintLabel As Boolean?
    Public Property PrintSingleBarCode As Boolean?
    Public Property UseAnestDefaults As Boolean?
    Public Property SecondShiftName As String
    Public Property PackingDirection As Long?
    Public Property NestingStart As String
    Public Property LabelParts As Boolean?
    Public Property LabelRepParts As Boolean?
    Public Property LabelTextSize As String
    Public Property SummaryReport As Boolean?
    Public Property SummaryTextSize As String
    Public Property Accuracy As Long?
    Public Property FileFormat As String
    Public Property ShapeDone As Boolean?
    Public Property SheetOrgin As Long?
    Public Property PartShapeDone As Boolean?
    Public Property SheetNumberPersist As Boolean?
    Public Property PrintJobReports As Boolean?
    Public Property StartPointLong As Boolean?
    Public Property Bridge As Boolean?
    Public Property BridgeWidth As Decimal?
    Public Property MinCornerOffset As Decimal?
    Public Property MinAngle As Decimal?
    Public Property MinBridgePerPart As Long?
    Public Property CodeAsSinglePart As Boolean?
    Public Property NestPart As Boolean?
    Public Property CommonLine As Boolean?
    Public Property NestAndCodeSinglePart As Boolean?
    Public Property RenameLayers As Boolean?
    Public Property SmallArea As Decimal?
    Public Property SequenceSort As Long?
    Public Property CreateSummaryReport As Boolean?
    Public Property DefaultFillerQty As Long?
    Public Property IsIrregularPart As Boolean?
    Public Property HasBacksidePart As Boolean?
    Public Property LabelInfo5 As String
    Public Property LabelInfo6 As String
    Public Property LabelInfo7 As String
    Public Property LabelInfo8 As String
    Public Property AssemblyUseMasterSettings As Boolean?
    Public Property NestHorzSpacing As String
    Public Property NestVertSpacing As String
    Public Property NestLayoutsPerRow As String
    Public Property NestSummaryLocation As String
    Public Property NestSummaryLength As String
    Public Property OpenCartControlCBOKey As String
    Public Property BacksideNesting As Boolean?
    Public Property AssemblyLabelsInheritSetting As Long?
    Public Property IsPartMultiplierEnabled As Boolean?
    Public Property PartMultiplier As Integer?
    Public Property DisplayPoint As Integer?
    Public Property IsTextDisplayLongEdge As Boolean?
    Public Property IsTextDisplayPartRotation As Boolean?
    Public Property IsTextDisplayReduceScale As Boolean?
    Public Property ToleranceAngle As Decimal?
    Public Property LengthScaleFactor As Decimal?
    Public Property WidthScaleFactor As Decimal?
    Public Property AutoScaleFactor As Decimal?
    Public Property HorizontalOnly As Boolean?
    Public Property ClusterName As String
    Public Property ClusterLocationPoint As String
    Public Property ClusterNormalVector As String
    Public Property ClusterRotation As String
    Public Property ClusterExpansion1 As String
    Public Property ClusterExpansion2 As String
End Class
