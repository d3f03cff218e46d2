''' <summary>
''' contains result values from sp_Materials_SelectFirstMaterial that need to be exposed at the table level
''' </summary>
Public Class sp_Materials_SelectFirstMaterial_Result
    Inherits clsReturnValueBase

    ''' <summary>
    ''' MaterialID is a non-nullable Long, so an instance whose ID was never assigned reports 0
    ''' rather than Nothing.
    ''' </summary>
    Public Property MaterialID As Long
    Public Property MatDesc As String
    Public Property MatCode As String
    ''' <summary>
    ''' Thickness and most of the size, allowance and spacing values below are held as String, so
    ''' any arithmetic on them needs a parse by the caller, and Nothing or empty text passes through
    ''' unchanged.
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
    ''' <summary>
    ''' DisableScrap, like every Nullable(Of Boolean) flag here, can be True, False or Nothing; an
    ''' If test treats Nothing as False, so callers that must tell an unset flag from False need
    ''' HasValue.
    ''' </summary>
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
    ''' <summary>
    ''' ScrapCutDefinition is the only integer-typed setting; as Nullable(Of Integer) it stays
    ''' Nothing until assigned, not 0.
    ''' </summary>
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
    ''' <summary>
    ''' MaterialGUID is kept as String, so no GUID format is checked when it is assigned.
    ''' </summary>
    Public Property MaterialGUID As String
    Public Property InventoryToDiffMat_SwapAxis As Nullable(Of Boolean)
    Public Property TwoSidedMaterial As Nullable(Of Boolean)
    Public Property SecondSideMaterial As String
    Public Property VeneerMatch As Nullable(Of Boolean)
End Class
