' Data contract of five public fields, each serialized under its field name; unset strings stay
' Nothing.
Imports System.Runtime.Serialization

<DataContract()>
Public Class MessageContainer
    <DataMember()>
    Public MessageGUID As String
    <DataMember()>
    Public MessageSender As String
    <DataMember()>
    Public MessageContent As String
    <DataMember()>
    Public RequiresAcknowledgement As Boolean
    <DataMember()>
    Public ResponseToGUID As String

End Class
