' Data contract for one saw part: its number and name, part and job GUID strings, material and
' material code, description, quantity and multiplier.
Imports System.Runtime.Serialization

<DataContract> _
Public Class SawPart

    <DataMember> _
    Public Property PartNum As Integer

    <DataMember> _
    Public Property PartName As String

    <DataMember> _
    Public Property PartGuid As String

    <DataMember> _
    Public Property JobGuid As String

    <DataMember> _
    Public Property PartMaterial As String

    <DataMember> _
    Public Property MatCode As String

    <DataMember> _
    Public Property Description As String

    <DataMember> _
    Public Property Qty As Integer

    <DataMember> _
    Public Property Multiplier As Integer

End Class
