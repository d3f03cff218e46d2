' Serializable snapshot of one physical drive. The constructor copies only the device ID, total
' space and status.
Imports System.Runtime.Serialization
Imports CimTechMonitor

<DataContract()>
Public Class PhysicalDriveStatistics
    <DataMember>
    Public name As String
    <DataMember>
    Public TotalSpace As Long
    <DataMember>
    Public usedSpace As Long
    <DataMember>
    Public freeSpace As Long
    <DataMember>
    Public status As String
    <DataMember>
    Public Partitions As New List(Of PartitionStatistics)

    ''' <summary>
    ''' usedSpace and freeSpace stay 0, and Partitions stays empty until the caller fills them.
    ''' </summary>
    Public Sub New(drive As PhysicalDrive)
        name = drive.DeviceID
        TotalSpace = drive.totalSpace
        status = drive.Status
    End Sub
End Class
