' A partial class made only of auto-implemented read-write properties, holding one flat record of
' values with no logic of its own; data moves in and out only through the property accessors, and
' because the class is Partial, other declarations of it may add members.
Imports System.Data.Entity.Core.Objects

Partial Public Class sp_Materials_SelectAllWithScrap_Result
    ''' <summary>
    ''' MaterialID is a Long value type, so an instance that was never assigned reads 0 rather than
    ''' Nothing.
    ''' </summary>
    Public Property MaterialID As Long
    Public Property MatDesc As String
    Public Property MatCode As String
    ''' <summary>
    ''' Thickness and most measurement-like fields below are typed String, so a caller that needs a
    ''' number must parse them, and Nothing is a possible value.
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
    ''' Boolean properties default to False, so an unassigned flag can't be told apart from an
    ''' explicit False.
    ''' </summary>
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
    ''' Being Nullable(Of Integer), ScrapCutDefinition can be Nothing (HasValue False), a state
    ''' distinct from 0.
    ''' </summary>
    Public Property ScrapCutDefinition As Nullable(Of Integer)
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
    Public Property RecordLocked As Boolean
    Public Property LockedBy As String
    ''' <summary>
    ''' Nothing means no timestamp is set; reading Value without checking HasValue throws
    ''' InvalidOperationException.
    ''' </summary>
    Public Property LockedAtTimeStamp As Nullable(Of Date)
    ''' <summary>
    ''' RowRevision is a Byte array reference that stays Nothing until assigned; Is on two arrays
    ''' compares references, not contents.
    ''' </summary>
    Public Property RowRevision As Byte()
End Class
