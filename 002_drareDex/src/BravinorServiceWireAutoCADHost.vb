' Base class for a service host object that tracks whether a client is connected and whether
' transmission is on, and watches client heartbeats. The DebugTrace setting is read from the
' registry once per instance and controls whether connection messages are logged. SendHeartBeat
' marks the host connected and, on a background task, measures the gap since the previous
' heartbeat against a 120000 ms limit, raising AutomaticHeartBeatFail when the gap is too long.
' StopWCFTransmitter advances a session counter under _heartBeatLock so that heartbeat tasks
' queued before the stop are discarded. ClientInitiatedHostShutdown runs that stop and then raises
' HostShutdownEvent.
#Region "Imports"

Imports System.Reflection
Imports transportation = System.ServiceModel.Channels
Imports Microsoft.Win32

Imports drareDex.ServiceDataContracts
Imports rcCimHealth_Public_Interface

#End Region


Public MustInherit Class BravinorServiceWireAutoCADHost
  Implements IWCFBase

#Region "Class Fields Properties & Events"

  ''' <summary>
  ''' Used as the file label when SendHeartBeat logs an exception; since it is resolved in a field
  ''' initializer, it names this base class even in derived instances.
  ''' </summary>
  Private FileName As String = MethodBase.GetCurrentMethod.DeclaringType.Name

  ''' <summary>
  ''' Read once per instance. A missing value yields the default "0". A missing key yields Nothing,
  ''' which the getter treats as off.
  ''' </summary>
  Private _DebugTrace As String = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\HMIServices",
                                                         "DebugTrace",
                                                         "0"))

  ''' <summary>
  ''' Only the exact string "1" turns tracing on. The getter uses the value cached at construction
  ''' or by the setter and does not reread the registry.
  ''' </summary>
  Public Property DebugTrace() As Boolean
    Get
      If _DebugTrace = "0" Then Return False
      If _DebugTrace = "1" Then Return True
      Return False

    End Get
    Set(value As Boolean)
      If value = True Then
        Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\HMIServices", "DebugTrace", "1")
      Else
        Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\HMIServices", "DebugTrace", "0")
      End If
      _DebugTrace = If(value, "1", "0")

    End Set
  End Property

  Private _ParentModule As String
  Public Property ParentModule() As String
    Get
      Return _ParentModule
    End Get
    Set(value As String)
      _ParentModule = value
    End Set
  End Property

  ''' <summary>
  ''' The Connected setter logs a message, but SendHeartBeat, StopWCFTransmitter and StopMonitoring
  ''' write this field directly and skip that logging.
  ''' </summary>
  Private _connected As Boolean = False
  Protected _transmitting As Boolean = False
  Protected hostServiceChannel As String = ""
  Public Event HostClosed_Pass_Through()
  Public Event HostClosing_Pass_Through()
  Public Event HostFaulted_Pass_Through()
  Public Event HostOpened_Pass_Through()
  Public Event HostOpening_Pass_Through()
  Public Event HostUnknownMessageReceived_Pass_Through(MessageBody As String)
  Public Event callbackSendMessage(message As String)

  Public Event HeartBeatReceived_Forwarder()
  Public Event ClientHasGoneAway()

  ''' <summary>
  ''' These heartbeat fields are read and written inside SyncLock _heartBeatLock by SendHeartBeat
  ''' and StopWCFTransmitter.
  ''' </summary>
  Private _LastHeartBeatReceived As DateTime
  Private firstHeartBeatReceived As Boolean = False
  Private ReadOnly _heartBeatLock As New Object
  ''' <summary>
  ''' Works as a generation number. Each heartbeat task records it at launch and quits if
  ''' StopWCFTransmitter has changed it since.
  ''' </summary>
  Private _heartBeatSession As Integer = 0
  ''' <summary>
  ''' 120000 ms is two minutes. A gap between heartbeats longer than this counts as a failure.
  ''' </summary>
  Private _DeadHeartBeatInterval As Integer = 120000  'millisecond span

  Public Event ConnectionActive()
  Public Event ConnectionInactive()
  Public Event HostShutdownEvent()

  Public Event AutomaticHeartBeatFail()

  'callback events pass-through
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

    Set(ByVal value As Boolean)
      ' Setting False only stores the value. Setting True logs only when DebugTrace is on and
      ' ParentModule matches one of the listed cases; any other module name logs nothing.
      _connected = value
      If value = True Then
        Select Case ParentModule

          Case "ACAD"
            If DebugTrace Then
              ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module ACAD Connected")

            End If

          Case "AutoCIM"
            If DebugTrace Then
              ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module AutoCIM Connected")

            End If

          Case "AutoCIM Server Client"
            If DebugTrace Then
              ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module AutoCIM Server Client Connected")

            End If

          Case "Automation"
            If DebugTrace Then
              ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module Automation Connected")

            End If

          Case "CimWinServH"
            If DebugTrace Then
              ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module CimWinServH Connected")

            End If

          Case "CimWinServLClient"
            If DebugTrace Then
              ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module CimWinServLClient Connected")

            End If

          Case "Cloudnest"
            If DebugTrace Then
              ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module Cloudnest Connected")

            End If

          Case "SolidCIM"
            If DebugTrace Then
              ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module SolidCIM Connected")

            End If

        End Select

      End If

    End Set

  End Property

  Public ReadOnly Property Transmitting() As Boolean
    Get
      Return _transmitting
    End Get
  End Property

  Private _concurrencyMode As ConcurrencyModeEnum = ConcurrencyModeEnum.Concurrency_Mode_Default
  Protected Property ConcurrencyMode() As ConcurrencyModeEnum

    Get
      Return _concurrencyMode

    End Get

    Set(value As ConcurrencyModeEnum)
      _concurrencyMode = value

    End Set

  End Property

#End Region 'Class Fields Properties & Events

#Region "Class Constructor Function"

  Public Sub New(serviceChannel As String, CallingModule As String, Optional psConcurrencyMode As ConcurrencyModeEnum = ConcurrencyModeEnum.Concurrency_Mode_Default)
    Dim MethodName As String = MethodBase.GetCurrentMethod.Name
    Try
      ConcurrencyMode = psConcurrencyMode
      ParentModule = CallingModule
      hostServiceChannel = serviceChannel

    Catch ex As Exception
      Dim sErrorInfo As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, MethodBase.GetCurrentMethod.Name, MethodBase.GetCurrentMethod.DeclaringType.Name)
      ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, MethodBase.GetCurrentMethod.Name, MethodBase.GetCurrentMethod.DeclaringType.Name, sErrorInfo)

    End Try

  End Sub

#End Region 'Class Constructor Function

#Region "Accessible WCF Service Methods"

  ''' <summary>
  ''' Runs when this class raises HostFaulted_Pass_Through. Derived classes override it to react to
  ''' a fault.
  ''' </summary>
  Protected Overridable Sub Restart() Handles MyClass.HostFaulted_Pass_Through
    Dim MethodName As String = MethodBase.GetCurrentMethod.Name

  End Sub

  ''' <summary>
  ''' Turns transmitting on and reports success through BoolValue. Connection and heartbeat state
  ''' are left unchanged.
  ''' </summary>
  Public Function StartWCFTransmitter() As CompositeType
    Dim MethodName As String = MethodBase.GetCurrentMethod.Name
    Static KeepCount As Integer = 1
    Dim local As New CompositeType
    _transmitting = True
    local.BoolValue = True
    KeepCount += 1
    Return local

  End Function

  ''' <summary>
  ''' Resets both flags, then starts a new heartbeat session. It returns False only if a step in the
  ''' Try throws, including a ConnectionInactive handler.
  ''' </summary>
  Public Overridable Function StopWCFTransmitter() As Boolean
    Dim MethodName As String = MethodBase.GetCurrentMethod.Name
    _transmitting = False
    Dim success As Boolean = True
    Try
      _connected = False
      SyncLock _heartBeatLock
        ' Bumping the session makes pending heartbeat tasks exit. Clearing firstHeartBeatReceived
        ' means the next heartbeat only sets a baseline and cannot be judged late against a
        ' timestamp from before the stop.
        _heartBeatSession += 1
        _LastHeartBeatReceived = Nothing
        firstHeartBeatReceived = False
      End SyncLock
      RaiseEvent ConnectionInactive()

    Catch ex As Exception
      success = False

    End Try
    Return success

  End Function

  ''' <summary>
  ''' Unlike StopWCFTransmitter, this leaves the heartbeat session and timestamps as they are.
  ''' </summary>
  Protected Sub StopMonitoring() Implements IWCFBase.StopMonitoring

    _connected = False
    RaiseEvent ConnectionInactive()

  End Sub

  Protected Function RequestChannelConfirmation(ByVal psRequestGUID As String) As Boolean Implements IWCFBase.RequestChannelConfirmation
    Return True

  End Function

  Protected Function ConfirmChannelConfirmation(psRequestGUID As String) As Boolean Implements IWCFBase.ConfirmChannelConfirmation
    Return True

  End Function

  Protected Sub SendHeartBeat(sHostName As String) Implements IWCFBase.SendHeartBeat
    ' The host is marked connected on the calling thread before the check runs, and the session is
    ' captured now, so a stop that happens before the task runs invalidates it.
    _connected = True
    Dim session As Integer = _heartBeatSession
    Task.Run(Sub()
               Try
                 Dim heartBeatFailed As Boolean = False
                 SyncLock _heartBeatLock
                   ' Return leaves the lambda and releases the lock, so stale tasks neither check
                   ' nor update the timestamp.
                   If session <> _heartBeatSession Then Return
                   'check last time message received on heart beat if connected to client...
                   If firstHeartBeatReceived And Connected Then
                     If Now.Subtract(_LastHeartBeatReceived).TotalMilliseconds > _DeadHeartBeatInterval Then
                       heartBeatFailed = True
                     End If
                   End If
                   ' The timestamp is refreshed even after a failure, so one late beat raises one
                   ' failure event rather than one on every later beat.
                   _LastHeartBeatReceived = DateTime.Now
                   If firstHeartBeatReceived = False Then firstHeartBeatReceived = True
                 End SyncLock
                 ' The event is raised after the lock is released, so handlers run without holding
                 ' _heartBeatLock.
                 If heartBeatFailed Then RaiseEvent AutomaticHeartBeatFail()
               Catch ex As Exception
                 Dim sErrorInfo As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, "SendHeartBeat", FileName)
                 ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, "SendHeartBeat", FileName, sErrorInfo)
                 ' Any error in the check is logged and treated as a lost connection.
                 _connected = False
                 RaiseConnectionInactiveEvent()

               End Try
             End Sub)

  End Sub

  Protected Function GetProcessID() As Integer Implements IWCFBase.GetProcessID
    Dim MethodName As String = MethodBase.GetCurrentMethod.Name
    Try
      ' A failure returns 0 instead of propagating.
      Return Process.GetCurrentProcess.Id
    Catch ex As Exception
      Return 0
    End Try

  End Function

  Protected Function EnactContract(psFilename As MonitoringContract) As MonitoringContract Implements IWCFBase.EnactContract
    Return Nothing

  End Function

  Protected Function Acknowledge(psInputString As String) As String Implements IWCFBase.Acknowledge
    Return Nothing

  End Function

  Protected Overridable Function AttemptContact() As Boolean Implements IWCFBase.AttemptContact
    Dim MethodName As String = MethodBase.GetCurrentMethod.Name
    Try
      ' Refreshing the timestamp means the next heartbeat's gap is measured from this contact.
      _LastHeartBeatReceived = DateTime.Now
      Return True

    Catch ex As Exception
      Dim sErrorInfo As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, MethodBase.GetCurrentMethod.Name, MethodBase.GetCurrentMethod.DeclaringType.Name)
      ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, MethodBase.GetCurrentMethod.Name, MethodBase.GetCurrentMethod.DeclaringType.Name, sErrorInfo)
      Return False

    End Try

  End Function

  Protected Function PushMessage(psMessage As String) As Boolean Implements IWCFBase.PushMessage
    Return True

  End Function

  Protected Function ExecuteCustomActionPostContractTerminationAppStillActive() As CustomReturnTypes Implements IWCFBase.ExecuteCustomActionPostContractTerminationAppStillActive
    Return Nothing

  End Function

#End Region 'Accessible WCF Service Methods

#Region "Class Subroutines"

  Public Sub ClientInitiatedHostShutdown() Implements IWCFBase.ClientInitiatedHostShutdown
    ' The stop runs first, so ConnectionInactive fires and pending heartbeats are discarded before
    ' HostShutdownEvent handlers run.
    StopWCFTransmitter()
    RaiseEvent HostShutdownEvent()

  End Sub

#End Region 'Class Subroutines

End Class
