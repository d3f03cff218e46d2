' Holds one material record as plain settable auto-properties with no logic or validation:
' MaterialID is a non-nullable Long, the flag-like members are Nullable(Of Boolean),
' ScrapCutDefinition is a Nullable(Of Integer), and every other value is a String, including
' numeric-sounding ones such as Thickness and Cost.
Partial Public Class sp_Materials_SelectRowByMatID_Result
    ''' <summary>
    ''' As a non-nullable Long this reads 0 when never assigned, so a default instance cannot be
    ''' told apart from a record whose ID is 0.
    ''' </summary>
    Public Property MaterialID As Long
    Public Property MatDesc As String
    Public Property MatCode As String
    ''' <summary>
    ''' Nothing parses these strings, so callers converting them to numbers must handle Nothing and
    ''' non-numeric text themselves.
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
    ''' Nothing here means no value, which is distinct from False; reading .Value while HasValue is
    ''' False throws InvalidOperationException.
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
    ''' GetValueOrDefault returns 0 when this holds Nothing.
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
    ''' Stored as String rather than System.Guid, so its format is never checked.
    ''' </summary>
    Public Property MaterialGUID As String
    Public Property InventoryToDiffMat_SwapAxis As Nullable(Of Boolean)
    Public Property TwoSidedMaterial As Nullable(Of Boolean)
    Public Property SecondSideMaterial As String
    Public Property VeneerMatch As Nullable(Of Boolean)
End Class
