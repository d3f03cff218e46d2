' Three plain data-holder classes carry rows of material data: one wide record with many
' measurement, flag and locking fields, and two narrow ones pairing a material's numeric ID with
' its code or its GUID text. None holds logic, so any parsing, mapping or validation happens in
' the code that fills or reads them. The two narrow classes inherit clsReturnValueBase and back
' each property with a private field, while the wide class uses auto-properties. Under Option
' Strict On, putting a number into one of the String properties needs an explicit conversion.
Option Explicit On
Option Strict On
 
 
Public Class sp_Materials_GetAlternateMaterialByCodeAndSize_Result
    ''' <summary>
    ''' Most measures here, such as thickness, dimensions, allowances, cost and quantity, are typed
    ''' String, so callers must parse them before any arithmetic.
    ''' </summary>
    Public Property MaterialID() As Long
    Public Property MatDesc() As String
    Public Property MatCode() As String
    Public Property Thickness() As String
    Public Property MinDropOff() As String
    Public Property YDim() As String
    Public Property XDim() As String
    Public Property BridgeWidth() As String
    Public Property EdgeAllowance() As String
    Public Property Rotation() As String
    Public Property Attribute1() As String
    Public Property Attribute2() As String
    Public Property Attribute3() As String
    Public Property Attribute4() As String
    Public Property Attribute5() As String
    Public Property DisableScrap() As Boolean
    Public Property MaterialHandlingCode() As String
    Public Property Deleted() As Boolean
    Public Property LEdgeAllowance() As String
    Public Property REdgeAllowance() As String
    Public Property TEdgeAllowance() As String
    Public Property BEdgeAllowance() As String
    Public Property CutScrap() As Boolean
    Public Property UseScrap() As Boolean
    Public Property InventoryScrap() As Boolean
    Public Property ScrapCutDistFromPart() As String
    Public Property Z0IsTop() As Boolean
    Public Property Cost() As String
    Public Property NestType() As String
    Public Property IrEdgeAllowance() As String
    Public Property JobsPerCart() As String
    Public Property OpenCartThreshold() As String
    Public Property Qty() As String
    Public Property Priority() As String
    Public Property AltMatDecreaseQty() As Boolean
    Public Property ScrapCutDistFromPartY() As String
    ''' <summary>
    ''' Nullable, so a missing value reads as Nothing rather than zero.
    ''' </summary>
    Public Property ScrapCutDefinition() As Global.System.Nullable(Of Integer)
    Public Property MinDropOffY() As String
    Public Property SKOffsetDistance() As String
    Public Property SKXSpacingReal() As String
    Public Property SKYSpacingReal() As String
    Public Property SKEqualSpacing() As Boolean
    Public Property SKXSpacingEQ() As String
    Public Property SKYSpacingEQ() As String
    Public Property SKEnable() As Boolean
    Public Property scrap_overcut() As String
    Public Property InventoryToDiffMat() As Boolean
    Public Property InventoryScrapDiffMat() As String
    Public Property MaterialGUID() As String
    Public Property InventoryToDiffMat_SwapAxis() As Boolean
    Public Property TwoSidedMaterial() As Boolean
    Public Property SecondSideMaterial() As String
    Public Property VeneerMatch() As Boolean
    Public Property RecordLocked() As Boolean
    Public Property LockedBy() As String
    ''' <summary>
    ''' Nullable, so a missing timestamp stays Nothing instead of becoming Date.MinValue.
    ''' </summary>
    Public Property LockedAtTimeStamp() As Global.System.Nullable(Of Date)
    ''' <summary>
    ''' Raw bytes; compare contents element by element, since two arrays with equal bytes are still
    ''' different objects.
    ''' </summary>
    Public Property RowRevision() As Byte()
 
End Class
 
''' <summary>
''' Narrow result: ID, code and an optional swap-axis flag, plus whatever clsReturnValueBase
''' supplies.
''' </summary>
Public Class sp_Materials_GetDataFromGUID_Result
    Inherits clsReturnValueBase
 
    Private _MaterialID As Long
    Private _MatCode As String
    ''' <summary>
    ''' Boolean? can be Nothing, unlike the same-named Boolean in the wide class, which defaults to
    ''' False.
    ''' </summary>
    Private _InventoryToDiffMat_SwapAxis As Boolean?
 
    Public Property MaterialID() As Long
        Get
            Return _MaterialID
        End Get
        Set(ByVal value As Long)
            _MaterialID = value
        End Set
    End Property
    Public Property MatCode() As String
        Get
            Return _MatCode
        End Get
        Set(ByVal value As String)
            _MatCode = value
        End Set
    End Property
    Public Property InventoryToDiffMat_SwapAxis() As Boolean?
        Get
            Return _InventoryToDiffMat_SwapAxis
        End Get
        Set(ByVal value As Boolean?)
            _InventoryToDiffMat_SwapAxis = value
        End Set
    End Property
End Class
 
''' <summary>
''' Narrow result pairing a material ID with its GUID text, plus the members of clsReturnValueBase.
''' </summary>
Public Class sp_Materials_SelectAllNoGUID_Result
    Inherits clsReturnValueBase
 
    Private _MaterialID As Long
    ''' <summary>
    ''' Kept as String, not System.Guid, so no format is enforced and Nothing or empty text is
    ''' accepted.
    ''' </summary>
    Private _MaterialGUID As String
 
    Public Property MaterialID() As Long
        Get
            Return _MaterialID
        End Get
        Set(ByVal value As Long)
            _MaterialID = value
        End Set
    End Property
    Public Property MaterialGUID() As String
        Get
            Return _MaterialGUID
        End Get
        Set(ByVal value As String)
            _MaterialGUID = value
        End Set
    End Property
End Class
 
