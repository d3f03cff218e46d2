''' <summary>
''' Keeps a ServiceWire named-pipe client in contact with a server: a connection timer retries
''' contact until the server answers, then a heartbeat timer sends a heartbeat every
''' HeartBeatInterval. StartTransmittingAsync arms tmConnection. Its Elapsed handler stops the timer
''' and runs ConnectToWCFTransmitter on a pool thread. A failed attempt rearms the timer at 500 ms;
''' after a success the timer stays stopped and ProcessSendHeartBeatEvent takes over, rearming
''' tmheartbeat after each successful send. A failed attempt or heartbeat can raise
''' ChannelStartFail, which this class handles itself by stopping both timers, calling the derived
''' CreateChannel and starting the connection timer again. StopTransmittingAsync ends the cycle by
''' stopping both timers and clearing _connected and _transmitting, while StopTimer makes later
''' ticks do nothing. Each attempt also hosts this instance as IWCFSolidCimCallbacks on the channel
''' name with "CallbackChannel" appended.
''' </summary>
Public MustInherit Class BravinorAutoClient


    ''' <summary>
    ''' True after a successful contact in Handle_tmConnection_Elapsed_Event or a ReinitializePipe
    ''' call, until the next failed attempt or StopTransmittingAsync; StopTransmittingAsync only
    ''' sends StopMonitoring while it is True.
    ''' </summary>
    Protected _connected As Boolean = False
    ''' <summary>
    ''' Set by StartTransmittingAsync and cleared by StopTransmittingAsync; ConnectToWCFTransmitter
    ''' requires it to be True before it raises ConnectionServerOffline.
    ''' </summary>
    Protected _transmitting As Boolean = False
    ''' <summary>
    ''' Base pipe name: CreateChannel receives it unchanged on every rebuild, and the callback host
    ''' listens on it with "CallbackChannel" appended.
    ''' </summary>
    Protected clientServiceChannel As String = ""
    ''' <summary>
    ''' Evaluated in a field initializer, where the current method is this class's constructor, so
    ''' the name is always this base class's name even for a derived instance; it only labels trace
    ''' text.
    ''' </summary>
    Private FileName As String = System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name
    ''' <summary>
    ''' The constructor always overwrites this with its psHeartBeatInterval argument, whose default
    ''' is 15000, so this initial value does not survive construction.
    ''' </summary>
    Private _HeartBeatInterval As Integer = 7500
    Private _DeadHeartBeatInterval As Integer = 0
    Private _UseHeartBeat As Boolean = True
    Private nHeartBeatCount As Double = 0
    Private _LastHeartBeatSent As Date
    ''' <summary>
    ''' Becomes True once a SendHeartBeat call has returned; with the next two flags it keeps
    ''' ConnectionServerOffline from firing before any heartbeat has ever succeeded.
    ''' </summary>
    Private _FirstHeartBeatSent As Boolean = False
    ''' <summary>
    ''' Cleared when ConnectionServerOffline is raised; while it is False, refused contacts do not
    ''' raise that event again.
    ''' </summary>
    Private _FirstHeartBeatAfterError As Boolean = True
    ''' <summary>
    ''' Set True by each successful heartbeat and cleared when ConnectionServerOffline is raised.
    ''' </summary>
    Private _ConnectionPreviouslyEstablished As Boolean = True
    Private Property AutomaticRecovery As Boolean
    ''' <summary>
    ''' Name of the calling module: heartbeats send it to the server and log entries carry it, and
    ''' the exact value "Automation" turns fault and abort reports into posted notifications instead
    ''' of exception log entries.
    ''' </summary>
    Private ParentModule As String = ""
    ''' <summary>
    ''' Filled with the server's process ID each time contact succeeds; it stays 0 until the first
    ''' success.
    ''' </summary>
    Public Property HostID As Integer = 0
    ''' <summary>
    ''' While True, refused contacts do not raise ConnectionServerOffline; each successful contact
    ''' resets it to False.
    ''' </summary>
    Protected HostNotifiedChannelShutdown As Boolean = False
    ''' <summary>
    ''' Every server call in this class goes through this proxy (AttemptContact, GetProcessID,
    ''' SendHeartBeat, StopMonitoring). ReinitializePipe replaces it, and if it is Nothing those
    ''' calls throw and end up in their catch blocks.
    ''' </summary>
    Protected Property WCFInterface As ServiceWire.NamedPipes.NpClient(Of IWCFAutomation)
    ''' <summary>
    ''' Drives connection attempts: the first comes 2500 ms after StartTransmittingAsync, and each
    ''' later one 500 ms after a failure. It is left stopped once contact succeeds.
    ''' </summary>
    Protected WithEvents tmConnection As New System.Timers.Timer
    ''' <summary>
    ''' Used as a one-shot: each tick stops it, and only a successful send starts it again.
    ''' </summary>
    Protected WithEvents tmheartbeat As New System.Timers.Timer
    Public Property AutomaticRestart As Boolean

    Private logger As ServiceWire.Logger
    Private stats As ServiceWire.Stats
    ''' <summary>
    ''' Callback host for clientServiceChannel &amp; "CallbackChannel"; it is closed and replaced on
    ''' every connection attempt.
    ''' </summary>
    Public NphostNameCallBack As ServiceWire.NamedPipes.NpHost

    Public Event EventContactReceived(psMessage As String)
    Public Event EventSendingMessage(psMessage As String)
    Public Event ChannelCollapsed()
    Public Event ChannelStartFail()
    Public Event ChannelClosed()
    Public Event AutomaticHeartBeatFail()
    Public Event HeartBeatSuccess()
    Public Event ConnectionActive()
    Public Event ConnectionInactive()
    Public Event ConnectionServerOffline()
    Public Event ClientOpen()
    Public Event ObjectHasBeenDisposedException()

    ''' <summary>
    ''' VB lets only the declaring class raise its events, so derived classes raise these two
    ''' through the wrappers.
    ''' </summary>
    Protected Sub RaiseConnectionActiveEvent()
        RaiseEvent ConnectionActive()
    End Sub

    Protected Sub RaiseConnectionInactiveEvent()
        RaiseEvent ConnectionInactive()
    End Sub

    ''' <summary>
    ''' Read at the start of every ProcessSendHeartBeatEvent. Setting it False leaves tmheartbeat
    ''' stopped after the current tick, and setting it True again does not rearm the timer by
    ''' itself.
    ''' </summary>
    Public Property UseHeartBeat As Boolean
        Get
            Return _UseHeartBeat
        End Get
        Set(value As Boolean)
            _UseHeartBeat = value
        End Set
    End Property

    ''' <summary>
    ''' Milliseconds from the end of one successful heartbeat to the start of the next, because
    ''' tmheartbeat is rearmed only after SendHeartBeat returns; 15000 gives one heartbeat every 15
    ''' s plus the call time.
    ''' </summary>
    Public Property HeartBeatInterval As Integer
        Get
            Return _HeartBeatInterval
        End Get
        Set(value As Integer)
            _HeartBeatInterval = value
        End Set
    End Property

    Public ReadOnly Property Connected As Boolean
        Get
            Return _connected
        End Get

    End Property

    Public ReadOnly Property Transmitting As Boolean
        Get
            Return _transmitting
        End Get
    End Property

    Public ReadOnly Property FirstHeartBeatSent As Boolean
        Get
            Return _FirstHeartBeatSent
        End Get
    End Property

    Public ReadOnly Property LastHeartBeatSent As Date
        Get
            Return _LastHeartBeatSent
        End Get
    End Property

    ''' <summary>
    ''' Read from the registry once, when the instance is built. Registry changes made outside the
    ''' DebugTrace setter are not seen until a new instance is created, and Registry.GetValue
    ''' returns the "0" default when the value name is absent.
    ''' </summary>
    Private _DebugTrace As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\CIM-TECH.COM\Applications\HMIServices", "DebugTrace", "0"))
    Public Property DebugTrace As Boolean
        'This property tells each method to broadcast what is happening in the program to the event log.
        'It is useful when trying to recreate a chain event or a nasty bug.
        'It should not be turned on in a production environment lest the amount of packets multiplied by the amonunt of trace messages fill up the Windows Event Viewer Application Log.
        Get
            ' Only the exact text "1" turns tracing on; "0" and every other value read as False.
            Dim TraceValue As Boolean = False
            If _DebugTrace = "0" Then
                TraceValue = False
            ElseIf _DebugTrace = "1" Then
                TraceValue = True
            Else
                TraceValue = False
            End If
            Return TraceValue
        End Get
        Set(value As Boolean)
            ' Writing under HKEY_LOCAL_MACHINE needs administrative rights.
            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\CIM-TECH.COM\Applications\HMIServices", "DebugTrace", "1")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\CIM-TECH.COM\Applications\HMIServices", "DebugTrace", "0")
            End If
            ' Keeps the cached text in step with what was just written, so the getter reflects the
            ' change without reading the registry again.
            _DebugTrace = If(value, "1", "0")
        End Set
    End Property

    Private _StopTimer As Boolean = False
    ''' <summary>
    ''' When True, a connection tick stops both timers and a heartbeat tick skips the send;
    ''' ConnectToWCFTransmitter sets it back to False at the start of every attempt.
    ''' </summary>
    Public Property StopTimer As Boolean
        Get
            Return _StopTimer
        End Get
        Set(value As Boolean)
            _StopTimer = value
        End Set
    End Property


    ''' <summary>
    ''' Exceptions, including any from CreateChannel, are logged and swallowed, so construction
    ''' completes with whatever state was set before the failure. Nothing is sent until
    ''' StartTransmittingAsync is called.
    ''' </summary>
    Public Sub New(ByVal serviceChannel As String, ByVal psAutomaticRecovery As Boolean, ByVal CallingModule As String, Optional ByVal psUseHeartBeat As Boolean = True, Optional ByVal psHeartBeatInterval As Integer = 15000, Optional ByVal deadHeartBeatThreshold As Integer = 20000)
        Dim sCurrentProcedure As String = System.Reflection.MethodBase.GetCurrentMethod.Name
        Try
            'technically the real problem was the heartbeat interval.  We shouldn't be trying to handle a heart beat faster than we can handle it.  
            'it needs to be twice as fast just to allow people to schedule enough time to run their own code

            UseHeartBeat = psUseHeartBeat
            HeartBeatInterval = psHeartBeatInterval
            AutomaticRecovery = psAutomaticRecovery
            ParentModule = CallingModule
            clientServiceChannel = serviceChannel
            _DeadHeartBeatInterval = deadHeartBeatThreshold
            ' CreateChannel runs inside the base constructor, before the derived class's field
            ' initializers and constructor body. An override can therefore rely only on the base
            ' fields assigned above, which is why they are set first.
            CreateChannel(clientServiceChannel)
            Try
                ' Trace logging has its own Try, so a logging failure cannot reach the outer
                ' handler and be reported as a construction failure; the other methods follow the
                ' same pattern.
                If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "Leaving method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
            Catch exLog As Exception
            End Try

        Catch ex As Exception
            Dim ErrorString As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "On Exception Leaving method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
            Catch exLog As Exception
            End Try
        End Try

    End Sub

    Protected MustOverride Sub CreateChannel(ByVal ServiceChannel As String)

    Public Sub DisposeWCF(ByVal disposing As Boolean)
    End Sub

    ''' <summary>
    ''' Rebuilds the callback host from scratch. All errors are logged here and not rethrown, so
    ''' callers carry on even when the host failed to open.
    ''' </summary>
    Private Sub InitializeServiceWireCallBackHost(ByVal HostServiceChannel As String)

        Dim sCurrentProcedure As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        Try
            ' The previous host is closed before a new one is created on the same pipe name, so
            ' repeated connection attempts do not leave an older host listening.
            If NphostNameCallBack IsNot Nothing Then NphostNameCallBack.Close()
            NphostNameCallBack = New ServiceWire.NamedPipes.NpHost(HostServiceChannel, logger, stats)

            ' If the runtime instance does not implement IWCFSolidCimCallbacks the CType throws
            ' InvalidCastException, which is logged below and leaves the callback host unopened.
            NphostNameCallBack.AddService(Of IWCFSolidCimCallbacks)(CType(Me, IWCFSolidCimCallbacks))
            NphostNameCallBack.Open()
        Catch ex As Exception
            Dim ErrorString As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "On Exception Leaving method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
            Catch exLog As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Only arms the connection timer. The first attempt runs 2500 ms later on a timer thread, so
    ''' Connected is still False when this returns.
    ''' </summary>
    Public Sub StartTransmittingAsync()
        'This is being converted to synchronous
        Dim sCurrentProcedure As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "Entering method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)

        Try
            Try
                tmConnection.Interval = 2500
                tmConnection.Start()
                _transmitting = True
            Catch ex2 As Exception
                tmConnection = Nothing
                tmConnection = New System.Timers.Timer
                AddHandler tmConnection.Elapsed, AddressOf tmConnection_Elapsed
                tmConnection.Interval = 2500
                tmConnection.Start()
            End Try
            ' ClientOpen means the retry loop is running, not that the server has been reached.
            RaiseEvent ClientOpen()

            Try
                If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "Leaving method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
            Catch exLog As Exception
            End Try
        Catch ex As Exception
            Dim ErrorString As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "On Exception Leaving method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
            Catch exLog As Exception
            End Try
        End Try
    End Sub

    Public Sub StopTransmittingAsync(Optional ByVal StopRestart As Boolean = False)
        'ACADAutoTech calls this method to stop transmitting heartbeats to autocim prior to shutting down the acad application.
        'if StopTmier is set to true then when the channel is closed the tmConnection Timer will not be restarted and the server will try to reconnect.
        'if the stoptimer is set to false then when the channel is closed it will reopen and begin transmitting again.
        Dim sCurrentProcedure As String = System.Reflection.MethodBase.GetCurrentMethod.Name
        ' The ChannelStartFail handler passes the current StopTimer value back in, so an automatic
        ' rebuild keeps whatever setting was in force.
        StopTimer = StopRestart
        Try
            _transmitting = False
            ' Both timers are stopped first, so no tick can start an attempt or a heartbeat while
            ' the channel is being closed.
            tmheartbeat.Stop()
            tmConnection.Stop()
            ' VB's And evaluates both operands; StopMonitoring is sent only when a proxy exists
            ' and the last contact succeeded.
            If WCFInterface IsNot Nothing And Connected = True Then
                'if the connection is active, close it.
                Try
                    ' Errors are ignored so the local shutdown below still runs when the server is
                    ' already gone.
                    Me.WCFInterface.Proxy.StopMonitoring()
                Catch ex1 As Exception

                End Try

            End If
            ' _connected is cleared and ConnectionInactive is raised even when no connection
            ' existed, so listeners can receive the event more than once in a row.
            _connected = False
            RaiseEvent ConnectionInactive()
            Try
                If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "Leaving method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
            Catch exLog As Exception
            End Try
        Catch ex As Exception
            Dim ErrorString As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "On Exception Leaving method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
            Catch exLog As Exception
            End Try
        End Try
    End Sub

    Public Sub RecreateChannel()
    End Sub

    ''' <summary>
    ''' InitializeServiceWireCallBackHost swallows its own errors, so _connected becomes True and
    ''' the proxy is swapped even when the callback host failed to open. WCFComm is only read, so
    ''' ByRef does not change the caller's variable.
    ''' </summary>
    Public Sub ReinitializePipe(ByRef WCFComm As ServiceWire.NamedPipes.NpClient(Of IWCFAutomation))
        'replaces the ref in the automation client with the passed ref from automation.
        Dim sCurrentProcedure As String = System.Reflection.MethodBase.GetCurrentMethod.Name
        Try

            InitializeServiceWireCallBackHost(clientServiceChannel & "CallbackChannel")
            _connected = True
            WCFInterface = WCFComm
        Catch ex As Exception
            Dim ErrorString As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, ErrorString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the callback host at the start of each connection attempt; unlike ReinitializePipe
    ''' it leaves WCFInterface and _connected untouched.
    ''' </summary>
    Protected Sub ReInitPipeFactory()
        Dim sCurrentProcedure As String = System.Reflection.MethodBase.GetCurrentMethod.Name
        Try

            InitializeServiceWireCallBackHost(clientServiceChannel & "CallbackChannel")
        Catch ex As Exception
            Dim ErrorString As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, ErrorString)
        End Try
    End Sub

    Protected Overridable Sub tmHeartBeatTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmheartbeat.Elapsed
        'This timer executes an event based on its interval.  When it ends it fires the event and then restarts the timer.
        'The smallest time period is 15 milliseconds; 15000 equals 15 seconds. 

        Dim sCurrentProcedure As String = System.Reflection.MethodBase.GetCurrentMethod.Name
        Try
            ' System.Timers.Timer repeats by default, so it is stopped first.
            ' ProcessSendHeartBeatEvent restarts it only after a successful send, which keeps
            ' heartbeats from overlapping.
            tmheartbeat.Stop()
            ' With StopTimer set, the timer stays stopped and no further heartbeat is scheduled.
            If StopTimer = False Then
                ProcessSendHeartBeatEvent()
            End If

            Try
                If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "Leaving method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
            Catch exLog As Exception
            End Try
        Catch ex As Exception
            Dim ErrorString As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "On Exception Leaving method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
            Catch exLog As Exception
            End Try
        End Try
    End Sub

    Private Sub BravinorWCFClient_ChannelStartFail() Handles Me.ChannelStartFail
        'when the channel start fails we need to recreate the pipefactory object.
        Dim sCurrentProcedure As String = System.Reflection.MethodBase.GetCurrentMethod.Name
        If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "Entering method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
        Try
            ' Runs synchronously on whichever thread raised ChannelStartFail, usually the pool
            ' thread of a failed attempt or heartbeat, and finishes before that catch block
            ' continues.
            StopTransmittingAsync(StopTimer)
            CreateChannel(clientServiceChannel)
            ' This sets the connection timer to 2500 ms. When the failure came from a connection
            ' attempt, Handle_tmConnection_Elapsed_Event then sets 500 ms on the running timer,
            ' which restarts its count, so the next attempt comes 500 ms later.
            StartTransmittingAsync()
            Try
                If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "Leaving method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
            Catch exLog As Exception
            End Try
        Catch ex As Exception
            Dim ErrorString As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "On Exception Leaving method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
            Catch exLog As Exception
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' The attempt runs on a pool thread. The lambda writes the enclosing local Result, so the
    ''' value returned after the Await is the same one the task returned. The steps are: rebuild the
    ''' callback host, call AttemptContact, then on success read the server process ID and send the
    ''' first heartbeat.
    ''' </summary>
    Private Async Function ConnectToWCFTransmitter() As Task(Of Boolean)
        Dim sCurrentProcedure As String = System.Reflection.MethodBase.GetCurrentMethod.Name
        Dim Result As Boolean = False

        Dim connectTask As Task(Of Boolean) = Task.Run(Function()
                                                           Try
                                                               ' Each attempt clears StopTimer, so heartbeat ticks
                                                               ' that follow a successful contact are not skipped.
                                                               StopTimer = False
                                                               ReInitPipeFactory()
                                                               If WCFInterface.Proxy.AttemptContact() Then
                                                                   HostNotifiedChannelShutdown = False
                                                                   Me._HostID = WCFInterface.Proxy.GetProcessID()
                                                                   ' The timestamp is set before the heartbeat goes
                                                                   ' out, so LastHeartBeatSent reflects the contact
                                                                   ' even if that first send fails.
                                                                   Me._LastHeartBeatSent = Now
                                                                   ' ProcessSendHeartBeatEvent is an Async Sub and
                                                                   ' cannot be awaited, so Result becomes True before
                                                                   ' the first heartbeat completes. A failing first
                                                                   ' send raises ChannelStartFail after this attempt
                                                                   ' has already counted as a success.
                                                                   ProcessSendHeartBeatEvent()
                                                                   Result = True
                                                               Else
                                                                   ' Raises ConnectionServerOffline only when all of
                                                                   ' these hold: a heartbeat has succeeded before, the
                                                                   ' connection is marked established, the client is
                                                                   ' transmitting, the host has not announced shutdown,
                                                                   ' and no offline event has fired since
                                                                   ' _FirstHeartBeatAfterError was last True. Example:
                                                                   ' one good heartbeat followed by a refused contact
                                                                   ' fires the event; on the next refused contact
                                                                   ' _FirstHeartBeatAfterError is False, so it stays
                                                                   ' silent.
                                                                   If _FirstHeartBeatAfterError = True And _FirstHeartBeatSent = True And _ConnectionPreviouslyEstablished = True And Me.Transmitting = True And HostNotifiedChannelShutdown = False Then
                                                                       _ConnectionPreviouslyEstablished = False
                                                                       _FirstHeartBeatAfterError = False
                                                                       HostNotifiedChannelShutdown = False
                                                                       RaiseEvent ConnectionServerOffline()
                                                                   End If
                                                                   Result = False
                                                               End If
                                                           Catch ex1 As System.ObjectDisposedException
                                                               ' A disposed object only raises
                                                               ' ObjectHasBeenDisposedException. Nothing is logged,
                                                               ' and Result stays False, so the connection timer
                                                               ' retries in 500 ms.
                                                               RaiseEvent ObjectHasBeenDisposedException()
                                                           Catch ex2 As System.ServiceModel.CommunicationObjectFaultedException
                                                               ' Faulted and aborted channels are reported but do
                                                               ' not raise ChannelStartFail, so the next attempt
                                                               ' 500 ms later reuses the existing proxy.
                                                               Dim ErrorString As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex2, ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name)
                                                               If ParentModule = "Automation" Then
                                                                   ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_Post_Notification("The " & "Automation/AutoCIM" & " Communication Object Faulted")
                                                               Else
                                                                   ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, ErrorString)
                                                               End If
                                                               'fault handler routine
                                                               Result = False
                                                           Catch ex3 As System.ServiceModel.CommunicationObjectAbortedException
                                                               Dim ErrorString As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex3, ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name)
                                                               If ParentModule = "Automation" Then
                                                                   ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_Post_Notification("The " & "Automation/AutoCIM" & " Communication Object Aborted")
                                                               Else
                                                                   ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, ErrorString)
                                                               End If
                                                               'abortion handler routine
                                                               Result = False
                                                           Catch ex4 As System.ServiceModel.EndpointNotFoundException
                                                               Dim ErrorString As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex4, ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name)
                                                               ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, ErrorString)
                                                               ' A missing endpoint, like any other unexpected
                                                               ' error, rebuilds the channel through
                                                               ' ChannelStartFail before this attempt returns
                                                               ' False.
                                                               RaiseEvent ChannelStartFail()
                                                               Result = False
                                                           Catch ex As Exception
                                                               Dim ErrorString As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name)
                                                               ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, ErrorString)
                                                               RaiseEvent ChannelStartFail()
                                                               Result = False
                                                           End Try
                                                           Return Result
                                                       End Function)
        Await connectTask
        'Return result value
        Return Result
    End Function


    ''' <summary>
    ''' Because this is an Async Sub, callers continue at once and never see its exceptions. Every
    ''' error inside the task is caught and turned into ConnectionInactive plus ChannelStartFail.
    ''' </summary>
    Protected Overridable Async Sub ProcessSendHeartBeatEvent()
        ' Stopped first so the timer cannot tick again while a send is still in progress.
        tmheartbeat.Stop()
        ' When heartbeats are off the timer stays stopped. A successful contact also leaves
        ' tmConnection stopped, so after that no timer is running.
        If UseHeartBeat = False Then Exit Sub
        Dim sCurrentProcedure As String = System.Reflection.MethodBase.GetCurrentMethod.Name
        Await Task.Run(Sub()
                           Try
                               WCFInterface.Proxy.SendHeartBeat(ParentModule)
                               _LastHeartBeatSent = Now
                               _ConnectionPreviouslyEstablished = True
                               If _FirstHeartBeatSent = False Then
                                   _FirstHeartBeatSent = True
                               End If
                               RaiseEvent HeartBeatSuccess()
                               Try
                                   ' Rearming only after a successful send means HeartBeatInterval
                                   ' is measured from the end of the previous call.
                                   tmheartbeat.Interval = HeartBeatInterval
                                   tmheartbeat.Start()
                               Catch ex2 As Exception
                                   tmheartbeat = New System.Timers.Timer
                                   AddHandler tmheartbeat.Elapsed, AddressOf tmHeartBeatTimer_Tick
                                   tmheartbeat.Interval = HeartBeatInterval
                                   tmheartbeat.Start()
                               End Try
                           Catch ex As System.ServiceModel.CommunicationObjectFaultedException
                               ' A failed heartbeat does not rearm tmheartbeat. ChannelStartFail
                               ' restarts the connection timer instead, and the next successful
                               ' contact sends a heartbeat again.
                               RaiseEvent ConnectionInactive()
                               RaiseEvent ChannelStartFail()
                               ' For the "Automation" module a notification is posted instead of
                               ' the exception being recorded and logged.
                               If ParentModule = "Automation" Then
                                   ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_Post_Notification("The " & "Automation/AutoCIM" & " Communication Object Aborted while processing a heartbeat")
                               Else
                                   Dim ErrorString As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, My.Application.Info.AssemblyName, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.Module.ToString)
                                   ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.Module.ToString, ErrorString)
                               End If
                           Catch ex2 As Exception
                               RaiseEvent ConnectionInactive()
                               RaiseEvent ChannelStartFail()
                               Dim ErrorString As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex2, My.Application.Info.AssemblyName, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.Module.ToString)
                               ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.Module.ToString, ErrorString)
                           End Try
                       End Sub)
    End Sub

    Protected Overridable Async Sub tmConnection_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmConnection.Elapsed
        'This object is started and stopped by the connectToWCF method.
        'The connection will be attempted every 2.5 seconds.
        Dim sCurrentProcedure As String = System.Reflection.MethodBase.GetCurrentMethod.Name
        If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "Entering method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
        Try
            ' Setting StopTimer ends the loop at the next tick, which stops both timers from
            ' inside the handler.
            If StopTimer = True Then
                tmConnection.Stop()
                tmheartbeat.Stop()
            Else
                ' Awaiting keeps this tick's work going until the attempt finishes. The callee
                ' stops the timer first, so ticks do not pile up while contact is slow.
                Await Handle_tmConnection_Elapsed_Event()
            End If
            Try
                If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "Leaving method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
            Catch exLog As Exception
            End Try
        Catch ex As Exception
            Dim ErrorString As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "On Exception Leaving method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
            Catch exLog As Exception
            End Try
        End Try
    End Sub

    Protected Overridable Async Function Handle_tmConnection_Elapsed_Event() As Task(Of Boolean)
        Dim sCurrentProcedure As String = System.Reflection.MethodBase.GetCurrentMethod.Name
        Dim Result As Boolean = False
        ' Stopping before the attempt keeps a slow AttemptContact from overlapping the next tick.
        tmConnection.Stop()
        If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "Entering method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
        Try
            ' On success the connection timer stays stopped and heartbeats keep the link alive; a
            ' heartbeat failure restarts this loop through ChannelStartFail.
            If Await ConnectToWCFTransmitter() Then
                _connected = True
            Else
                _connected = False
                ' Failed attempts retry every 500 ms. With the initial 2500 ms, attempts fall at
                ' 2.5 s, 3.0 s, 3.5 s and so on until contact succeeds or StopTimer is set.
                tmConnection.Interval = 500
                tmConnection.Start()
            End If
            Try
                If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "Leaving method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
            Catch exLog As Exception
            End Try
        Catch ex As Exception
            Dim ErrorString As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, sCurrentProcedure, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, ErrorString)
            Try
                If DebugTrace = True Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(sCurrentProcedure, FileName, "On Exception Leaving method " & sCurrentProcedure & " in " & FileName & ":" & ParentModule)
            Catch exLog As Exception
            End Try
        End Try
        Return Result
    End Function


End Class
