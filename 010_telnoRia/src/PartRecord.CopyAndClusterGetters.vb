' Converts loosely typed values into strings or a nullable Boolean, fills empty properties with
' neutral defaults, and duplicates part records. Every converter except ClusterNormalVector_ first
' tries a direct Visual Basic CType conversion and returns at once if it succeeds. Only when that
' conversion throws does it fall into a chain of type checks that picks a fallback.
' VerifyNullValues and Copy work only through the class's properties, so whatever the property
' setters do also happens during those calls. The copy constructor gives the new record its own
' PartGUID and copies the JobGUID before calling Copy, and Copy assigns neither identifier.
Imports System.ComponentModel


Partial Public Class PartRecord
    Inherits clsReturnValueBase
    Implements INotifyPropertyChanged
#Region " Class variables "
    Private _InitialPopulation As Boolean = True
    Private _dirty As Boolean = False

#End Region

    ''' <summary>
    ''' Signature for a handler that is told which property changed, identified by the property's
    ''' name as a string.
    ''' </summary>
    Public Delegate Sub RecordModifiedEventHandler(psPropertyName As String)

#Region " Properites "
#Region " Convert to type because serializer is dumb "
    ''' <summary>
    ''' Returns the source value as text in two stages. CType already succeeds for Nothing
    ''' (returning Nothing, not "0"), for strings, for Booleans (True becomes "True") and for
    ''' numbers (7 becomes "7"). The type chain below therefore runs only when that conversion
    ''' throws.
    ''' </summary>
    Public Function MirrorType_(Optional objSourceData As Object = Nothing) As String

        Dim sTemp As String = ""

        ' The Catch is empty, so a failed conversion is never reported to the caller; control
        ' simply moves on to the type checks and the method still returns a string.
        Try
            sTemp = CType(objSourceData, String)
            Return sTemp
        Catch ex As Exception

        End Try

        ' DBNull cannot be converted by CType, so it lands here and becomes "0". A value of a type
        ' not matched below leaves sTemp as the empty string it was initialised to.
        If (objSourceData Is Nothing) Or (IsDBNull(objSourceData) = True) Then
            sTemp = "0"
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInteger) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(ULong) Then
            sTemp = CType(objSourceData, String)
        End If

        Return sTemp
    End Function
    ''' <summary>
    ''' Same two-stage conversion as MirrorType_, except that no branch here matches DBNull, so
    ''' DBNull comes back as an empty string instead of "0". Nothing still returns Nothing from the
    ''' first CType, and 42 returns "42".
    ''' </summary>
    Public Function ClusterName_(Optional objSourceData As Object = Nothing) As String

        Dim sTemp As String = ""

        Try
            sTemp = CType(objSourceData, String)
            Return sTemp
        Catch ex As Exception

        End Try

        ' Testing Nothing first keeps the GetType calls in the following branches from throwing a
        ' NullReferenceException.
        If (objSourceData Is Nothing) Then
            sTemp = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInteger) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(ULong) Then
            sTemp = CType(objSourceData, String)
        End If

        Return sTemp
    End Function

    ''' <summary>
    ''' Behaves exactly like ClusterName_: Nothing gives Nothing, False gives "False", 12 gives
    ''' "12", and DBNull or any other value that CType rejects gives an empty string.
    ''' </summary>
    Public Function ClusterLocationPoint_(Optional objSourceData As Object = Nothing) As String

        Dim sTemp As String = ""

        Try
            sTemp = CType(objSourceData, String)
            Return sTemp
        Catch ex As Exception

        End Try

        If (objSourceData Is Nothing) Then
            sTemp = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInteger) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(ULong) Then
            sTemp = CType(objSourceData, String)
        End If

        Return sTemp
    End Function


    ''' <summary>
    ''' This converter has no initial CType attempt, so only the listed types are converted. Nothing
    ''' and DBNull both give an empty string, and Int32 3 gives "3". A type outside the list, such
    ''' as a Double, also gives an empty string, whereas ClusterName_ would return its text.
    ''' </summary>
    Public Function ClusterNormalVector_(Optional objSourceData As Object = Nothing) As String

        Dim sTemp As String = ""

        ' Nothing must be checked before any GetType call, because calling GetType on Nothing
        ' throws and there is no Try block here to catch it.
        If (objSourceData Is Nothing) Then
            sTemp = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInteger) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(ULong) Then
            sTemp = CType(objSourceData, String)
        End If

        Return sTemp
    End Function


    ''' <summary>
    ''' Same pattern as ClusterName_. For example, Decimal 90 returns "90" from the first CType, and
    ''' DBNull falls through every branch and returns an empty string.
    ''' </summary>
    Public Function ClusterRotation_(Optional objSourceData As Object = Nothing) As String

        Dim sTemp As String = ""

        Try
            sTemp = CType(objSourceData, String)
            Return sTemp
        Catch ex As Exception

        End Try

        If (objSourceData Is Nothing) Then
            sTemp = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInteger) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(ULong) Then
            sTemp = CType(objSourceData, String)
        End If

        Return sTemp
    End Function

    ''' <summary>
    ''' Same pattern as ClusterName_: a string is returned unchanged by the first CType, Nothing
    ''' returns Nothing, and a value CType cannot convert returns an empty string.
    ''' </summary>
    Public Function ClusterExpansion1_(Optional objSourceData As Object = Nothing) As String

        Dim sTemp As String = ""

        Try
            sTemp = CType(objSourceData, String)
            Return sTemp
        Catch ex As Exception

        End Try

        If (objSourceData Is Nothing) Then
            sTemp = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInteger) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(ULong) Then
            sTemp = CType(objSourceData, String)
        End If

        Return sTemp
    End Function

    ''' <summary>
    ''' Same pattern as ClusterExpansion1_; the two methods differ only in name, so a change to one
    ''' probably has to be made in the other as well.
    ''' </summary>
    Public Function ClusterExpansion2_(Optional objSourceData As Object = Nothing) As String

        Dim sTemp As String = ""

        Try
            sTemp = CType(objSourceData, String)
            Return sTemp
        Catch ex As Exception

        End Try

        If (objSourceData Is Nothing) Then
            sTemp = ""
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(String) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(Decimal) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInt16) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(UInteger) Then
            sTemp = CType(objSourceData, String)
        ElseIf objSourceData.GetType Is GetType(ULong) Then
            sTemp = CType(objSourceData, String)
        End If

        Return sTemp
    End Function

    ''' <summary>
    ''' Always returns a Nullable(Of Boolean) that has a value, never Nothing. CType maps Nothing to
    ''' False, numbers to True unless they are zero (0 gives False, 5 or -1 give True), and the
    ''' strings "True" and "False" to the matching value.
    ''' </summary>
    Public Function OutputToSaw_(Optional objSourceData As Object = Nothing) As Boolean?

        Dim bTemp As Boolean

        Try
            ' Text that is neither a Boolean nor a number, such as "yes", makes this CType throw
            ' and sends control to the checks below; DBNull does the same.
            bTemp = CType(objSourceData, Boolean)
            Return New Nullable(Of Boolean)(bTemp)
        Catch ex As Exception

        End Try

        If (objSourceData Is Nothing) Then
            bTemp = False
        ElseIf objSourceData.GetType Is GetType(Boolean) Then
            bTemp = CType(objSourceData, Boolean)
        ElseIf objSourceData.GetType Is GetType(String) Then
            ' Text that could not be converted is treated as False rather than raising an error.
            bTemp = False
        ElseIf objSourceData.GetType Is GetType(Int16) Then
            bTemp = CType(objSourceData, Boolean)
        ElseIf objSourceData.GetType Is GetType(Int32) Then
            bTemp = CType(objSourceData, Boolean)
        ElseIf objSourceData.GetType Is GetType(Int64) Then
            bTemp = CType(objSourceData, Boolean)
        ElseIf objSourceData.GetType Is GetType(Long) Then
            bTemp = CType(objSourceData, Boolean)
        End If

        ' bTemp starts at the Boolean default False, so DBNull, or any type that made the
        ' conversion throw without matching a branch, returns False here.
        Return New Nullable(Of Boolean)(bTemp)
    End Function


#End Region

#End Region

    ''' <summary>
    ''' The constructor body is empty, but the field initialisers still run, so every new record
    ''' starts with _InitialPopulation True and _dirty False.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Replaces each listed property that is Nothing with a neutral value so later code can read it
    ''' without a null check. Text properties get an empty string, and NumberOfVars, RotateAngle,
    ''' MaterialID and FillerQty get 0. The times property gets the current local time, and
    ''' OutputToSaw gets False. Properties not listed, such as IgnorePanel or IsAssembly, are left
    ''' as they are. Because the method is declared Shadows, the declared type of the calling
    ''' reference decides whether this version runs.
    ''' </summary>
    Public Shadows Sub VerifyNullValues()
        If Me.PartGUID Is Nothing Then Me.PartGUID = ""
        If Me.JobGUID Is Nothing Then Me.JobGUID = ""
        If Me.PartName Is Nothing Then Me.PartName = ""
        If Me.PartMaterial Is Nothing Then Me.PartMaterial = ""
        If Me.XDim Is Nothing Then Me.XDim = ""
        If Me.YDim Is Nothing Then Me.YDim = ""
        If Me.ZDim Is Nothing Then Me.ZDim = ""
        If Me.Qty Is Nothing Then Me.Qty = ""
        If Me.Description Is Nothing Then Me.Description = ""
        If Me.Backside Is Nothing Then Me.Backside = ""
        If Me.LabelInfo1 Is Nothing Then Me.LabelInfo1 = ""
        If Me.LabelInfo2 Is Nothing Then Me.LabelInfo2 = ""
        If Me.LabelInfo3 Is Nothing Then Me.LabelInfo3 = ""
        If Me.LabelInfo4 Is Nothing Then Me.LabelInfo4 = ""
        If Me.CabVisOrCbware Is Nothing Then Me.CabVisOrCbware = ""
        If Me.ManualOrgin Is Nothing Then Me.ManualOrgin = ""
        If Me.Expansion3 Is Nothing Then Me.Expansion3 = ""
        If Me.Expansion4 Is Nothing Then Me.Expansion4 = ""
        If Me.Expansion5 Is Nothing Then Me.Expansion5 = ""
        If Me.Expansion6 Is Nothing Then Me.Expansion6 = ""
        If Me.Expansion7 Is Nothing Then Me.Expansion7 = ""
        If Me.Expansion8 Is Nothing Then Me.Expansion8 = ""
        If Me.Expansion9 Is Nothing Then Me.Expansion9 = ""
        If Me.Expansion10 Is Nothing Then Me.Expansion10 = ""
        ' NumberOfVars is compared with Is Nothing like the others, so it holds a reference or
        ' nullable value, and its default is numeric 0 rather than text.
        If Me.NumberOfVars Is Nothing Then Me.NumberOfVars = 0
        If Me.PartType Is Nothing Then Me.PartType = ""
        If Me.AssemblyGUID Is Nothing Then Me.AssemblyGUID = ""
        If Me.DOITFilePrimary Is Nothing Then Me.DOITFilePrimary = ""
        If Me.DOITFileSEcondary Is Nothing Then Me.DOITFileSEcondary = ""
        If Me.KnowDrawPrim Is Nothing Then Me.KnowDrawPrim = ""
        If Me.KnowDrawSec Is Nothing Then Me.KnowDrawSec = ""
        If Me.PostPrim Is Nothing Then Me.PostPrim = ""
        If Me.PostSec Is Nothing Then Me.PostSec = ""
        If Me.RotateAngle Is Nothing Then Me.RotateAngle = 0
        If Me.PassedPartName Is Nothing Then Me.PassedPartName = ""
        If Me.OrginX Is Nothing Then Me.OrginX = ""
        If Me.OrginY Is Nothing Then Me.OrginY = ""
        If Me.OrginZ Is Nothing Then Me.OrginZ = ""
        If Me.CNCFileNameComponent Is Nothing Then Me.CNCFileNameComponent = ""
        ' Now is local time, not UTC, and is read at the moment of the call, so records verified
        ' at different moments get different stamps.
        If Me.times Is Nothing Then Me.times = Now
        If Me.LabelInfo5 Is Nothing Then Me.LabelInfo5 = ""
        If Me.LabelInfo6 Is Nothing Then Me.LabelInfo6 = ""
        If Me.LabelInfo7 Is Nothing Then Me.LabelInfo7 = ""
        If Me.LabelInfo8 Is Nothing Then Me.LabelInfo8 = ""
        If Me.LabelInfo9 Is Nothing Then Me.LabelInfo9 = ""
        If Me.LabelInfo10 Is Nothing Then Me.LabelInfo10 = ""
        If Me.LabelInfo11 Is Nothing Then Me.LabelInfo11 = ""
        If Me.LabelInfo12 Is Nothing Then Me.LabelInfo12 = ""
        If Me.LabelInfo13 Is Nothing Then Me.LabelInfo13 = ""
        If Me.LabelInfo14 Is Nothing Then Me.LabelInfo14 = ""
        If Me.LabelInfo15 Is Nothing Then Me.LabelInfo15 = ""
        If Me.LabelInfo16 Is Nothing Then Me.LabelInfo16 = ""
        If Me.MaterialID Is Nothing Then Me.MaterialID = 0
        ' NestPartRotation is defaulted to an empty string, while RotateAngle above is defaulted
        ' to the number 0.
        If Me.NestPartRotation Is Nothing Then Me.NestPartRotation = ""
        If Me.FillerQty Is Nothing Then Me.FillerQty = 0
        If Me.OpenCartControlKey Is Nothing Then Me.OpenCartControlKey = ""
        If Me.MirrorType Is Nothing Then Me.MirrorType = ""
        If Me.ClusterName Is Nothing Then Me.ClusterName = ""
        If Me.ClusterLocationPoint Is Nothing Then Me.ClusterLocationPoint = ""
        If Me.ClusterNormalVector Is Nothing Then Me.ClusterNormalVector = ""
        If Me.ClusterRotation Is Nothing Then Me.ClusterRotation = ""
        If Me.ClusterExpansion1 Is Nothing Then Me.ClusterExpansion1 = ""
        If Me.ClusterExpansion2 Is Nothing Then Me.ClusterExpansion2 = ""
        ' The value is the last default applied; the order does not matter, because each property
        ' is checked and set independently of the others.
        If Me.OutputToSaw Is Nothing Then Me.OutputToSaw = False
    End Sub

#Region " copy constructors "
    ''' <summary>
    ''' Builds a duplicate of another record under a new identity. The duplicate gets a freshly
    ''' generated PartGUID but carries over the source's JobGUID, so both records hold the same
    ''' JobGUID value.
    ''' </summary>
    Public Sub New(ByRef newrecord As PartRecord)
        ' Guid.ToString() without a format string gives 32 hex digits in hyphenated groups; the
        ' surrounding braces are added here by concatenation.
        Me.PartGUID = "{" & Guid.NewGuid.ToString() & "}"
        Me.JobGUID = newrecord.JobGUID
        ' Copy runs only after both GUIDs have been set, and it assigns neither of them, so the
        ' new identity survives the copy.
        Me.Copy(newrecord)
    End Sub

    ''' <summary>
    ''' Overwrites every other listed property of this record with the source's value, going through
    ''' the property setters one at a time. PartGUID and JobGUID are not touched, so calling Copy on
    ''' an existing record refreshes its content while keeping its identity. A property missing from
    ''' this list keeps its old value in the target, so new properties have to be added here to be
    ''' duplicated.
    ''' </summary>
    Public Sub Copy(ByRef newrecord As PartRecord)

        Me.PartName = newrecord.PartName
        Me.PartMaterial = newrecord.PartMaterial
        Me.XDim = newrecord.XDim
        Me.YDim = newrecord.YDim
        Me.ZDim = newrecord.ZDim
        Me.Qty = newrecord.Qty
        Me.Description = newrecord.Description
        Me.IgnorePanel = newrecord.IgnorePanel
        Me.Backside = newrecord.Backside
        Me.LabelInfo1 = newrecord.LabelInfo1
        Me.LabelInfo2 = newrecord.LabelInfo2
        Me.LabelInfo3 = newrecord.LabelInfo3
        Me.LabelInfo4 = newrecord.LabelInfo4
        Me.CabVisOrCbware = newrecord.CabVisOrCbware
        Me.ManualOrgin = newrecord.ManualOrgin
        Me.Expansion3 = newrecord.Expansion3
        Me.Expansion4 = newrecord.Expansion4
        Me.Expansion5 = newrecord.Expansion5
        Me.Expansion6 = newrecord.Expansion6
        Me.Expansion7 = newrecord.Expansion7
        Me.Expansion8 = newrecord.Expansion8
        Me.Expansion9 = newrecord.Expansion9
        Me.Expansion10 = newrecord.Expansion10
        Me.NumberOfVars = newrecord.NumberOfVars
        Me.PartType = newrecord.PartType
        Me.IsAssembly = newrecord.IsAssembly
        Me.AssemblyGUID = newrecord.AssemblyGUID
        Me.DOITFilePrimary = newrecord.DOITFilePrimary
        Me.DOITFileSEcondary = newrecord.DOITFileSEcondary
        Me.KnowDrawPrim = newrecord.KnowDrawPrim
        Me.KnowDrawSec = newrecord.KnowDrawSec
        Me.PostPrim = newrecord.PostPrim
        Me.PostSec = newrecord.PostSec
        Me.RotatePart = newrecord.RotatePart
        Me.RotateAngle = newrecord.RotateAngle
        Me.PassedPartName = newrecord.PassedPartName
        Me.PartNum = newrecord.PartNum
        Me.OrginX = newrecord.OrginX
        Me.OrginY = newrecord.OrginY
        Me.OrginZ = newrecord.OrginZ
        Me.UseSecKnow = newrecord.UseSecKnow
        Me.UseSecPost = newrecord.UseSecPost
        Me.UseSecDOIT = newrecord.UseSecDOIT
        Me.InheritJobKnw = newrecord.InheritJobKnw
        Me.StartPointLong = newrecord.StartPointLong
        Me.InheritLabelData = newrecord.InheritLabelData
        Me.CNCFileNameComponent = newrecord.CNCFileNameComponent
        Me.InheritPrimDOIT = newrecord.InheritPrimDOIT
        Me.InheritPrimKnow = newrecord.InheritPrimKnow
        Me.InheritPrimPost = newrecord.InheritPrimPost
        Me.InheritSecDOIT = newrecord.InheritSecDOIT
        Me.InheritSecKnow = newrecord.InheritSecKnow
        Me.InheritSecPost = newrecord.InheritSecPost
        ' The timestamp is carried over as well, so a duplicate keeps the source's times value
        ' instead of getting the current time.
        Me.times = newrecord.times
        Me.ShapeDone = newrecord.ShapeDone
        Me.LabelInfo5 = newrecord.LabelInfo5
        Me.LabelInfo6 = newrecord.LabelInfo6
        Me.LabelInfo7 = newrecord.LabelInfo7
        Me.LabelInfo8 = newrecord.LabelInfo8
        Me.LabelInfo9 = newrecord.LabelInfo9
        Me.LabelInfo10 = newrecord.LabelInfo10
        Me.LabelInfo11 = newrecord.LabelInfo11
        Me.LabelInfo12 = newrecord.LabelInfo12
        Me.LabelInfo13 = newrecord.LabelInfo13
        Me.LabelInfo14 = newrecord.LabelInfo14
        Me.LabelInfo15 = newrecord.LabelInfo15
        Me.LabelInfo16 = newrecord.LabelInfo16
        Me.MaterialID = newrecord.MaterialID
        Me.NestPartRotation = newrecord.NestPartRotation
        Me.FillerQty = newrecord.FillerQty
        Me.OpenCartControlKey = newrecord.OpenCartControlKey
        Me.Mirror = newrecord.Mirror
        Me.MirrorType = newrecord.MirrorType
        Me.ClusterName = newrecord.ClusterName
        Me.ClusterLocationPoint = newrecord.ClusterLocationPoint
        Me.ClusterNormalVector = newrecord.ClusterNormalVector
        Me.ClusterRotation = newrecord.ClusterRotation
        Me.ClusterExpansion1 = newrecord.ClusterExpansion1
        Me.ClusterExpansion2 = newrecord.ClusterExpansion2
        Me.OutputToSaw = newrecord.OutputToSaw
    End Sub


#End Region

End Class
