''' <summary>
''' A flat data holder made only of public auto-implemented properties, with no methods, validation
''' or shared state, so callers fill and read it directly in any order. Value-type properties
''' declared Nullable(Of ...) can hold Nothing to mean no value. Plain Boolean and Long properties
''' cannot, and read as False or 0 until set. String and array properties start as Nothing.
''' </summary>
Public Class sp_JobRecord_SelectRow_Locked_Result
    Public Property JobGUID As String
    Public Property FolderGUID As String
    Public Property JobName As String
    Public Property RowHeader As String
    Public Property Mac2CodeVersion As String
    ''' <summary>
    ''' When no value is present, HasValue is False and reading .Value throws
    ''' InvalidOperationException. GetValueOrDefault() returns 0 instead.
    ''' </summary>
    Public Property NumOfDynamicVars As Nullable(Of Long)
    Public Property PrimaryDrawing As String
    Public Property PrimaryPost As String
    Public Property SecondaryDrawing As String
    Public Property SecondaryPost As String
    Public Property DOITFile As String
    Public Property empty As String
    ''' <summary>
    ''' A non-nullable flag that was never set reads False, the same as one explicitly set to False.
    ''' </summary>
    Public Property PrintNest As Boolean
    Public Property PrintSingleParts As Boolean
    Public Property PartNameRecNum As Boolean
    ''' <summary>
    ''' This is Integer-backed while its neighbours are Long-backed. Assigning a Long here needs an
    ''' explicit conversion under Option Strict On, and a value above 2147483647 raises
    ''' OverflowException.
    ''' </summary>
    Public Property MeasurementSystem As Nullable(Of Integer)
    Public Property NCCodeExtension As String
    Public Property PrimaryDrawingScrap As Boolean
    Public Property SecondaryDrawingScrap As Boolean
    Public Property DefaultACADPrinter As String
    Public Property DefaultMaterial As String
    ''' <summary>
    ''' Nothing here stays separate from Date.MinValue, so a missing date is not confused with
    ''' 1/1/0001.
    ''' </summary>
    Public Property DateCreated As Nullable(Of Date)
    Public Property DateUpdated As Nullable(Of Date)
    Public Property DefaultQty As Nullable(Of Long)
    ''' <summary>
    ''' These five numbered values are separate properties rather than an array, so code handling
    ''' all of them must name each one.
    ''' </summary>
    Public Property NameSpace1 As Nullable(Of Long)
    Public Property NameSpace2 As Nullable(Of Long)
    Public Property NameSpace3 As Nullable(Of Long)
    Public Property NameSpace4 As Nullable(Of Long)
    Public Property NameSpace5 As Nullable(Of Long)
    Public Property Imported As Boolean
    Public Property DXFLaser As Boolean
    Public Property DontInventoryScrap As Boolean
    Public Property SaveNest As Boolean
    Public Property SaveAnestParts As Boolean
    Public Property Delimiter2 As String
    Public Property Delimiter3 As String
    Public Property Delimiter4 As String
    Public Property Delimiter5 As String
    Public Property LabelInfo1 As String
    Public Property LabelInfo2 As String
    Public Property LabelInfo3 As String
    Public Property LabelInfo4 As String
    ''' <summary>
    ''' Numbering matches NameSpace1 to NameSpace5, but nothing in this class links or syncs the two
    ''' sets.
    ''' </summary>
    Public Property CNCNameSpace1 As Nullable(Of Long)
    Public Property CNCNameSpace2 As Nullable(Of Long)
    Public Property CNCNameSpace3 As Nullable(Of Long)
    Public Property CNCNameSpace4 As Nullable(Of Long)
    Public Property CNCNameSpace5 As Nullable(Of Long)
    Public Property JobDescription As String
    Public Property SPCNCNameSpace1 As Nullable(Of Long)
    Public Property SPCNCNameSpace2 As Nullable(Of Long)
    Public Property SPCNCNameSpace3 As Nullable(Of Long)
    Public Property SPCNCNameSpace4 As Nullable(Of Long)
    Public Property SPCNCNameSpace5 As Nullable(Of Long)
    Public Property UsePrimaryKnowDrawing As Boolean
    Public Property UsePrimaryPost As Boolean
    Public Property Template As Boolean
    Public Property SaveGeometry As Boolean
    Public Property RepeatedLayout As Boolean
    Public Property QtyPrintLabel As Boolean
    Public Property PrintSingleBarCode As Boolean
    Public Property UseAnestDefaults As Boolean
    Public Property SecondShiftName As String
    Public Property PackingDirection As Nullable(Of Long)
    Public Property NestingStart As String
    Public Property LabelParts As Boolean
    Public Property LabelRepParts As Boolean
    Public Property LabelTextSize As String
    Public Property SummaryReport As Boolean
    Public Property SummaryTextSize As String
    Public Property Accuracy As Nullable(Of Long)
    Public Property FileFormat As String
    Public Property ShapeDone As Boolean
    Public Property SheetOrgin As Nullable(Of Long)
    Public Property PartShapeDone As Boolean
    Public Property SheetNumberPersist As Boolean
    Public Property PrintJobReports As Boolean
    Public Property StartPointLong As Boolean
    Public Property Bridge As Boolean
    ''' <summary>
    ''' Arithmetic on these nullable Decimals is lifted, so if BridgeWidth is Nothing, BridgeWidth *
    ''' 2 is also Nothing rather than 0.
    ''' </summary>
    Public Property BridgeWidth As Nullable(Of Decimal)
    Public Property MinCornerOffset As Nullable(Of Decimal)
    Public Property MinAngle As Nullable(Of Decimal)
    Public Property MinBridgePerPart As Nullable(Of Long)
    Public Property CodeAsSinglePart As Boolean
    Public Property NestPart As Boolean
    Public Property CommonLine As Boolean
    Public Property NestAndCodeSinglePart As Boolean
    Public Property RenameLayers As Boolean
    Public Property SmallArea As Nullable(Of Decimal)
    Public Property SequenceSort As Nullable(Of Long)
    Public Property CreateSummaryReport As Boolean
    Public Property DefaultFillerQty As Nullable(Of Long)
    Public Property IsIrregularPart As Boolean
    Public Property HasBacksidePart As Boolean
    Public Property LabelInfo5 As String
    Public Property LabelInfo6 As String
    Public Property LabelInfo7 As String
    Public Property LabelInfo8 As String
    Public Property AssemblyUseMasterSettings As Boolean
    ''' <summary>
    ''' These spacing and layout values are strings, so numeric use needs parsing. Parsing "0.5"
    ''' with the current culture can fail or misread where the decimal separator is a comma, unless
    ''' an invariant culture is passed.
    ''' </summary>
    Public Property NestHorzSpacing As String
    Public Property NestVertSpacing As String
    Public Property NestLayoutsPerRow As String
    Public Property NestSummaryLocation As String
    Public Property NestSummaryLength As String
    Public Property OpenCartControlCBOKey As String
    Public Property BacksideNesting As Boolean
    Public Property AssemblyLabelsInheritSetting As Nullable(Of Long)
    Public Property IsPartMultiplierEnabled As Boolean
    ''' <summary>
    ''' PartMultiplier can be set whether IsPartMultiplierEnabled is True or False, since the class
    ''' enforces no link between them.
    ''' </summary>
    Public Property PartMultiplier As Nullable(Of Integer)
    Public Property DisplayPoint As Nullable(Of Integer)
    Public Property IsTextDisplayLongEdge As Boolean
    Public Property IsTextDisplayPartRotation As Boolean
    Public Property IsTextDisplayReduceScale As Boolean
    Public Property ToleranceAngle As Nullable(Of Decimal)
    Public Property LengthScaleFactor As Nullable(Of Decimal)
    Public Property WidthScaleFactor As Nullable(Of Decimal)
    Public Property AutoScaleFactor As Nullable(Of Decimal)
    Public Property HorizontalOnly As Boolean
    Public Property ClusterName As String
    Public Property ClusterLocationPoint As String
    Public Property ClusterNormalVector As String
    Public Property ClusterRotation As String
    Public Property ClusterExpansion1 As String
    Public Property ClusterExpansion2 As String
    ''' <summary>
    ''' The lock flag, owner and timestamp are independent properties, so RecordLocked can be True
    ''' while LockedBy or LockedAtTimeStamp is Nothing.
    ''' </summary>
    Public Property RecordLocked As Boolean
    Public Property LockedBy As String
    Public Property LockedAtTimeStamp As Nullable(Of Date)
    ''' <summary>
    ''' Arrays have no = operator in Visual Basic, and Is compares only references, so comparing two
    ''' revisions by content needs an element-by-element check such as SequenceEqual.
    ''' </summary>
    Public Property RowRevision As Byte()
    ''' <summary>
    ''' This is the only plain Long among the numeric counts, so it reads 0 when unset, and a real
    ''' zero cannot be told from a missing value.
    ''' </summary>
    Public Property ClusterParts As Long

End Class
