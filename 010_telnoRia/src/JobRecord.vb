' Holds one job's settings in memory as a long list of private fields, each exposed through a
' public property whose getter returns the field and whose setter overwrites it. The class is
' partial, inherits clsReturnValueBase and declares INotifyPropertyChanged. The accessors here are
' independent pass-throughs: none calls another, none derives one field from another, and no order
' of calls is needed. Nullable value types let a record tell a setting that was never given apart
' from a stored zero, False or empty date.
Imports System.ComponentModel

Partial Public Class JobRecord
    Inherits clsReturnValueBase

    Implements INotifyPropertyChanged

#Region " Field declarations "

    ''' <summary>
    ''' Identifiers are held as plain strings rather than Guid values, so no format check happens
    ''' when one is assigned, and any text, including Nothing, is kept.
    ''' </summary>
    Private _JobGUID As String
    Private _FolderGUID As String
    Private _JobName As String
    Private _RowHeader As String
    Private _Mac2CodeVersion As String
    ''' <summary>
    ''' Nullable Long fields such as this start as Nothing, not 0, so HasValue is False until a
    ''' value is assigned, and reading .Value before then throws InvalidOperationException.
    ''' </summary>
    Private _NumOfDynamicVars As Long?
    Private _PrimaryDrawing As String
    Private _PrimaryPost As String
    Private _SecondaryDrawing As String
    Private _SecondaryPost As String
    Private _DOITFile As String
    ''' <summary>
    ''' An ordinary String field like the others; it starts as Nothing, not as an empty string.
    ''' </summary>
    Private _empty As String
    ''' <summary>
    ''' Boolean fields start False when the object is constructed, so a new record has every print,
    ''' save and layout switch off until one is set.
    ''' </summary>
    Private _PrintNest As Boolean
    Private _PrintSingleParts As Boolean
    Private _PartNameRecNum As Boolean
    ''' <summary>
    ''' Integer? rather than Integer, so a measurement system that was never given can be told apart
    ''' from a stored 0.
    ''' </summary>
    Private _MeasurementSystem As Integer?
    Private _NCCodeExtension As String
    Private _PrimaryDrawingScrap As Boolean
    Private _SecondaryDrawingScrap As Boolean
    Private _DefaultACADPrinter As String
    Private _DefaultMaterial As String
    ''' <summary>
    ''' Both timestamps start as Nothing, and the accessors in this class never set them, so writing
    ''' another property leaves DateUpdated as it was.
    ''' </summary>
    Private _DateCreated As DateTime?
    Private _DateUpdated As DateTime?
    Private _DefaultQty As Long?
    ''' <summary>
    ''' NameSpace1 to NameSpace5 form a numbered series of five separate nullable Long fields; the
    ''' CNCNameSpace and SPCNCNameSpace series below follow the same pattern and share no storage
    ''' with this one.
    ''' </summary>
    Private _NameSpace1 As Long?
    Private _NameSpace2 As Long?
    Private _NameSpace3 As Long?
    Private _NameSpace4 As Long?
    Private _NameSpace5 As Long?
    Private _Imported As Boolean
    Private _DXFLaser As Boolean
    Private _DontInventoryScrap As Boolean
    Private _SaveNest As Boolean
    Private _SaveAnestParts As Boolean
    ''' <summary>
    ''' The delimiter series starts at 2; this class declares no Delimiter1 field.
    ''' </summary>
    Private _Delimiter2 As String
    Private _Delimiter3 As String
    Private _Delimiter4 As String
    Private _Delimiter5 As String
    ''' <summary>
    ''' LabelInfo fields are numbered 1 to 16 but declared in three groups further down: 1 to 4
    ''' here, 5 to 8 and 9 to 16 later.
    ''' </summary>
    Private _LabelInfo1 As String
    Private _LabelInfo2 As String
    Private _LabelInfo3 As String
    Private _LabelInfo4 As String
    Private _CNCNameSpace1 As Long?
    Private _CNCNameSpace2 As Long?
    Private _CNCNameSpace3 As Long?
    Private _CNCNameSpace4 As Long?
    Private _CNCNameSpace5 As Long?
    Private _JobDescription As String
    Private _SPCNCNameSpace1 As Long?
    Private _SPCNCNameSpace2 As Long?
    Private _SPCNCNameSpace3 As Long?
    Private _SPCNCNameSpace4 As Long?
    Private _SPCNCNameSpace5 As Long?
    Private _UsePrimaryKnowDrawing As Boolean
    Private _UsePrimaryPost As Boolean
    Private _Template As Boolean
    Private _SaveGeometry As Boolean
    Private _RepeatedLayout As Boolean
    Private _QtyPrintLabel As Boolean
    Private _PrintSingleBarCode As Boolean
    Private _UseAnestDefaults As Boolean
    Private _SecondShiftName As String
    Private _PackingDirection As Long?
    Private _NestingStart As String
    Private _LabelParts As Boolean
    Private _LabelRepParts As Boolean
    Private _LabelTextSize As String
    Private _SummaryReport As Boolean
    Private _SummaryTextSize As String
    Private _Accuracy As Long?
    Private _FileFormat As String
    Private _ShapeDone As Boolean
    Private _SheetOrgin As Long?
    Private _PartShapeDone As Boolean
    Private _SheetNumberPersist As Boolean
    Private _PrintJobReports As Boolean
    Private _StartPointLong As Boolean
    Private _Bridge As Boolean
    ''' <summary>
    ''' Decimal? keeps exact base-ten values, so a width such as 0.1 is stored without binary
    ''' rounding, while Nothing still means not set.
    ''' </summary>
    Private _BridgeWidth As Decimal?
    Private _MinCornerOffset As Decimal?
    Private _MinAngle As Decimal?
    Private _MinBridgePerPart As Long?
    Private _CodeAsSinglePart As Boolean
    Private _NestPart As Boolean
    Private _CommonLine As Boolean
    Private _NestAndCodeSinglePart As Boolean
    Private _RenameLayers As Boolean
    Private _SmallArea As Decimal?
    Private _SequenceSort As Long?
    Private _CreateSummaryReport As Boolean
    Private _DefaultFillerQty As Long?
    Private _IsIrregularPart As Boolean
    Private _HasBacksidePart As Boolean
    Private _LabelInfo5 As String
    Private _LabelInfo6 As String
    Private _LabelInfo7 As String
    Private _LabelInfo8 As String
    Private _AssemblyUseMasterSettings As Boolean
    Private _NestHorzSpacing As String
    Private _NestVertSpacing As String
    Private _NestLayoutsPerRow As String
    Private _NestSummaryLocation As String
    Private _NestSummaryLength As String
    Private _OpenCartControlCBOKey As String
    Private _BacksideNesting As Boolean
    Private _AssemblyLabelsInheritSetting As Long?
    Private _IsPartMultiplierEnabled As Boolean
    Private _PartMultiplier As Integer?
    Private _DisplayPoint As Integer?
    Private _IsTextDisplayLongEdge As Boolean
    Private _IsTextDisplayPartRotation As Boolean
    Private _IsTextDisplayReduceScale As Boolean
    Private _ToleranceAngle As Decimal?
    Private _LengthScaleFactor As Decimal?
    Private _WidthScaleFactor As Decimal?
    Private _AutoScaleFactor As Decimal?
    Private _HorizontalOnly As Boolean
    Private _ClusterName As String
    Private _ClusterLocationPoint As String
    Private _ClusterNormalVector As String
    Private _ClusterRotation As String
    Private _ClusterExpansion1 As String
    Private _ClusterExpansion2 As String
    Private _RecordLocked As Boolean
    Private _LockedBy As String
    Private _LockedAtTimeStamp As DateTime?
    ''' <summary>
    ''' An array is a reference type, so assigning one here stores a reference to the caller's
    ''' array, and later changes to that array's bytes show through this field.
    ''' </summary>
    Private _RowRevision As Byte()
    Private _ClusterParts As Long?
    Private _TNPOutputConfig As String
    Private _SPCSmallPartZone As Long?
    Private _SPCPercentExtension As Decimal?
    Private _AccNDec As Integer?
    Private _BridgeOverride As String
    Private _ClusterBridge As Decimal?
    Private _ForceSquare As Integer?
    Private _FlattenSpline As Integer?
    Private _NestHeaderTextHeight As Decimal?
    Private _PrintNestPDF As Boolean
    Private _PrintSinglePDF As Boolean
    Private _PrintMaterialUsagePDF As Boolean
    Private _CombinePDFs As Integer?
    Private _PinTrimAmount As String
    Private _PIPEnabled As Integer?
    Private _PIPArea As Decimal?
    Private _PIPLayer As String
    Private _PIPXMin As Decimal?
    Private _PIPYMin As Decimal?
    Private _PlotDirection As Integer?
    Private _GeometryScale As Decimal?
    Private _SinglePrefix As String
    Private _SingleSuffix As String
    Private _SmallDimension As Decimal?
    Private _StartPointOverride As String
    Private _SingleEdgeAllowance As Integer?
    Private _SingleSummaryReport As Boolean
    Private _PIPNoCutLayer As String
    Private _EnableCutterBridge As Boolean
    Private _SmallPartEdgeOffset As Decimal?
    Private _StaydownPIPBridging As Integer?
    Private _SMXArea As Decimal?
    Private _SMXDimension As Decimal?
    Private _FillerPackingControl As Boolean
    Private _SKMinimumX As Decimal?
    Private _SKMinimumY As Decimal?
    Private _SKCutoffControl As Boolean
    Private _PinTrimAmountX As String
    Private _EnableMaterialTypeStacking As Boolean
    Private _BridgeRadius As Decimal?
    Private _ISMLArea As Decimal?
    Private _ISMLDimension As Decimal?
    Private _ISMXArea As Decimal?
    Private _ISMXDimension As Decimal?
    ''' <summary>
    ''' Unlike the earlier Boolean switches, this and some of the later flags are Boolean? and so
    ''' have three states: Nothing, True or False.
    ''' </summary>
    Private _RenameInsideLayers As Boolean?
    Private _LabelInfo9 As String
    Private _LabelInfo10 As String
    Private _LabelInfo11 As String
    Private _LabelInfo12 As String
    Private _LabelInfo13 As String
    Private _LabelInfo14 As String
    Private _LabelInfo15 As String
    Private _LabelInfo16 As String
    Private _CreateFMAFile As Boolean?
    Private _NestMode As Integer?
    Private _StockDisplayFilter As Integer?
    Private _EnableNestingTaskSummary As Boolean?
    ''' <summary>
    ''' Collections of related DynVar and PartRecord objects; they start as Nothing, so a caller
    ''' must check for Nothing before enumerating them.
    ''' </summary>
    Private _DynVars As ICollection(Of DynVar)
    Private _PartRecords As ICollection(Of PartRecord)
    Private objJobDefaults As JobDefault

#End Region

#Region " class variable declarations and definitions "

    ''' <summary>
    ''' Bookkeeping flags kept apart from the job's own settings; like every Boolean field they
    ''' start False when a record is created.
    ''' </summary>
    Private _InitialPopulation As Boolean
    Private _dirty As Boolean
    Private DefaultJobValues As JobDefault
    Private _AbandonChanges As Boolean

#End Region

#Region " Property setter/getter methods "

    ''' <summary>
    ''' Each property below is a plain pass-through: Get returns the backing field and Set stores
    ''' the given value unchanged, with no validation, trimming or conversion.
    ''' </summary>
    Public Property JobGUID() As String
        Get
            Return _JobGUID
        End Get
        Set(ByVal value As String)
            ' An empty string and Nothing are both stored as given and stay distinct, so a caller
            ' testing for a missing identifier should check both.
            _JobGUID = value
        End Set
    End Property

    Public Property FolderGUID() As String
        Get
            Return _FolderGUID
        End Get
        Set(ByVal value As String)
            _FolderGUID = value
        End Set
    End Property

    Public Property JobName() As String
        Get
            Return _JobName
        End Get
        Set(ByVal value As String)
            _JobName = value
        End Set
    End Property

    Public Property RowHeader() As String
        Get
            Return _RowHeader
        End Get
        Set(ByVal value As String)
            _RowHeader = value
        End Set
    End Property

    Public Property Mac2CodeVersion() As String
        Get
            Return _Mac2CodeVersion
        End Get
        Set(ByVal value As String)
            _Mac2CodeVersion = value
        End Set
    End Property

    ''' <summary>
    ''' This count is kept apart from the _DynVars collection; writing one does not change the
    ''' other.
    ''' </summary>
    Public Property NumOfDynamicVars() As Long?
        Get
            Return _NumOfDynamicVars
        End Get
        Set(ByVal value As Long?)
            ' Assigning Nothing clears the value; assigning 5 makes HasValue True and Value 5.
            _NumOfDynamicVars = value
        End Set
    End Property

    Public Property PrimaryDrawing() As String
        Get
            Return _PrimaryDrawing
        End Get
        Set(ByVal value As String)
            _PrimaryDrawing = value
        End Set
    End Property

    Public Property PrimaryPost() As String
        Get
            Return _PrimaryPost
        End Get
        Set(ByVal value As String)
            _PrimaryPost = value
        End Set
    End Property

    Public Property SecondaryDrawing() As String
        Get
            Return _SecondaryDrawing
        End Get
        Set(ByVal value As String)
            _SecondaryDrawing = value
        End Set
    End Property

    Public Property SecondaryPost() As String
        Get
            Return _SecondaryPost
        End Get
        Set(ByVal value As String)
            _SecondaryPost = value
        End Set
    End Property

    Public Property DOITFile() As String
        Get
            Return _DOITFile
        End Get
        Set(ByVal value As String)
            _DOITFile = value
        End Set
    End Property

    ''' <summary>
    ''' Behaves like every other String property here: whatever is assigned is returned by the next
    ''' read.
    ''' </summary>
    Public Property empty() As String
        Get
            Return _empty
        End Get
        Set(ByVal value As String)
            _empty = value
        End Set
    End Property

    ''' <summary>
    ''' Setting False after True simply overwrites the field; the previous value is not kept
    ''' anywhere.
    ''' </summary>
    Public Property PrintNest() As Boolean
        Get
            Return _PrintNest
        End Get
        Set(ByVal value As Boolean)
            _PrintNest = value
        End Set
    End Property

    Public Property PrintSingleParts() As Boolean
        Get
            Return _PrintSingleParts
        End Get
        Set(ByVal value As Boolean)
            _PrintSingleParts = value
        End Set
    End Property

    Public Property PartNameRecNum() As Boolean
        Get
            Return _PartNameRecNum
        End Get
        Set(ByVal value As Boolean)
            _PartNameRecNum = value
        End Set
    End Property

    ''' <summary>
    ''' The nullable is returned as is, so in a test such as If MeasurementSystem = 1 with no value
    ''' set, the comparison yields Nothing and VB takes the False branch.
    ''' </summary>
    Public Property MeasurementSystem() As Integer?
        Get
            Return _MeasurementSystem
        End Get
        Set(ByVal value As Integer?)
            _MeasurementSystem = value
        End Set
    End Property

    ''' <summary>
    ''' The extension is stored exactly as typed, so a value with or without a leading dot is kept
    ''' as given.
    ''' </summary>
    Public Property NCCodeExtension() As String
        Get
            Return _NCCodeExtension
        End Get
        Set(ByVal value As String)
            _NCCodeExtension = value
        End Set
    End Property

    Public Property PrimaryDrawingScrap() As Boolean
        Get
            Return _PrimaryDrawingScrap
        End Get
        Set(ByVal value As Boolean)
            _PrimaryDrawingScrap = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of PrimaryDrawingScrap; setting one scrap flag leaves the other unchanged.
    ''' </summary>
    Public Property SecondaryDrawingScrap() As Boolean
        Get
            Return _SecondaryDrawingScrap
        End Get
        Set(ByVal value As Boolean)
            _SecondaryDrawingScrap = value
        End Set
    End Property

    Public Property DefaultACADPrinter() As String
        Get
            Return _DefaultACADPrinter
        End Get
        Set(ByVal value As String)
            _DefaultACADPrinter = value
        End Set
    End Property

    Public Property DefaultMaterial() As String
        Get
            Return _DefaultMaterial
        End Get
        Set(ByVal value As String)
            _DefaultMaterial = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing for a record that never had a date assigned; GetValueOrDefault on it would
    ''' give DateTime.MinValue rather than a real date.
    ''' </summary>
    Public Property DateCreated() As DateTime?
        Get
            Return _DateCreated
        End Get
        Set(ByVal value As DateTime?)
            _DateCreated = value
        End Set
    End Property

    Public Property DateUpdated() As DateTime?
        Get
            Return _DateUpdated
        End Get
        Set(ByVal value As DateTime?)
            _DateUpdated = value
        End Set
    End Property

    ''' <summary>
    ''' GetValueOrDefault on a quantity that was never set returns 0, so a caller that needs a real
    ''' default must test HasValue first.
    ''' </summary>
    Public Property DefaultQty() As Long?
        Get
            Return _DefaultQty
        End Get
        Set(ByVal value As Long?)
            _DefaultQty = value
        End Set
    End Property

    ''' <summary>
    ''' Example: setting NameSpace1 to 3 makes _NameSpace1.Value 3, and the other four NameSpace
    ''' fields keep their own values.
    ''' </summary>
    Public Property NameSpace1() As Long?
        Get
            Return _NameSpace1
        End Get
        Set(ByVal value As Long?)
            _NameSpace1 = value
        End Set
    End Property

    Public Property NameSpace2() As Long?
        Get
            Return _NameSpace2
        End Get
        Set(ByVal value As Long?)
            _NameSpace2 = value
        End Set
    End Property

    Public Property NameSpace3() As Long?
        Get
            Return _NameSpace3
        End Get
        Set(ByVal value As Long?)
            _NameSpace3 = value
        End Set
    End Property

    Public Property NameSpace4() As Long?
        Get
            Return _NameSpace4
        End Get
        Set(ByVal value As Long?)
            _NameSpace4 = value
        End Set
    End Property

    Public Property NameSpace5() As Long?
        Get
            Return _NameSpace5
        End Get
        Set(ByVal value As Long?)
            _NameSpace5 = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; reading it back returns exactly what was last assigned, or False on a new
    ''' record.
    ''' </summary>
    Public Property Imported() As Boolean
        Get
            Return _Imported
        End Get
        Set(ByVal value As Boolean)
            _Imported = value
        End Set
    End Property

    Public Property DXFLaser() As Boolean
        Get
            Return _DXFLaser
        End Get
        Set(ByVal value As Boolean)
            _DXFLaser = value
        End Set
    End Property

    Public Property DontInventoryScrap() As Boolean
        Get
            Return _DontInventoryScrap
        End Get
        Set(ByVal value As Boolean)
            _DontInventoryScrap = value
        End Set
    End Property

    Public Property SaveNest() As Boolean
        Get
            Return _SaveNest
        End Get
        Set(ByVal value As Boolean)
            _SaveNest = value
        End Set
    End Property

    Public Property SaveAnestParts() As Boolean
        Get
            Return _SaveAnestParts
        End Get
        Set(ByVal value As Boolean)
            _SaveAnestParts = value
        End Set
    End Property

    ''' <summary>
    ''' The delimiter is stored without any length check, so multi-character or empty delimiters are
    ''' accepted.
    ''' </summary>
    Public Property Delimiter2() As String
        Get
            Return _Delimiter2
        End Get
        Set(ByVal value As String)
            _Delimiter2 = value
        End Set
    End Property

    Public Property Delimiter3() As String
        Get
            Return _Delimiter3
        End Get
        Set(ByVal value As String)
            _Delimiter3 = value
        End Set
    End Property

    Public Property Delimiter4() As String
        Get
            Return _Delimiter4
        End Get
        Set(ByVal value As String)
            _Delimiter4 = value
        End Set
    End Property

    Public Property Delimiter5() As String
        Get
            Return _Delimiter5
        End Get
        Set(ByVal value As String)
            _Delimiter5 = value
        End Set
    End Property

    ''' <summary>
    ''' Label text is kept verbatim, including leading or trailing spaces.
    ''' </summary>
    Public Property LabelInfo1() As String
        Get
            Return _LabelInfo1
        End Get
        Set(ByVal value As String)
            _LabelInfo1 = value
        End Set
    End Property

    Public Property LabelInfo2() As String
        Get
            Return _LabelInfo2
        End Get
        Set(ByVal value As String)
            _LabelInfo2 = value
        End Set
    End Property

    Public Property LabelInfo3() As String
        Get
            Return _LabelInfo3
        End Get
        Set(ByVal value As String)
            _LabelInfo3 = value
        End Set
    End Property

    Public Property LabelInfo4() As String
        Get
            Return _LabelInfo4
        End Get
        Set(ByVal value As String)
            _LabelInfo4 = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from NameSpace1: writing CNCNameSpace1 leaves _NameSpace1 untouched, so the two
    ''' series must be set one by one.
    ''' </summary>
    Public Property CNCNameSpace1() As Long?
        Get
            Return _CNCNameSpace1
        End Get
        Set(ByVal value As Long?)
            _CNCNameSpace1 = value
        End Set
    End Property

    Public Property CNCNameSpace2() As Long?
        Get
            Return _CNCNameSpace2
        End Get
        Set(ByVal value As Long?)
            ' Overwrites any earlier value; restoring a previous setting means assigning it again.
            _CNCNameSpace2 = value
        End Set
    End Property

#End Region

End Class
