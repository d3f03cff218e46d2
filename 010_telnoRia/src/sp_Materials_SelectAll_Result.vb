' Two plain property containers for material rows: a full record and a short record holding only
' the ID, description, code and thickness. They contain no logic, so callers assign and read the
' properties directly. Most numeric-looking values are typed as String, while the flags are
' nullable.
#Region " sp_Materials_SelectAll"

''' <summary>
''' Full material row, and the only one of the two classes that derives from clsReturnValueBase.
''' </summary>
Public Class sp_Materials_SelectAll_Result
    Inherits clsReturnValueBase

    ''' <summary>
    ''' MaterialID is a non-nullable Long, so it reads 0 when never assigned, unlike the nullable
    ''' properties, which read Nothing.
    ''' </summary>
    Public Property MaterialID As Long
    Public Property MatDesc As String
    Public Property MatCode As String
    ''' <summary>
    ''' Measurements such as Thickness, dimensions and allowances are Strings, so callers must parse
    ''' them before doing arithmetic, and an unset value is Nothing rather than zero.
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
    ''' Each Boolean? flag has three states: True, False, or Nothing when no value was set.
    ''' </summary>
    Public Property DisableScrap As Boolean?
    Public Property MaterialHandlingCode As String
    Public Property Deleted As Boolean?
    Public Property LEdgeAllowance As String
    Public Property REdgeAllowance As String
    Public Property TEdgeAllowance As String
    Public Property BEdgeAllowance As String
    Public Property CutScrap As Boolean?
    Public Property UseScrap As Boolean?
    Public Property InventoryScrap As Boolean?
    Public Property ScrapCutDistFromPart As String
    Public Property Z0IsTop As Boolean?
    Public Property Cost As String
    Public Property NestType As String
    Public Property IrEdgeAllowance As String
    Public Property JobsPerCart As String
    Public Property OpenCartThreshold As String
    Public Property Qty As String
    Public Property Priority As String
    Public Property AltMatDecreaseQty As Boolean?
    Public Property ScrapCutDistFromPartY As String
    ''' <summary>
    ''' ScrapCutDefinition is the only Integer? property in the full row.
    ''' </summary>
    Public Property ScrapCutDefinition As Integer?
    Public Property MinDropOffY As String
    Public Property SKOffsetDistance As String
    Public Property SKXSpacingReal As String
    Public Property SKYSpacingReal As String
    Public Property SKEqualSpacing As Boolean?
    Public Property SKXSpacingEQ As String
    Public Property SKYSpacingEQ As String
    Public Property SKEnable As Boolean?
    Public Property scrap_overcut As String
    Public Property InventoryToDiffMat As Boolean?
    Public Property InventoryScrapDiffMat As String
    Public Property MaterialGUID As String
    Public Property InventoryToDiffMat_SwapAxis As Boolean?
    Public Property TwoSidedMaterial As Boolean?
    Public Property SecondSideMaterial As String
    Public Property VeneerMatch As Boolean?
End Class
''' <summary>
''' The short row repeats the first four properties of the full row with the same names and types,
''' but it has no base class, so the two types are not interchangeable.
''' </summary>
Public Class sp_Materials_SelectAll_Short_Result
    Public Property MaterialID As Long
    Public Property MatDesc As String
    Public Property MatCode As String
    Public Property Thickness As String
End Class

#End Region
