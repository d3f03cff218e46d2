' Connects this application to the automation service over a duplex named pipe. Outgoing requests
' go through the Commands proxy. Incoming callbacks arrive on the IWCFAutoCIMServerCallbacks
' members and are raised again as _Forwarder events for the rest of the program. Connection state
' lives in the base class's _connected flag: the heartbeat, contact and confirmation callbacks set
' it, and host shutdown and the factory's Closed and Faulted handlers clear it. Command methods
' test that state before every send and otherwise tear the factory down. Most methods hide
' failures behind empty results, but JobFinish and GetGlobalSettingsFromDatabase throw instead.
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.Threading
Imports BravinorMonitor
Imports drareDex.ServiceDataContracts
Imports valtaVan

''' <summary>
''' Inherits connection bookkeeping from BravinorWCFClient and implements the callback contract
''' itself. One instance is both the caller and the callback object handed to the duplex factory in
''' CreateChannel.
''' </summary>
Public Class AutoCIMServiceClient : Inherits BravinorWCFClient
    Implements IWCFAutoCIMServerCallbacks

    ''' <summary>
    ''' Proxy for the service contract. It stays Nothing until the thread-pool work item in
    ''' CreateChannel has run, and each run of CreateChannel assigns a new one. That is why every
    ''' use first tests it for Nothing.
    ''' </summary>
    Private WithEvents Commands As IWCFAutoCIMServer
    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below receive this factory's Closed,
    ''' Closing, Faulted, Opened and Opening events. Assigning a new factory moves those handlers to
    ''' it automatically, and the previous instance stops reporting.
    ''' </summary>
    Private WithEvents channelFactory As DuplexChannelFactory(Of IWCFAutoCIMServer)

#Region "Events"

    ''' <summary>
    ''' Each _Forwarder event is raised from the matching callback in the Callbacks region, with the
    ''' callback's arguments passed through unchanged. RaiseEvent runs handlers synchronously, so a
    ''' callback does not return to WCF until every subscriber has finished.
    ''' </summary>
    Public Event ProcessJob_Forwarder(ByVal objJobRecord As DC_JobRecord, ByVal objJobConfig As DC_Configuration, ByVal objMachines As DC_MachineLists)
    Public Event PublishStandardQueue_Forwarder(ByVal StandardQueueList As DC_Lists, ByVal StandardQueueCount As Integer)
    Public Event PublishPriorityQueue_Forwarder(ByVal PriorityQueueList As DC_Lists, ByVal PriorityQueueCount As Integer)
    Public Event PublishFailedJobList_Forwarder(ByVal FailedJobList As DC_JobLists, ByVal FailJobCount As Integer)
    Public Event PublishHoldJobList_Forwarder(ByVal HoldJobList As DC_Lists, ByVal HoldQueueCount As Integer)
    Public Event SendLocalNodeJobTypetoAutoCIM_Forwarder(ByVal JobType As String, ByVal psLocalNodeMasterStatus As String, ByVal psLocalNodeName As String)
    Public Event CDriveData_Forwarder(ByVal PercentUsed As Integer, ByVal TotalCDrive As Integer)
    Public Event CPUUsageData_Forwarder(ByVal CPUUsage As Integer)
    Public Event MemoryUsageData_Forwarder(ByVal MemoryUsage As Integer)
    Public Event SendLast10JobstoAutoCIM_Forwarder(ByVal Last10Jobs As DC_JobLists)
    Public Event SendLast24HourJobstoAutoCIM_Forwarder(ByVal Last24HourJobs As DC_JobLists)
    Public Event SendGlobalSettingsToAutoCIM_Forwarder(ByVal GlobalSettings As DC_GlobalSettings)
    Public Event NodeRegisterRecordCreated_Forwarder(ByVal psNodeData As DC_NodeRegister)
    Public Event NodeRegisterRecordUpdated_Forwarder(ByVal psNodeData As DC_NodeRegister)
    Public Event MultipleNodeNamesExist_Forwarder()
    Public Event MultipleMasterNodesExist_Forwarder()
    Public Event SetConfiguration_Forwarder(ByVal psJobFolder As String)
    Public Event SetNodeType_Forwarder(ByVal psJobFolder As String)
    Public Event MoveToPriorityQueue_Forwarder(ByVal JobGUID As String)
    Public Event MoveToStandardQueue_Forwarder(ByVal JobGUID As String)
    Public Event NodeNameDoesNotMatchComputerName_Forwarder()
    Public Event MasterNodeNotDetected_Forwarder()
    Public Event MasterNodeDetected_Forwarder()
    Public Event WindowsServiceStatus_Forwarder(ByVal psStatus As NodeStatusEnum)
    ''' <summary>
    ''' Carries one subordinate node's resource figures, recent jobs and current job progress in a
    ''' single event, identified by SubNodeNumber and NodeGUID, exactly as the
    ''' SubordinateNodeHealthData callback receives them.
    ''' </summary>
    Public Event SubordinateNodeHealthData_Forwarder(ByVal CPUUsage As Integer, ByVal MemoryUsage As Integer, ByVal CDriveUsage As Integer, ByVal TotalCDrive As Integer, ByVal SubNodeNumber As Integer, ByVal NodeName As String, ByVal Last24HourJobs As DC_JobLists, ByVal NodeJobProgress As Single, ByVal NodeJobname As String, ByVal NodeJobProgressDescription As String, ByVal Nodestatus As String, ByVal NodeHealthStatus As String, ByVal NodeGUID As String)
    Public Event SubordinateNodes_ResetInterface_Forwarder(ByVal NodeIndex As Integer)
    Public Event NoAvailableJobs_Forwarder()
    Public Event ShutDownAutomation_Forwarder()

#End Region

#Region "Init"

    ''' <summary>
    ''' The default address points at a named pipe on the local machine. The remaining
    ''' base-constructor arguments are fixed here and are not exposed to callers.
    ''' </summary>
    Public Sub New(Optional ByVal ServiceChannel As String = "net.pipe://localhost/AutoCIM/AutoCIM",
                   Optional ByVal psAutomaticRestart As Boolean = True)
        MyBase.New(ServiceChannel, psAutomaticRestart, "AutoCIM Server Client", True, 15000, 20000)

        ' pipeFactory_Closed reads AutomaticRestart to decide whether to rebuild the channel. It
        ' is assigned here from the constructor argument once the base constructor has returned.
        AutomaticRestart = psAutomaticRestart

    End Sub

    ''' <summary>
    ''' Builds a duplex factory over a named-pipe binding with security mode None. Me is passed as
    ''' the callback instance, so every service callback lands on a method in the Callbacks region
    ''' of this object.
    ''' </summary>
    Protected Overrides Sub CreateChannel(ServiceChannel As String)
        '' Set your service endpoint built from your custom class
        channelFactory = New DuplexChannelFactory(Of IWCFAutoCIMServer)(Me, New NetNamedPipeBinding(NetNamedPipeSecurityMode.None),
                                                                        New EndpointAddress(clientServiceChannel))
        ' Channel creation runs on a thread-pool thread, so CreateChannel returns before the proxy
        ' exists. A command issued in that window finds Commands Nothing and takes the
        ' close-or-abort path instead of sending.
        ThreadPool.QueueUserWorkItem(Sub()
                                         Commands = channelFactory.CreateChannel()
                                         ' ReinitializePipe receives both the factory and the
                                         ' fresh proxy. It runs only after Commands has been
                                         ' assigned on the line above, so it never sees the
                                         ' previous proxy.
                                         ReinitializePipe(channelFactory, Commands)
                                     End Sub)
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Runs whenever the factory closes, including after the Close or Abort calls in the command
    ''' methods. It clears _connected and raises the inactive event before any restart, so
    ''' subscribers hear of the drop even when AutomaticRestart is False and no new channel follows.
    ''' </summary>
    Protected Overridable Sub pipeFactory_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles channelFactory.Closed
        _connected = False
        RaiseConnectionInactiveEvent()
        If AutomaticRestart Then
            RecreateChannel()
        End If

    End Sub
    ''' <summary>
    ''' Closing, Opened and Opening have empty bodies. Because they are Overridable, a derived class
    ''' can react to these transitions without changing the WithEvents wiring.
    ''' </summary>
    Protected Overridable Sub pipeFactory_Closing(ByVal sender As Object, ByVal e As EventArgs) Handles channelFactory.Closing
    End Sub
    ''' <summary>
    ''' On a fault the channel is rebuilt only while Transmitting is True, whatever AutomaticRestart
    ''' holds. Otherwise the factory stays Faulted until a later command calls Abort, and that Abort
    ''' ends in pipeFactory_Closed.
    ''' </summary>
    Protected Overridable Sub pipeFactory_Faulted(ByVal sender As Object, ByVal e As EventArgs) Handles channelFactory.Faulted
        _connected = False
        RaiseConnectionInactiveEvent()

        If Me.Transmitting Then
            RecreateChannel()
        End If
    End Sub
    Protected Overridable Sub pipeFactory_Opened(ByVal sender As Object, ByVal e As EventArgs) Handles channelFactory.Opened
    End Sub
    Protected Overridable Sub pipeFactory_Opening(ByVal sender As Object, ByVal e As EventArgs) Handles channelFactory.Opening

    End Sub

    ''' <summary>
    ''' Every command method below follows the same pattern. When a proxy exists and the link is up,
    ''' the call is sent. Otherwise the call is dropped, not queued, and the factory is closed, or
    ''' aborted if it is faulted, because Close on a faulted communication object throws. Closing or
    ''' aborting ends in the factory's Closed event, which drives the restart logic above. Unless a
    ''' method's own notes say otherwise, any exception aborts the factory and is swallowed, so
    ''' callers get no error signal either way.
    ''' </summary>
    Public Sub AutoCIMIsShuttingDown()
        ' A failed delivery here leaves the service without the shutdown notice, and nothing tells
        ' the caller.
        Try
            ' And evaluates both operands, so Connected is read even when Commands is Nothing. The
            ' test passes only when a proxy exists and the link is marked up.
            If Commands IsNot Nothing And Connected Then
                Commands.AutoCIM_Is_Shutting_Down()
            Else
                ' Worked case: a factory in state Opened takes Close, one in state Faulted takes
                ' Abort, and one already Closed takes Close, which returns at once on a closed
                ' communication object.
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Both optional flags default to False and are forwarded unchanged. For example,
    ''' AutoCIMStatus("Idle") sends "Idle", False, False.
    ''' </summary>
    Public Sub AutoCIMStatus(ByVal status As String, Optional bResetJobRunCounter As Boolean = False, Optional bSetAcceptingDBFlag As Boolean = False)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.AutoCIMStatus(status, bResetJobRunCounter, bSetAcceptingDBFlag)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' A Sub with no return value. Data reaches this client from the service only as function
    ''' results or through the callback methods below, so any answer to this request has to come
    ''' back as a callback.
    ''' </summary>
    Public Sub GetConfigurationInfo()
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.GetConfigurationInfo()
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    Public Sub JobStarted()
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.JobStarted()
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' errorMsg is forwarded as given. When the link is down the message is dropped, not kept for a
    ''' later retry.
    ''' </summary>
    Public Sub JobError(ByVal errorMsg As String)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.JobError(errorMsg)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    Public Sub IsMaster()
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.IsMaster()
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub


    ''' <summary>
    ''' Returns the service's list when the call goes through. On a closed link or any exception it
    ''' falls through to a new empty list, so a caller sees Count = 0 both for a failure and for an
    ''' empty reply.
    ''' </summary>
    Public Function GetNodeStatistics() As List(Of String)
        Try
            If Commands IsNot Nothing And Connected Then
                ' Returning from inside the Try skips the fallback below; only the Else branch and
                ' the Catch reach it.
                Return Commands.GetNodeStatistics()
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
        End Try
        Return New List(Of String)
    End Function

    ''' <summary>
    ''' Another request with no reply value, so the caller cannot tell a dropped call from a
    ''' delivered one.
    ''' </summary>
    Public Sub GetSystemHealth()
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.GetSystemHealth()
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    Public Sub MasterOverride()
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.IsMaster()
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub


    ''' <summary>
    ''' JobGUID is passed unchanged. A MoveToPriorityQueue callback from the service is handled
    ''' separately below and raised as MoveToPriorityQueue_Forwarder.
    ''' </summary>
    Public Sub MoveJobToPriorityQueue(ByVal JobGUID As String)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.MoveToPriorityQueue(JobGUID)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    Public Sub MoveJobToStandardQueue(ByVal JobGUID As String)
        ' Has no Try block and no Else branch. When disconnected the call is skipped without
        ' closing the factory, and an exception from the proxy propagates to the caller instead of
        ' aborting the factory.
        If Commands IsNot Nothing And Connected Then
            Commands.MoveToStandardQueue(JobGUID)
        End If
    End Sub

    ''' <summary>
    ''' primGUID names the queue entry to remove and is forwarded as given. A failure is not
    ''' reported, so the caller cannot know whether the request arrived.
    ''' </summary>
    Public Sub RemoveJobStandardQueue(ByVal primGUID As String)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.RemoveJobStandardQueue(primGUID)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    Public Sub RemoveJobPriorityQueue(ByVal primGUID As String)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.RemoveJobPriorityQueue(primGUID)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub


    ''' <summary>
    ''' Uses the same fallback as GetNodeStatistics: a failed call yields an empty list, which reads
    ''' the same as an empty reply.
    ''' </summary>
    Public Function HoldQueueCheckMissingParts(ByVal psJobGUID As String) As List(Of String)
        Try
            If Commands IsNot Nothing And Connected Then
                Return Commands.HoldQueueCheckMissingParts(psJobGUID)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
        End Try
        Return New List(Of String)
    End Function

    ''' <summary>
    ''' JobPass and bInfrastructureFail are passed through separately, so the service can tell a
    ''' failed job from a failure outside the job itself. When the call cannot be delivered, an
    ''' exception reaches the caller so the outcome is not lost without notice.
    ''' </summary>
    Public Sub JobFinish(ByVal JobPass As Boolean, ByVal JobGUID As String, ByVal EndNotes As String, ByVal QueueGUID As String, ByVal bInfrastructureFail As Boolean)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.JobFinish(JobPass, JobGUID, EndNotes, QueueGUID, bInfrastructureFail)
                ' This Return is required. Without it, a successful send would leave the Try and
                ' reach the Throw below.
                Return
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            ' Throw with no argument rethrows the original exception, stack trace included, after
            ' the factory has been aborted.
            Throw
        End Try
        ' Thrown outside the Try: the Close above has already rebuilt the factory through the Closed
        ' handler, and the Catch would abort the new one.
        Throw New CommunicationException("The automation service is not connected.")
    End Sub

    ''' <summary>
    ''' Unlike JobFinish, a dropped update here throws nothing, so the notes may never reach the
    ''' service without the caller knowing.
    ''' </summary>
    Public Sub UpdateFailureNotes(ByVal JobGUID As String, ByVal FailureNotes As String)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.UpdateFailureNotes(JobGUID, FailureNotes)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' The three strings go through unchanged. A dropped call raises no error, so a missing history
    ''' record cannot be detected from this side.
    ''' </summary>
    Public Sub JobHistory_AddRecord(ByVal sJobGUID As String, ByVal sCategory As String, ByVal sMessage As String)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.JobHistory_AddRecord(sJobGUID, sCategory, sMessage)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' jobDocGUID and jobGUID are forwarded in that order, together with docPath. Since all three
    ''' are String, swapped arguments at a call site would not be caught by the compiler.
    ''' </summary>
    Public Sub JobDocRegister_AddRecord(ByVal jobDocGUID As String, ByVal jobGUID As String, ByVal docPath As String)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.JobDocRegister_AddRecord(jobDocGUID, jobGUID, docPath)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Like MoveJobToStandardQueue, there is no Try and no Else. While disconnected, progress
    ''' updates are skipped without touching the factory, and proxy exceptions reach the caller.
    ''' </summary>
    Public Sub JobRecord_UpdateProgress(ByVal JobGUID As String, ByVal Progress As Single, ByVal ProgressDescription As String)
        If Commands IsNot Nothing And Connected Then
            Commands.JobRecord_UpdateProgress(JobGUID, Progress, ProgressDescription)
        End If
    End Sub

    ''' <summary>
    ''' All thirteen settings go to the service together in one call. sSMTPPort and sJobHistoryTime
    ''' are strings and are not parsed or checked here.
    ''' </summary>
    Public Sub UpdateDatabaseGlobalSettings(
                    ByVal bEnableEmailNotification As Boolean, ByVal sSendingAddress As String,
                    ByVal sAccountPassword As String, ByVal sSMPTHost As String, ByVal sSMTPPort As String, ByVal bUseSSL As Boolean,
                    ByVal sEmailList As String, ByVal sDefaultFailedFilesLocation As String, ByVal healthmonitorsettings As HealthMonitorSettings_Interface,
                    ByVal replicationsettings As DC_ReplicationSettings, ByVal sJobHistoryTime As String,
                    ByVal EnableConsolePassword As Boolean, ByVal ConsolePassword As String)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.UpdateDatabaseGlobalSettings(bEnableEmailNotification, sSendingAddress,
                                                     sAccountPassword, sSMPTHost, sSMTPPort, bUseSSL,
                                                     sEmailList, sDefaultFailedFilesLocation, healthmonitorsettings, replicationsettings,
                                                     sJobHistoryTime, EnableConsolePassword, ConsolePassword)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub


    ''' <summary>
    ''' sClearQueuePath is forwarded as given, here and in the other Clear methods below. None of
    ''' them validates it, and none reports a failure.
    ''' </summary>
    Public Sub ClearQueues(ByVal sClearQueuePath As String)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.ClearQueues(sClearQueuePath)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    Public Sub ClearStandardQueue(ByVal sClearQueuePath As String)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.ClearStandardQueue(sClearQueuePath)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    Public Sub ClearPriorityQueue(ByVal sClearQueuePath As String)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.ClearPriorityQueue(sClearQueuePath)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    Public Sub ClearHoldQueue(ByVal sClearQueuePath As String)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.ClearHoldQueue(sClearQueuePath)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Start and end dates are sent in the given order without checking. For example, a start later
    ''' than the end is passed through as it is.
    ''' </summary>
    Public Sub ClearQueueTimeRange(ByVal sClearQueuePath As String, ByVal dtStartDateTime As Date, ByVal dtEndDateTime As Date)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.ClearQueueTimeRange(sClearQueuePath, dtStartDateTime, dtEndDateTime)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    Public Sub ClearNodeStats()
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.ClearNodeStats()
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Returns the service's string reply. On failure it falls through to the empty-string return
    ''' below.
    ''' </summary>
    Public Function AddConfigToDatabase(ByVal NewConfig As DC_Configuration) As String
        Try
            If Commands IsNot Nothing And Connected Then
                Return Commands.AddConfigToDatabase(NewConfig)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The configuration and its machine list travel in a single call rather than as two separate
    ''' requests.
    ''' </summary>
    Public Sub UpdateConfiguration(ByVal UpdateConfig As DC_Configuration, ByVal UpdateMachines As DC_MachineLists)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.UpdateConfiguration(UpdateConfig, UpdateMachines)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' The caller supplies DeleteMachineGUIDs. Nothing here derives the machine list from
    ''' DeleteConfigGUID.
    ''' </summary>
    Public Sub DeleteConfiguration(ByVal DeleteConfigGUID As String, ByVal DeleteMachineGUIDs As List(Of String))
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.DeleteConfiguration(DeleteConfigGUID, DeleteMachineGUIDs)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    Public Sub DeleteMachine(ByVal DeleteMachineGUID As String)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.DeleteMachine(DeleteMachineGUID)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' ExportFilePath is forwarded unchanged and is not checked for existence or access on this
    ''' side.
    ''' </summary>
    Public Sub ExportConfiguration(ByVal ExportFilePath As String, ByVal ConfigGUID As String)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.ExportConfiguration(ExportFilePath, ConfigGUID)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' ImportFilePath is forwarded unchanged, with no check here that the file exists.
    ''' </summary>
    Public Sub ImportConfiguration(ByVal ImportFilePath As String)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.ImportConfiguration(ImportFilePath)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' On failure returns a newly constructed DC_Configuration rather than Nothing. Callers need no
    ''' Nothing check, but they get a default object in place of real data.
    ''' </summary>
    Public Function GetConfigurationFromDatabaseWithGUID(ByVal configGUID As String) As DC_Configuration
        Try
            If Commands IsNot Nothing And Connected Then
                Return Commands.GetConfigurationFromDatabaseWithGUID(configGUID)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
        End Try
        Return New DC_Configuration

    End Function

    ''' <summary>
    ''' Falls back to a new, empty DC_MachineLists, the same as GetMachinesFromDatabase below.
    ''' </summary>
    Public Function GetMachinesFromDatabaseWithGUID(ByVal machineGUID As String) As DC_MachineLists
        Try
            If Commands IsNot Nothing And Connected Then
                Return Commands.GetMachinesFromDatabaseWithGUID(machineGUID)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
        End Try
        Return New DC_MachineLists

    End Function


    Public Function GetConfigurationsFromDatabase() As DC_ConfigurationLists

        Try
            If Commands IsNot Nothing And Connected Then
                Return Commands.GetConfigurationsFromDatabase()
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
        End Try
        Return New DC_ConfigurationLists

    End Function

    ''' <summary>
    ''' psSearchJobText is forwarded unchanged. An empty DC_JobLists on failure reads the same as a
    ''' search with no matches.
    ''' </summary>
    Public Function SearchJobText(ByVal psSearchJobText As String) As DC_JobLists

        Try
            If Commands IsNot Nothing And Connected Then
                Return Commands.SearchJobText(psSearchJobText)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
        End Try
        Return New DC_JobLists

    End Function

    Public Function GetMachinesFromDatabase() As DC_MachineLists

        Try
            If Commands IsNot Nothing And Connected Then
                Return Commands.GetMachinesFromDatabase()
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
        End Try
        Return New DC_MachineLists

    End Function

    ''' <summary>
    ''' Falls back to a new DC_NodeRegisterList, so a failed call looks like a register with no
    ''' nodes.
    ''' </summary>
    Public Function GetNodeRegistersFromDatabase() As DC_NodeRegisterList

        Try
            If Commands IsNot Nothing And Connected Then
                Return Commands.GetNodeRegistersFromDatabase()
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
        End Try
        Return New DC_NodeRegisterList

    End Function

    ''' <summary>
    ''' The fallback is a new DC_NodeRegister. Contrast GetGlobalSettingsFromDatabase, which throws
    ''' rather than return a default object.
    ''' </summary>
    Public Function GetLocalNodeSettings() As DC_NodeRegister

        Try
            If Commands IsNot Nothing And Connected Then
                Return Commands.GetLocalNodeSettings()
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
        End Try
        Return New DC_NodeRegister

    End Function

    ''' <summary>
    ''' Both arguments go through unchanged. The caller's bAcceptingJobs value, True or False, is
    ''' exactly what the service receives.
    ''' </summary>
    Public Sub SubordinateNode_StopAcceptingJobs(ByVal NodeGUID As String, ByVal bAcceptingJobs As Boolean)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.SubordinateNode_StopAcceptingJobs(NodeGUID, bAcceptingJobs)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Failure raises an exception rather than returning a new DC_GlobalSettings, so callers never
    ''' receive defaults that could be saved back over real settings.
    ''' </summary>
    Public Function GetGlobalSettingsFromDatabase() As DC_GlobalSettings

        Try
            If Commands IsNot Nothing And Connected Then
                Return Commands.GetGlobalSettingsFromDatabase()
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            ' Rethrows after aborting, so the caller sees the original communication fault rather
            ' than a substitute.
            Throw
        End Try
        ' Reached only through the Else branch, once the factory has been closed or aborted.
        Throw New CommunicationException("The automation service is not connected.")

    End Function

    ''' <summary>
    ''' Falls through to an empty string when the call is not made or throws.
    ''' </summary>
    Public Function GetLocalNodeGUID() As String

        Try
            If Commands IsNot Nothing And Connected Then
                Return Commands.GetLocalNodeGUID()
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
        End Try
        Return ""

    End Function

    ''' <summary>
    ''' NewMasterNodeGUID is forwarded as given. A dropped call reports nothing, so the caller
    ''' cannot tell whether the promotion request arrived.
    ''' </summary>
    Public Sub PromoteNodeToMaster(ByVal NewMasterNodeGUID As String)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.PromoteNodeToMaster(NewMasterNodeGUID)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    Public Sub CreateSettingsConfigFile()
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.CreateSettingsConfigFile()
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' The whole DC_NodeRegisterList is sent in one call, not one node at a time.
    ''' </summary>
    Public Sub SaveNodeSettings(ByVal NodeSettings As DC_NodeRegisterList)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.SaveNodeSettings(NodeSettings)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' The front-set configuration and its part list go together in one call.
    ''' </summary>
    Public Sub FrontSetConfig_AddToDatabase(ByVal FrontSetConfig As DC_FrontSetConfiguration, ByVal FrontSetParts As DC_FrontSetPartList)
        Try
            If Commands IsNot Nothing And Connected Then
                Commands.FrontSetConfig_AddToDatabase(FrontSetConfig, FrontSetParts)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Falls back to a new, empty DC_FrontSetPartList when the call fails.
    ''' </summary>
    Public Function GetFrontSetPartsFromDB(ByVal FrontSetName As String) As DC_FrontSetPartList
        Try
            If Commands IsNot Nothing And Connected Then
                Return Commands.GetFrontSetPartsFromDB(FrontSetName)
            Else
                If Not channelFactory.State = CommunicationState.Faulted Then channelFactory.Close() Else channelFactory.Abort()
            End If
        Catch ex As Exception
            channelFactory.Abort()
        End Try
        Return New DC_FrontSetPartList
    End Function


#End Region

#Region "Callbacks"

    ''' <summary>
    ''' Clears _connected and sets HostNotifiedChannelShutdown. Unlike pipeFactory_Closed, it raises
    ''' no inactive event and leaves the factory open. Commands then take the close-or-abort path
    ''' once Connected reports False, until a heartbeat or contact callback sets _connected again.
    ''' </summary>
    Public Sub HostInitiatedShutdown() Implements IWCFAutoCIMServerCallbacks.HostInitiatedShutdown
        HostNotifiedChannelShutdown = True
        _connected = False

    End Sub

    ''' <summary>
    ''' Marks the link up on every heartbeat without raising the active event. ContactConfirmed is
    ''' the callback here that raises it, so subscribers are not notified on each heartbeat.
    ''' </summary>
    Private Sub HeartBeatReceived() Implements IWCFAutoCIMServerCallbacks.HeartBeatReceived
        _connected = True
    End Sub

    ''' <summary>
    ''' userMessage is not read; receiving any contact is enough to set the flag.
    ''' </summary>
    Private Sub ContactReceived(userMessage As String) Implements IWCFAutoCIMServerCallbacks.ContactReceived
        _connected = True
    End Sub

    ''' <summary>
    ''' Error data and plain messages from the service are accepted and discarded. Nothing here logs
    ''' or forwards them.
    ''' </summary>
    Private Sub SendingErrorData(sMessage As String) Implements IWCFAutoCIMServerCallbacks.SendingErrorData
        Return
    End Sub

    Private Sub SendingMessage(sMessage As String) Implements IWCFAutoCIMServerCallbacks.SendingMessage

    End Sub

    ''' <summary>
    ''' Sets _connected and raises the active event whatever bConfirmed holds. It is the only
    ''' callback in this class that raises that event.
    ''' </summary>
    Private Sub ContactConfirmed(bConfirmed As Boolean) Implements IWCFAutoCIMServerCallbacks.ContactConfirmed
        _connected = True
        RaiseConnectionActiveEvent()
    End Sub

    ''' <summary>
    ''' Echoes the argument back, so the service receives its own string as the reply to this
    ''' callback.
    ''' </summary>
    Private Function ReturnString(psInputString As String) As String Implements IWCFAutoCIMServerCallbacks.ReturnString
        Return psInputString
    End Function

    ''' <summary>
    ''' Callback function to start processing a job in the service.
    ''' </summary>
    Private Sub ProcessJob(objJobRecord As DC_JobRecord, objJobConfig As DC_Configuration, objMachines As DC_MachineLists) Implements IWCFAutoCIMServerCallbacks.ProcessJob

        ' The job record, configuration and machine list reach subscribers together. If no handler
        ' is attached, RaiseEvent does nothing and no code in this class acts on the request.
        RaiseEvent ProcessJob_Forwarder(objJobRecord, objJobConfig, objMachines)

    End Sub

    Private Sub ShutDownAutoCIM() Implements IWCFAutoCIMServerCallbacks.ShutDownAutoCIM

        ' Only forwarded: the connection flags stay as they are, unlike in HostInitiatedShutdown.
        RaiseEvent ShutDownAutomation_Forwarder()

    End Sub

    Private Sub NoAvailableJobs() Implements IWCFAutoCIMServerCallbacks.NoAvailableJobs
        RaiseEvent NoAvailableJobs_Forwarder()
    End Sub

    Private Sub SetConfiguration(jobFolder As String) Implements IWCFAutoCIMServerCallbacks.SetConfiguration
        RaiseEvent SetConfiguration_Forwarder(jobFolder)
    End Sub

    Private Sub SetNodeType(NodeType As String) Implements IWCFAutoCIMServerCallbacks.SetNodeType
        RaiseEvent SetNodeType_Forwarder(NodeType)
    End Sub

    ''' <summary>
    ''' Each Publish callback forwards the list together with a separate count. The count comes from
    ''' the service and is not recomputed from the list here.
    ''' </summary>
    Private Sub PublishStandardQueueList(StandardQueueList As DC_Lists, StandardQueueCount As Integer) Implements IWCFAutoCIMServerCallbacks.PublishStandardQueueList
        RaiseEvent PublishStandardQueue_Forwarder(StandardQueueList, StandardQueueCount)
    End Sub

    Private Sub PublishPriorityQueueList(PriorityQueueList As DC_Lists, PriorityQueueCount As Integer) Implements IWCFAutoCIMServerCallbacks.PublishPriorityQueueList
        RaiseEvent PublishPriorityQueue_Forwarder(PriorityQueueList, PriorityQueueCount)
    End Sub

    Private Sub PublishFailedJobList(FailedJobList As DC_JobLists, FailJobCount As Integer) Implements IWCFAutoCIMServerCallbacks.PublishFailedJobList
        RaiseEvent PublishFailedJobList_Forwarder(FailedJobList, FailJobCount)
    End Sub

    Private Sub PublishHoldJobList(HoldQueueList As DC_Lists, HoldQueueCount As Integer) Implements IWCFAutoCIMServerCallbacks.PublishHoldJobList
        RaiseEvent PublishHoldJobList_Forwarder(HoldQueueList, HoldQueueCount)
    End Sub

    Private Sub SendLocalNodeJobTypetoAutoCIM(JobType As String, psLocalNodeMasterStatus As String, psLocalNodeName As String) Implements IWCFAutoCIMServerCallbacks.SendLocalNodeJobTypetoAutoCIM
        RaiseEvent SendLocalNodeJobTypetoAutoCIM_Forwarder(JobType, psLocalNodeMasterStatus, psLocalNodeName)
    End Sub

    Private Sub MoveToPriorityQueue(JobGUID As String) Implements IWCFAutoCIMServerCallbacks.MoveToPriorityQueue
        RaiseEvent MoveToPriorityQueue_Forwarder(JobGUID)
    End Sub

    Private Sub MoveToStandardQueue(JobGUID As String) Implements IWCFAutoCIMServerCallbacks.MoveToStandardQueue
        RaiseEvent MoveToStandardQueue_Forwarder(JobGUID)
    End Sub

    ''' <summary>
    ''' Percent used and total size arrive as integers and are passed on without scaling or range
    ''' checks.
    ''' </summary>
    Private Sub CDriveData(PercentUsed As Integer, TotalCDrive As Integer) Implements IWCFAutoCIMServerCallbacks.CDriveData
        RaiseEvent CDriveData_Forwarder(PercentUsed, TotalCDrive)
    End Sub

    Private Sub CPUUsageData(CPUUsage As Integer) Implements IWCFAutoCIMServerCallbacks.CPUUsageData
        RaiseEvent CPUUsageData_Forwarder(CPUUsage)
    End Sub

    Private Sub MemoryUsageData(MemoryUsage As Integer) Implements IWCFAutoCIMServerCallbacks.MemoryUsageData
        RaiseEvent MemoryUsageData_Forwarder(MemoryUsage)
    End Sub

    Private Sub SendLast10JobstoAutoCIM(Last10Jobs As DC_JobLists) Implements IWCFAutoCIMServerCallbacks.SendLast10JobstoAutoCIM
        RaiseEvent SendLast10JobstoAutoCIM_Forwarder(Last10Jobs)
    End Sub

    Private Sub SendLast24HourJobstoAutoCIM(Last24HourJobs As DC_JobLists) Implements IWCFAutoCIMServerCallbacks.SendLast24HourJobstoAutoCIM
        RaiseEvent SendLast24HourJobstoAutoCIM_Forwarder(Last24HourJobs)
    End Sub

    Private Sub SendGlobalSettingstoAutoCIM(GlobalSettings As DC_GlobalSettings) Implements IWCFAutoCIMServerCallbacks.SendGlobalSettingstoAutoCIM
        RaiseEvent SendGlobalSettingsToAutoCIM_Forwarder(GlobalSettings)
    End Sub

    Private Sub NodeRegisterRecordCreated(psNodeData As DC_NodeRegister) Implements IWCFAutoCIMServerCallbacks.NodeRegisterRecordCreated
        RaiseEvent NodeRegisterRecordCreated_Forwarder(psNodeData)
    End Sub

    Private Sub NodeRegisterRecordUpdated(psNodeData As DC_NodeRegister) Implements IWCFAutoCIMServerCallbacks.NodeRegisterRecordUpdated
        RaiseEvent NodeRegisterRecordUpdated_Forwarder(psNodeData)
    End Sub

    Private Sub MultipleMasterNodesExist() Implements IWCFAutoCIMServerCallbacks.MultipleMasterNodesExist
        RaiseEvent MultipleMasterNodesExist_Forwarder()
    End Sub

    Private Sub MultipleNodeNamesExist() Implements IWCFAutoCIMServerCallbacks.MultipleNodeNamesExist
        RaiseEvent MultipleNodeNamesExist_Forwarder()
    End Sub

    Private Sub NodeNameDoesNotMatchComputerName() Implements IWCFAutoCIMServerCallbacks.NodeNameDoesNotMatchComputerName
        RaiseEvent NodeNameDoesNotMatchComputerName_Forwarder()
    End Sub

    Private Sub NodeIDDoesNotMatchDB() Implements IWCFAutoCIMServerCallbacks.NodeIDDoesNotMatchDB
        RaiseEvent MultipleNodeNamesExist_Forwarder()
    End Sub

    Private Sub MasterNodeNotDetected() Implements IWCFAutoCIMServerCallbacks.MasterNodeNotDetected
        RaiseEvent MasterNodeNotDetected_Forwarder()
    End Sub

    Private Sub MasterNodeDetected() Implements IWCFAutoCIMServerCallbacks.MasterNodeDetected
        RaiseEvent MasterNodeDetected_Forwarder()
    End Sub

    Private Sub WindowsServiceStatus(psStatus As NodeStatusEnum) Implements IWCFAutoCIMServerCallbacks.WindowsServiceStatus
        RaiseEvent WindowsServiceStatus_Forwarder(psStatus)
    End Sub

    ''' <summary>
    ''' Public, unlike most callbacks here, so other code can also call it directly to raise the
    ''' event. All thirteen values are forwarded in the same order they arrive.
    ''' </summary>
    Public Sub SubordinateNodeHealthData(CPUUsage As Integer, MemoryUsage As Integer, CDriveUsage As Integer, TotalCDrive As Integer, SubNodeNumber As Integer, NodeName As String, Last24HourJobs As DC_JobLists, NodeJobProgress As Single, NodeJobname As String, NodeJobProgressDescription As String, Nodestatus As String, NodeHealthStatus As String, NodeGUID As String) Implements IWCFAutoCIMServerCallbacks.SubordinateNodeHealthData
        RaiseEvent SubordinateNodeHealthData_Forwarder(CPUUsage, MemoryUsage, CDriveUsage, TotalCDrive, SubNodeNumber, NodeName, Last24HourJobs, NodeJobProgress, NodeJobname, NodeJobProgressDescription, Nodestatus, NodeHealthStatus, NodeGUID)
    End Sub

    ''' <summary>
    ''' Also Public, so it can be called directly as well. NodeIndex is forwarded unchanged.
    ''' </summary>
    Public Sub SubordinateNodes_ResetInterface(NodeIndex As Integer) Implements IWCFAutoCIMServerCallbacks.SubordinateNodes_ResetInterface
        RaiseEvent SubordinateNodes_ResetInterface_Forwarder(NodeIndex)
    End Sub

#End Region

End Class
