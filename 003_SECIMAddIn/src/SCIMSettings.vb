' Holds a large set of configuration values in one mutable object, mostly as property and
' backing-field pairs whose initializers supply the defaults, so a freshly constructed instance is
' already a full default configuration apart from several collections left Nothing. Numeric
' setters and a few others raise PropertyChanged through OnPropertyChanged so bound views can
' refresh, while most Boolean and String setters only store the value. Two nested types describe
' list items: Symbol, which raises its own change notifications, and LayerNameAndColor, a plain
' record. PopulateDefaultLayersAndColors and PopulateDefaultSymbols rebuild LayerNamesAndColorsCol
' and SymbolCol from hard-coded tables, discarding what the passed instance held. Constructing an
' instance reads two values from the Windows registry through field initializers.
Namespace Old_CommonClasses
Public Class SCIMSettings
    Implements ComponentModel.INotifyPropertyChanged
    ''' <summary>
    ''' These two are public fields rather than properties, so they raise no change notification and
    ''' property-based data binding cannot target them. Both defaults are fixed absolute folders
    ''' ending in a backslash, so a file name can be appended directly without adding a separator.
    ''' </summary>
    Public AppFolder As String = "C:\Program Files\BraviNor.com, Inc\Solid-CIM3D\"
    Public AppSettingsFolder As String = "C:\Users\Public\Documents\BraviNor.Com\Solid-CIM3D\"
    ''' <summary>
    ''' Falls back to the machine-wide key: the field initializer first reads the per-user key, and
    ''' this getter reads HKEY_LOCAL_MACHINE only while the cached value is empty. In VB a String
    ''' compared with = Nothing is also True for "", so both a per-user result of "" (GetValue's
    ''' default when the value name is missing) and Nothing (when the key is missing) trigger the
    ''' fallback. Once a non-empty string is found it is cached and the registry is not read again.
    ''' </summary>
    Public Property Version As String
        Get
            If _Version = Nothing Then _Version = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "VERSION", "")
            Return _Version
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing or "" here makes the next Get consult the machine-wide key again;
            ' any other value is returned as is from then on.
            _Version = value
        End Set
    End Property
    ''' <summary>
    ''' Runs once per construction, before any constructor code; GetValue returns Object, which is
    ''' converted to String on assignment.
    ''' </summary>
    Private _Version As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "VERSION", "")
    ''' <summary>
    ''' Unlike SymbolCol and LayerNamesAndColorsCol, this collection and FilterCategory have no
    ''' initializer, so they are Nothing until a caller assigns one, and calling Add on them before
    ''' that throws NullReferenceException. Replacing either collection raises no PropertyChanged.
    ''' </summary>
    Public Property SCIMConnect_Categories As ObjectModel.ObservableCollection(Of Field)
        Get
            Return _SCIMConnect_Categories
        End Get
        Set(ByVal value As ObjectModel.ObservableCollection(Of Field))
            _SCIMConnect_Categories = value
        End Set
    End Property
    Private _SCIMConnect_Categories As ObjectModel.ObservableCollection(Of Field)
    Public Property FilterCategory As ObjectModel.ObservableCollection(Of Field)
        Get
            Return _FilterCategory
        End Get
        Set(ByVal value As ObjectModel.ObservableCollection(Of Field))
            _FilterCategory = value
        End Set
    End Property
    Private _FilterCategory As ObjectModel.ObservableCollection(Of Field)
    ''' <summary>
    ''' Nothing until set; this class only stores the name and performs no file access with it.
    ''' </summary>
    Public Property SettingsFileName As String
        Get
            Return _SettingsFileName
        End Get
        Set(ByVal value As String)
            _SettingsFileName = value
        End Set
    End Property
    Private _SettingsFileName As String
#Region "Dado Variables"
    ''' <summary>
    ''' Shared by every outer-class setter that notifies. The nested Symbol class declares its own
    ''' separate event, so a handler attached here does not see edits to individual symbols.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Public so callers can raise a notification for any property name, including properties whose
    ''' setters stay silent. RaiseEvent does nothing when no handler is attached, so setters can
    ''' call this before any binding exists.
    ''' </summary>
    Public Sub OnPropertyChanged(e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
    ''' <summary>
    ''' Setters in this class raise PropertyChanged unconditionally, even when the new value equals
    ''' the old one, so listeners can receive repeated notifications for an unchanged value.
    ''' </summary>
    Public Property CubeLimit As Double
        Get
            Return _CubeLimit
        End Get
        Set(ByVal value As Double)
            _CubeLimit = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(CubeLimit)))
        End Set
    End Property
    ''' <summary>
    ''' Default 6; the setter accepts any Double, including negatives and NaN.
    ''' </summary>
    Private _CubeLimit As Double = 6
    Public Property MaxThickness As Double
        Get
            Return _MaxThickness
        End Get
        Set(ByVal value As Double)
            _MaxThickness = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(MaxThickness)))
        End Set
    End Property
    ''' <summary>
    ''' The defaults give a thickness range of 0.125 to 1.625; the setters do not check that
    ''' MinThickness stays below MaxThickness.
    ''' </summary>
    Private _MaxThickness As Double = 1.625
    Public Property MinThickness As Double
        Get
            Return _MinThickness
        End Get
        Set(ByVal value As Double)
            _MinThickness = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(MinThickness)))
        End Set
    End Property
    Private _MinThickness As Double = 0.125
    ''' <summary>
    ''' Boolean flags like this one store the value without raising PropertyChanged, so a bound
    ''' control reflects a change made from code only when it re-reads the property.
    ''' </summary>
    Public Property DadoRectangle As Boolean
        Get
            Return _DadoRectangle
        End Get
        Set(ByVal value As Boolean)
            _DadoRectangle = value
        End Set
    End Property
    Private _DadoRectangle As Boolean = True
    Public Property DadoMaxWidth As Double
        Get
            Return _DadoMaxWidth
        End Get
        Set(ByVal value As Double)
            _DadoMaxWidth = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(DadoMaxWidth)))
        End Set
    End Property
    ''' <summary>
    ''' Dado, rabbet and slot each pair a maximum width with an extension: dado and rabbet share the
    ''' defaults 0.75 and 0.25, while slot uses 1 and 0.25.
    ''' </summary>
    Private _DadoMaxWidth As Double = 0.75
    Public Property DadoExtension As Double
        Get
            Return _DadoExtension
        End Get
        Set(ByVal value As Double)
            _DadoExtension = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(DadoExtension)))
        End Set
    End Property
    Private _DadoExtension As Double = 0.25
#End Region

#Region "Rabbet Variables"
    ''' <summary>
    ''' Mirrors DadoRectangle: defaults to True and its setter stays silent.
    ''' </summary>
    Public Property RabbetRectangle As Boolean
        Get
            Return _RabbetRectangle
        End Get
        Set(ByVal value As Boolean)
            _RabbetRectangle = value
        End Set
    End Property
    Private _RabbetRectangle As Boolean = True
    Public Property RabbetMaxWidth As Double
        Get
            Return _RabbetMaxWidth
        End Get
        Set(ByVal value As Double)
            _RabbetMaxWidth = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(RabbetMaxWidth)))
        End Set
    End Property
    Private _RabbetMaxWidth As Double = 0.75
    Public Property RabbetExtension As Double
        Get
            Return _RabbetExtension
        End Get
        Set(ByVal value As Double)
            _RabbetExtension = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(RabbetExtension)))
        End Set
    End Property
    Private _RabbetExtension As Double = 0.25
#End Region

#Region "General Settings"
    ''' <summary>
    ''' TrimToeKick, PartRecognition and Panelization all default to False;
    ''' CreateAdditionalPocketGeo below defaults to True.
    ''' </summary>
    Public Property TrimToeKick As Boolean
        Get
            Return _TrimToeKick
        End Get
        Set(ByVal value As Boolean)
            _TrimToeKick = value
        End Set
    End Property
    Private _TrimToeKick As Boolean = False
    Public Property PartRecognition As Boolean
        Get
            Return _PartRecognition
        End Get
        Set(ByVal value As Boolean)
            _PartRecognition = value
        End Set
    End Property
    Private _PartRecognition As Boolean = False
    Public Property Panelization As Boolean
        Get
            Return _Panelization
        End Get
        Set(ByVal value As Boolean)
            _Panelization = value
        End Set
    End Property
    Private _Panelization As Boolean = False
    Public Property CreateAdditionalPocketGeo As Boolean
        Get
            Return _CreateAdditionalPocketGeo
        End Get
        Set(ByVal value As Boolean)
            _CreateAdditionalPocketGeo = value
        End Set
    End Property
    Private _CreateAdditionalPocketGeo As Boolean = True
    Public Property DimIncrementInch As Double
        Get
            Return _DimIncrementInch
        End Get
        Set(ByVal value As Double)
            _DimIncrementInch = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(DimIncrementInch)))
        End Set
    End Property
    ''' <summary>
    ''' VB's / operator always divides as Double, so (1 / 4) / 16 = 0.25 / 16 = 0.015625, which is
    ''' 1/64; integer division would need \ and would give 0.
    ''' </summary>
    Private _DimIncrementInch As Double = (1 / 4) / 16
    Public Property DimIncrementMetric As Double
        Get
            Return _DimIncrementMetric
        End Get
        Set(ByVal value As Double)
            _DimIncrementMetric = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(DimIncrementMetric)))
        End Set
    End Property
    ''' <summary>
    ''' Metric counterpart, defaulting to 0.01; the two increments are stored separately and nothing
    ''' here chooses between them.
    ''' </summary>
    Private _DimIncrementMetric As Double = 0.01
    Public Property SlotMaxWidth As Double
        Get
            Return _SlotMaxWidth
        End Get
        Set(ByVal value As Double)
            _SlotMaxWidth = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(SlotMaxWidth)))
        End Set
    End Property
    Private _SlotMaxWidth As Double = 1
    Public Property SlotExtension As Double
        Get
            Return _SlotExtension
        End Get
        Set(ByVal value As Double)
            _SlotExtension = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(SlotExtension)))
        End Set
    End Property
    Private _SlotExtension As Double = 0.25
    Public Property HoleLayer As Integer
        Get
            Return _HoleLayer
        End Get
        Set(ByVal value As Integer)
            _HoleLayer = value
        End Set
    End Property
    ''' <summary>
    ''' HoleLayer, MaxRadius, MaxArea, MinArea, MaxWidth, MinWidth and MinRadius have no
    ''' initializer, so they start at 0, and none of their setters notify.
    ''' </summary>
    Private _HoleLayer As Integer
    ''' <summary>
    ''' One of the notifying numeric settings, defaulting to 1.375.
    ''' </summary>
    Public Property MaxHoleDiameter As Double
        Get
            Return _MaxHoleDiameter
        End Get
        Set(ByVal value As Double)
            _MaxHoleDiameter = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(MaxHoleDiameter)))
        End Set
    End Property
    Private _MaxHoleDiameter As Double = 1.375

    Public Property MaxRadius As Double
        Get
            Return _MaxRadius
        End Get
        Set(ByVal value As Double)
            _MaxRadius = value
        End Set
    End Property
    Private _MaxRadius As Double

    Public Property MaxArea As Double
        Get
            Return _MaxArea
        End Get
        Set(ByVal value As Double)
            _MaxArea = value
        End Set
    End Property
    Private _MaxArea As Double

    Public Property MinArea As Double
        Get
            Return _MinArea
        End Get
        Set(ByVal value As Double)
            _MinArea = value
        End Set
    End Property
    Private _MinArea As Double

    Public Property MaxWidth As Double
        Get
            Return _MaxWidth
        End Get
        Set(ByVal value As Double)
            _MaxWidth = value
        End Set
    End Property
    Private _MaxWidth As Double
    Public Property MinWidth As Double
        Get
            Return _MinWidth
        End Get
        Set(ByVal value As Double)
            _MinWidth = value
        End Set
    End Property
    Private _MinWidth As Double

    Public Property IncludeAreaInLayer As Boolean
        Get
            Return _IncludeAreaInLayer
        End Get
        Set(ByVal value As Boolean)
            _IncludeAreaInLayer = value
        End Set
    End Property
    Private _IncludeAreaInLayer As Boolean = False

    Public Property IncludeRadiusInLayer As Boolean
        Get
            Return _IncludeRadiusInLayer
        End Get
        Set(ByVal value As Boolean)
            _IncludeRadiusInLayer = value
        End Set
    End Property
    Private _IncludeRadiusInLayer As Boolean = False

    ''' <summary>
    ''' OutSideClosedShape defaults to True while OutSideOpenShape and OutSideSplitOpenShape default
    ''' to False; they are independent flags and nothing here keeps them mutually exclusive.
    ''' </summary>
    Public Property OutSideClosedShape As Boolean
        Get
            Return _OutSideClosedShape
        End Get
        Set(ByVal value As Boolean)
            _OutSideClosedShape = value
        End Set
    End Property
    Private _OutSideClosedShape As Boolean = True

    Public Property OutSideOpenShape As Boolean
        Get
            Return _OutSideOpenShape
        End Get
        Set(ByVal value As Boolean)
            _OutSideOpenShape = value
        End Set
    End Property
    Private _OutSideOpenShape As Boolean = False

    Public Property OutSideSplitOpenShape As Boolean
        Get
            Return _OutSideSplitOpenShape
        End Get
        Set(ByVal value As Boolean)
            _OutSideSplitOpenShape = value
        End Set
    End Property
    Private _OutSideSplitOpenShape As Boolean = False

    ''' <summary>
    ''' A Boolean, unlike the Double width settings around it; defaults to False.
    ''' </summary>
    Public Property CutoutWidth As Boolean
        Get
            Return _CutoutWidth
        End Get
        Set(ByVal value As Boolean)
            _CutoutWidth = value
        End Set
    End Property
    Private _CutoutWidth As Boolean = False
    Public Property MinRadius As Double
        Get
            Return _MinRadius
        End Get
        Set(ByVal value As Double)
            _MinRadius = value
        End Set
    End Property
    Private _MinRadius As Double

    Public Property CutOutExtension As Double
        Get
            Return _CutOutExtension
        End Get
        Set(ByVal value As Double)
            _CutOutExtension = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(CutOutExtension)))
        End Set
    End Property
    ''' <summary>
    ''' 1 / 10 evaluates to the Double 0.1.
    ''' </summary>
    Private _CutOutExtension As Double = 1 / 10
    ''' <summary>
    ''' CreateBackSideDwg, CreateBackSideCSV and the two Include...WithBackSide flags all default to
    ''' False and are stored independently of one another.
    ''' </summary>
    Public Property CreateBackSideDwg As Boolean
        Get
            Return _CreateBackSideDwg
        End Get
        Set(ByVal value As Boolean)
            _CreateBackSideDwg = value
        End Set
    End Property
    Private _CreateBackSideDwg As Boolean = False
    Public Property CreateBackSideCSV As Boolean
        Get
            Return _CreateBackSideCSV
        End Get
        Set(ByVal value As Boolean)
            _CreateBackSideCSV = value
        End Set
    End Property
    Private _CreateBackSideCSV As Boolean = False
    Public Property IncludeOutSideWithBackSide As Boolean
        Get
            Return _IncludeOutSideWithBackSide
        End Get
        Set(ByVal value As Boolean)
            _IncludeOutSideWithBackSide = value
        End Set
    End Property
    Private _IncludeOutSideWithBackSide As Boolean = False
    Public Property IncludeSideFeaturesWithBackSide As Boolean
        Get
            Return _IncludeSideFeaturesWithBackSide
        End Get
        Set(ByVal value As Boolean)
            _IncludeSideFeaturesWithBackSide = value
        End Set
    End Property
    Private _IncludeSideFeaturesWithBackSide As Boolean = False
    ''' <summary>
    ''' Defaults to "_Back"; the value is stored verbatim, so an empty string or Nothing is
    ''' accepted.
    ''' </summary>
    Public Property BackSideFileSuffix As String
        Get
            Return _BackSideFileSuffix
        End Get
        Set(ByVal value As String)
            _BackSideFileSuffix = value
        End Set
    End Property
    Private _BackSideFileSuffix As String = "_Back"
    Public Property LegacyCSV As Boolean
        Get
            Return _LegacyCSV
        End Get
        Set(ByVal value As Boolean)
            _LegacyCSV = value
        End Set
    End Property
    Private _LegacyCSV As Boolean = False
    Public Property CreateThumbNail As Boolean
        Get
            Return _CreateThumbNail
        End Get
        Set(ByVal value As Boolean)
            _CreateThumbNail = value
        End Set
    End Property
    Private _CreateThumbNail As Boolean = False
    Public Property LayOutSpacing As Double
        Get
            Return _LayOutSpacing
        End Get
        Set(ByVal value As Double)
            _LayOutSpacing = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(LayOutSpacing)))
        End Set
    End Property
    ''' <summary>
    ''' Default 2; notifies on change like the other numeric settings.
    ''' </summary>
    Private _LayOutSpacing As Double = 2
    Public Property SecondShift As String
        Get
            Return _SecondShift
        End Get
        Set(ByVal value As String)
            _SecondShift = value
        End Set
    End Property
    ''' <summary>
    ''' Read from the per-user registry key at construction, giving "" when the value name is
    ''' missing and Nothing when the key is missing. Unlike Version, this property has no
    ''' machine-wide fallback and is not re-read later.
    ''' </summary>
    Private _SecondShift As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "Second_shift", "")
#End Region

#Region "Export Settings"
    Public Property BindXREF As Boolean
        Get
            Return _BindXREF
        End Get
        Set(ByVal value As Boolean)
            _BindXREF = value
        End Set
    End Property
    Private _BindXREF As Boolean = False
    Public Property ShowResultFolder As Boolean
        Get
            Return _ShowResultFolder
        End Get
        Set(ByVal value As Boolean)
            _ShowResultFolder = value
        End Set
    End Property
    Private _ShowResultFolder As Boolean = False
    Public Property ExportAllGeos As Boolean
        Get
            Return _ExportAllGeos
        End Get
        Set(ByVal value As Boolean)
            _ExportAllGeos = value
        End Set
    End Property
    Private _ExportAllGeos As Boolean = False
    Public Property UseExportSettings As Boolean
        Get
            Return _UseExportSettings
        End Get
        Set(ByVal value As Boolean)
            _UseExportSettings = value
        End Set
    End Property
    Private _UseExportSettings As Boolean = False
    Public Property SuppressSolidOnExport As Boolean
        Get
            Return _SuppressSolidOnExport
        End Get
        Set(ByVal value As Boolean)
            _SuppressSolidOnExport = value
        End Set
    End Property
    Private _SuppressSolidOnExport As Boolean = False
    ''' <summary>
    ''' Integer default 50; zero or negative values are accepted and stored as given.
    ''' </summary>
    Public Property PDFCutlistRows As Integer
        Get
            Return _PDFCutlistRows
        End Get
        Set(ByVal value As Integer)
            _PDFCutlistRows = value
        End Set
    End Property
    Private _PDFCutlistRows As Integer = 50
    Public Property ExportType As String
        Get
            Return _ExportType
        End Get
        Set(ByVal value As String)
            _ExportType = value
        End Set
    End Property
    ''' <summary>
    ''' Plain String defaulting to "DWG"; the setter accepts any text and raises no notification.
    ''' </summary>
    Private _ExportType As String = "DWG"
    Public Property ExportFolder As String
        Get
            Return _ExportFolder
        End Get
        Set(ByVal value As String)
            _ExportFolder = value
        End Set
    End Property
    ''' <summary>
    ''' The default is a fixed absolute folder path; as a String property with a silent setter, a
    ''' changed folder is not announced to listeners.
    ''' </summary>
    Private _ExportFolder As String = "C:\zalrelio_work\SCIM"
    Public Property MultiBodyNames As Boolean
        Get
            Return _MultiBodyNames
        End Get
        Set(ByVal value As Boolean)
            _MultiBodyNames = value
        End Set
    End Property
    Private _MultiBodyNames As Boolean = False
    Public Property MultiBodyMaterials As Boolean
        Get
            Return _MultiBodyMaterials
        End Get
        Set(ByVal value As Boolean)
            _MultiBodyMaterials = value
        End Set
    End Property
    Private _MultiBodyMaterials As Boolean = False
    Public Property PersistSCIMConnect As Boolean
        Get
            Return _PersistSCIMConnect
        End Get
        Set(ByVal value As Boolean)
            _PersistSCIMConnect = value
        End Set
    End Property
    Private _PersistSCIMConnect As Boolean = False
    Public Property CreatePDFCutlist As Boolean
        Get
            Return _CreatePDFCutlist
        End Get
        Set(ByVal value As Boolean)
            _CreatePDFCutlist = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to True, one of the few export flags that start enabled.
    ''' </summary>
    Private _CreatePDFCutlist As Boolean = True
    Public Property UseSWConfigName As Boolean
        Get
            Return _UseSWConfigName
        End Get
        Set(ByVal value As Boolean)
            _UseSWConfigName = value
        End Set
    End Property
    Private _UseSWConfigName As Boolean = False
    Public Property AppearanceRec As Boolean
        Get
            Return _AppearanceRec
        End Get
        Set(ByVal value As Boolean)
            _AppearanceRec = value
        End Set
    End Property
    Private _AppearanceRec As Boolean = False
    Public Property TextureOption As Boolean
        Get
            Return _TextureOption
        End Get
        Set(ByVal value As Boolean)
            _TextureOption = value
        End Set
    End Property
    Private _TextureOption As Boolean = False

#Region "Symbol"
    ''' <summary>
    ''' Item type for SymbolCol; each of its four setters raises this class's own PropertyChanged,
    ''' so edits to an item already in the collection are observable per item, while the
    ''' ObservableCollection itself reports only additions, removals, moves and replacements.
    ''' </summary>
    Public Class Symbol : Implements ComponentModel.INotifyPropertyChanged
        Public Property Type As String
            Get
                Return _Type
            End Get
            Set(ByVal value As String)
                _Type = value
                ' NameOf(Type) yields the property name "Type", which is what listeners receive in
                ' PropertyName.
                OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(Type)))
            End Set
        End Property
        Private _Type As String
        Public Property Appearance As String
            Get
                Return _Appearance
            End Get
            Set(ByVal value As String)
                _Appearance = value
                OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(Appearance)))
            End Set
        End Property
        Private _Appearance As String
        Public Property Description As String
            Get
                Return _Description
            End Get
            Set(ByVal value As String)
                _Description = value
                OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(Description)))
            End Set
        End Property
        Private _Description As String
        Public Property Offset As Double
            Get
                Return _Offset
            End Get
            Set(ByVal value As Double)
                _Offset = value
                OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(Offset)))
            End Set
        End Property
        ''' <summary>
        ''' Defaults to 0; PopulateDefaultSymbols assigns an explicit offset to every item it
        ''' creates.
        ''' </summary>
        Private _Offset As Double

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Public Sub OnPropertyChanged(e As System.ComponentModel.PropertyChangedEventArgs)
            RaiseEvent PropertyChanged(Me, e)
        End Sub
    End Class
    ''' <summary>
    ''' An auto-implemented property with New, so the collection exists from construction and is
    ''' Nothing only if a caller assigns Nothing. PopulateDefaultSymbols clears and refills it in
    ''' place rather than replacing it, so handlers and bindings attached to this collection object
    ''' stay connected.
    ''' </summary>
    Public Property SymbolCol As New ObjectModel.ObservableCollection(Of Symbol)
    Public Property DisplayText As Boolean
        Get
            Return _DisplayText
        End Get
        Set(ByVal value As Boolean)
            _DisplayText = value
        End Set
    End Property
    ''' <summary>
    ''' No initializer, so DisplayText starts as False.
    ''' </summary>
    Private _DisplayText As Boolean
    Public Property ShiftOutSideToZero As Boolean
        Get
            Return _ShiftOutSideToZero
        End Get
        Set(ByVal value As Boolean)
            _ShiftOutSideToZero = value
        End Set
    End Property
    Private _ShiftOutSideToZero As Boolean = False
    ''' <summary>
    ''' Default 1; notifies on change, while TextStyle, TextLocation and TextAlignment below are
    ''' silent Strings.
    ''' </summary>
    Public Property TextHeight As Double
        Get
            Return _TextHeight
        End Get
        Set(ByVal value As Double)
            _TextHeight = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(TextHeight)))
        End Set
    End Property
    Private _TextHeight As Double = 1
    Public Property TextStyle As String
        Get
            Return _TextStyle
        End Get
        Set(ByVal value As String)
            _TextStyle = value
        End Set
    End Property
    ''' <summary>
    ''' TextStyle, TextLocation and TextAlignment default to "Standard", "Inside" and "Align"; their
    ''' setters accept any string without validation.
    ''' </summary>
    Private _TextStyle As String = "Standard"
    Public Property TextLocation As String
        Get
            Return _TextLocation
        End Get
        Set(ByVal value As String)
            _TextLocation = value
        End Set
    End Property
    Private _TextLocation As String = "Inside"
    Public Property TextAlignment As String
        Get
            Return _TextAlignment
        End Get
        Set(ByVal value As String)
            _TextAlignment = value
        End Set
    End Property
    Private _TextAlignment As String = "Align"
    Public Property ExtendedNestOption As Boolean
        Get
            Return _ExtendedNestOption
        End Get
        Set(ByVal value As Boolean)
            _ExtendedNestOption = value
        End Set
    End Property
    Private _ExtendedNestOption As Boolean
    Public Property ExtendedNestLayer As String
        Get
            Return _ExtendedNestLayer
        End Get
        Set(ByVal value As String)
            _ExtendedNestLayer = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to "Outside_Nest", while ExtendedNestOption has no initializer and therefore starts
    ''' as False.
    ''' </summary>
    Private _ExtendedNestLayer As String = "Outside_Nest"
    Public Property SideDetection As Boolean
        Get
            Return _SideDetection
        End Get
        Set(ByVal value As Boolean)
            _SideDetection = value
        End Set
    End Property
    Private _SideDetection As Boolean = True
    ''' <summary>
    ''' PopulateDefaultSymbols copies this value into the EXTENDEDNEST symbol when it runs; a later
    ''' change here does not update a symbol that already exists.
    ''' </summary>
    Public Property ExtendedNestOffset As Double
        Get
            Return _ExtendedNestOffset
        End Get
        Set(ByVal value As Double)
            _ExtendedNestOffset = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(ExtendedNestOffset)))
        End Set
    End Property
    Private _ExtendedNestOffset As Double = 0

#End Region

#Region "Layer Name Change"
    ''' <summary>
    ''' Plain item type for LayerNamesAndColorsCol with no change notification: Default_LayerName
    ''' holds the built-in name, Custom_LayerName its replacement, and R, G, B and Custom_ColorIndex
    ''' the colour values stored alongside it.
    ''' </summary>
    Public Class LayerNameAndColor
        Public Property Default_LayerName As String
            Get
                Return _Default_LayerName
            End Get
            Set(ByVal value As String)
                _Default_LayerName = value
            End Set
        End Property
        Private _Default_LayerName As String
        Public Property Custom_LayerName As String
            Get
                Return _Custom_LayerName
            End Get
            Set(ByVal value As String)
                _Custom_LayerName = value
            End Set
        End Property
        Private _Custom_LayerName As String
        Public Property Custom_ColorIndex As Integer
            Get
                Return _Custom_ColorIndex
            End Get
            Set(ByVal value As Integer)
                _Custom_ColorIndex = value
            End Set
        End Property
        Private _Custom_ColorIndex As Integer
        ''' <summary>
        ''' Byte properties limit each channel to 0 through 255; assigning a larger Integer throws
        ''' OverflowException under VB's default overflow checking.
        ''' </summary>
        Public Property R As Byte
            Get
                Return _R
            End Get
            Set(ByVal value As Byte)
                _R = value
            End Set
        End Property
        Private _R As Byte
        Public Property G As Byte
            Get
                Return _G
            End Get
            Set(ByVal value As Byte)
                _G = value
            End Set
        End Property
        Private _G As Byte
        Public Property B As Byte
            Get
                Return _B
            End Get
            Set(ByVal value As Byte)
                _B = value
            End Set
        End Property
        Private _B As Byte
    End Class
    ''' <summary>
    ''' Works on the instance passed in, not on Me, so calling it on one object with another as the
    ''' argument resets the other's list. ByRef on a class-typed parameter would let the method
    ''' replace the caller's reference, but this method only mutates the object it receives.
    ''' Clearing first means repeated calls still leave exactly 21 entries, one per name in
    ''' DefaultLayers.
    ''' </summary>
    Public Sub PopulateDefaultLayersAndColors(ByRef Settings As SCIMSettings)
        Dim DefaultLayers = {"Bevel", "BevelInside", "CBore", "CSink", "Cutout", "Dado", "Dovetail", "Embossed", "Hole", "Miter", "MiterInside", "Outside", "Pocket", "PBore", "PktCutOut", "Profile", "Rabbet", "Slot_Ball", "Slot_End", "ToeKick", "SideHole"}
        Dim layerNameAndColor As LayerNameAndColor
        Settings.LayerNamesAndColorsCol.Clear()
        For Each entry In DefaultLayers
            layerNameAndColor = New LayerNameAndColor
            layerNameAndColor.Default_LayerName = entry
            ' SideHole is the only entry whose custom name differs from its default name: it maps
            ' to "Hole", so after population two entries share the custom name "Hole" while their
            ' default names remain distinct.
            If entry = "SideHole" Then
                layerNameAndColor.Custom_LayerName = "Hole"
            Else
                layerNameAndColor.Custom_LayerName = entry
            End If
            ' Each default entry gets RGB 255, 255, 255 and colour index 7; the RGB channels and
            ' the index are assigned independently, and nothing here keeps them consistent with
            ' each other.
            layerNameAndColor.R = 255
            layerNameAndColor.G = 255
            layerNameAndColor.B = 255
            layerNameAndColor.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(layerNameAndColor)
        Next
    End Sub
    ''' <summary>
    ''' Created empty at construction and stays empty until PopulateDefaultLayersAndColors or a
    ''' caller fills it.
    ''' </summary>
    Public Property LayerNamesAndColorsCol As New ObjectModel.ObservableCollection(Of LayerNameAndColor)
    ''' <summary>
    ''' Produces 15 symbols in a fixed order: TOP, X-AXIS and EXTENDEDNEST first, then the 12 band
    ''' types. Like the layer method, it clears and refills the SymbolCol of the passed instance,
    ''' but the EXTENDEDNEST offset is read from Me, so when Settings is a different instance, that
    ''' instance's own ExtendedNestOffset is ignored.
    ''' </summary>
    Public Sub PopulateDefaultSymbols(ByRef Settings As SCIMSettings)
        ' DefaultSymbolTypes and DefaultAppearances are parallel arrays read with the same index i.
        ' They must keep the same length and order, or the loop below pairs the wrong appearance
        ' with a type or throws IndexOutOfRangeException.
        Dim DefaultSymbolTypes = {"EDGEBAND1", "EDGEBAND2", "EDGEBAND3", "EDGEBAND4", "EDGEBAND5", "EDGEBAND6", "EDGEBAND7", "EDGEBAND8", "ROUNDBAND1", "ROUNDBAND2", "ROUNDBAND3", "ROUNDBAND4"}
        Dim DefaultAppearances = {"Edgeband1", "Edgeband2", "Edgeband3", "Edgeband4", "Edgeband5", "Edgeband6", "Edgeband7", "Edgeband8", "Roundband1", "Roundband2", "Roundband3", "Roundband4"}
        Dim i As Integer = 0
        ' Cleared before any Add, so calling the method again yields the same 15 items instead of
        ' appending a second set.
        Settings.SymbolCol.Clear()
        Dim symbol As Symbol
        symbol = New Symbol
        symbol.Appearance = "Top"
        symbol.Description = "Top"
        symbol.Offset = 0
        symbol.Type = "TOP"
        Settings.SymbolCol.Add(symbol)


        symbol = New Symbol
        symbol.Appearance = "X-Axis"
        symbol.Description = "X-Axis"
        symbol.Offset = 0
        symbol.Type = "X-AXIS"
        Settings.SymbolCol.Add(symbol)

        symbol = New Symbol
        symbol.Appearance = "ExtendedNest"
        symbol.Description = "ExtendedNest"
        ' Copied by value at this moment; for example, if ExtendedNestOffset is 0.5 now and later
        ' set to 1, this symbol keeps 0.5 until the method runs again.
        symbol.Offset = ExtendedNestOffset
        symbol.Type = "EXTENDEDNEST"
        Settings.SymbolCol.Add(symbol)

        For Each item In DefaultSymbolTypes
            symbol = New Symbol
            symbol.Appearance = DefaultAppearances(i)
            symbol.Description = DefaultAppearances(i)
            ' All 12 band symbols share the fixed offset -0.03, independent of ExtendedNestOffset;
            ' Description is set equal to Appearance, so type "EDGEBAND3" gets "Edgeband3" for
            ' both.
            symbol.Offset = -0.03
            symbol.Type = item
            Settings.SymbolCol.Add(symbol)
            ' Advances the index into DefaultAppearances in step with the For Each over
            ' DefaultSymbolTypes.
            i += 1
        Next
    End Sub
#End Region

#End Region

#Region "New SW Properties"
    ''' <summary>
    ''' These three collections are created empty at construction, so they are never Nothing unless
    ''' a caller replaces them; replacing one raises no PropertyChanged.
    ''' </summary>
    Public Property PropertyMapping As New ObjectModel.ObservableCollection(Of PartPropertyMapping)
    Public Property PartFilters As New ObjectModel.ObservableCollection(Of PartFiltering)
    Public Property Properties As New ObjectModel.ObservableCollection(Of ComboBoxField)
#End Region

    Public Property MiterExtension As Double
        Get
            Return _MiterExtension
        End Get
        Set(ByVal value As Double)
            _MiterExtension = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(MiterExtension)))
        End Set
    End Property
    ''' <summary>
    ''' MiterExtension and BevelExtension both default to 0 and notify on change.
    ''' </summary>
    Private _MiterExtension As Double = 0

    Public Property BevelExtension As Double
        Get
            Return _BevelExtension
        End Get
        Set(ByVal value As Double)
            _BevelExtension = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(BevelExtension)))
        End Set
    End Property
    Private _BevelExtension As Double = 0

    ''' <summary>
    ''' The defaults span 10 to 80; neither setter checks that MinimumAngle stays below MaximumAngle
    ''' or limits the range.
    ''' </summary>
    Public Property MaximumAngle As Double
        Get
            Return _MaximumAngle
        End Get
        Set(ByVal value As Double)
            _MaximumAngle = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(MaximumAngle)))
        End Set
    End Property
    Private _MaximumAngle As Double = 80

    Public Property MinimumAngle As Double
        Get
            Return _MinimumAngle
        End Get
        Set(ByVal value As Double)
            _MinimumAngle = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(MinimumAngle)))
        End Set
    End Property
    Private _MinimumAngle As Double = 10
    ''' <summary>
    ''' Defaults to 0 and, unlike most Double settings here, its setter raises no PropertyChanged.
    ''' </summary>
    Public Property XSymbolDirection As Double
        Get
            Return _XSymbolDirection
        End Get
        Set(ByVal value As Double)
            _XSymbolDirection = value
        End Set
    End Property
    Private _XSymbolDirection As Double = 0
    ''' <summary>
    ''' MaterialList, MaterialTypeList, Holes and BevelAngles have no initializer, so they are
    ''' Nothing until assigned and must be set before items are added.
    ''' </summary>
    Public Property MaterialList As ObjectModel.ObservableCollection(Of Materials)
        Get
            Return _MaterialList
        End Get
        Set(ByVal value As ObjectModel.ObservableCollection(Of Materials))
            _MaterialList = value
        End Set
    End Property
    Private _MaterialList As ObjectModel.ObservableCollection(Of Materials)

    Public Property MaterialTypeList As ObjectModel.ObservableCollection(Of Type)
        Get
            Return _MaterialTypeList
        End Get
        Set(ByVal value As ObjectModel.ObservableCollection(Of Type))
            _MaterialTypeList = value
        End Set
    End Property
    Private _MaterialTypeList As ObjectModel.ObservableCollection(Of Type)

    Public Property Holes As ObjectModel.ObservableCollection(Of HoleColors)
        Get
            Return _Holes
        End Get
        Set(ByVal value As ObjectModel.ObservableCollection(Of HoleColors))
            _Holes = value
        End Set
    End Property
    Private _Holes As ObjectModel.ObservableCollection(Of HoleColors)

    Public Property BevelAngles As ObjectModel.ObservableCollection(Of BevelColors)
        Get
            Return _BevelAngles
        End Get
        Set(ByVal value As ObjectModel.ObservableCollection(Of BevelColors))
            _BevelAngles = value
        End Set
    End Property
    Private _BevelAngles As ObjectModel.ObservableCollection(Of BevelColors)

    ''' <summary>
    ''' Defaults to False; the setter is silent.
    ''' </summary>
    Public Property ForceBacksideToBottom As Boolean
        Get
            Return _ForceBacksideToBottom
        End Get
        Set(ByVal value As Boolean)
            _ForceBacksideToBottom = value
        End Set
    End Property
    Private _ForceBacksideToBottom As Boolean = False

    ''' <summary>
    ''' The only Boolean settings of this class whose setters notify are this one,
    ''' CreateEdgebandRanges and CreateSimplifiedDrawing.
    ''' </summary>
    Public Property RoundFeatureCorners As Boolean
        Get
            Return _RoundFeatureCorners
        End Get
        Set(ByVal value As Boolean)
            _RoundFeatureCorners = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(RoundFeatureCorners)))
        End Set
    End Property
    Private _RoundFeatureCorners As Boolean = False
    Public Property SingleSideExtension As Double
        Get
            Return _SingleSideExtension
        End Get
        Set(ByVal value As Double)
            _SingleSideExtension = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(SingleSideExtension)))
        End Set
    End Property
    Private _SingleSideExtension As Double = 0
    Public Property MultiSideExtension As Double
        Get
            Return _MultiSideExtension
        End Get
        Set(ByVal value As Double)
            _MultiSideExtension = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(MultiSideExtension)))
        End Set
    End Property
    Private _MultiSideExtension As Double = 0
    Public Property MaxLengthForArcOnly As Double
        Get
            Return _MaxLengthForArcOnly
        End Get
        Set(ByVal value As Double)
            _MaxLengthForArcOnly = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(MaxLengthForArcOnly)))
        End Set
    End Property
    Private _MaxLengthForArcOnly As Double = 0
    Public Property CornerNotchMaxArea As Double
        Get
            Return _CornerNotchMaxArea
        End Get
        Set(ByVal value As Double)
            _CornerNotchMaxArea = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(CornerNotchMaxArea)))
        End Set
    End Property
    ''' <summary>
    ''' Default 300, much larger than the other area and width defaults, which start at 0.
    ''' </summary>
    Private _CornerNotchMaxArea As Double = 300
    Public Property MinimumWidthToIncludeInOutsideShape As Double
        Get
            Return _MinimumWidthToIncludeInOutsideShape
        End Get
        Set(ByVal value As Double)
            _MinimumWidthToIncludeInOutsideShape = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(MinimumWidthToIncludeInOutsideShape)))
        End Set
    End Property
    Private _MinimumWidthToIncludeInOutsideShape As Double = 0
    Public Property TextBlockTextHeight As Double
        Get
            Return _TextBlockTextHeight
        End Get
        Set(ByVal value As Double)
            _TextBlockTextHeight = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(TextBlockTextHeight)))
        End Set
    End Property
    Private _TextBlockTextHeight As Double = 1
    ''' <summary>
    ''' TextBlockField1 through TextBlockField5 default to "" rather than Nothing, so string methods
    ''' can be called on them without a null check until a caller assigns Nothing.
    ''' </summary>
    Public Property TextBlockField1 As String
        Get
            Return _TextBlockField1
        End Get
        Set(ByVal value As String)
            _TextBlockField1 = value
        End Set
    End Property
    Private _TextBlockField1 As String = ""
    Public Property TextBlockField2 As String
        Get
            Return _TextBlockField2
        End Get
        Set(ByVal value As String)
            _TextBlockField2 = value
        End Set
    End Property
    Private _TextBlockField2 As String = ""
    Public Property TextBlockField3 As String
        Get
            Return _TextBlockField3
        End Get
        Set(ByVal value As String)
            _TextBlockField3 = value
        End Set
    End Property
    Private _TextBlockField3 As String = ""
    Public Property TextBlockField4 As String
        Get
            Return _TextBlockField4
        End Get
        Set(ByVal value As String)
            _TextBlockField4 = value
        End Set
    End Property
    Private _TextBlockField4 As String = ""
    Public Property TextBlockField5 As String
        Get
            Return _TextBlockField5
        End Get
        Set(ByVal value As String)
            _TextBlockField5 = value
        End Set
    End Property
    Private _TextBlockField5 As String = ""
    Public Property CreateEdgebandRanges As Boolean
        Get
            Return _CreateEdgebandRanges
        End Get
        Set(ByVal value As Boolean)
            _CreateEdgebandRanges = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(CreateEdgebandRanges)))
        End Set
    End Property
    Private _CreateEdgebandRanges As Boolean = False
    Public Property CreateSimplifiedDrawing As Boolean
        Get
            Return _CreateSimplifiedDrawing
        End Get
        Set(ByVal value As Boolean)
            _CreateSimplifiedDrawing = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(CreateSimplifiedDrawing)))
        End Set
    End Property
    Private _CreateSimplifiedDrawing As Boolean = False
    ''' <summary>
    ''' The only String property of the outer class whose setter notifies; defaults to "".
    ''' </summary>
    Public Property SimplifiedDrawingLocation As String
        Get
            Return _SimplifiedDrawingLocation
        End Get
        Set(ByVal value As String)
            _SimplifiedDrawingLocation = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(SimplifiedDrawingLocation)))
        End Set
    End Property
    Private _SimplifiedDrawingLocation As String = ""

    ''' <summary>
    ''' UsePartNumbers defaults to True and PartNumberOnTopOnly to False; the two flags are stored
    ''' independently.
    ''' </summary>
    Public Property UsePartNumbers As Boolean
        Get
            Return _UsePartNumbers
        End Get
        Set(ByVal value As Boolean)
            _UsePartNumbers = value
        End Set
    End Property
    Private _UsePartNumbers As Boolean = True
    Public Property PartNumberOnTopOnly As Boolean
        Get
            Return _PartNumberOnTopOnly
        End Get
        Set(ByVal value As Boolean)
            _PartNumberOnTopOnly = value
        End Set
    End Property
    Private _PartNumberOnTopOnly As Boolean = False
    Public Property PartNumberPrefix As String
        Get
            Return _PartNumberPrefix
        End Get
        Set(ByVal value As String)
            _PartNumberPrefix = value
        End Set
    End Property
    Private _PartNumberPrefix As String = ""
    Public Property PartNumberTextHeight As Double
        Get
            Return _PartNumberTextHeight
        End Get
        Set(ByVal value As Double)
            _PartNumberTextHeight = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs(NameOf(PartNumberTextHeight)))
        End Set
    End Property
    Private _PartNumberTextHeight As Double = 1
    ''' <summary>
    ''' Both Byte arrays start as Nothing, and the setter keeps the caller's array reference, so
    ''' later edits to that array show through this property; no particular length is enforced.
    ''' </summary>
    Public Property HatchColorRGB As Byte()
        Get
            Return _HatchColorRGB
        End Get
        Set(ByVal value As Byte())
            _HatchColorRGB = value
        End Set
    End Property
    Private _HatchColorRGB As Byte()
    Public Property IgnoreColorRGB As Byte()
        Get
            Return _IgnoreColorRGB
        End Get
        Set(ByVal value As Byte())
            _IgnoreColorRGB = value
        End Set
    End Property
    Private _IgnoreColorRGB As Byte()
    Public Property HatchColorIndex As Integer
        Get
            Return _HatchColorIndex
        End Get
        Set(ByVal value As Integer)
            _HatchColorIndex = value
        End Set
    End Property
    ''' <summary>
    ''' HatchColorIndex defaults to 3 and IgnoreColorIndex to 1; they are held separately from the
    ''' RGB arrays, and nothing here derives one from the other.
    ''' </summary>
    Private _HatchColorIndex As Integer = 3
    Public Property IgnoreColorIndex As Integer
        Get
            Return _IgnoreColorIndex
        End Get
        Set(ByVal value As Integer)
            _IgnoreColorIndex = value
        End Set
    End Property
    Private _IgnoreColorIndex As Integer = 1
    ''' <summary>
    ''' A Byte, so it ranges from 0 to 255; the default is 64.
    ''' </summary>
    Public Property Transparency As Byte
        Get
            Return _Transparency
        End Get
        Set(ByVal value As Byte)
            _Transparency = value
        End Set
    End Property
    Private _Transparency As Byte = 64
End Class
End Namespace
