' Connects over a local named pipe to an automation host and acts as a duplex client for it:
' outgoing commands go through the channel proxy, and host callbacks arrive on this object's
' callback methods and are re-raised as the _Forwarder events. Connection state lives in the base
' class's _connected flag and in AutomationReady. The factory's Closed and Faulted handlers clear
' both. Heartbeat and contact callbacks set _connected again. Most callbacks raise their forwarder
' on a thread-pool task, so the host's call returns without waiting for subscribers.
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports drareDex.ServiceDataContracts
Imports BravinorMonitor
Imports cimGlobalErrorHandler.ErrorHandler

Public Class AutomationClient
    Inherits BravinorWCFClient
    Implements IWCFAutomationCallbacks

#Region "Declarations and Properties"

    ''' <summary>
    ''' Proxy produced by channelFactory in CreateChannel. The public command methods skip the call
    ''' while it is Nothing.
    ''' </summary>
    Private WithEvents Commands As IWCFAutomation
    ''' <summary>
    ''' WithEvents lets the Handles clauses below receive the factory's lifecycle events. It is
    ''' replaced every time CreateChannel runs.
    ''' </summary>
    Private WithEvents channelFactory As DuplexChannelFactory(Of IWCFAutomation)

    ''' <summary>
    ''' Set True only by an AutomationReadyStatus callback carrying True. Reset to False only when
    ''' the factory closes or faults.
    ''' </summary>
    Public Property AutomationReady As Boolean = False

#End Region

#Region "Events"

    ''' <summary>
    ''' Each _Forwarder event mirrors one host callback so that consumers of this class never
    ''' implement the callback contract themselves.
    ''' </summary>
    Public Event FailJobWithSecondShiftErrors_Forwarder()
    Public Event ProcessJob_Forwarder(jobFolder As String)
    Public Event SetConfiguration_forwarder()
    Public Event SetNodeType_forwarder()
    Public Event AutomationReadyStatus_Forwarder(bAutomationReady As Boolean)
    Public Event UpdateACIMProgress_Forwarder(ByVal dProgress As Double, ByVal sProcess As String, ByVal sStatusMessage As String)
    Public Event UpdateZALRELIOTotalProgress_Forwarder(ByVal dProgress As Double, ByVal sProcess As String, ByVal Automation_CurrentJob As Integer, ByVal Automation_TotalJobs As Integer)
    Public Event AutomationCommMessage_Forwarder(message As String)
    Public Event AutomationJobFinish_Forwarder(JobPass As String, FailureNotes As String, bInfrastructureFail As Boolean)
    Public Event AutomationExceptionData_Forwarder(sMessage As String)
    Public Event SendAutoCIMStatusMessage_Forwarder(message As String)
    Public Event SendAutomationOutputFoldertoACIM_Forwarder(outputfolder As String)
    Public Event ObjectHasBeenDisposedException_Forwarder()

#End Region

#Region "Subs and Functions"

#Region "External Accessible Methods"

    ''' <summary>
    ''' The endpoint defaults to a fixed local pipe address, and callers can pass another one. All
    ''' other connection settings are fixed literals handed to the base constructor.
    ''' </summary>
    Public Sub New(Optional ByVal ServiceChannel As String = "net.pipe://localhost/Automation/123456789")
        MyBase.New(ServiceChannel, True, "Automation", True, 40000, 20000)
    End Sub

    Protected Overrides Sub CreateChannel(ServiceChannel As String)

        ' Passing Me as the callback instance routes every host-to-client call onto the
        ' IWCFAutomationCallbacks members of this object. The binding uses security mode None.
        channelFactory = New DuplexChannelFactory(Of IWCFAutomation)(Me, New NetNamedPipeBinding(NetNamedPipeSecurityMode.None),
                                                    New EndpointAddress(clientServiceChannel))
        '---------------------------------------------------------
        Commands = channelFactory.CreateChannel
        ' Hands the new factory and proxy to the base class so its connection handling uses this
        ' channel from now on.
        ReinitializePipe(channelFactory, Commands)

    End Sub

    Protected Overridable Sub pipeFactory_Closed(sender As Object, e As System.EventArgs) Handles channelFactory.Closed
        ' Clears both flags before raising the inactive event, so handlers see a disconnected,
        ' not-ready client. StartTransmittingAsync then begins reconnecting.
        _connected = False
        AutomationReady = False
        RaiseConnectionInactiveEvent()
        StartTransmittingAsync()
    End Sub

    Protected Overridable Sub pipeFactory_Closing(sender As Object, e As System.EventArgs) Handles channelFactory.Closing
    End Sub

    Protected Overridable Sub pipeFactory_Faulted(sender As Object, e As System.EventArgs) Handles channelFactory.Faulted
        _connected = False
        AutomationReady = False
        ' The channel is rebuilt only while the base class reports it is transmitting. Otherwise
        ' the client stays disconnected until transmission restarts.
        If Transmitting Then RecreateChannel()
        RaiseConnectionInactiveEvent()
    End Sub

    Protected Overridable Sub pipeFactory_Opened(sender As Object, e As System.EventArgs) Handles channelFactory.Opened
    End Sub

    Protected Overridable Sub pipeFactory_Opening(sender As Object, e As System.EventArgs) Handles channelFactory.Opening
    End Sub

    Public Sub ClientInitiatedHostShutdown()
        ' VB's And evaluates both operands, but neither side dereferences Commands. When the
        ' client is not connected, the command is dropped without an error or a queue.
        If Connected = True And Commands IsNot Nothing Then
            Commands.ClientInitiatedHostShutdown()
        End If
    End Sub

    Public Sub TestAutomation(AutomationJobFileLocation As String)
        If Connected = True And Commands IsNot Nothing Then
            Commands.TestAutomation(AutomationJobFileLocation)
        End If
    End Sub

    ''' <summary>
    ''' The collection of job file locations, the configuration and the machine lists are passed
    ''' through unchanged in a single call.
    ''' </summary>
    Public Sub RunAutomationJob(ByVal AutomationJobFileLocation As Collection, ByVal Configuration As DC_Configuration, ByVal Machines As DC_MachineLists)
        If Connected = True And Commands IsNot Nothing Then
            Commands.RunAutomationJob(AutomationJobFileLocation, Configuration, Machines)
        End If
    End Sub

    Public Sub StopAutomationJob(ByVal sFailMessage As String, ByVal pbInfrastructureFail As Boolean)
        If Connected = True And Commands IsNot Nothing Then
            Commands.StopAutomationJob(sFailMessage, pbInfrastructureFail)
        End If
    End Sub

    ''' <summary>
    ''' Records that the host ended the channel and marks the client disconnected. Unlike Closed, no
    ''' inactive event is raised here.
    ''' </summary>
    Public Sub HostInitiatedShutdown() Implements IWCFAutomationCallbacks.HostInitiatedShutdown
        HostNotifiedChannelShutdown = True
        _connected = False
    End Sub

#End Region

#Region "Event Subs"

    ''' <summary>
    ''' A heartbeat only refreshes the connected flag. It raises no event.
    ''' </summary>
    Private Sub IWCFAutomationCallbacks_HeartBeatReceived() Implements IWCFAutomationCallbacks.HeartBeatReceived
        _connected = True
    End Sub

    Private Sub ContactReceived(userMessage As String) Implements IWCFAutomationCallbacks.ContactReceived
        _connected = True
    End Sub


    Private Sub SendingErrorData(sMessage As String) Implements IWCFAutomationCallbacks.SendingErrorData
    End Sub

    Private Sub SendingMessage(sMessage As String) Implements IWCFAutomationCallbacks.SendingMessage
    End Sub

    ''' <summary>
    ''' ContactConfirmed is the only callback that raises the base class's active-connection event.
    ''' It runs on a worker task, so the host's call returns at once. The bConfirmed value is not
    ''' examined.
    ''' </summary>
    Private Sub ContactConfirmed(bConfirmed As Boolean) Implements IWCFAutomationCallbacks.ContactConfirmed
        Dim TaskToStart = Task.Run(Function()
                                       ' Any exception from a subscriber is caught and discarded,
                                       ' so it never reaches the host or this thread. The same
                                       ' pattern repeats in the callbacks below.
                                       Try
                                           _connected = True
                                           RaiseConnectionActiveEvent()
                                       Catch ex As Exception

                                       End Try
                                       Return True
                                   End Function)
    End Sub

    ''' <summary>
    ''' Echoes the input back to the host unchanged.
    ''' </summary>
    Private Function ReturnString(psInputString As String) As String Implements IWCFAutomationCallbacks.ReturnString
        Return psInputString
    End Function

    Private Sub AutomationReadyStatus(bAutomationReady As Boolean) Implements IWCFAutomationCallbacks.AutomationReadyStatus
        Dim TaskToStart = Task.Run(Function()
                                       Try
                                           ' A False status is ignored, so readiness cannot be
                                           ' withdrawn through this callback. Only the factory's
                                           ' Closed or Faulted handler resets it.
                                           If bAutomationReady = True Then
                                               AutomationReady = True
                                               RaiseEvent AutomationReadyStatus_Forwarder(AutomationReady)
                                           End If

                                       Catch ex As Exception

                                       End Try
                                       Return True
                                   End Function)
    End Sub

    Private Sub UpdateACIMProgress(ByVal dProgress As Double, ByVal sProcess As String, ByVal sStatusMessage As String) Implements IWCFAutomationCallbacks.UpdateACIMProgress
        ' Because each forward runs on its own thread-pool task and the task is never awaited, two
        ' progress updates sent close together may reach subscribers out of order.
        Dim TaskToStart = Task.Run(Function()
                                       Try
                                           RaiseEvent UpdateACIMProgress_Forwarder(dProgress, sProcess, sStatusMessage)
                                       Catch ex As Exception

                                       End Try
                                       Return True
                                   End Function)
    End Sub

    ''' <summary>
    ''' The host's total-progress callback is forwarded as UpdateZALRELIOTotalProgress_Forwarder,
    ''' with the arguments passed in the same order.
    ''' </summary>
    Private Sub UpdateACIMTotalProgress(ByVal dProgress As Double, ByVal sProcess As String, ByVal Automation_CurrentJob As Integer, ByVal Automation_TotalJobs As Integer) Implements IWCFAutomationCallbacks.UpdateACIMTotalProgress
        Dim TaskToStart = Task.Run(Function()
                                       Try
                                           RaiseEvent UpdateZALRELIOTotalProgress_Forwarder(dProgress, sProcess, Automation_CurrentJob, Automation_TotalJobs)
                                       Catch ex As Exception

                                       End Try
                                       Return True
                                   End Function)
    End Sub

    Private Sub AutomationCommMessage(message As String) Implements IWCFAutomationCallbacks.AutomationCommMessage
        Dim TaskToStart = Task.Run(Function()
                                       Try
                                           RaiseEvent AutomationCommMessage_Forwarder(message)
                                       Catch ex As Exception

                                       End Try
                                       Return True
                                   End Function)
    End Sub

    Private Sub SendAutoCIMStatusMessage(message As String) Implements IWCFAutomationCallbacks.SendAutoCIMStatusMessage
        Dim TaskToStart = Task.Run(Function()
                                       Try
                                           RaiseEvent SendAutoCIMStatusMessage_Forwarder(message)
                                       Catch ex As Exception

                                       End Try
                                       Return True
                                   End Function)
    End Sub

    ''' <summary>
    ''' The host reports the outcome as a Boolean together with the notes and the infrastructure
    ''' flag. All three are relayed as they arrive.
    ''' </summary>
    Private Sub AutomationJobFinish(JobPass As Boolean, FailureNotes As String, bInfrastructureFail As Boolean) Implements IWCFAutomationCallbacks.AutomationJobFinish
        Dim TaskToStart = Task.Run(Function()
                                       Try
                                           RaiseEvent AutomationJobFinish_Forwarder(JobPass, FailureNotes, bInfrastructureFail)
                                       Catch ex As Exception

                                       End Try
                                       Return True
                                   End Function)
    End Sub

    Private Sub SendAutomationOutputFoldertoACIM(outputfolder As String) Implements IWCFAutomationCallbacks.SendAutomationOutputFoldertoACIM
        Dim TaskToStart = Task.Run(Function()
                                       Try
                                           RaiseEvent SendAutomationOutputFoldertoACIM_Forwarder(outputfolder)
                                       Catch ex As Exception

                                       End Try
                                       Return True
                                   End Function)
    End Sub

    ''' <summary>
    ''' Unlike the other callbacks, this one is Public, so code in the same process can also call it
    ''' to raise AutomationExceptionData_Forwarder.
    ''' </summary>
    Public Sub SendingAutomationExceptionData(ByVal sMessage As String) Implements IWCFAutomationCallbacks.SendingAutomationExceptionData
        Dim TaskToStart = Task.Run(Function()
                                       Try
                                           RaiseEvent AutomationExceptionData_Forwarder(sMessage)
                                       Catch ex As Exception

                                       End Try
                                       Return True
                                   End Function)
    End Sub

    Private Sub FailJobWithSecondShiftErrors() Implements IWCFAutomationCallbacks.FailJobWithSecondShiftErrors
        ' This forward runs synchronously on the callback's own thread, with no task and no catch.
        ' Subscriber exceptions therefore propagate back into the callback call.
        RaiseEvent FailJobWithSecondShiftErrors_Forwarder()
    End Sub

    ''' <summary>
    ''' Re-raises the base class's disposed-object event under this class's forwarder name for
    ''' outside subscribers.
    ''' </summary>
    Private Sub AutomationClient_ObjectHasBeenDisposed() Handles Me.ObjectHasBeenDisposedException
        RaiseEvent ObjectHasBeenDisposedException_Forwarder()
    End Sub

#End Region

#End Region

End Class
