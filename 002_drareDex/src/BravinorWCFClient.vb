' Keeps a WCF client channel to a host alive: it polls until the host answers, then sends
' heartbeats on a timer and rebuilds the channel when a send or contact attempt fails. A derived
' class supplies CreateChannel, and ReinitializePipe installs the factory and service interface
' that the rest of the class uses. StartTransmittingAsync arms tmConnection, and its handler runs
' ConnectToWCFTransmitter on a pool thread. On contact, that method records the host process ID
' and starts the heartbeat loop; on failure it retries every 500 ms. ChannelStartFail is handled
' inside this class by stopping, recreating and restarting the channel. StopTimer and
' _transmitting are the flags shared by the timer handlers and StopTransmittingAsync.
Imports System.Threading
Imports System.Timers
Imports System.ServiceModel
Imports System.Management
Imports BraviNorMonitor
Imports cimGlobalErrorHandler

''' <summary>
''' Abstract base for the clients; derived classes only have to build the channel, while timing,
''' retry and recovery live here.
''' </summary>
Public MustInherit Class BravinorWCFClient
    ''' <summary>
    ''' Becomes True only after a successful contact in Handle_tmConnection_Elapsed_Event; it is
    ''' cleared by a failed contact and by StopTransmittingAsync.
    ''' </summary>
    Protected _connected As Boolean = False
    ''' <summary>
    ''' Set True only when StartTransmittingAsync starts the existing timer without error;
    ''' ChannelFaulted and the offline check in ConnectToWCFTransmitter read it.
    ''' </summary>
    Protected _transmitting As Boolean = False
    ''' <summary>
    ''' The setter stores what WCFTransport.ChannelAddress returns, not the raw argument, and that
    ''' stored value is what every CreateChannel call receives.
    ''' </summary>
    Protected Property clientServiceChannel As String
        Get
            Return _clientServiceChannel
        End Get
        Set(ByVal value As String)
            _clientServiceChannel = WCFTransport.ChannelAddress(value)
        End Set
    End Property
    Private _clientServiceChannel As String = ""
    ''' <summary>
    ''' This initializer runs in this class's constructor, so GetCurrentMethod returns that
    ''' constructor and FileName is always "BravinorWCFClient", even in derived classes.
    ''' </summary>
    Private FileName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
    ''' <summary>
    ''' This 7500 ms default never takes effect, because the constructor always assigns
    ''' psHeartBeatInterval, which itself defaults to 15000.
    ''' </summary>
    Private _HeartBeatInterval As Integer = 7500
    Private _DeadHeartBeatInterval As Integer = 0
    Private _UseHeartBeat As Boolean = True
    Private nHeartBeatCount As Double = 0
    ''' <summary>
    ''' Stamped on each successful contact and each successful heartbeat; callers read it through
    ''' LastHeartBeatSent.
    ''' </summary>
    Private _LastHeartBeatSent As Date
    ''' <summary>
    ''' Becomes True on the first successful heartbeat and stays True; it is one of the gates for
    ''' ConnectionServerOffline.
    ''' </summary>
    Private _FirstHeartBeatSent As Boolean = False
    ''' <summary>
    ''' Starts True and is set False when ConnectionServerOffline is raised; nothing in this class
    ''' sets it back, so that event fires at most once per instance.
    ''' </summary>
    Private _FirstHeartBeatAfterError As Boolean = True
    ''' <summary>
    ''' Set True by each successful heartbeat and False when the offline event fires, so the event
    ''' needs a working heartbeat before the failed contact.
    ''' </summary>
    Private _ConnectionPreviouslyEstablished As Boolean = True
    Private Property AutomaticRecovery() As Boolean
        Get
            Return _AutomaticRecovery
        End Get
        Set(ByVal value As Boolean)
            _AutomaticRecovery = value
        End Set
    End Property
    Private _AutomaticRecovery As Boolean
    ''' <summary>
    ''' Holds the CallingModule passed to New. It tags log lines, is sent as the heartbeat argument,
    ''' and is compared with literal names to choose between posting a notification and logging an
    ''' exception.
    ''' </summary>
    Private ParentModule As String = ""
    ''' <summary>
    ''' Overwritten with WCFInterface.GetProcessID after every successful contact.
    ''' </summary>
    Private _HostID As Integer = 0
    Public Property HostID() As Integer
        Get
            Return _HostID
        End Get
        Set(ByVal value As Integer)
            _HostID = value
        End Set
    End Property
    ''' <summary>
    ''' Reset to False on each successful contact; while it is True, a failed contact does not raise
    ''' ConnectionServerOffline.
    ''' </summary>
    Protected HostNotifiedChannelShutdown As Boolean = False
    ''' <summary>
    ''' Installed by ReinitializePipe; ReInitPipeFactory raises its binding timeouts, and DisposeWCF
    ''' and RecreateChannel close or abort it.
    ''' </summary>
    Protected WithEvents pipeFactory As ChannelFactory
    ''' <summary>
    ''' Drives contact attempts: 2500 ms for the first one and 500 ms for retries. The handler stops
    ''' it on entry, so each Start yields one attempt.
    ''' </summary>
    Protected WithEvents tmConnection As New System.Timers.Timer
    ''' <summary>
    ''' Stopped before every send and restarted only after a send succeeds, so a failed heartbeat
    ''' ends the loop until the next successful contact.
    ''' </summary>
    Protected WithEvents tmheartbeat As New System.Timers.Timer
    ''' <summary>
    ''' The service proxy used for AttemptContact, GetProcessID, SendHeartBeat and StopMonitoring;
    ''' code throughout the class assumes ReinitializePipe has set it.
    ''' </summary>
    Protected Property WCFInterface As IWCFBase
    Public Property AutomaticRestart() As Boolean
    Public Event EventContactReceived(ByVal psMessage As String)
    Public Event EventSendingMessage(ByVal psMessage As String)
    Public Event ChannelCollapsed()
    ''' <summary>
    ''' Raised on heartbeat failures and on contact failures other than fault, abort or disposal.
    ''' This class handles it by rebuilding the channel, so raising it starts recovery on top of any
    ''' outside handlers.
    ''' </summary>
    Public Event ChannelStartFail()
    Public Event ChannelClosed()
    Public Event AutomaticHeartBeatFail()
    Public Event HeartBeatSuccess()
    Public Event ConnectionActive()
    ''' <summary>
    ''' Visual Basic lets only the declaring class use RaiseEvent, so derived classes raise
    ''' ConnectionActive through this method.
    ''' </summary>
    Protected Sub RaiseConnectionActiveEvent()
        RaiseEvent ConnectionActive()
    End Sub
    Public Event ConnectionInactive()
    ''' <summary>
    ''' Same helper for ConnectionInactive; this class also calls it after closing or aborting the
    ''' factory.
    ''' </summary>
    Protected Sub RaiseConnectionInactiveEvent()
        RaiseEvent ConnectionInactive()
    End Sub
    Public Event ConnectionServerOffline()
    Public Event ClientOpen()
    ''' <summary>
    ''' Raised when a contact attempt meets a disposed object; the attempt then counts as failed and
    ''' the 500 ms retry continues.
    ''' </summary>
    Public Event ObjectHasBeenDisposedException()
    Public Property UseHeartBeat() As Boolean
        Get
            Return _UseHeartBeat
        End Get
        Set(ByVal value As Boolean)
            _UseHeartBeat = value
        End Set
    End Property
    ''' <summary>
    ''' The settings are assigned before CreateChannel because the override reads them. The derived
    ''' CreateChannel runs before the derived constructor body and its field initializers, so it can
    ''' rely only on state set here. Any exception is logged and swallowed, which can leave a
    ''' constructed instance without a channel.
    ''' </summary>
    Public Sub New(ByVal serviceChannel As String, ByVal psAutomaticRecovery As Boolean, ByVal CallingModule As String, Optional ByVal psUseHeartBeat As Boolean = True, Optional ByVal psHeartBeatInterval As Integer = 15000, Optional ByVal deadHeartBeatThreshold As Integer = 20000)
        Dim ProcessName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Entering method " & ProcessName & " in " & FileName & ":" & ParentModule)

        Try
            UseHeartBeat = psUseHeartBeat
            HeartBeatInterval = psHeartBeatInterval
            AutomaticRecovery = psAutomaticRecovery
            ParentModule = CallingModule
            clientServiceChannel = serviceChannel
            _DeadHeartBeatInterval = deadHeartBeatThreshold

            CreateChannel(clientServiceChannel)
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "On Exception Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex1 As Exception
            End Try
        End Try
    End Sub
#Region "Channel Creation"
    Protected MustOverride Sub CreateChannel(ByVal ServiceChannel As String)
#End Region
    ''' <summary>
    ''' Does nothing but log when disposing is False. When True, it turns off AutomaticRestart and
    ''' closes a factory that is not faulted; if Close throws, it aborts instead. ConnectionInactive
    ''' is raised on either path, and a factory that is already faulted is left alone.
    ''' </summary>
    Public Sub DisposeWCF(ByVal disposing As Boolean)
        Dim ProcessName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Entering method " & ProcessName & " in " & FileName & ":" & ParentModule)

        Try
            ' Saved first so the Finally block can restore the binding's timeout whether Close
            ' succeeds or throws.
            Dim savedCloseTimeout As TimeSpan = pipeFactory.Endpoint.Binding.CloseTimeout
            If disposing Then
                AutomaticRestart = False
                Try
                    If pipeFactory IsNot Nothing AndAlso pipeFactory.State <> CommunicationState.Faulted Then
                        ' Close waits at most 5 seconds here instead of the 30 minutes
                        ' ReInitPipeFactory sets, so shutdown does not hang on an unresponsive
                        ' host.
                        pipeFactory.Endpoint.Binding.CloseTimeout = TimeSpan.FromSeconds(5)
                        pipeFactory.Close()
                        RaiseConnectionInactiveEvent()
                    End If
                Catch
                    pipeFactory.Abort()
                    RaiseConnectionInactiveEvent()
                Finally
                    pipeFactory.Endpoint.Binding.CloseTimeout = savedCloseTimeout
                End Try
            End If
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "On Exception Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex1 As Exception
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Returns at once: the first contact attempt happens about 2.5 s later on a timer thread.
    ''' ClientOpen is raised whether or not contact has been made.
    ''' </summary>
    Public Sub StartTransmittingAsync()
        Dim ProcessName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Entering method " & ProcessName & " in " & FileName & ":" & ParentModule & ParentModule)

        Try
            Try
                tmConnection.Interval = 2500
                tmConnection.Start()
                _transmitting = True
            Catch ex As Exception
                ' If starting the existing timer throws, a new timer is built, given the Elapsed
                ' handler and started with the same interval; _transmitting is not set on this
                ' path.
                tmConnection = Nothing
                tmConnection = New Timers.Timer
                AddHandler tmConnection.Elapsed, AddressOf tmConnection_Elapsed
                tmConnection.Interval = 2500
                tmConnection.Start()
            End Try
            RaiseEvent ClientOpen()
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "On Exception Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex1 As Exception
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' StopRestart is copied into StopTimer before anything else. When it is True, a tick already
    ''' queued also stops both timers and a heartbeat tick skips its send, so nothing restarts by
    ''' itself. When it is False, as from RecreateChannel, the timers stop now but later starts can
    ''' run.
    ''' </summary>
    Public Sub StopTransmittingAsync(Optional StopRestart As Boolean = False)
        Dim ProcessName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        StopTimer = StopRestart
        If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Entering method " & ProcessName & " in " & FileName & ":" & ParentModule)

        Try
            _transmitting = False

            ' Stop the heartbeat process and disconnect timers
            tmheartbeat.Stop()
            tmConnection.Stop()

            ' Stop monitoring the WCF comm object
            If WCFInterface IsNot Nothing And Connected = True Then
                Try
                    WCFInterface.StopMonitoring()
                Catch ex As Exception
                End Try
            End If
            _connected = False
            RaiseEvent ConnectionInactive()
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "On Exception Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex1 As Exception
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Full restart: stops transmitting, closes the old factory with a 5 second limit or aborts it,
    ''' builds a new channel through CreateChannel and starts the contact timer again.
    ''' </summary>
    Public Sub RecreateChannel()
        Dim ProcessName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Entering method " & ProcessName & " in " & FileName & ":" & ParentModule)

        Try
            ' Passing False also clears StopTimer, so the timers started at the end of this method
            ' are not stopped by their first tick.
            StopTransmittingAsync(False)
            Dim savedCloseTimeout As TimeSpan = pipeFactory.Endpoint.Binding.CloseTimeout

            Try
                If pipeFactory IsNot Nothing AndAlso pipeFactory.State <> CommunicationState.Faulted Then
                    pipeFactory.Endpoint.Binding.CloseTimeout = TimeSpan.FromSeconds(5)
                    pipeFactory.Close()
                    RaiseConnectionInactiveEvent()
                End If
            Catch
                pipeFactory.Abort()
                ' The saved close timeout is restored only on the abort path; after a successful
                ' Close it keeps the 5 second value.
                pipeFactory.Endpoint.Binding.CloseTimeout = savedCloseTimeout
                RaiseConnectionInactiveEvent()
            End Try

            CreateChannel(clientServiceChannel)
            StartTransmittingAsync()
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex As Exception
            End Try
        Catch Ex As Exception
            Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(Ex, ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "On Exception Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex1 As Exception
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Swaps in the factory and service interface built elsewhere, typically by a CreateChannel
    ''' override. The parameters are ByRef but never assigned, so the caller's variables do not
    ''' change.
    ''' </summary>
    Public Sub ReinitializePipe(ByRef factory As ChannelFactory, ByRef WCFComm As IWCFBase)
        Dim ProcessName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Entering method " & ProcessName & " in " & FileName & ":" & ParentModule)

        Try
            pipeFactory = Nothing
            pipeFactory = factory
            WCFInterface = WCFComm
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "On Exception Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex1 As Exception
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Sets the open, close, send and receive timeouts to 30 minutes; ConnectToWCFTransmitter calls
    ''' it before every contact attempt.
    ''' </summary>
    Protected Sub ReInitPipeFactory()
        Dim ProcessName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Entering method " & ProcessName & " in " & FileName & ":" & ParentModule)

        Try
            Dim ts As New TimeSpan(0, 30, 0)
            pipeFactory.Endpoint.Binding.CloseTimeout = ts
            pipeFactory.Endpoint.Binding.OpenTimeout = ts
            pipeFactory.Endpoint.Binding.ReceiveTimeout = ts
            pipeFactory.Endpoint.Binding.SendTimeout = ts
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "On Exception Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex1 As Exception
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Async Sub, so callers do not wait for the send. The timer is stopped first so a slow send
    ''' cannot overlap the next tick. After a success it is rearmed with HeartBeatInterval, so with
    ''' 15000 the sends are 15 s apart plus each send's duration. A failure raises
    ''' ConnectionInactive and then ChannelStartFail, and the timer stays stopped.
    ''' </summary>
    Protected Overridable Async Sub ProcessSendHeartBeatEvent()
        tmheartbeat.Stop()
        ' With heartbeats turned off, the timer stopped above stays stopped and no send is
        ' attempted.
        If UseHeartBeat = False Then
        Else
            Dim ProcessName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Await Task.Run(Sub()
                               Try
                                   ' Runs on a pool thread. The events raised below therefore
                                   ' reach their handlers on that thread, not on the caller's.
                                   WCFInterface.SendHeartBeat(Me.ParentModule)
                                   _LastHeartBeatSent = Now
                                   _ConnectionPreviouslyEstablished = True
                                   If _FirstHeartBeatSent = False Then _FirstHeartBeatSent = True
                                   RaiseEvent HeartBeatSuccess()
                                   Try
                                       tmheartbeat.Interval = HeartBeatInterval
                                       tmheartbeat.Start()
                                   Catch ex As Exception
                                       ' If the old timer cannot be restarted, a replacement is
                                       ' built, given the tick handler and started, so the
                                       ' heartbeat loop continues.
                                       tmheartbeat = New System.Timers.Timer
                                       AddHandler tmheartbeat.Elapsed, AddressOf tmHeartBeatTimer_Tick
                                       tmheartbeat.Interval = HeartBeatInterval
                                       tmheartbeat.Start()
                                   End Try
                               Catch ex As ServiceModel.CommunicationObjectFaultedException
                                   RaiseEvent ConnectionInactive()
                                   RaiseEvent ChannelStartFail()
                                   If Me.ParentModule = "Automation" Then
                                       objGlobalEventHandler.EventLog_ACIM_Post_Notification("The Automation/AutoCIM Communication Object Aborted while processing a heartbeat")
                                   Else
                                       Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(ex, My.Application.Info.AssemblyName, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString)
                                       objGlobalEventHandler.EventLog_ACIM_General_Exception(Me.ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString, ErrorString)
                                   End If
                               Catch ex As Exception
                                   RaiseEvent ConnectionInactive()
                                   RaiseEvent ChannelStartFail()
                                   Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(ex, My.Application.Info.AssemblyName, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString)
                                   objGlobalEventHandler.EventLog_ACIM_General_Exception(Me.ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString, ErrorString)
                               End Try
                           End Sub)
        End If
    End Sub
#Region "Events"
    ''' <summary>
    ''' Rebuilds the channel only while transmitting, so a collapse reported after
    ''' StopTransmittingAsync does not reopen it.
    ''' </summary>
    Protected Overridable Sub ChannelFaulted() Handles MyClass.ChannelCollapsed
        Dim ProcessName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Entering method " & ProcessName & " in " & FileName & ":" & ParentModule)

        Try
            If Transmitting Then RecreateChannel()
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex As Exception
            End Try
        Catch Ex As Exception
            Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(Ex, ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "On Exception Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex1 As Exception
            End Try

        End Try
    End Sub
    ''' <summary>
    ''' Stops the timer, then sends unless a stop was requested. ProcessSendHeartBeatEvent is not
    ''' awaited, so this handler returns before the send finishes.
    ''' </summary>
    Protected Overridable Sub tmHeartBeatTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmheartbeat.Elapsed
        Dim ProcessName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Entering method " & ProcessName & " in " & FileName & ":" & ParentModule & " for module " & ParentModule)

        Try
            tmheartbeat.Stop()
            If Not StopTimer Then ProcessSendHeartBeatEvent()
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "On Exception Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex1 As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Handles this class's own ChannelStartFail. Passing the current StopTimer keeps a pending
    ''' stop request in force: if it is True, the timer started here stops on its first tick and
    ''' makes no contact attempt.
    ''' </summary>
    Private Sub BravinorWCFClient_ChannelStartFail() Handles MyClass.ChannelStartFail
        Dim ProcessName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Entering method " & ProcessName & " in " & FileName & ":" & ParentModule)

        Try
            StopTransmittingAsync(StopTimer)
            CreateChannel(clientServiceChannel)
            StartTransmittingAsync()
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "On Exception Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex1 As Exception
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Runs the contact attempt on a pool thread and passes the outcome back through the captured
    ''' rResult. On success it resets the shutdown flag, stores the host process ID and fires the
    ''' first heartbeat. On failure it may raise ConnectionServerOffline once, and each exception
    ''' type chooses between aborting the factory and raising ChannelStartFail.
    ''' </summary>
    Private Async Function ConnectToWCFTransmitter() As Threading.Tasks.Task(Of Boolean)
        Dim ProcessName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Dim rResult As Boolean = False
        Await Task.Run(Function()
                           Try
                               ' Cleared so the heartbeat started below is not skipped by a stop
                               ' flag left from an earlier stop.
                               StopTimer = False
                               Me.ReInitPipeFactory()
                               If WCFInterface.AttemptContact() Then
                                   HostNotifiedChannelShutdown = False
                                   _HostID = WCFInterface.GetProcessID()
                                   _LastHeartBeatSent = Now
                                   ' The first heartbeat is sent immediately rather than after an
                                   ' interval; it is not awaited, so rResult becomes True before
                                   ' the send completes.
                                   ProcessSendHeartBeatEvent()
                                   rResult = True
                               Else
                                   ' Offline is reported only for a connection that once worked: a
                                   ' heartbeat was sent, it last succeeded, transmitting is on,
                                   ' the host has not announced shutdown and the event has not
                                   ' fired before.
                                   If _FirstHeartBeatAfterError = True And _FirstHeartBeatSent = True And _ConnectionPreviouslyEstablished = True And Transmitting = True And HostNotifiedChannelShutdown = False Then
                                       _ConnectionPreviouslyEstablished = False
                                       _FirstHeartBeatAfterError = False
                                       HostNotifiedChannelShutdown = False
                                       RaiseEvent ConnectionServerOffline()
                                   End If
                                   rResult = False
                               End If
                           Catch ex As System.ObjectDisposedException
                               RaiseEvent ObjectHasBeenDisposedException()
                           Catch ex As System.ServiceModel.CommunicationObjectFaultedException
                               ' Fault and abort both abort the factory and pass the exception to
                               ' RecordExceptionInfo; the module named "Automation" also gets a
                               ' notification. Neither raises ChannelStartFail, so only the 500 ms
                               ' retry follows.
                               pipeFactory.Abort()
                               Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
                               If ParentModule = "Automation" Then objGlobalEventHandler.EventLog_ACIM_Post_Notification("The Automation/AutoCIM Communication Object Faulted")
                               rResult = False
                           Catch ex As System.ServiceModel.CommunicationObjectAbortedException
                               pipeFactory.Abort()
                               Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
                               If ParentModule = "Automation" Then objGlobalEventHandler.EventLog_ACIM_Post_Notification("The Automation/AutoCIM Communication Object Aborted")
                               rResult = False
                           Catch ex As System.ServiceModel.EndpointNotFoundException
                               Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
                               ' The handler runs synchronously here and restarts tmConnection at
                               ' 2500 ms. When this method then returns False, the caller sets the
                               ' interval to 500 ms, which restarts the count, so the next attempt
                               ' comes about 500 ms later.
                               RaiseEvent ChannelStartFail()
                               rResult = False
                           Catch Ex As Exception
                               Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(Ex, ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
                               objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ErrorString)
                               RaiseEvent ChannelStartFail()
                               rResult = False
                           End Try
                           Return rResult
                       End Function)
        Return rResult
    End Function
#End Region
    ''' <summary>
    ''' Async Sub timer handler. If a stop was requested it halts both timers; otherwise it awaits
    ''' one contact cycle.
    ''' </summary>
    Protected Overridable Async Sub tmConnection_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmConnection.Elapsed
        Dim ProcessName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Entering method " & ProcessName & " in " & FileName & ":" & ParentModule)
        Try
            If StopTimer = True Then
                tmConnection.Stop()
                tmheartbeat.Stop()
            Else
                Await Handle_tmConnection_Elapsed_Event()
            End If
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "On Exception Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex1 As Exception
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Stops the timer before connecting so a slow attempt cannot overlap the next tick. After a
    ''' success the timer stays stopped and heartbeats take over. After a failure it retries every
    ''' 500 ms: a host that is down from the start is tried at about 2.5 s, then roughly every 0.5 s
    ''' plus the length of each attempt.
    ''' </summary>
    Protected Overridable Async Function Handle_tmConnection_Elapsed_Event() As Threading.Tasks.Task(Of Boolean)
        Dim ProcessName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        tmConnection.Stop()
        If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Entering method " & ProcessName & " in " & FileName & ":" & ParentModule)
        Try
            Dim resultOfConnection As Boolean = Await ConnectToWCFTransmitter()
            If resultOfConnection = True Then
                _connected = True
            Else
                _connected = False
                tmConnection.Interval = 500
                tmConnection.Start()
            End If
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim ErrorString = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcessName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcessName, FileName, "On Exception Leaving method " & ProcessName & " in " & FileName & ":" & ParentModule)
            Catch ex1 As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' When tracing, logs a message for each known module name. It returns _connected in every
    ''' case, and unknown names are not logged.
    ''' </summary>
    Public ReadOnly Property Connected() As Boolean
        Get
            Select Case ParentModule
                Case "ACAD"
                    If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module ACAD Connected")
                Case "AutoCIM"
                    If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module AutoCIM Connected")
                Case "AutoCIM Server Client"
                    If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module AutoCIM Server Client Connected")
                Case "Automation"
                    If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module Automation Connected")
                Case "CimWinServH"
                    If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module CimWinServH Connected")
                Case "CimWinServLClient"
                    If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module CimWinServLClient Connected")
                Case "Cloudnest"
                    If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module Cloudnest Connected")
                Case "SolidCIM"
                    If DebugTrace = True Then objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module SolidCIM Connected")
                Case Else
            End Select
            Return _connected
        End Get
    End Property


    ''' <summary>
    ''' True from a successful StartTransmittingAsync until StopTransmittingAsync.
    ''' </summary>
    Public ReadOnly Property Transmitting() As Boolean
        Get
            Return _transmitting
        End Get
    End Property

    Public ReadOnly Property FirstHeartBeatSent() As Boolean
        Get
            Return _FirstHeartBeatSent
        End Get
    End Property
    Public ReadOnly Property LastHeartBeatSent() As Date
        Get
            Return _LastHeartBeatSent
        End Get
    End Property
    ''' <summary>
    ''' Milliseconds. It is read each time the heartbeat timer is rearmed, so a change takes effect
    ''' after the next successful heartbeat.
    ''' </summary>
    Public Property HeartBeatInterval() As Integer
        Get
            Return _HeartBeatInterval
        End Get
        Set(ByVal value As Integer)
            _HeartBeatInterval = value
        End Set
    End Property
    ''' <summary>
    ''' The getter maps "1" to True and any other stored value to False. The setter writes the
    ''' registry before the field, so if the write under HKEY_LOCAL_MACHINE throws, for example for
    ''' lack of rights, the field keeps its old value.
    ''' </summary>
    Public Property DebugTrace() As Boolean
        Get
            Dim debugtraceOut As Boolean = False
            If _DebugTrace = "0" Then
                debugtraceOut = False
            ElseIf _DebugTrace = "1" Then
                debugtraceOut = True
            Else
                debugtraceOut = False
            End If
            Return debugtraceOut

        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\CIM-TECH.COM\Applications\HMIServices", "DebugTrace", "1")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\CIM-TECH.COM\Applications\HMIServices", "DebugTrace", "0")
            End If
            _DebugTrace = If(value, "1", "0")
        End Set
    End Property
    ''' <summary>
    ''' Read once when the instance is created. Field initializers run before the constructor body,
    ''' so DebugTrace already works inside New. The DebugTrace setter writes the registry and this
    ''' field.
    ''' </summary>
    Private _DebugTrace As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\CIM-TECH.COM\Applications\HMIServices", "DebugTrace", "0"))
    ''' <summary>
    ''' Shared stop flag read by both timer handlers. StopTransmittingAsync sets it, and
    ''' RecreateChannel and each contact attempt clear it.
    ''' </summary>
    Public Property StopTimer() As Boolean
        Get
            Return _StopTimer
        End Get
        Set(ByVal value As Boolean)
            _StopTimer = value
        End Set
    End Property
    Private _StopTimer As Boolean = False
End Class
