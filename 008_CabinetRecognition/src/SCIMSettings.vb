''' <summary>
''' Holds every add-in setting in one mutable object. Setters store values as given, with no range
''' check and no Min-at-or-below-Max ordering. Unlike HoleColors, Field or BevelColors, no setter
''' here raises PropertyChanged, so bound views see a change only if the caller invokes
''' OnPropertyChanged.
''' </summary>
Public Class SCIMSettings
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' These are public fields rather than properties, so they raise no change notification.
    ''' WRITESCIMSETTINGS does not save them.
    ''' </summary>
    Public AppFolder As String
    ''' <summary>
    ''' The writer joins this with SettingsFileName to build the file path. READSCIMSETTINGS loads
    ''' nothing unless this folder exists.
    ''' </summary>
    Public AppSettingsFolder As String

    ''' <summary>
    ''' Every property in SCIMSettings follows one shape: a private underscore field and a property
    ''' whose setter stores the value unchanged. The stored value is always exactly what was last
    ''' assigned, so any range checking or cross-field checking has to happen in the caller before
    ''' assigning.
    ''' </summary>
    Private _Version As String
    ''' <summary>
    ''' The settings file stores Settings_Version without a value, and the reader skips that key, so
    ''' this is not restored from the file.
    ''' </summary>
    Property Version() As String
        Get
            ' Returns Nothing until something assigns a version string, because the backing field
            ' has no initializer in this declaration.
            Return _Version
        End Get
        Set(ByVal Version As String)
            _Version = Version
        End Set
    End Property

    Private _SCIMConnect_Categories As Collections.ObjectModel.ObservableCollection(Of Field)
    ''' <summary>
    ''' Declared without an access modifier, which VB treats as Public for a property, so it is as
    ''' reachable as the members marked Public. The backing field has no initializer here, so adding
    ''' items before a collection has been assigned throws NullReferenceException.
    ''' </summary>
    Property SCIMConnect_Categories() As Collections.ObjectModel.ObservableCollection(Of Field)
        Get
            Return _SCIMConnect_Categories
        End Get
        Set(ByVal SCIMConnect_Categories As Collections.ObjectModel.ObservableCollection(Of Field))
            ' Replacing the collection through this setter raises no event. Edits to a Field
            ' inside it do notify, because Field's own setters raise PropertyChanged, so bindings
            ' see renames of items but not the swap of the whole list.
            _SCIMConnect_Categories = SCIMConnect_Categories
        End Set
    End Property


    Private _FilterCategory As Collections.ObjectModel.ObservableCollection(Of Field)
    ''' <summary>
    ''' Holds Field items, so Field.CompareTo can order them by Name. ObservableCollection has no
    ''' Sort method of its own, so a caller that wants the items in order must copy them to a list,
    ''' sort that list, and rebuild or reassign the collection.
    ''' </summary>
    Property FilterCategory() As Collections.ObjectModel.ObservableCollection(Of Field)
        Get
            Return _FilterCategory
        End Get
        Set(ByVal FilterCategory As Collections.ObjectModel.ObservableCollection(Of Field))
            _FilterCategory = FilterCategory
        End Set
    End Property


    Private _SettingsFileName As String
    ''' <summary>
    ''' Holds a file name only; it is joined to AppSettingsFolder with a backslash when saving.
    ''' </summary>
    Property SettingsFileName() As String
        Get
            Return _SettingsFileName
        End Get
        Set(ByVal SettingsFileName As String)
            ' The name is stored as given. Nothing here strips folder parts, separators or spaces,
            ' so whatever text is assigned is exactly what later code reads back.
            _SettingsFileName = SettingsFileName
        End Set
    End Property


    ''' <summary>
    ''' One event serves every property of the object, and a listener learns which one changed only
    ''' from PropertyName in the arguments. A caller of OnPropertyChanged must therefore pass the
    ''' exact property name, for example "MaxThickness". By the usual INotifyPropertyChanged
    ''' convention, an empty name signals that all properties may have changed.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Public so that owners can raise notifications for this object, since no setter here does.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' RaiseEvent does nothing when no handler is attached, so calling this before any view
        ' subscribes has no effect and raises no error. When handlers are attached, they run
        ' synchronously on the calling thread before this method returns.
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    Private _CubeLimit As Double
    ''' <summary>
    ''' Saved under the key HalfThick_Cube.
    ''' </summary>
    Public Property CubeLimit As Double
        Get
            Return _CubeLimit
        End Get
        Set(ByVal value As Double)
            ' Any Double is accepted, including 0, negative values, NaN and infinities. No default
            ' is applied here beyond the language's 0 for an unassigned Double.
            _CubeLimit = value
        End Set
    End Property

    Private _MaxThickness As Double
    ''' <summary>
    ''' Accepts NaN as well as ordinary numbers. Every comparison against NaN is False, so with
    ''' MaxThickness set to NaN a test such as thickness &lt;= MaxThickness fails for every
    ''' thickness, and no part would pass that check.
    ''' </summary>
    Public Property MaxThickness As Double
        Get
            Return _MaxThickness
        End Get
        Set(ByVal value As Double)
            _MaxThickness = value
        End Set
    End Property

    Private _MinThickness As Double
    ''' <summary>
    ''' Saved as MinThick. Nothing keeps it at or below MaxThickness.
    ''' </summary>
    Public Property MinThickness As Double
        Get
            Return _MinThickness
        End Get
        Set(ByVal value As Double)
            _MinThickness = value
        End Set
    End Property

    Private _DadoRectangle As Boolean
    ''' <summary>
    ''' Saved as DadoRect, written as Yes or No.
    ''' </summary>
    Public Property DadoRectangle As Boolean
        Get
            Return _DadoRectangle
        End Get
        Set(ByVal value As Boolean)
            ' Stored as a plain Boolean, and an unassigned Boolean field starts False, so this
            ' option is off until a value is assigned.
            _DadoRectangle = value
        End Set
    End Property

    Private _DadoMaxWidth As Double
    ''' <summary>
    ''' Saved as DadoMaxW.
    ''' </summary>
    Public Property DadoMaxWidth As Double
        Get
            Return _DadoMaxWidth
        End Get
        Set(ByVal value As Double)
            _DadoMaxWidth = value
        End Set
    End Property

    Private _DadoExtension As Double
    ''' <summary>
    ''' A plain Double with no unit attached. The class keeps both DimIncrementInch and
    ''' DimIncrementMetric, but this setter performs no conversion between them, so the caller must
    ''' assign the value already in the unit the consuming code expects.
    ''' </summary>
    Public Property DadoExtension As Double
        Get
            Return _DadoExtension
        End Get
        Set(ByVal value As Double)
            _DadoExtension = value
        End Set
    End Property

    Private _RabbetRectangle As Boolean
    ''' <summary>
    ''' Saved as RabetRect with a single b; RabbetMaxWidth and RabbetExtension likewise use
    ''' RabetMaxW and RabetExt.
    ''' </summary>
    Public Property RabbetRectangle As Boolean
        Get
            Return _RabbetRectangle
        End Get
        Set(ByVal value As Boolean)
            _RabbetRectangle = value
        End Set
    End Property

    Private _RabbetMaxWidth As Double
    ''' <summary>
    ''' Like every Double field here, this starts at 0 until assigned. A test such as width &lt;=
    ''' RabbetMaxWidth therefore accepts only zero-width features while nothing has been loaded.
    ''' </summary>
    Public Property RabbetMaxWidth As Double
        Get
            Return _RabbetMaxWidth
        End Get
        Set(ByVal value As Double)
            _RabbetMaxWidth = value
        End Set
    End Property

    Private _RabbetExtension As Double
    Public Property RabbetExtension As Double
        Get
            Return _RabbetExtension
        End Get
        Set(ByVal value As Double)
            _RabbetExtension = value
        End Set
    End Property

    ''' <summary>
    ''' The Boolean options from here through Panelization start False when unassigned. A freshly
    ''' created SCIMSettings therefore has each of them switched off until a value is assigned.
    ''' </summary>
    Private _TrimToeKick As Boolean
    ''' <summary>
    ''' Saved as ToeKick.
    ''' </summary>
    Public Property TrimToeKick As Boolean
        Get
            Return _TrimToeKick
        End Get
        Set(ByVal value As Boolean)
            _TrimToeKick = value
        End Set
    End Property


    Private _PartRecognition As Boolean
    ''' <summary>
    ''' Saved as Recognition.
    ''' </summary>
    Public Property PartRecognition As Boolean
        Get
            Return _PartRecognition
        End Get
        Set(ByVal value As Boolean)
            _PartRecognition = value
        End Set
    End Property


    Private _Panelization As Boolean
    ''' <summary>
    ''' Saved as Panel.
    ''' </summary>
    Public Property Panelization As Boolean
        Get
            Return _Panelization
        End Get
        Set(ByVal value As Boolean)
            _Panelization = value
        End Set
    End Property

    Private _CreateAdditionalPocketGeo As Boolean
    ''' <summary>
    ''' Stored as given, with no link to any other option. Turning this on does not switch on
    ''' PartRecognition or any other setting.
    ''' </summary>
    Public Property CreateAdditionalPocketGeo As Boolean
        Get
            Return _CreateAdditionalPocketGeo
        End Get
        Set(ByVal value As Boolean)
            _CreateAdditionalPocketGeo = value
        End Set
    End Property

    Private _DimIncrementInch As Double
    ''' <summary>
    ''' Held separately from DimIncrementMetric, and assigning one never changes the other. For
    ''' example, setting this to 0.0625 leaves DimIncrementMetric at whatever it held before, so
    ''' code that picks an increment must choose the right property for the active unit itself.
    ''' </summary>
    Public Property DimIncrementInch As Double
        Get
            Return _DimIncrementInch
        End Get
        Set(ByVal value As Double)
            _DimIncrementInch = value
        End Set
    End Property

    Private _DimIncrementMetric As Double
    ''' <summary>
    ''' Saved as Increment_Metric; the inch value uses Increment_Inch.
    ''' </summary>
    Public Property DimIncrementMetric As Double
        Get
            Return _DimIncrementMetric
        End Get
        Set(ByVal value As Double)
            _DimIncrementMetric = value
        End Set
    End Property


    Private _SlotMaxWidth As Double
    ''' <summary>
    ''' SlotMaxWidth and SlotExtension are independent Doubles. The setter does not reject a
    ''' negative width or an extension larger than the width.
    ''' </summary>
    Public Property SlotMaxWidth As Double
        Get
            Return _SlotMaxWidth
        End Get
        Set(ByVal value As Double)
            _SlotMaxWidth = value
        End Set
    End Property

    Private _SlotExtension As Double
    Public Property SlotExtension As Double
        Get
            Return _SlotExtension
        End Get
        Set(ByVal value As Double)
            _SlotExtension = value
        End Set
    End Property

    Private _HoleLayer As Integer
    ''' <summary>
    ''' An Integer. The file text is converted on assignment, so an entry of "2.5" becomes 2 under
    ''' VB's round-half-to-even rule.
    ''' </summary>
    Public Property HoleLayer As Integer
        Get
            Return _HoleLayer
        End Get
        Set(ByVal value As Integer)
            ' The value arrives already converted to Integer. Any rounding or overflow of a wider
            ' number happens at the assignment site, before this setter runs.
            _HoleLayer = value
        End Set
    End Property

    Private _MaxHoleDiameter As Double
    ''' <summary>
    ''' Saved as MaxHoleDia.
    ''' </summary>
    Public Property MaxHoleDiameter As Double
        Get
            Return _MaxHoleDiameter
        End Get
        Set(ByVal value As Double)
            ' A Double, so fractional diameters such as 5.5 are kept exactly as assigned. Nothing
            ' relates this limit to the Diameter values held by the HoleColors entries in Holes.
            _MaxHoleDiameter = value
        End Set
    End Property

    Private _ConvertRafixToHole As Boolean
    ''' <summary>
    ''' Not saved by WRITESCIMSETTINGS.
    ''' </summary>
    Public Property ConvertRafixToHole As Boolean
        Get
            Return _ConvertRafixToHole
        End Get
        Set(ByVal value As Boolean)
            _ConvertRafixToHole = value
        End Set
    End Property

    Private _MaxRadius As Double
    ''' <summary>
    ''' Paired with MinRadius further down. As with the area and width pairs, neither setter looks
    ''' at its partner, so the minimum can be set larger than the maximum.
    ''' </summary>
    Public Property MaxRadius As Double
        Get
            Return _MaxRadius
        End Get
        Set(ByVal value As Double)
            _MaxRadius = value
        End Set
    End Property

    Private _MaxArea As Double
    ''' <summary>
    ''' MinArea and MaxArea are independent. With MinArea 10 and MaxArea 5, a test of the form
    ''' MinArea &lt;= area &lt;= MaxArea accepts no area at all, and nothing here warns about it.
    ''' </summary>
    Public Property MaxArea As Double
        Get
            Return _MaxArea
        End Get
        Set(ByVal value As Double)
            _MaxArea = value
        End Set
    End Property

    Private _MinArea As Double
    Public Property MinArea As Double
        Get
            Return _MinArea
        End Get
        Set(ByVal value As Double)
            _MinArea = value
        End Set
    End Property

    Private _MaxWidth As Double
    ''' <summary>
    ''' Paired with MinWidth. Both start at 0 when unassigned, so a width range of 0 to 0 is in
    ''' force until values are assigned.
    ''' </summary>
    Public Property MaxWidth As Double
        Get
            Return _MaxWidth
        End Get
        Set(ByVal value As Double)
            _MaxWidth = value
        End Set
    End Property

    Private _MinWidth As Double
    ''' <summary>
    ''' Saved as Minimum_Width; MaxWidth uses Maximum_Width.
    ''' </summary>
    Public Property MinWidth As Double
        Get
            Return _MinWidth
        End Get
        Set(ByVal value As Double)
            _MinWidth = value
        End Set
    End Property

    Private _IncludeAreaInLayer As Boolean
    ''' <summary>
    ''' Saved as AreaLayer.
    ''' </summary>
    Public Property IncludeAreaInLayer As Boolean
        Get
            Return _IncludeAreaInLayer
        End Get
        Set(ByVal value As Boolean)
            _IncludeAreaInLayer = value
        End Set
    End Property

    Private _IncludeRadiusInLayer As Boolean
    ''' <summary>
    ''' Independent of IncludeAreaInLayer. Both flags may be True at once, and no setter here clears
    ''' one when the other is set.
    ''' </summary>
    Public Property IncludeRadiusInLayer As Boolean
        Get
            Return _IncludeRadiusInLayer
        End Get
        Set(ByVal value As Boolean)
            _IncludeRadiusInLayer = value
        End Set
    End Property

    Private _OutSideClosedShape As Boolean
    ''' <summary>
    ''' Saved as OutSideClosed; the open and split-open options use OutSideOpen and
    ''' OutSideSplitOpen.
    ''' </summary>
    Public Property OutSideClosedShape As Boolean
        Get
            Return _OutSideClosedShape
        End Get
        Set(ByVal value As Boolean)
            _OutSideClosedShape = value
        End Set
    End Property


    Private _OutSideOpenShape As Boolean
    ''' <summary>
    ''' The three OutSide shape flags are separate Booleans, not a choice of one. Any combination
    ''' can be True at the same time, including all three or none.
    ''' </summary>
    Public Property OutSideOpenShape As Boolean
        Get
            Return _OutSideOpenShape
        End Get
        Set(ByVal value As Boolean)
            _OutSideOpenShape = value
        End Set
    End Property


    Private _OutSideSplitOpenShape As Boolean
    Public Property OutSideSplitOpenShape As Boolean
        Get
            Return _OutSideSplitOpenShape
        End Get
        Set(ByVal value As Boolean)
            _OutSideSplitOpenShape = value
        End Set
    End Property


    Private _CutoutWidth As Boolean
    ''' <summary>
    ''' A Boolean, not a measurement. The numeric cutout value in this class is CutOutExtension,
    ''' declared below.
    ''' </summary>
    Public Property CutoutWidth As Boolean
        Get
            Return _CutoutWidth
        End Get
        Set(ByVal value As Boolean)
            _CutoutWidth = value
        End Set
    End Property

    Private _MinRadius As Double
    Public Property MinRadius As Double
        Get
            Return _MinRadius
        End Get
        Set(ByVal value As Double)
            _MinRadius = value
        End Set
    End Property

    Private _CutOutExtension As Double
    ''' <summary>
    ''' A plain Double with no range check. A negative extension is stored just as readily as a
    ''' positive one.
    ''' </summary>
    Public Property CutOutExtension As Double
        Get
            Return _CutOutExtension
        End Get
        Set(ByVal value As Double)
            _CutOutExtension = value
        End Set
    End Property

    Private _CreateBackSideDwg As Boolean
    ''' <summary>
    ''' Saved as BackSideDwg; the CSV option uses BackSideCSV.
    ''' </summary>
    Public Property CreateBackSideDwg As Boolean
        Get
            Return _CreateBackSideDwg
        End Get
        Set(ByVal value As Boolean)
            _CreateBackSideDwg = value
        End Set
    End Property

    Private _CreateBackSideCSV As Boolean
    ''' <summary>
    ''' Separate from CreateBackSideDwg. Both can be on, off, or one of each, because neither setter
    ''' touches the other.
    ''' </summary>
    Public Property CreateBackSideCSV As Boolean
        Get
            Return _CreateBackSideCSV
        End Get
        Set(ByVal value As Boolean)
            _CreateBackSideCSV = value
        End Set
    End Property

    Private _IncludeOutSideWithBackSide As Boolean
    Public Property IncludeOutSideWithBackSide As Boolean
        Get
            Return _IncludeOutSideWithBackSide
        End Get
        Set(ByVal value As Boolean)
            _IncludeOutSideWithBackSide = value
        End Set
    End Property

    Private _IncludeSideFeaturesWithBackSide As Boolean
    Public Property IncludeSideFeaturesWithBackSide As Boolean
        Get
            Return _IncludeSideFeaturesWithBackSide
        End Get
        Set(ByVal value As Boolean)
            _IncludeSideFeaturesWithBackSide = value
        End Set
    End Property

    Private _BackSideFileSuffix As String
    ''' <summary>
    ''' Stored exactly as given and Nothing until assigned. VB's &amp; operator treats Nothing as an
    ''' empty string, so appending an unset suffix to a file name adds nothing instead of failing.
    ''' </summary>
    Public Property BackSideFileSuffix As String
        Get
            Return _BackSideFileSuffix
        End Get
        Set(ByVal value As String)
            _BackSideFileSuffix = value
        End Set
    End Property

    Private _LegacyCSV As Boolean
    Public Property LegacyCSV As Boolean
        Get
            Return _LegacyCSV
        End Get
        Set(ByVal value As Boolean)
            _LegacyCSV = value
        End Set
    End Property

    Private _CreateThumbNail As Boolean
    Public Property CreateThumbNail As Boolean
        Get
            Return _CreateThumbNail
        End Get
        Set(ByVal value As Boolean)
            _CreateThumbNail = value
        End Set
    End Property


    Private _LayOutSpacing As Double
    ''' <summary>
    ''' Saved as Layout_Spacing.
    ''' </summary>
    Public Property LayOutSpacing As Double
        Get
            Return _LayOutSpacing
        End Get
        Set(ByVal value As Double)
            _LayOutSpacing = value
        End Set
    End Property

    Private _SecondShift As String
    ''' <summary>
    ''' Held as text, not as numbers. The three comma-separated parts in the sample are not parsed
    ''' or checked here, so a value with two parts or with non-numeric parts is stored just the
    ''' same.
    ''' </summary>
    Public Property SecondShift As String    '"100,0,0"
        Get
            Return _SecondShift
        End Get
        Set(ByVal value As String)
            _SecondShift = value
        End Set
    End Property

    Private _BindXREF As Boolean
    Public Property BindXREF As Boolean
        Get
            Return _BindXREF
        End Get
        Set(ByVal value As Boolean)
            _BindXREF = value
        End Set
    End Property

    Private _ShowResultFolder As Boolean
    ''' <summary>
    ''' Stored as given, with no link to ExportFolder or any other path setting.
    ''' </summary>
    Public Property ShowResultFolder As Boolean
        Get
            Return _ShowResultFolder
        End Get
        Set(ByVal value As Boolean)
            _ShowResultFolder = value
        End Set
    End Property


    Private _ExportAllGeos As Boolean
    ''' <summary>
    ''' Saved as Export_All; SuppressSolidOnExport uses Suppress_Solid.
    ''' </summary>
    Public Property ExportAllGeos As Boolean
        Get
            Return _ExportAllGeos
        End Get
        Set(ByVal value As Boolean)
            _ExportAllGeos = value
        End Set
    End Property

    Private _UseExportSettings As Boolean
    Public Property UseExportSettings As Boolean
        Get
            Return _UseExportSettings
        End Get
        Set(ByVal value As Boolean)
            _UseExportSettings = value
        End Set
    End Property


    Private _SuppressSolidOnExport As Boolean
    Public Property SuppressSolidOnExport As Boolean
        Get
            Return _SuppressSolidOnExport
        End Get
        Set(ByVal value As Boolean)
            _SuppressSolidOnExport = value
        End Set
    End Property

    Private _PDFCutlistRows As Integer
    ''' <summary>
    ''' An Integer with no lower bound. A count of 0 or a negative count is stored as given.
    ''' </summary>
    Public Property PDFCutlistRows As Integer
        Get
            Return _PDFCutlistRows
        End Get
        Set(ByVal value As Integer)
            _PDFCutlistRows = value
        End Set
    End Property

    Private _ExportType As String
    ''' <summary>
    ''' Saved as Export_Type.
    ''' </summary>
    Public Property ExportType As String
        Get
            Return _ExportType
        End Get
        Set(ByVal value As String)
            _ExportType = value
        End Set
    End Property

    Private _ExportFolder As String
    ''' <summary>
    ''' Stored without checking that the folder exists, that the text is a valid path, or that it
    ''' ends with a separator.
    ''' </summary>
    Public Property ExportFolder As String
        Get
            Return _ExportFolder
        End Get
        Set(ByVal value As String)
            _ExportFolder = value
        End Set
    End Property
    Private _MultiBodyNames As Boolean
    Public Property MultiBodyNames As Boolean
        Get
            Return _MultiBodyNames
        End Get
        Set(ByVal value As Boolean)
            _MultiBodyNames = value
        End Set
    End Property

    Private _MultiBodyMaterials As Boolean
    Public Property MultiBodyMaterials As Boolean
        Get
            Return _MultiBodyMaterials
        End Get
        Set(ByVal value As Boolean)
            _MultiBodyMaterials = value
        End Set
    End Property

    Private _PersistSCIMConnect As Boolean
    Public Property PersistSCIMConnect As Boolean
        Get
            Return _PersistSCIMConnect
        End Get
        Set(ByVal value As Boolean)
            _PersistSCIMConnect = value
        End Set
    End Property

    Private _CreatePDFCutlist As Boolean
    Public Property CreatePDFCutlist As Boolean
        Get
            Return _CreatePDFCutlist
        End Get
        Set(ByVal value As Boolean)
            _CreatePDFCutlist = value
        End Set
    End Property

    Private _UseSWConfigName As Boolean
    ''' <summary>
    ''' Like Version, the category lists, MiterExtension and BevelExtension, this property has no
    ''' access modifier, which VB treats as Public.
    ''' </summary>
    Property UseSWConfigName As Boolean
        Get
            Return _UseSWConfigName
        End Get
        Set(ByVal value As Boolean)
            _UseSWConfigName = value
        End Set
    End Property


    Private _AppearanceRec As Boolean
    Public Property AppearanceRec As Boolean
        Get
            Return _AppearanceRec
        End Get
        Set(ByVal value As Boolean)
            _AppearanceRec = value
        End Set
    End Property

    Private _TextureOption As Boolean
    Public Property TextureOption As Boolean
        Get
            Return _TextureOption
        End Get
        Set(ByVal value As Boolean)
            _TextureOption = value
        End Set
    End Property

    Private _XSymbolDirection As Double
    ''' <summary>
    ''' A Double stored as assigned, with no wrapping into a range. For example, 450 stays 450 and
    ''' is not reduced to 90.
    ''' </summary>
    Public Property XSymbolDirection As Double
        Get
            Return _XSymbolDirection
        End Get
        Set(ByVal value As Double)
            _XSymbolDirection = value
        End Set
    End Property

    Private _SymbolCol As Collections.ObjectModel.ObservableCollection(Of Symbol)
    ''' <summary>
    ''' PopulateDefaultSymbols replaces this whole collection. A binding that still holds the old
    ''' collection keeps showing it.
    ''' </summary>
    Public Property SymbolCol As Collections.ObjectModel.ObservableCollection(Of Symbol)
        Get
            Return _SymbolCol
        End Get
        Set(ByVal value As Collections.ObjectModel.ObservableCollection(Of Symbol))
            _SymbolCol = value
        End Set
    End Property

    Private _DisplayText As Boolean
    ''' <summary>
    ''' Independent of TextHeight, TextStyle and the other text settings below. Switching this off
    ''' does not clear them.
    ''' </summary>
    Public Property DisplayText As Boolean
        Get
            Return _DisplayText
        End Get
        Set(ByVal value As Boolean)
            _DisplayText = value
        End Set
    End Property

    Private _ShiftOutSideToZero As Boolean
    Public Property ShiftOutSideToZero As Boolean
        Get
            Return _ShiftOutSideToZero
        End Get
        Set(ByVal value As Boolean)
            _ShiftOutSideToZero = value
        End Set
    End Property


    ''' <summary>
    ''' Not saved by WRITESCIMSETTINGS; neither are the text, part-number and nest options that
    ''' follow.
    ''' </summary>
    Private _TextHeight As Double
    ''' <summary>
    ''' A Double with no lower limit, so 0 or a negative height is stored as given.
    ''' </summary>
    Public Property TextHeight As Double
        Get
            Return _TextHeight
        End Get
        Set(ByVal value As Double)
            _TextHeight = value
        End Set
    End Property

    Private _TextStyle As String
    Public Property TextStyle As String
        Get
            Return _TextStyle
        End Get
        Set(ByVal value As String)
            _TextStyle = value
        End Set
    End Property

    Private _TextLocation As String
    Public Property TextLocation As String
        Get
            Return _TextLocation
        End Get
        Set(ByVal value As String)
            _TextLocation = value
        End Set
    End Property

    Private _TextAlignment As String
    Public Property TextAlignment As String
        Get
            Return _TextAlignment
        End Get
        Set(ByVal value As String)
            _TextAlignment = value
        End Set
    End Property

    Private _ExtendedNestOption As Boolean
    Public Property ExtendedNestOption As Boolean
        Get
            Return _ExtendedNestOption
        End Get
        Set(ByVal value As Boolean)
            _ExtendedNestOption = value
        End Set
    End Property

    Private _ExtendedNestLayer As String
    ''' <summary>
    ''' Stored as a string and Nothing until assigned. Nothing here checks it against the names in
    ''' LayerNamesAndColorsCol.
    ''' </summary>
    Public Property ExtendedNestLayer As String
        Get
            Return _ExtendedNestLayer
        End Get
        Set(ByVal value As String)
            _ExtendedNestLayer = value
        End Set
    End Property

    Private _SideDetection As Boolean
    ''' <summary>
    ''' Saved as SideDetect.
    ''' </summary>
    Public Property SideDetection As Boolean
        Get
            Return _SideDetection
        End Get
        Set(ByVal value As Boolean)
            _SideDetection = value
        End Set
    End Property


    Private _ExtendedNestOffset As Double
    ''' <summary>
    ''' A Double accepted as given, including negative values.
    ''' </summary>
    Public Property ExtendedNestOffset As Double
        Get
            Return _ExtendedNestOffset
        End Get
        Set(ByVal value As Double)
            _ExtendedNestOffset = value
        End Set
    End Property

    Private _LayerNamesAndColorsCol As Collections.ObjectModel.ObservableCollection(Of LayerNameAndColor)
    ''' <summary>
    ''' PopulateDefaultLayersAndColors replaces this whole collection. A binding that still holds
    ''' the old collection keeps showing it.
    ''' </summary>
    Public Property LayerNamesAndColorsCol As Collections.ObjectModel.ObservableCollection(Of LayerNameAndColor)
        Get
            Return _LayerNamesAndColorsCol
        End Get
        Set(ByVal value As Collections.ObjectModel.ObservableCollection(Of LayerNameAndColor))
            _LayerNamesAndColorsCol = value
        End Set
    End Property

    Private _UsePartNumbers As Boolean
    Public Property UsePartNumbers As Boolean
        Get
            Return _UsePartNumbers
        End Get
        Set(ByVal value As Boolean)
            _UsePartNumbers = value
        End Set
    End Property

    Private _PartNumberOnTopOnly As Boolean
    Public Property PartNumberOnTopOnly As Boolean
        Get
            Return _PartNumberOnTopOnly
        End Get
        Set(ByVal value As Boolean)
            _PartNumberOnTopOnly = value
        End Set
    End Property

    Private _PartNumberPrefix As String
    ''' <summary>
    ''' Nothing until assigned. Concatenated with &amp;, an unset prefix contributes nothing.
    ''' </summary>
    Public Property PartNumberPrefix As String
        Get
            Return _PartNumberPrefix
        End Get
        Set(ByVal value As String)
            _PartNumberPrefix = value
        End Set
    End Property

    Private _PartNumberTextHeight As Double
    Public Property PartNumberTextHeight As Double
        Get
            Return _PartNumberTextHeight
        End Get
        Set(ByVal value As Double)
            _PartNumberTextHeight = value
        End Set
    End Property

    Private _HatchColorRGB As Byte()
    ''' <summary>
    ''' The getter returns the stored array itself, because arrays are reference types. A caller
    ''' that writes HatchColorRGB(0) = 255 therefore changes the setting in place without going
    ''' through the setter. Nothing here checks that the array has three elements or that it is not
    ''' Nothing.
    ''' </summary>
    Public Property HatchColorRGB As Byte()
        Get
            Return _HatchColorRGB
        End Get
        Set(ByVal value As Byte())
            _HatchColorRGB = value
        End Set
    End Property

    Private _IgnoreColorRGB As Byte()
    ''' <summary>
    ''' Has the same sharing as HatchColorRGB. If one array is assigned to both properties, they
    ''' share storage, so editing a byte through one changes the other.
    ''' </summary>
    Public Property IgnoreColorRGB As Byte()
        Get
            Return _IgnoreColorRGB
        End Get
        Set(ByVal value As Byte())
            _IgnoreColorRGB = value
        End Set
    End Property

    Private _HatchColorIndex As Integer
    ''' <summary>
    ''' Stored apart from HatchColorRGB. Changing the index does not recompute the bytes, and
    ''' changing the bytes does not recompute the index.
    ''' </summary>
    Public Property HatchColorIndex As Integer
        Get
            Return _HatchColorIndex
        End Get
        Set(ByVal value As Integer)
            _HatchColorIndex = value
        End Set
    End Property

    Private _IgnoreColorIndex As Integer
    Public Property IgnoreColorIndex As Integer
        Get
            Return _IgnoreColorIndex
        End Get
        Set(ByVal value As Integer)
            _IgnoreColorIndex = value
        End Set
    End Property

    Private _Transparency As Byte
    ''' <summary>
    ''' A Byte, so only 0 to 255 fit. The reader assigns the file text directly, and a value outside
    ''' that range leaves the previous setting.
    ''' </summary>
    Public Property Transparency As Byte
        Get
            Return _Transparency
        End Get
        Set(ByVal value As Byte)
            ' An out-of-range number is converted at the assignment site. For example, assigning
            ' 300 throws OverflowException before this setter runs, so _Transparency keeps its old
            ' value.
            _Transparency = value
        End Set
    End Property

    Private _MiterExtension As Double
    ''' <summary>
    ''' Saved as MiterExt; BevelExtension uses BevelExt.
    ''' </summary>
    Property MiterExtension As Double
        Get
            Return _MiterExtension
        End Get
        Set(ByVal value As Double)
            _MiterExtension = value
        End Set
    End Property


    Private _BevelExtension As Double
    ''' <summary>
    ''' BevelExtension and MiterExtension are separate Doubles, and setting one leaves the other as
    ''' it was.
    ''' </summary>
    Property BevelExtension As Double
        Get
            Return _BevelExtension
        End Get
        Set(ByVal value As Double)
            _BevelExtension = value
        End Set
    End Property


    Private _MaximumAngle As Double
    ''' <summary>
    ''' Saved as MaxAngle; MinimumAngle uses MinAngle. Nothing keeps the minimum at or below the
    ''' maximum.
    ''' </summary>
    Public Property MaximumAngle As Double
        Get
            Return _MaximumAngle
        End Get
        Set(ByVal value As Double)
            _MaximumAngle = value
        End Set
    End Property

    Private _MinimumAngle As Double
    Public Property MinimumAngle As Double
        Get
            Return _MinimumAngle
        End Get
        Set(ByVal value As Double)
            _MinimumAngle = value
        End Set
    End Property

    Private _MaterialList As Collections.ObjectModel.ObservableCollection(Of Materials)
    ''' <summary>
    ''' Each Materials entry keeps _MatType and MatType apart. Code that filters this list by type
    ''' must read the same member of that pair that was written, or it will find Nothing.
    ''' </summary>
    Public Property MaterialList As Collections.ObjectModel.ObservableCollection(Of Materials)
        Get
            Return _MaterialList
        End Get
        Set(ByVal value As Collections.ObjectModel.ObservableCollection(Of Materials))
            _MaterialList = value
        End Set
    End Property


    Private _MaterialTypeList As Collections.ObjectModel.ObservableCollection(Of Type)
    ''' <summary>
    ''' Type here is CabinetRecognition.Type, not System.Type. Contains and IndexOf on this list use
    ''' Type.Equals, so two entries with the same _Name match even if Name differs.
    ''' </summary>
    Public Property MaterialTypeList As Collections.ObjectModel.ObservableCollection(Of Type)
        Get
            Return _MaterialTypeList
        End Get
        Set(ByVal value As Collections.ObjectModel.ObservableCollection(Of Type))
            _MaterialTypeList = value
        End Set
    End Property


    Private _Holes As Collections.ObjectModel.ObservableCollection(Of HoleColors)
    ''' <summary>
    ''' Each entry applies its colour preset through UpdateRGB whenever one of its channels is
    ''' assigned.
    ''' </summary>
    Public Property Holes As Collections.ObjectModel.ObservableCollection(Of HoleColors)
        Get
            Return _Holes
        End Get
        Set(ByVal value As Collections.ObjectModel.ObservableCollection(Of HoleColors))
            ' Replacing the collection raises no event, but each HoleColors item notifies on its
            ' own edits. A view bound to the previous collection keeps showing and editing the
            ' previous items.
            _Holes = value
        End Set
    End Property


    Private _BevelAngles As Collections.ObjectModel.ObservableCollection(Of BevelColors)
    Public Property BevelAngles As Collections.ObjectModel.ObservableCollection(Of BevelColors)
        Get
            Return _BevelAngles
        End Get
        Set(ByVal value As Collections.ObjectModel.ObservableCollection(Of BevelColors))
            ' BevelColors items notify on every edit, just as HoleColors items do. The collection
            ' reference itself changes silently when this setter is used.
            _BevelAngles = value
        End Set
    End Property

    Private _ForceBacksideToBottom As Boolean
    Public Property ForceBacksideToBottom As Boolean
        Get
            Return _ForceBacksideToBottom
        End Get
        Set(ByVal value As Boolean)
            _ForceBacksideToBottom = value
        End Set
    End Property

    Private _RoundFeatureCorners As Boolean
    Public Property RoundFeatureCorners As Boolean
        Get
            Return _RoundFeatureCorners
        End Get
        Set(ByVal value As Boolean)
            _RoundFeatureCorners = value
        End Set
    End Property

    Private _SingleSideExtension As Double
    ''' <summary>
    ''' SingleSideExtension and MultiSideExtension are independent Doubles. Neither is derived from
    ''' the other, and neither is derived from the other extension settings in this class.
    ''' </summary>
    Public Property SingleSideExtension As Double
        Get
            Return _SingleSideExtension
        End Get
        Set(ByVal value As Double)
            _SingleSideExtension = value
        End Set
    End Property

    Private _MultiSideExtension As Double
    Public Property MultiSideExtension As Double
        Get
            Return _MultiSideExtension
        End Get
        Set(ByVal value As Double)
            _MultiSideExtension = value
        End Set
    End Property

    Private _MaxLengthForArcOnly As Double
    ''' <summary>
    ''' Stored as given. A value of 0 or less is accepted.
    ''' </summary>
    Public Property MaxLengthForArcOnly As Double
        Get
            Return _MaxLengthForArcOnly
        End Get
        Set(ByVal value As Double)
            _MaxLengthForArcOnly = value
        End Set
    End Property


    Private _CornerNotchMaxArea As Double
    ''' <summary>
    ''' A Double area limit with no link to MinArea or MaxArea. Setting one of them leaves this one
    ''' unchanged.
    ''' </summary>
    Public Property CornerNotchMaxArea As Double
        Get
            Return _CornerNotchMaxArea
        End Get
        Set(ByVal value As Double)
            _CornerNotchMaxArea = value
        End Set
    End Property

    Private _MinimumWidthToIncludeInOutsideShape As Double
    Public Property MinimumWidthToIncludeInOutsideShape As Double
        Get
            Return _MinimumWidthToIncludeInOutsideShape
        End Get
        Set(ByVal value As Double)
            _MinimumWidthToIncludeInOutsideShape = value
        End Set
    End Property

    Private _TextBlockTextHeight As Double
    Public Property TextBlockTextHeight As Double
        Get
            Return _TextBlockTextHeight
        End Get
        Set(ByVal value As Double)
            _TextBlockTextHeight = value
        End Set
    End Property

    Private _TextBlockField1 As String
    ''' <summary>
    ''' The five TextBlockField properties are separate strings, not an indexed list. Code that
    ''' walks them must name TextBlockField1 through TextBlockField5 one by one, and each starts as
    ''' Nothing.
    ''' </summary>
    Public Property TextBlockField1 As String
        Get
            Return _TextBlockField1
        End Get
        Set(ByVal value As String)
            _TextBlockField1 = value
        End Set
    End Property

    Private _TextBlockField2 As String
    Public Property TextBlockField2 As String
        Get
            Return _TextBlockField2
        End Get
        Set(ByVal value As String)
            _TextBlockField2 = value
        End Set
    End Property


    Private _TextBlockField3 As String
    Public Property TextBlockField3 As String
        Get
            Return _TextBlockField3
        End Get
        Set(ByVal value As String)
            _TextBlockField3 = value
        End Set
    End Property


    Private _TextBlockField4 As String
    Public Property TextBlockField4 As String
        Get
            Return _TextBlockField4
        End Get
        Set(ByVal value As String)
            _TextBlockField4 = value
        End Set
    End Property


    Private _TextBlockField5 As String
    Public Property TextBlockField5 As String
        Get
            Return _TextBlockField5
        End Get
        Set(ByVal value As String)
            _TextBlockField5 = value
        End Set
    End Property

    Private _CreateEdgebandRanges As Boolean
    ''' <summary>
    ''' Stored as given. Nothing here ties this flag to CreateSimplifiedDrawing or to any export
    ''' option.
    ''' </summary>
    Public Property CreateEdgebandRanges As Boolean
        Get
            Return _CreateEdgebandRanges
        End Get
        Set(ByVal value As Boolean)
            _CreateEdgebandRanges = value
        End Set
    End Property

    Private _CreateSimplifiedDrawing As Boolean
    Public Property CreateSimplifiedDrawing As Boolean
        Get
            Return _CreateSimplifiedDrawing
        End Get
        Set(ByVal value As Boolean)
            _CreateSimplifiedDrawing = value
        End Set
    End Property

    Private _SimplifiedDrawingLocation As String
    ''' <summary>
    ''' A string stored as given, with no check that the location exists or is a valid path.
    ''' </summary>
    Public Property SimplifiedDrawingLocation As String
        Get
            Return _SimplifiedDrawingLocation
        End Get
        Set(ByVal value As String)
            _SimplifiedDrawingLocation = value
        End Set
    End Property
    ''' <summary>
    ''' Setters here do not raise PropertyChanged. Call OnPropertyChanged after changing a value
    ''' that a view shows.
    ''' </summary>
    Class Symbol
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Symbol is nested in SCIMSettings, so code outside the class names it
        ''' SCIMSettings.Symbol. It is the item type held by SymbolCol.
        ''' </summary>
        Private _Type As String
        ''' <summary>
        ''' Inside Symbol, the bare name Type refers to this property, not to
        ''' CabinetRecognition.Type.
        ''' </summary>
        Public Property Type() As String
            Get
                Return _Type
            End Get
            Set(ByVal value As String)
                _Type = value
            End Set
        End Property


        Private _Appearance As String
        ''' <summary>
        ''' Appearance and Description are free text stored as given. No member here checks them
        ''' against any list of allowed values.
        ''' </summary>
        Public Property Appearance() As String
            Get
                Return _Appearance
            End Get
            Set(ByVal value As String)
                _Appearance = value
            End Set
        End Property


        Private _Description As String
        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal value As String)
                _Description = value
            End Set
        End Property

        Private _Offset As Double
        ''' <summary>
        ''' Starts at 0 until assigned. Negative offsets are stored as given.
        ''' </summary>
        Public Property Offset() As Double
            Get
                Return _Offset
            End Get
            Set(ByVal value As Double)
                _Offset = value
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' Public so the owner of a Symbol can announce edits. For instance, after setting Offset
        ''' to 5, a caller passes New PropertyChangedEventArgs("Offset") so that a cell bound to
        ''' Offset refreshes.
        ''' </summary>
        Public Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            RaiseEvent PropertyChanged(Me, e)
        End Sub
    End Class

    ''' <summary>
    ''' Does not implement INotifyPropertyChanged. Bindings see items added to or removed from the
    ''' collection, but not edits to an item.
    ''' </summary>
    Class LayerNameAndColor
        ''' <summary>
        ''' Default_LayerName and Custom_LayerName are independent strings. Assigning a custom name
        ''' does not clear or alter the default one, so the caller decides which of the two to use.
        ''' </summary>
        Private _Default_LayerName As String
        Public Property Default_LayerName() As String
            Get
                Return _Default_LayerName
            End Get
            Set(ByVal value As String)
                _Default_LayerName = value
            End Set
        End Property


        Private _Custom_LayerName As String
        Public Property Custom_LayerName() As String
            Get
                Return _Custom_LayerName
            End Get
            Set(ByVal value As String)
                _Custom_LayerName = value
            End Set
        End Property


        Private _Custom_ColorIndex As Integer
        ''' <summary>
        ''' An Integer with no range check, so any value including negatives is stored.
        ''' </summary>
        Public Property Custom_ColorIndex() As Integer
            Get
                Return _Custom_ColorIndex
            End Get
            Set(ByVal value As Integer)
                _Custom_ColorIndex = value
            End Set
        End Property


        ''' <summary>
        ''' R, G and B are stored apart from Custom_ColorIndex, and nothing here keeps them
        ''' consistent.
        ''' </summary>
        Private _R As Byte
        Public Property R() As Byte
            Get
                Return _R
            End Get
            Set(ByVal value As Byte)
                _R = value
            End Set
        End Property


        Private _G As Byte
        Public Property G() As Byte
            Get
                Return _G
            End Get
            Set(ByVal value As Byte)
                _G = value
            End Set
        End Property


        Private _B As Byte
        Public Property B() As Byte
            Get
                Return _B
            End Get
            Set(ByVal value As Byte)
                _B = value
            End Set
        End Property

    End Class


    ''' <summary>
    ''' Acts on the argument, not on Me. The list is replaced with a new empty one, so existing
    ''' entries are dropped. The Settings reference itself is never reassigned, so ByRef changes
    ''' nothing for the caller.
    ''' </summary>
    Public Sub PopulateDefaultLayersAndColors(ByRef Settings As SCIMSettings)
        ' Builds a new collection on each call, so items held in the previous list are no longer
        ' reachable through Settings. The method reads no state of Me, so
        ' x.PopulateDefaultLayersAndColors(y) changes only y. An argument of Nothing throws
        ' NullReferenceException here.
        Settings.LayerNamesAndColorsCol = New System.Collections.ObjectModel.ObservableCollection(Of LayerNameAndColor)
    End Sub


    ''' <summary>
    ''' Same as PopulateDefaultLayersAndColors but for SymbolCol; the result is an empty list.
    ''' </summary>
    Public Sub PopulateDefaultSymbols(ByRef Settings As SCIMSettings)
        ' Afterwards SymbolCol is no longer Nothing but holds zero items. Code that loops over it
        ' right after this call runs no iterations.
        Settings.SymbolCol = New System.Collections.ObjectModel.ObservableCollection(Of Symbol)
    End Sub

    ''' <summary>
    ''' Not saved by WRITESCIMSETTINGS, nor are PartFilters and Properties below.
    ''' </summary>
    Private _PropertyMapping As System.Collections.ObjectModel.ObservableCollection(Of PartPropertyMapping)
    ''' <summary>
    ''' Each PartPropertyMapping pairs two strings with a ComboBoxField. This collection itself
    ''' notifies only when items are added, removed, moved or replaced, not when an item's fields
    ''' change.
    ''' </summary>
    Public Property PropertyMapping As System.Collections.ObjectModel.ObservableCollection(Of PartPropertyMapping)
        Get
            Return _PropertyMapping
        End Get
        Set(ByVal value As System.Collections.ObjectModel.ObservableCollection(Of PartPropertyMapping))
            _PropertyMapping = value
        End Set
    End Property

    Private _PartFilters As System.Collections.ObjectModel.ObservableCollection(Of PartFiltering)
    ''' <summary>
    ''' Each PartFiltering entry is a record of choices. Its Include flag starts False until
    ''' assigned.
    ''' </summary>
    Public Property PartFilters As System.Collections.ObjectModel.ObservableCollection(Of PartFiltering)
        Get
            Return _PartFilters
        End Get
        Set(ByVal value As System.Collections.ObjectModel.ObservableCollection(Of PartFiltering))
            _PartFilters = value
        End Set
    End Property

    Private _Properties As System.Collections.ObjectModel.ObservableCollection(Of ComboBoxField)
    ''' <summary>
    ''' ComboBoxField items sort by Name through CompareTo and display their Name through ToString.
    ''' If the same instances are also the CBF of PartPropertyMapping or PartFiltering entries,
    ''' renaming one here is seen there too.
    ''' </summary>
    Public Property Properties As System.Collections.ObjectModel.ObservableCollection(Of ComboBoxField)
        Get
            Return _Properties
        End Get
        Set(ByVal value As System.Collections.ObjectModel.ObservableCollection(Of ComboBoxField))
            _Properties = value
        End Set
    End Property


End Class
''' <summary>
''' Shares its name with System.Type. Inside this namespace the bare name Type resolves to this
''' class.
''' </summary>
Public Class Type
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Named with two leading underscores because the property it backs is itself called _Name.
    ''' </summary>
    Private __Name As String
    ''' <summary>
    ''' _Name and Name have separate backing fields, so setting one leaves the other unchanged. Only
    ''' _Name takes part in Equals.
    ''' </summary>
    Public Shadows Property _Name As String
        Get
            Return __Name
        End Get
        Set(ByVal value As String)
            __Name = value
        End Set
    End Property


    ''' <summary>
    ''' The backing field for Name, kept apart from __Name. Equals never reads it.
    ''' </summary>
    Private m_Name As String
    Public Shadows Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value

        End Set
    End Property


    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Public so that a holder can announce edits, because neither the _Name setter nor the Name
    ''' setter raises the event.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Equality rests on _Name alone. Two entries whose _Name are both unset compare equal.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        ' Nothing never equals a Type, so x.Equals(Nothing) returns False even when x._Name is
        ' itself Nothing.
        If obj Is Nothing Then
            Return False
        End If
        ' TryCast yields Nothing for any other type, so a Materials or a String never equals a
        ' Type.
        Dim t As Type = TryCast(obj, Type)
        If t Is Nothing Then
            Return False
        End If
        ' VB's = on strings treats Nothing and "" as equal, so an entry with _Name Nothing matches
        ' one with _Name "". Under the default binary comparison, "Oak" and "oak" do not match.
        Return _Name = t._Name
    End Function

End Class

''' <summary>
''' Setters do not raise PropertyChanged.
''' </summary>
Public Class PartPropertyMapping
    Implements System.ComponentModel.INotifyPropertyChanged
    ''' <summary>
    ''' BraviNorProperty and PartProperty are two plain strings held side by side. Nothing links
    ''' them to CBF, so changing CBF.Name leaves both strings as they were.
    ''' </summary>
    Private _BraviNorProperty As String
    Public Property BraviNorProperty As String
        Get
            Return _BraviNorProperty
        End Get
        Set(value As String)
            _BraviNorProperty = value
        End Set
    End Property

    Private _PartProperty As String
    Public Property PartProperty As String
        Get
            Return _PartProperty
        End Get
        Set(value As String)
            _PartProperty = value
        End Set
    End Property

    Private _CBF As ComboBoxField
    ''' <summary>
    ''' ComboBoxField is a class, so this holds a shared reference. Renaming that field through any
    ''' other holder shows up here too.
    ''' </summary>
    Public Property CBF As ComboBoxField
        Get
            Return _CBF
        End Get
        Set(value As ComboBoxField)
            _CBF = value
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' A caller that edits PartProperty passes New PropertyChangedEventArgs("PartProperty") here
    ''' for a bound view to refresh.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

End Class

''' <summary>
''' Setters do not raise PropertyChanged.
''' </summary>
Public Class PartFiltering
    Implements System.ComponentModel.INotifyPropertyChanged
    ''' <summary>
    ''' Filter, CBF, Value and Include are independent of one another. No member of this class
    ''' evaluates a filter, so an entry only records the choices made.
    ''' </summary>
    Private _Filter As String
    Public Property Filter As String
        Get
            Return _Filter
        End Get
        Set(value As String)
            _Filter = value
        End Set
    End Property

    Private _CBF As ComboBoxField
    Public Property CBF As ComboBoxField
        Get
            Return _CBF
        End Get
        Set(value As ComboBoxField)
            _CBF = value
        End Set
    End Property

    Private _Value As String
    Public Property Value As String
        Get
            Return _Value
        End Get
        Set(value As String)
            ' Inside this setter the parameter named value is what gets stored. The assignment
            ' therefore writes the incoming text into _Value, not the property back into itself.
            _Value = value
        End Set
    End Property

    Private _Include As Boolean
    Public Property Include As Boolean
        Get
            Return _Include
        End Get
        Set(value As Boolean)
            _Include = value
        End Set
    End Property


    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

End Class
''' <summary>
''' No setter in Materials raises PropertyChanged, so a caller that edits MatName must call
''' OnPropertyChanged with "MatName" for a binding to refresh. MatType holds a reference to a Type
''' object, so two Materials can share one Type instance and see each other's changes to it.
''' </summary>
Public Class Materials
    Implements System.ComponentModel.INotifyPropertyChanged
    Private __MatName As String
    ''' <summary>
    ''' _MatName and MatName, like _MatType and MatType, keep separate backing fields. Writing one
    ''' does not update its partner.
    ''' </summary>
    Public Shadows Property _MatName As String
        Get
            Return __MatName
        End Get
        Set(ByVal value As String)
            __MatName = value
        End Set
    End Property

    ''' <summary>
    ''' Holds a reference to a Type. Comparing two entries' types with Equals looks only at _Name,
    ''' so different Type objects with equal _Name values count as the same type.
    ''' </summary>
    Private __MatType As Type
    Public Shadows Property _MatType As Type
        Get
            Return __MatType
        End Get

        Set(ByVal value As Type)
            __MatType = value
        End Set
    End Property

    Private m_MatName As String
    Public Shadows Property MatName() As String
        Get
            Return m_MatName
        End Get
        Set(ByVal value As String)
            m_MatName = value

        End Set
    End Property


    Private m_MatType As Type
    Public Shadows Property MatType() As Type
        Get
            Return m_MatType
        End Get
        Set(ByVal value As Type)
            m_MatType = value
        End Set
    End Property


    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub
End Class
''' <summary>
''' Every setter raises PropertyChanged, even when the new value equals the old one.
''' </summary>
Public Class HoleColors
    Implements System.ComponentModel.INotifyPropertyChanged
    ''' <summary>
    ''' Setting BGColor alone does not touch R, G or B. The preset is applied the next time any
    ''' channel is assigned.
    ''' </summary>
    Private _BGColor As String
    ''' <summary>
    ''' Any string is accepted. With the default binary comparison, only the exact names in
    ''' UpdateRGB's Select Case change the channels, so "red" or " Red" leave R, G and B untouched.
    ''' </summary>
    Public Property BGColor() As String
        Get
            Return _BGColor
        End Get
        Set(value As String)
            _BGColor = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("BGColor"))
        End Set
    End Property


    Private _Tolerance As Double
    ''' <summary>
    ''' Tolerance and Diameter notify on every assignment but never call UpdateRGB. Only the three
    ''' colour channels trigger the preset.
    ''' </summary>
    Public Property Tolerance() As Double
        Get
            Return _Tolerance
        End Get
        Set(ByVal value As Double)
            _Tolerance = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Tolerance"))
        End Set
    End Property

    Private _Diameter As Double
    Public Property Diameter() As Double
        Get
            Return _Diameter
        End Get
        Set(ByVal value As Double)
            _Diameter = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Diameter"))
        End Set
    End Property

    Private _R As Byte
    Public Property R() As Byte
        Get
            Return _R
        End Get
        Set(ByVal value As Byte)
            ' The new value is stored and announced before the preset runs. That order is why a
            ' listener sees the manual value first and the preset value second.
            _R = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("R"))
            ' Applies the BGColor preset again after every channel change. For a named colour, a
            ' manual R, G or B value is overwritten at once. Only an unknown or unset BGColor
            ' keeps it.
            Me.UpdateRGB(BGColor)
        End Set
    End Property

    Private _G As Byte
    Public Property G() As Byte
        Get
            Return _G
        End Get
        Set(ByVal value As Byte)
            _G = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("G"))
            ' Works the same way as R. If the preset already has G at the assigned value, for
            ' example Green with G set to 255, UpdateRGB assigns nothing further and only one "G"
            ' event is raised.
            Me.UpdateRGB(BGColor)
        End Set
    End Property

    Private _B As Byte
    Public Property B() As Byte
        Get
            Return _B
        End Get
        Set(ByVal value As Byte)
            _B = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("B"))
            Me.UpdateRGB(BGColor)
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Used by every setter in this class. It can also be called directly with a property name
    ''' after BGColor changes, so a view refreshes a derived display.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Forces R, G and B to the preset of a known colour name. Each forced assignment goes through
    ''' a channel setter, which calls this method again. The "&lt;&gt;" guards end that recursion:
    ''' on the second pass every channel already matches, so nothing is assigned. Example: with
    ''' BGColor "Orange", setting G to 10 makes G 127, and "G" is raised twice (10, then 127).
    ''' </summary>
    Public Sub UpdateRGB(ByVal Color As String)
        ' Worked trace with BGColor "White" and all channels at 0: setting B to 5 raises B(5),
        ' then the preset sets B to 255, which calls this method again. That call sets G to 255,
        ' which recurses once more and sets R to 255. Four "B", "B", "G", "R" events fire, with
        ' the calls nested four deep.
        Select Case Color
            Case ("Red")
                ' Channels are forced one at a time in the order B, G, R, each raising its own
                ' event. A listener can therefore see some channels already on the preset while
                ' others still hold old values.
                If B <> 0 Then
                    B = 0
                End If
                If G <> 0 Then
                    G = 0
                End If
                ' R is checked last. By the time an outer call reaches this line, an inner call
                ' may already have set R, so the guard finds 255 and skips the assignment.
                If R <> 255 Then
                    R = 255
                End If
            Case ("Orange")
                If B <> 0 Then
                    B = 0
                End If
                If G <> 127 Then
                    G = 127
                End If
                If R <> 255 Then
                    R = 255
                End If
            Case ("Blue")
                If B <> 255 Then
                    B = 255
                End If
                If G <> 0 Then
                    G = 0
                End If
                If R <> 0 Then
                    R = 0
                End If
            Case ("Green")
                If B <> 0 Then
                    B = 0
                End If
                If G <> 255 Then
                    G = 255
                End If
                If R <> 0 Then
                    R = 0
                End If
            Case ("White")
                If B <> 255 Then
                    B = 255
                End If
                If G <> 255 Then
                    G = 255
                End If
                If R <> 255 Then
                    R = 255
                End If
            Case ("Yellow")
                If B <> 0 Then
                    B = 0
                End If
                If G <> 255 Then
                    G = 255
                End If
                If R <> 255 Then
                    R = 255
                End If
            Case ("Purple")
                If B <> 200 Then
                    B = 200
                End If
                If G <> 0 Then
                    G = 0
                End If
                If R <> 200 Then
                    R = 200
                End If
            Case ("Cyan")
                If B <> 255 Then
                    B = 255
                End If
                If G <> 255 Then
                    G = 255
                End If
                If R <> 0 Then
                    R = 0
                End If
            Case ("OffRed")
                If B <> 0 Then
                    B = 0
                End If
                If G <> 0 Then
                    G = 0
                End If
                If R <> 74 Then
                    R = 74
                End If
            ' Brown is the only preset here with no channel at 0 or 255: R 128, G 64, B 64.
            Case ("Brown")
                If B <> 64 Then
                    B = 64
                End If
                If G <> 64 Then
                    G = 64
                End If
                If R <> 128 Then
                    R = 128
                End If
            ' Magenta gives 255, 0, 255 while Purple gives 200, 0, 200. Both set G to 0 and differ
            ' only in R and B.
            Case ("Magenta")
                If B <> 255 Then
                    B = 255
                End If
                If G <> 0 Then
                    G = 0
                End If
                If R <> 255 Then
                    R = 255
                End If
            ' Unknown names and Nothing leave the channels as they are.
            Case Else
        End Select
    End Sub

End Class

''' <summary>
''' Both setters raise PropertyChanged on every assignment, changed or not.
''' </summary>
Public Class Field
    Implements System.ComponentModel.INotifyPropertyChanged, IComparable

    ''' <summary>
    ''' Changing Name changes this item's place in any ordering built from CompareTo. A list sorted
    ''' earlier is not reordered by this setter.
    ''' </summary>
    Private _Name As String
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Name"))
        End Set
    End Property

    ''' <summary>
    ''' Plays no part in CompareTo, so two fields with the same Name compare as 0 whatever this flag
    ''' holds.
    ''' </summary>
    Private _IsCustomProp As Boolean
    Public Property IsCustomProp() As Boolean
        Get
            Return _IsCustomProp
        End Get
        Set(value As Boolean)
            _IsCustomProp = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("IsCustomProp"))
        End Set
    End Property

    ''' <summary>
    ''' Orders by Name using the culture-sensitive String.Compare, where Nothing sorts before any
    ''' text. Against Nothing or any object that is not a Field, this one sorts after.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        ' With a ComboBoxField argument, TryCast gives Nothing and the result is 1, even when both
        ' objects have the same Name.
        Dim otherField = TryCast(obj, Field)
        If otherField Is Nothing Then
            Return 1
        End If
        ' For example, Names "Width" and "Height" give a positive result, so Width sorts after
        ' Height. Two Nothing names give 0.
        Return String.Compare(Name, otherField.Name)
    End Function
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

End Class
''' <summary>
''' Setting Name always raises PropertyChanged. The same instance can be the CBF of several
''' PartPropertyMapping or PartFiltering entries, so a rename here is seen through each of them.
''' </summary>
Public Class ComboBoxField
    Implements System.ComponentModel.INotifyPropertyChanged, IComparable

    Private _Name As String
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Name"))
        End Set
    End Property

    ''' <summary>
    ''' A ComboBox without a DisplayMember shows this text for the item.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' Returns Nothing when Name is unset. VB's & operator treats that as an empty string, but
        ' calling a member such as Length on the result throws NullReferenceException.
        Return Name
    End Function

    ''' <summary>
    ''' Same ordering rule as Field.CompareTo, applied to ComboBoxField.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        ' A Field with the same Name still gets 1 here, since Field and ComboBoxField are
        ' unrelated classes.
        Dim otherField = TryCast(obj, ComboBoxField)
        If otherField Is Nothing Then
            Return 1
        End If
        Return String.Compare(Name, otherField.Name)
    End Function
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

End Class

''' <summary>
''' Same rules as HoleColors: every setter notifies, and R, G and B follow the BGColor preset once a
''' channel is assigned.
''' </summary>
Public Class BevelColors
    Implements System.ComponentModel.INotifyPropertyChanged
    Private _BGColor As String
    Public Property BGColor() As String
        Get
            Return _BGColor
        End Get
        Set(value As String)
            _BGColor = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("BGColor"))
        End Set
    End Property


    Private _AngTolerance As Double
    ''' <summary>
    ''' Angle and AngTolerance are stored as given. Nothing here ties them to
    ''' SCIMSettings.MaximumAngle or MinimumAngle, or checks that the tolerance is positive.
    ''' </summary>
    Public Property AngTolerance() As Double
        Get
            Return _AngTolerance
        End Get
        Set(ByVal value As Double)
            _AngTolerance = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("AngTolerance"))
        End Set
    End Property

    Private _Angle As Double
    Public Property Angle() As Double
        Get
            Return _Angle
        End Get
        Set(ByVal value As Double)
            _Angle = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Angle"))
        End Set
    End Property

    Private _LayerOverride As String
    ''' <summary>
    ''' A free-text layer name, Nothing until assigned. Setting it has no effect on the colour
    ''' channels.
    ''' </summary>
    Public Property LayerOverride() As String
        Get
            Return _LayerOverride
        End Get
        Set(ByVal value As String)
            _LayerOverride = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("LayerOverride"))
        End Set
    End Property

    Private _R As Byte
    Public Property R() As Byte
        Get
            Return _R
        End Get
        Set(ByVal value As Byte)
            ' As in HoleColors, the manual value is stored and announced before UpdateRGB may
            ' replace it.
            _R = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("R"))
            UpdateRGB(BGColor)
        End Set
    End Property

    Private _G As Byte
    Public Property G() As Byte
        Get
            Return _G
        End Get
        Set(ByVal value As Byte)
            _G = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("G"))
            UpdateRGB(BGColor)
        End Set
    End Property

    Private _B As Byte
    Public Property B() As Byte
        Get
            Return _B
        End Get
        Set(ByVal value As Byte)
            _B = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("B"))
            UpdateRGB(BGColor)
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Duplicates the table in HoleColors.UpdateRGB, so changing a preset in one does not change
    ''' the other. The recursion guards work the same way here.
    ''' </summary>
    Public Sub UpdateRGB(ByVal Color As String)
        ' Worked trace with BGColor "Cyan" and channels 0, 0, 0: setting R to 9 raises R(9), and
        ' the preset then raises B(255), G(255) and finally R(0). The inner calls perform every
        ' correction, so the outer call's remaining guards find nothing left to change.
        Select Case Color
            Case ("Red")
                If B <> 0 Then
                    B = 0
                End If
                If G <> 0 Then
                    G = 0
                End If
                If R <> 255 Then
                    R = 255
                End If
            Case ("Orange")
                If B <> 0 Then
                    B = 0
                End If
                If G <> 127 Then
                    G = 127
                End If
                If R <> 255 Then
                    R = 255
                End If
            Case ("Blue")
                If B <> 255 Then
                    B = 255
                End If
                If G <> 0 Then
                    G = 0
                End If
                If R <> 0 Then
                    R = 0
                End If
            Case ("Green")
                If B <> 0 Then
                    B = 0
                End If
                If G <> 255 Then
                    G = 255
                End If
                If R <> 0 Then
                    R = 0
                End If
            Case ("White")
                If B <> 255 Then
                    B = 255
                End If
                If G <> 255 Then
                    G = 255
                End If
                If R <> 255 Then
                    R = 255
                End If
            Case ("Yellow")
                If B <> 0 Then
                    B = 0
                End If
                If G <> 255 Then
                    G = 255
                End If
                If R <> 255 Then
                    R = 255
                End If
            Case ("Purple")
                If B <> 200 Then
                    B = 200
                End If
                If G <> 0 Then
                    G = 0
                End If
                If R <> 200 Then
                    R = 200
                End If
            Case ("Cyan")
                If B <> 255 Then
                    B = 255
                End If
                If G <> 255 Then
                    G = 255
                End If
                If R <> 0 Then
                    R = 0
                End If
            Case ("OffRed")
                If B <> 0 Then
                    B = 0
                End If
                If G <> 0 Then
                    G = 0
                End If
                If R <> 74 Then
                    R = 74
                End If
            Case ("Brown")
                If B <> 64 Then
                    B = 64
                End If
                If G <> 64 Then
                    G = 64
                End If
                If R <> 128 Then
                    R = 128
                End If
            Case ("Magenta")
                If B <> 255 Then
                    B = 255
                End If
                If G <> 0 Then
                    G = 0
                End If
                If R <> 255 Then
                    R = 255
                End If
            ' This branch is also taken when BGColor is Nothing, which is what a BevelColors holds
            ' until BGColor is assigned. Until then, channel values assigned by hand stay as
            ' given.
            Case Else
        End Select
    End Sub
End Class

''' <summary>
''' Every setter notifies. Nothing keeps Minimum at or below Maximum.
''' </summary>
Public Class CutoutMinMax
    Implements System.ComponentModel.INotifyPropertyChanged
    ''' <summary>
    ''' Inside this class the bare name Type means this String property, not the Type class declared
    ''' in this file.
    ''' </summary>
    Private _Type As String
    Public Property Type() As String
        Get
            Return _Type
        End Get
        Set(value As String)
            _Type = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Type"))
        End Set
    End Property

    Private _Include As Boolean
    Public Property Include() As Boolean
        Get
            Return _Include
        End Get
        Set(value As Boolean)
            _Include = value
            ' Include notifies on every set, including a set to the value it already holds.
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Include"))
        End Set
    End Property

    Private _Minimum As Double
    ''' <summary>
    ''' For example, Minimum 4 with Maximum 2 is stored and both setters notify. A range test of the
    ''' form Minimum &lt;= x &lt;= Maximum then matches nothing.
    ''' </summary>
    Public Property Minimum() As Double
        Get
            Return _Minimum
        End Get
        Set(value As Double)
            _Minimum = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Minimum"))
        End Set
    End Property

    Private _Maximum As Double
    Public Property Maximum() As Double
        Get
            Return _Maximum
        End Get
        Set(value As Double)
            _Maximum = value
            OnPropertyChanged(New System.ComponentModel.PropertyChangedEventArgs("Maximum"))
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Called by every setter here. A caller can also invoke it directly to re-announce a property
    ''' without changing its value.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        RaiseEvent PropertyChanged(Me, e)
    End Sub

End Class
