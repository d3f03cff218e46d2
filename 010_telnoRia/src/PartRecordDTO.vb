Imports System.Runtime.Serialization

''' <summary>
''' Serialisable copy of the PartRecord fields that the parameter records (PRNParams) write.
''' </summary>
<DataContract()>
Public Class PartRecordDTO

    ''' <summary>
    ''' No Name is given in any DataMember here, so each serialised member takes its property's
    ''' name, and renaming a property changes the serialised form.
    ''' </summary>
    <DataMember()>
    Public Property ClusterLocationPoint As String

    <DataMember()>
    Public Property ClusterName As String

    <DataMember()>
    Public Property ClusterNormalVector As String

    <DataMember()>
    Public Property ClusterRotation As String

    <DataMember()>
    Public Property Description As String

    ''' <summary>
    ''' A Nothing quantity is written as a nil member rather than left out, because EmitDefaultValue
    ''' keeps its default of True.
    ''' </summary>
    <DataMember()>
    Public Property FillerQty As System.Nullable(Of Long)

    <DataMember()>
    Public Property IgnorePanel As Boolean

    <DataMember()>
    Public Property MirrorType As String

    <DataMember()>
    Public Property OpenCartControlKey As String

    <DataMember()>
    Public Property PartGUID As String

    <DataMember()>
    Public Property PartMaterial As String

    ''' <summary>
    ''' If this member is missing from incoming data, it stays 0, since it is not marked IsRequired.
    ''' </summary>
    <DataMember()>
    Public Property PartNum As Long

    <DataMember()>
    Public Property RotateAngle As System.Nullable(Of Integer)

    <DataMember()>
    Public Property RotatePart As Boolean

    <DataMember()>
    Public Property StartPointLong As Boolean

    <DataMember()>
    Public Property XDim As String

    <DataMember()>
    Public Property YDim As String

    <DataMember()>
    Public Property ZDim As String

    ''' <summary>
    ''' Leaves every property at its default: Nothing for the strings and nullables, 0 for PartNum
    ''' and False for the Booleans.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads each listed property once from psPartRecord, so the copy does not follow later changes
    ''' to the record. A Nothing argument throws NullReferenceException at the first read.
    ''' </summary>
    Public Sub New(psPartRecord As PartRecord)
        ClusterLocationPoint = psPartRecord.ClusterLocationPoint
        ClusterName = psPartRecord.ClusterName
        ClusterNormalVector = psPartRecord.ClusterNormalVector
        ClusterRotation = psPartRecord.ClusterRotation
        Description = psPartRecord.Description
        FillerQty = psPartRecord.FillerQty
        IgnorePanel = psPartRecord.IgnorePanel
        MirrorType = psPartRecord.MirrorType
        OpenCartControlKey = psPartRecord.OpenCartControlKey
        PartGUID = psPartRecord.PartGUID
        PartMaterial = psPartRecord.PartMaterial
        PartNum = psPartRecord.PartNum
        RotateAngle = psPartRecord.RotateAngle
        RotatePart = psPartRecord.RotatePart
        StartPointLong = psPartRecord.StartPointLong
        XDim = psPartRecord.XDim
        YDim = psPartRecord.YDim
        ZDim = psPartRecord.ZDim
    End Sub

End Class
