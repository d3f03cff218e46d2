''' <summary>
''' Holds result rows as plain objects: one material record with many settings, a job-scoped
''' template record, a material-type pair, and two outside-layer records of identical shape. Each
''' property only reads or writes its private backing field, so no validation, conversion or change
''' notification happens here, and fields can be set in any order. Most measurements and quantities
''' in the material record are kept as strings, while its flags use nullable Booleans that can hold
''' Nothing apart from False, leaving parsing and defaulting to callers. Only the material record
''' inherits from clsReturnValueBase; the other classes have no stated base type.
''' </summary>
Public Class sp_Materials_SelectRow_Result
    Inherits clsReturnValueBase

    ''' <summary>
    ''' MaterialID is a non-nullable Long, so a record whose ID was never assigned reads 0, and
    ''' callers cannot tell that apart from a real ID of 0.
    ''' </summary>
    Private _MaterialID As Long
    Public Property MaterialID() As Long
        Get
            Return _MaterialID
        End Get
        Set(ByVal value As Long)
            _MaterialID = value
        End Set
    End Property

    Private _MatDesc As String
    Public Property MatDesc() As String
        Get
            Return _MatDesc
        End Get
        Set(ByVal value As String)
            _MatDesc = value
        End Set
    End Property

    Private _MatCode As String
    Public Property MatCode() As String
        Get
            Return _MatCode
        End Get
        Set(ByVal value As String)
            _MatCode = value
        End Set
    End Property

    ''' <summary>
    ''' Thickness and the dimension fields below are held as text, with no numeric check on
    ''' assignment. A value such as "0.75" stays the string "0.75", and a non-numeric string is
    ''' stored just as readily, so any arithmetic needs an explicit parse at the point of use.
    ''' </summary>
    Private _Thickness As String
    Public Property Thickness() As String
        Get
            Return _Thickness
        End Get
        Set(ByVal value As String)
            _Thickness = value
        End Set
    End Property

    ''' <summary>
    ''' MinDropOff pairs with MinDropOffY further down; the two are separate strings, and nothing
    ''' here keeps them in step.
    ''' </summary>
    Private _MinDropOff As String
    Public Property MinDropOff() As String
        Get
            Return _MinDropOff
        End Get
        Set(ByVal value As String)
            _MinDropOff = value
        End Set
    End Property

    ''' <summary>
    ''' YDim and XDim are independent strings; swapping one does not touch the other, and no check
    ''' ties them to Thickness or each other.
    ''' </summary>
    Private _YDim As String
    Public Property YDim() As String
        Get
            Return _YDim
        End Get
        Set(ByVal value As String)
            _YDim = value
        End Set
    End Property

    Private _XDim As String
    Public Property XDim() As String
        Get
            Return _XDim
        End Get
        Set(ByVal value As String)
            _XDim = value
        End Set
    End Property

    Private _BridgeWidth As String
    Public Property BridgeWidth() As String
        Get
            Return _BridgeWidth
        End Get
        Set(ByVal value As String)
            _BridgeWidth = value
        End Set
    End Property

    ''' <summary>
    ''' EdgeAllowance sits alongside the four side-specific allowances further down (L, R, T, B) and
    ''' IrEdgeAllowance; this class stores all of them side by side and does not derive one from
    ''' another.
    ''' </summary>
    Private _EdgeAllowance As String
    Public Property EdgeAllowance() As String
        Get
            Return _EdgeAllowance
        End Get
        Set(ByVal value As String)
            _EdgeAllowance = value
        End Set
    End Property

    ''' <summary>
    ''' Rotation is text like the other settings, so a caller comparing it to a number must convert
    ''' it first.
    ''' </summary>
    Private _Rotation As String
    Public Property Rotation() As String
        Get
            Return _Rotation
        End Get
        Set(ByVal value As String)
            _Rotation = value
        End Set
    End Property

    ''' <summary>
    ''' The five numbered attributes are interchangeable string slots with no meaning attached by
    ''' this class; each is read and written on its own.
    ''' </summary>
    Private _Attribute1 As String
    Public Property Attribute1() As String
        Get
            Return _Attribute1
        End Get
        Set(ByVal value As String)
            _Attribute1 = value
        End Set
    End Property

    Private _Attribute2 As String
    Public Property Attribute2() As String
        Get
            Return _Attribute2
        End Get
        Set(ByVal value As String)
            _Attribute2 = value
        End Set
    End Property

    Private _Attribute3 As String
    Public Property Attribute3() As String
        Get
            Return _Attribute3
        End Get
        Set(ByVal value As String)
            _Attribute3 = value
        End Set
    End Property

    Private _Attribute4 As String
    Public Property Attribute4() As String
        Get
            Return _Attribute4
        End Get
        Set(ByVal value As String)
            _Attribute4 = value
        End Set
    End Property

    Private _Attribute5 As String
    Public Property Attribute5() As String
        Get
            Return _Attribute5
        End Get
        Set(ByVal value As String)
            _Attribute5 = value
        End Set
    End Property

    ''' <summary>
    ''' DisableScrap is Nullable(Of Boolean), so it has three states: True, False and Nothing. In a
    ''' VB If condition a Nothing value does not take the True branch, and GetValueOrDefault()
    ''' returns False, so code that needs to treat "unset" differently from False must test HasValue
    ''' first.
    ''' </summary>
    Private _DisableScrap As System.Nullable(Of Boolean)
    Public Property DisableScrap() As System.Nullable(Of Boolean)
        Get
            Return _DisableScrap
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            _DisableScrap = value
        End Set
    End Property

    Private _MaterialHandlingCode As String
    Public Property MaterialHandlingCode() As String
        Get
            Return _MaterialHandlingCode
        End Get
        Set(ByVal value As String)
            _MaterialHandlingCode = value
        End Set
    End Property

    ''' <summary>
    ''' Deleted is a nullable flag like DisableScrap; an unset value is not the same as False, and
    ''' this class applies no filtering based on it.
    ''' </summary>
    Private _Deleted As System.Nullable(Of Boolean)
    Public Property Deleted() As System.Nullable(Of Boolean)
        Get
            Return _Deleted
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            _Deleted = value
        End Set
    End Property

    ''' <summary>
    ''' The four side allowances are separate strings; for example, LEdgeAllowance "0.5" with
    ''' REdgeAllowance left Nothing is a valid state here, so callers must decide what a missing
    ''' side means.
    ''' </summary>
    Private _LEdgeAllowance As String
    Public Property LEdgeAllowance() As String
        Get
            Return _LEdgeAllowance
        End Get
        Set(ByVal value As String)
            _LEdgeAllowance = value
        End Set
    End Property

    Private _REdgeAllowance As String
    Public Property REdgeAllowance() As String
        Get
            Return _REdgeAllowance
        End Get
        Set(ByVal value As String)
            _REdgeAllowance = value
        End Set
    End Property

    Private _TEdgeAllowance As String
    Public Property TEdgeAllowance() As String
        Get
            Return _TEdgeAllowance
        End Get
        Set(ByVal value As String)
            _TEdgeAllowance = value
        End Set
    End Property

    Private _BEdgeAllowance As String
    Public Property BEdgeAllowance() As String
        Get
            Return _BEdgeAllowance
        End Get
        Set(ByVal value As String)
            _BEdgeAllowance = value
        End Set
    End Property

    ''' <summary>
    ''' CutScrap, UseScrap and InventoryScrap are three independent nullable flags; setting one does
    ''' not change the others.
    ''' </summary>
    Private _CutScrap As System.Nullable(Of Boolean)
    Public Property CutScrap() As System.Nullable(Of Boolean)
        Get
            Return _CutScrap
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            _CutScrap = value
        End Set
    End Property

    Private _UseScrap As System.Nullable(Of Boolean)
    Public Property UseScrap() As System.Nullable(Of Boolean)
        Get
            Return _UseScrap
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            _UseScrap = value
        End Set
    End Property

    Private _InventoryScrap As System.Nullable(Of Boolean)
    Public Property InventoryScrap() As System.Nullable(Of Boolean)
        Get
            Return _InventoryScrap
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            _InventoryScrap = value
        End Set
    End Property

    ''' <summary>
    ''' ScrapCutDistFromPart has a Y counterpart further down; both are strings with no numeric
    ''' check or link between them.
    ''' </summary>
    Private _ScrapCutDistFromPart As String
    Public Property ScrapCutDistFromPart() As String
        Get
            Return _ScrapCutDistFromPart
        End Get
        Set(ByVal value As String)
            _ScrapCutDistFromPart = value
        End Set
    End Property

    ''' <summary>
    ''' Z0IsTop is nullable, so it may be True, False or Nothing; code reading it should pick a
    ''' default for Nothing.
    ''' </summary>
    Private _Z0IsTop As System.Nullable(Of Boolean)
    Public Property Z0IsTop() As System.Nullable(Of Boolean)
        Get
            Return _Z0IsTop
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            _Z0IsTop = value
        End Set
    End Property

    ''' <summary>
    ''' Cost is a string, so summing costs needs a parse; concatenating "1.5" and "2" with &amp;
    ''' yields "1.52" rather than 3.5.
    ''' </summary>
    Private _Cost As String
    Public Property Cost() As String
        Get
            Return _Cost
        End Get
        Set(ByVal value As String)
            _Cost = value
        End Set
    End Property

    Private _NestType As String
    Public Property NestType() As String
        Get
            Return _NestType
        End Get
        Set(ByVal value As String)
            _NestType = value
        End Set
    End Property

    Private _IrEdgeAllowance As String
    Public Property IrEdgeAllowance() As String
        Get
            Return _IrEdgeAllowance
        End Get
        Set(ByVal value As String)
            _IrEdgeAllowance = value
        End Set
    End Property

    ''' <summary>
    ''' JobsPerCart, OpenCartThreshold and Qty are stored as text even though they read as counts;
    ''' comparing them as strings orders "10" before "9" under ordinal comparison.
    ''' </summary>
    Private _JobsPerCart As String
    Public Property JobsPerCart() As String
        Get
            Return _JobsPerCart
        End Get
        Set(ByVal value As String)
            _JobsPerCart = value
        End Set
    End Property

    Private _OpenCartThreshold As String
    Public Property OpenCartThreshold() As String
        Get
            Return _OpenCartThreshold
        End Get
        Set(ByVal value As String)
            _OpenCartThreshold = value
        End Set
    End Property

    Private _Qty As String
    Public Property Qty() As String
        Get
            Return _Qty
        End Get
        Set(ByVal value As String)
            _Qty = value
        End Set
    End Property

    ''' <summary>
    ''' Priority here is a String, unlike the Nullable(Of Long) Priority on the outside-layer
    ''' classes, so the two cannot be compared without conversion.
    ''' </summary>
    Private _Priority As String
    Public Property Priority() As String
        Get
            Return _Priority
        End Get
        Set(ByVal value As String)
            _Priority = value
        End Set
    End Property

    ''' <summary>
    ''' AltMatDecreaseQty is a nullable flag, so its Nothing state must be handled separately from
    ''' False.
    ''' </summary>
    Private _AltMatDecreaseQty As System.Nullable(Of Boolean)
    Public Property AltMatDecreaseQty() As System.Nullable(Of Boolean)
        Get
            Return _AltMatDecreaseQty
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            _AltMatDecreaseQty = value
        End Set
    End Property

    Private _ScrapCutDistFromPartY As String
    Public Property ScrapCutDistFromPartY() As String
        Get
            Return _ScrapCutDistFromPartY
        End Get
        Set(ByVal value As String)
            _ScrapCutDistFromPartY = value
        End Set
    End Property

    ''' <summary>
    ''' ScrapCutDefinition is the only Nullable(Of Integer) field in this class; it can be Nothing,
    ''' and the class assigns no meaning to its numeric values.
    ''' </summary>
    Private _ScrapCutDefinition As System.Nullable(Of Integer)
    Public Property ScrapCutDefinition() As System.Nullable(Of Integer)
        Get
            Return _ScrapCutDefinition
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            _ScrapCutDefinition = value
        End Set
    End Property

    Private _MinDropOffY As String
    Public Property MinDropOffY() As String
        Get
            Return _MinDropOffY
        End Get
        Set(ByVal value As String)
            _MinDropOffY = value
        End Set
    End Property

    ''' <summary>
    ''' The SK-prefixed settings below are a mix of strings and nullable flags; this class treats
    ''' each as an independent value with no cross-checks.
    ''' </summary>
    Private _SKOffsetDistance As String
    Public Property SKOffsetDistance() As String
        Get
            Return _SKOffsetDistance
        End Get
        Set(ByVal value As String)
            _SKOffsetDistance = value
        End Set
    End Property

    Private _SKXSpacingReal As String
    Public Property SKXSpacingReal() As String
        Get
            Return _SKXSpacingReal
        End Get
        Set(ByVal value As String)
            _SKXSpacingReal = value
        End Set
    End Property

    Private _SKYSpacingReal As String
    Public Property SKYSpacingReal() As String
        Get
            Return _SKYSpacingReal
        End Get
        Set(ByVal value As String)
            _SKYSpacingReal = value
        End Set
    End Property

    ''' <summary>
    ''' SKEqualSpacing is stored beside both the Real and EQ spacing pairs; this class keeps all
    ''' four spacing values regardless of the flag's state.
    ''' </summary>
    Private _SKEqualSpacing As System.Nullable(Of Boolean)
    Public Property SKEqualSpacing() As System.Nullable(Of Boolean)
        Get
            Return _SKEqualSpacing
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            _SKEqualSpacing = value
        End Set
    End Property

    Private _SKXSpacingEQ As String
    Public Property SKXSpacingEQ() As String
        Get
            Return _SKXSpacingEQ
        End Get
        Set(ByVal value As String)
            _SKXSpacingEQ = value
        End Set
    End Property

    Private _SKYSpacingEQ As String
    Public Property SKYSpacingEQ() As String
        Get
            Return _SKYSpacingEQ
        End Get
        Set(ByVal value As String)
            _SKYSpacingEQ = value
        End Set
    End Property

    Private _SKEnable As System.Nullable(Of Boolean)
    Public Property SKEnable() As System.Nullable(Of Boolean)
        Get
            Return _SKEnable
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            _SKEnable = value
        End Set
    End Property

    ''' <summary>
    ''' scrap_overcut keeps its lower-case, underscored name; renaming it changes the public
    ''' property name that other code binds to.
    ''' </summary>
    Private _scrap_overcut As String
    Public Property scrap_overcut() As String
        Get
            Return _scrap_overcut
        End Get
        Set(ByVal value As String)
            _scrap_overcut = value
        End Set
    End Property

    ''' <summary>
    ''' InventoryToDiffMat and its SwapAxis companion are nullable flags, while
    ''' InventoryScrapDiffMat below is text; nothing here requires the text to be set when the flag
    ''' is True.
    ''' </summary>
    Private _InventoryToDiffMat As System.Nullable(Of Boolean)
    Public Property InventoryToDiffMat() As System.Nullable(Of Boolean)
        Get
            Return _InventoryToDiffMat
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            _InventoryToDiffMat = value
        End Set
    End Property

    Private _InventoryScrapDiffMat As String
    Public Property InventoryScrapDiffMat() As String
        Get
            Return _InventoryScrapDiffMat
        End Get
        Set(ByVal value As String)
            _InventoryScrapDiffMat = value
        End Set
    End Property

    ''' <summary>
    ''' MaterialGUID is held as a string, not a Guid, so a malformed or empty value is accepted and
    ''' any parsing or format check falls to callers.
    ''' </summary>
    Private _MaterialGUID As String
    Public Property MaterialGUID() As String
        Get
            Return _MaterialGUID
        End Get
        Set(ByVal value As String)
            _MaterialGUID = value
        End Set
    End Property

    Private _InventoryToDiffMat_SwapAxis As System.Nullable(Of Boolean)
    Public Property InventoryToDiffMat_SwapAxis() As System.Nullable(Of Boolean)
        Get
            Return _InventoryToDiffMat_SwapAxis
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            _InventoryToDiffMat_SwapAxis = value
        End Set
    End Property

    ''' <summary>
    ''' TwoSidedMaterial and SecondSideMaterial are not linked here; SecondSideMaterial can hold a
    ''' value while the flag is False or Nothing.
    ''' </summary>
    Private _TwoSidedMaterial As System.Nullable(Of Boolean)
    Public Property TwoSidedMaterial() As System.Nullable(Of Boolean)
        Get
            Return _TwoSidedMaterial
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            _TwoSidedMaterial = value
        End Set
    End Property

    Private _SecondSideMaterial As String
    Public Property SecondSideMaterial() As String
        Get
            Return _SecondSideMaterial
        End Get
        Set(ByVal value As String)
            _SecondSideMaterial = value
        End Set
    End Property

    ''' <summary>
    ''' VeneerMatch is a nullable flag with the same three-state handling as the other Boolean
    ''' settings in this class.
    ''' </summary>
    Private _VeneerMatch As System.Nullable(Of Boolean)
    Public Property VeneerMatch() As System.Nullable(Of Boolean)
        Get
            Return _VeneerMatch
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            _VeneerMatch = value
        End Set
    End Property

End Class
#Region "New Result Classes"
''' <summary>
''' Holds one template row tied to a job, with name and filename plus several on/off flags; it has
''' no declared base type, unlike the material record above.
''' </summary>
Public Class sp_MultiPostTemplate_SelectAll_By_Job_Result

    ''' <summary>
    ''' PrimGUID and JobGUID below are plain strings; no format check or relationship between them
    ''' is enforced here.
    ''' </summary>
    Private _PrimGUID As String

    Public Property PrimGUID As String
        Get
            Return _PrimGUID
        End Get
        Set(value As String)
            _PrimGUID = value
        End Set
    End Property

    ''' <summary>
    ''' The five flags in this class are plain Boolean, not nullable, so an unassigned flag reads
    ''' False and cannot signal "unset" the way the material record's nullable flags can.
    ''' </summary>
    Private _JobSettings As Boolean

    Public Property JobSettings As Boolean
        Get
            Return _JobSettings
        End Get
        Set(value As Boolean)
            _JobSettings = value
        End Set
    End Property

    Private _SystemSettings As Boolean

    Public Property SystemSettings As Boolean
        Get
            Return _SystemSettings
        End Get
        Set(value As Boolean)
            _SystemSettings = value
        End Set
    End Property

    Private _MaterialSettings As Boolean

    Public Property MaterialSettings As Boolean
        Get
            Return _MaterialSettings
        End Get
        Set(value As Boolean)
            _MaterialSettings = value
        End Set
    End Property

    Private _PostProcessor As Boolean

    Public Property PostProcessor As Boolean
        Get
            Return _PostProcessor
        End Get
        Set(value As Boolean)
            _PostProcessor = value
        End Set
    End Property

    Private _NCVarFile As Boolean

    Public Property NCVarFile As Boolean
        Get
            Return _NCVarFile
        End Get
        Set(value As Boolean)
            _NCVarFile = value
        End Set
    End Property

    ''' <summary>
    ''' Name and TemplateFilename are free text; an unassigned one is Nothing, so string operations
    ''' on it need a null check.
    ''' </summary>
    Private _Name As String

    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

    Private _TemplateFilename As String

    Public Property TemplateFilename As String
        Get
            Return _TemplateFilename
        End Get
        Set(value As String)
            _TemplateFilename = value
        End Set
    End Property

    Private _JobGUID As String

    Public Property JobGUID As String
        Get
            Return _JobGUID
        End Get
        Set(value As String)
            _JobGUID = value
        End Set
    End Property

    ''' <summary>
    ''' Active defaults to False when not assigned, so a newly constructed instance reads as
    ''' inactive until a caller sets it.
    ''' </summary>
    Private _Active As Boolean

    Public Property Active As Boolean
        Get
            Return _Active
        End Get
        Set(value As Boolean)
            _Active = value
        End Set
    End Property

End Class
''' <summary>
''' Pairs a material-type identifier with its display name; both are strings and either may be
''' Nothing.
''' </summary>
Public Class sp_MaterialType_GetAllRecords_Result

    ''' <summary>
    ''' MaterialTypeGUID is text rather than a Guid, so equality checks between records compare
    ''' strings, and "ABC" and "abc" differ under the default ordinal comparison.
    ''' </summary>
    Private _MaterialTypeGUID As String
    Public Property MaterialTypeGUID() As String
        Get
            Return _MaterialTypeGUID
        End Get
        Set(ByVal value As String)
            _MaterialTypeGUID = value
        End Set
    End Property

    Private _MaterialTypeName As String
    Public Property MaterialTypeName() As String
        Get
            Return _MaterialTypeName
        End Get
        Set(ByVal value As String)
            _MaterialTypeName = value
        End Set
    End Property

End Class

#End Region

#Region "Nest Results"
''' <summary>
''' Holds one outside-layer entry: its identifier, name and a numeric priority. Its shape matches
''' the SelectRow class below member for member, but the two are distinct types, so an instance of
''' one cannot be assigned to a variable of the other without copying each property.
''' </summary>
Public Class sp_OutsideLayers_SelectAll_Result

    Private _OutsideLayerGUID As String
    Public Property OutsideLayerGUID() As String
        Get
            Return _OutsideLayerGUID
        End Get
        Set(ByVal value As String)
            _OutsideLayerGUID = value
        End Set
    End Property
    Private _LayerName As String
    Public Property LayerName() As String
        Get
            Return _LayerName
        End Get
        Set(ByVal value As String)
            _LayerName = value
        End Set
    End Property

    ''' <summary>
    ''' Priority is Nullable(Of Long), so it sorts numerically when present (9 before 10), but an
    ''' unset entry is Nothing, and ordering code must decide where such rows go.
    ''' </summary>
    Private _Priority As System.Nullable(Of Long)
    Public Property Priority() As System.Nullable(Of Long)
        Get
            Return _Priority
        End Get
        Set(ByVal value As System.Nullable(Of Long))
            _Priority = value
        End Set
    End Property

End Class

''' <summary>
''' Same three members as the SelectAll class above; a change to one class's fields is not reflected
''' in the other.
''' </summary>
Public Class sp_OutsideLayers_SelectRow_Result

    Private _OutsideLayerGUID As String
    Public Property OutsideLayerGUID() As String
        Get
            Return _OutsideLayerGUID
        End Get
        Set(ByVal value As String)
            _OutsideLayerGUID = value
        End Set
    End Property
    Private _LayerName As String
    Public Property LayerName() As String
        Get
            Return _LayerName
        End Get
        Set(ByVal value As String)
            _LayerName = value
        End Set
    End Property

    ''' <summary>
    ''' As in the SelectAll class, Priority can be Nothing, so callers reading .Value must check
    ''' HasValue first or an InvalidOperationException follows.
    ''' </summary>
    Private _Priority As System.Nullable(Of Long)
    Public Property Priority() As System.Nullable(Of Long)
        Get
            Return _Priority
        End Get
        Set(ByVal value As System.Nullable(Of Long))
            _Priority = value
        End Set
    End Property

End Class

#End Region
