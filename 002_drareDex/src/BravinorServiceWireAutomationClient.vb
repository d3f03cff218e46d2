' Keeps a ServiceWire named-pipe client connected to an automation host: it retries until contact
' succeeds, then keeps the link alive with heartbeats. StartTransmittingAsync starts tmConnection.
' Each tick stops that timer, rebuilds the client and callback host in ReInitPipeFactory and calls
' AttemptContact on a thread-pool thread. On failure it restarts the timer at 500 ms; on success
' it leaves the timer stopped and sends the first heartbeat. Each successful heartbeat re-arms
' tmheartbeat, and that timer's tick sends the next one. Heartbeat failures and most connect
' exceptions raise ChannelStartFail, which this class handles by stopping and restarting
' transmission. StopTimer, Connected and the heartbeat flags are shared by timer callbacks that
' run on thread-pool threads.
Imports ServiceWire.NamedPipes
Imports System.ServiceModel
Imports System.Threading
Imports Microsoft.Win32
Imports ServiceWire
Imports System.Linq.Expressions
Imports System.Reflection
Imports System.Reflection.MethodBase

''' <summary>
''' Derived classes supply CreateChannel, which the constructor calls.
''' InitializeServiceWireCallBackHost registers this instance as the IWCFAutomationCallbacks
''' service, so the concrete type is expected to implement that interface for the registration to
''' work.
''' </summary>
Public MustInherit Class BravinorServiceWireAutomationClient
    Implements IDisposable

    ''' <summary>
    ''' Backing store for Connected. ReInitPipeFactory sets it True as soon as a new client object
    ''' exists, before any contact is tried. A failed attempt or StopTransmittingAsync sets it back
    ''' to False.
    ''' </summary>
    Protected _connected As Boolean = False
    ''' <summary>
    ''' True once StartTransmittingAsync has started the connection timer and False after
    ''' StopTransmittingAsync. It is one of the conditions for raising ConnectionServerOffline.
    ''' </summary>
    Protected _transmitting As Boolean = False

    ''' <summary>
    ''' Pipe name for the ServiceWire endpoint; the callback host uses this name with
    ''' CallbackChannel appended.
    ''' </summary>
    Protected clientServiceChannel As String = ""
    ''' <summary>
    ''' Evaluated in the base-class initializer, so it holds this base class's name even for derived
    ''' instances; it is used only in debug trace messages.
    ''' </summary>
    Private FileName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
    ''' <summary>
    ''' This default is always replaced in the constructor, whose optional argument defaults to
    ''' 15000 ms.
    ''' </summary>
    Private _HeartBeatInterval As Integer = 7500
    Private _DeadHeartBeatInterval As Integer = 0
    Private _UseHeartBeat As Boolean = True
    Private nHeartBeatCount As Double = 0
    ''' <summary>
    ''' Set on a successful contact and again after every successful heartbeat.
    ''' </summary>
    Private _LastHeartBeatSent As DateTime
    ''' <summary>
    ''' Stays False until the first heartbeat succeeds; ConnectionServerOffline is only raised after
    ''' that.
    ''' </summary>
    Private _FirstHeartBeatSent As Boolean = False
    ''' <summary>
    ''' Starts True and is cleared the first time ConnectionServerOffline is raised. Nothing in this
    ''' class sets it back, so that event is raised at most once per instance.
    ''' </summary>
    Private _FirstHeartBeatAfterError As Boolean = True
    ''' <summary>
    ''' Cleared when ConnectionServerOffline is raised and set again by each successful heartbeat.
    ''' </summary>
    Private _ConnectionPreviouslyEstablished As Boolean = True

    Private Property AutomaticRecovery As Boolean '( If we lose the connection and the ServiceHost remains online, then we'll continue to retry connection intermittently. Otherwise, the client app will remain offline forever ) 

    Private ParentModule As String = ""

    Property HostID As Integer = 0

    ''' <summary>
    ''' Read by the failed-contact branch of ConnectToWCFTransmitter: while True,
    ''' ConnectionServerOffline is not raised. Each successful contact clears it.
    ''' </summary>
    Protected HostNotifiedChannelShutdown As Boolean = False
    ''' <summary>
    ''' Replaced on every connection attempt by ReInitPipeFactory, which disposes the previous
    ''' client after the swap.
    ''' </summary>
    Protected Property WCFInterface As NpClient(Of IWCFAutomation)
    ''' <summary>
    ''' Points at WCFInterface after AttemptContact succeeds.
    ''' </summary>
    Protected Property commands As NpClient(Of IWCFAutomation)

    ''' <summary>
    ''' Drives connection attempts: the first tick comes 2500 ms after StartTransmittingAsync, then
    ''' 500 ms passes between failed attempts, and the timer stays stopped once connected. Elapsed
    ''' is raised on thread-pool threads because no SynchronizingObject is set here.
    ''' </summary>
    Protected WithEvents tmConnection As New System.Timers.Timer
    ''' <summary>
    ''' Re-armed only after a successful heartbeat, so a failed send ends the heartbeat chain until
    ''' the next successful contact.
    ''' </summary>
    Protected WithEvents tmheartbeat As New System.Timers.Timer

    Public Property AutomaticRestart As Boolean
    Private logger As Logger
    Private stats As Stats

    Public Event EventContactReceived(psMessage As String)
    Public Event EventSendingMessage(psMessage As String)
    Event ChannelCollapsed()
    ''' <summary>
    ''' Handled inside this class by BravinorWCFClient_ChannelStartFail, so raising it restarts the
    ''' connection loop.
    ''' </summary>
    Event ChannelStartFail()
    Event ChannelClosed()
    Event AutomaticHeartBeatFail()
    Event HeartBeatSuccess()
    Public Event ConnectionActive()
    Public Event ConnectionInactive()
    Public Event ConnectionServerOffline()
    Public Event ClientOpen()
    ''' <summary>
    ''' Raised when an attempt hits ObjectDisposedException; that attempt then reports failure and
    ''' is retried after 500 ms.
    ''' </summary>
    Public Event ObjectHasBeenDisposedException()

    ''' <summary>
    ''' Callback host on the service channel name plus CallbackChannel; it is closed and rebuilt on
    ''' every connection attempt.
    ''' </summary>
    Public NphostNameCallBack As NpHost


    Protected Sub RaiseConnectionActiveEvent()
        RaiseEvent ConnectionActive()
    End Sub
    Protected Sub RaiseConnectionInactiveEvent()
        RaiseEvent ConnectionInactive()
    End Sub

    ''' <summary>
    ''' Read once when the instance is created. If the value is absent, "0" is used. The DebugTrace
    ''' setter writes the registry and this field.
    ''' </summary>
    Private _DebugTrace As String = Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\HMIServices", "DebugTrace", "0")

    Public Property UseHeartBeat() As Boolean
        Get
            Return Me._UseHeartBeat
        End Get
        Set(ByVal value As Boolean)
            Me._UseHeartBeat = value
        End Set
    End Property

    Public Property HeartBeatInterval() As Integer
        Get
            Return Me._HeartBeatInterval
        End Get
        Set(ByVal value As Integer)
            Me._HeartBeatInterval = value
        End Set
    End Property
    Private _connected1 As Boolean

    Public Property Connected As Boolean
        Get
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
        Set(ByVal value As Boolean)
            _connected = value
        End Set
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
    Public ReadOnly Property LastHeartBeatSent As DateTime
        Get
            Return _LastHeartBeatSent
        End Get
    End Property
    ''' <summary>
    ''' Only the cached string 1 reads as True; 0, any other text or a missing registry key all read
    ''' as False.
    ''' </summary>
    Public Property DebugTrace() As Boolean
        Get
            Dim bDebugTrace = False
            If _DebugTrace = "0" Then
                bDebugTrace = False
            ElseIf _DebugTrace = "1" Then
                bDebugTrace = True
            Else
                bDebugTrace = False
            End If

            Return bDebugTrace
        End Get
        Set(ByVal bDebugTrace As Boolean)
            ' Writes the machine-wide registry value, which needs write access to
            ' HKEY_LOCAL_MACHINE. The cached field is updated only after the write, so a write
            ' that throws leaves the getter's result unchanged.
            If bDebugTrace = True Then
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\HMIServices", "DebugTrace", "1")
            Else
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\HMIServices", "DebugTrace", "0")
            End If
            _DebugTrace = If(bDebugTrace, "1", "0")

        End Set
    End Property

    ''' <summary>
    ''' Set by StopTransmittingAsync and cleared at the start of each ConnectToWCFTransmitter
    ''' attempt. While True, a connection tick stops both timers without connecting, and a heartbeat
    ''' tick sends nothing.
    ''' </summary>
    Public Property StopTimer As Boolean = False

    ''' <summary>
    ''' Stores the settings and then calls the derived CreateChannel. Because this runs inside the
    ''' base constructor, the override executes before the derived class's field initializers and
    ''' constructor body. Nothing is started here; StartTransmittingAsync begins the connection
    ''' loop. Exceptions, including any from CreateChannel, are logged and swallowed, so
    ''' construction completes regardless.
    ''' </summary>
    Public Sub New(serviceChannel As String, psAutomaticRecovery As Boolean, CallingModule As String, Optional psUseHeartBeat As Boolean = True, Optional psHeartBeatInterval As Integer = 15000, Optional deadHeartBeatThreshold As Integer = 20000)
        Dim CurrentMethod As String = GetCurrentMethod.Name

        Try

            UseHeartBeat = psUseHeartBeat
            HeartBeatInterval = psHeartBeatInterval
            AutomaticRecovery = psAutomaticRecovery
            ParentModule = CallingModule
            clientServiceChannel = serviceChannel
            _DeadHeartBeatInterval = deadHeartBeatThreshold
            CreateChannel(clientServiceChannel)

        Catch ex As Exception
            Dim sProcName As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name)

            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name, sProcName)

        End Try
    End Sub


    Sub DisposeWCF(ByVal disposing As Boolean)

    End Sub

    ''' <summary>
    ''' Closes any previous callback host before opening a new one, so repeated attempts do not
    ''' leave earlier listeners open. For a service channel named Pipe1, ReInitPipeFactory makes
    ''' this host listen on Pipe1CallbackChannel.
    ''' </summary>
    Public Sub InitializeServiceWireCallBackHost(HostServiceChannel As String)

        If NphostNameCallBack IsNot Nothing Then NphostNameCallBack.Close()
        NphostNameCallBack = New NpHost(HostServiceChannel, logger, stats, Nothing, Nothing)
        NphostNameCallBack.AddService(Of IWCFAutomationCallbacks)(Me)
        NphostNameCallBack.Open()

    End Sub
    ''' <summary>
    ''' Starts the connection timer, so the first attempt comes about 2500 ms later, not
    ''' immediately. It does not clear StopTimer. After StopTransmittingAsync(True), the first tick
    ''' therefore only stops both timers again.
    ''' </summary>
    Public Sub StartTransmittingAsync()
        Dim CurrentMethod As String = GetCurrentMethod.Name

        Try

            Try
                tmConnection.Interval = 2500
                tmConnection.Start()

                _transmitting = True

            Catch ex As Exception
                ' If the existing timer cannot be started, it is replaced by a new one with the
                ' same interval.
                tmConnection = Nothing
                tmConnection = New System.Timers.Timer
                AddHandler tmConnection.Elapsed, AddressOf tmConnection_Elapsed
                tmConnection.Interval = 2500
                tmConnection.Start()
            End Try

            ' ClientOpen is raised once the timer starts, before any connection exists.
            RaiseEvent ClientOpen()
        Catch ex As Exception

            Dim sProcName As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name)

            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name, sProcName)

            Try
                If DebugTrace Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "On Exception Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
            Catch exInner As Exception
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Stores StopRestart in StopTimer and stops both timers. It then asks the host to stop
    ''' monitoring when a client exists and Connected is True, ignoring errors from that call so the
    ''' local state is still reset. With the default argument StopTimer is cleared, so a later
    ''' StartTransmittingAsync reconnects normally.
    ''' </summary>
    Public Sub StopTransmittingAsync(Optional StopRestart As Boolean = False)
        Dim CurrentMethod As String = GetCurrentMethod.Name

        StopTimer = StopRestart

        Dim bDebug As Boolean = DebugTrace
        Try

            _transmitting = False
            tmheartbeat.Stop()
            tmConnection.Stop()

            ' And evaluates both operands. Connected can be True right after ReInitPipeFactory
            ' even when contact failed, so StopMonitoring may be attempted on a client that never
            ' answered.
            If (WCFInterface IsNot Nothing) And Connected Then
                Try
                    WCFInterface.Proxy.StopMonitoring()
                Catch ex As Exception
                End Try
            End If
            Connected = False
            ' ConnectionInactive is raised whether or not a connection existed.
            RaiseEvent ConnectionInactive()
            Try
                If DebugTrace Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
            Catch exInner As Exception
            End Try

        Catch Ex As Exception
            Dim sProcName As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(Ex, ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name, sProcName)

            Try
                If DebugTrace Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(CurrentMethod, FileName, "On Exception Leaving method " & CurrentMethod & " in " & FileName & ":" & ParentModule)
            Catch exInner As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Builds a fresh endpoint, client and callback host for the service channel, then marks
    ''' Connected before any contact is tried. Exceptions are logged and swallowed, and WCFInterface
    ''' stays as it was. On the first attempt that is Nothing, so the Proxy access in
    ''' ConnectToWCFTransmitter throws, and its general handler turns that into ChannelStartFail.
    ''' </summary>
    Protected Sub ReInitPipeFactory()
        Dim CurrentMethod As String = GetCurrentMethod.Name
        Try

            Dim pipeFactory As New NpEndPoint(clientServiceChannel, 50000)
            Dim newProxy As New NpClient(Of IWCFAutomation)(pipeFactory, Nothing, Nothing)
            InitializeServiceWireCallBackHost(clientServiceChannel & "CallbackChannel")
            Connected = True
            ' Disposed after the swap, so a throw from a dead pipe still leaves the new client in use.
            Dim oldClient As NpClient(Of IWCFAutomation) = WCFInterface
            WCFInterface = newProxy
            If oldClient IsNot Nothing Then oldClient.Dispose()

        Catch ex As Exception
            Dim sProcName As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name, sProcName)

        End Try
    End Sub

    ''' <summary>
    ''' Overridable hook bound to ChannelCollapsed; the base implementation does nothing.
    ''' </summary>
    Protected Overridable Sub ChannelFaulted() Handles Me.ChannelCollapsed

    End Sub

    ''' <summary>
    ''' Stops the timer first because System.Timers.Timer repeats by default.
    ''' ProcessSendHeartBeatEvent re-arms it only after a send succeeds, so each send finishes
    ''' before the next tick is scheduled.
    ''' </summary>
    Protected Overridable Sub tmHeartBeatTimer_Tick(sender As Object, e As EventArgs) Handles tmheartbeat.Elapsed
        Dim CurrentMethod As String = GetCurrentMethod.Name

        Try

            tmheartbeat.Stop()

            If StopTimer = False Then

                ProcessSendHeartBeatEvent()
            End If

        Catch ex As Exception
            Dim sProcName As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name, sProcName)
        End Try
    End Sub
    ''' <summary>
    ''' Recovery path for failed connects and heartbeats. It stops the timers and marks the link
    ''' inactive while keeping the current StopTimer value, then restarts the 2500 ms connection
    ''' timer. RaiseEvent runs this synchronously on the thread that raised the event.
    ''' </summary>
    Private Sub BravinorWCFClient_ChannelStartFail() Handles Me.ChannelStartFail
        Dim CurrentMethod As String = GetCurrentMethod.Name

        Try
            StopTransmittingAsync(StopTimer)
            StartTransmittingAsync()

        Catch ex As Exception
            Dim sProcName As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name, sProcName)
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose


    End Sub

    ''' <summary>
    ''' Runs one connection attempt on a thread-pool thread and reports whether AttemptContact
    ''' succeeded. On success it records the host's process ID as HostID, points commands at the new
    ''' client and sends the first heartbeat, which starts the heartbeat chain. Faulted and aborted
    ''' channel exceptions only log and return False, so the caller retries in 500 ms.
    ''' Endpoint-not-found and any other exception also raise ChannelStartFail, which restarts the
    ''' loop before the False result reaches the caller.
    ''' </summary>
    Private Async Function ConnectToWCFTransmitter() As Task(Of Boolean)
        Dim CurrentMethod As String = GetCurrentMethod.Name

        Dim bConnected = Await Task.Run(Of Boolean)(Function()
                                                        Dim bret As Boolean = False
                                                        Try

                                                            ' Clears any stop request so that this attempt, and
                                                            ' the heartbeats it starts, are not suppressed.
                                                            StopTimer = False
                                                            ReInitPipeFactory()

                                                            If ParentModule = "Automation" Or ParentModule = "ACAD" Then
                                                            End If

                                                            If WCFInterface.Proxy.AttemptContact() Then
                                                                commands = WCFInterface

                                                                If ParentModule = "Automation" Or ParentModule = "ACAD" Then

                                                                End If
                                                                HostNotifiedChannelShutdown = False
                                                                _HostID = WCFInterface.Proxy.GetProcessID()
                                                                _LastHeartBeatSent = DateAndTime.Now
                                                                ' Not awaited: it is an Async Sub, so the heartbeat
                                                                ' send carries on by itself while this attempt
                                                                ' returns True.
                                                                ProcessSendHeartBeatEvent()
                                                                bret = True
                                                            Else
                                                                If ParentModule = "Automation" Or ParentModule = "ACAD" Then
                                                                End If

                                                                ' Offline is reported only when the host stops
                                                                ' answering after a heartbeat has succeeded, while
                                                                ' transmitting and without a shutdown notice from
                                                                ' the host.
                                                                If (_FirstHeartBeatAfterError And _FirstHeartBeatSent And _ConnectionPreviouslyEstablished And Transmitting And (HostNotifiedChannelShutdown = False)) Then
                                                                    _ConnectionPreviouslyEstablished = False
                                                                    _FirstHeartBeatAfterError = False
                                                                    HostNotifiedChannelShutdown = False
                                                                    RaiseEvent ConnectionServerOffline()
                                                                End If
                                                                bret = False
                                                            End If

                                                        Catch ex As ObjectDisposedException

                                                            RaiseEvent ObjectHasBeenDisposedException()
                                                        Catch ex As ServiceModel.CommunicationObjectFaultedException
                                                            If ParentModule = "Automation" Or ParentModule = "ACAD" Then
                                                            End If
                                                            Dim sProcName As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name)

                                                            ' The Automation module posts a notification instead
                                                            ' of writing the general exception log entry.
                                                            If ParentModule = "Automation" Then
                                                                ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_Post_Notification("The Automation/AutoCIM Communication Object Faulted")
                                                            Else
                                                                ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name, sProcName)
                                                            End If

                                                            bret = False
                                                        Catch ex As ServiceModel.CommunicationObjectAbortedException
                                                            If ParentModule = "Automation" Or ParentModule = "ACAD" Then
                                                            End If

                                                            Dim sProcName As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name)

                                                            If ParentModule = "Automation" Then
                                                                ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_Post_Notification("The Automation/AutoCIM Communication Object Aborted")
                                                            Else
                                                                ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name, sProcName)
                                                            End If

                                                            bret = False
                                                        Catch ex As ServiceModel.EndpointNotFoundException
                                                            If ParentModule = "Automation" Or ParentModule = "ACAD" Then
                                                            End If

                                                            Dim sProcName As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name)

                                                            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name, sProcName)

                                                            ' Example with the host pipe missing:
                                                            ' ChannelStartFail stops the timers and restarts
                                                            ' tmConnection at 2500 ms. The caller then sets
                                                            ' Interval to 500 on the running timer, which
                                                            ' restarts its countdown, so the next attempt comes
                                                            ' about 500 ms later.
                                                            RaiseEvent ChannelStartFail()
                                                            bret = False
                                                        Catch ex As Exception
                                                            If ParentModule = "Automation" Or ParentModule = "ACAD" Then
                                                            End If

                                                            Dim sProcName As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name)
                                                            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name, sProcName)
                                                            RaiseEvent ChannelStartFail()
                                                            bret = False
                                                        End Try
                                                        Return bret
                                                    End Function)
        Return bConnected

    End Function

    ''' <summary>
    ''' Async Sub, so callers cannot await it or see its failures. It stops the heartbeat timer
    ''' first. When UseHeartBeat is False nothing is sent and the timer stays stopped, so after
    ''' connecting this class no longer checks the link. Otherwise the send runs on a thread-pool
    ''' thread. Success updates the timestamps and flags, raises HeartBeatSuccess and re-arms the
    ''' timer for HeartBeatInterval ms. With the 15000 ms default, heartbeats are therefore spaced
    ''' 15 s plus the send time.
    ''' </summary>
    Protected Overridable Async Sub ProcessSendHeartBeatEvent()
        Dim CurrentMethod As String = GetCurrentMethod.Name

        tmheartbeat.Stop()

        If UseHeartBeat Then
            Await Task.Run(Sub()

                               Try
                                   WCFInterface.Proxy.SendHeartBeat(ParentModule)

                                   _LastHeartBeatSent = DateAndTime.Now
                                   _ConnectionPreviouslyEstablished = True

                                   If Not _FirstHeartBeatSent Then
                                       _FirstHeartBeatSent = True

                                   End If
                                   RaiseEvent HeartBeatSuccess()

                                   Try
                                       tmheartbeat.Interval = HeartBeatInterval
                                       tmheartbeat.Start()
                                   Catch exb As Exception
                                       ' Fallback when the existing timer cannot be restarted: a
                                       ' new timer is created with the same interval.
                                       tmheartbeat = New System.Timers.Timer
                                       AddHandler tmheartbeat.Elapsed, AddressOf tmHeartBeatTimer_Tick
                                       tmheartbeat.Interval = HeartBeatInterval
                                       tmheartbeat.Start()
                                   End Try


                               Catch ex As ServiceModel.CommunicationObjectFaultedException
                                   ' A failed heartbeat marks the link inactive and raises
                                   ' ChannelStartFail, which restarts the connection loop; the
                                   ' heartbeat timer is not re-armed on this path.
                                   RaiseEvent ConnectionInactive()
                                   RaiseEvent ChannelStartFail()

                                   If ParentModule = "Automation" Then
                                       ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_Post_Notification("The Automation/AutoCIM Communication Object Aborted while processing a heartbeat")
                                   Else
                                       ' RecordExceptionInfo receives the assembly and module
                                       ' names here, rather than ParentModule and the type name
                                       ' used by the other handlers.
                                       Dim sProcName As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, My.Application.Info.AssemblyName, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString())
                                       ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString(), sProcName)

                                   End If
                               Catch ex As Exception

                                   RaiseEvent ConnectionInactive()
                                   RaiseEvent ChannelStartFail()

                                   Dim sProcName As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, My.Application.Info.AssemblyName, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString())
                                   ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, System.Reflection.MethodBase.GetCurrentMethod().Module.ToString(), sProcName)

                               End Try


                           End Sub)

        End If
    End Sub

    ''' <summary>
    ''' Async Sub timer handler. On a stop request it halts both timers and does nothing else;
    ''' otherwise it runs one connection attempt. Exceptions are logged here because an Async Sub
    ''' has no caller to receive them.
    ''' </summary>
    Protected Overridable Async Sub tmConnection_Elapsed(sender As Object, e As System.Timers.ElapsedEventArgs) Handles tmConnection.Elapsed
        Dim CurrentMethod As String
        Try
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod().Name

            If StopTimer = True Then
                tmConnection.Stop()
                tmheartbeat.Stop()
            Else
                Try

                    Await Handle_tmConnection_Elapsed_Event()


                Catch ex As Exception
                    Dim sProcName As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name)
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name, sProcName)

                End Try
            End If

        Catch ex As Exception
            Dim sProcName As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name, sProcName)

        End Try

    End Sub

    ''' <summary>
    ''' Stops the timer before awaiting the attempt, so another tick cannot start a second attempt
    ''' while a slow one runs. On success the timer stays stopped, and only ChannelStartFail or
    ''' StartTransmittingAsync starts it again; on failure it retries after 500 ms. Example with the
    ''' host offline from the start: the first attempt runs at about 2.5 s, then one every 500 ms
    ''' plus each attempt's own duration.
    ''' </summary>
    Protected Overridable Async Function Handle_tmConnection_Elapsed_Event() As Task(Of Boolean)
        Dim CurrentMethod As String
        Dim bConnected As Boolean
        Try
            CurrentMethod = System.Reflection.MethodBase.GetCurrentMethod().Name
            tmConnection.Stop()

            Try
                bConnected = Await ConnectToWCFTransmitter()
                If (bConnected = True) Then
                    Connected = True

                Else
                    Connected = False
                    tmConnection.Interval = 500
                    tmConnection.Start()
                End If

            Catch ex As Exception
                Dim sProcName As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name)
                ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name, sProcName)

            End Try

        Catch ex As Exception
            Dim sProcName As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, CurrentMethod, GetCurrentMethod.DeclaringType.Name, sProcName)
        End Try
    End Function

    ''' <summary>
    ''' Called from the constructor with the service channel, before the derived class's own
    ''' initialization has run.
    ''' </summary>
    Protected MustOverride Sub CreateChannel(ServiceChannel As String)


End Class
