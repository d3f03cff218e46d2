''' <summary>
''' Plain data holder for one material record: on top of whatever clsReturnValueBase supplies, it
''' adds only auto-implemented properties, with no logic, validation or defaults of its own.
''' MaterialID is the only non-nullable number. Most measurements and settings, such as Thickness,
''' XDim, YDim, the edge allowances, Cost, Qty and Priority, are typed as String, so any caller
''' needing arithmetic must parse them and handle empty or non-numeric text itself. DisableScrap,
''' CutScrap, UseScrap, Deleted, VeneerMatch and the other flags are Nullable(Of Boolean), and
''' ScrapCutDefinition is Nullable(Of Integer), so Nothing stays distinct from False or zero and
''' readers must check HasValue before reading Value. Until set, strings and nullables are Nothing
''' and MaterialID is 0.
''' </summary>
Public Class spGetMaterials_Result : Inherits clsReturnValueBase
    Public Property MaterialID As Long
    Public Property MatDesc As String
    Public Property MatCode As String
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
    Public Property DisableScrap As Nullable(Of Boolean)
    Public Property MaterialHandlingCode As String
    Public Property Deleted As Nullable(Of Boolean)
    Public Property LEdgeAllowance As String
    Public Property REdgeAllowance As String
    Public Property TEdgeAllowance As String
    Public Property BEdgeAllowance As String
    Public Property CutScrap As Nullable(Of Boolean)
    Public Property UseScrap As Nullable(Of Boolean)
    Public Property InventoryScrap As Nullable(Of Boolean)
    Public Property ScrapCutDistFromPart As String
    Public Property Z0IsTop As Nullable(Of Boolean)
    Public Property Cost As String
    Public Property NestType As String
    Public Property IrEdgeAllowance As String
    Public Property JobsPerCart As String
    Public Property OpenCartThreshold As String
    Public Property Qty As String
    Public Property Priority As String
    Public Property AltMatDecreaseQty As Nullable(Of Boolean)
    Public Property ScrapCutDistFromPartY As String
    Public Property ScrapCutDefinition As Nullable(Of Integer)
    Public Property MinDropOffY As String
    Public Property SKOffsetDistance As String
    Public Property SKXSpacingReal As String
    Public Property SKYSpacingReal As String
    Public Property SKEqualSpacing As Nullable(Of Boolean)
    Public Property SKXSpacingEQ As String
    Public Property SKYSpacingEQ As String
    Public Property SKEnable As Nullable(Of Boolean)
    Public Property scrap_overcut As String
    Public Property InventoryToDiffMat As Nullable(Of Boolean)
    Public Property InventoryScrapDiffMat As String
    Public Property MaterialGUID As String
    Public Property InventoryToDiffMat_SwapAxis As Nullable(Of Boolean)
    Public Property TwoSidedMaterial As Nullable(Of Boolean)
    Public Property SecondSideMaterial As String
    Public Property VeneerMatch As Nullable(Of Boolean)
End Class
