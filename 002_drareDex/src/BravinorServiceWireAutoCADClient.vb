' Keeps a named-pipe client connected to a server and keeps it alive with heartbeats.
' StartTransmittingAsync starts tmConnection; each tick calls ConnectToWCFTransmitter, which
' rebuilds the pipe client and callback host in ReInitPipeFactory, calls AttemptContact, and on
' success sends the first heartbeat. Each successful heartbeat rearms tmheartbeat, so heartbeats
' chain one after another. A failed heartbeat or contact raises ChannelStartFail, whose handler
' stops and restarts the whole cycle. StopTimer, _connected and _transmitting are shared by both
' timer paths and by the public stop and start calls. Exceptions are recorded through
' objGlobalEventHandler and swallowed, never rethrown.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization.Json
Imports System.Security.Principal
Imports cimGlobalErrorHandler
Imports ServiceWire
Imports System.ServiceModel

''' <summary>
''' This class enables an AutoCIM HMI client to connect to an AutoCIM Server and send CIM events.  
''' </summary>
''' <remarks>Choose a different service interface implementation to receive CIM events from AutoCIM Server.</remarks>
Public MustInherit Class BravinorServiceWireAutoCADClient
    Implements IDisposable

    ''' <summary>
    ''' Set True by ReInitPipeFactory before contact is confirmed, then settled by
    ''' Handle_tmConnection_Elapsed_Event from the contact result; cleared by StopTransmittingAsync.
    ''' </summary>
    Protected _connected As Boolean = False
    
    ''' <summary>
    ''' True only after StartTransmittingAsync starts the connect timer on its normal path and False
    ''' after StopTransmittingAsync; it is one of the conditions for raising
    ''' ConnectionServerOffline.
    ''' </summary>
    Protected _transmitting As Boolean = False
    
    'The other WCF named Pipe address.
    Protected clientServiceChannel As String = ""

    'The code to set the File Name for the Error Handler
    Dim FileName As String = MethodBase.GetCurrentMethod().DeclaringType.Name

    ''' <summary>
    ''' The constructor always assigns HeartBeatInterval (default 15000), so this 7500 is replaced
    ''' before any timer runs.
    ''' </summary>
    Private _HeartBeatInterval As Integer = 7500
    Private _DeadHeartBeatInterval As Integer = 0
    Private _UseHeartBeat As Boolean = True

    Dim nHeartBeatCount As Double = 0

    ''' <summary>
    ''' Stamped at each successful AttemptContact and after each heartbeat that SendHeartBeat
    ''' accepts.
    ''' </summary>
    Dim _LastHeartBeatSent As Date
    ''' <summary>
    ''' Turns True on the first accepted heartbeat and stays True; until then a failed contact never
    ''' raises ConnectionServerOffline.
    ''' </summary>
    Private _FirstHeartBeatSent As Boolean = False
    ''' <summary>
    ''' Only the offline branch of ConnectToWCFTransmitter changes this (to False), and it is
    ''' private, so ConnectionServerOffline is raised at most once per instance.
    ''' </summary>
    Dim _FirstHeartBeatAfterError As Boolean = True
    ''' <summary>
    ''' Cleared when the offline event fires and set again by every accepted heartbeat.
    ''' </summary>
    Dim _ConnectionPreviouslyEstablished As Boolean = True
    Private AutomaticRecovery As Boolean
    Dim ParentModule As String = ""
    ''' <summary>
    ''' Filled through its backing field _HostID with the server's GetProcessID result on each
    ''' successful contact.
    ''' </summary>
    Public Property HostID As Integer = 0
    ''' <summary>
    ''' Reset to False on successful contact; while True it suppresses ConnectionServerOffline.
    ''' </summary>
    Protected HostNotifiedChannelShutdown As Boolean = False
    ''' <summary>
    ''' Replaced with a fresh client on every connect attempt by ReInitPipeFactory.
    ''' </summary>
    Protected Property WCFInterface As ServiceWire.NamedPipes.NpClient(Of IWCFAcad)
    Protected WithEvents tmConnection As New Timers.Timer
    Protected WithEvents tmheartbeat As New Timers.Timer
    Public Property AutomaticRestart As Boolean

    Private logger As Logger
    Private stats As Stats
    ''' <summary>
    ''' Recreated on every connect attempt and listens on the service channel name with
    ''' "CallbackChannel" appended.
    ''' </summary>
    Public NphostNameCallBack As NamedPipes.NpHost

    ''' <summary>
    ''' This is the Event with a String parameter used to communicate Events from the AutoCIM Server hosted service to the client.
    ''' </summary>
    ''' <param name="psMessage">Event Payload</param>
    ''' <remarks>psMessage String Event returned in a JSON formatted response from the ACIM Server.</remarks>
    Public Event EventContactReceived(psMessage As String) 
    Public Event EventSendingMessage(psMessage As String) 
    Public Event ChannelCollapsed() 
    Public Event ChannelStartFail() 
    Public Event ChannelClosed() 
    Public Event AutomaticHeartBeatFail() 
    Public Event HeartBeatSuccess() 
    Public Event ConnectionActive() 
    ''' <summary>
    ''' VB only allows RaiseEvent inside the declaring class, so this and
    ''' RaiseConnectionInactiveEvent let derived classes raise these events.
    ''' </summary>
    Protected Sub RaiseConnectionActiveEvent()
        RaiseEvent ConnectionActive()
    End Sub
    Public Event ConnectionInactive() 
    Protected Sub RaiseConnectionInactiveEvent()
        RaiseEvent ConnectionInactive()
    End Sub
    Public Event ConnectionServerOffline() 
    Public Event ClientOpen() 
    Public Event ObjectHasBeenDisposedException()
    ''' <summary>
    ''' When False, ProcessSendHeartBeatEvent only stops tmheartbeat, so no heartbeat is ever sent
    ''' and the heartbeat timer stays idle.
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
    ''' Milliseconds, read only when tmheartbeat is rearmed after an accepted heartbeat, so a change
    ''' applies from the next success; zero or a negative value makes both Interval assignments
    ''' throw, which ends in ConnectionInactive and ChannelStartFail.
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
            ' Every branch is empty, so the result is _connected whatever ParentModule holds.
            Select Case ParentModule
                Case "ACAD"
                Case "AutoCIM"
                Case "AutoCIM Server Client"
                Case "Automation"
                Case "CimWinServH"
                Case "CimWinServLClient"
                Case "Cloudnest"
                Case "SolidCIM"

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
    ''' This is read once per instance. Only "1" turns tracing on; "0", any other value or a missing
    ''' value reads as False. The setter writes the registry and this field.
    ''' </summary>
    Private _DebugTrace As String = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\HMIServices", "DebugTrace", "0")
    Public Property DebugTrace As Boolean
        Get
            Dim RetVal As Boolean
            RetVal = False

            Select Case _DebugTrace
                Case "0"
                    RetVal = False
                Case "1"
                    RetVal = True
                Case Else
                    RetVal = False
            End Select
            Return RetVal
        End Get
        Set(value As Boolean)
            ' If the registry write throws, the field update below is skipped, so the cached value
            ' keeps its old state.
            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\HMIServices", "DebugTrace", "1")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\HMIServices", "DebugTrace", "0")
            End If
            _DebugTrace = If(value, "1", "0")
        End Set
    End Property

    Private _StopTimer As Boolean = False
    ''' <summary>
    ''' When True, a connect tick stops both timers instead of connecting and a heartbeat tick sends
    ''' nothing; ConnectToWCFTransmitter sets it back to False on each attempt.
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
    ''' Client Initialization Routine.
    ''' </summary>
    ''' <param name="serviceChannel">Transmit Service Channel Name for the Automic Server</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal serviceChannel As String, ByVal psAutomaticRecovery As Boolean, ByVal CallingModule As String, Optional ByVal psUseHeartBeat As Boolean = True, Optional ByVal psHeartBeatInterval As Integer = 15000, Optional ByVal deadHeartBeatThreshold As Integer = 20000)
        ' Only stores settings; no timer starts until StartTransmittingAsync is called.
        Dim MethodName As String = MethodBase.GetCurrentMethod().Name

        Try
            UseHeartBeat = psUseHeartBeat
            HeartBeatInterval = psHeartBeatInterval
            AutomaticRecovery = psAutomaticRecovery
            ParentModule = CallingModule
            clientServiceChannel = serviceChannel
            _DeadHeartBeatInterval = deadHeartBeatThreshold
            Try
                If DebugTrace Then objGlobalEventHandler.EventLog_ACIM_General_Log(MethodName, FileName, "Leaving method " & MethodName & " in " & FileName & ":" & ParentModule)
            Catch ex As Exception
                'Log Entry for AutoCim-To-Server Communication
            End Try

        Catch ex As Exception
            ' Same pattern as every method here: build the exception text, write it to the general
            ' exception log, and continue without rethrowing.
            Dim ExceptionInfo As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ExceptionInfo)
            Try
                If DebugTrace Then objGlobalEventHandler.EventLog_ACIM_General_Log(MethodName, FileName, "On Exception Leaving method " & MethodName & " in " & FileName & ":" & ParentModule)
            Catch exx As Exception
                'Log Entry for AutoCim-To-Server Communication
            End Try

        End Try

    End Sub

    Public Sub DisposeWCF(disposing As Boolean)
        
    End Sub


    ''' <summary>
    ''' Registers this instance as the IWCFACADCallbacks service so the server can call back over a
    ''' second pipe.
    ''' </summary>
    Public Sub InitializeServiceWireCallBackHost(HostServiceChannel As String)
        ' The previous attempt's host is closed first, so each instance keeps at most one open
        ' callback host.
        If NphostNameCallBack IsNot Nothing Then NphostNameCallBack.Close()
        NphostNameCallBack = New NamedPipes.NpHost(HostServiceChannel, logger, stats)
        NphostNameCallBack.AddService(Of IWCFACADCallbacks)(Me)
        NphostNameCallBack.Open()
    End Sub

    ''' <summary>
    ''' Returns at once; the actual connect runs later on the timer's thread through
    ''' tmConnection_Elapsed.
    ''' </summary>
    Public Sub StartTransmittingAsync()
        Dim MethodName As String = MethodBase.GetCurrentMethod().Name

        Try

            Try
                ' The first connect attempt happens 2500 ms after this call; later retries use 500
                ' ms, set in Handle_tmConnection_Elapsed_Event.
                tmConnection.Interval = 2500
                tmConnection.Start()    'This commences connecting to the WCF Service.
                _transmitting = True
            Catch ex As Exception
                ' Fallback builds a new timer and starts it, but leaves _transmitting as it was,
                ' so the offline notification stays gated off on this path.
                tmConnection = Nothing
                tmConnection = New System.Timers.Timer
                AddHandler tmConnection.Elapsed, AddressOf tmConnection_Elapsed
                tmConnection.Interval = 2500
                tmConnection.Start()
            End Try
            ' Raised on both the normal and the fallback path.
            RaiseEvent ClientOpen()
        Catch ex As Exception
            Dim ExceptionInfo As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ExceptionInfo)
            Try
                If DebugTrace Then objGlobalEventHandler.EventLog_ACIM_General_Log(MethodName, FileName, "On Exception Leaving method " & MethodName & " in " & FileName & ":" & ParentModule)
            Catch exx As Exception
                'Log Entry for AutoCim-To-Server Communication
            End Try

        End Try
    End Sub

    Public Sub StopTransmittingAsync(Optional StopRestart As Boolean = False)
        Dim MethodName As String = MethodBase.GetCurrentMethod().Name
        ' Set before the timers stop, so a tick already in flight sees it and stops both timers
        ' instead of reconnecting.
        StopTimer = StopRestart
        Try
            _transmitting = False
            tmheartbeat.Stop()
            tmConnection.Stop()
            ' VB's And evaluates both operands; StopMonitoring is attempted only with a client
            ' present and _connected True, and its errors are ignored so shutdown always
            ' continues.
            If Not WCFInterface Is Nothing And Connected Then
                Try
                    WCFInterface.Proxy.StopMonitoring()
                Catch ex As Exception
                End Try

            End If
            _connected = False
            RaiseEvent ConnectionInactive()
            Try
                If DebugTrace Then objGlobalEventHandler.EventLog_ACIM_General_Log(MethodName, FileName, "Leaving method " & MethodName & " in " & FileName & ":" & ParentModule)
            Catch ex As Exception
                'Log Entry for AutoCim-To-Server Communication
            End Try

        Catch ex As Exception
            Dim ExceptionInfo As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ExceptionInfo)
            Try
                If DebugTrace Then objGlobalEventHandler.EventLog_ACIM_General_Log(MethodName, FileName, "On Exception Leaving method " & MethodName & " in " & FileName & ":" & ParentModule)
            Catch exx As Exception
                'Log Entry for AutoCim-To-Server Communication
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Builds the client and callback host for one connect attempt; on error it only logs, so
    ''' WCFInterface keeps the previous client, or Nothing on the first try, and the following Proxy
    ''' call fails into ConnectToWCFTransmitter's handlers.
    ''' </summary>
    Protected Sub ReInitPipeFactory()
        Dim MethodName As String = MethodBase.GetCurrentMethod().Name
        Try
            Dim endpoint = New NamedPipes.NpEndPoint(clientServiceChannel, 50000)
            Dim cfactory As New NamedPipes.NpClient(Of IWCFAcad)(endpoint)
            ' For a channel named "Acad1" the callback host listens on "Acad1CallbackChannel".
            InitializeServiceWireCallBackHost(clientServiceChannel & "CallbackChannel")
            _connected = True
            ' Disposed after the swap, so a throw from a dead pipe still leaves the new client in use.
            Dim oldClient As NamedPipes.NpClient(Of IWCFAcad) = WCFInterface
            WCFInterface = cfactory
            If oldClient IsNot Nothing Then oldClient.Dispose()
        Catch ex As Exception
            Dim ExceptionInfo As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ExceptionInfo)
        End Try
    End Sub

    ''' <summary>
    ''' Overridable hook run when ChannelCollapsed is raised; the base class does nothing here.
    ''' </summary>
    Protected Overridable Sub ChannelFaulted() Handles Me.ChannelCollapsed
    End Sub

    ''' <summary>
    ''' Timer Callback for sending Heartbeat events to the AutoCIM Server to Ensure Connection Status is Maintained.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>On the Client Side this will end up raising the Connection Active Event if the connection is active and operating.</remarks>
    Protected Overridable Sub tmHeartBeatTimer_Tick(sender As Object, e As System.EventArgs) Handles tmheartbeat.Elapsed
        ' Each tick sends at most one heartbeat; the next tick exists only if
        ' ProcessSendHeartBeatEvent rearms the timer after success.
        Dim MethodName As String = MethodBase.GetCurrentMethod().Name
        Try
            ' Stopped first so a slow send cannot overlap another tick.
            tmheartbeat.Stop()
            If Not StopTimer Then ProcessSendHeartBeatEvent()
        Catch ex As Exception
            Dim ExceptionInfo As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ExceptionInfo)
        End Try
    End Sub

    ''' <summary>
    ''' Passing the current StopTimer keeps its value unchanged while the cycle stops, and
    ''' StartTransmittingAsync then schedules a new connect attempt.
    ''' </summary>
    Private Sub BravinorWCFClient_ChannelStartFail() Handles Me.ChannelStartFail
        Dim MethodName As String = MethodBase.GetCurrentMethod().Name

        Try
            StopTransmittingAsync(StopTimer)
            StartTransmittingAsync()
        Catch ex As Exception
            Dim ExceptionInfo As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ExceptionInfo)
        End Try

    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
    End Sub

    ''' <summary>
    ''' Runs the blocking pipe calls on the thread pool; the lambda and the function both return the
    ''' shared RetVal, which stays False unless contact succeeds.
    ''' </summary>
    Private Async Function ConnectToWCFTransmitter() As Task(Of Boolean)
        Dim MethodName As String = MethodBase.GetCurrentMethod().Name
        Dim RetVal As Boolean = False
        Await Task.Run(Function()
                           Try
                               ' Cleared first so that the ChannelStartFail handler, called on
                               ' failure below, passes False on and the restarted timer keeps
                               ' running.
                               StopTimer = False
                               ReInitPipeFactory()
                               If WCFInterface.Proxy.AttemptContact() Then
                                   HostNotifiedChannelShutdown = False
                                   _HostID = WCFInterface.Proxy.GetProcessID()
                                   _LastHeartBeatSent = Now
                                   ' ProcessSendHeartBeatEvent is an Async Sub, so it is not
                                   ' awaited; RetVal becomes True even if that first heartbeat
                                   ' later fails.
                                   ProcessSendHeartBeatEvent()
                                   RetVal = True
                               Else
                                   ' Example: after an accepted heartbeat, with transmission on
                                   ' and no host shutdown notice, the first refused contact raises
                                   ' ConnectionServerOffline and clears the two flags, so later
                                   ' refusals stay silent.
                                   If _FirstHeartBeatAfterError And _FirstHeartBeatSent And _ConnectionPreviouslyEstablished And Transmitting And Not HostNotifiedChannelShutdown Then
                                       _ConnectionPreviouslyEstablished = False
                                       _FirstHeartBeatAfterError = False
                                       HostNotifiedChannelShutdown = False
                                       RaiseEvent ConnectionServerOffline()
                                   End If
                                   RetVal = False
                               End If
                           Catch ex As ObjectDisposedException
                               ' Only the event is raised; nothing is logged and RetVal stays
                               ' False, so the caller retries after 500 ms.
                               RaiseEvent ObjectHasBeenDisposedException()
                           Catch ex As CommunicationObjectFaultedException
                               Dim ExceptionInfo As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
                               ' The Automation module gets a posted notification instead of an
                               ' exception log entry.
                               If ParentModule = "Automation" Then
                                   objGlobalEventHandler.EventLog_ACIM_Post_Notification("The Automation/AutoCIM Communication Object Faulted")
                               Else
                                   objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ExceptionInfo)
                               End If
                               RetVal = False
                           Catch ex As CommunicationObjectAbortedException
                               Dim ExceptionInfo As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
                               If ParentModule = "Automation" Then
                                   objGlobalEventHandler.EventLog_ACIM_Post_Notification("The Automation/AutoCIM Communication Object Aborted")
                               Else
                                   objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ExceptionInfo)
                               End If
                               RetVal = False
                           Catch ex As EndpointNotFoundException
                               Dim ExceptionInfo As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
                               objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ExceptionInfo)
                               ' ChannelStartFail restarts the transmit cycle through
                               ' BravinorWCFClient_ChannelStartFail.
                               RaiseEvent ChannelStartFail()
                               ' After the restart handler returns,
                               ' Handle_tmConnection_Elapsed_Event sets the interval to 500 and
                               ' starts the timer, so the retry follows the shorter interval.
                               RetVal = False
                           Catch ex As Exception
                               Dim ExceptionInfo As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
                               objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ExceptionInfo)
                               ' Also reached when WCFInterface is Nothing because
                               ' ReInitPipeFactory failed, so that case also restarts the cycle.
                               RaiseEvent ChannelStartFail()
                               RetVal = False
                           End Try
                           Return RetVal
                       End Function)
        Return RetVal
    End Function

    ''' <summary>
    ''' Async Sub: callers cannot await it or see its errors; every failure is handled inside and
    ''' reported through events.
    ''' </summary>
    Protected Overridable Async Sub ProcessSendHeartBeatEvent()
        Dim MethodName As String
        ' Stopped whether or not heartbeats are enabled, so with UseHeartBeat False the timer
        ' stays idle.
        tmheartbeat.Stop()
        If UseHeartBeat Then
            MethodName = MethodBase.GetCurrentMethod().Name
            Await Task.Run(Sub()
                               Try
                                   ' ParentModule is sent as the identity of the module sending
                                   ' the heartbeat.
                                   WCFInterface.Proxy.SendHeartBeat(ParentModule)
                                   _LastHeartBeatSent = Now
                                   _ConnectionPreviouslyEstablished = True
                                   If Not _FirstHeartBeatSent Then _FirstHeartBeatSent = True
                                   RaiseEvent HeartBeatSuccess()
                                   Try
                                       ' Rearmed only after success, so each accepted heartbeat
                                       ' schedules exactly one next tick.
                                       tmheartbeat.Interval = HeartBeatInterval
                                       tmheartbeat.Start()
                                   Catch ex As Exception
                                       tmheartbeat = New System.Timers.Timer
                                       AddHandler tmheartbeat.Elapsed, AddressOf tmHeartBeatTimer_Tick
                                       tmheartbeat.Interval = HeartBeatInterval
                                       tmheartbeat.Start()
                                   End Try
                               Catch ex As CommunicationObjectFaultedException
                                   ' A failed heartbeat marks the link inactive and raises
                                   ' ChannelStartFail, which stops and restarts the connect cycle;
                                   ' the heartbeat timer is not rearmed here.
                                   RaiseEvent ConnectionInactive()
                                   RaiseEvent ChannelStartFail()
                                   If ParentModule = "Automation" Then
                                       objGlobalEventHandler.EventLog_ACIM_Post_Notification("The Automation/AutoCIM Communication Object Aborted while processing a heartbeat")
                                   Else
                                       ' Unlike the other handlers, this entry uses the assembly
                                       ' name and module text instead of ParentModule and the type
                                       ' name.
                                       Dim ExceptionInfo As String = objGlobalEventHandler.RecordExceptionInfo(ex, My.Application.Info.AssemblyName, MethodName, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString())
                                       objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString(), ExceptionInfo)
                                   End If
                               Catch ex As Exception
                                   Dim ExceptionInfo As String
                                   RaiseEvent ConnectionInactive()
                                   RaiseEvent ChannelStartFail()
                                   ExceptionInfo = objGlobalEventHandler.RecordExceptionInfo(ex, My.Application.Info.AssemblyName, MethodName, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString())
                                   objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString(), ExceptionInfo)
                               End Try
                           End Sub)
        End If
    End Sub

    ''' <summary>
    ''' Async Sub timer handler; its own Try catches what the awaited work throws, since nothing
    ''' else would observe it.
    ''' </summary>
    Protected Overridable Async Sub tmConnection_Elapsed(sender As Object, e As System.Timers.ElapsedEventArgs) Handles tmConnection.Elapsed
        Dim MethodName As String = MethodBase.GetCurrentMethod().Name
        Try
            ' A stop request stops both timers here instead of attempting a connection.
            If StopTimer Then
                tmConnection.Stop()
                tmheartbeat.Stop()
            Else
                Await Handle_tmConnection_Elapsed_Event()
            End If
        Catch ex As Exception
            Dim ExceptionInfo As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ExceptionInfo)
        End Try
    End Sub

    ''' <summary>
    ''' One connect attempt per tick; success leaves tmConnection stopped, and heartbeats then keep
    ''' the link alive.
    ''' </summary>
    Protected Overridable Async Function Handle_tmConnection_Elapsed_Event() As Task(Of Boolean)
        Dim MethodName As String = MethodBase.GetCurrentMethod().Name
        ' Stopped before the await so ticks cannot overlap while a connect attempt is still
        ' running.
        tmConnection.Stop()
        Try
            If Await ConnectToWCFTransmitter() Then
                _connected = True
            Else
                _connected = False
                ' Failed attempts retry every 500 ms until contact succeeds or StopTimer ends the
                ' loop.
                tmConnection.Interval = 500
                tmConnection.Start()
            End If
        Catch ex As Exception
            Dim ExceptionInfo As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, MethodName, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, ExceptionInfo)
        End Try
    End Function
End Class
