''' <summary>
''' Holds one record of job default settings as a flat set of auto-implemented properties, added to
''' whatever clsReturnValueBase supplies. The class has no methods or checks of its own, so every
''' value is exactly what the code that fills it assigned. Apart from JobID, each property is either
''' a String or a Nullable, so a missing setting reads as Nothing rather than as False or 0, and
''' each caller decides how to treat it.
''' </summary>
Public Class spGetJobDefaults_Result
    Inherits telnoRia.clsReturnValueBase

    ''' <summary>
    ''' JobID is the only property with a non-nullable value type, so a new instance reports 0 here
    ''' instead of Nothing. A caller cannot tell an unset ID from a real 0 by this property alone.
    ''' </summary>
    Public Property JobID As Long
    Public Property JobName As String
    Public Property PrimaryDrawing As String
    Public Property PrimaryPost As String
    Public Property SecondaryDrawing As String
    Public Property SecondaryPost As String
    Public Property DOITFile As String
    ''' <summary>
    ''' Each Nullable(Of Boolean) has three states: True, False and Nothing. Reading .Value when
    ''' HasValue is False throws InvalidOperationException, so callers should test HasValue or use
    ''' GetValueOrDefault, which turns Nothing into False.
    ''' </summary>
    Public Property PrintNest As Nullable(Of Boolean)
    Public Property PrintSingleParts As Nullable(Of Boolean)
    Public Property PartNameRecNum As Nullable(Of Boolean)
    Public Property MeasurementSystem As Nullable(Of Integer)
    Public Property NCCodeExtension As String
    Public Property PrimaryDrawingScrap As Nullable(Of Boolean)
    Public Property SecondaryDrawingScrap As Nullable(Of Boolean)
    Public Property DefaultMaterial As String
    Public Property DefaultQty As Nullable(Of Long)
    ''' <summary>
    ''' NameSpace1 to NameSpace5 are five separate properties rather than a collection, so code that
    ''' walks them must name each one. Adding a sixth means a new property and a change at every
    ''' place that reads the set. The CNC and SPCNC groups below follow the same pattern.
    ''' </summary>
    Public Property NameSpace1 As Nullable(Of Long)
    Public Property NameSpace2 As Nullable(Of Long)
    Public Property NameSpace3 As Nullable(Of Long)
    Public Property NameSpace4 As Nullable(Of Long)
    Public Property NameSpace5 As Nullable(Of Long)
    Public Property JobGUID As String
    Public Property DXFLaser As Nullable(Of Boolean)
    Public Property DontInventoryScrap As Nullable(Of Boolean)
    Public Property SaveNest As Nullable(Of Boolean)
    Public Property SaveAnestParts As Nullable(Of Boolean)
    ''' <summary>
    ''' The delimiter properties are numbered 2 to 5, and this class has no Delimiter1. Keep that
    ''' numbering in mind when matching them against the other numbered groups.
    ''' </summary>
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
    ''' The Decimal settings keep exact base-10 values. Like the other Nullables they may be
    ''' Nothing, so arithmetic on them needs a null check or GetValueOrDefault, which yields 0D.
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
    ''' <summary>
    ''' These nesting layout values are held as String, so any text, including an empty string or
    ''' Nothing, is accepted. Code that needs a number must parse the text and handle values that do
    ''' not convert.
    ''' </summary>
    Public Property NestHorzSpacing As String
    Public Property NestVertSpacing As String
    Public Property NestLayoutsPerRow As String
    Public Property NestSummaryLocation As String
    Public Property NestSummaryLength As String
    Public Property OpenCartControlCBOKey As String
    Public Property BacksideNesting As Nullable(Of Boolean)
    Public Property AssemblyLabelsInheritSetting As Nullable(Of Long)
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
    ''' The cluster settings are all plain strings, and this class imposes no structure on them. Any
    ''' format for their text is up to the code that writes and reads them.
    ''' </summary>
    Public Property ClusterName As String
    Public Property ClusterLocationPoint As String
    Public Property ClusterNormalVector As String
    Public Property ClusterRotation As String
    Public Property ClusterExpansion1 As String
    Public Property ClusterExpansion2 As String
End Class
