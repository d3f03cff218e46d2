' Serializable data contract carrying one name and string value pair.
Imports System.Runtime.Serialization

<DataContract()>
Public Class DynamicVarDTO
    <DataMember()>
    Property Name As String
    <DataMember()>
    Property Value As String

End Class
