#Region "Imports"


#End Region

Partial Public Class JobRecord
    Inherits clsReturnValueBase

#Region "CNC Range"

    ''' <summary>
    ''' Nothing is distinct from 0 in this range value; no ordering between CNCNameSpace3, 4 and 5
    ''' is enforced here.
    ''' </summary>
    Public Property CNCNameSpace3() As Long?
        Get
            ' The getter returns the backing field as it is, with no conversion, so a value
            ' written here comes back unchanged, negative numbers included.
            Return _CNCNameSpace3
        End Get
        Set(value As Long?)
            _CNCNameSpace3 = value
        End Set
    End Property

    ''' <summary>
    ''' CNCNameSpace4 has its own backing field, so assigning it leaves CNCNameSpace3 and
    ''' CNCNameSpace5 as they were; any range logic built on the three must read each one
    ''' separately.
    ''' </summary>
    Public Property CNCNameSpace4() As Long?
        Get
            Return _CNCNameSpace4
        End Get
        Set(value As Long?)
            _CNCNameSpace4 = value
        End Set
    End Property

    ''' <summary>
    ''' As with the other range members, the setter takes any Long value or Nothing without a check,
    ''' so every constraint on this value belongs to the code that reads it.
    ''' </summary>
    Public Property CNCNameSpace5() As Long?
        Get
            Return _CNCNameSpace5
        End Get
        Set(value As Long?)
            _CNCNameSpace5 = value
        End Set
    End Property

    ''' <summary>
    ''' The description is stored exactly as passed in. It is not trimmed and has no length limit,
    ''' and Nothing and an empty string stay distinct, so readers must handle both.
    ''' </summary>
    Public Property JobDescription() As String
        Get
            Return _JobDescription
        End Get
        Set(value As String)
            _JobDescription = value
        End Set
    End Property

#End Region

#Region "SPC CNC Range"

    ''' <summary>
    ''' The SPC range members are stored apart from the CNCNameSpace members, so setting one set
    ''' never changes the other.
    ''' </summary>
    Public Property SPCNCNameSpace1() As Long?
        Get
            ' The getter returns the stored value directly. Reading SPCNCNameSpace1 after only the
            ' CNCNameSpace members have been set still gives whatever this field last held.
            Return _SPCNCNameSpace1
        End Get
        Set(value As Long?)
            _SPCNCNameSpace1 = value
        End Set
    End Property

    Public Property SPCNCNameSpace2() As Long?
        Get
            Return _SPCNCNameSpace2
        End Get
        Set(value As Long?)
            _SPCNCNameSpace2 = value
        End Set
    End Property

    Public Property SPCNCNameSpace3() As Long?
        Get
            Return _SPCNCNameSpace3
        End Get
        Set(value As Long?)
            _SPCNCNameSpace3 = value
        End Set
    End Property

    Public Property SPCNCNameSpace4() As Long?
        Get
            Return _SPCNCNameSpace4
        End Get
        Set(value As Long?)
            _SPCNCNameSpace4 = value
        End Set
    End Property

    Public Property SPCNCNameSpace5() As Long?
        Get
            Return _SPCNCNameSpace5
        End Get
        Set(value As Long?)
            _SPCNCNameSpace5 = value
        End Set
    End Property

#End Region

#Region "Nesting Defaults"

    ''' <summary>
    ''' Each flag in this region is a plain Boolean with no side effect when set. Turning
    ''' UsePrimaryKnowDrawing on or off does not change UsePrimaryPost, Template or SaveGeometry.
    ''' </summary>
    Public Property UsePrimaryKnowDrawing() As Boolean
        Get
            Return _UsePrimaryKnowDrawing
        End Get
        Set(value As Boolean)
            _UsePrimaryKnowDrawing = value
        End Set
    End Property

    Public Property UsePrimaryPost() As Boolean
        Get
            Return _UsePrimaryPost
        End Get
        Set(value As Boolean)
            _UsePrimaryPost = value
        End Set
    End Property

    ''' <summary>
    ''' Template is only a stored flag. Nothing in this class copies settings or locks other members
    ''' when it is True.
    ''' </summary>
    Public Property Template() As Boolean
        Get
            Return _Template
        End Get
        Set(value As Boolean)
            _Template = value
        End Set
    End Property

    Public Property SaveGeometry() As Boolean
        Get
            Return _SaveGeometry
        End Get
        Set(value As Boolean)
            _SaveGeometry = value
        End Set
    End Property

#End Region

#Region "Advanced Nesting"

    ''' <summary>
    ''' RepeatedLayout, QtyPrintLabel and PrintSingleBarCode are independent flags, so any
    ''' combination of them, including all True, can be stored at once.
    ''' </summary>
    Public Property RepeatedLayout() As Boolean
        Get
            Return _RepeatedLayout
        End Get
        Set(value As Boolean)
            _RepeatedLayout = value
        End Set
    End Property

    Public Property QtyPrintLabel() As Boolean
        Get
            Return _QtyPrintLabel
        End Get
        Set(value As Boolean)
            _QtyPrintLabel = value
        End Set
    End Property

    Public Property PrintSingleBarCode() As Boolean
        Get
            Return _PrintSingleBarCode
        End Get
        Set(value As Boolean)
            _PrintSingleBarCode = value
        End Set
    End Property

    ''' <summary>
    ''' Setting UseAnestDefaults to True does not reset or overwrite the other nesting members here.
    ''' Applying defaults is left to whatever code reads the flag.
    ''' </summary>
    Public Property UseAnestDefaults() As Boolean
        Get
            Return _UseAnestDefaults
        End Get
        Set(value As Boolean)
            _UseAnestDefaults = value
        End Set
    End Property

    ''' <summary>
    ''' The shift name is free text stored as given. No lookup or check against a list takes place
    ''' on assignment.
    ''' </summary>
    Public Property SecondShiftName() As String
        Get
            Return _SecondShiftName
        End Get
        Set(value As String)
            _SecondShiftName = value
        End Set
    End Property

    ''' <summary>
    ''' PackingDirection accepts any Long or Nothing, so no fixed set of direction codes is enforced
    ''' here. A caller that maps codes to directions must reject unknown values itself.
    ''' </summary>
    Public Property PackingDirection() As Long?
        Get
            Return _PackingDirection
        End Get
        Set(value As Long?)
            _PackingDirection = value
        End Set
    End Property

    ''' <summary>
    ''' NestingStart is held as text and is not parsed when set, so a malformed value only shows up
    ''' where it is later read.
    ''' </summary>
    Public Property NestingStart() As String
        Get
            Return _NestingStart
        End Get
        Set(value As String)
            _NestingStart = value
        End Set
    End Property

#End Region

#Region "Label"

    ''' <summary>
    ''' LabelParts and LabelRepParts are stored apart, so enabling labels for repeated parts does
    ''' not also enable LabelParts.
    ''' </summary>
    Public Property LabelParts() As Boolean
        Get
            Return _LabelParts
        End Get
        Set(value As Boolean)
            _LabelParts = value
        End Set
    End Property

    Public Property LabelRepParts() As Boolean
        Get
            Return _LabelRepParts
        End Get
        Set(value As Boolean)
            _LabelRepParts = value
        End Set
    End Property

    ''' <summary>
    ''' The label text size is a String, not a number, and the setter does not parse it. A value
    ''' such as "12" and one such as "abc" are both kept as given.
    ''' </summary>
    Public Property LabelTextSize() As String
        Get
            Return _LabelTextSize
        End Get
        Set(value As String)
            _LabelTextSize = value
        End Set
    End Property

#End Region

#Region "File Info"

    ''' <summary>
    ''' SummaryReport is independent of CreateSummaryReport and SingleSummaryReport. All three flags
    ''' are separate fields and setting one leaves the others alone.
    ''' </summary>
    Public Property SummaryReport() As Boolean
        Get
            Return _SummaryReport
        End Get
        Set(value As Boolean)
            _SummaryReport = value
        End Set
    End Property

    ''' <summary>
    ''' Like LabelTextSize, this size is kept as text without parsing or range checking.
    ''' </summary>
    Public Property SummaryTextSize() As String
        Get
            Return _SummaryTextSize
        End Get
        Set(value As String)
            _SummaryTextSize = value
        End Set
    End Property

    ''' <summary>
    ''' Accuracy is a nullable Long held separately from AccNDec. Nothing here keeps the two
    ''' consistent with each other.
    ''' </summary>
    Public Property Accuracy() As Long?
        Get
            Return _Accuracy
        End Get
        Set(value As Long?)
            _Accuracy = value
        End Set
    End Property

    ''' <summary>
    ''' FileFormat is free text, with no check against a list of known formats and no change of
    ''' case.
    ''' </summary>
    Public Property FileFormat() As String
        Get
            Return _FileFormat
        End Get
        Set(value As String)
            _FileFormat = value
        End Set
    End Property

    Public Property ShapeDone() As Boolean
        Get
            Return _ShapeDone
        End Get
        Set(value As Boolean)
            _ShapeDone = value
        End Set
    End Property

    ''' <summary>
    ''' SheetOrgin takes any Long or Nothing. No set of allowed origin codes is checked here.
    ''' </summary>
    Public Property SheetOrgin() As Long?
        Get
            Return _SheetOrgin
        End Get
        Set(value As Long?)
            _SheetOrgin = value
        End Set
    End Property

    Public Property PartShapeDone() As Boolean
        Get
            Return _PartShapeDone
        End Get
        Set(value As Boolean)
            _PartShapeDone = value
        End Set
    End Property

    Public Property SheetNumberPersist() As Boolean
        Get
            Return _SheetNumberPersist
        End Get
        Set(value As Boolean)
            _SheetNumberPersist = value
        End Set
    End Property

    Public Property PrintJobReports() As Boolean
        Get
            Return _PrintJobReports
        End Get
        Set(value As Boolean)
            _PrintJobReports = value
        End Set
    End Property

    Public Property StartPointLong() As Boolean
        Get
            Return _StartPointLong
        End Get
        Set(value As Boolean)
            _StartPointLong = value
        End Set
    End Property

    ''' <summary>
    ''' Bridge and BridgeWidth are separate members. Setting Bridge to False keeps the last
    ''' BridgeWidth, so a reader must test Bridge before relying on the width.
    ''' </summary>
    Public Property Bridge() As Boolean
        Get
            Return _Bridge
        End Get
        Set(value As Boolean)
            _Bridge = value
        End Set
    End Property

    ''' <summary>
    ''' The width is a nullable Decimal stored without rounding or a range check, so zero and
    ''' negative widths are kept as given.
    ''' </summary>
    Public Property BridgeWidth() As Decimal?
        Get
            Return _BridgeWidth
        End Get
        Set(value As Decimal?)
            _BridgeWidth = value
        End Set
    End Property

    ''' <summary>
    ''' MinCornerOffset, MinAngle and MinBridgePerPart have no shared rule. Each setter stores its
    ''' value alone, and any value, negative ones included, is accepted.
    ''' </summary>
    Public Property MinCornerOffset() As Decimal?
        Get
            Return _MinCornerOffset
        End Get
        Set(value As Decimal?)
            _MinCornerOffset = value
        End Set
    End Property

    Public Property MinAngle() As Decimal?
        Get
            Return _MinAngle
        End Get
        Set(value As Decimal?)
            _MinAngle = value
        End Set
    End Property

    ''' <summary>
    ''' MinBridgePerPart accepts zero or negative counts as given. Only code that reads it can
    ''' impose a lower limit.
    ''' </summary>
    Public Property MinBridgePerPart() As Long?
        Get
            Return _MinBridgePerPart
        End Get
        Set(value As Long?)
            _MinBridgePerPart = value
        End Set
    End Property

    ''' <summary>
    ''' CodeAsSinglePart and NestAndCodeSinglePart are independent flags, so both can be True at the
    ''' same time. Code that treats them as exclusive must resolve that itself.
    ''' </summary>
    Public Property CodeAsSinglePart() As Boolean
        Get
            Return _CodeAsSinglePart
        End Get
        Set(value As Boolean)
            _CodeAsSinglePart = value
        End Set
    End Property

    Public Property NestPart() As Boolean
        Get
            Return _NestPart
        End Get
        Set(value As Boolean)
            _NestPart = value
        End Set
    End Property

    ''' <summary>
    ''' CommonLine is a plain flag with no effect on the Bridge members or any other setting when
    ''' changed.
    ''' </summary>
    Public Property CommonLine() As Boolean
        Get
            Return _CommonLine
        End Get
        Set(value As Boolean)
            _CommonLine = value
        End Set
    End Property

    Public Property NestAndCodeSinglePart() As Boolean
        Get
            Return _NestAndCodeSinglePart
        End Get
        Set(value As Boolean)
            _NestAndCodeSinglePart = value
        End Set
    End Property

    Public Property RenameLayers() As Boolean
        Get
            Return _RenameLayers
        End Get
        Set(value As Boolean)
            _RenameLayers = value
        End Set
    End Property

    ''' <summary>
    ''' SmallArea is a nullable Decimal with no unit conversion or rounding, and it is separate from
    ''' SmallDimension and SMXArea.
    ''' </summary>
    Public Property SmallArea() As Decimal?
        Get
            Return _SmallArea
        End Get
        Set(value As Decimal?)
            _SmallArea = value
        End Set
    End Property

    ''' <summary>
    ''' SequenceSort takes any Long or Nothing. No list of sort codes is enforced on assignment.
    ''' </summary>
    Public Property SequenceSort() As Long?
        Get
            Return _SequenceSort
        End Get
        Set(value As Long?)
            _SequenceSort = value
        End Set
    End Property

#End Region

#Region "Reports Info"

    Public Property CreateSummaryReport() As Boolean
        Get
            Return _CreateSummaryReport
        End Get
        Set(value As Boolean)
            _CreateSummaryReport = value
        End Set
    End Property

    ''' <summary>
    ''' The default filler quantity is kept as given, so zero or a negative count is stored without
    ''' complaint.
    ''' </summary>
    Public Property DefaultFillerQty() As Long?
        Get
            Return _DefaultFillerQty
        End Get
        Set(value As Long?)
            _DefaultFillerQty = value
        End Set
    End Property

    ''' <summary>
    ''' IsIrregularPart and HasBacksidePart are stored flags only. Neither is derived from part data
    ''' inside this class.
    ''' </summary>
    Public Property IsIrregularPart() As Boolean
        Get
            Return _IsIrregularPart
        End Get
        Set(value As Boolean)
            _IsIrregularPart = value
        End Set
    End Property

    ''' <summary>
    ''' HasBacksidePart does not follow BacksideNesting; the two Booleans are set separately and may
    ''' disagree.
    ''' </summary>
    Public Property HasBacksidePart() As Boolean
        Get
            Return _HasBacksidePart
        End Get
        Set(value As Boolean)
            _HasBacksidePart = value
        End Set
    End Property

    ''' <summary>
    ''' LabelInfo5 through LabelInfo8 are four unrelated free-text fields. Setting one never fills
    ''' or clears another.
    ''' </summary>
    Public Property LabelInfo5() As String
        Get
            Return _LabelInfo5
        End Get
        Set(value As String)
            _LabelInfo5 = value
        End Set
    End Property

    Public Property LabelInfo6() As String
        Get
            Return _LabelInfo6
        End Get
        Set(value As String)
            _LabelInfo6 = value
        End Set
    End Property

    Public Property LabelInfo7() As String
        Get
            Return _LabelInfo7
        End Get
        Set(value As String)
            _LabelInfo7 = value
        End Set
    End Property

    Public Property LabelInfo8() As String
        Get
            Return _LabelInfo8
        End Get
        Set(value As String)
            _LabelInfo8 = value
        End Set
    End Property

#End Region

#Region "Info needed from Parts view"

    ''' <summary>
    ''' A single flag with no side effect, kept apart from AssemblyLabelsInheritSetting.
    ''' </summary>
    Public Property AssemblyUseMasterSettings() As Boolean
        Get
            Return _AssemblyUseMasterSettings
        End Get
        Set(value As Boolean)
            _AssemblyUseMasterSettings = value
        End Set
    End Property

#End Region

#Region "Info used for Confirm ( Speed Assembly by getting Advanced Summary info in one call)"

    ''' <summary>
    ''' The spacing, row and summary values in this region are Strings, not numbers. Texts such as
    ''' "1.5" and "1.50" stay different and are not converted by culture, so any comparison or
    ''' arithmetic needs parsing by the reader.
    ''' </summary>
    Public Property NestHorzSpacing() As String
        Get
            Return _NestHorzSpacing
        End Get
        Set(value As String)
            _NestHorzSpacing = value
        End Set
    End Property

    Public Property NestVertSpacing() As String
        Get
            Return _NestVertSpacing
        End Get
        Set(value As String)
            _NestVertSpacing = value
        End Set
    End Property

    Public Property NestLayoutsPerRow() As String
        Get
            Return _NestLayoutsPerRow
        End Get
        Set(value As String)
            _NestLayoutsPerRow = value
        End Set
    End Property

    ''' <summary>
    ''' NestSummaryLocation and NestSummaryLength are stored as text exactly as supplied.
    ''' </summary>
    Public Property NestSummaryLocation() As String
        Get
            Return _NestSummaryLocation
        End Get
        Set(value As String)
            _NestSummaryLocation = value
        End Set
    End Property

    Public Property NestSummaryLength() As String
        Get
            Return _NestSummaryLength
        End Get
        Set(value As String)
            _NestSummaryLength = value
        End Set
    End Property

    ''' <summary>
    ''' The key is an opaque String kept as given, with no lookup or check when it is set.
    ''' </summary>
    Public Property OpenCartControlCBOKey() As String
        Get
            Return _OpenCartControlCBOKey
        End Get
        Set(value As String)
            _OpenCartControlCBOKey = value
        End Set
    End Property
#End Region


#Region "Backside Setting"

    ''' <summary>
    ''' BacksideNesting is a plain flag. Turning it on does not set HasBacksidePart or change any
    ''' label setting.
    ''' </summary>
    Public Property BacksideNesting() As Boolean
        Get
            Return _BacksideNesting
        End Get
        Set(value As Boolean)
            _BacksideNesting = value
        End Set
    End Property

    ''' <summary>
    ''' This inherit setting is a nullable Long, so Nothing, zero and other codes all remain
    ''' distinct. No allowed set of codes is checked here.
    ''' </summary>
    Public Property AssemblyLabelsInheritSetting() As Long?
        Get
            Return _AssemblyLabelsInheritSetting
        End Get
        Set(value As Long?)
            _AssemblyLabelsInheritSetting = value
        End Set
    End Property

#End Region

#Region "Part Multiplier"
    ''' <summary>
    ''' IsPartMultiplierEnabled and PartMultiplier are independent. With the flag False and
    ''' PartMultiplier 3, both values are stored, and a reader must test the flag before using the
    ''' multiplier.
    ''' </summary>
    Public Property IsPartMultiplierEnabled() As Boolean
        Get
            Return _IsPartMultiplierEnabled
        End Get
        Set(value As Boolean)
            _IsPartMultiplierEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' The multiplier is a nullable Integer with no positivity check, so 0 or a negative value is
    ''' kept as given.
    ''' </summary>
    Public Property PartMultiplier() As Integer?
        Get
            Return _PartMultiplier
        End Get
        Set(value As Integer?)
            _PartMultiplier = value
        End Set
    End Property
#End Region


#Region "Text"

    ''' <summary>
    ''' DisplayPoint accepts any Integer or Nothing. No range of point positions is enforced on
    ''' assignment.
    ''' </summary>
    Public Property DisplayPoint() As Integer?
        Get
            Return _DisplayPoint
        End Get
        Set(value As Integer?)
            _DisplayPoint = value
        End Set
    End Property

    ''' <summary>
    ''' The three text display flags are stored separately, and setting one does not affect the
    ''' others.
    ''' </summary>
    Public Property IsTextDisplayLongEdge() As Boolean
        Get
            Return _IsTextDisplayLongEdge
        End Get
        Set(value As Boolean)
            _IsTextDisplayLongEdge = value
        End Set
    End Property

    Public Property IsTextDisplayPartRotation() As Boolean
        Get
            Return _IsTextDisplayPartRotation
        End Get
        Set(value As Boolean)
            _IsTextDisplayPartRotation = value
        End Set
    End Property

    Public Property IsTextDisplayReduceScale() As Boolean
        Get
            Return _IsTextDisplayReduceScale
        End Get
        Set(value As Boolean)
            _IsTextDisplayReduceScale = value
        End Set
    End Property
#End Region


#Region "Scale"
    ''' <summary>
    ''' The angle tolerance is a nullable Decimal kept without range or unit conversion.
    ''' </summary>
    Public Property ToleranceAngle() As Decimal?
        Get
            Return _ToleranceAngle
        End Get
        Set(value As Decimal?)
            _ToleranceAngle = value
        End Set
    End Property

    ''' <summary>
    ''' LengthScaleFactor and WidthScaleFactor are set independently, and zero or negative factors
    ''' are accepted as given.
    ''' </summary>
    Public Property LengthScaleFactor() As Decimal?
        Get
            Return _LengthScaleFactor
        End Get
        Set(value As Decimal?)
            _LengthScaleFactor = value
        End Set
    End Property

    Public Property WidthScaleFactor() As Decimal?
        Get
            Return _WidthScaleFactor
        End Get
        Set(value As Decimal?)
            _WidthScaleFactor = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning AutoScaleFactor does not recompute LengthScaleFactor or WidthScaleFactor. Each
    ''' scale member holds only what was last written to it.
    ''' </summary>
    Public Property AutoScaleFactor() As Decimal?
        Get
            Return _AutoScaleFactor
        End Get
        Set(value As Decimal?)
            _AutoScaleFactor = value
        End Set
    End Property

#End Region

#Region "Cluster"

    ''' <summary>
    ''' HorizontalOnly is a plain flag stored alongside the cluster text members, with no effect on
    ''' them when set.
    ''' </summary>
    Public Property HorizontalOnly() As Boolean
        Get
            Return _HorizontalOnly
        End Get
        Set(value As Boolean)
            _HorizontalOnly = value
        End Set
    End Property

    Public Property ClusterName() As String
        Get
            Return _ClusterName
        End Get
        Set(value As String)
            _ClusterName = value
        End Set
    End Property

    ''' <summary>
    ''' ClusterLocationPoint, ClusterNormalVector and ClusterRotation are single Strings. The setter
    ''' does not split them into coordinates or angles, so their format is only checked where they
    ''' are read.
    ''' </summary>
    Public Property ClusterLocationPoint() As String
        Get
            Return _ClusterLocationPoint
        End Get
        Set(value As String)
            _ClusterLocationPoint = value
        End Set
    End Property

    Public Property ClusterNormalVector() As String
        Get
            Return _ClusterNormalVector
        End Get
        Set(value As String)
            _ClusterNormalVector = value
        End Set
    End Property

    Public Property ClusterRotation() As String
        Get
            Return _ClusterRotation
        End Get
        Set(value As String)
            _ClusterRotation = value
        End Set
    End Property

    ''' <summary>
    ''' The two expansion values are unrelated free-text fields stored as given.
    ''' </summary>
    Public Property ClusterExpansion1() As String
        Get
            Return _ClusterExpansion1
        End Get
        Set(value As String)
            _ClusterExpansion1 = value
        End Set
    End Property

    Public Property ClusterExpansion2() As String
        Get
            Return _ClusterExpansion2
        End Get
        Set(value As String)
            _ClusterExpansion2 = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' RecordLocked, LockedBy and LockedAtTimeStamp are three separate fields. Setting RecordLocked
    ''' to False does not clear LockedBy or the timestamp, so stale lock details remain until each
    ''' member is overwritten.
    ''' </summary>
    Public Property RecordLocked() As Boolean
        Get
            Return _RecordLocked
        End Get
        Set(value As Boolean)
            _RecordLocked = value
        End Set
    End Property

    Public Property LockedBy() As String
        Get
            Return _LockedBy
        End Get
        Set(value As String)
            _LockedBy = value
        End Set
    End Property

    ''' <summary>
    ''' The lock time is a nullable Date stored as given, with no time zone or Kind conversion on
    ''' set or get.
    ''' </summary>
    Public Property LockedAtTimeStamp() As Date?
        Get
            Return _LockedAtTimeStamp
        End Get
        Set(value As Date?)
            _LockedAtTimeStamp = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the same array instance that was assigned, and the setter stores the
    ''' caller's array itself. Changing that array's bytes afterwards changes what RowRevision
    ''' returns, so copy it first if it must stay fixed.
    ''' </summary>
    Public Property RowRevision() As Byte()
        Get
            Return _RowRevision
        End Get
        Set(value As Byte())
            _RowRevision = value
        End Set
    End Property

    ''' <summary>
    ''' ClusterParts is a nullable Long. It is not counted from the cluster members, so it is only
    ''' as current as its last assignment.
    ''' </summary>
    Public Property ClusterParts() As Long?
        Get
            Return _ClusterParts
        End Get
        Set(value As Long?)
            _ClusterParts = value
        End Set
    End Property


    ''' <summary>
    ''' The output configuration is kept as one opaque String without parsing.
    ''' </summary>
    Public Property TNPOutputConfig() As String
        Get
            Return _TNPOutputConfig
        End Get
        Set(value As String)
            _TNPOutputConfig = value
        End Set
    End Property

    ''' <summary>
    ''' SPCSmallPartZone takes any Long or Nothing, separate from the SPC range members.
    ''' </summary>
    Public Property SPCSmallPartZone() As Long?
        Get
            Return _SPCSmallPartZone
        End Get
        Set(value As Long?)
            _SPCSmallPartZone = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no range or unit check.
    ''' </summary>
    Public Property SPCPercentExtension() As Decimal?
        Get
            Return _SPCPercentExtension
        End Get
        Set(value As Decimal?)
            _SPCPercentExtension = value
        End Set
    End Property


    ''' <summary>
    ''' AccNDec is an Integer kept apart from Accuracy, which is a Long. No conversion between the
    ''' two takes place here.
    ''' </summary>
    Public Property AccNDec() As Integer?
        Get
            Return _AccNDec
        End Get
        Set(value As Integer?)
            _AccNDec = value
        End Set
    End Property

    ''' <summary>
    ''' BridgeOverride is text and is independent of the Bridge flag and BridgeWidth. Setting it
    ''' does not change either.
    ''' </summary>
    Public Property BridgeOverride() As String
        Get
            Return _BridgeOverride
        End Get
        Set(value As String)
            _BridgeOverride = value
        End Set
    End Property

    ''' <summary>
    ''' ClusterBridge is a nullable Decimal separate from BridgeWidth, and any value, zero or
    ''' negative, is stored.
    ''' </summary>
    Public Property ClusterBridge() As Decimal?
        Get
            Return _ClusterBridge
        End Get
        Set(value As Decimal?)
            _ClusterBridge = value
        End Set
    End Property

    ''' <summary>
    ''' ForceSquare and FlattenSpline are nullable Integers rather than Booleans, so values beyond 0
    ''' and 1 are accepted and Nothing stays distinct from 0.
    ''' </summary>
    Public Property ForceSquare() As Integer?
        Get
            Return _ForceSquare
        End Get
        Set(value As Integer?)
            _ForceSquare = value
        End Set
    End Property

    Public Property FlattenSpline() As Integer?
        Get
            Return _FlattenSpline
        End Get
        Set(value As Integer?)
            _FlattenSpline = value
        End Set
    End Property

    ''' <summary>
    ''' The header text height is a Decimal, unlike the label and summary sizes, which are Strings.
    ''' It is stored without rounding.
    ''' </summary>
    Public Property NestHeaderTextHeight() As Decimal?
        Get
            Return _NestHeaderTextHeight
        End Get
        Set(value As Decimal?)
            _NestHeaderTextHeight = value
        End Set
    End Property

    ''' <summary>
    ''' PrintNestPDF, PrintSinglePDF and PrintMaterialUsagePDF are independent flags, and any mix of
    ''' them can be set.
    ''' </summary>
    Public Property PrintNestPDF() As Boolean
        Get
            Return _PrintNestPDF
        End Get
        Set(value As Boolean)
            _PrintNestPDF = value
        End Set
    End Property

    Public Property PrintSinglePDF() As Boolean
        Get
            Return _PrintSinglePDF
        End Get
        Set(value As Boolean)
            _PrintSinglePDF = value
        End Set
    End Property

    Public Property PrintMaterialUsagePDF() As Boolean
        Get
            Return _PrintMaterialUsagePDF
        End Get
        Set(value As Boolean)
            _PrintMaterialUsagePDF = value
        End Set
    End Property

    ''' <summary>
    ''' CombinePDFs is a nullable Integer, not a Boolean, so codes other than 0 and 1 are stored as
    ''' given.
    ''' </summary>
    Public Property CombinePDFs() As Integer?
        Get
            Return _CombinePDFs
        End Get
        Set(value As Integer?)
            _CombinePDFs = value
        End Set
    End Property

    ''' <summary>
    ''' The trim amount is text, not a number, and is kept without parsing.
    ''' </summary>
    Public Property PinTrimAmount() As String
        Get
            Return _PinTrimAmount
        End Get
        Set(value As String)
            _PinTrimAmount = value
        End Set
    End Property

    ''' <summary>
    ''' PIPEnabled is a nullable Integer. The PIP members below keep their values whatever this
    ''' holds, so a reader must check it before using them.
    ''' </summary>
    Public Property PIPEnabled() As Integer?
        Get
            Return _PIPEnabled
        End Get
        Set(value As Integer?)
            _PIPEnabled = value
        End Set
    End Property

    Public Property PIPArea() As Decimal?
        Get
            Return _PIPArea
        End Get
        Set(value As Decimal?)
            _PIPArea = value
        End Set
    End Property

    Public Property PIPLayer() As String
        Get
            Return _PIPLayer
        End Get
        Set(value As String)
            _PIPLayer = value
        End Set
    End Property

    ''' <summary>
    ''' PIPXMin and PIPYMin are set independently, with no check against each other or against
    ''' PIPArea.
    ''' </summary>
    Public Property PIPXMin() As Decimal?
        Get
            Return _PIPXMin
        End Get
        Set(value As Decimal?)
            _PIPXMin = value
        End Set
    End Property

    Public Property PIPYMin() As Decimal?
        Get
            Return _PIPYMin
        End Get
        Set(value As Decimal?)
            _PIPYMin = value
        End Set
    End Property

    ''' <summary>
    ''' PlotDirection is an Integer kept separate from PackingDirection, which is a Long. No mapping
    ''' between the two is kept here.
    ''' </summary>
    Public Property PlotDirection() As Integer?
        Get
            Return _PlotDirection
        End Get
        Set(value As Integer?)
            _PlotDirection = value
        End Set
    End Property

    ''' <summary>
    ''' GeometryScale is independent of the length, width and auto scale factors, and none of them
    ''' is derived from it.
    ''' </summary>
    Public Property GeometryScale() As Decimal?
        Get
            Return _GeometryScale
        End Get
        Set(value As Decimal?)
            _GeometryScale = value
        End Set
    End Property

    ''' <summary>
    ''' SinglePrefix and SingleSuffix are stored apart and are not joined or applied to any name
    ''' inside this class.
    ''' </summary>
    Public Property SinglePrefix() As String
        Get
            Return _SinglePrefix
        End Get
        Set(value As String)
            _SinglePrefix = value
        End Set
    End Property

    Public Property SingleSuffix() As String
        Get
            Return _SingleSuffix
        End Get
        Set(value As String)
            _SingleSuffix = value
        End Set
    End Property

    Public Property SmallDimension() As Decimal?
        Get
            Return _SmallDimension
        End Get
        Set(value As Decimal?)
            _SmallDimension = value
        End Set
    End Property

    ''' <summary>
    ''' StartPointOverride is text and does not change the StartPointLong flag; both values are kept
    ''' side by side.
    ''' </summary>
    Public Property StartPointOverride() As String
        Get
            Return _StartPointOverride
        End Get
        Set(value As String)
            _StartPointOverride = value
        End Set
    End Property

    ''' <summary>
    ''' The edge allowance is a nullable Integer with no range check.
    ''' </summary>
    Public Property SingleEdgeAllowance() As Integer?
        Get
            Return _SingleEdgeAllowance
        End Get
        Set(value As Integer?)
            _SingleEdgeAllowance = value
        End Set
    End Property

    Public Property SingleSummaryReport() As Boolean
        Get
            Return _SingleSummaryReport
        End Get
        Set(value As Boolean)
            _SingleSummaryReport = value
        End Set
    End Property

    ''' <summary>
    ''' PIPNoCutLayer is stored separately from PIPLayer, and the two are not compared, so they may
    ''' hold the same layer name.
    ''' </summary>
    Public Property PIPNoCutLayer() As String
        Get
            Return _PIPNoCutLayer
        End Get
        Set(value As String)
            _PIPNoCutLayer = value
        End Set
    End Property

    ''' <summary>
    ''' EnableCutterBridge is a flag separate from Bridge. Turning one on does not turn on the
    ''' other.
    ''' </summary>
    Public Property EnableCutterBridge() As Boolean
        Get
            Return _EnableCutterBridge
        End Get
        Set(value As Boolean)
            _EnableCutterBridge = value
        End Set
    End Property

    ''' <summary>
    ''' The small-part edge offset is a nullable Decimal stored as given, negative values included.
    ''' </summary>
    Public Property SmallPartEdgeOffset() As Decimal?
        Get
            Return _SmallPartEdgeOffset
        End Get
        Set(value As Decimal?)
            _SmallPartEdgeOffset = value
        End Set
    End Property

    ''' <summary>
    ''' StaydownPIPBridging is a nullable Integer, so it can hold codes beyond on and off, and it is
    ''' not tied to PIPEnabled.
    ''' </summary>
    Public Property StaydownPIPBridging() As Integer?
        Get
            Return _StaydownPIPBridging
        End Get
        Set(value As Integer?)
            _StaydownPIPBridging = value
        End Set
    End Property

    ''' <summary>
    ''' SMXArea is a nullable Decimal kept apart from SmallArea and PIPArea; setting it affects no
    ''' other area member.
    ''' </summary>
    Public Property SMXArea() As Decimal?
        Get
            Return _SMXArea
        End Get
        Set(value As Decimal?)
            _SMXArea = value
        End Set
    End Property

End Class
