''' <summary>
''' Holds one record's worth of job settings as a plain data holder. The class has only
''' auto-implemented public properties, with no constructor and no logic, so the code that creates
''' an instance fills each property and readers take the values straight back out. No property
''' depends on another, so callers must keep any consistency between them themselves. String and
''' nullable properties all start as Nothing, so a new instance reports every setting as absent
''' until one is assigned.
''' </summary>
Public Class sp_JobRecord_SelectRow_By_Name_Result
    ''' <summary>
    ''' The identifier properties are plain String, so nothing here checks their format. A default
    ''' VB = comparison is ordinal, so two values that differ only in letter case compare unequal.
    ''' </summary>
    Public Property JobGUID As String
    Public Property FolderGUID As String
    Public Property JobName As String
    Public Property RowHeader As String
    Public Property Mac2CodeVersion As String
    ''' <summary>
    ''' Nullable(Of Long) keeps "not set" apart from zero. With no value, HasValue is False, reading
    ''' .Value throws InvalidOperationException, and GetValueOrDefault() returns 0.
    ''' </summary>
    Public Property NumOfDynamicVars As Nullable(Of Long)
    Public Property PrimaryDrawing As String
    Public Property PrimaryPost As String
    Public Property SecondaryDrawing As String
    Public Property SecondaryPost As String
    Public Property DOITFile As String
    Public Property empty As String
    ''' <summary>
    ''' These flags have three states. If PrintNest is Nothing, then PrintNest = False also yields
    ''' Nothing, and an If statement treats that as False, so an If test cannot tell "unset" from
    ''' False; check HasValue to tell them apart.
    ''' </summary>
    Public Property PrintNest As Nullable(Of Boolean)
    Public Property PrintSingleParts As Nullable(Of Boolean)
    Public Property PartNameRecNum As Nullable(Of Boolean)
    Public Property MeasurementSystem As Nullable(Of Integer)
    Public Property NCCodeExtension As String
    Public Property PrimaryDrawingScrap As Nullable(Of Boolean)
    Public Property SecondaryDrawingScrap As Nullable(Of Boolean)
    Public Property DefaultACADPrinter As String
    Public Property DefaultMaterial As String
    ''' <summary>
    ''' Nothing here means no date at all, which is distinct from Date.MinValue; GetValueOrDefault()
    ''' would quietly turn an unset date into Date.MinValue.
    ''' </summary>
    Public Property DateCreated As Nullable(Of Date)
    Public Property DateUpdated As Nullable(Of Date)
    Public Property DefaultQty As Nullable(Of Long)
    ''' <summary>
    ''' The five NameSpace slots are separate properties rather than an array, so any loop over them
    ''' must name each slot. The CNCNameSpace and SPCNCNameSpace groups follow the same five-slot
    ''' pattern.
    ''' </summary>
    Public Property NameSpace1 As Nullable(Of Long)
    Public Property NameSpace2 As Nullable(Of Long)
    Public Property NameSpace3 As Nullable(Of Long)
    Public Property NameSpace4 As Nullable(Of Long)
    Public Property NameSpace5 As Nullable(Of Long)
    Public Property Imported As Nullable(Of Boolean)
    Public Property DXFLaser As Nullable(Of Boolean)
    Public Property DontInventoryScrap As Nullable(Of Boolean)
    Public Property SaveNest As Nullable(Of Boolean)
    Public Property SaveAnestParts As Nullable(Of Boolean)
    Public Property Delimiter2 As String
    Public Property Delimiter3 As String
    Public Property Delimiter4 As String
    Public Property Delimiter5 As String
    Public Property LabelInfo1 As String
    Public Property LabelInfo2 As String
    Public Property LabelInfo3 As String
    Public Property LabelInfo4 As String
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
    Public Property UsePrimaryKnowDrawing As Nullable(Of Boolean)
    Public Property UsePrimaryPost As Nullable(Of Boolean)
    Public Property Template As Nullable(Of Boolean)
    Public Property SaveGeometry As Nullable(Of Boolean)
    Public Property RepeatedLayout As Nullable(Of Boolean)
    Public Property QtyPrintLabel As Nullable(Of Boolean)
    Public Property PrintSingleBarCode As Nullable(Of Boolean)
    Public Property UseAnestDefaults As Nullable(Of Boolean)
    Public Property SecondShiftName As String
    Public Property PackingDirection As Nullable(Of Long)
    Public Property NestingStart As String
    Public Property LabelParts As Nullable(Of Boolean)
    Public Property LabelRepParts As Nullable(Of Boolean)
    ''' <summary>
    ''' Several size and spacing settings, such as LabelTextSize, SummaryTextSize and the Nest
    ''' spacing values, are stored as strings, so callers must parse them. Decimal.Parse("0.25")
    ''' gives 0.25D, an empty string throws FormatException, and Nothing throws
    ''' ArgumentNullException.
    ''' </summary>
    Public Property LabelTextSize As String
    Public Property SummaryReport As Nullable(Of Boolean)
    Public Property SummaryTextSize As String
    Public Property Accuracy As Nullable(Of Long)
    Public Property FileFormat As String
    Public Property ShapeDone As Nullable(Of Boolean)
    Public Property SheetOrgin As Nullable(Of Long)
    Public Property PartShapeDone As Nullable(Of Boolean)
    Public Property SheetNumberPersist As Nullable(Of Boolean)
    Public Property PrintJobReports As Nullable(Of Boolean)
    Public Property StartPointLong As Nullable(Of Boolean)
    Public Property Bridge As Nullable(Of Boolean)
    ''' <summary>
    ''' Decimal keeps base-10 fractions exact, so a width of 0.1 stays exactly 0.1, and
    ''' If(BridgeWidth, 0D) supplies zero when the value is unset.
    ''' </summary>
    Public Property BridgeWidth As Nullable(Of Decimal)
    Public Property MinCornerOffset As Nullable(Of Decimal)
    Public Property MinAngle As Nullable(Of Decimal)
    Public Property MinBridgePerPart As Nullable(Of Long)
    Public Property CodeAsSinglePart As Nullable(Of Boolean)
    Public Property NestPart As Nullable(Of Boolean)
    Public Property CommonLine As Nullable(Of Boolean)
    Public Property NestAndCodeSinglePart As Nullable(Of Boolean)
    Public Property RenameLayers As Nullable(Of Boolean)
    Public Property SmallArea As Nullable(Of Decimal)
    Public Property SequenceSort As Nullable(Of Long)
    Public Property CreateSummaryReport As Nullable(Of Boolean)
    Public Property DefaultFillerQty As Nullable(Of Long)
    Public Property IsIrregularPart As Nullable(Of Boolean)
    Public Property HasBacksidePart As Nullable(Of Boolean)
    Public Property LabelInfo5 As String
    Public Property LabelInfo6 As String
    Public Property LabelInfo7 As String
    Public Property LabelInfo8 As String
    Public Property AssemblyUseMasterSettings As Nullable(Of Boolean)
    Public Property NestHorzSpacing As String
    Public Property NestVertSpacing As String
    Public Property NestLayoutsPerRow As String
    Public Property NestSummaryLocation As String
    Public Property NestSummaryLength As String
    Public Property OpenCartControlCBOKey As String
    Public Property BacksideNesting As Nullable(Of Boolean)
    Public Property AssemblyLabelsInheritSetting As Nullable(Of Long)
    Public Property IsPartMultiplierEnabled As Nullable(Of Boolean)
    ''' <summary>
    ''' PartMultiplier and DisplayPoint are Integer, while most counts here are Long, so converting
    ''' a Long above Integer.MaxValue (2147483647) into them throws OverflowException.
    ''' </summary>
    Public Property PartMultiplier As Nullable(Of Integer)
    Public Property DisplayPoint As Nullable(Of Integer)
    Public Property IsTextDisplayLongEdge As Nullable(Of Boolean)
    Public Property IsTextDisplayPartRotation As Nullable(Of Boolean)
    Public Property IsTextDisplayReduceScale As Nullable(Of Boolean)
    Public Property ToleranceAngle As Nullable(Of Decimal)
    Public Property LengthScaleFactor As Nullable(Of Decimal)
    Public Property WidthScaleFactor As Nullable(Of Decimal)
    Public Property AutoScaleFactor As Nullable(Of Decimal)
    Public Property HorizontalOnly As Nullable(Of Boolean)
    ''' <summary>
    ''' The cluster name, location, vector, rotation and expansion values are raw strings. Nothing
    ''' here splits or validates them, so their layout is whatever the writing code used.
    ''' </summary>
    Public Property ClusterName As String
    Public Property ClusterLocationPoint As String
    Public Property ClusterNormalVector As String
    Public Property ClusterRotation As String
    Public Property ClusterExpansion1 As String
    Public Property ClusterExpansion2 As String
End Class
