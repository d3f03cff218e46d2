' Links two processes over a local named pipe with WCF duplex contracts. SolidCIMClient sends
' calls through an IWCFSolidCIM channel and receives IWCFSolidCimCallbacks on itself. SolidCIMHost
' implements IWCFSolidCIM and raises an event for each incoming call. It pushes messages, progress
' and completion back through the callback channel it captured when contact was made. SCIMFinished
' ties StartSCIM, SCIMComplete and HostInitiatedShutdown together, so a shutdown before completion
' is reported as a timeout. Two small classes give string keys for log categories and diagnostic
' records, plus a table of event ids.
Imports System.IO
Imports System.IO.Ports
Imports System.ServiceModel
Public Class SolidCIMClient
    Inherits BravinorWCFClient
    Implements IWCFSolidCimCallbacks
    ' Implementation of the Pipe Client
    Public SCIMFinished As Boolean = False

    'Initializes the DuplexManager execution of both the WCF Transmitting client and the WCF receiving host on the client class
    Public Sub New(Optional ServiceChannel As String = "net.pipe://localhost/SolidCIM/123456789")
        MyBase.New(ServiceChannel, False, "SolidCIM", True, 15000, 20000)
        ' The following line begains the transmitter
        StartTransmittingAsync()
    End Sub

    ' declarations for the communication API of SCIM
    Private Commands As IWCFSolidCIM
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below stay bound to whichever factory
    ''' CreateChannel assigned most recently; assigning a new factory moves the handlers off the old
    ''' one.
    ''' </summary>
    Private WithEvents channelFactory As System.ServiceModel.DuplexChannelFactory(Of IWCFSolidCIM)

    Protected Overrides Sub CreateChannel(ServiceChannel As String)
        ' Passing Me as the callback instance makes host callbacks land on this object's
        ' IWCFSolidCimCallbacks methods. The address is read from clientServiceChannel and the
        ' pipe runs with no transport security.
        channelFactory = New System.ServiceModel.DuplexChannelFactory(Of IWCFSolidCIM)(Me, New NetNamedPipeBinding(NetNamedPipeSecurityMode.None), New EndpointAddress(clientServiceChannel))
        Commands = channelFactory.CreateChannel
        ReinitializePipe(channelFactory, Commands)
    End Sub
    ''' <summary>
    ''' A closed factory means no channel, so the connected flag drops and listeners are told the
    ''' link is inactive.
    ''' </summary>
    Protected Overridable Sub pipeFactory_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles channelFactory.Closed
        _connected = False
        RaiseConnectionInactiveEvent()
    End Sub
    Protected Overridable Sub pipeFactory_Closing(ByVal sender As Object, ByVal e As System.EventArgs) Handles channelFactory.Closing

    End Sub
    ''' <summary>
    ''' The channel is rebuilt only while Transmitting is true, so a fault after transmitting has
    ''' stopped does not reopen the pipe. Listeners are notified after the rebuild attempt.
    ''' </summary>
    Protected Overridable Sub pipeFactory_Faulted(ByVal sender As Object, ByVal e As System.EventArgs) Handles channelFactory.Faulted
        _connected = False

        If Transmitting Then RecreateChannel()
        RaiseConnectionInactiveEvent()
    End Sub
    Protected Overridable Sub pipeFactory_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles channelFactory.Opened

    End Sub
    Protected Overridable Sub pipeFactory_Opening(ByVal sender As Object, ByVal e As System.EventArgs) Handles channelFactory.Opening

    End Sub

    ''' <summary>
    ''' SCIMFinished is cleared before the call so that a HostInitiatedShutdown arriving before
    ''' SCIMComplete raises HostCommunicationTimeoutEvent. Returns False without contacting the host
    ''' when disconnected or when no channel exists.
    ''' </summary>
    Public Function StartSCIM(psFileName As String) As Boolean
        SCIMFinished = False
        If Connected And Not (Commands Is Nothing) Then
            Return Commands.StartSCIM(psFileName)
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Unlike StartSCIM this leaves SCIMFinished alone, so sending a command does not arm the
    ''' timeout report. Returns False when there is no connected channel.
    ''' </summary>
    Public Function SendCommand(command As String) As Boolean
        If Connected And Not (Commands Is Nothing) Then
            Return Commands.SendCommand(command)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Resets SCIMFinished the same way as StartSCIM, so this call is also treated as an operation
    ''' awaiting completion.
    ''' </summary>
    Public Function UniqueBehaviorPassThru(SpecialKey As String) As Boolean
        SCIMFinished = False
        If Connected And Not (Commands Is Nothing) Then
            Return Commands.UniqueBehaviorPassThru(SpecialKey)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Order matters: the connected flag drops first, then the timeout event fires only if no
    ''' SCIMComplete arrived since the last StartSCIM or UniqueBehaviorPassThru, and the channel is
    ''' rebuilt last. Example: StartSCIM, then shutdown with no completion gives a timeout event;
    ''' StartSCIM, SCIMComplete, then shutdown gives none.
    ''' </summary>
    Public Sub HostInitiatedShutdown() Implements IWCFSolidCimCallbacks.HostInitiatedShutdown
        HostNotifiedChannelShutdown = True
        _connected = False
        If SCIMFinished = False Then
            RaiseEvent HostCommunicationTimeoutEvent()
        End If
        RecreateChannel()
    End Sub
    Public Event HostCommunicationTimeoutEvent()


    ''' <summary>
    ''' Heartbeats only refresh the connected flag and raise no event.
    ''' </summary>
    Private Sub HeartBeatReceived() Implements IWCFSolidCimCallbacks.HeartBeatReceived
        _connected = True
    End Sub

    ''' <summary>
    ''' The message text is ignored; any contact counts as proof of connection.
    ''' </summary>
    Private Sub ContactReceived(userMessage As String) Implements IWCFSolidCimCallbacks.ContactReceived
        _connected = True
    End Sub

    ''' <summary>
    ''' Only a confirmed contact raises the active event, after the flag is set.
    ''' </summary>
    Private Sub ContactConfirmed(bConfirmed As Boolean) Implements IWCFSolidCimCallbacks.ContactConfirmed
        _connected = True
        RaiseConnectionActiveEvent()
    End Sub

    Public Event SCIMFinshed()
    ''' <summary>
    ''' Error data and plain messages from the host are accepted and discarded.
    ''' </summary>
    Private Sub SendingErrorData(sMessage As String) Implements IWCFSolidCimCallbacks.SendingErrorData

    End Sub

    Private Sub SendingMessage(sMessage As String) Implements IWCFSolidCimCallbacks.SendingMessage

    End Sub

    ''' <summary>
    ''' The flag is set before the event is raised, so handlers already see completion and a later
    ''' shutdown is not reported as a timeout.
    ''' </summary>
    Private Sub SCIMComplete() Implements IWCFSolidCimCallbacks.SCIMComplete
        SCIMFinished = True
        RaiseEvent SCIMFinshed()
    End Sub

    Public Event UpdateInterfaceProgress_Forwarder(dProgress As Double, sProcess As String, sProgressText As String)
    ''' <summary>
    ''' Progress callbacks are re-raised unchanged as public events for the user interface.
    ''' </summary>
    Private Sub UpdateInterfaceProgress(dProgress As Double, sProcess As String, sProgressText As String) Implements IWCFSolidCimCallbacks.UpdateInterfaceProgress
        RaiseEvent UpdateInterfaceProgress_Forwarder(dProgress, sProcess, sProgressText)
    End Sub
    Public Event UpdateInterfaceTotalProgress_Forwarder(dProgress As Double, sProcess As String)
    Private Sub UpdateTotalProgress(dProgress As Double, sProcess As String) Implements IWCFSolidCimCallbacks.UpdateTotalProgress
        RaiseEvent UpdateInterfaceTotalProgress_Forwarder(dProgress, sProcess)
    End Sub
    Public Event ProcessJob_Forwarder(jobFolder As String)
    Public Event SendSCIMCommMessage_Forwarder(sMessage As String)
    ''' <summary>
    ''' Public and re-raised unchanged, so local code can also push a message to the same listeners.
    ''' </summary>
    Public Sub SendSCIMCommMessage(sMessage As String) Implements IWCFSolidCimCallbacks.SendSCIMCommMessage
        RaiseEvent SendSCIMCommMessage_Forwarder(sMessage)
    End Sub
    ''' <summary>
    ''' Echoes its input unchanged back to the host.
    ''' </summary>
    Private Function ReturnString(psInputString As String) As String Implements IWCFSolidCimCallbacks.ReturnString
        Return psInputString
    End Function
End Class

'---------------------------
'Tested  Communication INterface with the The SolidCIM Module.
Public Class SolidCIMHost
    Inherits BravinorWCFHost
    Implements IWCFSolidCIM

    ''' <summary>
    ''' Captured from the operation context in AttemptContact. Every outbound method below does
    ''' nothing until it is set and Connected is true.
    ''' </summary>
    Private CallbackCommands As IWCFSolidCimCallbacks

    Public Event StartSCIMCommand(ByVal psFileName As String)
    Public Event SendCommandtoACAD(command As String)
    Public Event NotifySCIMOfUniqueBehavior(SpecialKey As String)

    Private _sStartSCIMLocation As String = ""
    Private Property sStartSCIMLocation As String
        Get
            Return _sStartSCIMLocation
        End Get
        Set(value As String)
            _sStartSCIMLocation = value
        End Set
    End Property

    ''' <summary>
    ''' hostServiceChannel is assigned before InitializeHost because InitializeHost builds the
    ''' ServiceHost and endpoint from it.
    ''' </summary>
    Sub New(Optional ByVal serviceChannel As String = "net.pipe://localhost/SolidCIM/123456789")
        MyBase.New(serviceChannel, "SolidCIM", drareDex.ServiceDataContracts.ConcurrencyModeEnum.Concurrency_Mode_Default)
        hostServiceChannel = serviceChannel
        InitializeHost()
    End Sub

    Public Overrides Sub InitializeHost()
        ' Hosting the instance Me means every client call reaches this object, so the events below
        ' fire on it.
        WCFHost = New ServiceHost(Me, New Uri(hostServiceChannel))
        Dim pipeBinding As New NetNamedPipeBinding(NetNamedPipeSecurityMode.None)
        ' Each TimeSpan(0, 30, 0) is 0 hours, 30 minutes, 0 seconds, giving every phase of the
        ' pipe a 30 minute limit.
        pipeBinding.OpenTimeout = New System.TimeSpan(0, 30, 0)
        pipeBinding.CloseTimeout = New System.TimeSpan(0, 30, 0)
        pipeBinding.SendTimeout = New System.TimeSpan(0, 30, 0)
        pipeBinding.ReceiveTimeout = New System.TimeSpan(0, 30, 0)
        WCFHost.AddServiceEndpoint(GetType(IWCFSolidCIM), pipeBinding, hostServiceChannel)
    End Sub

    ''' <summary>
    ''' Must run inside a service operation, because OperationContext.Current supplies the callback
    ''' channel. Any exception while getting it marks the host disconnected and returns False.
    ''' </summary>
    Protected Overrides Function AttemptContact() As Boolean
        Try
            ' Get a callback client that contains the ' callback contract.
            CallbackCommands = System.ServiceModel.OperationContext.Current.GetCallbackChannel(Of IWCFSolidCimCallbacks)()
            ' The confirmation is sent on a background task that is not awaited. Connected becomes
            ' True and True is returned at once, and a failed confirmation is swallowed without
            ' changing that result.
            Task.Run(Function()
                         Try
                             ' Now trying to send callbackConfirmed message to the client that the host has connected.
                             CallbackCommands.ContactConfirmed(True)
                             CallbackCommands.SendingMessage("SolidCIM SERVER RESPONSE")
                         Catch ex As Exception
                             ' Unable to notify the client that the connection has been made
                         End Try
                         Return True
                     End Function)
            Connected = True
            RaiseConnectionActiveEvent()
            Return True
        Catch ex As Exception
            Connected = False 'ContactConfirmed was not received by the client
            RaiseConnectionInactiveEvent()
            Return False 'Contact was not established by the client
        End Try
    End Function
    ''' <summary>
    ''' The client is told first so it can flag the shutdown and rebuild its channel. A failure to
    ''' notify is ignored so the base stop always runs.
    ''' </summary>
    Public Overrides Function StopWCFTransmitter() As Boolean
        ' Before stopping the transmitter, let the client know
        If CallbackCommands IsNot Nothing And Connected = True Then
            Try
                CallbackCommands.HostInitiatedShutdown()
            Catch ex As Exception
            End Try
        End If
        Return MyBase.StopWCFTransmitter
    End Function

    ''' <summary>
    ''' Each push method silently drops its data when no client callback exists or the host is not
    ''' connected.
    ''' </summary>
    Public Sub SendMessage(message As String)
        If Not (CallbackCommands Is Nothing) And Connected = True Then
            CallbackCommands.SendingMessage(message)
        End If
    End Sub
    Public Sub SendErrorData(message As String)
        If Not (CallbackCommands Is Nothing) And Connected = True Then
            CallbackCommands.SendingErrorData(message)
        End If
    End Sub
    Public Sub SCIMComplete()
        If Not (CallbackCommands Is Nothing) And Connected = True Then
            CallbackCommands.SCIMComplete()
        End If
    End Sub

    Public Sub UpdateInterfaceProgress(dProgress As Double, sProcess As String, sProgressText As String)
        If Not (CallbackCommands Is Nothing) And Connected = True Then
            CallbackCommands.UpdateInterfaceProgress(dProgress, sProcess, sProgressText)
        End If
    End Sub
    Public Sub UpdateInterfaceTotalProgress(dProgress As Double, sProcess As String)
        If Not (CallbackCommands Is Nothing) And Connected = True Then
            CallbackCommands.UpdateTotalProgress(dProgress, sProcess)
        End If
    End Sub
    Public Sub SendSCIMCommMessage(sMessage As String)
        If Not (CallbackCommands Is Nothing) And Connected = True Then
            CallbackCommands.SendSCIMCommMessage(sMessage)
        End If
    End Sub

    ''' <summary>
    ''' The file name is kept in sStartSCIMLocation and then handed to StartSCIMCommand handlers.
    ''' True is returned regardless of what the handlers do.
    ''' </summary>
    Private Function StartSCIM(psFileName As String) As Boolean Implements IWCFSolidCIM.StartSCIM
        Dim ProcedureName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        ProcedureName = ProcedureName & ":" & System.Reflection.MethodBase.GetCurrentMethod().Module.Name
        sStartSCIMLocation = psFileName
        RaiseEvent StartSCIMCommand(sStartSCIMLocation)
        Return True
    End Function

    ''' <summary>
    ''' Forwards the command text to SendCommandtoACAD handlers and reports success unconditionally.
    ''' </summary>
    Private Function SendCommand(command As String) As Boolean Implements IWCFSolidCIM.SendCommand
        Dim ProcedureName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        ProcedureName = ProcedureName & ":" & System.Reflection.MethodBase.GetCurrentMethod().Module.Name
        RaiseEvent SendCommandtoACAD(command)
        Return True
    End Function

    ''' <summary>
    ''' Forwards the key to NotifySCIMOfUniqueBehavior handlers and reports success unconditionally.
    ''' </summary>
    Private Function UniqueBehaviorPassThru(SpecialKey As String) As Boolean Implements IWCFSolidCIM.UniqueBehaviorPassThru
        Dim ProcedureName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        ProcedureName = ProcedureName & ":" & System.Reflection.MethodBase.GetCurrentMethod().Module.Name
        RaiseEvent NotifySCIMOfUniqueBehavior(SpecialKey)
        Return True
    End Function


End Class

''' <summary>
''' The private constructor limits instances to the shared fields below, so callers compare by
''' reference and use ToString for the log name.
''' </summary>
Public Class SolidCIMLogEnumTypes
    'Use a class instead of an enumerated list so we can override the tostring method to return a text string
    'associated with an event for logging purposes.
    Private Key As String
    Private Sub New(sKey As String)
        Me.Key = sKey
    End Sub
    Public Shared ReadOnly SCIMAppLog As New SolidCIMLogEnumTypes("SCIM_Application_Log")
    Public Shared ReadOnly SCIMManagedAssem As New SolidCIMLogEnumTypes("SCIM_Managed_Assembly")
    Public Shared ReadOnly SCIMWCFTransmitter As New SolidCIMLogEnumTypes("SCIM_WCF_Transmitter")
    Public Shared ReadOnly SCIMWCFDiagnostics As New SolidCIMLogEnumTypes("SCIM_WCF_Diagnostics")
    Public Overrides Function ToString() As String
        Return Me.Key
    End Function
End Class

''' <summary>
''' Same pattern as SolidCIMLogEnumTypes, with one instance for procedure entry and one for exit.
''' </summary>
Public Class SolidCIMEnumDiagnosticRecordType
    'Use a class instead of an enumerated list so we can override the tostring method to return a text string
    'associated with an event for logging purposes.
    Private Key As String
    Private Sub New(sKey As String)
        Me.Key = sKey
    End Sub
    Public Shared ReadOnly ProcEntry As New SolidCIMEnumDiagnosticRecordType("Diagnostic_Procedure_Entry")
    Public Shared ReadOnly ProcExit As New SolidCIMEnumDiagnosticRecordType("Diagnostic_Procedure_Exit")
    Public Overrides Function ToString() As String
        Return Me.Key
    End Function

    ''' <summary>
    ''' Ids run from 1000 to 1004 for the managed assembly and from 1100 to 1102 for the
    ''' transmitter. The transmitter start failure is 1301.
    ''' </summary>
    Public Enum SCIM_Event_ID 'This list keeps track of the various exceptions captured in the log file under each respective class.
        SCIMMANAGEDNETASSEMINITITIALIZE = 1000
        SCIMMANAGEDNETASSEMTERMINATION = 1001
        SCIMMANAGEDNETASSEMCLASSINSTANTIATE = 1002
        SCIMMANAGEDNETASSEMCLASSDISPOSE = 1003
        SCIMMANAGEDNETASSEMDIAGNOSTIC = 1004
        TRANSMITTER_START_ATTEMPT = 1100
        TRANSMITTER_START_SUCCESS = 1101
        TRANSMITTER_CHANNEL_INFORMATION = 1102
        TRANSMITTER_START_FAIL = 1301
    End Enum

End Class
