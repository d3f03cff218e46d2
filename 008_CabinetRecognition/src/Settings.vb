' Keeps the application's configuration as module-level shared state: two folder paths, many
' auto-implemented properties of numbers, flags, strings, colour bytes and collections, and two
' small structures. Because a Module's members are shared, every caller in the process reads and
' writes the same values, so a change made anywhere is seen everywhere at once. None of the
' properties has an initializer, so each holds its type default (0, False or Nothing) until
' something assigns it.
Imports System.Collections.ObjectModel
Imports System.ServiceModel


Module Settings
    ''' <summary>
    ''' Both fields share one String declaration and are Nothing until assigned, so code that builds
    ''' paths from them must set them first.
    ''' </summary>
    Public AppFolder, AppSettingsFolder As String

    ''' <summary>
    ''' Reading a numeric property like this before it is assigned yields 0 rather than raising an
    ''' error.
    ''' </summary>
    Public Property CubeLimit() As Double
    


    Public Property Maxthickness() As Double
    


    Public Property Minthickness() As Double
    

    Public Property DadoMaxWidth() As Double

    Public Property DadoExtension() As Double

    Public Property DadoRectangle() As Boolean

    Public Property RabbetRectangle() As Boolean

    Public Property RabbetMaxWidth() As Double

    Public Property RabbetExtension() As Double

    Public Property SlotMaxWidth() As Double

    Public Property SlotExtension() As Double

    Public Property MaxDrillDiameter() As Double
   

    ''' <summary>
    ''' Unlike the Double limits around it, this is an Integer, so a fractional value assigned
    ''' through an implicit conversion is rounded to even: 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Public Property HoleLayer() As Integer
   

    Public Property ConvertRafixToHole() As Boolean


    Public Property DimIncrementInch() As Double
    

    Public Property DimIncrementMetric() As Double


    Public Property TrimToeKick() As Boolean
   

    Public Property SuppressPanels() As Boolean
  

    Public Property SuppressPartRec() As Boolean

    Public Property DefinePocketInsideOutSide() As Boolean

    Public Property MaxRadius() As Double
   

    Public Property MaxArea() As Double


    Public Property MinArea() As Double


    Public Property MaxWidth() As Double


    Public Property MinWidth() As Double


    Public Property IncludeAreaInLayer() As Boolean


    Public Property IncludeRadiusInLayer() As Boolean
    

    Public Property OutSideClosedShape() As Boolean


    Public Property OutSideOpenShape() As Boolean


    Public Property OutSideSplitOpenShape() As Boolean


    Public Property CutoutWidth() As Boolean


    Public Property MinRadius() As Double


    Public Property CutOutExtension() As Double


    Public Property BackSideDwg() As Boolean


    Public Property BackSideFileSeparate() As Boolean


    Public Property IncludeOutSideWithBackSide() As Boolean
      

    Public Property IncludeSideFeaturesWithBackSide() As Boolean
       

    Public Property BackSideFileSuffix() As String
    


    Public Property ShowResultFolder() As Boolean


    Public Property ExportAllGeos() As Boolean
    

    Public Property UseExportSettings() As Boolean


    Public Property SuppressSolidOnExport() As Boolean
     

    Public Property numOfRowsPerPage() As Integer

    ''' <summary>
    ''' String settings such as this are Nothing, not empty, until assigned; VB's = and &amp; treat
    ''' Nothing like an empty string, but calling a member such as Length on it throws.
    ''' </summary>
    Public Property ExportType() As String


    Public Property JOBDirectory() As String

    ''' <summary>
    ''' Byte arrays are returned by reference, so changing an element of the array obtained from the
    ''' getter alters the stored setting without calling the setter.
    ''' </summary>
    Public Property HatchColorRGB() As Byte()

    Public Property IgnoreColorRGB() As Byte()

    ''' <summary>
    ''' Stored independently of HatchColorRGB; setting one does not change the other.
    ''' </summary>
    Public Property HatchColorIndex() As Integer

    Public Property IgnoreColorIndex() As Integer

    ''' <summary>
    ''' A single Byte holds only 0 to 255; implicitly assigning a larger number such as 300 raises
    ''' an OverflowException.
    ''' </summary>
    Public Property Transparency() As Byte

    Public Property LegacyCSV() As Boolean

    Public Property LayOutSpacing() As Double

    Public Property CreateThumbNail() As Boolean
    
    Public Property SecondShift() As String


    Public Property BindXREF() As Boolean

    Public Property MultiBodyNames() As Boolean

    Public Property MultiBodyMaterials() As Boolean

    Public Property PersistSCIMConnect() As Boolean

    Public Property CreatePDFCutlist() As Boolean

    Public Property AppearanceRec() As Boolean

    Public Property TextureOption() As Boolean

    Public Property XSymbolDirection() As Double

    Public Property ShiftOutSideToZero() As Boolean

    Public Property DisplayText() As Boolean

    Public Property TextHeight() As Double

    Public Property TextStyle() As String

    Public Property TextLocation() As String

    Public Property TextAlignment() As String

    Public Property ExtendedNestOption() As Boolean

    Public Property ExtendedNestLayer() As String

    Public Property SideDetection() As Boolean

    Public Property ExtendedNestOffset() As Double


    ''' <summary>
    ''' Microsoft.VisualBasic.Collection, which is 1-based, is Nothing until assigned and is shared
    ''' by reference with every caller that reads it.
    ''' </summary>
    Public Property LayerNamesAndColorsCol() As Collection


    ''' <summary>
    ''' Private structure, usable only inside this module; as a value type, assigning it copies all
    ''' six fields, including the Point3d.
    ''' </summary>
    Private Structure EdgeBand
        Public Type As String
        Public Appearance As String
        Public Offset As Double
        Public Description As String
        Public TotalLength As Double
        Public RefPt3D As Autodesk.AutoCAD.Geometry.Point3d
    End Structure

    ''' <summary>
    ''' Public value type, so a copy taken from a variable or a Collection is independent: changing
    ''' its SymOffset leaves the original unchanged.
    ''' </summary>
    Public Structure Appearance
        Public SymType As String
        Public SymAppearance As String
        Public SymDescription As String
        Public SymLength As Double
        Public SymWidth As Double
        Public SymElementCnt As Integer
        Public SymOffset As Double
    End Structure

    Public Property UsePartNumbers() As Boolean

    Public Property PartNumberOnTopOnly() As Boolean

    Public Property PartNumberPrefix() As String

    Public Property PartNumberTextHeight() As Double

    Public Property MiterExtension() As Double

    Public Property BevelExtension() As Double

    Public Property MaximumAngle() As Double

    Public Property MinimumAngle() As Double

    Public Property CornerNotchMaxArea() As Double

    Public Property HMITrap_Part() As Boolean

    Public Property HMILOS_Part() As Boolean

    Public Property HMIApplication() As Boolean

    Public Property HMI_PortalMill() As Boolean

    Public Property HMI_PanelizationToggleCheck() As Boolean

    Public Property RetainSketchData() As Boolean

    Public Property HMI_Casegoods() As Boolean

    Public Property DrillHoleColors() As Collection


    Public Property BevelColorsCol() As Collection

    Public Property ZalvovexSS() As Boolean

    Public Property ForceBacksideToBottom() As Boolean

    Public Property MoveBevelsToTopEdge() As Boolean

    Public Property RoundFeatureCorners() As Boolean


    Public Property SingleSideExtension() As Double

    Public Property MultiSideExtension() As Double

    Public Property MaxLengthForArcOnly() As Double
    

    Public Property MinimumWidthToIncludeInOutsideShape() As Double
   

    Public Property TextBlockTextHeight() As Double

    Public Property TextBlockField1() As String

    Public Property TextBlockField2() As String

    Public Property TextBlockField3() As String

    Public Property TextBlockField4() As String

    Public Property TextBlockField5() As String

    Public Property CreateEdgebandRanges() As Boolean

    Public Property CreateSimplifiedDrawing As Boolean

    Public Property SimplifiedDrawingLocation As String

    Public Property LorroriaSS As Boolean

    Public Property ThermwoodLayers As Boolean


    Public Property FreemanSS As Boolean

    Public Property CutriteLayers As Boolean

    Public Property ExtendedNestSymbolOnly As Boolean

    Public Property OptimizeSolids As Boolean

    Public Property CreateLabelBlock As Boolean

    Public Property LookForCurvedSlots As Boolean

    Public Property MoveEdgebandToEnd As Boolean

    Public Property GenerateAngleBetweenSymbols As Boolean

    Public Property ExportXAxisGeometry As Boolean
        

    Public Property WriteLogFile As Boolean

    Public Property Measurement As Integer

    Public Property MergeExportFiles As Boolean

    Public Property InventorDataCol() As Collection

    Public Property OneButton As Boolean

    Public Property AutoUpdateCheck As Boolean

    Public Property Decs As Integer

    ''' <summary>
    ''' JobDir and JOBDirectory differ in spelling, not just case, so they are two properties
    ''' holding separate values.
    ''' </summary>
    Public Property JobDir As String

    Public Property OnSide() As Boolean

    ''' <summary>
    ''' Distinct from FeatureInfo.CutPlaneLayerName: this is one shared value, while FeatureInfo
    ''' holds one per instance.
    ''' </summary>
    Public Property CutPlaneLayerName As String

    Public Property LastExportDirectory As String

    Public Property ReverseCutSide As Boolean

    Public Property ReverseCutSideBottom As Boolean

    Public Property ReverseSolids As Collection

    Public Property AutoReverseRequired As Boolean

    Public Property CurrentSymbolSettings As Collection

    Public Property AutoScale As Boolean

    ''' <summary>
    ''' Read-only, so callers cannot assign it; its value comes only from the getter.
    ''' </summary>
    Public ReadOnly Property Units() As Double
        Get
           
        End Get
    End Property
End Module
