' Abstract base for a WCF service host. A derived class builds the host in InitializeHost, and
' this class configures, opens, monitors and closes it. StartWCFTransmitter gets WCFHost from the
' derived class, forces a single service instance with the chosen concurrency, attaches its own
' handlers to the host's lifecycle events and opens it. Those handlers forward each transition as
' a *_Pass_Through event, and a fault tears the host down and rebuilds it. StopWCFTransmitter,
' also reached through the client's shutdown operation, detaches the handlers, closes or aborts
' the host and raises ConnectionInactive. Client heartbeats arrive through SendHeartBeat and are
' checked on a pool thread against a two-minute gap; the timestamp, first-heartbeat flag and
' session counter they use are shared under one lock, so a stop invalidates heartbeats still
' queued.
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Timers
Imports valtaVan.contracts
''' <summary>
''' Derived classes must implement InitializeHost so that it assigns a constructed ServiceHost to
''' WCFHost. Every start path and the fault path call it, and StartWCFTransmitter dereferences
''' WCFHost immediately afterwards.
''' </summary>
Public MustInherit Class BravinorWCFHost
    Implements IWCFBase

    ''' <summary>
    ''' Runs during construction, so DeclaringType is always BravinorWCFHost, not the derived class;
    ''' every trace from this base is tagged with that name.
    ''' </summary>
    Private FileName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name

#Region " Trace / Log Section "

    'Registry Based Trace/Logging Flag. Setting the key to anything 0 to 9 will cause the server to trace all messages to and from the 
    'Server and the device.  In addition it will trace when the server dies and exactly when the COM pointers are moved. 
    Private _DebugTrace As String = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\SAMPLE-VENDOR.EXAMPLE\Applications\HMIServices", "DebugTrace", "0")

    ''' <summary>
    ''' The registry value is read once, when the instance is created, and cached in _DebugTrace.
    ''' Only a value that reads as "1" turns tracing on; "0", any other value or a missing key all
    ''' give False. Later registry edits made elsewhere are not seen by an existing instance; only
    ''' this property's setter updates the cache.
    ''' </summary>
    Public Property DebugTrace As Boolean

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
        Set(value As Boolean)
            If value = True Then
                ' Writing the value to the registry lets instances created later start with the
                ' same setting.
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\SAMPLE-VENDOR.EXAMPLE\Applications\HMIServices", "DebugTrace", "1")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\SAMPLE-VENDOR.EXAMPLE\Applications\HMIServices", "DebugTrace", "0")
            End If
            ' Without this the getter would keep returning the value read at construction, because
            ' the registry is not read again.
            _DebugTrace = If(value, "1", "0")
        End Set
    End Property

#End Region

#Region " Global Variables "

    ''' <summary>
    ''' Assigned by the derived class's InitializeHost and set to Nothing by StopWCFTransmitter.
    ''' After a stop, a new StartWCFTransmitter must rebuild it before anything dereferences it.
    ''' </summary>
    Protected WCFHost As ServiceHost
    Private _ParentModule As String

    ''' <summary>
    ''' Caller-supplied name that appears in every trace and exception entry. The Connected setter
    ''' also uses it to choose which connection message to log.
    ''' </summary>
    Public Property ParentModule As String
        Get
            Return _ParentModule
        End Get
        Set(ByVal value As String)
            _ParentModule = value
        End Set
    End Property

#End Region


#Region " Events "


    Public Event HostClosed_Pass_Through()
    Public Event HostClosing_Pass_Through()
    Public Event HostFaulted_Pass_Through()
    Public Event HostOpened_Pass_Through()
    Public Event HostOpening_Pass_Through()
    Public Event HostUnknownMessageReceived_Pass_Through(ByVal MessageBody As String)
    Public Event callbackSendMessage(ByVal message As String)

#End Region

#Region "Called by WCF- Method Only"

    ''' <summary>
    ''' Event to indicate to the calling UI system to send a heart beat event to the WCF Server
    ''' </summary>
    ''' <remarks></remarks>
    Public Event HeartBeatReceived_Forwarder()

    Public Event ClientHasGoneAway()

#End Region

#Region " Concreate Routines "

    ''' <summary>
    ''' Wired by Handles to HostFaulted_Pass_Through. The base version only writes the entering and
    ''' leaving trace entries, so a derived class overrides it to react to that event. Rebuilding
    ''' the host after a fault is done by host_Faulted, not here.
    ''' </summary>
    Protected Overridable Sub Restart() Handles Me.HostFaulted_Pass_Through
        Dim sMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Entering method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
        Try


            If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "IService Contract Implementation"

    ''' <summary>
    ''' Written directly by the heartbeat, stop, close, fault and StopMonitoring paths. These bypass
    ''' the Connected setter, so they never produce its connection log message.
    ''' </summary>
    Private _connected As Boolean = False
    ''' <summary>
    ''' True from the start of StartWCFTransmitter until a start fails or StopWCFTransmitter runs.
    ''' host_Faulted reads it to decide whether to reopen the host or only rebuild it. It is
    ''' Protected, so derived classes can change it too.
    ''' </summary>
    Protected _transmitting As Boolean = False

    ''' <summary>
    ''' The setter stores the result of WCFTransport.ChannelAddress for the given value, not the raw
    ''' text. Readers therefore get the transformed address, and the value stays the empty string if
    ''' that call throws in the constructor.
    ''' </summary>
    Protected Property hostServiceChannel As String
        Get
            Return _hostServiceChannel
        End Get
        Set(ByVal value As String)
            _hostServiceChannel = WCFTransport.ChannelAddress(value)
        End Set
    End Property
    Private _hostServiceChannel As String = ""

    ''' <summary>
    ''' Time of the last accepted heartbeat, set to DateTime.MinValue by a stop. SendHeartBeat and
    ''' StopWCFTransmitter access it under heartBeatLock; AttemptContact writes it without the lock.
    ''' </summary>
    Private _LastHeartBeatReceived As Date

    ''' <summary>
    ''' False until the first heartbeat after construction or a stop. While it is False no gap is
    ''' checked, so the first heartbeat after a stop never raises AutomaticHeartBeatFail, however
    ''' long the pause was.
    ''' </summary>
    Private firstHeartBeatReceived As Boolean = False

    ''' <summary>
    ''' Guards _LastHeartBeatReceived, firstHeartBeatReceived and heartBeatSession together, so a
    ''' stop's reset cannot interleave with a queued heartbeat's check-and-stamp.
    ''' </summary>
    Private ReadOnly heartBeatLock As New Object

    ''' <summary>
    ''' Generation number that each StopWCFTransmitter increments. SendHeartBeat captures it before
    ''' queueing its work and skips the update if it has changed. Example: a heartbeat captured in
    ''' session 3 whose task runs after a stop has moved the counter to 4 leaves the reset state
    ''' untouched.
    ''' </summary>
    Private heartBeatSession As Integer = 0

    '2 minutes in milliseconds
    Private _DeadHeartBeatInterval As Integer = 2 * (1000 * 60)

    Private HeartBeatTimeoutTimer As Timers.Timer

    ''' <summary>
    ''' With Concurrency_Mode_Default, StartWCFTransmitter leaves the host's existing
    ''' ServiceBehaviorAttribute concurrency unchanged; only Multiple and ReEntrant change it.
    ''' </summary>
    Private _concurrencyMode As drareDex.ServiceDataContracts.ConcurrencyModeEnum = ServiceDataContracts.ConcurrencyModeEnum.Concurrency_Mode_Default


    ''' <summary>
    ''' Backward compatibility. Indicates whether application is able to talk to to the client.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Connected As Boolean

        Get
            Return _connected
        End Get

        Set(ByVal value As Boolean)

            ' Setting False only records the flag. Nothing here raises ConnectionActive or
            ' ConnectionInactive.
            _connected = value

            If value = True Then

                ' With tracing on, each of the eight listed module names logs its own connected
                ' message; any other name logs nothing.
                Select Case ParentModule

                    Case "ACAD"

                        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module ACAD Connected")

                    Case "AutoCIM"

                        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module AutoCIM Connected")

                    Case "AutoCIM Server Client"

                        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module AutoCIM Server Client Connected")

                    Case "Automation"

                        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module Automation Connected")

                    Case "CimWinServH"

                        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module CimWinServH Connected")

                    Case "CimWinServLClient"

                        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module CimWinServLClient Connected")

                    Case "Cloudnest"

                        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module Cloudnest Connected")

                    Case "SolidCIM"

                        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log("", "", "Parent Module SolidCIM Connected")

                End Select

            End If


        End Set


    End Property

    ''' <summary>
    ''' Reports that a start was requested, not that the host is open. It turns True before Open is
    ''' attempted and turns False again only on a failed start or a stop.
    ''' </summary>
    Public ReadOnly Property Transmitting As Boolean

        Get
            Return _transmitting
        End Get

    End Property

    ''' <summary>
    ''' Can include a time stamped by AttemptContact as well as by SendHeartBeat, and reads
    ''' DateTime.MinValue after a stop.
    ''' </summary>
    Public ReadOnly Property LastHeartBeatReceived As Date

        Get
            Return _LastHeartBeatReceived
        End Get

    End Property

    ''' <summary>
    ''' 2 × 60 × 1000 = 120000 ms. A heartbeat gap strictly above this raises
    ''' AutomaticHeartBeatFail; a gap of exactly two minutes does not.
    ''' </summary>
    Public ReadOnly Property DeadHeartBeatInterval As Integer

        Get
            Return _DeadHeartBeatInterval
        End Get

    End Property

    ''' <summary>
    ''' Read only when StartWCFTransmitter configures the host, so a change takes effect on the next
    ''' start or fault-driven restart.
    ''' </summary>
    Protected Property ConcurrencyMode As drareDex.ServiceDataContracts.ConcurrencyModeEnum
        Get
            Return _concurrencyMode
        End Get
        Set(ByVal value As drareDex.ServiceDataContracts.ConcurrencyModeEnum)
            _concurrencyMode = value

        End Set
    End Property

    ''' <summary>
    ''' Event to indicate to the calling UI system that the client has indicated that the system is shutting down and that the service has received a host shutdown event from the client
    ''' </summary>
    ''' <remarks></remarks>
    Public Event HostShutdownEvent()

#End Region

#Region "IService Contract Implementation - Required by BraviNorWCFClient"

    ''' <summary>
    ''' Raised on a thread-pool thread inside SendHeartBeat's queued work, so UI subscribers must
    ''' marshal to their own thread before touching controls.
    ''' </summary>
    Public Event AutomaticHeartBeatFail()

#End Region

#Region " Connection Active / Inactive Section "

    ''' <summary>
    ''' Even to indicate to the calling UI that communication has been actived between the calling service and the HMI Services (EXE)
    ''' </summary>
    ''' <remarks></remarks>
    Public Event ConnectionActive()

    ''' <summary>
    ''' Event to indicate to the calling UI that communication has been terminated between the calling service and the HMI Services (EXE)
    ''' </summary>
    ''' <remarks></remarks>
    Public Event ConnectionInactive()

#End Region

#Region " Misc API Routines "

#Region "Server Passthrough Routine That Registers the Channel"

    ''' <summary>
    ''' Only stores settings; nothing is built or opened until StartWCFTransmitter. Exceptions in
    ''' the body are logged and swallowed, so the object is still created, with any later assignment
    ''' skipped.
    ''' </summary>
    Public Sub New(ByVal serviceChannel As String, ByVal CallingModule As String, Optional ByVal psConcurrencyMode As drareDex.ServiceDataContracts.ConcurrencyModeEnum = ServiceDataContracts.ConcurrencyModeEnum.Concurrency_Mode_Default)

        MyBase.New()

        Dim sMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        ' ParentModule is not assigned yet at this point, so this trace entry ends with an empty
        ' module name.
        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Entering method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)

        Try

            Me.ConcurrencyMode = psConcurrencyMode

            Me.ParentModule = CallingModule

            ' Assigned last, so if ChannelAddress throws, the mode and module name are already
            ' stored.
            Me.hostServiceChannel = serviceChannel


        Catch ex As Exception

            Dim strError As String = objGlobalEventHandler.RecordExceptionInfo(ex, Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)

            objGlobalEventHandler.EventLog_ACIM_General_Exception(Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strError)
            Try
                If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "On Exception Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
            Catch innerEx As Exception

            End Try
        End Try

        Try
            If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)

        Catch ex As Exception

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Must construct the ServiceHost and assign it to WCFHost without opening it.
    ''' StartWCFTransmitter and host_Faulted both call it on every rebuild, so it must build a new
    ''' host each time rather than reuse a faulted or closed one.
    ''' </summary>
    Public MustOverride Sub InitializeHost()

    Public Function StartWCFTransmitter() As CompositeType

        Dim sMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        ' A Static local in an instance method, so each instance keeps its own count. It is
        ' incremented after every call, successful or not, so any second start on the same
        ' instance writes the multiple-load exception entry. That includes the restart triggered
        ' by host_Faulted.
        Static localCounter As Integer = 1

        Dim CT As New CompositeType

        ' Set before anything is opened. Both are cleared again when InitializeHost or Open fails,
        ' so the caller and Transmitting report the failed start.
        _transmitting = True
        CT.BoolValue = True
        ' TimeSpan.MaxValue is used as both the open and close timeout, so Open waits without a
        ' practical limit. StopWCFTransmitter lowers the close timeout to five seconds before
        ' closing.
        Dim t As TimeSpan = TimeSpan.MaxValue

        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Entering method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)

        If localCounter > 1 Then

            objGlobalEventHandler.EventLog_ACIM_General_Exception(Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, "!!!!!!! This function has loaded multiple times !!!!!!")

        End If


        Try

            ' If this leaves WCFHost as Nothing, the lines that follow throw. The general handler
            ' then logs the error and reports a failed start.
            InitializeHost()

            WCFHost.Description.Behaviors.Find(Of ServiceDebugBehavior)()

            ' Find returns Nothing when the description holds no ServiceBehaviorAttribute. The
            ' assignment below then throws into the general handler and the start is reported as
            ' failed.
            Dim smd As ServiceBehaviorAttribute = WCFHost.Description.Behaviors.Find(Of ServiceBehaviorAttribute)()
            ' InstanceContextMode.Single makes WCF route every call to one service object.
            ' Heartbeat fields on that object therefore persist between client calls instead of
            ' starting fresh per session.
            smd.InstanceContextMode = InstanceContextMode.Single

            ' Maps the project's enum onto WCF's ConcurrencyMode: Multiple lets calls run in
            ' parallel, and ReEntrant lets a call re-enter while it is making an outgoing call.
            If Me.ConcurrencyMode = drareDex.ServiceDataContracts.ConcurrencyModeEnum.Concurrency_Mode_Multiple Then

                smd.ConcurrencyMode = System.ServiceModel.ConcurrencyMode.Multiple

            ElseIf Me.ConcurrencyMode = drareDex.ServiceDataContracts.ConcurrencyModeEnum.Concurrency_Mode_ReEntrant Then

                smd.ConcurrencyMode = System.ServiceModel.ConcurrencyMode.Reentrant

            End If

            ' Handlers are attached before Open so that this open's Opening and Opened transitions
            ' are forwarded. StopWCFTransmitter and host_Faulted detach them before discarding the
            ' host, so each freshly built host gets one set.
            AddHandler WCFHost.Closed, AddressOf host_Closed
            AddHandler WCFHost.Closing, AddressOf host_Closing
            AddHandler WCFHost.Faulted, AddressOf host_Faulted
            AddHandler WCFHost.Opened, AddressOf host_Opened
            AddHandler WCFHost.Opening, AddressOf host_Opening
            AddHandler WCFHost.UnknownMessageReceived, AddressOf host_UnknownMessageReceived

            With WCFHost
                .OpenTimeout = t
                .CloseTimeout = t
                .Open()
            End With

        Catch fault As System.ServiceModel.CommunicationObjectFaultedException

            ' A faulted host cannot be reopened, so it is aborted here. Unlike the general handler
            ' below, this path writes no exception log entry.
            _transmitting = False
            CT.BoolValue = False

            WCFHost.Abort()

        Catch ex As Exception

            Dim strError As String = objGlobalEventHandler.RecordExceptionInfo(ex, Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)

            objGlobalEventHandler.EventLog_ACIM_General_Exception(Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strError)

            ' This handler logs the error but leaves the host as it is. The caller learns of the
            ' failure only from BoolValue and Transmitting.
            _transmitting = False
            CT.BoolValue = False

            Try
                If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "On Exception Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
            Catch innerEx As Exception

            End Try

        End Try


        Try
            If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)

        Catch ex As Exception

        End Try

        localCounter += 1

        ' BoolValue is True only when InitializeHost, the behavior configuration and Open all
        ' completed without an exception.
        Return CT

    End Function

    ''' <summary>
    ''' Shuts the host down and resets the connection and heartbeat state, returning False only if
    ''' the outer block failed. Derived overrides should call this base version, or they must do
    ''' their own reset, detaching and closing.
    ''' </summary>
    Public Overridable Function StopWCFTransmitter() As Boolean

        Dim sMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        ' Cleared first, so Transmitting reads False for the whole shutdown.
        _transmitting = False

        Dim success As Boolean = True

        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Entering method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)

        Try

            _connected = False

            ' Bumping the session makes any heartbeat task already queued skip its update, so the
            ' cleared timestamp and flag stay cleared until a heartbeat arrives after the stop.
            SyncLock heartBeatLock
                _LastHeartBeatReceived = DateTime.MinValue
                firstHeartBeatReceived = False
                heartBeatSession += 1
            End SyncLock

            ' Handlers are detached before Close, so a deliberate stop forwards no closing or
            ' closed pass-through events and cannot trigger host_Faulted's restart. If WCFHost is
            ' already Nothing, as after an earlier stop, this line throws. The outer handler then
            ' logs it, the method returns False, and ConnectionInactive is not raised.
            RemoveHostHandlers()

            Try

                ' Allows a graceful close of at most five seconds. If Close throws, including on
                ' timeout, the host is aborted instead.
                WCFHost.CloseTimeout = TimeSpan.FromSeconds(5)

                WCFHost.Close()

            Catch ex As Exception

                WCFHost.Abort()

            Finally

                ' Runs whether Close or Abort was used, so once RemoveHostHandlers has succeeded,
                ' the reference is dropped and ConnectionInactive is raised on every path.
                WCFHost = Nothing

                RaiseEvent ConnectionInactive()

            End Try
        Catch ex As Exception

            Dim strError As String = objGlobalEventHandler.RecordExceptionInfo(ex, Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)

            objGlobalEventHandler.EventLog_ACIM_General_Exception(Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strError)

            success = False

            Try
                If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "On Exception Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
            Catch innerEx As Exception

            End Try

        End Try

        Try
            If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)

        Catch ex As Exception

        End Try

        Return success

    End Function

#End Region

#Region " Host Transmittion Routines "

#Region " Standard Setup Routines "

    ''' <summary>
    ''' Detaches this class's handlers from WCFHost. Throws when WCFHost is Nothing.
    ''' </summary>
    Private Sub RemoveHostHandlers()
        ' RemoveHandler for a delegate that is not attached does nothing, so this can run after a
        ' start that failed before the handlers were added. It still needs WCFHost to be
        ' non-Nothing.
        RemoveHandler WCFHost.Closed, AddressOf host_Closed
        RemoveHandler WCFHost.Closing, AddressOf host_Closing
        RemoveHandler WCFHost.Faulted, AddressOf host_Faulted
        RemoveHandler WCFHost.Opened, AddressOf host_Opened
        RemoveHandler WCFHost.Opening, AddressOf host_Opening
        RemoveHandler WCFHost.UnknownMessageReceived, AddressOf host_UnknownMessageReceived
    End Sub

    ''' <summary>
    ''' Reached only for closes that happen while the handlers are still attached.
    ''' StopWCFTransmitter and host_Faulted detach them first, so their own closes never arrive
    ''' here.
    ''' </summary>
    Private Sub host_Closed(ByVal sender As Object, ByVal e As EventArgs)

        Dim sMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Entering method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
        Try

            _connected = False

            RaiseEvent HostClosed_Pass_Through()

        Catch ex As Exception

            Dim strError As String = objGlobalEventHandler.RecordExceptionInfo(ex, Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)

            objGlobalEventHandler.EventLog_ACIM_General_Exception(Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strError)
            Try
                If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "On Exception Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
            Catch innerEx As Exception

            End Try
        End Try

        Try
            If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Forwards the host's Closing transition. Like host_Closed, it only fires while the handlers
    ''' are attached.
    ''' </summary>
    Private Sub host_Closing(ByVal sender As Object, ByVal e As EventArgs)

        Dim sMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Entering method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
        Try
            RaiseEvent HostClosing_Pass_Through()

        Catch ex As Exception

            Dim strError As String = objGlobalEventHandler.RecordExceptionInfo(ex, Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)

            objGlobalEventHandler.EventLog_ACIM_General_Exception(Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strError)
            Try
                If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "On Exception Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
            Catch innerEx As Exception

            End Try
        End Try

        Try
            If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Recovers from a host fault by discarding the faulted host and building a new one. The
    ''' faulted host itself can never be reopened.
    ''' </summary>
    Private Sub host_Faulted(ByVal sender As Object, ByVal e As EventArgs)

        Dim sMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Entering method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)

        Try
            _connected = False

            ' The faulted host's handlers are removed and it is aborted before it is replaced.
            ' StartWCFTransmitter builds the new host itself; otherwise it is built here.
            RemoveHostHandlers()

            ' Abort moves the faulted host to Closed. Because the handlers were detached just
            ' before, that transition is not forwarded.
            WCFHost.Abort()

            ' While transmitting, StartWCFTransmitter rebuilds, reconfigures and reopens the host
            ' with fresh handlers. Otherwise InitializeHost only builds a new host, neither opened
            ' nor wired to these handlers, ready for a later StartWCFTransmitter.
            If Me.Transmitting = True Then

                StartWCFTransmitter()

            Else

                InitializeHost()

            End If


        Catch ex As Exception

            Dim strError As String = objGlobalEventHandler.RecordExceptionInfo(ex, Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)

            objGlobalEventHandler.EventLog_ACIM_General_Exception(Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strError)
            Try
                If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "On Exception Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
            Catch innerEx As Exception

            End Try
        End Try

        Try
            If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Put routines here that should be run before the HOST is opened - e.g initializeing and starting a special timer. - DO NOT put them in the host startup function 
    ''' as it interferes with the HOST CTOR.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub host_Opened(ByVal sender As Object, ByVal e As EventArgs)

        Dim sMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Entering method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)

        Try

            ' Only forwards the event. Opening changes no connection flag; _connected turns True
            ' with the first heartbeat.
            RaiseEvent HostOpened_Pass_Through()

        Catch ex As Exception

            Dim strError As String = objGlobalEventHandler.RecordExceptionInfo(ex, Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)

            objGlobalEventHandler.EventLog_ACIM_General_Exception(Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strError)

            Try
                If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "On Exception Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
            Catch innerEx As Exception

            End Try
        End Try

        Try
            If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub host_Opening(ByVal sender As Object, ByVal e As EventArgs)

        Dim sMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Entering method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
        Try
            RaiseEvent HostOpening_Pass_Through()

        Catch ex As Exception

            Dim strError As String = objGlobalEventHandler.RecordExceptionInfo(ex, Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)

            objGlobalEventHandler.EventLog_ACIM_General_Exception(Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strError)

            Try
                If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "On Exception Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
            Catch innerEx As Exception

            End Try
        End Try

        Try
            If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Raised by WCF for a message that no operation on the host matches. Subscribers receive the
    ''' message's string form, not the Message object.
    ''' </summary>
    Private Sub host_UnknownMessageReceived(ByVal sender As Object, ByVal e As System.ServiceModel.UnknownMessageReceivedEventArgs)

        Dim sMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Entering method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
        Try

            RaiseEvent HostUnknownMessageReceived_Pass_Through(e.Message.ToString)

        Catch ex As Exception

            Dim strError As String = objGlobalEventHandler.RecordExceptionInfo(ex, Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)

            objGlobalEventHandler.EventLog_ACIM_General_Exception(Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strError)

            Try
                If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "On Exception Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
            Catch innerEx As Exception

            End Try
        End Try

        Try
            If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
        Catch ex As Exception

        End Try

    End Sub

#End Region

#End Region

#Region " IService Contract Implementation "

    ''' <summary>
    ''' Contract operation that only clears the flag and raises ConnectionInactive. The host stays
    ''' open and the heartbeat state, including the session counter, is left as it is, so the next
    ''' heartbeat's gap is measured from the last one before this call.
    ''' </summary>
    Protected Sub StopMonitoring() Implements IWCFBase.StopMonitoring

        _connected = False

        RaiseEvent ConnectionInactive()

    End Sub

    ''' <summary>
    ''' Used to request a confirmation of channel setup
    ''' </summary>
    ''' <param name="psRequestGUID"></param>
    ''' <remarks></remarks>
    Protected Function RequestChannelConfirmation(ByVal psRequestGUID As String) As Boolean Implements IWCFBase.RequestChannelConfirmation

    End Function

    ''' <summary>
    ''' Used to confirm a confirmation of channel setup
    ''' </summary>
    ''' <param name="psRequestGUID"></param>
    ''' <remarks></remarks>
    Protected Function ConfirmChannelConfirmation(ByVal psRequestGUID As String) As Boolean Implements IWCFBase.ConfirmChannelConfirmation

    End Function

    ''' <summary>
    ''' Method used by the client to indicate that it is still alive.
    ''' </summary>
    ''' <param name="sHostName"></param>
    ''' <remarks></remarks>
    Protected Sub SendHeartBeat(ByVal sHostName As String) Implements IWCFBase.SendHeartBeat

        Dim sMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        ' Captured on the calling thread before the work is queued. The comparison inside the task
        ' uses it to discard heartbeats made stale by a stop.
        Dim session As Integer = heartBeatSession

        ' Set synchronously, so Connected reads True as soon as the call returns, before the
        ' queued work runs. It bypasses the Connected setter, so no connection message is logged.
        _connected = True

        ' The check runs on a thread-pool thread and the operation returns at once. Several queued
        ' heartbeats can reach the lock in any order, and the time stamped is when each one gets
        ' the lock, not when the call arrived.
        Task.Run(Sub()

                     Try

                         Dim raiseFail As Boolean = False

                         SyncLock heartBeatLock

                             ' Example: the last heartbeat was stamped at t, and the next one gets
                             ' the lock at t + 150 s. The gap is 150000 ms, which is above 120000,
                             ' so raiseFail is set; at t + 119 s nothing is raised. The gap is
                             ' measured only when a heartbeat arrives, so a client that stops
                             ' sending altogether raises nothing here.
                             If session = heartBeatSession Then

                                 'The client must have been dsconnected previously and now it has come back on line.
                                 If firstHeartBeatReceived = True And Me.Connected = True Then

                                     'Only bring up the warning dialog during connected
                                     If Now.Subtract(_LastHeartBeatReceived).TotalMilliseconds > _DeadHeartBeatInterval Then

                                         raiseFail = True

                                     End If

                                 End If

                                 ' Stamped on every heartbeat of the current session, late or not.
                                 ' One late heartbeat therefore raises the event once, and the
                                 ' on-time heartbeat after it does not.
                                 _LastHeartBeatReceived = DateTime.Now

                                 If firstHeartBeatReceived = False Then

                                     firstHeartBeatReceived = True

                                 End If

                             End If

                         End SyncLock

                         ' Raised after leaving the lock, so subscriber code running on this pool
                         ' thread does not hold up other heartbeats waiting for the lock.
                         If raiseFail = True Then

                             RaiseEvent AutomaticHeartBeatFail()

                         End If

                     Catch ex As Exception

                         ' Any failure inside the task is logged, marks the client as gone and
                         ' raises ConnectionInactive from this pool thread. The WCF caller never
                         ' sees the error, because the operation has already returned.
                         Dim strError As String = objGlobalEventHandler.RecordExceptionInfo(ex, Me.ParentModule, sMethodName, Me.FileName)

                         objGlobalEventHandler.EventLog_ACIM_General_Exception(Me.ParentModule, sMethodName, Me.FileName, strError)

                         'UI indicated by the bool value going false.
                         _connected = False

                         RaiseConnectionInactiveEvent()

                     End Try
                 End Sub)

    End Sub

    ''' <summary>
    ''' Returns the current process's ID
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function GetProcessID() As Integer Implements IWCFBase.GetProcessID

        Dim sMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Entering method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)

        Try

            ' The Return inside Try skips the trailing trace block. That block runs only after the
            ' catch, and the function then yields 0, the Integer default.
            Return Process.GetCurrentProcess().Id

        Catch ex As Exception

            Dim strError As String = objGlobalEventHandler.RecordExceptionInfo(ex, Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)

            objGlobalEventHandler.EventLog_ACIM_General_Exception(Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strError)

            Try
                If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "On Exception Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
            Catch innerEx As Exception

            End Try
        End Try

        Try
            If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.FileName, "Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)

        Catch ex As Exception

        End Try


    End Function

    Protected Function EnactContract(ByVal psFilename As MonitoringContract) As MonitoringContract Implements IWCFBase.EnactContract


    End Function

    Protected Function Acknowledge(ByVal psInputString As String) As String Implements IWCFBase.Acknowledge


    End Function

    ''' <summary>
    ''' Function is use to confirm communication
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function AttemptContact() As Boolean Implements IWCFBase.AttemptContact

        Dim sMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Entering method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)

        Try

            ' Stamps the heartbeat time without taking heartBeatLock and without setting
            ' firstHeartBeatReceived. The next SendHeartBeat measures its gap from this stamp, so
            ' a contact 90 s after a heartbeat and a heartbeat 90 s after that gives a 90 s gap.
            ' No AutomaticHeartBeatFail is raised, although 180 s passed between heartbeats.
            _LastHeartBeatReceived = DateTime.Now

            ' Returning here skips the trailing trace block. After an exception the function falls
            ' through and yields False, the Boolean default.
            Return True

        Catch ex As Exception

            Dim strError As String = objGlobalEventHandler.RecordExceptionInfo(ex, Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)

            objGlobalEventHandler.EventLog_ACIM_General_Exception(Me.ParentModule, System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strError)
            Try
                If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "On Exception Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)
            Catch innerEx As Exception

            End Try
        End Try

        Try
            If Me.DebugTrace = True Then Call objGlobalEventHandler.EventLog_ACIM_General_Log(sMethodName, Me.FileName, "Leaving method " & sMethodName & " in " & Me.FileName & ":" & Me.ParentModule)

        Catch ex As Exception

        End Try

    End Function

    Protected Function PushMessage(ByVal psMessage As String) As Boolean Implements IWCFBase.PushMessage


    End Function

    Protected Function ExecuteCustomActionPostContractTerminationAppStillActive() As CustomReturnTypes Implements IWCFBase.ExecuteCustomActionPostContractTerminationAppStillActive


    End Function

#End Region

#Region "Straight Through Routines"

    ''' <summary>
    ''' Visual Basic allows RaiseEvent only in the declaring class, so derived classes raise
    ''' ConnectionActive and ConnectionInactive through these two wrappers. Nothing else in this
    ''' class raises ConnectionActive.
    ''' </summary>
    Protected Sub RaiseConnectionActiveEvent()


        RaiseEvent ConnectionActive()

    End Sub

    Protected Sub RaiseConnectionInactiveEvent()

        ' Also used by SendHeartBeat's failure path, so it can run on a thread-pool thread.
        RaiseEvent ConnectionInactive()

    End Sub

#End Region

    ''' <summary>
    ''' Method replaces Heartbeat event
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClientInitiatedHostShutdown() Implements IWCFBase.ClientInitiatedHostShutdown

        'Used to handle closing the System Interface in the event of a host shutdown event from the client

        Call StopWCFTransmitter()

        ' Raised after the stop, whatever StopWCFTransmitter returned, because its result is
        ' discarded. Subscribers see Transmitting as False, and a stop failure shows only in the
        ' exception log.
        RaiseEvent HostShutdownEvent()

    End Sub

End Class
