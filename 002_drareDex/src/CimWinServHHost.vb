' Serves CimWinServH over a named pipe, answering each query from the BraviNorMonitor passed to
' the constructor. The ServiceHost is built around this instance, so every client call runs on the
' same object and shares monitor and CallbackCommands. AttemptContact captures the caller's
' callback channel, which SendMessage, SendErrorData and StopWCFTransmitter later use to push data
' to the client. Every hardware figure comes from the first computer node, and the drive queries
' copy the monitor's drive tree into data-contract objects.
Imports System.ComponentModel
Imports System.Management
Imports System.ServiceModel
Imports System.Threading
Imports System.ServiceModel.Description
Imports System.Net.Security

Imports drareDex.BravinorWCFHost
Imports drareDex.ServiceDataContracts
Imports System.Threading.Tasks
Imports BraviNorMonitor

Public Class CimWinServHHost
    Inherits BravinorWCFHost
    Implements IWCFCimWinServH

    ''' <summary>
    ''' Source of every value returned to clients; the constructor sets it before InitializeHost
    ''' runs.
    ''' </summary>
    Dim monitor As BraviNorMonitor.BraviNorMonitor

    ' A reference to the service callback container IE the object instance in the service host layer 
    Public CallbackCommands As IWCFCimWinServHCallbacks

    ''' <summary> Default Constructor
    ''' <param name="cimMonitor">Reference to the braviNorHarwareMonitor object housing hardware system properties</param>
    ''' <param name="serviceChannel">The end point address for the service.</param>
    Sub New(ByRef cimMonitor As BraviNorMonitor.BraviNorMonitor, Optional serviceChannel As String = "net.pipe://localhost/CimWinServH/123456789")
        MyBase.New(serviceChannel, "CimWinServH", ServiceDataContracts.ConcurrencyModeEnum.Concurrency_Mode_Default)
        monitor = cimMonitor
        InitializeHost()
    End Sub

    Public Overrides Sub InitializeHost()
        ' Instantiate the WCFHost 
        WCFHost = New ServiceHost(Me, New Uri(hostServiceChannel))
        ' Security mode None matches the CimWinServH client's binding. Each of the four timeouts
        ' is TimeSpan(0, 30, 0), which is 30 minutes.
        Dim binding As NetNamedPipeBinding = New NetNamedPipeBinding(NetNamedPipeSecurityMode.None)
        binding.OpenTimeout = New TimeSpan(0, 30, 0)
        binding.CloseTimeout = New TimeSpan(0, 30, 0)
        binding.SendTimeout = New TimeSpan(0, 30, 0)
        binding.ReceiveTimeout = New TimeSpan(0, 30, 0)
        Dim endpoint As ServiceEndpoint = WCFHost.AddServiceEndpoint(GetType(IWCFCimWinServH), binding, hostServiceChannel)
    End Sub
    ''' <summary>
    ''' Override to handle callback contact attempt
    ''' </summary>
    Protected Overrides Function AttemptContact() As Boolean
        Try
            MyBase.AttemptContact()
            ' GetCallbackChannel needs a current OperationContext, so this only works while a
            ' client's service call is running. It runs after the base AttemptContact.
            Dim callbacks As IWCFCimWinServHCallbacks = OperationContext.Current.GetCallbackChannel(Of IWCFCimWinServHCallbacks)()
            CallbackCommands = callbacks
            Connected = True
            ' Callbacks hang until delegate task is enqueued, release with Task.Run
            Task.Run(Function()
                         Try
                             callbacks.ContactConfirmed(True)
                             callbacks.SendingMessage("CimWinServH SERVER RESPONSE")
                             RaiseConnectionActiveEvent()
                         Catch ex As Exception

                         End Try
                         Return True
                     End Function)
            Return True
        Catch ex As Exception
            ' An exception before the task is queued, such as having no current OperationContext,
            ' leaves the host marked disconnected.
            Connected = False
            RaiseConnectionInactiveEvent()
            Return False
        End Try
    End Function
    Public Overrides Function StopWCFTransmitter() As Boolean
        ' The client is told to stop while the channel is still open, before the base shuts the
        ' host down. A failed notice does not block the stop.
        If CallbackCommands IsNot Nothing And Connected Then
            Try
                CallbackCommands.HostInitiatedShutdown()
            Catch ex As Exception
            End Try
        End If
        Return MyBase.StopWCFTransmitter()
    End Function
    ''' <summary>
    ''' Shadows, not Overrides: a call through a BravinorWCFHost reference runs the base method
    ''' instead.
    ''' </summary>
    Public Shadows Sub SendMessage(ByVal message As String)
        If CallbackCommands IsNot Nothing And Connected Then
            CallbackCommands.SendingMessage(message)
        End If
    End Sub
    Public Shadows Sub SendErrorData(ByVal message As String)
        If CallbackCommands IsNot Nothing And Connected Then
            CallbackCommands.SendingErrorData(message)
        End If
    End Sub
    ''' <summary>
    ''' All three figures come from node 0, and MemoryUsed fills the MemoryUsage member.
    ''' </summary>
    Private Function MemoryStatistics() As RAMStatistics Implements IWCFCimWinServH.MemoryStatistics
        Return New RAMStatistics With {
            .MemoryAvailable = monitor.ComputerNodes(0).HardwareMonitor.MemoryAvailable,
            .MemoryUsage = monitor.ComputerNodes(0).HardwareMonitor.MemoryUsed,
            .MemoryTotal = monitor.ComputerNodes(0).HardwareMonitor.MemoryTotal
        }
    End Function


    Private Function CPUUsage() As Single Implements IWCFCimWinServH.CPUUsage
        Return monitor.ComputerNodes(0).HardwareMonitor.CPUUsage
    End Function

    Private Function StartTime() As Date Implements IWCFCimWinServH.StartTime
        Return monitor.StartTime
    End Function

    Private Function EndTime() As Date Implements IWCFCimWinServH.EndTime
        Return monitor.EndTime
    End Function

    Private Function ElapsedTime() As TimeSpan Implements IWCFCimWinServH.ElapsedTime
        Return monitor.ElapsedTime
    End Function
    Private Function IsNetworkConnected() As Boolean Implements IWCFCimWinServH.IsNetworkConnected
        Return monitor.ComputerNodes(0).NetworkConnected
    End Function
    Private Function GetProductStatistics(product As BraviNorProductEnum) As List(Of ProductStatistics) Implements IWCFCimWinServH.GetProductStatistics
        Dim cimProduct As BraviNorMonitor.Process
        Dim newProductList As List(Of ProductStatistics) = New List(Of ProductStatistics)
        ' The lookup key is the enum member's name, so a member named Foo looks up "Foo". A
        ' missing key leaves cimProduct as Nothing, and the method returns an empty list.
        monitor.ComputerNodes(0).ProcessMonitor.ProcessDictionary.TryGetValue(product.ToString(), cimProduct)
        If cimProduct IsNot Nothing Then
            ' Adds one entry per running instance, each tagged with the process Name, so three
            ' instances give three entries.
            For Each inst In cimProduct.Instances
                newProductList.Add(New ProductStatistics(cimProduct.Name, inst))
            Next
        End If
        Return newProductList
    End Function
    Private Function GetPhysicalDriveStatistics() As List(Of PhysicalDriveStatistics) Implements IWCFCimWinServH.GetPhysicalDriveStatistics
        Dim newList As New List(Of PhysicalDriveStatistics)
        ' ToList takes a snapshot of the drive values, and the loops walk that copy rather than
        ' the dictionary itself.
        For Each p In monitor.ComputerNodes(0).HardwareMonitor.PhysicalDrives.Values.ToList()
            Dim newPhysicalDrive As New PhysicalDriveStatistics(p)
            ' Builds a nested copy of drive, then partitions, then each partition's logical
            ' drives, so the client receives the same hierarchy.
            For Each prt In p.Partitions
                Dim newPartition As New PartitionStatistics(prt)
                For Each L In prt.LogicalDrives
                    newPartition.LogicalDrives.Add(New LogicalDriveStatistics(L))
                Next
                newPhysicalDrive.Partitions.Add(newPartition)
            Next
            newList.Add(newPhysicalDrive)
        Next
        Return newList
    End Function

    Private Function GetLogicalDriveStatistics() As List(Of LogicalDriveStatistics) Implements IWCFCimWinServH.GetLogicalDriveStatistics
        Dim newLogicalList As New List(Of LogicalDriveStatistics)
        ' Flattens the same tree that GetPhysicalDriveStatistics copies. For example, two drives
        ' that each have one partition holding two logical drives give four entries.
        For Each p In monitor.ComputerNodes(0).HardwareMonitor.PhysicalDrives.Values.ToList()
            For Each prt In p.Partitions
                For Each LD In prt.LogicalDrives
                    newLogicalList.Add(New LogicalDriveStatistics(LD))
                Next
            Next
        Next
        Return newLogicalList
    End Function
End Class
