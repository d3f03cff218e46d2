''' <summary>
''' Holds one row of job default settings as a single object, with one typed property for each
''' column of the row. Plain Boolean and Long members start at False and 0 by the language's rules,
''' while String and nullable members start as Nothing until they are filled. VerifyNullValues
''' replaces Nothing with fixed defaults, so call it after the properties are filled and before any
''' value is read as a plain string or number. It is declared Shadows, so it runs only when called
''' through a JobDefault reference; a call through a clsReturnValueBase reference reaches the base
''' member instead.
''' </summary>
Public Class JobDefault
    Inherits clsReturnValueBase

    'These fields are specific to the job default entity and is dsigned to be backwards compatible
    'because this is a single row table only, instead of creating a list it is populated into a single object

    Public Sub New()

    End Sub

#Region "Properties"

    'JOBDEFAULT TABLE COLUMNS
    Public Property JobID As Long
    ''' <summary>
    ''' Every String property starts as Nothing, not as an empty string, until it is assigned or
    ''' VerifyNullValues runs.
    ''' </summary>
    Public Property JobName As String
    Public Property PrimaryDrawing As String
    Public Property PrimaryPost As String
    Public Property SecondaryDrawing As String
    Public Property SecondaryPost As String
    Public Property DOITFile As String
    Public Property PrintNest As Boolean
    Public Property PrintSingleParts As Boolean
    Public Property PartNameRecNum As Boolean
    ''' <summary>
    ''' Nullable, so a missing value stays distinct from 0 until VerifyNullValues turns Nothing into
    ''' 0.
    ''' </summary>
    Public Property MeasurementSystem As Integer?
    Public Property NCCodeExtension As String
    Public Property PrimaryDrawingScrap As Boolean
    Public Property SecondaryDrawingScrap As Boolean
    Public Property DefaultMaterial As String
    ''' <summary>
    ''' VerifyNullValues defaults this to 1 rather than 0, so a quantity read after that call is
    ''' never Nothing and not zero unless zero was stored.
    ''' </summary>
    Public Property DefaultQty As Long?
    ''' <summary>
    ''' The NameSpace, CNCNameSpace and SPCNCNameSpace groups hold five nullable Longs each, and
    ''' VerifyNullValues defaults all fifteen to 0.
    ''' </summary>
    Public Property NameSpace1 As Long?
    Public Property NameSpace2 As Long?
    Public Property NameSpace3 As Long?
    Public Property NameSpace4 As Long?
    Public Property NameSpace5 As Long?
    Public Property JobGUID As String
    Public Property DXFLaser As Boolean
    Public Property DontInventoryScrap As Boolean
    Public Property SaveNest As Boolean
    Public Property SaveAnestParts As Boolean
    ''' <summary>
    ''' Numbering of the delimiters starts at 2; each one defaults to an empty string.
    ''' </summary>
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
    Public Property UsePrimaryKnowDrawing As Boolean
    Public Property UsePrimaryPost As Boolean
    ''' <summary>
    ''' Non-nullable Booleans such as this one are never changed by VerifyNullValues and read False
    ''' unless they are set.
    ''' </summary>
    Public Property Template As Boolean
    Public Property SaveGeometry As Boolean
    Public Property RepeatedLayout As Boolean
    Public Property QtyPrintLabel As Boolean
    Public Property PrintSingleBarCode As Boolean
    Public Property UseAnestDefaults As Boolean
    Public Property SecondShiftName As String
    Public Property PackingDirection As Long?
    Public Property NestingStart As String

    Public Property LabelParts As Boolean
    Public Property LabelRepParts As Boolean
    Public Property LabelTextSize As String
    Public Property SummaryReport As Boolean
    Public Property SummaryTextSize As String
    Public Property Accuracy As Long?
    Public Property FileFormat As String
    Public Property ShapeDone As Boolean
    ''' <summary>
    ''' VerifyNullValues defaults this to 0.
    ''' </summary>
    Public Property SheetOrgin As Long?
    Public Property PartShapeDone As Boolean
    Public Property SheetNumberPersist As Boolean
    Public Property PrintJobReports As Boolean
    Public Property StartPointLong As Boolean
    Public Property Bridge As Boolean
    ''' <summary>
    ''' The bridge settings are nullable Decimals, and VerifyNullValues turns each Nothing into 0.
    ''' </summary>
    Public Property BridgeWidth As Decimal?
    Public Property MinCornerOffset As Decimal?
    Public Property MinAngle As Decimal?
    Public Property MinBridgePerPart As Long?
    Public Property CodeAsSinglePart As Boolean
    Public Property NestPart As Boolean
    Public Property CommonLine As Boolean
    Public Property NestAndCodeSinglePart As Boolean
    Public Property RenameLayers As Boolean
    Public Property SmallArea As Decimal?
    Public Property SequenceSort As Long?
    Public Property CreateSummaryReport As Boolean
    Public Property DefaultFillerQty As Long?
    Public Property IsIrregularPart As Boolean


    Public Property HasBacksidePart As Boolean
    Public Property LabelInfo5 As String
    Public Property LabelInfo6 As String
    Public Property LabelInfo7 As String
    Public Property LabelInfo8 As String
    Public Property AssemblyUseMasterSettings As Boolean

    ''' <summary>
    ''' The nest spacing, layout and summary values are stored as text, not numbers, so any parsing
    ''' happens elsewhere; each defaults to an empty string.
    ''' </summary>
    Public Property NestHorzSpacing As String
    Public Property NestVertSpacing As String
    Public Property NestLayoutsPerRow As String
    Public Property NestSummaryLocation As String
    Public Property NestSummaryLength As String
    Public Property OpenCartControlCBOKey As String
    Public Property BacksideNesting As Boolean
    Public Property AssemblyLabelsInheritSetting As Long?
    Public Property DisplayPoint As Integer?
    Public Property IsTextDisplayLongEdge As Boolean
    Public Property IsTextDisplayPartRotation As Boolean
    Public Property IsTextDisplayReduceScale As Boolean
    Public Property ToleranceAngle As Decimal?
    Public Property LengthScaleFactor As Decimal?
    Public Property WidthScaleFactor As Decimal?
    Public Property AutoScaleFactor As Decimal?
    Public Property HorizontalOnly As Boolean

    Public Property ClusterName As String
    Public Property ClusterLocationPoint As String
    Public Property ClusterNormalVector As String
    Public Property ClusterRotation As String
    Public Property ClusterExpansion1 As String
    Public Property ClusterExpansion2 As String
    ''' <summary>
    ''' A plain Long, unlike most numeric members here, so it reads 0 when unset and
    ''' VerifyNullValues leaves it alone.
    ''' </summary>
    Public Property ClusterParts As Long
    Public Property TNPOutputConfig As String
    ''' <summary>
    ''' Defaults to 1, so a value that is multiplied by it stays unchanged when no multiplier was
    ''' stored.
    ''' </summary>
    Public Property PartMultiplier As Integer?
    Public Property IsPartMultiplierEnabled As Boolean
    Public Property SPCSmallPartZone As Long?
    Public Property SPCPercentExtension As Decimal?
    Public Property AccNDec As Integer?
    Public Property BridgeOverride As String
    Public Property ClusterBridge As Decimal?
    Public Property ForceSquare As Integer?
    Public Property FlattenSpline As Integer?
    Public Property NestHeaderTextHeight As Decimal?
    Public Property PrintNestPDF As Boolean
    Public Property PrintSinglePDF As Boolean
    Public Property PrintMaterialUsagePDF As Boolean
    Public Property CombinePDFs As Integer?
    ''' <summary>
    ''' Kept as text; its default is the string "18.0", not a number.
    ''' </summary>
    Public Property PinTrimAmount As String
    Public Property PIPEnabled As Integer?
    Public Property PIPArea As Decimal?
    ''' <summary>
    ''' Defaults to the text "CUTOUT*", asterisk included.
    ''' </summary>
    Public Property PIPLayer As String
    Public Property PIPXMin As Decimal?
    Public Property PIPYMin As Decimal?
    Public Property PlotDirection As Integer?
    ''' <summary>
    ''' Defaults to 1, while the length, width and auto scale factors default to 0.
    ''' </summary>
    Public Property GeometryScale As Decimal?


    ''' <summary>
    ''' VerifyNullValues gives these prefix and suffix values "S" and "", so a name built from them
    ''' has at least the prefix.
    ''' </summary>
    Public Property SinglePrefix As String
    Public Property SingleSuffix As String
    Public Property SmallDimension As Decimal?
    Public Property StartPointOverride As String
    Public Property SingleEdgeAllowance As Integer?
    Public Property SingleSummaryReport As Boolean
    Public Property PIPNoCutLayer As String

    Public Property EnableCutterBridge As Boolean
    Public Property SmallPartEdgeOffset As Decimal?
    Public Property StaydownPIPBridging As Integer?
    Public Property SMXArea As Decimal?
    Public Property SMXDimension As Decimal?
    Public Property FillerPackingControl As Boolean
    Public Property SKMinimumX As Decimal?
    Public Property SKMinimumY As Decimal?
    Public Property SKCutoffControl As Boolean
    ''' <summary>
    ''' Stored as text, so it can hold a word; its default is "EDGE", not a number.
    ''' </summary>
    Public Property PinTrimAmountX As String

    Public Property EnableMaterialTypeStacking As Boolean

    Public Property BridgeRadius As Decimal?
    Public Property ISMLArea As Decimal?
    Public Property ISMLDimension As Decimal?
    Public Property ISMXArea As Decimal?
    Public Property ISMXDimension As Decimal?

    ''' <summary>
    ''' A nullable Boolean, so it can be Nothing as well as True or False; VerifyNullValues sets
    ''' Nothing to False.
    ''' </summary>
    Public Property RenameInsideLayers As Boolean?

    ''' <summary>
    ''' VerifyNullValues gives these eight no default, so they can still be Nothing after it runs,
    ''' unlike LabelInfo1 to LabelInfo8.
    ''' </summary>
    Public Property LabelInfo9 As String
    Public Property LabelInfo10 As String
    Public Property LabelInfo11 As String
    Public Property LabelInfo12 As String
    Public Property LabelInfo13 As String
    Public Property LabelInfo14 As String
    Public Property LabelInfo15 As String
    Public Property LabelInfo16 As String

    ''' <summary>
    ''' VerifyNullValues does not assign this one, so readers must still handle Nothing as well as
    ''' True and False.
    ''' </summary>
    Public Property CreateFMAFile As Boolean?
    Public Property NestMode As Integer?

    Public Property StockDisplayFilter As Integer?

    ''' <summary>
    ''' VerifyNullValues sets Nothing to True here, the one nullable Boolean whose default is True.
    ''' </summary>
    Public Property EnableNestingTaskSummary As Boolean?

#End Region


    ''' <summary>
    ''' Each check replaces a value only when it is Nothing, so stored values, including empty
    ''' strings and zeros, are kept, and a second call changes nothing. For example, if DefaultQty
    ''' is Nothing and PartMultiplier is 4, after the call DefaultQty is 1 and PartMultiplier is
    ''' still 4.
    ''' </summary>
    Public Shadows Sub VerifyNullValues()

        ' String members become "" so that later string calls on them do not throw a
        ' NullReferenceException.
        If JobName Is Nothing Then JobName = ""

        If PrimaryDrawing Is Nothing Then PrimaryDrawing = ""

        If PrimaryPost Is Nothing Then PrimaryPost = ""

        If SecondaryDrawing Is Nothing Then SecondaryDrawing = ""

        If SecondaryPost Is Nothing Then SecondaryPost = ""

        If DOITFile Is Nothing Then DOITFile = ""

        ' On a nullable value type, Is Nothing tests for a missing value, and assigning a literal
        ' stores it as that property's type.
        If MeasurementSystem Is Nothing Then MeasurementSystem = 0

        If NCCodeExtension Is Nothing Then NCCodeExtension = ""

        If DefaultMaterial Is Nothing Then DefaultMaterial = ""

        ' Falls back to 1, matching the default used for PartMultiplier and SPCSmallPartZone
        ' below.
        If DefaultQty Is Nothing Then DefaultQty = 1

        If NameSpace1 Is Nothing Then NameSpace1 = 0

        If NameSpace2 Is Nothing Then NameSpace2 = 0

        If NameSpace3 Is Nothing Then NameSpace3 = 0

        If NameSpace4 Is Nothing Then NameSpace4 = 0

        If NameSpace5 Is Nothing Then NameSpace5 = 0

        If JobGUID Is Nothing Then JobGUID = ""

        If Delimiter2 Is Nothing Then Delimiter2 = ""

        If Delimiter3 Is Nothing Then Delimiter3 = ""

        If Delimiter4 Is Nothing Then Delimiter4 = ""

        If Delimiter5 Is Nothing Then Delimiter5 = ""

        If LabelInfo1 Is Nothing Then LabelInfo1 = ""

        If LabelInfo2 Is Nothing Then LabelInfo2 = ""

        If LabelInfo3 Is Nothing Then LabelInfo3 = ""

        If LabelInfo4 Is Nothing Then LabelInfo4 = ""

        If CNCNameSpace1 Is Nothing Then CNCNameSpace1 = 0

        If CNCNameSpace2 Is Nothing Then CNCNameSpace2 = 0

        If CNCNameSpace3 Is Nothing Then CNCNameSpace3 = 0

        If CNCNameSpace4 Is Nothing Then CNCNameSpace4 = 0

        If CNCNameSpace5 Is Nothing Then CNCNameSpace5 = 0

        If JobDescription Is Nothing Then JobDescription = ""

        If SPCNCNameSpace1 Is Nothing Then SPCNCNameSpace1 = 0

        If SPCNCNameSpace2 Is Nothing Then SPCNCNameSpace2 = 0

        If SPCNCNameSpace3 Is Nothing Then SPCNCNameSpace3 = 0

        If SPCNCNameSpace4 Is Nothing Then SPCNCNameSpace4 = 0

        If SPCNCNameSpace5 Is Nothing Then SPCNCNameSpace5 = 0

        If SecondShiftName Is Nothing Then SecondShiftName = ""

        If PackingDirection Is Nothing Then PackingDirection = 0

        If NestingStart Is Nothing Then NestingStart = ""

        If LabelTextSize Is Nothing Then LabelTextSize = ""

        If SummaryTextSize Is Nothing Then SummaryTextSize = ""

        ' Accuracy falls back to 0, and AccNDec, set further down, also falls back to 0.
        If Accuracy Is Nothing Then Accuracy = 0

        If FileFormat Is Nothing Then FileFormat = ""

        If SheetOrgin Is Nothing Then SheetOrgin = 0

        If BridgeWidth Is Nothing Then BridgeWidth = 0

        If MinCornerOffset Is Nothing Then MinCornerOffset = 0

        If MinAngle Is Nothing Then MinAngle = 0

        If MinBridgePerPart Is Nothing Then MinBridgePerPart = 0

        If SmallArea Is Nothing Then SmallArea = 0

        If SequenceSort Is Nothing Then SequenceSort = 0

        If DefaultFillerQty Is Nothing Then DefaultFillerQty = 0

        If LabelInfo5 Is Nothing Then LabelInfo5 = ""

        If LabelInfo6 Is Nothing Then LabelInfo6 = ""

        If LabelInfo7 Is Nothing Then LabelInfo7 = ""

        If LabelInfo8 Is Nothing Then LabelInfo8 = ""

        If NestHorzSpacing Is Nothing Then NestHorzSpacing = ""

        If NestVertSpacing Is Nothing Then NestVertSpacing = ""

        If NestLayoutsPerRow Is Nothing Then NestLayoutsPerRow = ""

        If NestSummaryLocation Is Nothing Then NestSummaryLocation = ""

        If NestSummaryLength Is Nothing Then NestSummaryLength = ""

        If OpenCartControlCBOKey Is Nothing Then OpenCartControlCBOKey = ""

        If AssemblyLabelsInheritSetting Is Nothing Then AssemblyLabelsInheritSetting = 0

        If DisplayPoint Is Nothing Then DisplayPoint = 0

        ' All four of these angle and scale values fall back to 0, while GeometryScale further
        ' down falls back to 1.
        If ToleranceAngle Is Nothing Then ToleranceAngle = 0
        If LengthScaleFactor Is Nothing Then LengthScaleFactor = 0
        If WidthScaleFactor Is Nothing Then WidthScaleFactor = 0
        If AutoScaleFactor Is Nothing Then AutoScaleFactor = 0

        If ClusterName Is Nothing Then ClusterName = ""
        If ClusterLocationPoint Is Nothing Then ClusterLocationPoint = ""
        If ClusterNormalVector Is Nothing Then ClusterNormalVector = ""
        If ClusterRotation Is Nothing Then ClusterRotation = ""
        If ClusterExpansion1 Is Nothing Then ClusterExpansion1 = ""
        If ClusterExpansion2 Is Nothing Then ClusterExpansion2 = ""
        If TNPOutputConfig Is Nothing Then TNPOutputConfig = ""

        ' These two nullable values fall back to 1, not 0.
        If PartMultiplier Is Nothing Then PartMultiplier = 1
        If SPCSmallPartZone Is Nothing Then SPCSmallPartZone = 1
        If SPCPercentExtension Is Nothing Then SPCPercentExtension = 0
        If AccNDec Is Nothing Then AccNDec = 0
        If BridgeOverride Is Nothing Then BridgeOverride = ""
        If ClusterBridge Is Nothing Then ClusterBridge = 0
        If ForceSquare Is Nothing Then ForceSquare = 0
        If FlattenSpline Is Nothing Then FlattenSpline = 0
        If PIPNoCutLayer Is Nothing Then PIPNoCutLayer = ""
        ' Header text height falls back to 1, not 0.
        If NestHeaderTextHeight Is Nothing Then NestHeaderTextHeight = 1
        If CombinePDFs Is Nothing Then CombinePDFs = 0

        ' The trim amount default is text, so it is stored as the string "18.0".
        If PinTrimAmount Is Nothing Then PinTrimAmount = "18.0"
        If PIPEnabled Is Nothing Then PIPEnabled = 0
        ' A missing PIP area falls back to 100, and each missing minimum, X and Y, falls back to
        ' 3.
        If PIPArea Is Nothing Then PIPArea = 100
        If PIPLayer Is Nothing Then PIPLayer = "CUTOUT*"
        If PIPXMin Is Nothing Then PIPXMin = 3
        If PIPYMin Is Nothing Then PIPYMin = 3
        If PlotDirection Is Nothing Then PlotDirection = 0
        If GeometryScale Is Nothing Then GeometryScale = 1

        ' A missing prefix becomes "S" while a missing suffix becomes "", so the two are not
        ' symmetric.
        If SinglePrefix Is Nothing Then
            SinglePrefix = "S"
        End If
        If SingleSuffix Is Nothing Then
            SingleSuffix = ""
        End If

        ' Falls back to 3, the same as the PIP X and Y minimums.
        If SmallDimension Is Nothing Then
            SmallDimension = 3
        End If

        ' The override text falls back to "SP_", trailing underscore included.
        If StartPointOverride Is Nothing Then
            StartPointOverride = "SP_"
        End If

        If SingleEdgeAllowance Is Nothing Then SingleEdgeAllowance = 0
        If SmallPartEdgeOffset Is Nothing Then SmallPartEdgeOffset = 0

        ' Falls back to 1, while PIPEnabled and the other PIP flags above fall back to 0.
        If StaydownPIPBridging Is Nothing Then StaydownPIPBridging = 1

        If SMXArea Is Nothing Then SMXArea = 0
        If SMXDimension Is Nothing Then SMXDimension = 0

        ' Both SK minimums fall back to 25.
        If SKMinimumX Is Nothing Then SKMinimumX = 25
        If SKMinimumY Is Nothing Then SKMinimumY = 25

        ' Falls back to the word "EDGE", whereas PinTrimAmount falls back to numeric text.
        If PinTrimAmountX Is Nothing Then PinTrimAmountX = "EDGE"

        ' This numeric default is a Decimal literal, giving 0.15.
        If BridgeRadius Is Nothing Then BridgeRadius = 0.1500D


        If ISMLArea Is Nothing Then ISMLArea = 0
        If ISMLDimension Is Nothing Then ISMLDimension = 0
        If ISMXArea Is Nothing Then ISMXArea = 0
        If ISMXDimension Is Nothing Then ISMXDimension = 0
        ' Assigned even though False is what a plain Boolean would start with, because a nullable
        ' Boolean starts as Nothing.
        If RenameInsideLayers Is Nothing Then RenameInsideLayers = False
        If NestMode Is Nothing Then NestMode = 0

        If StockDisplayFilter Is Nothing Then StockDisplayFilter = 0

        ' True is the fallback here, so the setting counts as on whenever no value was stored.
        If EnableNestingTaskSummary Is Nothing Then EnableNestingTaskSummary = True

    End Sub
End Class
