''' <summary>
''' Carries one material record as a plain data object. Every property is a read/write wrapper
''' around its own private field, with no validation, conversion or change notification, so the
''' getter returns exactly what the setter stored. It extends clsReturnValueBase, so an instance
''' also carries whatever that base class defines alongside the material columns. Measurements,
''' allowances, counts and cost are held as String and flags as Nullable(Of Boolean); only
''' MaterialID and ScrapCutDefinition are numeric. Callers may fill the properties in any order, and
''' nothing here ties one property to another.
''' </summary>
Public Class sp_Materials_SelectRowByMatCode_Result
	Inherits clsReturnValueBase

	''' <summary>
	''' A Long value type, so a new instance reports 0 until the setter runs; this class alone
	''' cannot tell an unset id from a stored 0.
	''' </summary>
	Private _MaterialID As Long

	Property MaterialID As Long
		Set(value As Long)
			Me._MaterialID = value
		End Set
		Get
			Return Me._MaterialID
		End Get
	End Property

	''' <summary>
	''' String fields like this one start as Nothing, not an empty string, until assigned, so
	''' readers should check for Nothing before calling string methods on them.
	''' </summary>
	Private _MatDesc As String

	Property MatDesc As String
		Set(value As String)
			Me._MatDesc = value
		End Set
		Get
			Return Me._MatDesc
		End Get
	End Property

	Private _MatCode As String

	Property MatCode As String
		Set(value As String)
			Me._MatCode = value
		End Set
		Get
			Return Me._MatCode
		End Get
	End Property

	''' <summary>
	''' Thickness is kept as text exactly as given; code that needs a number must parse it and
	''' handle Nothing, empty or non-numeric text, since the setter accepts any string.
	''' </summary>
	Private _Thickness As String

	Property Thickness As String
		Set(value As String)
			Me._Thickness = value
		End Set
		Get
			Return Me._Thickness
		End Get
	End Property

	Private _MinDropOff As String

	Property MinDropOff As String
		Set(value As String)
			Me._MinDropOff = value
		End Set
		Get
			Return Me._MinDropOff
		End Get
	End Property

	Private _YDim As String

	Property YDim As String
		Set(value As String)
			Me._YDim = value
		End Set
		Get
			Return Me._YDim
		End Get
	End Property

	''' <summary>
	''' XDim and YDim are stored independently; nothing here checks that either is set or keeps them
	''' consistent with each other.
	''' </summary>
	Private _XDim As String

	Property XDim As String
		Set(value As String)
			Me._XDim = value
		End Set
		Get
			Return Me._XDim
		End Get
	End Property

	Private _BridgeWidth As String

	Property BridgeWidth As String
		Set(value As String)
			Me._BridgeWidth = value
		End Set
		Get
			Return Me._BridgeWidth
		End Get
	End Property

	''' <summary>
	''' EdgeAllowance is separate from the four side values LEdgeAllowance, REdgeAllowance,
	''' TEdgeAllowance and BEdgeAllowance further down; setting one never changes another.
	''' </summary>
	Private _EdgeAllowance As String

	Property EdgeAllowance As String
		Set(value As String)
			Me._EdgeAllowance = value
		End Set
		Get
			Return Me._EdgeAllowance
		End Get
	End Property

	Private _Rotation As String

	Property Rotation As String
		Set(value As String)
			Me._Rotation = value
		End Set
		Get
			Return Me._Rotation
		End Get
	End Property

	''' <summary>
	''' The five Attribute properties are independent text slots with identical plain get/set
	''' behavior.
	''' </summary>
	Private _Attribute1 As String

	Property Attribute1 As String
		Set(value As String)
			Me._Attribute1 = value
		End Set
		Get
			Return Me._Attribute1
		End Get
	End Property

	Private _Attribute2 As String

	Property Attribute2 As String
		Set(value As String)
			Me._Attribute2 = value
		End Set
		Get
			Return Me._Attribute2
		End Get
	End Property

	Private _Attribute3 As String

	Property Attribute3 As String
		Set(value As String)
			Me._Attribute3 = value
		End Set
		Get
			Return Me._Attribute3
		End Get
	End Property

	Private _Attribute4 As String

	Property Attribute4 As String
		Set(value As String)
			Me._Attribute4 = value
		End Set
		Get
			Return Me._Attribute4
		End Get
	End Property

	Private _Attribute5 As String

	Property Attribute5 As String
		Set(value As String)
			Me._Attribute5 = value
		End Set
		Get
			Return Me._Attribute5
		End Get
	End Property

	''' <summary>
	''' Nullable flag with three states: Nothing, False and True. Reading .Value while it holds
	''' Nothing throws InvalidOperationException, while GetValueOrDefault() returns False, so decide
	''' at each use whether Nothing should count as False. The same holds for every Nullable(Of
	''' Boolean) property below.
	''' </summary>
	Private _DisableScrap As System.Nullable(Of Boolean)

	Property DisableScrap As System.Nullable(Of Boolean)
		Set(value As System.Nullable(Of Boolean))
			Me._DisableScrap = value
		End Set
		Get
			Return Me._DisableScrap
		End Get
	End Property

	Private _MaterialHandlingCode As String

	Property MaterialHandlingCode As String
		Set(value As String)
			Me._MaterialHandlingCode = value
		End Set
		Get
			Return Me._MaterialHandlingCode
		End Get
	End Property

	Private _Deleted As System.Nullable(Of Boolean)

	Property Deleted As System.Nullable(Of Boolean)
		Set(value As System.Nullable(Of Boolean))
			Me._Deleted = value
		End Set
		Get
			Return Me._Deleted
		End Get
	End Property

	''' <summary>
	''' Each side allowance is set on its own; assigning LEdgeAllowance "5" leaves REdgeAllowance,
	''' TEdgeAllowance and BEdgeAllowance as Nothing until they are set too.
	''' </summary>
	Private _LEdgeAllowance As String

	Property LEdgeAllowance As String
		Set(value As String)
			Me._LEdgeAllowance = value
		End Set
		Get
			Return Me._LEdgeAllowance
		End Get
	End Property

	Private _REdgeAllowance As String

	Property REdgeAllowance As String
		Set(value As String)
			Me._REdgeAllowance = value
		End Set
		Get
			Return Me._REdgeAllowance
		End Get
	End Property

	Private _TEdgeAllowance As String

	Property TEdgeAllowance As String
		Set(value As String)
			Me._TEdgeAllowance = value
		End Set
		Get
			Return Me._TEdgeAllowance
		End Get
	End Property

	Private _BEdgeAllowance As String

	Property BEdgeAllowance As String
		Set(value As String)
			Me._BEdgeAllowance = value
		End Set
		Get
			Return Me._BEdgeAllowance
		End Get
	End Property

	''' <summary>
	''' CutScrap, UseScrap and InventoryScrap are independent nullable flags; no rule here prevents
	''' any combination, such as UseScrap True while CutScrap is still Nothing.
	''' </summary>
	Private _CutScrap As System.Nullable(Of Boolean)

	Property CutScrap As System.Nullable(Of Boolean)
		Set(value As System.Nullable(Of Boolean))
			Me._CutScrap = value
		End Set
		Get
			Return Me._CutScrap
		End Get
	End Property

	Private _UseScrap As System.Nullable(Of Boolean)

	Property UseScrap As System.Nullable(Of Boolean)
		Set(value As System.Nullable(Of Boolean))
			Me._UseScrap = value
		End Set
		Get
			Return Me._UseScrap
		End Get
	End Property

	Private _InventoryScrap As System.Nullable(Of Boolean)

	Property InventoryScrap As System.Nullable(Of Boolean)
		Set(value As System.Nullable(Of Boolean))
			Me._InventoryScrap = value
		End Set
		Get
			Return Me._InventoryScrap
		End Get
	End Property

	Private _ScrapCutDistFromPart As String

	Property ScrapCutDistFromPart As String
		Set(value As String)
			Me._ScrapCutDistFromPart = value
		End Set
		Get
			Return Me._ScrapCutDistFromPart
		End Get
	End Property

	Private _Z0IsTop As System.Nullable(Of Boolean)

	Property Z0IsTop As System.Nullable(Of Boolean)
		Set(value As System.Nullable(Of Boolean))
			Me._Z0IsTop = value
		End Set
		Get
			Return Me._Z0IsTop
		End Get
	End Property

	''' <summary>
	''' Cost is text, so sorting or comparing it without conversion works on characters: "10" sorts
	''' before "9" as strings even though 10 is larger as a number.
	''' </summary>
	Private _Cost As String

	Property Cost As String
		Set(value As String)
			Me._Cost = value
		End Set
		Get
			Return Me._Cost
		End Get
	End Property

	Private _NestType As String

	Property NestType As String
		Set(value As String)
			Me._NestType = value
		End Set
		Get
			Return Me._NestType
		End Get
	End Property

	Private _IrEdgeAllowance As String

	Property IrEdgeAllowance As String
		Set(value As String)
			Me._IrEdgeAllowance = value
		End Set
		Get
			Return Me._IrEdgeAllowance
		End Get
	End Property

	''' <summary>
	''' JobsPerCart, OpenCartThreshold, Qty and Priority are strings as well; comparing a count with
	''' OpenCartThreshold needs both converted first, since "12" &lt; "3" is True as text.
	''' </summary>
	Private _JobsPerCart As String

	Property JobsPerCart As String
		Set(value As String)
			Me._JobsPerCart = value
		End Set
		Get
			Return Me._JobsPerCart
		End Get
	End Property

	Private _OpenCartThreshold As String

	Property OpenCartThreshold As String
		Set(value As String)
			Me._OpenCartThreshold = value
		End Set
		Get
			Return Me._OpenCartThreshold
		End Get
	End Property

	Private _Qty As String

	Property Qty As String
		Set(value As String)
			Me._Qty = value
		End Set
		Get
			Return Me._Qty
		End Get
	End Property

	Private _Priority As String

	Property Priority As String
		Set(value As String)
			Me._Priority = value
		End Set
		Get
			Return Me._Priority
		End Get
	End Property

	Private _AltMatDecreaseQty As System.Nullable(Of Boolean)

	Property AltMatDecreaseQty As System.Nullable(Of Boolean)
		Set(value As System.Nullable(Of Boolean))
			Me._AltMatDecreaseQty = value
		End Set
		Get
			Return Me._AltMatDecreaseQty
		End Get
	End Property

	Private _ScrapCutDistFromPartY As String

	Property ScrapCutDistFromPartY As String
		Set(value As String)
			Me._ScrapCutDistFromPartY = value
		End Set
		Get
			Return Me._ScrapCutDistFromPartY
		End Get
	End Property

	''' <summary>
	''' The only nullable integer here: Nothing stays distinct from 0, but GetValueOrDefault() turns
	''' Nothing into 0 and loses that difference, so check HasValue where an absent value must be
	''' treated differently.
	''' </summary>
	Private _ScrapCutDefinition As System.Nullable(Of Integer)

	Property ScrapCutDefinition As System.Nullable(Of Integer)
		Set(value As System.Nullable(Of Integer))
			Me._ScrapCutDefinition = value
		End Set
		Get
			Return Me._ScrapCutDefinition
		End Get
	End Property

	Private _MinDropOffY As String

	Property MinDropOffY As String
		Set(value As String)
			Me._MinDropOffY = value
		End Set
		Get
			Return Me._MinDropOffY
		End Get
	End Property

	''' <summary>
	''' The SK values come as a real pair (SKXSpacingReal, SKYSpacingReal) and an EQ pair
	''' (SKXSpacingEQ, SKYSpacingEQ) beside the SKEqualSpacing and SKEnable flags; all are stored
	''' whatever the flags hold, so picking which pair applies is left to code that reads the
	''' object.
	''' </summary>
	Private _SKOffsetDistance As String

	Property SKOffsetDistance As String
		Set(value As String)
			Me._SKOffsetDistance = value
		End Set
		Get
			Return Me._SKOffsetDistance
		End Get
	End Property

	Private _SKXSpacingReal As String

	Property SKXSpacingReal As String
		Set(value As String)
			Me._SKXSpacingReal = value
		End Set
		Get
			Return Me._SKXSpacingReal
		End Get
	End Property

	Private _SKYSpacingReal As String

	Property SKYSpacingReal As String
		Set(value As String)
			Me._SKYSpacingReal = value
		End Set
		Get
			Return Me._SKYSpacingReal
		End Get
	End Property

	Private _SKEqualSpacing As System.Nullable(Of Boolean)

	Property SKEqualSpacing As System.Nullable(Of Boolean)
		Set(value As System.Nullable(Of Boolean))
			Me._SKEqualSpacing = value
		End Set
		Get
			Return Me._SKEqualSpacing
		End Get
	End Property

	Private _SKXSpacingEQ As String

	Property SKXSpacingEQ As String
		Set(value As String)
			Me._SKXSpacingEQ = value
		End Set
		Get
			Return Me._SKXSpacingEQ
		End Get
	End Property

	Private _SKYSpacingEQ As String

	Property SKYSpacingEQ As String
		Set(value As String)
			Me._SKYSpacingEQ = value
		End Set
		Get
			Return Me._SKYSpacingEQ
		End Get
	End Property

	Private _SKEnable As System.Nullable(Of Boolean)

	Property SKEnable As System.Nullable(Of Boolean)
		Set(value As System.Nullable(Of Boolean))
			Me._SKEnable = value
		End Set
		Get
			Return Me._SKEnable
		End Get
	End Property

	Private _scrap_overcut As String

	Property scrap_overcut As String
		Set(value As String)
			Me._scrap_overcut = value
		End Set
		Get
			Return Me._scrap_overcut
		End Get
	End Property

	''' <summary>
	''' InventoryScrapDiffMat is kept even when InventoryToDiffMat is False or Nothing; nothing here
	''' clears one when the other changes.
	''' </summary>
	Private _InventoryToDiffMat As System.Nullable(Of Boolean)

	Property InventoryToDiffMat As System.Nullable(Of Boolean)
		Set(value As System.Nullable(Of Boolean))
			Me._InventoryToDiffMat = value
		End Set
		Get
			Return Me._InventoryToDiffMat
		End Get
	End Property

	Private _InventoryScrapDiffMat As String

	Property InventoryScrapDiffMat As String
		Set(value As String)
			Me._InventoryScrapDiffMat = value
		End Set
		Get
			Return Me._InventoryScrapDiffMat
		End Get
	End Property

	''' <summary>
	''' Held as a String rather than System.Guid, so no format check happens on set; use
	''' Guid.TryParse where a real Guid value is needed.
	''' </summary>
	Private _MaterialGUID As String

	Property MaterialGUID As String
		Set(value As String)
			Me._MaterialGUID = value
		End Set
		Get
			Return Me._MaterialGUID
		End Get
	End Property

	Private _InventoryToDiffMat_SwapAxis As System.Nullable(Of Boolean)

	Property InventoryToDiffMat_SwapAxis As System.Nullable(Of Boolean)
		Set(value As System.Nullable(Of Boolean))
			Me._InventoryToDiffMat_SwapAxis = value
		End Set
		Get
			Return Me._InventoryToDiffMat_SwapAxis
		End Get
	End Property

	''' <summary>
	''' SecondSideMaterial is stored whether or not TwoSidedMaterial is True, and turning the flag
	''' off does not clear it.
	''' </summary>
	Private _TwoSidedMaterial As System.Nullable(Of Boolean)

	Property TwoSidedMaterial As System.Nullable(Of Boolean)
		Set(value As System.Nullable(Of Boolean))
			Me._TwoSidedMaterial = value
		End Set
		Get
			Return Me._TwoSidedMaterial
		End Get
	End Property

	Private _SecondSideMaterial As String

	Property SecondSideMaterial As String
		Set(value As String)
			Me._SecondSideMaterial = value
		End Set
		Get
			Return Me._SecondSideMaterial
		End Get
	End Property

	Private _VeneerMatch As System.Nullable(Of Boolean)

	Property VeneerMatch As System.Nullable(Of Boolean)
		Set(value As System.Nullable(Of Boolean))
			Me._VeneerMatch = value
		End Set
		Get
			Return Me._VeneerMatch
		End Get
	End Property

End Class
