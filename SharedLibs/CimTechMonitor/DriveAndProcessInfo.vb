Imports System.IO

Namespace CimTechMonitor

    ''' <summary>
    ''' A mounted volume as the monitor reports it, read from System.IO.DriveInfo.
    ''' </summary>
    Public Class LogicalDrive
        Public Property DeviceID As String
        Public Property TotalSpace As Long
        Public Property FreeSpace As Long
        Public Property Status As String
        Public Property StatusInfo As String

        Public ReadOnly Property UsedSpace As Long
            Get
                Return TotalSpace - FreeSpace
            End Get
        End Property

        Public Sub New(ByVal drive As DriveInfo)
            DeviceID = drive.Name
            If drive.IsReady Then
                TotalSpace = drive.TotalSize
                FreeSpace = drive.TotalFreeSpace
                Status = "OK"
            Else
                Status = "Not Ready"
            End If
            StatusInfo = drive.DriveType.ToString()
        End Sub
    End Class

    ''' <summary>
    ''' A partition holding one or more logical drives. The boot partition is the one that holds
    ''' the system directory.
    ''' </summary>
    Public Class Partition
        Public Property Name As String
        Public Property DeviceID As String
        Public Property Availability As String
        Public Property BootPartition As Boolean
        Public Property LogicalDrives As New List(Of LogicalDrive)

        Public ReadOnly Property totalSpace As Long
            Get
                Return LogicalDrives.Sum(Function(l) l.TotalSpace)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A physical drive and its partitions.
    ''' </summary>
    Public Class PhysicalDrive
        Public Property DeviceID As String
        Public Property Status As String
        Public Property Partitions As New List(Of Partition)

        Public ReadOnly Property totalSpace As Long
            Get
                Return Partitions.Sum(Function(p) p.totalSpace)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' One running instance of a watched program: its process ID, processor time in seconds and
    ''' working set in bytes.
    ''' </summary>
    Public Class ProcessInstance
        Public Property IDProcess As Integer
        Public Property totalCPU As Double
        Public Property TotalMemory As Long

        Public Sub New(ByVal proc As System.Diagnostics.Process)
            IDProcess = proc.Id
            totalCPU = proc.TotalProcessorTime.TotalSeconds
            TotalMemory = proc.WorkingSet64
        End Sub
    End Class

End Namespace
