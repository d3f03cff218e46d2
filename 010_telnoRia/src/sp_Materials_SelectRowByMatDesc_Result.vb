' Holds the values of one material record in plain property bags, in two shapes: a full form with
' about fifty members and a short form with only the first four. Neither class computes anything.
' Each property reads or writes its own private field and nothing else, so state lives only in
' those fields and no member depends on another. Values move in through the setters and out
' through the getters in whatever order callers choose, and the last write wins. Parsing, range
' checks and defaults beyond the language's own are left to the code that fills or reads the
' objects.
Imports rcGlobalExceptionHandler

''' <summary>
''' One instance carries one record; it inherits clsReturnValueBase, so it can be passed wherever
''' that base type is expected, but none of the members shown here use or override anything from it.
''' </summary>
Public Class sp_Materials_SelectRowByMatDesc_Result
    Inherits clsReturnValueBase

    ''' <summary>
    ''' The identifier is a non-nullable Long, so a record that was never filled still reports 0
    ''' rather than Nothing; callers cannot tell "unset" from a real 0 by this field alone.
    ''' </summary>
    Private _MaterialID As Long
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string, so code reading them must handle
    ''' Nothing as well as empty text; the two are kept apart and nothing here converts one into the
    ''' other.
    ''' </summary>
    Private _MatDesc As String
    Private _MatCode As String
    ''' <summary>
    ''' Dimensions, allowances, counts and cost are kept as text with no conversion, so any numeric
    ''' use needs parsing by the caller; compared as strings they order by characters, for example
    ''' "10" sorts before "9" because '1' comes before '9'.
    ''' </summary>
    Private _Thickness As String
    Private _MinDropOff As String
    Private _YDim As String
    Private _XDim As String
    Private _BridgeWidth As String
    Private _EdgeAllowance As String
    Private _Rotation As String
    Private _Attribute1 As String
    Private _Attribute2 As String
    Private _Attribute3 As String
    Private _Attribute4 As String
    Private _Attribute5 As String
    ''' <summary>
    ''' Flag fields are Boolean? and so carry three states: True, False and Nothing. In a VB If
    ''' statement Nothing acts as False, and Not Nothing is still Nothing, so both "If
    ''' x.DisableScrap" and "If Not x.DisableScrap" skip their bodies when the flag is Nothing.
    ''' </summary>
    Private _DisableScrap? As Boolean
    Private _MaterialHandlingCode As String
    Private _Deleted? As Boolean
    ''' <summary>
    ''' The four side allowances are separate fields next to EdgeAllowance, and nothing in this
    ''' class ties them together, so setting one leaves the others and EdgeAllowance unchanged.
    ''' </summary>
    Private _LEdgeAllowance As String
    Private _REdgeAllowance As String
    Private _TEdgeAllowance As String
    Private _BEdgeAllowance As String
    Private _CutScrap? As Boolean
    Private _UseScrap? As Boolean
    Private _InventoryScrap? As Boolean
    Private _ScrapCutDistFromPart As String
    Private _Z0IsTop? As Boolean
    Private _Cost As String
    Private _NestType As String
    Private _IrEdgeAllowance As String
    Private _JobsPerCart As String
    Private _OpenCartThreshold As String
    Private _Qty As String
    Private _Priority As String
    Private _AltMatDecreaseQty? As Boolean
    Private _ScrapCutDistFromPartY As String
    ''' <summary>
    ''' This is the only nullable integer; reading .Value while it is Nothing throws
    ''' InvalidOperationException, whereas GetValueOrDefault() returns 0 in that case.
    ''' </summary>
    Private _ScrapCutDefinition? As Integer
    Private _MinDropOffY As String
    Private _SKOffsetDistance As String
    Private _SKXSpacingReal As String
    Private _SKYSpacingReal As String
    Private _SKEqualSpacing? As Boolean
    Private _SKXSpacingEQ As String
    Private _SKYSpacingEQ As String
    Private _SKEnable? As Boolean
    Private _scrap_overcut As String
    Private _InventoryToDiffMat? As Boolean
    Private _InventoryScrapDiffMat As String
    ''' <summary>
    ''' The identifier is stored as a String rather than a Guid, so no format is enforced here; a
    ''' malformed value only fails when a caller tries something like Guid.Parse on it.
    ''' </summary>
    Private _MaterialGUID As String
    Private _InventoryToDiffMat_SwapAxis? As Boolean
    Private _TwoSidedMaterial? As Boolean
    Private _SecondSideMaterial As String
    Private _VeneerMatch? As Boolean

#Region "Public Properties"

    ''' <summary>
    ''' Every property follows this same pattern: the getter returns the backing field and the
    ''' setter assigns it as given, with no validation, trimming or change notification.
    ''' </summary>
    Public Property MaterialID As Long
        Get
            Return _MaterialID
        End Get
        Set(ByVal value As Long)
            _MaterialID = value
        End Set
    End Property

    Public Property MatDesc As String
        Get
            Return _MatDesc
        End Get
        Set(ByVal value As String)
            _MatDesc = value
        End Set
    End Property

    Public Property MatCode As String
        Get
            Return _MatCode
        End Get
        Set(ByVal value As String)
            _MatCode = value
        End Set
    End Property

    Public Property Thickness As String
        Get
            Return _Thickness
        End Get
        Set(ByVal value As String)
            _Thickness = value
        End Set
    End Property

    Public Property MinDropOff As String
        Get
            Return _MinDropOff
        End Get
        Set(ByVal value As String)
            _MinDropOff = value
        End Set
    End Property

    Public Property YDim As String
        Get
            Return _YDim
        End Get
        Set(ByVal value As String)
            _YDim = value
        End Set
    End Property

    Public Property XDim As String
        Get
            Return _XDim
        End Get
        Set(ByVal value As String)
            _XDim = value
        End Set
    End Property

    Public Property BridgeWidth As String
        Get
            Return _BridgeWidth
        End Get
        Set(ByVal value As String)
            _BridgeWidth = value
        End Set
    End Property

    Public Property EdgeAllowance As String
        Get
            Return _EdgeAllowance
        End Get
        Set(ByVal value As String)
            _EdgeAllowance = value
        End Set
    End Property

    Public Property Rotation As String
        Get
            Return _Rotation
        End Get
        Set(ByVal value As String)
            _Rotation = value
        End Set
    End Property

    Public Property Attribute1 As String
        Get
            Return _Attribute1
        End Get
        Set(ByVal value As String)
            _Attribute1 = value
        End Set
    End Property

    Public Property Attribute2 As String
        Get
            Return _Attribute2
        End Get
        Set(ByVal value As String)
            _Attribute2 = value
        End Set
    End Property

    Public Property Attribute3 As String
        Get
            Return _Attribute3
        End Get
        Set(ByVal value As String)
            _Attribute3 = value
        End Set
    End Property

    Public Property Attribute4 As String
        Get
            Return _Attribute4
        End Get
        Set(ByVal value As String)
            _Attribute4 = value
        End Set
    End Property

    Public Property Attribute5 As String
        Get
            Return _Attribute5
        End Get
        Set(ByVal value As String)
            _Attribute5 = value
        End Set
    End Property

    ''' <summary>
    ''' The nullable setter accepts Nothing, which clears the flag back to its unset state;
    ''' comparing "DisableScrap = True" while it is Nothing yields Nothing, not False.
    ''' </summary>
    Public Property DisableScrap As Boolean?
        Get
            Return _DisableScrap
        End Get
        Set(ByVal value? As Boolean)
            _DisableScrap = value
        End Set
    End Property

    Public Property MaterialHandlingCode As String
        Get
            Return _MaterialHandlingCode
        End Get
        Set(ByVal value As String)
            _MaterialHandlingCode = value
        End Set
    End Property

    ''' <summary>
    ''' Deleted is a stored flag only; no member of this class looks at it, so a record marked True
    ''' is still fully readable and writable here.
    ''' </summary>
    Public Property Deleted As Boolean?
        Get
            Return _Deleted
        End Get
        Set(ByVal value? As Boolean)
            _Deleted = value
        End Set
    End Property

    Public Property LEdgeAllowance As String
        Get
            Return _LEdgeAllowance
        End Get
        Set(ByVal value As String)
            _LEdgeAllowance = value
        End Set
    End Property

    Public Property REdgeAllowance As String
        Get
            Return _REdgeAllowance
        End Get
        Set(ByVal value As String)
            _REdgeAllowance = value
        End Set
    End Property

    Public Property TEdgeAllowance As String
        Get
            Return _TEdgeAllowance
        End Get
        Set(ByVal value As String)
            _TEdgeAllowance = value
        End Set
    End Property

    Public Property BEdgeAllowance As String
        Get
            Return _BEdgeAllowance
        End Get
        Set(ByVal value As String)
            _BEdgeAllowance = value
        End Set
    End Property

    Public Property CutScrap As Boolean?
        Get
            Return _CutScrap
        End Get
        Set(ByVal value? As Boolean)
            _CutScrap = value
        End Set
    End Property

    Public Property UseScrap As Boolean?
        Get
            Return _UseScrap
        End Get
        Set(ByVal value? As Boolean)
            _UseScrap = value
        End Set
    End Property

    Public Property InventoryScrap As Boolean?
        Get
            Return _InventoryScrap
        End Get
        Set(ByVal value? As Boolean)
            _InventoryScrap = value
        End Set
    End Property

    ''' <summary>
    ''' ScrapCutDistFromPart and ScrapCutDistFromPartY, like MinDropOff and MinDropOffY, are
    ''' independent text values; this class applies no rule that links the plain and Y forms.
    ''' </summary>
    Public Property ScrapCutDistFromPart As String
        Get
            Return _ScrapCutDistFromPart
        End Get
        Set(ByVal value As String)
            _ScrapCutDistFromPart = value
        End Set
    End Property

    Public Property Z0IsTop As Boolean?
        Get
            Return _Z0IsTop
        End Get
        Set(ByVal value? As Boolean)
            _Z0IsTop = value
        End Set
    End Property

    Public Property Cost As String
        Get
            Return _Cost
        End Get
        Set(ByVal value As String)
            _Cost = value
        End Set
    End Property

    Public Property NestType As String
        Get
            Return _NestType
        End Get
        Set(ByVal value As String)
            _NestType = value
        End Set
    End Property

    Public Property IrEdgeAllowance As String
        Get
            Return _IrEdgeAllowance
        End Get
        Set(ByVal value As String)
            _IrEdgeAllowance = value
        End Set
    End Property

    Public Property JobsPerCart As String
        Get
            Return _JobsPerCart
        End Get
        Set(ByVal value As String)
            _JobsPerCart = value
        End Set
    End Property

    Public Property OpenCartThreshold As String
        Get
            Return _OpenCartThreshold
        End Get
        Set(ByVal value As String)
            _OpenCartThreshold = value
        End Set
    End Property

    Public Property Qty As String
        Get
            Return _Qty
        End Get
        Set(ByVal value As String)
            _Qty = value
        End Set
    End Property

    Public Property Priority As String
        Get
            Return _Priority
        End Get
        Set(ByVal value As String)
            _Priority = value
        End Set
    End Property

    Public Property AltMatDecreaseQty As Boolean?
        Get
            Return _AltMatDecreaseQty
        End Get
        Set(ByVal value? As Boolean)
            _AltMatDecreaseQty = value
        End Set
    End Property

    Public Property ScrapCutDistFromPartY As String
        Get
            Return _ScrapCutDistFromPartY
        End Get
        Set(ByVal value As String)
            _ScrapCutDistFromPartY = value
        End Set
    End Property

    ''' <summary>
    ''' With the field at Nothing, ScrapCutDefinition.HasValue is False and GetValueOrDefault()
    ''' gives 0; after setting 2, HasValue becomes True and Value returns 2.
    ''' </summary>
    Public Property ScrapCutDefinition As Integer?
        Get
            Return _ScrapCutDefinition
        End Get
        Set(ByVal value? As Integer)
            _ScrapCutDefinition = value
        End Set
    End Property

    Public Property MinDropOffY As String
        Get
            Return _MinDropOffY
        End Get
        Set(ByVal value As String)
            _MinDropOffY = value
        End Set
    End Property

    ''' <summary>
    ''' The SK spacing values come in two pairs, Real and EQ, beside the SKEqualSpacing flag; this
    ''' class stores all four regardless of the flag, so picking the pair that applies is left to
    ''' the reader.
    ''' </summary>
    Public Property SKOffsetDistance As String
        Get
            Return _SKOffsetDistance
        End Get
        Set(ByVal value As String)
            _SKOffsetDistance = value
        End Set
    End Property

    Public Property SKXSpacingReal As String
        Get
            Return _SKXSpacingReal
        End Get
        Set(ByVal value As String)
            _SKXSpacingReal = value
        End Set
    End Property

    Public Property SKYSpacingReal As String
        Get
            Return _SKYSpacingReal
        End Get
        Set(ByVal value As String)
            _SKYSpacingReal = value
        End Set
    End Property

    Public Property SKEqualSpacing As Boolean?
        Get
            Return _SKEqualSpacing
        End Get
        Set(ByVal value? As Boolean)
            _SKEqualSpacing = value
        End Set
    End Property

    Public Property SKXSpacingEQ As String
        Get
            Return _SKXSpacingEQ
        End Get
        Set(ByVal value As String)
            _SKXSpacingEQ = value
        End Set
    End Property

    Public Property SKYSpacingEQ As String
        Get
            Return _SKYSpacingEQ
        End Get
        Set(ByVal value As String)
            _SKYSpacingEQ = value
        End Set
    End Property

    Public Property SKEnable As Boolean?
        Get
            Return _SKEnable
        End Get
        Set(ByVal value? As Boolean)
            _SKEnable = value
        End Set
    End Property

    Public Property scrap_overcut As String
        Get
            Return _scrap_overcut
        End Get
        Set(ByVal value As String)
            _scrap_overcut = value
        End Set
    End Property

    Public Property InventoryToDiffMat As Boolean?
        Get
            Return _InventoryToDiffMat
        End Get
        Set(ByVal value? As Boolean)
            _InventoryToDiffMat = value
        End Set
    End Property

    ''' <summary>
    ''' InventoryScrapDiffMat is plain text beside the InventoryToDiffMat flag; either can be set
    ''' without the other, and nothing here checks that they agree.
    ''' </summary>
    Public Property InventoryScrapDiffMat As String
        Get
            Return _InventoryScrapDiffMat
        End Get
        Set(ByVal value As String)
            _InventoryScrapDiffMat = value
        End Set
    End Property

    Public Property MaterialGUID As String
        Get
            Return _MaterialGUID
        End Get
        Set(ByVal value As String)
            _MaterialGUID = value
        End Set
    End Property

    Public Property InventoryToDiffMat_SwapAxis As Boolean?
        Get
            Return _InventoryToDiffMat_SwapAxis
        End Get
        Set(ByVal value? As Boolean)
            _InventoryToDiffMat_SwapAxis = value
        End Set
    End Property

    Public Property TwoSidedMaterial As Boolean?
        Get
            Return _TwoSidedMaterial
        End Get
        Set(ByVal value? As Boolean)
            _TwoSidedMaterial = value
        End Set
    End Property

    ''' <summary>
    ''' SecondSideMaterial is stored whatever the value of TwoSidedMaterial, including when that
    ''' flag is False or Nothing.
    ''' </summary>
    Public Property SecondSideMaterial As String
        Get
            Return _SecondSideMaterial
        End Get
        Set(ByVal value As String)
            _SecondSideMaterial = value
        End Set
    End Property

    Public Property VeneerMatch As Boolean?
        Get
            Return _VeneerMatch
        End Get
        Set(ByVal value? As Boolean)
            _VeneerMatch = value
        End Set
    End Property

#End Region

End Class
''' <summary>
''' The short form repeats the first four members of the full form with the same names and types but
''' does not inherit from it or from clsReturnValueBase, so the two types cannot stand in for each
''' other and copying between them has to go property by property.
''' </summary>
Public Class sp_Materials_SelectRowByMatDesc_Short_Result

    Private _MaterialID As Long
    Private _MatDesc As String
    Private _MatCode As String
    Private _Thickness As String

#Region "Public Properties"

    ''' <summary>
    ''' As in the full form, this Long defaults to 0 when never set.
    ''' </summary>
    Public Property MaterialID As Long
        Get
            Return _MaterialID
        End Get
        Set(ByVal value As Long)
            _MaterialID = value
        End Set
    End Property

    Public Property MatDesc As String
        Get
            Return _MatDesc
        End Get
        Set(ByVal value As String)
            _MatDesc = value
        End Set
    End Property

    Public Property MatCode As String
        Get
            Return _MatCode
        End Get
        Set(ByVal value As String)
            _MatCode = value
        End Set
    End Property

    ''' <summary>
    ''' Thickness stays text here as well, so values copied from the full form keep their exact
    ''' characters, including any spaces or units.
    ''' </summary>
    Public Property Thickness As String
        Get
            Return _Thickness
        End Get
        Set(ByVal value As String)
            _Thickness = value
        End Set
    End Property

#End Region

End Class
