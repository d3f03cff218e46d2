' Wraps a duplex WCF client over a local named pipe to a service exposing IWCFAcad, and receives
' that service's callbacks through IWCFACADCallbacks. Each public command wrapper forwards to the
' service only while Connected is true and a channel exists. Otherwise it does nothing or returns
' a default. Host callbacks set the connection flag and forward messages and job failures as
' events. Heartbeats start a 10-second timer that raises HostCommunicationTimeoutEvent once the
' silence exceeds a configured limit. Factory faults and host-announced shutdowns clear the
' connection and heartbeat state, then call RecreateChannel while Transmitting is true.
Imports System.ServiceModel
Imports System.Threading.Tasks
Imports cimGeneralTools.cimGlobalSettings
Public Class ACADClient
    Inherits BravinorWCFClient
    Implements IWCFACADCallbacks

    'WCF_ End Points
    Private WithEvents Commands As IWCFAcad
    ''' <summary>
    ''' Built in CreateChannel with Me as the callback instance, so host calls arrive in the
    ''' IWCFACADCallbacks members below; its Closed and Faulted events drive the reconnect handlers.
    ''' </summary>
    Private WithEvents channelFactory As DuplexChannelFactory(Of IWCFAcad)
    ''' <summary>
    ''' Written on every heartbeat; the timer is started just before the first write, but its first
    ''' tick comes 10 seconds later, so the check never sees the initial value.
    ''' </summary>
    Protected _LastHeartBeatReceived As DateTime
    Protected _FirstHeartBeatReceived As Boolean = False
    ''' <summary>
    ''' A System.Timers.Timer raises Elapsed on a thread-pool thread, so the timeout check can run
    ''' at the same time as heartbeat callbacks.
    ''' </summary>
    Protected WithEvents HostManualHeartbeatTimer As New Timers.Timer
    Public Property HealthSettings As New HealthMonitorSettings_Interface
    Public Event ReceivedMessageEvent(message As String)
    Public Event HostCommunicationTimeoutEvent()
    Public Event FailHMIJobWithMultipleSheets_Forwarder()
    Public Event FailHMIJobWithIncorrectPartThickness_Forwarder()

    ReadOnly Property FirstHeartBeatReceived As Boolean
        Get
            Return _FirstHeartBeatReceived
        End Get

    End Property
    ReadOnly Property LastHeartBeatReceived As DateTime
        Get
            Return _LastHeartBeatReceived
        End Get

    End Property
    ''' <summary>
    ''' The default address is a local named pipe; CreateChannel builds its endpoint from
    ''' clientServiceChannel.
    ''' </summary>
    Public Sub New(Optional ServiceChannel As String = "net.pipe://localhost/ACAD/123456789")
        '<_580_Add heartbeat function self recover function!>
        MyBase.New(ServiceChannel, True, "ACAD", False)

    End Sub

    Protected Overrides Sub CreateChannel(ByVal ServiceChannel As String)
        _connected = False
        _FirstHeartBeatReceived = False
        HostNotifiedChannelShutdown = False
        ' The binding uses no pipe security, and passing Me routes every service callback to this
        ' instance.
        channelFactory = New DuplexChannelFactory(Of IWCFAcad)(Me, New NetNamedPipeBinding(NetNamedPipeSecurityMode.None), New EndpointAddress(clientServiceChannel))
        Commands = channelFactory.CreateChannel
        ReinitializePipe(channelFactory, Commands)
    End Sub

    ''' <summary>
    ''' Both state flags are cleared before the inactive event is raised and StartTransmittingAsync
    ''' is called, so handlers already see a disconnected client.
    ''' </summary>
    Protected Overridable Sub pipeFactory_Closed(sender As Object, e As EventArgs) Handles channelFactory.Closed
        _connected = False
        _FirstHeartBeatReceived = False
        RaiseConnectionInactiveEvent()
        StartTransmittingAsync()
    End Sub
    Protected Overridable Sub pipeFactory_Closing(sender As Object, e As EventArgs) Handles channelFactory.Closing

    End Sub
    ''' <summary>
    ''' Unlike Closed, a fault calls RecreateChannel only while Transmitting, and does so before
    ''' raising the inactive event.
    ''' </summary>
    Protected Overridable Sub pipeFactory_Faulted(sender As Object, e As EventArgs) Handles channelFactory.Faulted
        _connected = False
        _FirstHeartBeatReceived = False
        If Transmitting Then
            RecreateChannel()
        End If
        RaiseConnectionInactiveEvent()
    End Sub
    Protected Overridable Sub pipeFactory_Opened(sender As Object, e As EventArgs) Handles channelFactory.Opened
    End Sub
    Protected Overridable Sub pipeFactory_Opening(sender As Object, e As EventArgs) Handles channelFactory.Opening
    End Sub
    Public Sub TerminateACAD()
        ' Every wrapper below uses this same guard, so calls made while disconnected are dropped
        ' without error.
        If Connected And Commands IsNot Nothing Then
            Commands.TerminateACAD()
        End If
    End Sub
    Public Function GetSingleDocumentMode() As Boolean
        If Connected And Commands IsNot Nothing Then
            Return Commands.GetSingleDocumentMode
        Else
            ' While disconnected the query reports False; GetVariable likewise returns an empty
            ' string.
            Return False
        End If
    End Function
    Public Sub SetDocumentMode(ByVal Mode As Boolean)
        If Connected And Commands IsNot Nothing Then
            Commands.SetDocumentMode(Mode)
        End If
    End Sub
    Public Sub Visible(val As Boolean)
        If Connected And Commands IsNot Nothing Then
            Commands.Visible(val)
        End If
    End Sub
    Public Function GetVariable(var As String) As String
        If Connected And Commands IsNot Nothing Then
            Return Commands.GetVariable(var)
        Else : Return ""
        End If
    End Function
    Public Sub SetVariable(var As String, val As String)
        If Connected And Commands IsNot Nothing Then
            Commands.SetVariable(var, val)
        End If
    End Sub
    Public Sub ActiveDocSendCommand(ByVal val)
        If Connected And Commands IsNot Nothing Then
            Commands.ActiveDocSendCommand(val)
        End If
    End Sub
    Public Sub VPoint()
        If Connected And Commands IsNot Nothing Then
            Commands.VPoint()
        End If
    End Sub
    Public Sub ZoomExtents()
        If Connected And Commands IsNot Nothing Then
            Commands.ZoomExtents()
        End If
    End Sub
    Public Sub MinimizeWindow()
        If Connected And Commands IsNot Nothing Then
            Commands.MinimizeWindow()
        End If
    End Sub
    Public Sub MaximizeWindow()
        If Connected And Commands IsNot Nothing Then
            Commands.MaximizeWindow()
        End If
    End Sub
    Private Sub SendManualHeartBeat() Implements IWCFACADCallbacks.SendManualHeartBeat
        'first when HostManualHeartbeatTimer is disable then set it as Enalbe
        Task.Run(Function()
                     Try
                         _connected = True
                         ' Only the first heartbeat after a reset clears the shutdown flag and
                         ' starts the timer; later heartbeats just refresh the timestamp.
                         If Not FirstHeartBeatReceived Then
                             HostNotifiedChannelShutdown = False
                             _FirstHeartBeatReceived = True
                             ' The interval is in milliseconds, so the silence is checked every 10
                             ' seconds.
                             HostManualHeartbeatTimer.Interval = 10000
                             HostManualHeartbeatTimer.Start()
                         End If
                         _LastHeartBeatReceived = Now()
                     Catch ex As System.Exception
                     End Try
                     Return True
                 End Function)

    End Sub
    Private Sub HostManualHeartbeatTimerTimeout() Handles HostManualHeartbeatTimer.Elapsed
        ' The limit is in seconds; a non-numeric setting leaves the default of 120.
        Dim HostHeartBeatTimeoutTime As Integer = 120
        If IsNumeric(HealthSettings.GlobalRecovery_LISPHeartbeatTimeout) Then
            HostHeartBeatTimeoutTime = HealthSettings.GlobalRecovery_LISPHeartbeatTimeout
        End If

        ' Whole minutes times 60 plus the seconds component gives whole elapsed seconds, e.g. 2
        ' min 5.7 s gives 2*60+5 = 125, which exceeds 120 and raises the event.
        Dim LastMinutes As Integer = CInt(Math.Truncate(Now().Subtract(_LastHeartBeatReceived).TotalMinutes))
        Dim LastSeconds As Integer = Now().Subtract(_LastHeartBeatReceived).Seconds
        If LastMinutes * 60 + LastSeconds > HostHeartBeatTimeoutTime Then
            RaiseEvent HostCommunicationTimeoutEvent()
        End If

    End Sub
    ''' <summary>
    ''' Stopping the timer makes the timeout fire once. FirstHeartBeatReceived is cleared too, so
    ''' the next heartbeat restarts the timer.
    ''' </summary>
    Protected Sub HostHeartBeatTimeout() Handles Me.HostCommunicationTimeoutEvent
        If HostManualHeartbeatTimer.Enabled Then
            HostManualHeartbeatTimer.Stop()
        End If
        _FirstHeartBeatReceived = False
    End Sub
    Private Sub FailHMIJobWithMultipleSheets() Implements IWCFACADCallbacks.FailHMIJobWithMultipleSheets
        RaiseEvent FailHMIJobWithMultipleSheets_Forwarder()
    End Sub
    Private Sub FailHMIJobWithIncorrectPartThickness() Implements IWCFACADCallbacks.FailHMIJobWithIncorrectPartThickness
        RaiseEvent FailHMIJobWithIncorrectPartThickness_Forwarder()
    End Sub
    Private Sub ContactReceived(ByVal userMessage As String) Implements IWCFACADCallbacks.ContactReceived
        ' This sets the flag without raising the active event; only ContactConfirmed raises it.
        _connected = True
    End Sub

    Private Sub SendingErrorData(ByVal sMessage As String) Implements IWCFACADCallbacks.SendingErrorData
    End Sub
    Private Sub SendingMessage(ByVal sMessage As String) Implements IWCFACADCallbacks.SendingMessage
        RaiseEvent ReceivedMessageEvent(sMessage)
    End Sub
    Private Sub ContactConfirmed(ByVal bConfirmed As Boolean) Implements IWCFACADCallbacks.ContactConfirmed
        _connected = True
        RaiseConnectionActiveEvent()
    End Sub
    ''' <summary>
    ''' The input string is echoed back to the host unchanged.
    ''' </summary>
    Private Function ReturnString(ByVal psInputString As String) As String Implements IWCFACADCallbacks.ReturnString
        Return psInputString
    End Function
    ''' <summary>
    ''' The shutdown flag is set here and reset by CreateChannel or the next first heartbeat; the
    ''' timer is stopped so no timeout fires during the planned shutdown.
    ''' </summary>
    Public Sub HostInitiatedShutdown() Implements IWCFACADCallbacks.HostInitiatedShutdown
        HostNotifiedChannelShutdown = True
        _connected = False
        _FirstHeartBeatReceived = False
        If HostManualHeartbeatTimer.Enabled Then
            HostManualHeartbeatTimer.Stop()
        End If
        If Transmitting Then
            RecreateChannel()
        End If
    End Sub
    Private Sub HeartBeatReceived() Implements IWCFACADCallbacks.HeartBeatReceived
    End Sub
End Class
