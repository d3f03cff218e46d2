' Serializable data contract for a job's id and name, plus a part multiplier with its enabled
' flag.
Imports System.Runtime.Serialization

<DataContract()>
Public Class JobRecordDTO

    <DataMember()>
    Public Property JobGuid As String

    <DataMember()>
    Public Property JobName As String

    <DataMember()>
    Public Property IsPartMultiplierEnabled As Boolean

    <DataMember()>
    Public Property PartMultiplier As Integer

End Class
