' Stand-in for the Windows service control manager as System.ServiceProcess.ServiceController shows
' it: the installed services of this machine are the files of one folder (the environment variable
' SERVICECONTROL_DIR, else <temp>/ServiceControl), each named after its service and holding its
' status (Running or Stopped). Start and Stop change that status as the service control manager
' would; a service that has no file is not installed. Only the members 002 calls.
Imports System.IO

Namespace System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        StartPending = 2
        StopPending = 3
        Running = 4
        ContinuePending = 5
        PausePending = 6
        Paused = 7
    End Enum

    Public Class ServiceController
        Implements IDisposable

        Public Property ServiceName As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String)
            ServiceName = name
        End Sub

        Private ReadOnly Property StateFile As String
            Get
                Dim folder As String = Environment.GetEnvironmentVariable("SERVICECONTROL_DIR")
                If String.IsNullOrEmpty(folder) Then folder = Path.Combine(Path.GetTempPath(), "ServiceControl")
                Return Path.Combine(folder, ServiceName)
            End Get
        End Property

        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                If Not File.Exists(StateFile) Then Throw New InvalidOperationException("Service " & ServiceName & " was not found on computer '.'.")
                Return CType([Enum].Parse(GetType(ServiceControllerStatus), File.ReadAllText(StateFile).Trim()), ServiceControllerStatus)
            End Get
        End Property

        Public ReadOnly Property CanStop As Boolean
            Get
                Return Status = ServiceControllerStatus.Running
            End Get
        End Property

        Public Sub Start()
            If Status <> ServiceControllerStatus.Stopped Then Throw New InvalidOperationException("An instance of the service " & ServiceName & " is already running.")
            File.WriteAllText(StateFile, ServiceControllerStatus.Running.ToString())
        End Sub

        Public Sub [Stop]()
            If Not CanStop Then Throw New InvalidOperationException("Cannot stop " & ServiceName & " service on computer '.'.")
            File.WriteAllText(StateFile, ServiceControllerStatus.Stopped.ToString())
        End Sub

        Public Sub WaitForStatus(ByVal desiredStatus As ServiceControllerStatus, ByVal timeout As TimeSpan)
            Dim waited As Stopwatch = Stopwatch.StartNew()
            While Status <> desiredStatus
                If waited.Elapsed > timeout Then Throw New TimeoutException("Time out has expired and the operation has not been completed.")
                Threading.Thread.Sleep(250)
            End While
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace
