Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Microsoft.Win32

Namespace Solid_SELTEVIA
''' <summary>
''' All configurable settings used by the different routines are contained in 
''' this class. These are all the common settings between the DWG and CSV exports.
''' </summary>
''' <remarks>
''' Most of the values for non-array properties are populated from the 
''' tab.Settings.xml file that contains these properties separated out by tab in
''' the order that the properties are listed in this file.
''' 
''' The non-array values in Settings persist after closing the settings form so 
''' they only need to be read in from the file once at the start of execution.
''' </remarks>
Public Class SCIMSettings
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' This is a plain data holder for one symbol entry, filled by PopulateDefaultSymbols.
    ''' </summary>
    Public Class Symbol
        'Properties don't persist for Classes so make these get-set Properties of SCIMSettings.
        Public Property Type As String
        Public Property Appearance As String
        Public Property Description As String
        Public Property Offset As Double
    End Class
    ''' <summary>
    ''' This maps a default layer name to a custom layer name, with both a colour index and an RGB
    ''' colour.
    ''' </summary>
    Public Class LayerNameAndColor
        Public Property Default_LayerName As String
        Public Property Custom_LayerName As String
        Public Property Custom_ColorIndex As Integer
        Public Property R As Byte
        Public Property G As Byte
        Public Property B As Byte
    End Class

    Public AppFolder As String = "C:\Program Files\SELTEVIA-Tech.com, Inc\Solid-SELTEVIA3D\"
    Public AppSettingsFolder As String = "C:\Users\Public\Documents\SELTEVIA-Tech.Com\Solid-SELTEVIA3D\"
    ''' <summary>
    ''' This is read from the per-user key once, when the instance is created. The Version getter
    ''' handles the fallback.
    ''' </summary>
    Private _Version As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\SELTEVIA-TECH.COM\Applications\Solid-SELTEVIA3D", "VERSION", "")

    ''' <summary>
    ''' When the code saves, _Version is overwritten with the version of the solid being exported,
    ''' but the new value isn't read back in.
    ''' </summary>
    Public Property Version() As String
        Get
            ' In VB a String compared with Nothing is also equal when it is empty. So a missing
            ' per-user key (Nothing) and a missing value (the "" default) both fall back to the
            ' machine-wide key.
            If _Version = Nothing Then
                _Version = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\SELTEVIA-TECH.COM\Applications\Solid-SELTEVIA3D", "VERSION", "")
            End If

            Return _Version
        End Get
        Set(ByVal Value As String)
            ' Setting this to Nothing or an empty string makes the next Get read the machine-wide
            ' registry key again.
            _Version = Value
        End Set
    End Property

    ''' <summary>
    ''' This collection and FilterCategory have no initializer. They are Nothing until they are
    ''' assigned.
    ''' </summary>
    Public Property SCIMConnect_Categories() As ObservableCollection(Of Field)
    Public Property FilterCategory() As ObservableCollection(Of Field)
    Public Property SettingsFileName() As String

    Public Property CubeLimit() As Double = 6
    ''' <summary>
    ''' 1 + 5/8 = 1.625.
    ''' </summary>
    Public Property MaxThickness() As Double = (1.0 + 5.0 / 8.0)
    ''' <summary>
    ''' 1/8 = 0.125.
    ''' </summary>
    Public Property MinThickness() As Double = 1.0 / 8

    Public Property DadoRectangle() As Boolean = True
    ''' <summary>
    ''' The dado and rabbet defaults are 0.75 for width and 0.25 for extension.
    ''' </summary>
    Public Property DadoMaxWidth() As Double = 3.0 / 4
    Public Property DadoExtension() As Double = 1.0 / 4
    Public Property RabbetRectangle() As Boolean = True
    Public Property RabbetMaxWidth() As Double = 3.0 / 4
    Public Property RabbetExtension() As Double = 1.0 / 4
    Public Property TrimToeKick() As Boolean = False

    Public Property PartRecognition() As Boolean = False
    Public Property Panelization() As Boolean = False
    Public Property CreateAdditionalPocketGeo() As Boolean = True

    ''' <summary>
    ''' VB's / operator always divides as floating point, so 1 / 64 gives 0.015625, not 0.
    ''' </summary>
    Public Property DimIncrementInch() As Double = (1 / 64)
    Public Property DimIncrementMetric() As Double = 0.01
    Public Property SlotMaxWidth() As Double = 1.0
    Public Property SlotExtension() As Double = 1.0 / 4
    Public Property HoleLayer() As Integer
    ''' <summary>
    ''' 1 + 3/8 = 1.375.
    ''' </summary>
    Public Property MaxHoleDiameter() As Double = (1.0 + 3.0 / 8)
    Public Property OutSideClosedShape() As Boolean = True
    Public Property OutSideOpenShape() As Boolean = False
    Public Property OutSideSplitOpenShape() As Boolean = False
    Public Property CutOutExtension() As Double = (0.1)

    Public Property IncludeAreaInLayer() As Boolean = False
    Public Property MinArea() As Double = -1.0
    Public Property MaxArea() As Double = -1.0
    Public Property IncludeRadiusInLayer() As Boolean = False
    Public Property MinRadius() As Double = 0.0
    Public Property MaxRadius() As Double = 0.0
    Public Property CutoutWidth() As Boolean = False
    Public Property MaxWidth() As Double = 0.0
    Public Property MinWidth() As Double = 0.0

    Public Property CreateBackSideDwg() As Boolean = False
    Public Property CreateBackSideCSV() As Boolean = False
    Public Property IncludeOutSideWithBackSide() As Boolean = False
    Public Property IncludeSideFeaturesWithBackSide() As Boolean = False
    Public Property BackSideFileSuffix() As String = "_Back"
    Public Property LegacyCSV() As Boolean = False
    Public Property CreateThumbNail() As Boolean = False
    Public Property LayOutSpacing() As Double = 2.0
    ''' <summary>
    ''' This is read from the registry when the instance is created. It is an empty string if the
    ''' value is missing, and Nothing if the key itself is missing.
    ''' </summary>
    Public Property SecondShift() As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\SELTEVIA-TECH.COM\Applications\Solid-SELTEVIA3D", "Second_shift", "")
    Public Property BindXREF() As Boolean = False
    Public Property ShowResultFolder() As Boolean = False
    Public Property ExportAllGeos() As Boolean = False
    Public Property UseExportSettings() As Boolean = False
    Public Property SuppressSolidOnExport As Boolean = False
    Public Property PDFCutlistRows As Integer = 50
    Public Property ExportType As String = "DWG"
    Public Property ExportFolder As String = "C:\zalrelio_work\SCIM"
    Public Property MultiBodyNames As Boolean = False
    Public Property MultiBodyMaterials As Boolean = False
    Public Property PersistSCIMConnect As Boolean = False
    Public Property CreatePDFCutlist As Boolean = True

    Public Property AppearanceRec As Boolean = False
    Public Property TextureOption As Boolean = False

    Public Property XSymbolDirection() As Double = 0

#Region "    All symbol properties    "

    ''' <summary>
    ''' This collection is created with the object, so PopulateDefaultSymbols can clear it without
    ''' assigning it first.
    ''' </summary>
    Public Property SymbolCol As New ObservableCollection(Of Symbol)
    Public Property DisplayText As Boolean
#End Region

    Public Property ShiftOutSideToZero() As Boolean = False
    Public Property TextHeight() As Double = 1.0
    Public Property TextStyle() As String = "Standard"
    Public Property TextLocation() As String = "Inside"
    Public Property TextAlignment() As String = "Align"
    Public Property ExtendedNestOption() As Boolean  'was NestAllGeo
    Public Property ExtendedNestLayer() As String = "Outside_Nest"
    Public Property SideDetection() As Boolean = True
    Public Property ExtendedNestOffset() As Double = 0

    ''' <summary>
    ''' This collection is created with the object, so PopulateDefaultLayersAndColors can clear it
    ''' without assigning it first.
    ''' </summary>
    Public Property LayerNamesAndColorsCol As New ObservableCollection(Of LayerNameAndColor)
    Public Property UsePartNumbers() As Boolean = True
    Public Property PartNumberOnTopOnly() As Boolean = False
    Public Property PartNumberPrefix() As String = ""
    Public Property PartNumberTextHeight() As Double = 1.0

    Public Property HatchColorIndex() As Integer = 3
    Public Property IgnoreColorIndex() As Integer = 1
    Public Property Transparency() As Byte = 64
    '************************************************************************************
    'RGB Color setting are not currently saved out to xml. Both 'Hatched/Single Color For Drafting' 
    'and 'Color to ignore'objects are of type System.Drawing.Color.
    'There are conversions done all over when reading in the xml,
    'exporting Geos, updating colors after making a change on Settings_Frm and  ...
    ' In addition, all that RGB stuff works in conjunction with the Solid-SELTEVIA_LayerMap,
    ' Layer_Names xml file, for appearance or whatever!???
    'Given all these conversions and the way it works now, it will be a lot of work
    'to change to RGB even though it would be easier to save/read the color in the
    'xml file..
    '*************************************************************************************
    '$BEGIN RGB
    Public Property HatchColorRGB() As Byte()
    ''' <summary>
    ''' Both RGB arrays are Nothing until they are assigned.
    ''' </summary>
    Public Property IgnoreColorRGB() As Byte()
    '$END RGB

    Public Property MiterExtension() As Double = 0
    Public Property BevelExtension() As Double = 0
    Public Property MaximumAngle() As Double = 80
    Public Property MinimumAngle() As Double = 10
    '$BEGIN Materials
    Public Property MaterialList As ObservableCollection(Of Materials)

    Public Property MaterialTypeList As ObservableCollection(Of Solid_CIM.Type)

    Public Property Holes As ObservableCollection(Of HoleColors)

    Public Property BevelAngles As ObservableCollection(Of BevelColors)
    '$END Materials

    ''' <summary>
    ''' If 'true' place backside geometry on Botton layer...
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ForceBacksideToBottom As Boolean = False

    Private _RoundFeatureCorners As Boolean = False
    ''' <summary>
    ''' This is the only property in the class that raises PropertyChanged. Bound listeners see no
    ''' change notification from the others.
    ''' </summary>
    Public Property RoundFeatureCorners As Boolean
        Get
            Return _RoundFeatureCorners
        End Get
        Set(ByVal value As Boolean)
            _RoundFeatureCorners = value
            OnPropertyChanged(New PropertyChangedEventArgs("RoundFeatureCorners"))
        End Set
    End Property
    Public Property SingleSideExtension As Double = 0
    Public Property MultiSideExtension As Double = 0
    Public Property MaxLengthForArcOnly As Double = 0

    '*****************************************************************************
    '* Near-90-degree (actual range can be changed) rectangular outside shape corner
    '* short-sides notching detection
    ' following arbitrary setting of 300 for way too large see showcase panel
    Public Property CornerNotchMaxArea As Double = 300
    ' 0.0 by default; a very short globally significant "fillet"
    Public Property MinimumWidthToIncludeInOutsideShape As Double = 0.0
    '*

    Public Property TextBlockTextHeight As Double = 1
    Public Property TextBlockField1 As String = ""
    Public Property TextBlockField2 As String = ""
    Public Property TextBlockField3 As String = ""
    Public Property TextBlockField4 As String = ""
    Public Property TextBlockField5 As String = ""

    ''' <summary>
    ''' The default layer list is rebuilt on the Settings argument, not on Me. Clearing first means
    ''' repeated calls replace the entries rather than duplicate them. The result is 21 entries in
    ''' array order, all white (255,255,255) with colour index 7.
    ''' </summary>
    Public Sub PopulateDefaultLayersAndColors(ByRef Settings As SCIMSettings)
        Dim LayerNameAndColor As LayerNameAndColor
        Dim DefaultLayers = New String() {"Bevel", "BevelInside", "CBore", "CSink", "Cutout", "Dado", "Dovetail", "Embossed", "Hole", "Miter", "MiterInside", "Outside", _
                                              "Pocket", "PBore", "PktCutOut", "Profile", "Rabbet", "Slot_Ball", "Slot_End", "ToeKick", "SideHole"}
        Settings.LayerNamesAndColorsCol.Clear()
        For Each DefaultLayer In DefaultLayers
            LayerNameAndColor = New LayerNameAndColor
            LayerNameAndColor.Default_LayerName = DefaultLayer
            ' SideHole keeps its own default name but shares the custom layer "Hole", so side
            ' holes and holes export to the same layer.
            If DefaultLayer = "SideHole" Then
                LayerNameAndColor.Custom_LayerName = "Hole"
            Else
                LayerNameAndColor.Custom_LayerName = DefaultLayer
            End If
            LayerNameAndColor.R = 255
            LayerNameAndColor.G = 255
            LayerNameAndColor.B = 255
            LayerNameAndColor.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(LayerNameAndColor)
        Next DefaultLayer
    End Sub
    Public Sub PopulateDefaultSymbols(ByRef Settings As SCIMSettings)
        '$BEGIN Generic_Symbols
        Dim Symbol As Symbol
        ' DefaultSymbols and DefaultDescriptions are parallel arrays read through Index. They must
        ' stay the same length and order. A shorter DefaultDescriptions throws
        ' IndexOutOfRangeException.
        Dim DefaultSymbols = New String() {"EDGEBAND1", "EDGEBAND2", "EDGEBAND3", "EDGEBAND4",
                                           "ROUNDBAND1", "ROUNDBAND2", "ROUNDBAND3", "ROUNDBAND4"}

        Dim DefaultDescriptions = New String() {"Edgeband1", "Edgeband2", "Edgeband3", "Edgeband4",
                                                "Roundband1", "Roundband2", "Roundband3", "Roundband4"}

        Dim Index As Integer = 0
        ' After this call SymbolCol holds 11 entries in a fixed order: TOP, X-AXIS, EXTENDEDNEST,
        ' then the four EDGEBAND and four ROUNDBAND symbols.
        Settings.SymbolCol.Clear()

        '6/10/2020 to replace Currsymb.Dta
        Symbol = New SCIMSettings.Symbol
        Symbol.Appearance = "Top"
        Symbol.Description = "Top"
        Symbol.Offset = 0
        Symbol.Type = "TOP"
        Settings.SymbolCol.Add(Symbol)

        Symbol = New SCIMSettings.Symbol
        Symbol.Appearance = "X-Axis"
        Symbol.Description = "X-Axis"
        Symbol.Offset = 0
        Symbol.Type = "X-AXIS"
        Settings.SymbolCol.Add(Symbol)

        Symbol = New SCIMSettings.Symbol
        Symbol.Appearance = "ExtendedNest"
        Symbol.Description = "ExtendedNest"
        ' This offset is taken from this instance's ExtendedNestOffset, not from
        ' Settings.ExtendedNestOffset.
        Symbol.Offset = ExtendedNestOffset
        Symbol.Type = "EXTENDEDNEST"
        Settings.SymbolCol.Add(Symbol)

        For Each DefaultSymbol In DefaultSymbols
            Symbol = New SCIMSettings.Symbol
            Symbol.Appearance = DefaultDescriptions(Index)
            Symbol.Description = DefaultDescriptions(Index)
            ' Every edgeband and roundband symbol gets the same fixed offset of -0.03.
            Symbol.Offset = -0.03
            Symbol.Type = DefaultSymbol
            Settings.SymbolCol.Add(Symbol)
            Index = Index + 1
        Next DefaultSymbol

    End Sub

    ''' <summary>
    ''' PropertyMapping and PartFilters are Nothing until they are assigned.
    ''' </summary>
    Public Property PropertyMapping As ObservableCollection(Of PartPropertyMapping)

    Public Property PartFilters As ObservableCollection(Of PartFiltering)

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' The sender is always this instance.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

End Class
End Namespace
