' Serializable snapshot of one logical drive. The constructor copies the device ID, total, used
' and free space, and status text from a LogicalDrive, so this object holds plain values that can
' be sent without the source object.
Imports System.Runtime.Serialization
Imports CimTechMonitor

<DataContract()>
Public Class LogicalDriveStatistics
    <DataMember>
    Public name As String
    <DataMember>
    Public TotalSpace As Long
    <DataMember>
    Public UsedSpace As Long
    <DataMember>
    Public FreeSpace As Long
    <DataMember>
    Public status As String
    <DataMember>
    Public statusInfo As String

    Public Sub New(drive As LogicalDrive)
        name = drive.DeviceID
        TotalSpace = drive.TotalSpace
        UsedSpace = drive.UsedSpace
        FreeSpace = drive.FreeSpace
        status = drive.Status
        statusInfo = drive.StatusInfo
    End Sub
End Class
