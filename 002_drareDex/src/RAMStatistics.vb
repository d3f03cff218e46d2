' Serializable memory snapshot: the total is stored as text, and usage and availability as
' numbers.
Imports System.Runtime.Serialization
<DataContract()>
Public Class RAMStatistics
    <DataMember>
    Public MemoryTotal As String
    <DataMember>
    Public MemoryUsage As Long
    <DataMember>
    Public MemoryAvailable As Long
End Class
