' Holds a mutable set of options for recognition, export, text, layer and symbol output as plain
' get/set properties with built-in defaults. It also has two routines that refill its layer and
' symbol collections with fixed default entries. Only Version and SecondShift read the Windows
' registry, and both do so when the instance is constructed; Version also re-reads while it is
' empty. Symbol and LayerNameAndColor (nested), and HoleColors and Type (below), are the element
' types of the observable collections this class exposes. HoleColors and Type raise
' PropertyChanged so bound views see edits, while SCIMSettings itself raises no change
' notifications. No setter checks its value, so pairs such as MinThickness/MaxThickness and
' MinimumAngle/MaximumAngle stay ordered only if callers keep them so.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices

Imports cimImportLibrary
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports cimDrawingEntityLibrary
Imports Microsoft.Win32
Imports CabinetRecognition.scAppUtils

''' <summary>
''' Every option is an instance member with a field initializer, so a freshly constructed object
''' already carries the defaults shown here before any settings file is applied.
''' </summary>
Public Class SCIMSettings

    ''' <summary>
    ''' Public fields rather than properties, holding fixed default folder paths; nothing in this
    ''' class derives or checks them.
    ''' </summary>
    Public AppFolder As String = "C:\Program Files\BraviNor.com, Inc\Solid-CIM3D\"

    Public AppSettingsFolder As String = "C:\Users\Public\Documents\BraviNor.Com\Solid-CIM3D\"

    ''' <summary>
    ''' Element type of SymbolCol; PopulateDefaultSymbols writes Type in upper case and copies the
    ''' same text into Appearance and Description.
    ''' </summary>
    Public Class Symbol
        Public Property Type() As String
        Public Property Appearance() As String
        Public Property Description() As String
        Public Property Offset() As Double

    End Class

    ''' <summary>
    ''' Element type of LayerNamesAndColorsCol, pairing a fixed default layer name with an editable
    ''' custom name, an indexed color and an RGB triple that are kept independently of each other.
    ''' </summary>
    Public Class LayerNameAndColor
        Public Property Default_LayerName() As String
        Public Property Custom_LayerName() As String
        Public Property Custom_ColorIndex() As Integer
        Public Property R() As Byte
        Public Property G() As Byte
        Public Property B() As Byte

    End Class


#Region "Folders and Settings"


#Region "Common Settings"
    ''' <summary>
    ''' Read once at construction from the current-user hive: Registry.GetValue returns the ""
    ''' default when the value is missing and Nothing when the key is absent, and CStr leaves
    ''' Nothing as Nothing.
    ''' </summary>
    Private _Version As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "VERSION", ""))
    Property Version() As String
        Get
            ' In Visual Basic an empty string compares equal to Nothing, so both the missing-value
            ' and missing-key cases fall back to the machine-wide hive; if that is empty too, the
            ' lookup repeats on every read.
            If _Version = Nothing Then _Version = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "VERSION", ""))
            Return _Version
        End Get
        Set(value As String)
            ' Assigning an empty string does not stick: the next Get treats it as Nothing and
            ' reloads the value from the machine hive.
            _Version = value
        End Set
    End Property


    ''' <summary>
    ''' No initializer, so this is Nothing until a caller assigns it.
    ''' </summary>
    Private _SettingsFileName As String
    Property SettingsFileName() As String
        Get
            Return _SettingsFileName
        End Get
        Set(value As String)
            _SettingsFileName = value
        End Set
    End Property

    Private _CubeLimit As Double = 6
    Property CubeLimit() As Double
        Get
            Return _CubeLimit
        End Get
        Set(value As Double)
            _CubeLimit = value
        End Set
    End Property

    ''' <summary>
    ''' MaxThickness and MinThickness bound a range (default 0.125 to 1.625), but neither setter
    ''' checks that the minimum stays below the maximum.
    ''' </summary>
    Private _MaxThickness As Double = 1.625
    Property MaxThickness() As Double
        Get
            Return _MaxThickness
        End Get
        Set(value As Double)
            _MaxThickness = value
        End Set
    End Property

    Private _MinThickness As Double = 0.125
    Property MinThickness() As Double
        Get
            Return _MinThickness
        End Get
        Set(value As Double)
            _MinThickness = value
        End Set
    End Property

    ''' <summary>
    ''' Dado and Rabbet each have a Boolean switch, a maximum width and an extension, all with
    ''' matching defaults of True, 0.75 and 0.25.
    ''' </summary>
    Private _DadoRectangle As Boolean = True
    Property DadoRectangle() As Boolean
        Get
            Return _DadoRectangle
        End Get
        Set(value As Boolean)
            _DadoRectangle = value
        End Set
    End Property

    Private _DadoMaxWidth As Double = 0.75
    Property DadoMaxWidth() As Double
        Get
            Return _DadoMaxWidth
        End Get
        Set(value As Double)
            _DadoMaxWidth = value
        End Set
    End Property

    Private _DadoExtension As Double = 0.25
    Property DadoExtension() As Double
        Get
            Return _DadoExtension
        End Get
        Set(value As Double)
            _DadoExtension = value
        End Set
    End Property


    Private _RabbetRectangle As Boolean = True
    Property RabbetRectangle() As Boolean
        Get
            Return _RabbetRectangle
        End Get
        Set(value As Boolean)
            _RabbetRectangle = value
        End Set
    End Property

    Private _RabbetMaxWidth As Double = 0.75
    Property RabbetMaxWidth() As Double
        Get
            Return _RabbetMaxWidth
        End Get
        Set(value As Double)
            _RabbetMaxWidth = value
        End Set
    End Property

    Private _RabbetExtension As Double = 0.25
    Property RabbetExtension() As Double
        Get
            Return _RabbetExtension
        End Get
        Set(value As Double)
            _RabbetExtension = value
        End Set
    End Property

    Private _TrimToeKick As Boolean = False
    Property TrimToeKick() As Boolean
        Get
            Return _TrimToeKick
        End Get
        Set(value As Boolean)
            _TrimToeKick = value
        End Set
    End Property

    Private _PartRecognition As Boolean = False
    Property PartRecognition() As Boolean
        Get
            Return _PartRecognition
        End Get
        Set(value As Boolean)
            _PartRecognition = value
        End Set
    End Property

    Private _Panelization As Boolean = False
    Property Panelization() As Boolean
        Get
            Return _Panelization
        End Get
        Set(value As Boolean)
            _Panelization = value
        End Set
    End Property


    Private _CreateAdditionalPocketGeo As Boolean = True
    Property CreateAdditionalPocketGeo() As Boolean
        Get
            Return _CreateAdditionalPocketGeo
        End Get
        Set(value As Boolean)
            _CreateAdditionalPocketGeo = value
        End Set
    End Property

    ''' <summary>
    ''' 0.015625 is 1/64, paired with a metric increment of 0.01; nothing in this class chooses
    ''' between the two.
    ''' </summary>
    Private _DimIncrementInch As Double = 0.015625
    Property DimIncrementInch() As Double
        Get
            Return _DimIncrementInch
        End Get
        Set(value As Double)
            _DimIncrementInch = value
        End Set
    End Property

    Private _DimIncrementMetric As Double = 0.01
    Property DimIncrementMetric() As Double
        Get
            Return _DimIncrementMetric
        End Get
        Set(value As Double)
            _DimIncrementMetric = value
        End Set
    End Property

    ''' <summary>
    ''' The slot width limit defaults to 1, larger than the 0.75 dado and rabbet limits.
    ''' </summary>
    Private _SlotMaxWidth As Double = 1
    Property SlotMaxWidth() As Double
        Get
            Return _SlotMaxWidth
        End Get
        Set(value As Double)
            _SlotMaxWidth = value
        End Set
    End Property

    Private _SlotExtension As Double = 0.25
    Property SlotExtension() As Double
        Get
            Return _SlotExtension
        End Get
        Set(value As Double)
            _SlotExtension = value
        End Set
    End Property

    ''' <summary>
    ''' No initializer, so the hole layer starts at 0.
    ''' </summary>
    Private _HoleLayer As Integer
    Property HoleLayer() As Integer
        Get
            Return _HoleLayer
        End Get
        Set(value As Integer)
            _HoleLayer = value
        End Set
    End Property

    Private _MaxHoleDiameter As Double = 1.375
    Property MaxHoleDiameter() As Double
        Get
            Return _MaxHoleDiameter
        End Get
        Set(value As Double)
            _MaxHoleDiameter = value
        End Set
    End Property

    ''' <summary>
    ''' Three separate Booleans for the outside shape; only the closed-shape one starts True, and
    ''' the setters do not enforce that one excludes another.
    ''' </summary>
    Private _OutSideClosedShape As Boolean = True
    Property OutSideClosedShape() As Boolean
        Get
            Return _OutSideClosedShape
        End Get
        Set(value As Boolean)
            _OutSideClosedShape = value
        End Set
    End Property

    Private _OutSideOpenShape As Boolean = False
    Property OutSideOpenShape() As Boolean
        Get
            Return _OutSideOpenShape
        End Get
        Set(value As Boolean)
            _OutSideOpenShape = value
        End Set
    End Property

    Private _OutSideSplitOpenShape As Boolean = False
    Property OutSideSplitOpenShape() As Boolean
        Get
            Return _OutSideSplitOpenShape
        End Get
        Set(value As Boolean)
            _OutSideSplitOpenShape = value
        End Set
    End Property

    Private _CutoutWidth As Boolean = False
    Property CutoutWidth() As Boolean
        Get
            Return _CutoutWidth
        End Get
        Set(value As Boolean)
            _CutoutWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Initializing a Double to Nothing gives 0.0, so the minimum radius starts at zero; the same
    ''' holds for XSymbolDirection and ExtendedNestOffset below.
    ''' </summary>
    Private _MinRadius As Double = Nothing
    Property MinRadius() As Double
        Get
            Return _MinRadius
        End Get
        Set(value As Double)
            _MinRadius = value
        End Set
    End Property

    Private _CutOutExtension As Double = 0.1
    Property CutOutExtension() As Double
        Get
            Return _CutOutExtension
        End Get
        Set(value As Double)
            _CutOutExtension = value
        End Set
    End Property

    Private _CreateBackSideDwg As Boolean = False
    Property CreateBackSideDwg() As Boolean
        Get
            Return _CreateBackSideDwg
        End Get
        Set(value As Boolean)
            _CreateBackSideDwg = value
        End Set
    End Property

    Private _CreateBackSideCSV As Boolean = False
    Property CreateBackSideCSV() As Boolean
        Get
            Return _CreateBackSideCSV
        End Get
        Set(value As Boolean)
            _CreateBackSideCSV = value
        End Set
    End Property

    Private _IncludeOutSideWithBackSide As Boolean = False
    Property IncludeOutSideWithBackSide() As Boolean
        Get
            Return _IncludeOutSideWithBackSide
        End Get
        Set(value As Boolean)
            _IncludeOutSideWithBackSide = value
        End Set
    End Property

    Private _IncludeSideFeaturesWithBackSide As Boolean = False
    Property IncludeSideFeaturesWithBackSide() As Boolean
        Get
            Return _IncludeSideFeaturesWithBackSide
        End Get
        Set(value As Boolean)
            _IncludeSideFeaturesWithBackSide = value
        End Set
    End Property


    ''' <summary>
    ''' Default suffix used with the back-side options above; an empty value is accepted as is.
    ''' </summary>
    Private _BackSideFileSuffix As String = "_Back"
    Property BackSideFileSuffix() As String
        Get
            Return _BackSideFileSuffix
        End Get
        Set(value As String)
            _BackSideFileSuffix = value
        End Set
    End Property

    Private _LegacyCSV As Boolean = False
    Property LegacyCSV() As Boolean
        Get
            Return _LegacyCSV
        End Get
        Set(value As Boolean)
            _LegacyCSV = value
        End Set
    End Property

    Private _CreateThumbNail As Boolean = False
    Property CreateThumbNail() As Boolean
        Get
            Return _CreateThumbNail
        End Get
        Set(value As Boolean)
            _CreateThumbNail = value
        End Set
    End Property

    Private _LayOutSpacing As Double = 2
    Property LayOutSpacing() As Double
        Get
            Return _LayOutSpacing
        End Get
        Set(value As Double)
            _LayOutSpacing = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike Version, this is read only from the current-user hive, once at construction and never
    ''' re-read, so it is "" when the value is missing and Nothing when the key is absent.
    ''' </summary>
    Private _SecondShift As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "Second_shift", ""))
    Property SecondShift() As String
        Get
            Return _SecondShift
        End Get
        Set(value As String)
            _SecondShift = value
        End Set
    End Property

#End Region

    Private _BindXREF As Boolean = False
    Property BindXREF() As Boolean
        Get
            Return _BindXREF
        End Get
        Set(value As Boolean)
            _BindXREF = value
        End Set
    End Property

    Private _ShowResultFolder As Boolean = False
    Property ShowResultFolder() As Boolean
        Get
            Return _ShowResultFolder
        End Get
        Set(value As Boolean)
            _ShowResultFolder = value
        End Set
    End Property

    Private _ExportAllGeos As Boolean = False
    Property ExportAllGeos() As Boolean
        Get
            Return _ExportAllGeos
        End Get
        Set(value As Boolean)
            _ExportAllGeos = value
        End Set
    End Property

    Private _UseExportSettings As Boolean = False
    Property UseExportSettings() As Boolean
        Get
            Return _UseExportSettings
        End Get
        Set(value As Boolean)
            _UseExportSettings = value
        End Set
    End Property

    Private _SuppressSolidOnExport As Boolean = False
    Property SuppressSolidOnExport() As Boolean
        Get
            Return _SuppressSolidOnExport
        End Get
        Set(value As Boolean)
            _SuppressSolidOnExport = value
        End Set
    End Property

    ''' <summary>
    ''' An Integer row count with no lower bound; zero or a negative value is stored unchanged.
    ''' </summary>
    Private _PDFCutlistRows As Integer = 50
    Property PDFCutlistRows() As Integer
        Get
            Return _PDFCutlistRows
        End Get
        Set(value As Integer)
            _PDFCutlistRows = value
        End Set
    End Property

    ''' <summary>
    ''' Free text with a default of "DWG"; the setter accepts any string.
    ''' </summary>
    Private _ExportType As String = "DWG"
    Property ExportType() As String
        Get
            Return _ExportType
        End Get
        Set(value As String)
            _ExportType = value
        End Set
    End Property

    Private _ExportFolder As String = "C:\zalrelio_work\SCIM"
    Property ExportFolder() As String
        Get
            Return _ExportFolder
        End Get
        Set(value As String)
            _ExportFolder = value
        End Set
    End Property

    Private _MultiBodyNames As Boolean = False
    Property MultiBodyNames() As Boolean
        Get
            Return _MultiBodyNames
        End Get
        Set(value As Boolean)
            _MultiBodyNames = value
        End Set
    End Property


    Private _MultiBodyMaterials As Boolean = False
    Property MultiBodyMaterials() As Boolean
        Get
            Return _MultiBodyMaterials
        End Get
        Set(value As Boolean)
            _MultiBodyMaterials = value
        End Set
    End Property

    Private _PersistSCIMConnect As Boolean = False
    Property PersistSCIMConnect() As Boolean
        Get
            Return _PersistSCIMConnect
        End Get
        Set(value As Boolean)
            _PersistSCIMConnect = value
        End Set
    End Property

    Private _CreatePDFCutlist As Boolean = True
    Property CreatePDFCutlist() As Boolean
        Get
            Return _CreatePDFCutlist
        End Get
        Set(value As Boolean)
            _CreatePDFCutlist = value
        End Set
    End Property

    Private _AppearanceRec As Boolean = False
    Property AppearanceRec() As Boolean
        Get
            Return _AppearanceRec
        End Get
        Set(value As Boolean)
            _AppearanceRec = value
        End Set
    End Property

#Region "Session Settings"

    Private _TextureOption As Boolean = False
    Property TextureOption() As Boolean
        Get
            Return _TextureOption
        End Get
        Set(value As Boolean)
            _TextureOption = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0.0, since a Double set to Nothing is zero.
    ''' </summary>
    Private _XSymbolDirection As Double = Nothing
    Property XSymbolDirection() As Double
        Get
            Return _XSymbolDirection
        End Get
        Set(value As Double)
            _XSymbolDirection = value
        End Set
    End Property

    ''' <summary>
    ''' Created empty at construction, so PopulateDefaultSymbols can clear and fill it without a
    ''' null check, unless a caller has replaced it with Nothing.
    ''' </summary>
    Private _SymbolCol As New ObservableCollection(Of Symbol)
    Property SymbolCol() As ObservableCollection(Of Symbol)
        Get
            Return _SymbolCol
        End Get
        Set(value As ObservableCollection(Of Symbol))
            _SymbolCol = value
        End Set
    End Property

    ''' <summary>
    ''' No initializer, so DisplayText and ExtendedNestOption both start False.
    ''' </summary>
    Private _DisplayText As Boolean
    Property DisplayText() As Boolean
        Get
            Return _DisplayText
        End Get
        Set(value As Boolean)
            _DisplayText = value
        End Set
    End Property

    Private _ShiftOutSideToZero As Boolean = False
    Property ShiftOutSideToZero() As Boolean
        Get
            Return _ShiftOutSideToZero
        End Get
        Set(value As Boolean)
            _ShiftOutSideToZero = value
        End Set
    End Property

    ''' <summary>
    ''' TextHeight and PartNumberTextHeight are separate values, both defaulting to 1.
    ''' </summary>
    Private _TextHeight As Double = 1
    Property TextHeight() As Double
        Get
            Return _TextHeight
        End Get
        Set(value As Double)
            _TextHeight = value
        End Set
    End Property

    Private _TextStyle As String = "Standard"
    Property TextStyle() As String
        Get
            Return _TextStyle
        End Get
        Set(value As String)
            _TextStyle = value
        End Set
    End Property

    Private _TextLocation As String = "Inside"
    Property TextLocation() As String
        Get
            Return _TextLocation
        End Get
        Set(value As String)
            _TextLocation = value
        End Set
    End Property

    Private _TextAlignment As String = "Align"
    Property TextAlignment() As String
        Get
            Return _TextAlignment
        End Get
        Set(value As String)
            _TextAlignment = value
        End Set
    End Property

    Private _ExtendedNestOption As Boolean
    Property ExtendedNestOption() As Boolean
        Get
            Return _ExtendedNestOption
        End Get
        Set(value As Boolean)
            _ExtendedNestOption = value
        End Set
    End Property

    Private _ExtendedNestLayer As String = "Outside_Nest"
    Property ExtendedNestLayer() As String
        Get
            Return _ExtendedNestLayer
        End Get
        Set(value As String)
            _ExtendedNestLayer = value
        End Set
    End Property

    Private _SideDetection As Boolean = True
    Property SideDetection() As Boolean
        Get
            Return _SideDetection
        End Get
        Set(value As Boolean)
            _SideDetection = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0.0; PopulateDefaultSymbols copies this value into the EXTENDEDNEST symbol, so it
    ''' must be set before that call to take effect there.
    ''' </summary>
    Private _ExtendedNestOffset As Double = Nothing
    Property ExtendedNestOffset() As Double
        Get
            Return _ExtendedNestOffset
        End Get
        Set(value As Double)
            _ExtendedNestOffset = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Works on the Settings argument rather than Me; passing ByRef also lets the routine swap the
    ''' caller's reference, though it only changes the collection's contents.
    ''' </summary>
    Public Sub PopulateDefaultLayersAndColors(ByRef Settings As SCIMSettings)
        ' Twenty names in all; each becomes one entry, in this order, and the order is kept in the
        ' collection.
        Dim LayerStringArray As String() = {"Bevel", "BevelInside", "CBore", "CSink", "Cutout", "Dado", "Dovetail", "Embossed", "Hole", "Miter", "MiterInside", "Outside", "Pocket", "PBore", "PktCutOut", "Profile", "Rabbet", "Slot_Ball", "Slot_End", "ToeKick"} 'Default Layer Names
        ' Clearing first means repeated calls reset the list to exactly these twenty entries
        ' instead of appending duplicates; this needs LayerNamesAndColorsCol to be non-Nothing.
        Settings.LayerNamesAndColorsCol.Clear()
        Dim LayerNameAndColor As SCIMSettings.LayerNameAndColor
        For Each LayerString As String In LayerStringArray
            LayerNameAndColor = New SCIMSettings.LayerNameAndColor
            LayerNameAndColor.Default_LayerName = LayerString
            LayerNameAndColor.Custom_LayerName = LayerString
            LayerNameAndColor.R = 255
            LayerNameAndColor.G = 255
            LayerNameAndColor.B = 255
            ' Every default entry starts with the custom name equal to the default name, RGB
            ' 255/255/255 and color index 7; the index and RGB values are set independently, not
            ' derived from each other.
            LayerNameAndColor.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(LayerNameAndColor)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds Settings.SymbolCol as three fixed symbols (TOP, X-AXIS, EXTENDEDNEST) followed by
    ''' eight band symbols, eleven in total.
    ''' </summary>
    Public Sub PopulateDefaultSymbols(ByRef Settings As SCIMSettings)
        ' SymbolTypes and FriendlyNames are parallel arrays walked with the shared index I, so
        ' they must keep the same length and order; for example, I = 4 pairs ROUNDBAND1 with
        ' Roundband1.
        Dim SymbolTypes As String() = {"EDGEBAND1", "EDGEBAND2", "EDGEBAND3", "EDGEBAND4", "ROUNDBAND1", "ROUNDBAND2", "ROUNDBAND3", "ROUNDBAND4"}
        Dim FriendlyNames As String() = {"Edgeband1", "Edgeband2", "Edgeband3", "Edgeband4", "Roundband1", "Roundband2", "Roundband3", "Roundband4"}
        Dim I As Integer = 0
        Dim Name As String

        ' Clearing first makes the routine idempotent, so a second call leaves the same eleven
        ' entries rather than twenty-two.
        Settings.SymbolCol.Clear()
        Dim Symbol As SCIMSettings.Symbol = New SCIMSettings.Symbol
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
        ' The offset is read from this instance, not from Settings, so the two match only when the
        ' routine runs on the same object it is given; with the default of 0 this symbol gets a
        ' zero offset.
        Symbol.Offset = Me.ExtendedNestOffset
        Symbol.Type = "EXTENDEDNEST"
        Settings.SymbolCol.Add(Symbol)

        For Each Name In SymbolTypes
            Symbol = New SCIMSettings.Symbol
            Symbol.Appearance = FriendlyNames(I)
            Symbol.Description = FriendlyNames(I)
            ' Every band symbol gets the same fixed offset of -0.03, unlike the first three
            ' symbols.
            Symbol.Offset = -0.03
            Symbol.Type = Name
            Settings.SymbolCol.Add(Symbol)
            I += 1
        Next

    End Sub

#Region "Advanced Settings"

    ''' <summary>
    ''' HatchColorIndex and IgnoreColorIndex are color indexes like Custom_ColorIndex, defaulting to
    ''' 3 and 1.
    ''' </summary>
    Private _HatchColorIndex As Integer = 3
    Property HatchColorIndex() As Integer
        Get
            Return _HatchColorIndex
        End Get
        Set(value As Integer)
            _HatchColorIndex = value
        End Set
    End Property

    Private _IgnoreColorIndex As Integer = 1
    Property IgnoreColorIndex() As Integer
        Get
            Return _IgnoreColorIndex
        End Get
        Set(value As Integer)
            _IgnoreColorIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a Byte, so values are limited to 0 through 255; the default is 64.
    ''' </summary>
    Private _Transparency As Byte = 64
    Property Transparency() As Byte
        Get
            Return _Transparency
        End Get
        Set(value As Byte)
            _Transparency = value
        End Set
    End Property

    Private _MiterExtension As Double = 0
    Property MiterExtension() As Double
        Get
            Return _MiterExtension
        End Get
        Set(value As Double)
            _MiterExtension = value
        End Set
    End Property

    Private _BevelExtension As Double = 0
    Property BevelExtension() As Double
        Get
            Return _BevelExtension
        End Get
        Set(value As Double)
            _BevelExtension = value
        End Set
    End Property

    ''' <summary>
    ''' MaximumAngle (80) and MinimumAngle (10) form a range that is not checked on assignment.
    ''' </summary>
    Private _MaximumAngle As Double = 80
    Property MaximumAngle() As Double
        Get
            Return _MaximumAngle
        End Get
        Set(value As Double)
            _MaximumAngle = value
        End Set
    End Property

    Private _MinimumAngle As Double = 10
    Property MinimumAngle() As Double
        Get
            Return _MinimumAngle
        End Get
        Set(value As Double)
            _MinimumAngle = value
        End Set
    End Property

    ''' <summary>
    ''' MaterialList, MaterialTypeList, Holes and BevelAngles have no initializer and stay Nothing
    ''' until a caller assigns a collection, unlike SymbolCol and LayerNamesAndColorsCol.
    ''' </summary>
    Private _MaterialList As ObservableCollection(Of Materials)
    Property MaterialList() As ObservableCollection(Of Materials)
        Get
            Return _MaterialList
        End Get
        Set(value As ObservableCollection(Of Materials))
            _MaterialList = value
        End Set
    End Property

    Private _MaterialTypeList As ObservableCollection(Of Type)
    Property MaterialTypeList() As ObservableCollection(Of Type)
        Get
            Return _MaterialTypeList
        End Get
        Set(value As ObservableCollection(Of Type))
            _MaterialTypeList = value
        End Set
    End Property

    Private _Holes As ObservableCollection(Of HoleColors)
    Property Holes() As ObservableCollection(Of HoleColors)
        Get
            Return _Holes
        End Get
        Set(value As ObservableCollection(Of HoleColors))
            _Holes = value
        End Set
    End Property

    Private _BevelAngles As ObservableCollection(Of BevelColors)
    Property BevelAngles() As ObservableCollection(Of BevelColors)
        Get
            Return _BevelAngles
        End Get
        Set(value As ObservableCollection(Of BevelColors))
            _BevelAngles = value
        End Set
    End Property

    ''' <summary>
    ''' Created empty at construction; PopulateDefaultLayersAndColors relies on it being non-Nothing
    ''' when it clears it.
    ''' </summary>
    Private _LayerNamesAndColorsCol As New ObservableCollection(Of LayerNameAndColor)
    Property LayerNamesAndColorsCol() As ObservableCollection(Of LayerNameAndColor)
        Get
            Return _LayerNamesAndColorsCol
        End Get
        Set(value As ObservableCollection(Of LayerNameAndColor))
            _LayerNamesAndColorsCol = value
        End Set
    End Property

    Private _UsePartNumbers As Boolean = True
    Property UsePartNumbers() As Boolean
        Get
            Return _UsePartNumbers
        End Get
        Set(value As Boolean)
            _UsePartNumbers = value
        End Set
    End Property

    Private _PartNumberOnTopOnly As Boolean = False
    Property PartNumberOnTopOnly() As Boolean
        Get
            Return _PartNumberOnTopOnly
        End Get
        Set(value As Boolean)
            _PartNumberOnTopOnly = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to an empty string rather than Nothing.
    ''' </summary>
    Private _PartNumberPrefix As String = ""
    Property PartNumberPrefix() As String
        Get
            Return _PartNumberPrefix
        End Get
        Set(value As String)
            _PartNumberPrefix = value
        End Set
    End Property

    Private _PartNumberTextHeight As Double = 1
    Property PartNumberTextHeight() As Double
        Get
            Return _PartNumberTextHeight
        End Get
        Set(value As Double)
            _PartNumberTextHeight = value
        End Set

    End Property

#End Region

    Private _ForceBacksideToBottom As Boolean = False
    Property ForceBacksideToBottom() As Boolean
        Get
            Return _ForceBacksideToBottom
        End Get
        Set(value As Boolean)
            _ForceBacksideToBottom = value
        End Set
    End Property

    ''' <summary>
    ''' A plain Double threshold defaulting to 300, with no check on its sign.
    ''' </summary>
    Private _CornerNotchMaxArea As Double = 300
    Property CornerNotchMaxArea() As Double
        Get
            Return _CornerNotchMaxArea
        End Get
        Set(value As Double)
            _CornerNotchMaxArea = value
        End Set
    End Property


#End Region


End Class

''' <summary>
''' Bindable hole entry: Diameter, Tolerance and BGColor raise PropertyChanged when set, and setting
''' BGColor also recomputes the R, G and B bytes from the color string.
''' </summary>
Public Class HoleColors
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Each value sits in a double-underscore field behind a private property, and the public
    ''' properties below go through those private properties.
    ''' </summary>
    Private __Diameter As Double
    Private Property _Diameter As Double
        Get
            Return __Diameter
        End Get
        Set(value As Double)
            __Diameter = value
        End Set
    End Property

    Private __BGColor As String
    Private Property _BGColor As String
        Get
            Return __BGColor
        End Get
        Set(value As String)
            __BGColor = value
        End Set
    End Property

    Private __Tolerance As Double
    Private Property _Tolerance As Double
        Get
            Return __Tolerance
        End Get
        Set(value As Double)
            __Tolerance = value
        End Set
    End Property


    Private __R As Byte
    Private Property _R As Byte
        Get
            Return __R
        End Get
        Set(value As Byte)
            __R = value
        End Set
    End Property


    Private __G As Byte
    Private Property _G As Byte
        Get
            Return __G
        End Get
        Set(value As Byte)
            __G = value
        End Set
    End Property

    Private __B As Byte
    Private Property _B As Byte
        Get
            Return __B
        End Get
        Set(value As Byte)
            __B = value
        End Set
    End Property


    ''' <summary>
    ''' Setting this is the only way R, G and B are derived here; assigning R, G or B directly
    ''' leaves BGColor unchanged.
    ''' </summary>
    Public Property BGColor() As String
        Get
            Return _BGColor
        End Get
        Set(value As String)
            _BGColor = value
            OnPropertyChanged(New PropertyChangedEventArgs("BGColor"))
            ' Listeners are notified before R, G and B are recomputed, and those three setters
            ' raise no event of their own, so a handler that runs during the BGColor notification
            ' still sees the old channel values.
            UpdateRGB(value)
        End Set
    End Property

    Public Property Tolerance() As Double
        Get
            Return _Tolerance
        End Get
        Set(value As Double)
            _Tolerance = value
            OnPropertyChanged(New PropertyChangedEventArgs("Tolerance"))
        End Set
    End Property

    Public Property Diameter() As Double
        Get
            Return _Diameter
        End Get
        Set(value As Double)
            _Diameter = value
            OnPropertyChanged(New PropertyChangedEventArgs("Diameter"))
        End Set
    End Property


    ''' <summary>
    ''' Unlike Diameter, Tolerance and BGColor, the channel setters raise no PropertyChanged, so a
    ''' bound view is not told when these bytes change.
    ''' </summary>
    Public Property R() As Byte
        Get
            Return _R
        End Get
        Set(value As Byte)
            _R = value
        End Set
    End Property

    Public Property G() As Byte
        Get
            Return _G
        End Get
        Set(value As Byte)
            _G = value
        End Set
    End Property

    Public Property B() As Byte
        Get
            Return _B
        End Get
        Set(value As Byte)
            _B = value
        End Set
    End Property


    ''' <summary>
    ''' Implements the interface event with an explicit delegate signature; OnPropertyChanged is the
    ''' single place that raises it, passing this object as sender.
    ''' </summary>
    Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Sub OnPropertyChanged(e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Expects an eight-hex-digit string with alpha first, with or without a leading "#"; a
    ''' six-digit RRGGBB value would shift the digits into the wrong channels.
    ''' </summary>
    Sub UpdateRGB(ByVal Color As String)
        Dim NewColor As String = Color.Replace("#", "")
        ' Mid is 1-based, so after the "#" is removed, characters 3–4, 5–6 and 7–8 are the red,
        ' green and blue pairs, and the first pair (alpha) is skipped; for "#FF102030", R = &H10 =
        ' 16, G = &H20 = 32 and B = &H30 = 48.
        R = CByte(Val("&H" + Mid(NewColor, 3, 2)))
        G = CByte(Val("&H" + Mid(NewColor, 5, 2)))
        B = CByte(Val("&H" + Mid(NewColor, 7, 2)))

    End Sub


End Class

''' <summary>
''' Item type for MaterialTypeList, identified by its Name: equality compares names, and Name raises
''' PropertyChanged when changed through its public setter.
''' </summary>
Public Class Type
    Implements INotifyPropertyChanged 'necessary for XAML combobox to update

    Private __Name As String
    ''' <summary>
    ''' _Name is public, so writing it directly changes the name without raising PropertyChanged;
    ''' Name is the route that notifies.
    ''' </summary>
    Public Property _Name As String
        Get
            Return __Name
        End Get
        Set(value As String)
            __Name = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
            OnPropertyChanged(New PropertyChangedEventArgs("Name")) 'necessary for XAML combobox to update
        End Set
    End Property


    Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Sub OnPropertyChanged(e As PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Overridden so collection lookups such as Contains and IndexOf match Type items by name
    ''' rather than by reference.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        'http://www.oreillynet.com/pub/a/dotnet/2002/05/28/override.html#addgettype
        If (obj Is Nothing) OrElse (Not TypeOf obj Is Type) Then
            Return False
        End If
        ' Visual Basic string equality, so a Nothing name and an empty name count as equal;
        ' Nothing or a non-Type argument already returned False above.
        If CType(obj, Type).Name = Name Then
            Return True
        Else
            Return False
        End If

    End Function

End Class
