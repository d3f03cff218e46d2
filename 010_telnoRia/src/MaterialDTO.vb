''' <summary>
''' MaterialDTO holds a flat copy of a Material's values, one property per Material property. The
''' constructor that takes a Material reads each value into the matching property. ToMaterial goes
''' the other way and builds a new Material from the current values. The two mappings list the same
''' properties, so a round trip gives back the same values. A property added to one mapping but not
''' the other is silently lost on that leg. No value is checked, parsed or converted in either
''' direction.
''' </summary>
Public Class MaterialDTO
	''' <summary>
	''' The ID is copied in both directions but never created or checked here. A DTO made with the
	''' parameterless constructor carries 0 until it is assigned.
	''' </summary>
	Public Property MaterialID As Long
	Public Property MatDesc As String
	Public Property MatCode As String
	''' <summary>
	''' Thickness and most size, distance, cost and quantity values are typed as String. They pass
	''' through as text, so an empty string, Nothing or non-numeric text reaches ToMaterial
	''' unchanged. Any parsing must happen wherever they are used.
	''' </summary>
	Public Property Thickness As String
	Public Property MinDropOff As String
	Public Property YDim As String
	Public Property XDim As String
	Public Property BridgeWidth As String
	Public Property EdgeAllowance As String
	Public Property Rotation As String
	Public Property Attribute1 As String
	Public Property Attribute2 As String
	Public Property Attribute3 As String
	Public Property Attribute4 As String
	Public Property Attribute5 As String
	Public Property DisableScrap As Boolean
	Public Property MaterialHandlingCode As String
	Public Property Deleted As Boolean
	Public Property LEdgeAllowance As String
	Public Property REdgeAllowance As String
	Public Property TEdgeAllowance As String
	Public Property BEdgeAllowance As String
	Public Property CutScrap As Boolean
	Public Property UseScrap As Boolean
	Public Property InventoryScrap As Boolean
	Public Property ScrapCutDistFromPart As String
	Public Property Z0IsTop As Boolean
	Public Property Cost As String
	Public Property NestType As String
	Public Property IrEdgeAllowance As String
	Public Property JobsPerCart As String
	Public Property OpenCartThreshold As String
	Public Property Qty As String
	Public Property Priority As String
	Public Property AltMatDecreaseQty As Boolean
	Public Property ScrapCutDistFromPartY As String
	''' <summary>
	''' ScrapCutDefinition is nullable, so a missing value stays Nothing through both mappings
	''' instead of becoming 0.
	''' </summary>
	Public Property ScrapCutDefinition As Integer?
	Public Property MinDropOffY As String
	Public Property SKOffsetDistance As String
	Public Property SKXSpacingReal As String
	Public Property SKYSpacingReal As String
	Public Property SKEqualSpacing As Boolean
	Public Property SKXSpacingEQ As String
	Public Property SKYSpacingEQ As String
	Public Property SKEnable As Boolean
	Public Property scrap_overcut As String
	Public Property InventoryToDiffMat As Boolean
	Public Property InventoryScrapDiffMat As String
	Public Property MaterialGUID As String
	Public Property InventoryToDiffMat_SwapAxis As Boolean
	Public Property TwoSidedMaterial As Boolean
	Public Property SecondSideMaterial As String
	Public Property VeneerMatch As Boolean
	''' <summary>
	''' RecordLocked, LockedBy and LockedAtTimeStamp are copied like any other value. No lock is
	''' checked, set or released here, so a DTO can carry stale lock state.
	''' </summary>
	Public Property RecordLocked As Boolean
	Public Property LockedBy As String
	Public Property LockedAtTimeStamp As DateTime?
	''' <summary>
	''' RowRevision is a byte array, which is a reference type. This auto-property stores whatever
	''' reference it is given, and neither mapping makes a copy. A change to the array's contents is
	''' therefore visible through every object still holding that same reference.
	''' </summary>
	Public Property RowRevision As Byte()
	Public Property Attribute6 As String
	Public Property Attribute7 As String
	Public Property Attribute8 As String
	Public Property Attribute9 As String
	Public Property Attribute10 As String
	Public Property YieldThreshold As String
	Public Property MaterialType As String
	Public Property OverSizeScrapSplit As Boolean
	Public Property MaxX As String
	Public Property MaxY As String
	Public Property MinXSplit As String
	Public Property MinYSplit As String

	''' <summary>
	''' Declaring New(Material) removes Visual Basic's implicit parameterless constructor. This one
	''' keeps New MaterialDTO() and object-initializer syntax working, and every property starts at
	''' its type default (Nothing, False or 0).
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Each property is assigned from var in declaration order. Passing Nothing raises
	''' NullReferenceException on the first read of var.MaterialID, before anything else is set.
	''' Deleted and the lock fields are copied as-is, so deleted or locked rows are not filtered
	''' out. For example, var with Thickness "0.75" and ScrapCutDefinition Nothing gives a DTO with
	''' Thickness "0.75" and ScrapCutDefinition Nothing.
	''' </summary>
	Public Sub New(ByVal var As Material)
		MaterialID = var.MaterialID
		MatDesc = var.MatDesc
		MatCode = var.MatCode
		Thickness = var.Thickness
		MinDropOff = var.MinDropOff
		YDim = var.YDim
		XDim = var.XDim
		BridgeWidth = var.BridgeWidth
		EdgeAllowance = var.EdgeAllowance
		Rotation = var.Rotation
		Attribute1 = var.Attribute1
		Attribute2 = var.Attribute2
		Attribute3 = var.Attribute3
		Attribute4 = var.Attribute4
		Attribute5 = var.Attribute5
		DisableScrap = var.DisableScrap
		MaterialHandlingCode = var.MaterialHandlingCode
		Deleted = var.Deleted
		LEdgeAllowance = var.LEdgeAllowance
		REdgeAllowance = var.REdgeAllowance
		TEdgeAllowance = var.TEdgeAllowance
		BEdgeAllowance = var.BEdgeAllowance
		CutScrap = var.CutScrap
		UseScrap = var.UseScrap
		InventoryScrap = var.InventoryScrap
		ScrapCutDistFromPart = var.ScrapCutDistFromPart
		Z0IsTop = var.Z0IsTop
		Cost = var.Cost
		NestType = var.NestType
		IrEdgeAllowance = var.IrEdgeAllowance
		JobsPerCart = var.JobsPerCart
		OpenCartThreshold = var.OpenCartThreshold
		Qty = var.Qty
		Priority = var.Priority
		AltMatDecreaseQty = var.AltMatDecreaseQty
		ScrapCutDistFromPartY = var.ScrapCutDistFromPartY
		ScrapCutDefinition = var.ScrapCutDefinition
		MinDropOffY = var.MinDropOffY
		SKOffsetDistance = var.SKOffsetDistance
		SKXSpacingReal = var.SKXSpacingReal
		SKYSpacingReal = var.SKYSpacingReal
		SKEqualSpacing = var.SKEqualSpacing
		SKXSpacingEQ = var.SKXSpacingEQ
		SKYSpacingEQ = var.SKYSpacingEQ
		SKEnable = var.SKEnable
		scrap_overcut = var.scrap_overcut
		InventoryToDiffMat = var.InventoryToDiffMat
		InventoryScrapDiffMat = var.InventoryScrapDiffMat
		MaterialGUID = var.MaterialGUID
		InventoryToDiffMat_SwapAxis = var.InventoryToDiffMat_SwapAxis
		TwoSidedMaterial = var.TwoSidedMaterial
		SecondSideMaterial = var.SecondSideMaterial
		VeneerMatch = var.VeneerMatch
		RecordLocked = var.RecordLocked
		LockedBy = var.LockedBy
		LockedAtTimeStamp = var.LockedAtTimeStamp
		RowRevision = var.RowRevision
		Attribute6 = var.Attribute6
		Attribute7 = var.Attribute7
		Attribute8 = var.Attribute8
		Attribute9 = var.Attribute9
		Attribute10 = var.Attribute10
		YieldThreshold = var.YieldThreshold
		Me.MaterialType = var.MaterialType
		OverSizeScrapSplit = var.OverSizeScrapSplit
		MaxX = var.MaxX
		MaxY = var.MaxY
		MinXSplit = var.MinXSplit
		MinYSplit = var.MinYSplit
	End Sub

	''' <summary>
	''' A new Material is built with an object initializer on every call, so calling it twice gives
	''' two separate objects with equal values. The initializer lists the same properties as the
	''' copy constructor. A new property must be added to the declarations, the constructor and this
	''' initializer together, or it is dropped on one leg.
	''' </summary>
	Public Function ToMaterial() As Material
		Return New Material() With {
			.MaterialID = Me.MaterialID,
			.MatDesc = Me.MatDesc,
			.MatCode = Me.MatCode,
			.Thickness = Me.Thickness,
			.MinDropOff = Me.MinDropOff,
			.YDim = Me.YDim,
			.XDim = Me.XDim,
			.BridgeWidth = Me.BridgeWidth,
			.EdgeAllowance = Me.EdgeAllowance,
			.Rotation = Me.Rotation,
			.Attribute1 = Me.Attribute1,
			.Attribute2 = Me.Attribute2,
			.Attribute3 = Me.Attribute3,
			.Attribute4 = Me.Attribute4,
			.Attribute5 = Me.Attribute5,
			.DisableScrap = Me.DisableScrap,
			.MaterialHandlingCode = Me.MaterialHandlingCode,
			.Deleted = Me.Deleted,
			.LEdgeAllowance = Me.LEdgeAllowance,
			.REdgeAllowance = Me.REdgeAllowance,
			.TEdgeAllowance = Me.TEdgeAllowance,
			.BEdgeAllowance = Me.BEdgeAllowance,
			.CutScrap = Me.CutScrap,
			.UseScrap = Me.UseScrap,
			.InventoryScrap = Me.InventoryScrap,
			.ScrapCutDistFromPart = Me.ScrapCutDistFromPart,
			.Z0IsTop = Me.Z0IsTop,
			.Cost = Me.Cost,
			.NestType = Me.NestType,
			.IrEdgeAllowance = Me.IrEdgeAllowance,
			.JobsPerCart = Me.JobsPerCart,
			.OpenCartThreshold = Me.OpenCartThreshold,
			.Qty = Me.Qty,
			.Priority = Me.Priority,
			.AltMatDecreaseQty = Me.AltMatDecreaseQty,
			.ScrapCutDistFromPartY = Me.ScrapCutDistFromPartY,
			.ScrapCutDefinition = Me.ScrapCutDefinition,
			.MinDropOffY = Me.MinDropOffY,
			.SKOffsetDistance = Me.SKOffsetDistance,
			.SKXSpacingReal = Me.SKXSpacingReal,
			.SKYSpacingReal = Me.SKYSpacingReal,
			.SKEqualSpacing = Me.SKEqualSpacing,
			.SKXSpacingEQ = Me.SKXSpacingEQ,
			.SKYSpacingEQ = Me.SKYSpacingEQ,
			.SKEnable = Me.SKEnable,
			.scrap_overcut = Me.scrap_overcut,
			.InventoryToDiffMat = Me.InventoryToDiffMat,
			.InventoryScrapDiffMat = Me.InventoryScrapDiffMat,
			.MaterialGUID = Me.MaterialGUID,
			.InventoryToDiffMat_SwapAxis = Me.InventoryToDiffMat_SwapAxis,
			.TwoSidedMaterial = Me.TwoSidedMaterial,
			.SecondSideMaterial = Me.SecondSideMaterial,
			.VeneerMatch = Me.VeneerMatch,
			.RecordLocked = Me.RecordLocked,
			.LockedBy = Me.LockedBy,
			.LockedAtTimeStamp = Me.LockedAtTimeStamp,
			.RowRevision = Me.RowRevision,
			.Attribute6 = Me.Attribute6,
			.Attribute7 = Me.Attribute7,
			.Attribute8 = Me.Attribute8,
			.Attribute9 = Me.Attribute9,
			.Attribute10 = Me.Attribute10,
			.YieldThreshold = Me.YieldThreshold,
			.MaterialType = Me.MaterialType,
			.OverSizeScrapSplit = Me.OverSizeScrapSplit,
			.MaxX = Me.MaxX,
			.MaxY = Me.MaxY,
			.MinXSplit = Me.MinXSplit,
			.MinYSplit = Me.MinYSplit
		}
	End Function
End Class
