Imports System.IO
Imports System.Net.NetworkInformation
Imports CimTechMonitor

Namespace BraviNorMonitor

    ''' <summary>
    ''' Watches this computer for the high service: memory, processor load, drives, network and the
    ''' processes of the products it is given (product name -> process name).
    ''' </summary>
    Public Class BraviNorMonitor
        Public ReadOnly Property StartTime As DateTime = DateTime.Now
        Public ReadOnly Property ComputerNodes As New List(Of ComputerNode)

        ''' <summary>The end of the span measured so far: now.</summary>
        Public ReadOnly Property EndTime As DateTime
            Get
                Return DateTime.Now
            End Get
        End Property

        Public ReadOnly Property ElapsedTime As TimeSpan
            Get
                Return EndTime - StartTime
            End Get
        End Property

        Public Sub New(ByVal products As Dictionary(Of String, String))
            ComputerNodes.Add(New ComputerNode(products))
        End Sub
    End Class

    ''' <summary>One monitored computer: this one.</summary>
    Public Class ComputerNode
        Public ReadOnly Property HardwareMonitor As New HardwareMonitor
        Public ReadOnly Property ProcessMonitor As ProcessMonitor

        Public ReadOnly Property NetworkConnected As Boolean
            Get
                Return NetworkInterface.GetIsNetworkAvailable()
            End Get
        End Property

        Public Sub New(ByVal products As Dictionary(Of String, String))
            ProcessMonitor = New ProcessMonitor(products)
        End Sub
    End Class

    Public Class HardwareMonitor
        Private ReadOnly cpuCounter As PerformanceCounter

        Public Sub New()
            Try
                cpuCounter = New PerformanceCounter("Processor", "% Processor Time", "_Total")
                cpuCounter.NextValue()
            Catch ex As Exception
                cpuCounter = Nothing
            End Try
        End Sub

        ''' <summary>Processor load of the whole computer in percent since the previous reading.</summary>
        Public ReadOnly Property CPUUsage As Single
            Get
                If cpuCounter Is Nothing Then Return 0
                Return cpuCounter.NextValue()
            End Get
        End Property

        Public ReadOnly Property MemoryTotal As Long
            Get
                Return CLng(New Microsoft.VisualBasic.Devices.ComputerInfo().TotalPhysicalMemory)
            End Get
        End Property

        Public ReadOnly Property MemoryAvailable As Long
            Get
                Return CLng(New Microsoft.VisualBasic.Devices.ComputerInfo().AvailablePhysicalMemory)
            End Get
        End Property

        Public ReadOnly Property MemoryUsed As Long
            Get
                Return MemoryTotal - MemoryAvailable
            End Get
        End Property

        ''' <summary>
        ''' The fixed drives, each taken as one physical drive with one partition; the partition
        ''' that holds the runtime's system directory is the boot partition.
        ''' </summary>
        Public ReadOnly Property PhysicalDrives As Dictionary(Of String, PhysicalDrive)
            Get
                Dim drives As New Dictionary(Of String, PhysicalDrive)
                Dim systemRoot As String = Path.GetPathRoot(Runtime.InteropServices.RuntimeEnvironment.GetRuntimeDirectory())
                For Each d In DriveInfo.GetDrives().Where(Function(x) x.DriveType = DriveType.Fixed)
                    Dim prt As New Partition With {.Name = d.Name, .DeviceID = d.Name, .Availability = If(d.IsReady, "Available", "Offline"),
                                                   .BootPartition = String.Equals(d.RootDirectory.FullName, systemRoot, StringComparison.OrdinalIgnoreCase)}
                    prt.LogicalDrives.Add(New LogicalDrive(d))
                    Dim phys As New PhysicalDrive With {.DeviceID = d.Name, .Status = If(d.IsReady, "OK", "Not Ready")}
                    phys.Partitions.Add(prt)
                    drives(d.Name) = phys
                Next
                Return drives
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The running instances of each watched product, keyed by product name.
    ''' </summary>
    Public Class ProcessMonitor
        Private ReadOnly products As Dictionary(Of String, String)

        Public Sub New(ByVal productProcesses As Dictionary(Of String, String))
            products = If(productProcesses, New Dictionary(Of String, String))
        End Sub

        Public ReadOnly Property ProcessDictionary As Dictionary(Of String, Process)
            Get
                Dim result As New Dictionary(Of String, Process)
                For Each kv In products
                    Dim running = System.Diagnostics.Process.GetProcessesByName(kv.Value)
                    If running.Length > 0 Then
                        result(kv.Key) = New Process With {.Name = kv.Key, .Instances = running.Select(Function(p) New ProcessInstance(p)).ToList()}
                    End If
                Next
                Return result
            End Get
        End Property
    End Class

    ''' <summary>A watched product and its running instances.</summary>
    Public Class Process
        Public Property Name As String
        Public Property Instances As New List(Of ProcessInstance)
    End Class

End Namespace
