' Serializable snapshot of one disk partition. It is built from a Partition and holds a list of
' the logical drive snapshots that live on it.
Imports System.Runtime.Serialization
Imports System.Management
Imports CimTechMonitor
<DataContract()>
Public Class PartitionStatistics
    <DataMember>
    Public Name As String
    <DataMember>
    Public DeviceID As String
    <DataMember>
    Public TotalSpace As Long
    <DataMember>
    Public BootPartition As Boolean
    <DataMember>
    Public Availibility As String
    <DataMember>
    Public status As String
    <DataMember>
    Public LogicalDrives As New List(Of LogicalDriveStatistics)

    ''' <summary>
    ''' Only the name, device ID, availability, boot flag and total space are copied. Status stays
    ''' Nothing, and LogicalDrives starts empty for the caller to fill.
    ''' </summary>
    Public Sub New(partition As Partition)
        Name = partition.Name
        DeviceID = partition.DeviceID
        Availibility = partition.Availability
        BootPartition = partition.BootPartition
        TotalSpace = partition.totalSpace
    End Sub
End Class
