' Base class for a WCF service host that implements the IWCFBase contract and tracks connection,
' transmit and heartbeat state, reporting changes through events. Each SendHeartBeat call marks
' the link connected and then, on a background task, compares the gap since the previous beat with
' a two-minute limit, raising AutomaticHeartBeatFail when it is exceeded. StopWCFTransmitter and
' ClientInitiatedHostShutdown end a session by clearing the flags and advancing a session counter
' under a lock, so beats queued under the old session are dropped. Diagnostic logging is switched
' by a DebugTrace flag kept in the registry, and most other contract members return fixed values.
Imports System.Security.Cryptography
Imports System.Reflection.MethodBase
Imports cimGlobalErrorHandler.cimGlobalHandler
Imports System.ServiceModel
Imports System.IO.Path
Imports telnoRia.rcstandardLibary
Imports drareDex.cimSystemInterface
Imports braviNorwcfRemoteCommAPI = drareDex ' the base contract is this library's IWCFBase, the one IWCFAutomation inherits

''' <summary>
''' Abstract base supplying the IWCFBase members; derived hosts may override the Overridable members
''' Restart, StopWCFTransmitter and AttemptContact.
''' </summary>
Public MustInherit Class BravinorServiceWireAutomationHost
    Implements braviNorwcfRemoteCommAPI.IWCFBase

#Region " RC_FILENAME"
    ''' <summary>
    ''' Field initializers run inside this class's constructor, so GetCurrentMethod resolves to that
    ''' constructor and the value is this base class's name even in derived instances; it is used as
    ''' the file label in log entries.
    ''' </summary>
    Protected FileName As String = GetCurrentMethod.DeclaringType.Name
#End Region

    ''' <summary>
    ''' The registry is read on every get, so a change made outside the process takes effect at the
    ''' next check. Only the string "1" yields True; "0", any other text, or a missing value (which
    ''' defaults to "0") yields False. The setter writes "1" or "0" under the same key.
    ''' </summary>
    Public Property DebugTrace As Boolean
        Get
            _DebugTrace = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\CIM-TECH.COM\Applications\HMIServices", "DebugTrace", "0"))
            If _DebugTrace = "0" Then
                Return False
            ElseIf _DebugTrace = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\CIM-TECH.COM\Applications\HMIServices", "DebugTrace", "1")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\CIM-TECH.COM\Applications\HMIServices", "DebugTrace", "0")
            End If
        End Set
    End Property

    Public Property ParentModule() As String

#Region "SystemEvents"

        Private _DebugTrace As String = "0"

        ''' <summary>
        ''' Also written directly by StopWCFTransmitter, StopMonitoring, SendHeartBeat and its error
        ''' path, which bypasses the Connected setter and its logging.
        ''' </summary>
        Private _connected As Boolean = False

        ''' <summary>
        ''' Protected so derived classes can set it; StopWCFTransmitter is the only place in this
        ''' class that clears it.
        ''' </summary>
        Protected _transmitting As Boolean = False

        Protected hostServiceChannel As String = ""


#Region "Heart Beat Variables"


        Private _LastHeartBeatReceived As DateTime
        Private firstHeartBeatReceived As Boolean = False
        ''' <summary>
        ''' Guards _LastHeartBeatReceived, firstHeartBeatReceived and _heartBeatSession together, so
        ''' the gap check and the timestamp update in SendHeartBeat happen as one step.
        ''' </summary>
        Private ReadOnly _heartBeatLock As New Object
        ''' <summary>
        ''' Captured by each SendHeartBeat call; StopWCFTransmitter increments it, so tasks queued
        ''' before the stop see a mismatch and return without touching state.
        ''' </summary>
        Private _heartBeatSession As Integer = 0
        ''' <summary>
        ''' Largest allowed gap between beats, in milliseconds, because it is compared against
        ''' TotalMilliseconds; 120000 ms is two minutes.
        ''' </summary>
        Private _DeadHeartBeatInterval As Integer = 120000

#End Region

#Region "Forwarded Events"


        Public Event HostClosed_Pass_Through()
        Public Event HostClosing_Pass_Through()
        Public Event HostFaulted_Pass_Through()
        Public Event HostOpened_Pass_Through()
        Public Event HostOpening_Pass_Through()
        Public Event HostUnknownMessageReceived_Pass_Through(MessageBody As String)
#End Region

#Region "Tracked Events"


        Public Event callbackSendMessage(message As String)
        Public Event HeartBeatReceived_Forwarder()
        Public Event ClientHasGoneAway()
        Public Event ConnectionActive()
        Public Event ConnectionInactive()
        Public Event HostShutdownEvent()
        Public Event AutomaticHeartBeatFail()
#End Region

#Region "Tracked Events Raisers"

        ''' <summary>
        ''' These raisers let derived classes fire the events, since Visual Basic only allows
        ''' RaiseEvent in the class that declares the event.
        ''' </summary>
        Protected Sub RaiseConnectionActiveEvent()

            RaiseEvent ConnectionActive()

        End Sub

        Protected Sub RaiseConnectionInactiveEvent()

            RaiseEvent ConnectionInactive()

        End Sub
#End Region

        ''' <summary>
        ''' The setter stores the value first. It logs only when the value is True and DebugTrace is
        ''' on, and only for the eight listed ParentModule names; any other name is stored silently.
        ''' Each case reads DebugTrace, which means a registry read.
        ''' </summary>
        Public Property Connected() As Boolean
            Get
                Return _connected
            End Get
            Set(value As Boolean)
                _connected = value

                If value Then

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

        Private _concurrencyMode As ServiceDataContracts.ConcurrencyModeEnum = ServiceDataContracts.ConcurrencyModeEnum.Concurrency_Mode_Default
        ''' <summary>
        ''' Only the constructor sets it in this class; it is protected so derived hosts can read
        ''' the mode they were created with.
        ''' </summary>
        Protected Property ConcurrencyMode As ServiceDataContracts.ConcurrencyModeEnum
            Get
                Return _concurrencyMode
            End Get
            Set(ByVal value As ServiceDataContracts.ConcurrencyModeEnum)
                _concurrencyMode = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' If an assignment throws, the exception is logged rather than rethrown, so construction
        ''' still completes.
        ''' </summary>
        Public Sub New(ByVal serviceChannel As String, ByVal CallingModule As String, Optional ByVal psConcurrencyMode As ServiceDataContracts.ConcurrencyModeEnum = ServiceDataContracts.ConcurrencyModeEnum.Concurrency_Mode_Default)

            Dim lsProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

            Try

                ConcurrencyMode = psConcurrencyMode
                ParentModule = CallingModule

                hostServiceChannel = serviceChannel

            Catch ex As Exception
                Dim LastError = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, GetCurrentMethod.Name, GetCurrentMethod.DeclaringType.Name)
                ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, GetCurrentMethod.Name, GetCurrentMethod.DeclaringType.Name, LastError)
            End Try

        End Sub

        ''' <summary>
        ''' The Handles clause runs this whenever HostFaulted_Pass_Through is raised; the base body
        ''' does nothing, so recovery belongs in an override.
        ''' </summary>
        Protected Overridable Sub Restart() Handles Me.HostFaulted_Pass_Through

            Dim lsProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        End Sub

        ''' <summary>
        ''' Order matters: the session is bumped and the beat state reset under the heartbeat lock
        ''' before ConnectionInactive is raised, so handlers see a stopped link and no pending beat
        ''' from the old session can flag a failure afterwards. Any exception, including one from a
        ''' ConnectionInactive handler, is swallowed and reported as a False return.
        ''' </summary>
        Public Overridable Function StopWCFTransmitter() As Boolean

            Dim lsProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            _transmitting = False

            Dim Success As Boolean = True

            If DebugTrace Then ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Log(lsProcName, FileName, "Entering method " & lsProcName & " in " & FileName & ":" & ParentModule)

            Try

                _connected = False
                SyncLock _heartBeatLock
                    _heartBeatSession += 1
                    _LastHeartBeatReceived = Nothing
                    ' With this flag reset, the first beat after a stop only records a timestamp
                    ' and is never judged late.
                    firstHeartBeatReceived = False
                End SyncLock

                RaiseEvent ConnectionInactive()

            Catch ex As Exception
                'pass through
                Success = False

            End Try

            Return Success

        End Function

        ''' <summary>
        ''' Unlike StopWCFTransmitter, this leaves the session and timestamps alone, so the next
        ''' beat sets Connected again and measures its gap from the last recorded beat.
        ''' </summary>
        Protected Sub StopMonitoring() Implements braviNorwcfRemoteCommAPI.IWCFBase.StopMonitoring
            _connected = False

            RaiseEvent ConnectionInactive()

        End Sub

        ''' <summary>
        ''' Returns True for any GUID; ConfirmChannelConfirmation below does the same.
        ''' </summary>
        Protected Function RequestChannelConfirmation(ByVal psRequestGUID As String) As Boolean Implements braviNorwcfRemoteCommAPI.IWCFBase.RequestChannelConfirmation

            Return True

        End Function

        Protected Function ConfirmChannelConfirmation(ByVal psRequestGUID As String) As Boolean Implements braviNorwcfRemoteCommAPI.IWCFBase.ConfirmChannelConfirmation

            Return True

        End Function

        ''' <summary>
        ''' The link is marked connected at once on the calling thread, and the timing work runs on
        ''' a thread-pool task so the caller is not held up. The session is read before the task
        ''' starts, so the beat belongs to the session that was current at the call.
        ''' </summary>
        Protected Sub SendHeartBeat(sHostName As String) Implements braviNorwcfRemoteCommAPI.IWCFBase.SendHeartBeat

            _connected = True
            Dim beatSession As Integer = _heartBeatSession

            Task.Run(Sub()
                         Try
                             Dim beatFailed As Boolean = False
                             SyncLock _heartBeatLock
                             ' A stop between the call and this point changed the session, so this
                             ' stale beat is dropped without updating the timestamp.
                             If beatSession <> _heartBeatSession Then Return

                             ' The gap is judged only once a previous beat exists. Example: a
                             ' previous beat 150 seconds earlier gives 150000 ms, above 120000, so
                             ' beatFailed is set; after 90 seconds nothing happens.
                             If firstHeartBeatReceived And Connected Then

                                 If Now.Subtract(_LastHeartBeatReceived).TotalMilliseconds > _DeadHeartBeatInterval Then
                                     beatFailed = True
                                 End If

                             End If

                             ' The timestamp is updated even after a late beat, so the next beat
                             ' is measured from this one and a single long silence raises the
                             ' event only once.
                             _LastHeartBeatReceived = DateTime.Now

                             If Not firstHeartBeatReceived Then
                                 firstHeartBeatReceived = True
                             End If
                             End SyncLock

                             ' The event is raised after the lock is released, so handlers run
                             ' without holding it and other beats are not blocked while they
                             ' execute.
                             If beatFailed Then
                                 RaiseEvent AutomaticHeartBeatFail()
                             End If


                         Catch ex As Exception
                             ' Any exception, including one from an AutomaticHeartBeatFail
                             ' handler, is logged and marks the link inactive.
                             Dim LastError = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, "SendHeartBeat", FileName)
                             ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, "SendHeartBeat", FileName, LastError)
                             _connected = False
                             RaiseConnectionInactiveEvent()
                         End Try
                     End Sub)


        End Sub

        ''' <summary>
        ''' Returns the current process ID; if reading it throws, Nothing converts to 0 for an
        ''' Integer result.
        ''' </summary>
        Protected Function GetProcessID() As Integer Implements braviNorwcfRemoteCommAPI.IWCFBase.GetProcessID

            Dim lsProcName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

            Try

                Return System.Diagnostics.Process.GetCurrentProcess.Id

            Catch ex As Exception

            End Try

            Return Nothing

        End Function

        ''' <summary>
        ''' Returns Nothing whatever contract is passed.
        ''' </summary>
        Protected Function EnactContract(ByVal psFilename As MonitoringContract) As MonitoringContract Implements braviNorwcfRemoteCommAPI.IWCFBase.EnactContract

            Return Nothing

        End Function

        ''' <summary>
        ''' Returns Nothing for any input string.
        ''' </summary>
        Protected Function Acknowledge(ByVal psInputString As String) As String Implements braviNorwcfRemoteCommAPI.IWCFBase.Acknowledge

            Return Nothing

        End Function

        ''' <summary>
        ''' Sets the last-beat time to now without setting firstHeartBeatReceived; if a first beat
        ''' was already recorded, the next beat's gap is measured from this call.
        ''' </summary>
        Protected Overridable Function AttemptContact() As Boolean Implements braviNorwcfRemoteCommAPI.IWCFBase.AttemptContact

            Dim Success As Boolean = False

            Try

                _LastHeartBeatReceived = DateTime.Now

                Success = True

            Catch ex As Exception

                Success = False
                Dim LastError = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, ParentModule, GetCurrentMethod.Name, GetCurrentMethod.DeclaringType.Name)
                ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_General_Exception(ParentModule, GetCurrentMethod.Name, GetCurrentMethod.DeclaringType.Name, LastError)
            End Try

            Return Success

        End Function

        ''' <summary>
        ''' Reports success for any message; nothing in this class delivers it anywhere.
        ''' </summary>
        Protected Function PushMessage(ByVal psMessage As String) As Boolean Implements braviNorwcfRemoteCommAPI.IWCFBase.PushMessage

            Return True

        End Function

        Protected Function ExecuteCustomActionPostContractTerminationAppStillActive() As CustomReturnTypes Implements braviNorwcfRemoteCommAPI.IWCFBase.ExecuteCustomActionPostContractTerminationAppStillActive

            Return Nothing

        End Function

        ''' <summary>
        ''' The transmitter is stopped first, so the state is reset and ConnectionInactive has fired
        ''' before HostShutdownEvent handlers run; StopWCFTransmitter's Boolean result is ignored.
        ''' </summary>
        Public Sub ClientInitiatedHostShutdown() Implements braviNorwcfRemoteCommAPI.IWCFBase.ClientInitiatedHostShutdown

            StopWCFTransmitter()

            RaiseEvent HostShutdownEvent()

        End Sub

    End Class
