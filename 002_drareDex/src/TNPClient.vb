' Connects to a named-pipe duplex service and implements its callbacks, forwarding messages as
' events and exposing job and nest commands that are skipped while disconnected. Connection state
' lives in the base class's _connected flag: callbacks set it and the pipe events clear it. The
' first manual heartbeat from the host starts a ten-second timer. Each tick compares the time
' since the last beat with a configurable limit and may raise HostCommunicationTimeoutEvent, which
' stops the timer. Faults, closes and host shutdown notices rebuild or restart the channel.
Imports System.ServiceModel
Public Class TNPClient
    Inherits BravinorWCFClient
    Implements IWCFTNPCallbacks
    Private WithEvents Commands As IWCFTNP
    Private WithEvents channelFactory As DuplexChannelFactory(Of IWCFTNP)

    Protected _LastHeartBeatReceived As Date
    Protected _FirstHeartBeatReceived As Boolean

    Protected WithEvents HostManualHeartbeatTimer As New Timers.Timer
    Private _HealthSettings As HealthMonitorSettings_Interface

    Public Event HostCommunicationTimeoutEvent()
    Public Event FailHMIJobWithMultipleSheets_Forwarder()

    ''' <summary>
    ''' The default address matches the TNP host's default, so both sides meet when neither is given
    ''' one.
    ''' </summary>
    Public Sub New(Optional ByVal ServiceChannel As String = "net.pipe://localhost/TNP/123456789")
        MyBase.New(ServiceChannel, True, "TNP", False, 15000, 20000)
        _FirstHeartBeatReceived = False
        HealthSettings = New HealthMonitorSettings_Interface
    End Sub

    ''' <summary>
    ''' Heartbeat state is reset before the new channel is built, so a reconnect waits for a fresh
    ''' first heartbeat to restart monitoring. The factory receives Me as the callback instance, so
    ''' host callbacks land on this object.
    ''' </summary>
    Protected Overrides Sub CreateChannel(ByVal ServiceChannel As String)
        _connected = False
        _FirstHeartBeatReceived = False
        HostNotifiedChannelShutdown = False

        channelFactory = New DuplexChannelFactory(Of IWCFTNP)(Me, New NetNamedPipeBinding, New EndpointAddress(clientServiceChannel))
        Commands = channelFactory.CreateChannel
        ReinitializePipe(channelFactory, Commands)
    End Sub

#Region "Pipe Events"
    ''' <summary>
    ''' Unlike a fault, a close restarts transmission without checking Transmitting.
    ''' </summary>
    Protected Overridable Sub pipeFactory_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles channelFactory.Closed
        _connected = False
        _FirstHeartBeatReceived = False
        RaiseConnectionInactiveEvent()

        'Restart Communication
        StartTransmittingAsync()
    End Sub

    Protected Overridable Sub pipeFactory_Closing(ByVal sender As Object, ByVal e As System.EventArgs) Handles channelFactory.Closing

    End Sub

    ''' <summary>
    ''' The channel is rebuilt only while transmitting, and the cleared first-beat flag lets the
    ''' next heartbeat restart the timer.
    ''' </summary>
    Protected Overridable Sub pipeFactory_Faulted(ByVal sender As Object, ByVal e As System.EventArgs) Handles channelFactory.Faulted
        _connected = False
        _FirstHeartBeatReceived = False
        If Transmitting Then
            RecreateChannel()
        End If
        RaiseConnectionInactiveEvent()
    End Sub

    Protected Overridable Sub pipeFactory_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles channelFactory.Opened

    End Sub

    Protected Overridable Sub pipeFactory_Opening(ByVal sender As Object, ByVal e As System.EventArgs) Handles channelFactory.Opening

    End Sub
#End Region

    ''' <summary>
    ''' And does not short-circuit, so both checks are evaluated, and the command is silently
    ''' dropped when not connected.
    ''' </summary>
    Public Sub SetNest(ByVal nest As String)
        If Me.Connected And Commands IsNot Nothing Then
            Commands.SetDisplayNest(nest)
        End If
    End Sub

    Public Sub LoadJob(ByVal tnpJob As String)
        If Me.Connected And Commands IsNot Nothing Then
            Commands.LoadJob(tnpJob)
        End If
    End Sub

#Region "CallBacks"

    Private Sub SendManualHeartBeat() Implements IWCFTNPCallbacks.SendManualHeartBeat
        ' This runs on a worker task so the callback returns at once, and any exception is
        ' swallowed. Only the first beat after a reset starts the timer; later beats just update
        ' the timestamp.
        Task.Run(Of Boolean)(Function()
                                 Try
                                     _connected = True
                                     If Not FirstHeartBeatReceived Then
                                         HostNotifiedChannelShutdown = False
                                         _FirstHeartBeatReceived = True
                                         HostManualHeartbeatTimer.Interval = 10000
                                         HostManualHeartbeatTimer.Start()
                                     End If
                                     _LastHeartBeatReceived = Now
                                 Catch ex As Exception
                                 End Try
                                 Return True
                             End Function)
    End Sub

    ''' <summary>
    ''' The limit falls back to 120 seconds when the setting is not numeric. Example: a last beat 2
    ''' min 5 s ago gives 2*60+5 = 125 seconds, which is above 120, so the timeout event is raised.
    ''' </summary>
    Private Sub HostManualHeartbeatTimerTimeout() Handles HostManualHeartbeatTimer.Elapsed
        Dim defaultTimeout As Integer = 120
        If IsNumeric(HealthSettings.GlobalRecovery_LISPHeartbeatTimeout) Then
            defaultTimeout = HealthSettings.GlobalRecovery_LISPHeartbeatTimeout
        End If
        Dim diffMinutes As Integer = CInt(Math.Floor(Now.Subtract(_LastHeartBeatReceived).TotalMinutes))
        Dim diffSeconds As Integer = Now.Subtract(_LastHeartBeatReceived).Seconds
        Dim secDiff As Integer = (diffMinutes * 60) + diffSeconds
        If (secDiff > defaultTimeout) Then
            RaiseEvent HostCommunicationTimeoutEvent()
        End If
    End Sub

    ''' <summary>
    ''' Once stopped here, the timer stays off, because _FirstHeartBeatReceived remains true and
    ''' later heartbeats do not restart it until a reset clears that flag.
    ''' </summary>
    Protected Sub HostHeartBeatTimeout() Handles Me.HostCommunicationTimeoutEvent
        If HostManualHeartbeatTimer.Enabled Then
            HostManualHeartbeatTimer.Stop()
        End If
    End Sub

    Private Sub ContactReceived(ByVal userMessage As String) Implements IWCFTNPCallbacks.ContactReceived
        _connected = True
    End Sub

    Private Sub SendingErrorData(ByVal sMessage As String) Implements IWCFTNPCallbacks.SendingErrorData
    End Sub

    Public Event ReceivedMessageEvent(ByVal message As String)
    Private Sub SendingMessage(ByVal sMessage As String) Implements IWCFTNPCallbacks.SendingMessage
        RaiseEvent ReceivedMessageEvent(sMessage)
    End Sub

    ''' <summary>
    ''' The host sends this right after accepting contact, so this is where the connection-active
    ''' event fires.
    ''' </summary>
    Private Sub ContactConfirmed(ByVal bConfirmed As Boolean) Implements IWCFTNPCallbacks.ContactConfirmed
        _connected = True
        RaiseConnectionActiveEvent()
    End Sub

    Private Function ReturnString(ByVal psInputString As String) As String Implements IWCFTNPCallbacks.ReturnString
        Return psInputString
    End Function

    ''' <summary>
    ''' Records that the host announced the shutdown, stops heartbeat monitoring and, if still
    ''' transmitting, rebuilds the channel to reconnect.
    ''' </summary>
    Public Sub HostInitiatedShutdown() Implements IWCFTNPCallbacks.HostInitiatedShutdown
        HostNotifiedChannelShutdown = True
        _connected = False
        _FirstHeartBeatReceived = False
        If HostManualHeartbeatTimer.Enabled Then
            HostManualHeartbeatTimer.Stop()
        End If
        'Attempt to legitimately restart comm chain
        If Transmitting Then
            RecreateChannel()
        End If
    End Sub

    'TCP
    Private Sub HeartBeatReceived() Implements IWCFTNPCallbacks.HeartBeatReceived

    End Sub

    Public Property HealthSettings As HealthMonitorSettings_Interface
        Get
            Return _HealthSettings
        End Get
        Set(ByVal value As HealthMonitorSettings_Interface)
            _HealthSettings = value
        End Set
    End Property

#End Region

#Region "Property Accessors"


    Public ReadOnly Property FirstHeartBeatReceived As Boolean
        Get
            Return _FirstHeartBeatReceived
        End Get
    End Property

    Public ReadOnly Property LastHeartBeatReceived As Date
        Get
            Return _LastHeartBeatReceived
        End Get
    End Property

#End Region

End Class
