' Keeps a ServiceWire named-pipe client connected to an IWCFSolidCIM service, checks the link with
' heartbeats and raises events as its state changes. StartTransmittingAsync arms the connection
' timer. Each tick runs ConnectToWCFTransmitter, which rebuilds the client and callback host
' through ReInitPipeFactory, asks for contact and on success sends the first heartbeat. Each
' successful heartbeat re-arms the heartbeat timer. Failed attempts retry after 500 ms.
' StopTransmittingAsync halts both timers, and StopTimer keeps a late tick from connecting or
' sending. Derived classes supply CreateChannel, which the constructor calls.
Option Explicit On
Option Strict On
Option Infer Off

Imports ServiceWire

''' <summary>
''' Callbacks from the service arrive on NphostNameCallBack, which registers this instance as
''' IWCFSolidCimCallbacks, so a concrete subclass must implement that interface or the cast in
''' InitializeServiceWireCallBackHost throws.
''' </summary>
Public MustInherit Class BravinorServiceWireSCIMClient : Implements IDisposable

#Region "Class Members"
    ''' <summary>
    ''' Set True by ReInitPipeFactory as soon as a new client is built, before the service has
    ''' answered, and by a successful attempt; cleared by StopTransmittingAsync and by failed
    ''' attempts.
    ''' </summary>
    Protected _connected As Boolean = False
    ''' <summary>
    ''' Set by StartTransmittingAsync and cleared by StopTransmittingAsync; ConnectToWCFTransmitter
    ''' raises ConnectionServerOffline only while it is True.
    ''' </summary>
    Protected _transmitting As Boolean = False
    ''' <summary>
    ''' Pipe name of the service; ReInitPipeFactory connects to it and hosts callbacks on the same
    ''' name with CallbackChannel appended.
    ''' </summary>
    Protected clientServiceChannel As String = ""
    ''' <summary>
    ''' Name of the declaring type, used only in debug-trace log text.
    ''' </summary>
    Private FileName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
    ''' <summary>
    ''' The constructor always overwrites this initial value, with 15000 ms unless the caller passes
    ''' another interval.
    ''' </summary>
    Private _HeartBeatInterval As Integer = 7500
    Private _DeadHeartBeatInterval As Integer = 0
    Private _UseHeartBeat As Boolean = True
    Private nHeartBeatCount As Double = 0
    ''' <summary>
    ''' Local time of the last successful contact or heartbeat.
    ''' </summary>
    Private _LastHeartBeatSent As DateTime
    Private _FirstHeartBeatSent As Boolean = False
    ''' <summary>
    ''' ConnectionServerOffline needs this, _FirstHeartBeatSent and _ConnectionPreviouslyEstablished
    ''' all True; raising it clears this flag and _ConnectionPreviouslyEstablished, and only a
    ''' successful heartbeat sets _ConnectionPreviouslyEstablished back.
    ''' </summary>
    Private _FirstHeartBeatAfterError As Boolean = True
    Private _ConnectionPreviouslyEstablished As Boolean = True
    Private _AutomaticRecovery As Boolean
    Private ParentModule As String = ""
    Private _HostID As Integer = 0
    ''' <summary>
    ''' Derived classes can set this to keep ConnectionServerOffline from being raised after the
    ''' host announced a shutdown; a successful contact clears it.
    ''' </summary>
    Protected HostNotifiedChannelShutdown As Boolean = False

    ''' <summary>
    ''' Current client; ReInitPipeFactory replaces it on every connection attempt.
    ''' </summary>
    Private _WCFInterface As NamedPipes.NpClient(Of IWCFSolidCIM)
    ''' <summary>
    ''' Holds the same client as WCFInterface, but is assigned only after the service answers
    ''' AttemptContact with True.
    ''' </summary>
    Private _commands As NamedPipes.NpClient(Of IWCFSolidCIM)
    ''' <summary>
    ''' WithEvents lets the Handles clauses bind tmConnection_Elapsed and tmHeartBeatTimer_Tick to
    ''' whichever timer instance these fields hold.
    ''' </summary>
    Protected WithEvents tmConnection As New Timers.Timer
    Protected WithEvents tmheartbeat As New Timers.Timer
    Private _AutomaticRestart As Boolean
    Private logger As ServiceWire.Logger
    Private stats As ServiceWire.Stats
    ''' <summary>
    ''' Host that receives service callbacks; rebuilt by each connection attempt.
    ''' </summary>
    Public NphostNameCallBack As NamedPipes.NpHost
#End Region
#Region "Constructors"
    ''' <summary>
    ''' Settings are stored before CreateChannel so the override can read them. The override runs
    ''' from the base constructor, so it runs before the derived class's own field initializers and
    ''' constructor body. An exception in this body is logged and not thrown to the caller.
    ''' </summary>
    Public Sub New(ByVal serviceChannel As String, ByVal psAutomaticRecovery As Boolean, ByVal CallingModule As String, Optional ByVal psUseHeartBeat As Boolean = True, Optional ByVal psHeartBeatInterval As Integer = 15000, Optional ByVal deadHeartBeatThreshold As Integer = 20000)
        Dim ProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Try
            UseHeartBeat = psUseHeartBeat
            HeartBeatInterval = psHeartBeatInterval
            AutomaticRecovery = psAutomaticRecovery
            ParentModule = CallingModule
            clientServiceChannel = serviceChannel
            _DeadHeartBeatInterval = deadHeartBeatThreshold
            CreateChannel(clientServiceChannel)
        Catch ex As Exception
            Dim strMessage As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcName,
                                                                  System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMessage)
        End Try
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Flag to enable the client proxy to attempt to restart a failed connection when the client is restarted 
    ''' </summary>
    Private Property AutomaticRecovery As Boolean
        Get
            Return _AutomaticRecovery
        End Get
        Set(ByVal value As Boolean)
            _AutomaticRecovery = value
        End Set
    End Property

    ''' <summary>
    ''' The ProcessID of the host task for the client
    ''' </summary>
    Public Property HostID As Integer
        Get
            Return _HostID
        End Get
        Set(ByVal value As Integer)
            _HostID = value
        End Set
    End Property
    Protected Property WCFInterface As NamedPipes.NpClient(Of IWCFSolidCIM)
        Get
            Return _WCFInterface
        End Get
        Set(ByVal value As NamedPipes.NpClient(Of IWCFSolidCIM))
            _WCFInterface = value
        End Set
    End Property
    Protected Property commands As NamedPipes.NpClient(Of IWCFSolidCIM)
        Get
            Return _commands
        End Get
        Set(ByVal value As NamedPipes.NpClient(Of IWCFSolidCIM))
            _commands = value
        End Set
    End Property
    Public Property AutomaticRestart As Boolean
        Get
            Return _AutomaticRestart
        End Get
        Set(ByVal value As Boolean)
            _AutomaticRestart = value
        End Set
    End Property

    Public Event EventContactReceived(ByVal psMessage As String)
    Public Event EventSendingMessage(ByVal psMessage As String)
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
    ''' These wrappers let derived classes raise the events, since Visual Basic allows RaiseEvent
    ''' only inside the declaring class.
    ''' </summary>
    Protected Sub RaiseConnectionActiveEvent()
        RaiseEvent ConnectionActive()
    End Sub
    Protected Sub RaiseConnectionInactiveEvent()
        RaiseEvent ConnectionInactive()
    End Sub
    ''' <summary>
    ''' Property to control the use of the heartbeat feature
    ''' </summary>
    Public Property UseHeartBeat As Boolean
        Get
            Return _UseHeartBeat
        End Get
        Set(ByVal value As Boolean)
            _UseHeartBeat = value
        End Set
    End Property
    ''' <summary>
    ''' Time in milliseconds between heartbeats when there are no valid commands available to serve as intrinsic heartbeats
    ''' </summary>
    Public Property HeartBeatInterval As Integer
        Get
            Return _HeartBeatInterval
        End Get
        Set(ByVal Value As Integer)
            _HeartBeatInterval = Value
        End Set
    End Property
    ''' <summary>
    ''' The Select Case has no case bodies, so the getter returns _connected for every ParentModule.
    ''' </summary>
    Public Property Connected As Boolean
        Get
            Select Case ParentModule
                Case "AutoCIM"
                Case "Automation"
                Case "ACAD"
                Case "CimWinServLClient"
                Case "CimWinServH"
                Case "AutoCIM Server Client"
                Case "SolidCIM"
                Case "Cloudnest"
            End Select
            Return _connected
        End Get
        Set(ByVal value As Boolean)
            _connected = value
        End Set
    End Property
    Public ReadOnly Property Transmitting As Boolean
        Get
            Return _transmitting
        End Get
    End Property
    Public ReadOnly Property FirstHeartBeatSent() As Boolean
        Get
            Return _FirstHeartBeatSent
        End Get
    End Property
    Public ReadOnly Property LastHeartBeatSent() As DateTime
        Get
            Return _LastHeartBeatSent
        End Get
    End Property

    ''' <summary>
    ''' This value is read once, when the instance is created. The getter gives True only for the
    ''' string "1". A missing value, a missing key or any other text gives False. The setter writes
    ''' the registry and this field. Writing under HKEY_LOCAL_MACHINE needs administrative rights.
    ''' </summary>
    Private _DebugTrace As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\CIM-TECH.COM\Applications\HMIServices", "DebugTrace", "0"))
    Public Property DebugTrace As Boolean
        Get
            Dim bOut As Boolean = False
            If _DebugTrace = "0" Then
                bOut = False
            ElseIf _DebugTrace = "1" Then
                bOut = True
            Else
                bOut = False
            End If
            Return bOut
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\CIM-TECH.COM\Applications\HMIServices", "DebugTrace", "1")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\CIM-TECH.COM\Applications\HMIServices", "DebugTrace", "0")
            End If
            _DebugTrace = If(value, "1", "0")
        End Set
    End Property

    Private _StopTimer As Boolean = False
    ''' <summary>
    ''' When True, a connection tick stops both timers instead of connecting and a heartbeat tick
    ''' sends nothing; ConnectToWCFTransmitter resets it to False at the start of each attempt.
    ''' </summary>
    Public Property StopTimer As Boolean
        Get
            Return _StopTimer
        End Get
        Set(ByVal value As Boolean)
            _StopTimer = value
        End Set
    End Property
#End Region
#Region "Methods"

    Public Sub DisposeWCF(ByVal disposing As Boolean)
    End Sub
    ''' <summary>
    ''' Closes any previous callback host before opening a new one on HostServiceChannel, so each
    ''' attempt replaces the earlier host. The CType throws InvalidCastException when the derived
    ''' class doesn't implement IWCFSolidCimCallbacks.
    ''' </summary>
    Public Sub InitializeServiceWireCallBackHost(ByVal HostServiceChannel As String)
        If NphostNameCallBack IsNot Nothing Then NphostNameCallBack.Close()
        NphostNameCallBack = New NamedPipes.NpHost(HostServiceChannel, logger, stats)
        NphostNameCallBack.AddService(Of IWCFSolidCimCallbacks)(CType(Me, IWCFSolidCimCallbacks))
        NphostNameCallBack.Open()
    End Sub


    ''' <summary>
    ''' Arms the connection timer instead of connecting directly: the first attempt runs 2500 ms
    ''' later on a timer thread, while ClientOpen is raised at once.
    ''' </summary>
    Public Sub StartTransmittingAsync()
        Dim ProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        Try
            Try
                tmConnection.Interval = 2500
                tmConnection.Start()
                _transmitting = True
            Catch ex As Exception
                ' If starting the existing timer throws, a new timer is built and started with the
                ' same 2500 ms interval; on this path _transmitting stays False.
                tmConnection = Nothing

                tmConnection = New Timers.Timer
                AddHandler tmConnection.Elapsed, AddressOf tmConnection_Elapsed
                tmConnection.Interval = 2500
                tmConnection.Start()
            End Try
            RaiseEvent ClientOpen()

        Catch ex As Exception
            Dim strMessage As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcName,
                                                                  System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMessage)
            Try
                If DebugTrace Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcName, FileName, "On Exception Leaving method " & ProcName & " in " & FileName & ":" & ParentModule)
            Catch ex1 As Exception

            End Try
        End Try

    End Sub

    Public Sub StopTransmittingAsync(Optional ByVal StopRestart As Boolean = False)
        Dim ProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        ' StopRestart goes into StopTimer first, so a connection or heartbeat tick that fires
        ' after this call sees the request.
        StopTimer = StopRestart
        Dim blTraceMessage As Boolean = DebugTrace
        Try
            _transmitting = False
            tmheartbeat.Stop()
            tmConnection.Stop()

            ' StopMonitoring is only tried while Connected is True, and its failure is ignored
            ' because the pipe may already be dead; Connected is then cleared and
            ' ConnectionInactive raised either way.
            If Not WCFInterface Is Nothing And Connected = True Then
                Try
                    WCFInterface.Proxy.StopMonitoring()
                Catch ex As Exception
                End Try
            End If
            Connected = False
            RaiseEvent ConnectionInactive()
            Try
                If DebugTrace Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcName, FileName, "Leaving method " & ProcName & " in " & FileName & ":" & ParentModule)
            Catch ex1 As Exception

            End Try
        Catch ex As Exception
            Dim strMessage As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcName,
                                                                  System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMessage)
            Try
                If DebugTrace Then objGlobalEventHandler.EventLog_ACIM_General_Log(ProcName, FileName, "On Exception Leaving method " & ProcName & " in " & FileName & ":" & ParentModule)
            Catch ex1 As Exception

            End Try
        End Try

    End Sub
    ''' <summary>
    ''' Builds a new client for every attempt without testing it: Connected becomes True before the
    ''' service has answered, and ConnectToWCFTransmitter decides the real result through
    ''' AttemptContact. On an exception WCFInterface keeps the previous client, so the caller calls
    ''' AttemptContact on it, or gets a NullReferenceException when there is none, which its general
    ''' catch handles.
    ''' </summary>
    Protected Sub ReInitPipeFactory()
        Dim ProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Try
            Dim npEndpoint As NamedPipes.NpEndPoint = New NamedPipes.NpEndPoint(clientServiceChannel, 50000)

            Dim srvClient As NamedPipes.NpClient(Of IWCFSolidCIM) = New NamedPipes.NpClient(Of IWCFSolidCIM)(npEndpoint)
            ' Example: a service channel named Pipe1 gets its callbacks hosted on
            ' Pipe1CallbackChannel.
            InitializeServiceWireCallBackHost(clientServiceChannel & "CallbackChannel")
            Connected = True
            ' Disposed after the swap, so a throw from a dead pipe still leaves the new client in use.
            Dim oldClient As NamedPipes.NpClient(Of IWCFSolidCIM) = WCFInterface
            WCFInterface = srvClient
            If oldClient IsNot Nothing Then oldClient.Dispose()
        Catch ex As Exception
            Dim strMessage As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcName,
                                                                  System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMessage)
        End Try

    End Sub
    ''' <summary>
    ''' Overridable hook bound to ChannelCollapsed; derived classes override it to react.
    ''' </summary>
    Protected Overridable Sub ChannelFaulted() Handles Me.ChannelCollapsed
    End Sub
    Protected Overridable Sub tmHeartBeatTimer_Tick(sender As Object, e As System.EventArgs) Handles tmheartbeat.Elapsed
        Dim ProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Try
            ' Stopping first makes each heartbeat one-shot: ProcessSendHeartBeatEvent restarts the
            ' timer only after a successful send, so after a failed heartbeat the next one comes
            ' from the next successful connection.
            tmheartbeat.Stop()
            If StopTimer = False Then
                ProcessSendHeartBeatEvent()
            End If
        Catch ex As Exception
            Dim strMessage As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcName,
                                                                  System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMessage)
        End Try
    End Sub
    ''' <summary>
    ''' Restarts transmission on each ChannelStartFail: the stop passes the current StopTimer
    ''' through unchanged, then the connection timer is re-armed at 2500 ms. When the event comes
    ''' from inside ConnectToWCFTransmitter, Handle_tmConnection_Elapsed_Event runs afterwards and
    ''' sets the interval to 500 ms, so the next attempt comes after 500 ms.
    ''' </summary>
    Private Sub BravinorWCFClient_ChannelStartFail() Handles Me.ChannelStartFail
        Dim ProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Try
            StopTransmittingAsync(StopTimer)
            StartTransmittingAsync()
        Catch ex As Exception
            Dim strMessage As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcName,
                                                                  System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMessage)
        End Try
    End Sub
    ''' <summary>
    ''' Runs one attempt on a thread-pool thread; the result reaches the caller through the captured
    ''' bOut, which the lambda sets before the Await completes.
    ''' </summary>
    Private Async Function ConnectToWCFTransmitter() As Task(Of Boolean)

        Dim ProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Dim bOut As Boolean = False

        Await Task.Run(
            Function()
                Try
                    ' Clearing StopTimer here means a stop request issued before this attempt no
                    ' longer halts later timer ticks.
                    StopTimer = False
                    ReInitPipeFactory()
                    Select Case ParentModule
                        Case "Automation", "ACAD"
                    End Select
                    ' AttemptContact returning True is the only success path. The new client then
                    ' also becomes commands, the host's process ID is stored and the first
                    ' heartbeat is sent, which starts the heartbeat chain when UseHeartBeat is on
                    ' and the send succeeds.
                    If WCFInterface.Proxy.AttemptContact = True Then
                        commands = WCFInterface
                        Select Case ParentModule
                            Case "Automation", "ACAD"
                        End Select
                        HostNotifiedChannelShutdown = False
                        _HostID = WCFInterface.Proxy.GetProcessID()
                        _LastHeartBeatSent = Now
                        ProcessSendHeartBeatEvent()
                        bOut = True
                    Else
                        Select Case ParentModule
                            Case "Automation", "ACAD"
                        End Select
                        ' Reports a link that had worked going offline: a heartbeat must have
                        ' succeeded, transmission must be on and the host must not have announced
                        ' shutdown. Clearing the flags keeps later failed attempts quiet until a
                        ' successful heartbeat restores _ConnectionPreviouslyEstablished.
                        If _FirstHeartBeatAfterError = True And _FirstHeartBeatSent = True And _ConnectionPreviouslyEstablished And Transmitting And Not HostNotifiedChannelShutdown Then
                            _ConnectionPreviouslyEstablished = False
                            _FirstHeartBeatAfterError = False
                            HostNotifiedChannelShutdown = False
                            RaiseEvent ConnectionServerOffline()
                        End If
                        bOut = False
                    End If
                Catch ex As ObjectDisposedException
                    ' A disposed client only raises ObjectHasBeenDisposedException; bOut stays
                    ' False and no restart is requested.
                    RaiseEvent ObjectHasBeenDisposedException()


                Catch ex As ServiceModel.CommunicationObjectFaultedException
                    ' Faulted and aborted channels are logged, or posted as a notification for the
                    ' Automation module, but unlike the catches below they don't raise
                    ' ChannelStartFail; the caller's 500 ms retry still applies.
                    Select Case ParentModule
                        Case "Automation", "ACAD"
                    End Select
                    Dim strMessage As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
                    If ParentModule = "Automation" Then
                        objGlobalEventHandler.EventLog_ACIM_Post_Notification("The Automation/AutoCIM Communication Object Faulted")
                    Else
                        objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcName,
                                                                              System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMessage)
                    End If
                    bOut = False

                Catch ex As ServiceModel.CommunicationObjectAbortedException
                    Dim strMessage As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
                    If ParentModule = "Automation" Then
                        objGlobalEventHandler.EventLog_ACIM_Post_Notification("The Automation/AutoCIM Communication Object Aborted")
                    Else
                        objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcName,
                                                                              System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMessage)
                    End If
                    bOut = False

                Catch ex As ServiceModel.EndpointNotFoundException
                    Dim strMessage As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
                    objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcName,
                                                                          System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMessage)
                    ' A missing endpoint, like any other exception below, also raises
                    ' ChannelStartFail, restarting transmission before the caller schedules its
                    ' retry.
                    RaiseEvent ChannelStartFail()
                    bOut = False

                Catch ex As Exception
                    Select Case ParentModule
                        Case "ACAD"
                    End Select
                    Dim strMessage As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
                    objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcName,
                                                                          System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMessage)
                    RaiseEvent ChannelStartFail()
                    bOut = False
                End Try

                Return bOut
            End Function)
        Return bOut
    End Function
    ''' <summary>
    ''' Async Sub, so callers go on without waiting and the send runs on a thread-pool thread. The
    ''' timer is stopped first so no tick overlaps the send; with UseHeartBeat False nothing is sent
    ''' and the timer stays stopped.
    ''' </summary>
    Protected Overridable Async Sub ProcessSendHeartBeatEvent()

        tmheartbeat.Stop()
        If UseHeartBeat = True Then
            Dim ProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Await Task.Run(
                Sub()
                    Try
                        ' Each heartbeat carries the module name. Success records the time, marks
                        ' the link as having worked and re-arms the timer; with the default 15000
                        ' ms the next tick comes 15 s after this send.
                        WCFInterface.Proxy.SendHeartBeat(ParentModule)
                        _LastHeartBeatSent = Now
                        _ConnectionPreviouslyEstablished = True
                        If Not (_FirstHeartBeatSent = True) Then _FirstHeartBeatSent = True
                        RaiseEvent HeartBeatSuccess()
                        Try
                            tmheartbeat.Interval = HeartBeatInterval
                            tmheartbeat.Start()
                        Catch ex As Exception
                            ' If restarting the timer throws, a new timer with the same interval
                            ' replaces it.
                            tmheartbeat = New Timers.Timer
                            AddHandler tmheartbeat.Elapsed, AddressOf tmHeartBeatTimer_Tick
                            tmheartbeat.Interval = HeartBeatInterval
                            tmheartbeat.Start()
                        End Try


                    Catch ex As ServiceModel.CommunicationObjectFaultedException
                        ' A failure raises ConnectionInactive and then ChannelStartFail, whose
                        ' handler restarts transmission so the connection timer reconnects; the
                        ' heartbeat timer is not re-armed on this path.
                        RaiseEvent ConnectionInactive()
                        RaiseEvent ChannelStartFail()
                        If ParentModule = "Automation" Then
                            objGlobalEventHandler.EventLog_ACIM_Post_Notification("The Automation/AutoCIM Communication Object Aborted while processing a heartbeat")
                        Else
                            Dim strMessage As String = objGlobalEventHandler.RecordExceptionInfo(ex, My.Application.Info.AssemblyName, ProcName, System.Reflection.MethodInfo.GetCurrentMethod().Module.ToString)
                            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcName,
                                                                                  System.Reflection.MethodInfo.GetCurrentMethod().Module.ToString, strMessage)
                        End If
                    Catch ex As Exception
                        Dim strMessage As String
                        RaiseEvent ConnectionInactive()
                        RaiseEvent ChannelStartFail()
                        strMessage = objGlobalEventHandler.RecordExceptionInfo(ex, My.Application.Info.AssemblyName, ProcName, System.Reflection.MethodInfo.GetCurrentMethod().Module.ToString)
                        objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcName,
                                                                              System.Reflection.MethodInfo.GetCurrentMethod().Module.ToString, strMessage)
                    End Try
                End Sub)
        End If

    End Sub
    ''' <summary>
    ''' Async Sub event handler: nothing awaits it, so exceptions from the awaited attempt are
    ''' caught and logged here.
    ''' </summary>
    Protected Overridable Async Sub tmConnection_Elapsed(sender As Object, e As System.Timers.ElapsedEventArgs) Handles tmConnection.Elapsed
        Dim ProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Try
            If StopTimer = True Then
                tmConnection.Stop()
                tmheartbeat.Stop()
            Else
                Await Handle_tmConnection_Elapsed_Event()
            End If

        Catch ex As Exception
            Dim strMessage As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcName,
                                                                  System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMessage)
        End Try
    End Sub
    ''' <summary>
    ''' Stops the connection timer while an attempt is running so ticks don't overlap. After success
    ''' the timer stays stopped and heartbeats take over; after failure it restarts at 500 ms, so
    ''' retries come every half second until one succeeds or StopTimer is set.
    ''' </summary>
    Protected Overridable Async Function Handle_tmConnection_Elapsed_Event() As Task(Of Boolean)

        Dim ProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        tmConnection.Stop()
        Try
            Dim bResult As Boolean = Await ConnectToWCFTransmitter()
            If bResult = True Then
                Connected = True
            Else
                Connected = False
                tmConnection.Interval = 500
                tmConnection.Start()
            End If
        Catch ex As Exception

            Dim strMessage As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, ProcName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, ProcName,
                                                                  System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMessage)
        End Try

    End Function
    Public Sub Dispose() Implements System.IDisposable.Dispose
    End Sub

#End Region

#Region "Overrides"


#End Region

#Region "MustOverrides"
    ''' <summary>
    ''' Called from the base constructor with the service channel, before the derived constructor
    ''' body runs.
    ''' </summary>
    Protected MustOverride Sub CreateChannel(ServiceChannel As String)

#End Region
End Class
