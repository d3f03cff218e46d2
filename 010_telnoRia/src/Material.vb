''' <summary>
''' Holds one material's settings as properties, most of them numeric values kept as text, and
''' offers three groups of helpers around them. VerifyNullValues replaces missing strings and
''' nullables in place with defaults. Copy moves another instance's settings onto this one but
''' leaves its identity and lock fields alone. The Data Translation functions each turn one untyped
''' source value into the type of the matching property, with a per-field default for a missing or
''' unhandled source; they only return values, and the caller assigns them. IrEdgeAllowance_ reads
''' LEdgeAllowance for its default, so LEdgeAllowance must be assigned first when that default is
''' wanted.
''' </summary>
Public Class Material : Inherits clsReturnValueBase
    ''' <summary>
    ''' The only identifier held as a number. MaterialID_ yields -1 for a non-numeric string and 0
    ''' for a missing source. Neither VerifyNullValues nor Copy touches it, so Copy keeps this
    ''' instance's own id.
    ''' </summary>
    Public Property MaterialID As Long
    Public Property MatDesc As String
    Public Property MatCode As String
    ''' <summary>
    ''' Sizes, distances and counts from here on are stored as strings, so this class enforces no
    ''' range or unit; the translators store whatever text CType produces, e.g. an Int32 of 19
    ''' becomes "19".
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
    ''' Flags have no missing state. Their translators always return a value, False when the source
    ''' is missing or unhandled, so VerifyNullValues has nothing to fill for them.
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
    ''' <summary>
    ''' Its translator falls back to the LEdgeAllowance value of this same instance when the source
    ''' is missing, rather than to a fixed text.
    ''' </summary>
    Public Property IrEdgeAllowance As String
    Public Property JobsPerCart As String
    Public Property OpenCartThreshold As String
    Public Property Qty As String
    Public Property Priority As String
    Public Property AltMatDecreaseQty As Boolean
    Public Property ScrapCutDistFromPartY As String
    ''' <summary>
    ''' Nullable, so a missing value can be told apart from 0. VerifyNullValues fills a missing
    ''' value with 0, but ScrapCutDefinition_ returns 4 for a missing source, so the default depends
    ''' on which route filled it.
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
    ''' <summary>
    ''' Copy does not carry this over, so a copy keeps its own value. VerifyNullValues turns Nothing
    ''' into an empty string.
    ''' </summary>
    Public Property MaterialGUID As String
    Public Property InventoryToDiffMat_SwapAxis As Boolean
    Public Property TwoSidedMaterial As Boolean
    Public Property SecondSideMaterial As String
    Public Property VeneerMatch As Boolean
    ''' <summary>
    ''' RecordLocked, LockedBy and LockedAtTimeStamp describe a lock on the record. Copy leaves all
    ''' three unchanged on the target, and no translator in this class produces them.
    ''' </summary>
    Public Property RecordLocked As Boolean
    Public Property LockedBy As String
    ''' <summary>
    ''' VerifyNullValues stamps a missing value with the local time of that call, so records checked
    ''' at different moments get different times.
    ''' </summary>
    Public Property LockedAtTimeStamp As Nullable(Of DateTime)
    ''' <summary>
    ''' Kept as raw bytes. VerifyNullValues and Copy both leave it alone, and no translator here
    ''' produces it.
    ''' </summary>
    Public Property RowRevision As Byte()
    Public Property Attribute6 As String
    Public Property Attribute7 As String
    Public Property Attribute8 As String
    Public Property Attribute9 As String
    Public Property Attribute10 As String
    ''' <summary>
    ''' VerifyNullValues and YieldThreshold_ both default this to "0" rather than to an empty
    ''' string.
    ''' </summary>
    Public Property YieldThreshold As String
    Public Property MaterialType As String
    Public Property OverSizeScrapSplit As Boolean
    ''' <summary>
    ''' MaxX, MaxY, MinXSplit and MinYSplit default to "0" in VerifyNullValues but to an empty
    ''' string in their translators. A record filled only through the translators can therefore hold
    ''' "" here until VerifyNullValues runs, and that call will not change it, because "" is not
    ''' Nothing.
    ''' </summary>
    Public Property MaxX As String
    Public Property MaxY As String
    Public Property MinXSplit As String
    Public Property MinYSplit As String

    ''' <summary>
    ''' Shadows hides any base member with this name, so this version runs only when called through
    ''' a Material reference; through a clsReturnValueBase reference the base version runs instead.
    ''' Each check replaces only a missing value and leaves a value that is already set, so a second
    ''' call changes nothing.
    ''' </summary>
    Public Shadows Sub VerifyNullValues()
        ' Most strings default to an empty string, so code reading these properties afterwards
        ' gets "" rather than Nothing. MaterialID, RowRevision and the Boolean flags are not
        ' checked.
        If MatDesc Is Nothing Then
            MatDesc = ""
        End If
        If MatCode Is Nothing Then
            MatCode = ""
        End If
        If Thickness Is Nothing Then
            Thickness = ""
        End If
        If MinDropOff Is Nothing Then
            MinDropOff = ""
        End If
        If YDim Is Nothing Then
            YDim = ""
        End If
        If XDim Is Nothing Then
            XDim = ""
        End If
        If BridgeWidth Is Nothing Then
            BridgeWidth = ""
        End If
        If EdgeAllowance Is Nothing Then
            EdgeAllowance = ""
        End If
        If Rotation Is Nothing Then
            Rotation = ""
        End If
        If Attribute1 Is Nothing Then
            Attribute1 = ""
        End If
        If Attribute2 Is Nothing Then
            Attribute2 = ""
        End If
        If Attribute3 Is Nothing Then
            Attribute3 = ""
        End If
        If Attribute4 Is Nothing Then
            Attribute4 = ""
        End If
        If Attribute5 Is Nothing Then
            Attribute5 = ""
        End If
        If Attribute6 Is Nothing Then
            Attribute6 = ""
        End If
        If Attribute7 Is Nothing Then
            Attribute7 = ""
        End If
        If Attribute8 Is Nothing Then
            Attribute8 = ""
        End If
        If Attribute9 Is Nothing Then
            Attribute9 = ""
        End If
        If Attribute10 Is Nothing Then
            Attribute10 = ""
        End If
        If MaterialHandlingCode Is Nothing Then
            MaterialHandlingCode = ""
        End If
        If LEdgeAllowance Is Nothing Then
            LEdgeAllowance = ""
        End If
        If REdgeAllowance Is Nothing Then
            REdgeAllowance = ""
        End If
        If TEdgeAllowance Is Nothing Then
            TEdgeAllowance = ""
        End If
        If BEdgeAllowance Is Nothing Then
            BEdgeAllowance = ""
        End If
        If ScrapCutDistFromPart Is Nothing Then
            ScrapCutDistFromPart = ""
        End If
        If Cost Is Nothing Then
            Cost = ""
        End If
        If NestType Is Nothing Then
            NestType = ""
        End If
        If IrEdgeAllowance Is Nothing Then
            IrEdgeAllowance = ""
        End If
        If JobsPerCart Is Nothing Then
            JobsPerCart = ""
        End If
        If OpenCartThreshold Is Nothing Then
            OpenCartThreshold = ""
        End If
        If Qty Is Nothing Then
            Qty = ""
        End If
        If Priority Is Nothing Then
            Priority = ""
        End If
        If ScrapCutDistFromPartY Is Nothing Then
            ScrapCutDistFromPartY = ""
        End If
        ' A Nullable with no value gets 0 here, not the 4 that ScrapCutDefinition_ returns for a
        ' missing source.
        If ScrapCutDefinition.HasValue = False Then
            ScrapCutDefinition = 0
        End If
        If MinDropOffY Is Nothing Then
            MinDropOffY = ""
        End If
        If SKOffsetDistance Is Nothing Then
            SKOffsetDistance = ""
        End If
        If SKXSpacingReal Is Nothing Then
            SKXSpacingReal = ""
        End If
        If SKYSpacingReal Is Nothing Then
            SKYSpacingReal = ""
        End If
        If SKXSpacingEQ Is Nothing Then
            SKXSpacingEQ = ""
        End If
        If SKYSpacingEQ Is Nothing Then
            SKYSpacingEQ = ""
        End If
        If scrap_overcut Is Nothing Then
            scrap_overcut = ""
        End If
        If InventoryScrapDiffMat Is Nothing Then
            InventoryScrapDiffMat = ""
        End If
        If MaterialGUID Is Nothing Then
            MaterialGUID = ""
        End If
        If SecondSideMaterial Is Nothing Then
            SecondSideMaterial = ""
        End If
        If LockedBy Is Nothing Then
            LockedBy = ""
        End If
        ' Now is the local clock at the moment of this call, so after this step the property
        ' always has a value.
        If LockedAtTimeStamp.HasValue = False Then
            LockedAtTimeStamp = Now
        End If
        ' From here on, YieldThreshold and the four size limits get "0" rather than "", so they
        ' still read as a number if they are parsed later.
        If YieldThreshold Is Nothing Then
            YieldThreshold = "0"
        End If
        If MaterialType Is Nothing Then
            MaterialType = ""
        End If
        If MaxX Is Nothing Then
            MaxX = "0"
        End If
        If MaxY Is Nothing Then
            MaxY = "0"
        End If
        If MinXSplit Is Nothing Then
            MinXSplit = "0"
        End If
        If MinYSplit Is Nothing Then
            MinYSplit = "0"
        End If
    End Sub
    ''' <summary>
    ''' Copies settings field by field from copyMaterial onto this instance. MaterialID,
    ''' MaterialGUID, RecordLocked, LockedBy, LockedAtTimeStamp and RowRevision keep their current
    ''' values, so the target keeps its own identity and lock state. The two instances end up
    ''' sharing the same string objects, which cannot change in place. A Nothing copyMaterial throws
    ''' NullReferenceException on the first assignment, before any field changes. The ByRef
    ''' parameter is never reassigned here.
    ''' </summary>
    Public Sub Copy(ByRef copyMaterial As Material)
        ' Copy does not call VerifyNullValues, so any Nothing in the source arrives on the target
        ' as Nothing.
        Me.Thickness = copyMaterial.Thickness
        Me.MinDropOff = copyMaterial.MinDropOff
        Me.XDim = copyMaterial.XDim
        Me.YDim = copyMaterial.YDim
        Me.BridgeWidth = copyMaterial.BridgeWidth
        Me.EdgeAllowance = copyMaterial.EdgeAllowance
        Me.Rotation = copyMaterial.Rotation
        Me.Attribute1 = copyMaterial.Attribute1
        Me.Attribute2 = copyMaterial.Attribute2
        Me.Attribute3 = copyMaterial.Attribute3
        Me.Attribute4 = copyMaterial.Attribute4
        Me.Attribute5 = copyMaterial.Attribute5
        Me.Attribute6 = copyMaterial.Attribute6
        Me.Attribute7 = copyMaterial.Attribute7
        Me.Attribute8 = copyMaterial.Attribute8
        Me.Attribute9 = copyMaterial.Attribute9
        Me.Attribute10 = copyMaterial.Attribute10
        Me.DisableScrap = copyMaterial.DisableScrap
        Me.MaterialHandlingCode = copyMaterial.MaterialHandlingCode
        Me.Deleted = copyMaterial.Deleted
        Me.MatDesc = copyMaterial.MatDesc
        Me.MatCode = copyMaterial.MatCode
        Me.LEdgeAllowance = copyMaterial.LEdgeAllowance
        Me.REdgeAllowance = copyMaterial.REdgeAllowance
        Me.TEdgeAllowance = copyMaterial.TEdgeAllowance
        Me.BEdgeAllowance = copyMaterial.BEdgeAllowance
        Me.CutScrap = copyMaterial.CutScrap
        Me.UseScrap = copyMaterial.UseScrap
        Me.InventoryScrap = copyMaterial.InventoryScrap
        Me.ScrapCutDistFromPart = copyMaterial.ScrapCutDistFromPart
        Me.Z0IsTop = copyMaterial.Z0IsTop
        Me.Cost = copyMaterial.Cost
        Me.NestType = copyMaterial.NestType
        Me.IrEdgeAllowance = copyMaterial.IrEdgeAllowance
        Me.JobsPerCart = copyMaterial.JobsPerCart
        Me.OpenCartThreshold = copyMaterial.OpenCartThreshold
        Me.Qty = copyMaterial.Qty
        Me.Priority = copyMaterial.Priority
        Me.AltMatDecreaseQty = copyMaterial.AltMatDecreaseQty
        Me.ScrapCutDistFromPartY = copyMaterial.ScrapCutDistFromPartY
        ' A Nullable is copied whole, so a source with no value leaves this property with no value
        ' too.
        Me.ScrapCutDefinition = copyMaterial.ScrapCutDefinition
        Me.MinDropOffY = copyMaterial.MinDropOffY
        Me.SKOffsetDistance = copyMaterial.SKOffsetDistance
        Me.SKXSpacingReal = copyMaterial.SKXSpacingReal
        Me.SKYSpacingReal = copyMaterial.SKYSpacingReal
        Me.SKEqualSpacing = copyMaterial.SKEqualSpacing
        Me.SKXSpacingEQ = copyMaterial.SKXSpacingEQ
        Me.SKYSpacingEQ = copyMaterial.SKYSpacingEQ
        Me.SKEnable = copyMaterial.SKEnable
        Me.scrap_overcut = copyMaterial.scrap_overcut
        Me.InventoryToDiffMat = copyMaterial.InventoryToDiffMat
        Me.InventoryScrapDiffMat = copyMaterial.InventoryScrapDiffMat
        Me.InventoryToDiffMat_SwapAxis = copyMaterial.InventoryToDiffMat_SwapAxis
        Me.TwoSidedMaterial = copyMaterial.TwoSidedMaterial
        Me.SecondSideMaterial = copyMaterial.SecondSideMaterial
        Me.VeneerMatch = copyMaterial.VeneerMatch
        Me.YieldThreshold = copyMaterial.YieldThreshold
        Me.MaterialType = copyMaterial.MaterialType
        Me.OverSizeScrapSplit = copyMaterial.OverSizeScrapSplit
        ' None of these assignments reads another property of the target, so their order does not
        ' affect the result.
        Me.MaxX = copyMaterial.MaxX
        Me.MinXSplit = copyMaterial.MinXSplit
        Me.MaxY = copyMaterial.MaxY
        Me.MinYSplit = copyMaterial.MinYSplit


    End Sub
#Region "Data Translation"
    ''' <summary>
    ''' Turns an untyped source into a Long id. The Try handles most inputs directly: 42 or "42"
    ''' returns 42, "12.6" rounds to 13, True gives -1 under VB conversion, and Nothing gives 0. The
    ''' type checks run only when CType throws. A non-numeric string such as "abc" then gives -1,
    ''' and a type the checks do not list, such as DBNull.Value, returns the starting value 0.
    ''' </summary>
    Public Function MaterialID_(Optional ByVal objSourceData As Object = Nothing) As Long
        ' Assigning Nothing to a Long gives 0, and that 0 is returned when no branch below sets
        ' the result.
        Dim result As Long = Nothing
        Try
            ' A string CType cannot read, or a number outside the Long range, throws here. The
            ' exception is swallowed so that the type checks below get a chance.
            result = CType(objSourceData, Long)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = -1
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                ' IsNumeric picks out the non-numeric case, e.g. "abc", which gets -1. A numeric
                ' string that still failed above, such as one too long for a Long, fails again on
                ' the next line, and that exception reaches the caller.
                If IsNumeric(objSourceData) Then
                    result = CType(objSourceData, Long)
                Else
                    result = -1
                End If
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, Long)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, Long)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, Long)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, Long)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                ' A Decimal beyond the Long range already threw in the Try. Converting it again
                ' here throws the same way, and nothing catches it.
                result = CType(objSourceData, Long)
            End If

        End If
        ' Any type not listed, e.g. DBNull.Value or a Guid, returns the 0 from the declaration.
        Return result
    End Function
    ''' <summary>
    ''' Pattern shared by the String translators up to ScrapCutDistFromPart_. The Try returns
    ''' CType's text for anything it can convert: 19 becomes "19", 12.5 becomes "12.5" with the
    ''' current culture's decimal separator, and True becomes "True". Nothing comes back as Nothing
    ''' rather than "". A value CType rejects, such as DBNull.Value, falls through to the type
    ''' checks, and since none of the listed types matches it, the initial "" is returned.
    ''' </summary>
    Public Function MatDesc_(Optional ByVal objSourceData As Object = Nothing) As String
        ' This initial "" is the result for any source the Try rejects.
        Dim result As String = ""
        Try
            ' Strings and every numeric type, Double and Single included, are converted here, so
            ' types the checks below do not list still come through as text.
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            ' The Boolean branch sets nothing, so the result keeps its starting value.
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as MatDesc_: an Int32 code of 305 becomes "305", a Nothing source comes back as
    ''' Nothing, and DBNull.Value becomes "".
    ''' </summary>
    Public Function MatCode_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as MatDesc_. A Decimal 18.0D becomes "18.0" because a Decimal keeps its scale
    ''' when turned to text, while a Double 18.0 becomes "18".
    ''' </summary>
    Public Function Thickness_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as MatDesc_. Because this translator has the Try, a Double such as 12.5 gives
    ''' "12.5". MinDropOffY_ has neither a Try nor a Double branch, so it gives "" for the same
    ''' value.
    ''' </summary>
    Public Function MinDropOff_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as MatDesc_; an Int64 of 2440 becomes "2440". A string passes through unchanged,
    ''' even an empty or non-numeric one, because nothing checks it for a number.
    ''' </summary>
    Public Function YDim_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as MatDesc_. The text is neither trimmed nor validated, so " 1220 " keeps its
    ''' spaces.
    ''' </summary>
    Public Function XDim_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as MatDesc_. A negative Int16 such as -3 becomes "-3", since no range is checked.
    ''' </summary>
    Public Function BridgeWidth_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as MatDesc_. The per-side allowances have their own translators below, and this
    ''' one does not set them.
    ''' </summary>
    Public Function EdgeAllowance_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as MatDesc_. A Boolean True comes back from the Try as the text "True"; the
    ''' Boolean check is never needed for it.
    ''' </summary>
    Public Function Rotation_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Attribute1_ to Attribute10_ follow the MatDesc_ rules and differ only in the property their
    ''' result is meant for: a Nothing source gives Nothing, DBNull.Value gives "", and any string
    ''' passes through as it is.
    ''' </summary>
    Public Function Attribute1_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same as Attribute1_. A string of any length is returned unchanged, because no length limit
    ''' is applied.
    ''' </summary>
    Public Function Attribute2_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same as Attribute1_. A Decimal 0.50D becomes "0.50", keeping its trailing zero.
    ''' </summary>
    Public Function Attribute3_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same as Attribute1_. An Int32 of 0 becomes "0", not "", so a zero still differs from a
    ''' rejected source.
    ''' </summary>
    Public Function Attribute4_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same as Attribute1_. An empty string input and a DBNull.Value input both end as "", so the
    ''' two cannot be told apart afterwards.
    ''' </summary>
    Public Function Attribute5_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same as Attribute1_. Attribute6 to Attribute10 are also covered by VerifyNullValues and
    ''' Copy, just like the first five.
    ''' </summary>
    Public Function Attribute6_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same as Attribute1_; an Int64 of 7 becomes "7".
    ''' </summary>
    Public Function Attribute7_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same as Attribute1_. A Nothing source returns Nothing, and VerifyNullValues later turns it
    ''' into "".
    ''' </summary>
    Public Function Attribute8_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same as Attribute1_. A Single such as 1.5F is converted by the Try to "1.5", although Single
    ''' has no branch of its own below.
    ''' </summary>
    Public Function Attribute9_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same as Attribute1_, and the last of the ten attribute translators.
    ''' </summary>
    Public Function Attribute10_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Boolean translator with a Try first. CType accepts True and False, the strings "True" or
    ''' "false" in any case, numeric strings, and numbers, where 0 gives False and any other value
    ''' True, e.g. 2 gives True. Nothing converts to False. A value CType rejects, such as "yes" or
    ''' DBNull.Value, falls through to the type checks; only the Boolean branch sets anything, so
    ''' the result stays False. Every path returns the Boolean result, so the Nullable return always
    ''' has a value.
    ''' </summary>
    Public Function DisableScrap_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)
        ' Nothing assigned to a Boolean is False, and False is the fallback for any rejected
        ' source.
        Dim result As Boolean = Nothing
        Try
            result = CType(objSourceData, Boolean)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        ' A Nothing source was already returned as False by the Try, so this branch gives the same
        ' answer.
        If objSourceData Is Nothing Then
            result = False
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
                result = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Int16) Then
            ElseIf objSourceData.GetType Is GetType(Int32) Then
            ElseIf objSourceData.GetType Is GetType(Int64) Then
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as MatDesc_. A handling code sent as an Int16 such as 4 becomes "4".
    ''' </summary>
    Public Function MaterialHandlingCode_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as DisableScrap_. "0" gives False and "1" gives True because CType reads numeric
    ''' strings, while a rejected value such as "N" leaves False.
    ''' </summary>
    Public Function Deleted_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim result As Boolean = Nothing
        Try
            result = CType(objSourceData, Boolean)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = False
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
                result = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Int16) Then
            ElseIf objSourceData.GetType Is GetType(Int32) Then
            ElseIf objSourceData.GetType Is GetType(Int64) Then
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as MatDesc_; the left allowance set here is also the fallback that
    ''' IrEdgeAllowance_ uses, so assign it before calling that translator.
    ''' </summary>
    Public Function LEdgeAllowance_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as MatDesc_; a Decimal 2.25D becomes "2.25".
    ''' </summary>
    Public Function REdgeAllowance_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as MatDesc_. DBNull.Value gives "", which VerifyNullValues then leaves alone,
    ''' since "" is not Nothing.
    ''' </summary>
    Public Function TEdgeAllowance_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as MatDesc_; an Int32 of 0 becomes "0".
    ''' </summary>
    Public Function BEdgeAllowance_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as DisableScrap_: -1 gives True because it is non-zero, and "no" gives False
    ''' because CType rejects it.
    ''' </summary>
    Public Function CutScrap_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim result As Boolean = Nothing
        Try
            result = CType(objSourceData, Boolean)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = False
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
                result = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Int16) Then
            ElseIf objSourceData.GetType Is GetType(Int32) Then
            ElseIf objSourceData.GetType Is GetType(Int64) Then
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as DisableScrap_. A Decimal 0.0D gives False and 1.5D gives True.
    ''' </summary>
    Public Function UseScrap_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim result As Boolean = Nothing
        Try
            result = CType(objSourceData, Boolean)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = False
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
                result = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Int16) Then
            ElseIf objSourceData.GetType Is GetType(Int32) Then
            ElseIf objSourceData.GetType Is GetType(Int64) Then
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as DisableScrap_; "TRUE" gives True, because the text comparison ignores case.
    ''' </summary>
    Public Function InventoryScrap_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim result As Boolean = Nothing
        Try
            result = CType(objSourceData, Boolean)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = False
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
                result = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Int16) Then
            ElseIf objSourceData.GetType Is GetType(Int32) Then
            ElseIf objSourceData.GetType Is GetType(Int64) Then
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as MatDesc_, and the last String translator with a Try. The Y counterpart,
    ''' ScrapCutDistFromPartY_, has no Try and returns "1" for a missing source, while this one
    ''' returns Nothing.
    ''' </summary>
    Public Function ScrapCutDistFromPart_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        Try
            result = CType(objSourceData, String)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as DisableScrap_; a missing or rejected source gives False.
    ''' </summary>
    Public Function Z0IsTop_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim result As Boolean = Nothing
        Try
            result = CType(objSourceData, Boolean)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = False
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
                result = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Int16) Then
            ElseIf objSourceData.GetType Is GetType(Int32) Then
            ElseIf objSourceData.GetType Is GetType(Int64) Then
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Has no Try, so only the type checks decide. Nothing gives "0.00". A String, Int16, Int32,
    ''' Int64 or Decimal is turned to text, e.g. 12.5D gives "12.5". Any other type, including
    ''' Boolean, Double, Single and DBNull.Value, returns the starting "". Every String translator
    ''' from here to MinYSplit_ follows this structure with its own default for Nothing;
    ''' YieldThreshold_ also has its own starting value.
    ''' </summary>
    Public Function Cost_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        ' A missing cost reads as "0.00" here, whereas VerifyNullValues sets a missing Cost
        ' property to "".
        If objSourceData Is Nothing Then
            result = "0.00"
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        ' e.g. Cost_(19.99R), a Double, returns "" because Double is not among the listed types.
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "0" for a missing source; an Int32 of 2 gives "2".
    ''' </summary>
    Public Function NestType_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = "0"
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same rules as Cost_. The default for a Nothing source is the value of the LEdgeAllowance
    ''' property of this record.
    ''' </summary>
    Public Function IrEdgeAllowance_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            ' If LEdgeAllowance is still Nothing at this point, the result is Nothing. With
            ' LEdgeAllowance set to "5", IrEdgeAllowance_() returns "5".
            result = LEdgeAllowance
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "100" for a missing source. The string "0" stays "0", since no range is
    ''' checked.
    ''' </summary>
    Public Function JobsPerCart_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = "100"
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "95" for a missing source. A Decimal 95.5D gives "95.5", but a Double 95.5
    ''' gives "".
    ''' </summary>
    Public Function OpenCartThreshold_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = "95"
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "999" for a missing source; an Int64 of 12 gives "12".
    ''' </summary>
    Public Function Qty_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = "999"
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "10" for a missing source. A Boolean gives "", not "10", because only
    ''' Nothing triggers the default.
    ''' </summary>
    Public Function Priority_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = "10"
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Unlike DisableScrap_, this translator has no Try, so only a real Boolean source sets the
    ''' result. The string "True" and the number 1 both give False, as do Nothing and DBNull.Value.
    ''' The return always has a value. The same holds for SKEqualSpacing_, SKEnable_,
    ''' InventoryToDiffMat_, InventoryToDiffMat_SwapAxis_, TwoSidedMaterial_ and VeneerMatch_.
    ''' </summary>
    Public Function AltMatDecreaseQty_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim result As Boolean = Nothing
        If objSourceData Is Nothing Then
            result = False
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
                result = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Int16) Then
            ElseIf objSourceData.GetType Is GetType(Int32) Then
            ElseIf objSourceData.GetType Is GetType(Int64) Then
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "1" for a missing source, whereas ScrapCutDistFromPart_ returns Nothing
    ''' for a missing source.
    ''' </summary>
    Public Function ScrapCutDistFromPartY_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = "1"
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns a plain Integer with no Try. Nothing gives 4. A numeric string is converted with
    ''' rounding to even, e.g. "2.5" gives 2 and "3.5" gives 4. A non-numeric string such as "" or
    ''' "abc" gives 4. Int16, Int32, Int64 and Decimal are converted directly. Any other type, e.g.
    ''' Boolean, Double or DBNull.Value, returns the starting 0, not 4.
    ''' </summary>
    Public Function ScrapCutDefinition_(Optional ByVal objSourceData As Object = Nothing) As Integer
        Dim result As Integer = 0
        If objSourceData Is Nothing Then
            result = 4
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                ' IsNumeric screens the text so that CType below does not throw for a non-numeric
                ' string. A numeric string beyond the Integer range, e.g. "3000000000", still
                ' throws OverflowException, which reaches the caller.
                If IsNumeric(objSourceData) Then
                    result = CType(objSourceData, Integer)
                Else
                    result = 4
                End If
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, Integer)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, Integer)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                ' An Int64 outside the Integer range, e.g. 3000000000L, throws OverflowException
                ' here, and nothing catches it.
                result = CType(objSourceData, Integer)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, Integer)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                ' A Decimal is rounded to even, so 2.5D gives 2 and 2.6D gives 3.
                result = CType(objSourceData, Integer)
            End If
        End If
        ' The 0 returned for unlisted types is the same value VerifyNullValues uses for a missing
        ' ScrapCutDefinition.
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "20" for a missing source. A Double of 20.0 gives "", because Double has
    ''' no branch.
    ''' </summary>
    Public Function MinDropOffY_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = "20"
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "0" for a missing source; SKXSpacingReal_, SKYSpacingReal_, SKXSpacingEQ_
    ''' and SKYSpacingEQ_ use the same default.
    ''' </summary>
    Public Function SKOffsetDistance_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = "0"
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "0" for a missing source; a Decimal 12.7D gives "12.7".
    ''' </summary>
    Public Function SKXSpacingReal_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = "0"
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "0" for a missing source. A Single 3.5F gives "", since Single has no
    ''' branch.
    ''' </summary>
    Public Function SKYSpacingReal_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = "0"
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' AltMatDecreaseQty_ rules: only a Boolean source can give True, so "True" as text gives
    ''' False.
    ''' </summary>
    Public Function SKEqualSpacing_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim result As Boolean = Nothing
        If objSourceData Is Nothing Then
            result = False
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
                result = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Int16) Then
            ElseIf objSourceData.GetType Is GetType(Int32) Then
            ElseIf objSourceData.GetType Is GetType(Int64) Then
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "0" for a missing source; an Int16 of 4 gives "4".
    ''' </summary>
    Public Function SKXSpacingEQ_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = "0"
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "0" for a missing source; DBNull.Value gives "", not "0".
    ''' </summary>
    Public Function SKYSpacingEQ_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = "0"
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' AltMatDecreaseQty_ rules; an Int32 of 1 gives False, because the Int32 branch sets nothing.
    ''' </summary>
    Public Function SKEnable_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim result As Boolean = Nothing
        If objSourceData Is Nothing Then
            result = False
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
                result = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Int16) Then
            ElseIf objSourceData.GetType Is GetType(Int32) Then
            ElseIf objSourceData.GetType Is GetType(Int64) Then
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "0" for a missing source; a negative Decimal -0.5D gives "-0.5", since no
    ''' range is checked.
    ''' </summary>
    Public Function scrap_overcut_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = "0"
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' AltMatDecreaseQty_ rules; Nothing and every non-Boolean source give False.
    ''' </summary>
    Public Function InventoryToDiffMat_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim result As Boolean = Nothing
        If objSourceData Is Nothing Then
            result = False
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
                result = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Int16) Then
            ElseIf objSourceData.GetType Is GetType(Int32) Then
            ElseIf objSourceData.GetType Is GetType(Int64) Then
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, but a missing source gives "", the same as an unhandled type, so the two cases
    ''' cannot be told apart.
    ''' </summary>
    Public Function InventoryScrapDiffMat_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules with "" for a missing source. A System.Guid value is not a listed type and
    ''' returns "", so only its text form passes through.
    ''' </summary>
    Public Function MaterialGUID_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' AltMatDecreaseQty_ rules; the string "1" gives False.
    ''' </summary>
    Public Function InventoryToDiffMat_SwapAxis_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim result As Boolean = Nothing
        If objSourceData Is Nothing Then
            result = False
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
                result = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Int16) Then
            ElseIf objSourceData.GetType Is GetType(Int32) Then
            ElseIf objSourceData.GetType Is GetType(Int64) Then
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' AltMatDecreaseQty_ rules. TwoSidedMaterial_("True") gives False, while
    ''' OversizeScrapSplit_("True") gives True, because only the latter has a Try.
    ''' </summary>
    Public Function TwoSidedMaterial_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim result As Boolean = Nothing
        If objSourceData Is Nothing Then
            result = False
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
                result = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Int16) Then
            ElseIf objSourceData.GetType Is GetType(Int32) Then
            ElseIf objSourceData.GetType Is GetType(Int64) Then
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "" for a missing source; an Int32 of 17 gives "17".
    ''' </summary>
    Public Function SecondSideMaterial_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' AltMatDecreaseQty_ rules; a Boolean True is the only input that gives True.
    ''' </summary>
    Public Function VeneerMatch_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim result As Boolean = Nothing
        If objSourceData Is Nothing Then
            result = False
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
                result = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Int16) Then
            ElseIf objSourceData.GetType Is GetType(Int32) Then
            ElseIf objSourceData.GetType Is GetType(Int64) Then
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Starts at "0" instead of "", so Nothing, a Boolean, a Double or DBNull.Value all give "0",
    ''' matching VerifyNullValues. Only a listed type changes the result, e.g. Decimal 0.85D gives
    ''' "0.85".
    ''' </summary>
    Public Function YieldThreshold_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = "0"
        If objSourceData Is Nothing Then
            result = "0"
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "" for a missing source; a string passes through unchanged.
    ''' </summary>
    Public Function MaterialType_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' DisableScrap_ rules, with a Try first: "True" and 1 both give True, and "maybe" and
    ''' DBNull.Value give False. The return always has a value.
    ''' </summary>
    Public Function OversizeScrapSplit_(Optional ByVal objSourceData As Object = Nothing) As Nullable(Of Boolean)
        Dim result As Boolean = Nothing
        Try
            result = CType(objSourceData, Boolean)
            Return result
        Catch ex As Exception
            'do nothing, keep processing
        End Try
        If objSourceData Is Nothing Then
            result = False
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
                result = CType(objSourceData, Boolean)
            ElseIf objSourceData.GetType Is GetType(String) Then
            ElseIf objSourceData.GetType Is GetType(Int16) Then
            ElseIf objSourceData.GetType Is GetType(Int32) Then
            ElseIf objSourceData.GetType Is GetType(Int64) Then
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "" for a missing source, although VerifyNullValues uses "0" for a missing
    ''' MaxX. MaxY_, MinXSplit_ and MinYSplit_ share this difference.
    ''' </summary>
    Public Function MaxX_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "" for a missing source; an Int32 of 2440 gives "2440".
    ''' </summary>
    Public Function MaxY_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "" for a missing source; a Double 300.5 gives "", since Double has no
    ''' branch.
    ''' </summary>
    Public Function MinXSplit_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Cost_ rules, with "" for a missing source; a Decimal 150D gives "150".
    ''' </summary>
    Public Function MinYSplit_(Optional ByVal objSourceData As Object = Nothing) As String
        Dim result As String = ""
        If objSourceData Is Nothing Then
            result = ""
        Else
            If objSourceData.GetType Is GetType(Boolean) Then
            ElseIf objSourceData.GetType Is GetType(String) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int16) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int32) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Int64) Then
                result = CType(objSourceData, String)
            ElseIf objSourceData.GetType Is GetType(Decimal) Then
                result = CType(objSourceData, String)
            End If
        End If
        ' The "" returned here for a missing source is not changed by a later VerifyNullValues
        ' call, which replaces only Nothing.
        Return result
    End Function
#End Region
End Class
