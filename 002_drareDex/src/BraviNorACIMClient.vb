' Keeps a client process connected to a host over ServiceWire named pipes and keeps that
' connection alive with heartbeats. A derived class builds the client channel in CreateChannel.
' StartTransmittingAsync then arms tmConnection, whose ticks run Handle_tmConnection_Elapsed_Event
' and ConnectToWCFTransmitter: these reopen the callback host, ask the host for contact and, on
' success, send the first heartbeat. Each accepted heartbeat re-arms tmheartbeat for the next one,
' a refused contact retries after 500 ms, and a failed heartbeat raises ChannelStartFail, which
' stops, rebuilds and restarts the cycle. The flags _connected, _transmitting and StopTimer are
' shared by these paths, which run on timer and thread-pool threads alongside the owner's calls.
Imports cimGlobalErrorHandler
Imports cimSolidCIMWCFServiceLibrary
Imports Microsoft.Win32
Imports ServiceWire
Imports System.ComponentModel.DataAnnotations
Imports System.IO.MemoryMappedFiles
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceProcess
Imports System.Threading

''' <summary>
''' Derived classes implement CreateChannel and must leave WCFInterface assigned there.
''' ReInitPipeFactory only reopens the callback host, and ConnectToWCFTransmitter reads
''' WCFInterface.Proxy directly. If WCFInterface is Nothing, the resulting exception is caught as a
''' general error, which raises ChannelStartFail and starts the restart cycle again.
''' </summary>
Public MustInherit Class BravinorACIMClient

#Region "Class Variables"

    ''' <summary>
    ''' Set True when a contact attempt succeeds or ReinitializePipe runs. Set False by a refused
    ''' attempt and by StopTransmittingAsync. Connected reports it.
    ''' </summary>
    Protected _connected As Boolean = False
    ''' <summary>
    ''' Set by StartTransmittingAsync and cleared by StopTransmittingAsync. ChannelFaulted and the
    ''' ConnectionServerOffline check read it through Transmitting.
    ''' </summary>
    Protected _transmitting As Boolean = False
    ''' <summary>
    ''' Pipe name given to the constructor and passed to CreateChannel; the callback host listens on
    ''' this name plus "CallbackChannel", so "Line1" gives "Line1CallbackChannel".
    ''' </summary>
    Protected clientServiceChannel As String = ""
    ''' <summary>
    ''' GetCurrentMethod here is this class's constructor, so FileName is always
    ''' "BravinorACIMClient", even in derived classes.
    ''' </summary>
    Private FileName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
    ''' <summary>
    ''' Overwritten by the constructor, whose default is 15000; the value is in milliseconds because
    ''' it goes straight into Timers.Timer.Interval.
    ''' </summary>
    Private _HeartBeatInterval As Integer = 7500
    Private _DeadHeartBeatInterval As Integer = 0
    Private _UseHeartBeat As Boolean = True
    Private nHeartBeatCount As Double = 0
    ''' <summary>
    ''' Stamped with local time when contact succeeds and again after each heartbeat the host
    ''' accepts.
    ''' </summary>
    Private _LastHeartBeatSent As DateTime
    ''' <summary>
    ''' Becomes True after the first accepted heartbeat and stays True; with the next two flags it
    ''' gates ConnectionServerOffline in ConnectToWCFTransmitter.
    ''' </summary>
    Private _FirstHeartBeatSent As Boolean = False
    ''' <summary>
    ''' Starts True and is cleared when ConnectionServerOffline is raised, which keeps that event
    ''' from repeating.
    ''' </summary>
    Private _FirstHeartBeatAfterError As Boolean = True
    ''' <summary>
    ''' Cleared when ConnectionServerOffline is raised and set back to True by each accepted
    ''' heartbeat.
    ''' </summary>
    Private _ConnectionPreviouslyEstablished As Boolean = True
    Private _AutomaticRecovery As Boolean
    ''' <summary>
    ''' Heartbeats carry this value to the host and log entries include it. The value "Automation"
    ''' also switches some failures to a posted notification instead of an exception log entry.
    ''' </summary>
    Private ParentModule As String = ""
    ''' <summary>
    ''' Filled from the host's GetProcessID after each successful contact; it stays 0 until then.
    ''' </summary>
    Private _HostID As Integer = 0
    ''' <summary>
    ''' While True, a refused contact does not raise ConnectionServerOffline; a successful contact
    ''' clears it again.
    ''' </summary>
    Protected HostNotifiedChannelShutdown As Boolean = False
    Public Event EventContactReceived(psMessage As String)
    Public Event EventSendingMessage(psMessage As String)

    Private Property AutomaticRecovery As Boolean
        Get
            Return _AutomaticRecovery
        End Get
        Set(value As Boolean)
            _AutomaticRecovery = value
        End Set
    End Property

    Public Property HostID As Integer
        Get
            Return _HostID
        End Get
        Set(value As Integer)
            _HostID = value
        End Set
    End Property

#End Region

#Region "Events that inform parents of changes related to communication"

    ''' <summary>
    ''' RaiseEvent calls handlers synchronously on the raising thread, which is often a timer or
    ''' thread-pool thread. ChannelCollapsed and ChannelStartFail are also handled inside this
    ''' class, so raising either runs recovery code before the owner's handlers return.
    ''' </summary>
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

#End Region

#Region "Transmitter Communication Properties"

    ''' <summary>
    ''' Lets derived classes raise ConnectionActive, since VB allows RaiseEvent only in the class
    ''' that declares the event.
    ''' </summary>
    Protected Sub RaiseConnectionActiveEvent()
        RaiseEvent ConnectionActive()
    End Sub

    'Raises the connection inactive event
    Protected Sub RaiseConnectionInactiveEvent()
        RaiseEvent ConnectionInactive()
    End Sub

    ''' <summary>
    ''' When False, ProcessSendHeartBeatEvent only stops tmheartbeat, so after contact no heartbeat
    ''' is sent and the timer is not restarted.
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
    ''' Read each time tmheartbeat is re-armed after an accepted heartbeat, so a change takes effect
    ''' from the next accepted heartbeat onward.
    ''' </summary>
    Public Property HeartBeatInterval As Integer
        Get
            Return _HeartBeatInterval
        End Get
        Set(value As Integer)
            _HeartBeatInterval = value
        End Set
    End Property

    ''' <summary>
    ''' Reports _connected as last set by a contact attempt, ReinitializePipe or
    ''' StopTransmittingAsync; it is not a live check of the pipe.
    ''' </summary>
    Public ReadOnly Property Connected As Boolean
        Get
            Select Case ParentModule
                Case Is = "Automation"
                Case Is = "ACAD"
                Case Is = "AutoCIM Server Client"
                Case Is = "AutoCIM"
                Case Is = "Cloudnest"
                Case Is = "SolidCIM"
                Case Is = "CimWinServH"
                Case Is = "CimWinServLClient"
            End Select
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
    ''' Timers.Timer raises Elapsed on thread-pool threads, and AutoReset defaults to True. Each
    ''' handler therefore stops its own timer first and leaves restarting to the code that decides
    ''' the next step. WithEvents lets the Handles clauses attach to the timer the field holds.
    ''' </summary>
    Protected WithEvents tmConnection As New Timers.Timer
    Protected WithEvents tmheartbeat As New Timers.Timer

    ''' <summary>
    ''' Read once per instance. Registry.GetValue returns the default "0" when the value is absent,
    ''' but Nothing when the key itself is absent. CStr(Nothing) is Nothing, which matches neither
    ''' "0" nor "1" below, so tracing stays off.
    ''' </summary>
    Private _DebugTrace As String = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\HMIServices", "DebugTrace", "0"))

    Public Property DebugTrace As Boolean
        Get
            Dim bDebugTrace As Boolean = False
            ' Only the exact string "1" turns tracing on; "0", "true", "2" or Nothing all give
            ' False.
            If _DebugTrace = "0" Then
                bDebugTrace = False
            ElseIf _DebugTrace = "1" Then
                bDebugTrace = True
            Else
                bDebugTrace = False
            End If
            Return bDebugTrace
        End Get
        Set(value As Boolean)
            ' Writing under HKEY_LOCAL_MACHINE needs rights the process may not have, and that
            ' exception goes to the caller.
            If value = True Then
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\HMIServices", "DebugTrace", "1")
            Else
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\HMIServices", "DebugTrace", "0")
            End If
            ' The cached value changes only after the registry write returns, so a failed write
            ' leaves this instance's tracing setting unchanged.
            _DebugTrace = If(value, "1", "0")
        End Set
    End Property

    ''' <summary>
    ''' Set through StopTimer by StopTransmittingAsync(True). A connection tick then stops both
    ''' timers, and a heartbeat tick skips sending. ConnectToWCFTransmitter sets it back to False on
    ''' each attempt.
    ''' </summary>
    Private _StopTimer As Boolean = False

    Public Property StopTimer As Boolean
        Get
            Return _StopTimer
        End Get
        Set(value As Boolean)
            _StopTimer = value
        End Set
    End Property

#End Region

#Region "Instantiation of TransmittingWCF"

    ''' <summary>
    ''' Client side of the pipe to the host; every call to the host in this class goes through its
    ''' Proxy.
    ''' </summary>
    Protected Property WCFInterface As NamedPipes.NpClient(Of IWCFSolidCIM)

    ''' <summary>
    ''' Stores the settings, then calls CreateChannel. CreateChannel runs from the base constructor,
    ''' before the derived class's field initializers and constructor body have run. Any exception
    ''' is logged and swallowed, so construction still returns an object. No contact is attempted
    ''' until StartTransmittingAsync arms tmConnection.
    ''' </summary>
    Public Sub New(serviceChannel As String,
                   psAutomaticRecovery As Boolean,
                   CallingModule As String,
                   Optional psUseHeartBeat As Boolean = True,
                   Optional psHeartBeatInterval As Integer = 15000,
                   Optional deadHeartBeatThreshold As Integer = 20000)
        Dim CurrentMethod As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        Try
            UseHeartBeat = psUseHeartBeat
            HeartBeatInterval = psHeartBeatInterval
            AutomaticRecovery = psAutomaticRecovery
            ParentModule = CallingModule
            clientServiceChannel = serviceChannel
            _DeadHeartBeatInterval = deadHeartBeatThreshold
            CreateChannel(clientServiceChannel)

        Catch ex As Exception
            Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, FinalExceptionString)
        End Try
    End Sub

    Protected MustOverride Sub CreateChannel(ServiceChannel As String)

#End Region

#Region "Dispose of Closing and Aborting WCF"

    Public Sub DisposeWCF(disposing As Boolean)

    End Sub

#End Region

#Region "Creates new Pipe Factories to Handle both the Heartbeat and the Callback"

    Private _AutomaticRestart As Boolean

    Public Property AutomaticRestart As Boolean
        Get
            Return _AutomaticRestart
        End Get
        Set(value As Boolean)
            _AutomaticRestart = value
        End Set
    End Property

    Dim logger As ServiceWire.Logger
    Dim stats As ServiceWire.Stats
    ''' <summary>
    ''' Builds a fresh callback host on HostServiceChannel and registers this instance as its
    ''' IWCFSolidCimCallbacks service, so the host can call back into it. Failures are logged and
    ''' not rethrown, and callers carry on.
    ''' </summary>
    Private Sub InitializeServiceWireCallBackHost(HostServiceChannel As String)
        Dim CurrentMethod As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Try
            ' Each contact attempt reaches this method through ReInitPipeFactory, as often as
            ' every 500 ms while the host is away. The previous host is therefore closed before a
            ' new one is made for the same pipe name.
            If NphostNameCallBack IsNot Nothing Then NphostNameCallBack.Close()
            NphostNameCallBack = New NamedPipes.NpHost(HostServiceChannel, logger, stats)
            NphostNameCallBack.AddService(Of IWCFSolidCimCallbacks)(Me)
            NphostNameCallBack.Open()
        Catch ex As Exception
            Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, FinalExceptionString)
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "On Exception Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch exx As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Replaced on each call to InitializeServiceWireCallBackHost; a reference kept from earlier
    ''' points to a host that has been closed.
    ''' </summary>
    Public NphostNameCallBack As NamedPipes.NpHost
#End Region

#Region "Start and Stop Transmitting"

    ''' <summary>
    ''' Does not connect by itself. It arms tmConnection so the first contact attempt runs about 2.5
    ''' s later on a timer thread. It raises ClientOpen right away, before any contact is made.
    ''' </summary>
    Public Sub StartTransmittingAsync()
        Dim CurrentMethod As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace = True Then
            objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Entering method " & CurrentMethod & " in " & FileName & ":" & ParentModule & ParentModule)
        End If
        Try
            Try
                tmConnection.Interval = 2500
                tmConnection.Start()
                _transmitting = True
            Catch ex2 As Exception
                ' If the existing timer cannot be started, a new one replaces it with the same
                ' 2500 ms interval.
                tmConnection = Nothing
                tmConnection = New Timers.Timer
                AddHandler tmConnection.Elapsed, AddressOf tmConnection_Elapsed
                tmConnection.Interval = 2500
                tmConnection.Start()
            End Try
            RaiseEvent ClientOpen()
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, FinalExceptionString)
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "On Exception Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch exx As Exception
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Stops both timers and asks the host to stop monitoring, then marks the client disconnected
    ''' and raises ConnectionInactive. With StopRestart True, StopTimer also makes a tick already in
    ''' flight stop instead of sending or reconnecting. With False, a later StartTransmittingAsync
    ''' resumes normally.
    ''' </summary>
    Public Sub StopTransmittingAsync(Optional StopRestart As Boolean = False)
        Dim CurrentMethod As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        StopTimer = StopRestart
        If DebugTrace Then
        End If
        Try
            _transmitting = False
            tmheartbeat.Stop()
            tmConnection.Stop()
            ' Connected is read before _connected is cleared below, so StopMonitoring goes out
            ' only when a connection was recorded. Its errors are ignored, so an unreachable host
            ' does not keep local state from being reset.
            If Not WCFInterface Is Nothing And Connected Then
                Try
                    WCFInterface.Proxy.StopMonitoring()
                Catch ex As Exception
                End Try
            End If
            _connected = False
            RaiseEvent ConnectionInactive()
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, FinalExceptionString)
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "On Exception Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch exx As Exception
            End Try
        End Try
    End Sub
#End Region

#Region "Channel Recovery"

    Public Sub RecreateChannel()

    End Sub

#End Region

#Region "Channel Reintialization"

    ''' <summary>
    ''' Reopens the callback host, then marks the client connected and adopts WCFComm as
    ''' WCFInterface without contacting the host.
    ''' </summary>
    Public Sub ReinitializePipe(ByRef factory As ChannelFactory, ByRef WCFComm As NamedPipes.NpClient(Of IWCFSolidCIM))
        Dim CurrentMethod As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace Then
            objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Entering method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
        End If
        Try
            InitializeServiceWireCallBackHost(clientServiceChannel & "CallbackChannel")

            _connected = True
            WCFInterface = WCFComm
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, FinalExceptionString)
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "On Exception Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch exx As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Only reopens the callback host. WCFInterface stays as CreateChannel or ReinitializePipe last
    ''' left it, and the next AttemptContact uses that proxy.
    ''' </summary>
    Protected Sub ReInitPipeFactory()
        Dim CurrentMethod As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace Then
            objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Entering method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
        End If
        Try
            InitializeServiceWireCallBackHost(clientServiceChannel & "CallbackChannel")

            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, FinalExceptionString)
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "On Exception Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch exx As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Handles this class's own ChannelCollapsed event, so raising ChannelCollapsed runs this
    ''' method synchronously. RecreateChannel is called only while Transmitting is True, so a
    ''' collapse after StopTransmittingAsync changes nothing. Overridable, so a derived class can
    ''' replace this response.
    ''' </summary>
    Protected Overridable Sub ChannelFaulted() Handles Me.ChannelCollapsed
        Dim CurrentMethod As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace Then
            objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Entering method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
        End If
        Try
            If Transmitting Then
                RecreateChannel()
            End If
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, FinalExceptionString)
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "On Exception Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch exx As Exception
            End Try
        End Try
    End Sub
#End Region

#Region "Heartbeat Timer"

    ''' <summary>
    ''' Stops the timer before sending, so it cannot fire again while a heartbeat is in flight;
    ''' ProcessSendHeartBeatEvent re-arms it only after the host accepts. For example, with
    ''' HeartBeatInterval 15000 and a send taking 200 ms, heartbeats go out about every 15.2 s.
    ''' </summary>
    Protected Overridable Sub tmHeartBeatTimer_Tick(sender As Object, e As EventArgs) Handles tmheartbeat.Elapsed
        Dim CurrentMethod As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace Then
            objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Entering method " & CurrentMethod & " in " & FileName & ":" & ParentModule & " for module " & ParentModule)
        End If
        Try
            tmheartbeat.Stop()
            ' With StopTimer True the timer stays stopped, which ends the heartbeat loop until
            ' contact is made again.
            If StopTimer = False Then
                ProcessSendHeartBeatEvent()
            End If
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, FinalExceptionString)
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "On Exception Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch exx As Exception
            End Try
        End Try
    End Sub
#End Region

#Region "Channel Start Fail"

    ''' <summary>
    ''' Performs a full restart: stop, rebuild the channel through CreateChannel, then arm
    ''' tmConnection again. It runs synchronously inside whatever raised ChannelStartFail, such as
    ''' ConnectToWCFTransmitter on a thread-pool thread. Passing the current StopTimer leaves it
    ''' unchanged, and ConnectToWCFTransmitter has just set it to False.
    ''' </summary>
    Private Sub BravinorWCFClient_ChannelStartFail() Handles Me.ChannelStartFail
        Dim CurrentMethod As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace Then
            objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Entering method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
        End If
        Try
            StopTransmittingAsync(StopTimer)
            CreateChannel(clientServiceChannel)
            StartTransmittingAsync()
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, FinalExceptionString)
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "On Exception Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch exx As Exception
            End Try
        End Try
    End Sub

#End Region

#Region "Connection to the Transmitter"

    ''' <summary>
    ''' Runs one contact attempt on a thread-pool thread and returns True only when AttemptContact
    ''' returns True. The lambda writes the captured bReturn, which the outer Return reads after the
    ''' Await; the Task's own result is discarded. Exceptions do not leave this function: each is
    ''' logged or turned into an event, and the result stays False.
    ''' </summary>
    Private Async Function ConnectToWCFTransmitter() As Task(Of Boolean)
        Dim CurrentMethod As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Dim bReturn As Boolean = False

        Await Task.Run(Function()
                           Try
                               ' Clearing StopTimer here lets an attempt that gets this far undo
                               ' an earlier StopTransmittingAsync(True).
                               StopTimer = False
                               ' The callback host is opened before AttemptContact, so it is
                               ' already listening when the host answers.
                               ReInitPipeFactory()
                               Dim bGetCurrentModuleState As Boolean
                               If ParentModule = "Automation" Or ParentModule = "ACAD" Then
                                   bGetCurrentModuleState = WCFInterface.Proxy.AttemptContact()
                               Else
                                   bGetCurrentModuleState = WCFInterface.Proxy.AttemptContact()
                               End If
                               If bGetCurrentModuleState Then
                                   If ParentModule = "Automation" Or ParentModule = "ACAD" Then
                                   Else
                                   End If
                                   'OK Return Rule
                                   HostNotifiedChannelShutdown = False
                                   ' After contact, GetProcessID fills HostID and the first
                                   ' heartbeat is sent at once rather than after a timer interval.
                                   ' ProcessSendHeartBeatEvent is an Async Sub, so this attempt
                                   ' returns True before that heartbeat finishes, and a failed
                                   ' heartbeat is handled inside it.
                                   _HostID = WCFInterface.Proxy.GetProcessID()
                                   _LastHeartBeatSent = Now()
                                   ProcessSendHeartBeatEvent()
                                   bReturn = True
                               Else
                                   If ParentModule = "Automation" Or ParentModule = "ACAD" Then
                                   Else
                                   End If
                                   ' ConnectionServerOffline needs an earlier heartbeat, an
                                   ' established connection, transmitting switched on and no host
                                   ' shutdown notice. Clearing _ConnectionPreviouslyEstablished
                                   ' and _FirstHeartBeatAfterError keeps later refused attempts
                                   ' from raising it again. An accepted heartbeat sets
                                   ' _ConnectionPreviouslyEstablished back to True.
                                   If _FirstHeartBeatAfterError = True And _FirstHeartBeatSent = True And _ConnectionPreviouslyEstablished = True And Transmitting = True Then
                                       If HostNotifiedChannelShutdown = False Then
                                           _ConnectionPreviouslyEstablished = False
                                           _FirstHeartBeatAfterError = False
                                           HostNotifiedChannelShutdown = False
                                           RaiseEvent ConnectionServerOffline()
                                       End If
                                   End If
                                   bReturn = False
                               End If
                           Catch exOBD As ObjectDisposedException
                               ' A disposed object raises ObjectHasBeenDisposedException only,
                               ' with no log entry and no ChannelStartFail; the caller's 500 ms
                               ' retry still follows because the result stays False.
                               RaiseEvent ObjectHasBeenDisposedException()
                           Catch ex As CommunicationObjectFaultedException
                               If ParentModule = "Automation" Or ParentModule = "ACAD" Then
                               Else
                               End If
                               Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
                               ' For "Automation", a faulted or aborted channel is posted as a
                               ' notification instead of logged as an exception. Neither case
                               ' raises ChannelStartFail, so the next attempt 500 ms later reuses
                               ' the same channel.
                               If ParentModule = "Automation" Then
                                   objGlobalEventHandler.EventLog_ACIM_Post_Notification("The Automation/AutoCIM Communication Object Faulted")
                               Else
                                   objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, FinalExceptionString)
                               End If
                               bReturn = False
                           Catch exx As CommunicationObjectAbortedException
                               Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(exx, ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
                               If ParentModule = "Automation" Then
                                   objGlobalEventHandler.EventLog_ACIM_Post_Notification("The Automation/AutoCIM Communication Object Aborted")
                               Else
                                   objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, FinalExceptionString)
                               End If
                               bReturn = False
                           Catch exxx As EndpointNotFoundException
                               Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(exxx, ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
                               objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, FinalExceptionString)
                               ' An unreachable endpoint, like any other unexpected error below,
                               ' triggers the full restart through ChannelStartFail before this
                               ' attempt returns False.
                               RaiseEvent ChannelStartFail()
                               bReturn = False
                           Catch ex As Exception
                               If ParentModule = "Automation" Or ParentModule = "ACAD" Then
                               Else
                               End If
                               Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
                               objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, FinalExceptionString)
                               RaiseEvent ChannelStartFail()
                               bReturn = False
                           End Try
                           Return bReturn
                       End Function)

        Return bReturn
    End Function
#End Region

#Region "Heartbeat Generator"

    ''' <summary>
    ''' Sends one heartbeat on a thread-pool thread. Success records the time, marks the connection
    ''' established, raises HeartBeatSuccess and re-arms tmheartbeat. Failure raises
    ''' ConnectionInactive, then ChannelStartFail, whose handler stops both timers and arms
    ''' tmConnection, so the cycle falls back to contact attempts. As an Async Sub it cannot be
    ''' awaited and reports only through events.
    ''' </summary>
    Protected Overridable Async Sub ProcessSendHeartBeatEvent()

        ' Stopped first, so a tick cannot overlap this send; it stays stopped when UseHeartBeat is
        ' False or the send fails.
        tmheartbeat.Stop()
        If UseHeartBeat = True Then
            Dim CurrentMethod As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Await Task.Run(Sub()
                               Try
                                   WCFInterface.Proxy.SendHeartBeat(ParentModule)
                                   _LastHeartBeatSent = Now()
                                   _ConnectionPreviouslyEstablished = True
                                   If _FirstHeartBeatSent = False Then
                                       _FirstHeartBeatSent = True
                                   End If
                                   RaiseEvent HeartBeatSuccess()
                                   Try
                                       tmheartbeat.Interval = HeartBeatInterval
                                       tmheartbeat.Start()
                                   Catch ex22 As Exception
                                       ' If restarting the timer throws, a new timer is built and
                                       ' started with the same interval.
                                       tmheartbeat = Nothing
                                       tmheartbeat = New Timers.Timer
                                       AddHandler tmheartbeat.Elapsed, AddressOf tmHeartBeatTimer_Tick
                                       tmheartbeat.Interval = HeartBeatInterval
                                       tmheartbeat.Start()
                                   End Try
                               Catch exx As ServiceModel.CommunicationObjectFaultedException
                                   RaiseEvent ConnectionInactive()
                                   RaiseEvent ChannelStartFail()
                                   If ParentModule = "Automation" Then
                                       objGlobalEventHandler.EventLog_ACIM_Post_Notification("The Automation/AutoCIM Communication Object Aborted while processing a heartbeat")
                                   Else
                                       ' Log entries here use the assembly name and module name
                                       ' where the rest of the class uses ParentModule and the
                                       ' class name.
                                       Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(exx, My.Application.Info.AssemblyName, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod.Module.ToString)
                                       objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod.Module.ToString, FinalExceptionString)
                                   End If
                               Catch ex As Exception
                                   RaiseEvent ConnectionInactive()
                                   RaiseEvent ChannelStartFail()
                                   Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(ex, My.Application.Info.AssemblyName, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod.Module.ToString)
                                   objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod.Module.ToString, FinalExceptionString)
                               End Try
                           End Sub)
        End If
    End Sub
#End Region

#Region "Timer Event Connection"

    ''' <summary>
    ''' As an Async Sub handler, it gives the timer thread back at the first Await.
    ''' Handle_tmConnection_Elapsed_Event stops tmConnection synchronously before its own first
    ''' Await. That keeps AutoReset from starting a second attempt while the first one is still
    ''' running.
    ''' </summary>
    Protected Overridable Async Sub tmConnection_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmConnection.Elapsed
        Dim CurrentMethod As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        If DebugTrace Then
            objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Entering method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
        End If
        Try
            ' With StopTimer set, the tick shuts down both timers instead of attempting contact.
            If StopTimer = True Then
                tmConnection.Stop()
                tmheartbeat.Stop()
            Else
                Await Handle_tmConnection_Elapsed_Event()
            End If
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, FinalExceptionString)
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "On Exception Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch exx As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' On success the connection timer stays stopped and the heartbeat loop takes over; on failure
    ''' the attempt repeats every 500 ms. Example: StartTransmittingAsync arms 2500 ms, and the
    ''' first attempt fails with an unreachable endpoint. The ChannelStartFail restart arms 2500 ms
    ''' again, then this method sets 500 ms. Setting Interval on a started Timers.Timer resets its
    ''' count, so the next attempt comes about 0.5 s later.
    ''' </summary>
    Protected Overridable Async Function Handle_tmConnection_Elapsed_Event() As Task(Of Boolean)
        Dim CurrentMethod As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        tmConnection.Stop()
        If DebugTrace Then
            objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Entering method " & CurrentMethod & " in " & FileName & ":" & ParentModule)

        End If
        Try
            Dim bContactMade As Boolean = Await ConnectToWCFTransmitter()
            If bContactMade = True Then
                ' On the timer path, _connected becomes True only here; the heartbeat path does
                ' not set it.
                _connected = True
            Else
                _connected = False
                tmConnection.Interval = 500
                tmConnection.Start()
            End If
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim FinalExceptionString As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, FinalExceptionString)
            Try
                If DebugTrace Then
                    objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "On Exception Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
                End If
            Catch exx As Exception
            End Try
        End Try
    End Function

#End Region

End Class
