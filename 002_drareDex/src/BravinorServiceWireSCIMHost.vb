' Provides an abstract base for a WCF service host that tracks whether its client link is alive,
' answering most IWCFBase operations with fixed replies and reporting state changes through
' events. Each SendHeartBeat call records the time of the beat on a background task and raises
' AutomaticHeartBeatFail when the gap since the previous beat is longer than the dead interval.
' StopWCFTransmitter, StopMonitoring and ClientInitiatedHostShutdown clear the connected flag and
' raise ConnectionInactive. The stop path also bumps a session counter, so beat tasks queued
' before the stop are discarded. Heartbeat state is shared between callers and these tasks under
' one lock, and a cached registry flag decides whether diagnostic messages are logged.
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Threading
Imports System.Reflection
Imports System.ComponentModel
Imports System.Diagnostics.Eventing
Imports System.Net.Sockets

Imports System.Security
Imports System.Security.Permissions



Imports Microsoft.Win32
Imports drareDex.ServiceDataContracts
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports rcCimHealth_Public_Interface



Public MustInherit Class BravinorServiceWireSCIMHost
    'Create our instance variables

    Implements IWCFBase
    ''' <summary>
    ''' Evaluated in a field initializer, so it names this base class even when the instance is a
    ''' subclass; log entries use it as the file label.
    ''' </summary>
    Dim FileName As String = System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name
    ''' <summary>
    ''' Read from the registry once, when the instance is built, with "0" as the default, so later
    ''' registry changes made elsewhere are not seen by this instance.
    ''' </summary>
    Dim _DebugTrace As String = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\CIM-TECH.COM\Applications\HMIServices", "DebugTrace", "0"))
    Dim _connected As Boolean = False
    Protected _transmitting As Boolean = False
    Dim _ParentModule As String
    Protected hostServiceChannel As String = ""
    Dim _LastHeartBeatReceived As DateTime
    Dim firstHeartBeatReceived As Boolean = False
    ''' <summary>
    ''' Guards _heartBeatSession, _LastHeartBeatReceived and firstHeartBeatReceived between
    ''' concurrent beat tasks and the stop path.
    ''' </summary>
    Private ReadOnly _heartBeatLock As New Object
    ''' <summary>
    ''' Generation counter: StopWCFTransmitter increments it, and a beat task that captured an older
    ''' value exits without touching any state.
    ''' </summary>
    Private _heartBeatSession As Integer = 0
    ''' <summary>
    ''' Longest allowed gap between two beats, in milliseconds (two minutes).
    ''' </summary>
    Private _DeadHeartBeatInterval As Integer = 120000
    Dim _concurrencyMode As ConcurrencyModeEnum = ConcurrencyModeEnum.Concurrency_Mode_Default

    Public Property DebugTrace() As Boolean
        Get
            Dim bResult As Boolean = False
            ' Only the exact string "1" counts as enabled; "0", any other text or an empty value
            ' all read as False.
            If _DebugTrace = "0" Then
                bResult = False
            ElseIf _DebugTrace = "1" Then
                bResult = True
            Else
                bResult = False
            End If

            Return bResult
        End Get
        Set(ByVal value As Boolean)
            'Just force the value into the registry.
            If value = True Then
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\CIM-TECH.COM\Applications\HMIServices", "DebugTrace", "1")
            Else
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\CIM-TECH.COM\Applications\HMIServices", "DebugTrace", "0")
            End If
            ' Updates the cached copy as well, because the getter reads this field rather than the
            ' registry.
            _DebugTrace = If(value, "1", "0")
        End Set
    End Property

    Sub New(serviceChannel As String, CallingModule As String, Optional psConcurrencyMode As ConcurrencyModeEnum = ConcurrencyModeEnum.Concurrency_Mode_Default)
        '*****************************************************************************************
        'Purpose: Creates the initial instance of this class.
        'Calls: N/A
        'Calls To: N/A
        'Inputs: N/A
        'Outputs: N/A
        'Revision History
        'Date      Version   Developer     Reason
        '          2.0.0.7                Initial Creation
        '************************************************************************************************
        Dim MethodName = System.Reflection.MethodBase.GetCurrentMethod.Name
        ' Failures during setup are logged rather than rethrown, so construction completes with
        ' whatever fields were already assigned.
        Try
            ConcurrencyMode = psConcurrencyMode
            Me.ParentModule = CallingModule
            hostServiceChannel = serviceChannel
        Catch ex As Exception
            Dim ErrMsg As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, System.Reflection.MethodBase.GetCurrentMethod.Name, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, System.Reflection.MethodBase.GetCurrentMethod.Name, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, ErrMsg)
        End Try
    End Sub


    'Events that are passed from Parent to Clients

    Public Event HostClosed_Pass_Through()
    Public Event HostClosing_Pass_Through()

    Public Event HostFaulted_Pass_Through()
    Protected Overridable Sub Restart() Handles Me.HostFaulted_Pass_Through
        Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod.Name
    End Sub
    Public Event HostOpened_Pass_Through()
    Public Event HostOpening_Pass_Through()
    Public Event HostUnknownMessageReceived_Pass_Through(MessageBody As String)
    Public Event callbackSendMessage(message As String)
    Public Property ParentModule() As String
        Get
            Return _ParentModule

        End Get
        Set(value As String)
            _ParentModule = value

        End Set
    End Property

    Public Event HeartBeatReceived_Forwarder()
    Public Event ClientHasGoneAway()

    Public Event ConnectionActive()
    Public Event ConnectionInactive()
    Public Event HostShutdownEvent()
    Public Event AutomaticHeartBeatFail()

    ''' <summary>
    ''' Visual Basic lets only the declaring class raise an event, so these wrappers let subclasses
    ''' raise ConnectionActive and ConnectionInactive.
    ''' </summary>
    Protected Sub RaiseConnectionActiveEvent()
        RaiseEvent ConnectionActive()
    End Sub

    Protected Sub RaiseConnectionInactiveEvent()
        RaiseEvent ConnectionInactive()
    End Sub

    Public Property Connected() As Boolean
        Get
            Return _connected
        End Get
        Set(value As Boolean)
            _connected = value
            ' A message is logged only when the value is True, DebugTrace is on and ParentModule
            ' exactly matches one of the listed names; any other name just sets the field. The
            ' stop paths write _connected directly and bypass this setter.
            If value = True Then
                Select Case ParentModule
                    Case "ACAD"
                        If DebugTrace Then objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module ACAD Connected")
                    Case "AutoCIM"
                        If DebugTrace Then objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module AutoCIM Connected")
                    Case "AutoCIM Server Client"
                        If DebugTrace Then objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module AutoCIM Server Client Connected")
                    Case "Automation"
                        If DebugTrace Then objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module Automation Connected")
                    Case "CimWinServH"
                        If DebugTrace Then objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module CimWinServH Connected")
                    Case "CimWinServLClient"
                        If DebugTrace Then objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module CimWinServLClient Connected")
                    Case "Cloudnest"
                        If DebugTrace Then objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module Cloudnest Connected")
                    Case "SolidCIM"
                        If DebugTrace Then objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module SolidCIM Connected")
                End Select
            End If
        End Set
    End Property

    Public ReadOnly Property Transmitting() As Boolean
        Get
            Return _transmitting
        End Get
    End Property

    Protected Property ConcurrencyMode() As ConcurrencyModeEnum
        Get
            Return _concurrencyMode
        End Get
        Set(ByVal value As ConcurrencyModeEnum)
            _concurrencyMode = value
        End Set
    End Property
    Public Overridable Function StopWCFTransmitter() As Boolean
        '*****************************************************************************************
        'Purpose: Stops transmitting and resets the connection state.
        '
        'Calls: N/A
        'Calls To: N/A
        'Inputs: N/A
        'Outputs: N/A
        'Revision History
        'Date      Version   Developer     Reason
        ' 2021 02 23    Documentation updated to latest templates.
        '************************************************************************************************
        Dim MethodName = System.Reflection.MethodBase.GetCurrentMethod.Name
        ' Cleared before the Try, so Transmitting reads False even if a later step throws.
        _transmitting = False
        Dim bResult As Boolean = True

        If DebugTrace = True Then
            objGlobalEventHandler.EventLog_ACIM_General_Log(MethodName, FileName, "Entering method " & MethodName & " in " & FileName & ":" & ParentModule)
        End If

        Try
            _connected = False
            ' Bumping the session under the lock invalidates beat tasks already queued. Resetting
            ' firstHeartBeatReceived makes the next beat count as a first beat, which cannot trip
            ' the dead-interval check.
            SyncLock _heartBeatLock
                _heartBeatSession += 1
                _LastHeartBeatReceived = Nothing
                firstHeartBeatReceived = False
            End SyncLock
            ' Handlers run synchronously, so an exception thrown by one is caught below and makes
            ' the function return False.
            RaiseEvent ConnectionInactive()
        Catch ex As Exception
            bResult = False
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Unlike StopWCFTransmitter, this leaves the session and timestamps untouched.
    ''' </summary>
    Protected Sub StopMonitoring() Implements IWCFBase.StopMonitoring
        _connected = False
        RaiseEvent ConnectionInactive()
    End Sub

    Protected Function RequestChannelConfirmation(ByVal psRequestGUID As String) As Boolean Implements IWCFBase.RequestChannelConfirmation
        Return True
    End Function

    Public Sub ClientInitiatedHostShutdown() Implements IWCFBase.ClientInitiatedHostShutdown
        ' Stopping first means the state is already reset when HostShutdownEvent handlers run.
        StopWCFTransmitter()
        RaiseEvent HostShutdownEvent()

    End Sub

    Protected Function ConfirmChannelConfirmation(ByVal psRequestGUID As String) As Boolean Implements IWCFBase.ConfirmChannelConfirmation
        Return True
    End Function

    ''' <summary>
    ''' Returns at once; the timing check runs on a thread-pool task, so the caller never waits on
    ''' the lock or on event handlers.
    ''' </summary>
    Protected Sub SendHeartBeat(ByVal sHostName As String) Implements IWCFBase.SendHeartBeat
        _connected = True
        ' Captured before the task starts, so if a stop happens before the task runs, the task
        ' discards itself.
        Dim session As Integer = _heartBeatSession
        Dim tasks As Task = Task.Run(Sub()
                                         Try
                                             Dim heartBeatFailed As Boolean = False
                                             SyncLock _heartBeatLock
                                                 If session <> _heartBeatSession Then Return
                                                 ' A first beat only records the time. Example: a
                                                 ' previous beat at 10:00:00 and this one at 10:02:30
                                                 ' give 150000 ms, which is above 120000, so a
                                                 ' failure is flagged. A beat at 10:01:50 (110000 ms)
                                                 ' is not. If Connected was cleared before the task
                                                 ' ran, the check is skipped.
                                                 If firstHeartBeatReceived And Connected Then
                                                     If Now.Subtract(_LastHeartBeatReceived).TotalMilliseconds > _DeadHeartBeatInterval Then
                                                         heartBeatFailed = True
                                                     End If
                                                 End If
                                                 ' The time is recorded even after a failure, so the
                                                 ' next gap is measured from this beat and one long
                                                 ' gap raises the event only once.
                                                 _LastHeartBeatReceived = DateTime.Now
                                                 If firstHeartBeatReceived = False Then
                                                     firstHeartBeatReceived = True
                                                 End If
                                             End SyncLock
                                             ' Raised after the lock is released, so handlers do
                                             ' not run while other beat tasks or the stop path are
                                             ' held waiting on the lock.
                                             If heartBeatFailed Then
                                                 RaiseEvent AutomaticHeartBeatFail()
                                             End If

                                         Catch ex As Exception
                                             ' Any failure while checking a beat is logged, marks
                                             ' the link down and reports it as inactive.
                                             Dim ErrMsg As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, "SendHeartBeat", FileName)
                                             objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, "SendHeartBeat", FileName, ErrMsg)
                                             ' The session counter and first-beat flag are left as
                                             ' they were, so a later beat still compares against
                                             ' the last recorded time.
                                             _connected = False
                                             RaiseConnectionInactiveEvent()

                                         End Try
                                     End Sub)

    End Sub

    ''' <summary>
    ''' Returns 0 when the process lookup throws.
    ''' </summary>
    Protected Function GetProcessID() As Integer Implements IWCFBase.GetProcessID
        Dim MethodName = System.Reflection.MethodBase.GetCurrentMethod.Name
        Try
            Return Process.GetCurrentProcess().Id

        Catch ex As Exception

        End Try
        Return 0
    End Function

    Protected Function EnactContract(ByVal psFilename As MonitoringContract) As MonitoringContract Implements IWCFBase.EnactContract
        Return Nothing
    End Function

    Protected Function Acknowledge(ByVal psInputString As String) As String Implements IWCFBase.Acknowledge
        Return Nothing
    End Function

    Protected Overridable Function AttemptContact() As Boolean Implements IWCFBase.AttemptContact
        Dim bResult As Boolean = False
        Try
            ' Refreshes the last-beat time, so the next beat measures its gap from this contact;
            ' firstHeartBeatReceived is not changed.
            _LastHeartBeatReceived = DateTime.Now
            bResult = True
        Catch ex As Exception
            bResult = False
            Dim ErrMsg As String = objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, System.Reflection.MethodBase.GetCurrentMethod.Name, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name)
            objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, System.Reflection.MethodBase.GetCurrentMethod.Name, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, ErrMsg)
        End Try
        Return bResult
    End Function


    Protected Function PushMessage(ByVal psMessage As String) As Boolean Implements IWCFBase.PushMessage
        Return True
    End Function


    Protected Function ExecuteCustomActionPostContractTerminationAppStillActive() As CustomReturnTypes Implements IWCFBase.ExecuteCustomActionPostContractTerminationAppStillActive
        Return Nothing
    End Function
End Class
