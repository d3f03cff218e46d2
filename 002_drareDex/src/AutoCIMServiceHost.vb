' Hosts the AutoCIM service on a local named pipe and bridges it in two directions. Calls that a
' connected client makes through the IWCFAutoCIMServer contract are re-raised as events for the
' local application to handle, and the public push methods send data and commands back to that
' client through its callback channel. Request-style operations create a result object, pass it
' ByRef to an event so a handler can fill it, and then return whatever the handler left there.
' AttemptContact captures the callback channel, and the channel is confirmed to the client 250 ms
' later on a background task. Any push that throws schedules a single rebuild of the service host
' 2.5 seconds later through initializeTimer.
Imports System.ServiceModel
Imports drareDex.ServiceDataContracts
Imports ThreadingTasks = System.Threading.Tasks

''' <summary>
''' The contract methods are implemented as Private, so they can only be reached through
''' IWCFAutoCIMServer, which is how WCF dispatches them. The Public Subs are the entry points for
''' the local application, which uses them to talk to the client.
''' </summary>
Public Class AutoCIMServiceHost
    Inherits BravinorWCFHost
    Implements IWCFAutoCIMServer 'implements IWCFAutoCIMServer which is now defined in the interface

#Region "Declarations"
    Public Event SetConfiguration_forwarder()  'sets the configuration from the jobfile information
    Public Event SetNodeType_forwarder()
    ''' <summary>
    ''' Raised when the client reports a status. The handler receives the two flags unchanged and
    ''' decides what to reset or set.
    ''' </summary>
    Public Event AutoCIMStatus_Forwarder(ByVal status As String, ByVal bResetJobRunCounter As Boolean, ByVal bSetAcceptingDBFlag As Boolean) '---Define interface item---
    Public Event MoveToPriorityQueue_Forwarder(ByVal JobGUID As String)
    Public Event MoveToStandardQueue_Forwarder(ByVal JobGUID As String)
    Public Event RemoveJobStandardQueue_Forwarder(ByVal primGUID As String)
    Public Event RemoveJobPriorityQueue_Forwarder(ByVal primGUID As String)
    Public Event JobFinish_Forwarder(ByVal JobPass As Boolean, ByVal JobGUID As String, ByVal EndNotes As String, ByVal QueueGUID As String, ByVal bInfrastructureFail As Boolean)
    Public Event UpdateFailureNotes_Forwarder(ByVal JobGUID As String, ByVal FailureNotes As String)
    Public Event JobHistory_AddRecord_Forwarder(ByVal sJobGUID As String, ByVal sCategory As String, ByVal sMessage As String)
    Public Event JobDocRegister_AddRecord_Forwarder(ByVal jobDocGUID As String, ByVal jobGUID As String, ByVal docPath As String)
    Public Event JobRecord_UpdateProgress_Forwarder(ByVal JobGUID As String, ByVal Progress As Single, ByVal ProgressDescription As String)
    Public Event UpdateDatabaseGlobalSettings_Forwarder(ByVal bEnableEmailNotification As Boolean, ByVal sSendingAddress As String, ByVal sAccountPassword As String, ByVal sSMPTHost As String, ByVal sSMTPPort As String, ByVal bUseSSL As Boolean, ByVal sEmailList As String, sDefaultFailedFilesLocation As String, ByVal healthmonitorsettings As HealthMonitorSettings_Interface, ByVal replicationsettings As DC_ReplicationSettings, ByVal sJobHistoryTime As String, ByVal EnableConsolePassword As Boolean, ByVal ConsolePassword As String)
    ''' <summary>
    ''' The handler is expected to write the GUID of the stored configuration into NewConfigGUID.
    ''' AddConfigToDatabase returns that value, or an empty string if no handler assigns it.
    ''' </summary>
    Public Event AddConfigToDatabase_Forwarder(ByVal NewConfig As DC_Configuration, ByRef NewConfigGUID As String)
    Public Event UpdateConfiguration_Forwarder(ByVal UpdateConfig As DC_Configuration, ByVal UpdateMachines As DC_MachineLists)
    Public Event DeleteConfiguration_Forwarder(ByVal DeleteConfigGUID As String, ByVal DeleteMachineGUIDs As List(Of String))
    ''' <summary>
    ''' Config is passed ByRef so the handler can fill the object it receives or replace it with
    ''' another. GetConfigurationFromDatabaseWithGUID returns whichever object is left there.
    ''' </summary>
    Public Event GetConfigurationFromDatabaseWithGUID_Forwarder(ByVal ConfigGUID As String, ByRef Config As DC_Configuration)
    ''' <summary>
    ''' The handler fills Machines.MachineList, which the caller initialises to an empty list before
    ''' raising the event.
    ''' </summary>
    Public Event GetMachinesFromDatabaseWithGUID_Forwarder(ByVal ConfigGUID As String, ByRef Machines As DC_MachineLists)
    ''' <summary>
    ''' The list argument is ByRef and is filled by the handler. Only its ConfigurationList is
    ''' copied into the reply.
    ''' </summary>
    Public Event GetConfigurationsFromDatabase_Forwarder(ByRef ConfigList As DC_ConfigurationLists)
    ''' <summary>
    ''' The result container comes first and the search text second, which is the reverse of the
    ''' contract method's single parameter.
    ''' </summary>
    Public Event SearchJobText_Forwarder(ByRef JobList As DC_JobLists, sSearchJobText As String)
    Public Event GetMachinesFromDatabase_Forwarder(ByRef MachineList As DC_MachineLists)
    ''' <summary>
    ''' The handler fills or replaces the settings object that GetGlobalSettingsFromDatabase returns
    ''' to the client.
    ''' </summary>
    Public Event GetGlobalSettingsFromDatabase_Forwarder(ByRef GlobalSettings As DC_GlobalSettings)
    Public Event GetLocalNodeSettings_Forwarder(ByRef LocalNode As DC_NodeRegister)
    Public Event SubordinateNode_StopAcceptingJobs_Forwarder(ByVal NodeGUID As String, bAcceptingJobs As Boolean)
    Public Event DeleteMachine_Forwarder(ByVal DeleteMachineGUID As String)
    Public Event SaveNodeSettings_Forwarder(ByVal NodeSettings As DC_NodeRegisterList)
    Public Event PromoteNodeToMaster_Forwarder(ByVal NewMasterNodeGUID As String)
    Public Event CreateSettingsConfigFile_Forwarder()

    ''' <summary>
    ''' Same fill-and-return pattern as the other list requests. Only NodeList is carried into the
    ''' reply.
    ''' </summary>
    Public Event GetNodeRegistersFromDatabase_Forwarder(ByRef NodeList As DC_NodeRegisterList)
    ''' <summary>
    ''' LocalGUID starts as an empty string, and that empty string is returned to the client if no
    ''' handler assigns a value.
    ''' </summary>
    Public Event GetLocalNodeGUID_Forwarder(ByRef LocalGUID As String)
    Public Event AutoCIM_Is_Shutting_Down_Forwarder()

    Public Event FrontSetConfig_AddToDatabase_Forwarder(ByVal FrontSetConfig As DC_FrontSetConfiguration, ByVal FrontSetParts As DC_FrontSetPartList)
    ''' <summary>
    ''' This event is raised by GetFrontSetPartsFromDB, despite the different name. The parts list
    ''' is the first, ByRef argument.
    ''' </summary>
    Public Event FrontSetConfig_GetPartsFromDB_Forwarder(ByRef FrontSetParts As DC_FrontSetPartList, ByVal FrontSetName As String)

    Public Event ExportConfiguration_Forwarder(ByVal ExportFilePath As String, ByVal ConfigGUID As String)
    Public Event ImportConfiguration_Forwarder(ByVal ImportFilePath As String)
    ''' <summary>
    ''' The handler adds the missing part identifiers to pslMissingParts. The list arrives empty, so
    ''' an unhandled event yields an empty reply rather than Nothing.
    ''' </summary>
    Public Event HoldQueueCheckMissingParts_Forwarder(ByVal psJobGUID As String, ByRef pslMissingParts As List(Of String))

    Public Event ClearQueues_Forwarder(ByVal sClearQueuePath As String)
    Public Event ClearStandardQueue_Forwarder(ByVal sClearQueuePath As String)
    Public Event ClearPriorityQueue_Forwarder(ByVal sClearQueuePath As String)
    Public Event ClearHoldQueue_Forwarder(ByVal sClearQueuePath As String)
    ''' <summary>
    ''' The start and end of the range are forwarded unchecked; this class does not enforce that the
    ''' start comes before the end.
    ''' </summary>
    Public Event ClearQueueTimeRange_Forwarder(ByVal sClearQueuePath As String, ByVal dtStartDateTime As DateTime, ByVal dtEndDateTime As DateTime)
    Public Event ClearNodeStats_Forwarder()


    ''' <summary>
    ''' The client's callback proxy, captured by AttemptContact. It stays Nothing until a client has
    ''' called in, so every push method checks it together with Connected.
    ''' </summary>
    Public CallbackCommands As IWCFAutoCIMServerCallbacks
    ''' <summary>
    ''' Acts as a one-shot 250 ms delay between capturing the callback channel and confirming
    ''' contact to the client. Its Elapsed handler stops it at once, because System.Timers.Timer
    ''' repeats by default.
    ''' </summary>
    Private WithEvents tmAttemptContactCallBackTimer As New System.Timers.Timer
    ''' <summary>
    ''' Set True for the whole of InitializeHost. While it is set, a failing push does not start
    ''' another rebuild.
    ''' </summary>
    Private initializing As Boolean = False
    ''' <summary>
    ''' One-shot delay before the host is rebuilt after a push fails. Its Enabled state is also what
    ''' stops a burst of failures from queuing several rebuilds.
    ''' </summary>
    Private WithEvents initializeTimer As New System.Timers.Timer
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The default address is a local named pipe. The base class keeps it as hostServiceChannel,
    ''' which InitializeHost uses as both the base address and the endpoint address.
    ''' </summary>
    Public Sub New(Optional psConcurrencyMode As ConcurrencyModeEnum = ConcurrencyModeEnum.Concurrency_Mode_Default, Optional ByVal serviceChannel As String = "net.pipe://localhost/AutoCIM/AutoCIM")
        'the above IPC channel could also be an HTTP or TCP endpoint address for the WCF service

        MyBase.New(serviceChannel, "AutoCIM Server Host", psConcurrencyMode)  'pass in the parameters on the base class creation

        ' The interval is set before the host is built, so the timer is ready whenever the first
        ' failing push starts it. Its Elapsed handler runs on a thread-pool thread.
        initializeTimer.Interval = 2500

        ' The host object is created here, in the constructor. Whether it is opened is left to the
        ' base class.
        Me.InitializeHost()  ' initializes the host variables 
    End Sub
#End Region

#Region "Overrides"


    ''' <summary>
    ''' Stopping first makes the timer fire only once per failure. The host is then torn down and
    ''' recreated on the timer's thread.
    ''' </summary>
    Private Sub HostInitializationTimerFired() Handles initializeTimer.Elapsed
        initializeTimer.Stop()
        InitializeHost()
    End Sub

    ''' <summary>
    ''' Connected is cleared at the start, so every push call is dropped silently until a client
    ''' calls in again and AttemptContact succeeds.
    ''' </summary>
    Public Overrides Sub InitializeHost() 'reinitialize interface after an error
        initializing = True
        Connected = False

        If MyBase.WCFHost IsNot Nothing Then

            ' Only an opened host is closed. A host in any other state is simply replaced by the
            ' new one created below.
            If MyBase.WCFHost.State = ServiceModel.CommunicationState.Opened Then

                Try

                    ' Close waits up to CloseTimeout for in-flight work. If Close throws, the host
                    ' is aborted, which tears it down immediately.
                    MyBase.WCFHost.Close()
                    MyBase.WCFHost = Nothing
                Catch

                    MyBase.WCFHost.Abort()
                    MyBase.WCFHost = Nothing

                End Try 'this should result in the host being killed
            End If

        End If

        'restart the host again

        '--- create WCF host ---
        MyBase.WCFHost = New ServiceModel.ServiceHost(Me, New Uri() {New System.Uri(MyBase.hostServiceChannel)})
        ' Passing Me as the service instance means every incoming call runs on this object, so its
        ' events reach whatever the local application has attached to it. Thirty minutes allows
        ' long operations to open and close without timing out.
        MyBase.WCFHost.CloseTimeout = TimeSpan.FromMinutes(30)
        MyBase.WCFHost.OpenTimeout = TimeSpan.FromMinutes(30)

        'create the binding and set the timeouts

        Dim netPipeBinding As New NetNamedPipeBinding(ServiceModel.NetNamedPipeSecurityMode.None)
        ' Each of the four binding timeouts is also set to thirty minutes. The send and receive
        ' limits therefore bound how long a single message exchange or an idle session can last.
        netPipeBinding.OpenTimeout = TimeSpan.FromMinutes(30)
        netPipeBinding.CloseTimeout = TimeSpan.FromMinutes(30)
        netPipeBinding.SendTimeout = TimeSpan.FromMinutes(30)
        netPipeBinding.ReceiveTimeout = TimeSpan.FromMinutes(30)

        ' The endpoint reuses the base address, so clients connect to exactly the URI given to the
        ' constructor.
        MyBase.WCFHost.AddServiceEndpoint(GetType(IWCFAutoCIMServer), netPipeBinding, MyBase.hostServiceChannel)

        initializing = False
    End Sub

    Protected Overrides Function AttemptContact() As Boolean 'attempts to contact for a call back channel
        Try
            ' OperationContext.Current exists only while a service operation is running. Called
            ' outside one, this line throws, and the method reports that it is not connected.
            CallbackCommands = OperationContext.Current.GetCallbackChannel(Of IWCFAutoCIMServerCallbacks)

            ' The confirmation to the client is deferred rather than sent from inside this
            ' operation. The tmAttemptContactCallBackTimer handler then runs
            ' InitializeCallBackChannel on a separate task after 250 ms.
            tmAttemptContactCallBackTimer.Interval = 250
            tmAttemptContactCallBackTimer.Start()

            ' Connected becomes True before the client has confirmed anything, so push calls made
            ' in the next 250 ms already go to the new channel.
            Connected = True
            Return True
        Catch ex As Exception
            Connected = False
            ' The base class is left to notify listeners that no client is attached.
            RaiseConnectionInactiveEvent() 'otherwise let everyone know that we are still not yet connected
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The client is told about the shutdown before the base stops the host. If
    ''' HostInitiatedShutdown throws, the exception is ignored and the base stop still runs.
    ''' </summary>
    Public Overrides Function StopWCFTransmitter() As Boolean
        ' A shutdown notice is sent only when a client is attached and its channel was captured.
        ' Otherwise the base stop runs directly.
        If Connected Then
            If CallbackCommands IsNot Nothing Then 'make sure that there is a valid client callback channel defined
                Try
                    CallbackCommands.HostInitiatedShutdown()
                Catch ex As Exception

                End Try
            End If
        End If

        ' The base stop runs only after the client has had its chance to hear about the shutdown.
        Return MyBase.StopWCFTransmitter()
    End Function

#End Region

#Region "Functions called by AutoCIM to subscribe to this service"
    '---Send to AutoCIM---

    Public Sub SubordinateNodeHealthData(ByVal CPUUsage As Integer, ByVal MemoryUsage As Integer, ByVal CDriveUsage As Integer, ByVal TotalCDrive As Integer, _
                                         ByVal SubNodeNumber As Integer, ByVal NodeName As String, ByVal Last24HourJobs As DC_JobLists, _
                                         ByVal NodeJobProgress As Single, ByVal NodeJobname As String, ByVal NodeJobProgressDescription As String, _
                                         ByVal Nodestatus As String, ByVal NodeHealthStatus As String, ByVal NodeGUID As String)
        ' Every push method follows the same pattern. If no client is attached, the call is
        ' dropped without being queued, and any exception is swallowed after scheduling a host
        ' rebuild, so the caller never learns the data was lost.
        Try
            If (Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.SubordinateNodeHealthData(CPUUsage, MemoryUsage, CDriveUsage, TotalCDrive, SubNodeNumber, NodeName, Last24HourJobs, NodeJobProgress, NodeJobname, NodeJobProgressDescription, Nodestatus, NodeHealthStatus, NodeGUID)
            End If
        Catch ex As Exception
            ' For example, a failure at 0 s starts the timer. A second failure at 1 s finds it
            ' enabled and does nothing, and at 2.5 s the host is rebuilt once.
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' NodeIndex is passed to the client as given; this method does not check its range.
    ''' </summary>
    Public Sub SubordinateNodes_ResetInterface(ByVal NodeIndex As Integer)
        Try
            If (Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.SubordinateNodes_ResetInterface(NodeIndex)
            End If
        Catch ex As Exception
            ' Both operands are plain Booleans, so the non-short-circuit And gives the same result
            ' as AndAlso in the other push methods.
            If ((Not initializing) And (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The count is supplied separately by the caller and is not derived from StandardQueueList
    ''' here, so the two can differ if the caller passes different values.
    ''' </summary>
    Public Sub PublishStandardQueueList(ByVal StandardQueueList As DC_Lists, ByVal StandardQueueCount As Integer)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.PublishStandardQueueList(StandardQueueList, StandardQueueCount)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same as the standard queue push, but the call goes to the client's PublishPriorityQueueList.
    ''' </summary>
    Public Sub PublishPriorityQueueList(ByVal PriorityQueueList As DC_Lists, ByVal PriorityQueueCount As Integer)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.PublishPriorityQueueList(PriorityQueueList, PriorityQueueCount)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Failed jobs are sent as job records (DC_JobLists) rather than the DC_Lists type used for the
    ''' queues.
    ''' </summary>
    Public Sub PublishFailedJobList(ByVal FailJobList As DC_JobLists, ByVal FailJobCount As Integer)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.PublishFailedJobList(FailJobList, FailJobCount)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The hold queue uses the same DC_Lists shape as the standard and priority queues.
    ''' </summary>
    Public Sub PublishHoldJobList(ByVal HoldQueueList As DC_Lists, ByVal HoldQueueCount As Integer)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.PublishHoldJobList(HoldQueueList, HoldQueueCount)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The job record, its configuration and its machine list go to the client in one call. If the
    ''' client is not attached, the job is not handed over and nothing records that.
    ''' </summary>
    Public Sub ProcessJob(ByVal objJobrecord As DC_JobRecord, ByVal objJobConfig As DC_Configuration, ByVal objMachines As DC_MachineLists)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.ProcessJob(objJobrecord, objJobConfig, objMachines)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Asks the client, through its ShutDownAutoCIM callback, to shut itself down. This is separate
    ''' from StopWCFTransmitter, which stops this host.
    ''' </summary>
    Public Sub ShutDown_AutoCIM()
        Try
            If (Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.ShutDownAutoCIM()
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sent without arguments. The client decides how to react to an empty queue.
    ''' </summary>
    Public Sub NoAvailableJobs()
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.NoAvailableJobs()
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only the job folder path is sent. The client works out the configuration from it.
    ''' </summary>
    Public Sub SetConfiguration(ByVal jobFolder As String)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.SetConfiguration(jobFolder)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The job folder is also the only argument for the node type. The client interprets it.
    ''' </summary>
    Public Sub SetNodeType(ByVal jobFolder As String)
        Try
            If (Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.SetNodeType(jobFolder)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' This is the outward direction of the queue move. The Private MoveToPriorityQueue further
    ''' down handles the same request when the client makes it.
    ''' </summary>
    Public Sub MoveJobToPriorityQueue(ByVal JobGUID As String)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.MoveToPriorityQueue(JobGUID)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' This is the outward counterpart of the Private MoveToStandardQueue handler.
    ''' </summary>
    Public Sub MoveJobToStandardQueue(ByVal JobGUID As String)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.MoveToStandardQueue(JobGUID)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Both values arrive as Object and are converted with CInt inside the Try. For example, 42.6
    ''' becomes 43 and the string "55" becomes 55, while a value that cannot be converted throws and
    ''' so also schedules a host rebuild.
    ''' </summary>
    Public Sub CDriveData(ByVal PercentUsed As Object, ByVal TotalCDrive As Object)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.CDriveData(CInt(PercentUsed), CInt(TotalCDrive))
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' CPU usage is forwarded as an Integer without any range check.
    ''' </summary>
    Public Sub CPUUsageData(ByVal CPUUsage As Integer)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.CPUUsageData(CPUUsage)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' The job type, master status and node name are sent together in one call to the client.
    ''' </summary>
    Public Sub SendLocalNodeJobTypetoACIM(ByVal LocalNodeJobType As String, ByVal psLocalNodeMasterStatus As String, ByVal psLocalNodeName As String)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.SendLocalNodeJobTypetoAutoCIM(LocalNodeJobType, psLocalNodeMasterStatus, psLocalNodeName)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Memory usage is forwarded without conversion, unlike CDriveData.
    ''' </summary>
    Public Sub MemoryUsageData(ByVal MemoryUsage As Integer)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.MemoryUsageData(MemoryUsage)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' The caller decides which jobs make up the list. Nothing here limits it to ten.
    ''' </summary>
    Public Sub SendLast10JobstoAutoCIM(ByVal Last10Jobs As DC_JobLists)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.SendLast10JobstoAutoCIM(Last10Jobs)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' As with the last-ten push, the time window is applied by the caller and not here.
    ''' </summary>
    Public Sub SendLast24HourJobstoAutoCIM(ByVal Last24HourJobs As DC_JobLists)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.SendLast24HourJobstoAutoCIM(Last24HourJobs)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The settings object is sent as received.
    ''' </summary>
    Public Sub SendGlobalSettingsToAutoCIM(ByVal GlobalSettings As DC_GlobalSettings)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.SendGlobalSettingstoAutoCIM(GlobalSettings)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Tells the client that a node register record was created. Updated records go through
    ''' NodeRegisterRecordUpdated.
    ''' </summary>
    Public Sub NodeRegisterRecordCreated(ByVal psNodeData As DC_NodeRegister)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.NodeRegisterRecordCreated(psNodeData)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same payload type as the creation notice, sent to a separate callback so the client can tell
    ''' the two cases apart.
    ''' </summary>
    Public Sub NodeRegisterRecordUpdated(ByVal psNodeData As DC_NodeRegister)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.NodeRegisterRecordUpdated(psNodeData)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A bare notification. The client is expected to resolve the duplicate master state.
    ''' </summary>
    Public Sub MultipleMasterNodesExist()
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.MultipleMasterNodesExist()
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A bare notification with no detail about which names clash.
    ''' </summary>
    Public Sub MultipleNodeNamesExist()
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.MultipleNodeNamesExist()
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A bare notification with no names attached.
    ''' </summary>
    Public Sub NodeNameDoesNotMatchComputerName()
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.NodeNameDoesNotMatchComputerName()
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Carries no identifiers. The client only learns that the check failed.
    ''' </summary>
    Public Sub NodeIDDoesNotMatchDB()
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.NodeIDDoesNotMatchDB()
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Paired with MasterNodeDetected, which sends the opposite notice through its own callback.
    ''' </summary>
    Public Sub MasterNodeNotDetected()
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.MasterNodeNotDetected()
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' This notice has no arguments, so the client learns only that a master was found, not which
    ''' node it is.
    ''' </summary>
    Public Sub MasterNodeDetected()
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.MasterNodeDetected()
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The status enum value is sent unchanged.
    ''' </summary>
    Public Sub WindowsServiceStatus(ByVal psStatus As NodeStatusEnum)
        Try
            If (Me.Connected AndAlso CallbackCommands IsNot Nothing) Then
                CallbackCommands.WindowsServiceStatus(psStatus)
            End If
        Catch ex As Exception
            If ((Not initializing) AndAlso (Not initializeTimer.Enabled)) Then ' we aren't currently reinitializing
                initializeTimer.Start()
            End If
        End Try
    End Sub

#End Region

#Region "Functions called by the local AutoCIM app to publish data back to subscribed clients"

    ''' <summary>
    ''' Called by the client. The status and both flags are handed to the local application through
    ''' the event.
    ''' </summary>
    Private Sub AutoCIMStatus(ByVal status As String, ByVal bResetJobRunCounter As Boolean, ByVal bSetAcceptingDBFlag As Boolean) Implements IWCFAutoCIMServer.AutoCIMStatus
        RaiseEvent AutoCIMStatus_Forwarder(status, bResetJobRunCounter, bSetAcceptingDBFlag)
    End Sub

#End Region

    Private Sub GetConfigurationInfo() Implements IWCFAutoCIMServer.GetConfigurationInfo

    End Sub

    Private Sub JobStarted() Implements IWCFAutoCIMServer.JobStarted

    End Sub

    Private Sub JobError(ByVal errorMsg As String) Implements IWCFAutoCIMServer.JobError

    End Sub

    Private Function IsMaster() As Boolean Implements IWCFAutoCIMServer.IsMaster

    End Function

    Private Function GetNodeStatistics() As System.Collections.Generic.List(Of String) Implements IWCFAutoCIMServer.GetNodeStatistics

    End Function

    Private Sub GetSystemHealth() Implements IWCFAutoCIMServer.GetSystemHealth

    End Sub

    Private Sub MasterOverride() Implements IWCFAutoCIMServer.MasterOverride

    End Sub

    ''' <summary>
    ''' Client-initiated request. The local handler performs the move for the given job GUID.
    ''' </summary>
    Private Sub MoveToPriorityQueue(ByVal JobGUID As String) Implements IWCFAutoCIMServer.MoveToPriorityQueue
        RaiseEvent MoveToPriorityQueue_Forwarder(JobGUID)
    End Sub

    Private Sub MoveToStandardQueue(ByVal JobGUID As String) Implements IWCFAutoCIMServer.MoveToStandardQueue
        RaiseEvent MoveToStandardQueue_Forwarder(JobGUID)
    End Sub

    ''' <summary>
    ''' The primary GUID is passed through. Handlers for the standard and priority queues are kept
    ''' separate so each knows which queue to search.
    ''' </summary>
    Private Sub RemoveJobStandardQueue(ByVal primGUID As String) Implements IWCFAutoCIMServer.RemoveJobStandardQueue
        RaiseEvent RemoveJobStandardQueue_Forwarder(primGUID)
    End Sub
    Private Sub RemoveJobPriorityQueue(ByVal primGUID As String) Implements IWCFAutoCIMServer.RemoveJobPriorityQueue
        RaiseEvent RemoveJobPriorityQueue_Forwarder(primGUID)
    End Sub

    ''' <summary>
    ''' The list created here is the reply. The handler only adds to it, so if nothing handles the
    ''' event the client receives an empty list.
    ''' </summary>
    Private Function HoldQueueCheckMissingParts(ByVal psJobGUID As String) As List(Of String) Implements IWCFAutoCIMServer.HoldQueueCheckMissingParts
        Dim lsMissingParts As New List(Of String)
        RaiseEvent HoldQueueCheckMissingParts_Forwarder(psJobGUID, lsMissingParts)
        Return lsMissingParts
    End Function


    ''' <summary>
    ''' The pass/fail result, notes, queue GUID and infrastructure-failure flag are forwarded
    ''' together, so the handler can decide which queue or record to update.
    ''' </summary>
    Private Sub JobFinish(ByVal JobPass As Boolean, ByVal JobGUID As String, ByVal EndNotes As String, ByVal QueueGUID As String, ByVal bInfrastructureFail As Boolean) Implements IWCFAutoCIMServer.JobFinish
        RaiseEvent JobFinish_Forwarder(JobPass, JobGUID, EndNotes, QueueGUID, bInfrastructureFail)
    End Sub

    ''' <summary>
    ''' Forwards the job GUID and notes as received.
    ''' </summary>
    Private Sub UpdateFailureNotes(ByVal JobGUID As String, ByVal FailureNotes As String) Implements IWCFAutoCIMServer.UpdateFailureNotes
        RaiseEvent UpdateFailureNotes_Forwarder(JobGUID, FailureNotes)
    End Sub

    ''' <summary>
    ''' Each call becomes one history entry request. Category and message text are not validated
    ''' here.
    ''' </summary>
    Private Sub JobHistory_AddRecord(ByVal sJobGUID As String, ByVal sCategory As String, ByVal sMessage As String) Implements IWCFAutoCIMServer.JobHistory_AddRecord

        RaiseEvent JobHistory_AddRecord_Forwarder(sJobGUID, sCategory, sMessage)

    End Sub

    ''' <summary>
    ''' Links a document path to a job. The caller supplies both GUIDs.
    ''' </summary>
    Private Sub JobDocRegister_AddRecord(ByVal jobDocGUID As String, ByVal jobGUID As String, ByVal docPath As String) Implements IWCFAutoCIMServer.JobDocRegister_AddRecord
        RaiseEvent JobDocRegister_AddRecord_Forwarder(jobDocGUID, jobGUID, docPath)
    End Sub

    ''' <summary>
    ''' Progress is a Single. Its scale and range are decided by the client and the handler.
    ''' </summary>
    Private Sub JobRecord_UpdateProgress(ByVal JobGUID As String, ByVal Progress As Single, ByVal ProgressDescription As String) Implements IWCFAutoCIMServer.JobRecord_UpdateProgress
        RaiseEvent JobRecord_UpdateProgress_Forwarder(JobGUID, Progress, ProgressDescription)
    End Sub

    ''' <summary>
    ''' All thirteen settings, including the account password, are forwarded in the same order to
    ''' the handler, which applies them.
    ''' </summary>
    Private Sub UpdateDatabaseGlobalSettings(ByVal bEnableEmailNotification As Boolean, ByVal SendingAddress As String, ByVal sAccountPassword As String, ByVal sSMPTHost As String, ByVal sSMTPPort As String, ByVal bUseSSL As Boolean, ByVal sEmailList As String, ByVal sDefaultFailedFilesLocation As String, ByVal healthmonitorsettings As HealthMonitorSettings_Interface, ByVal replicationsettings As DC_ReplicationSettings, ByVal sJobHistoryTime As String, ByVal EnableConsolePassword As Boolean, ByVal ConsolePassword As String) Implements IWCFAutoCIMServer.UpdateDatabaseGlobalSettings
        RaiseEvent UpdateDatabaseGlobalSettings_Forwarder(bEnableEmailNotification, SendingAddress, sAccountPassword, sSMPTHost, sSMTPPort, bUseSSL, sEmailList, sDefaultFailedFilesLocation, healthmonitorsettings, replicationsettings, sJobHistoryTime, EnableConsolePassword, ConsolePassword)
    End Sub

    ''' <summary>
    ''' Clears every queue at once. The per-queue variants that follow take the same path argument.
    ''' </summary>
    Private Sub ClearQueues(ByVal sClearQueuePath As String) Implements IWCFAutoCIMServer.ClearQueues
        RaiseEvent ClearQueues_Forwarder(sClearQueuePath)
    End Sub
    Private Sub ClearStandardQueue(ByVal sClearQueuePath As String) Implements IWCFAutoCIMServer.ClearStandardQueue
        RaiseEvent ClearStandardQueue_Forwarder(sClearQueuePath)
    End Sub
    Private Sub ClearPriorityQueue(ByVal sClearQueuePath As String) Implements IWCFAutoCIMServer.ClearPriorityQueue
        RaiseEvent ClearPriorityQueue_Forwarder(sClearQueuePath)
    End Sub
    Private Sub ClearHoldQueue(ByVal sClearQueuePath As String) Implements IWCFAutoCIMServer.ClearHoldQueue
        RaiseEvent ClearHoldQueue_Forwarder(sClearQueuePath)
    End Sub

    ''' <summary>
    ''' The range bounds go to the handler as given.
    ''' </summary>
    Private Sub ClearQueueTimeRange(sClearQueuePath As String, dtStartDateTime As Date, dtEndDateTime As Date) Implements IWCFAutoCIMServer.ClearQueueTimeRange
        RaiseEvent ClearQueueTimeRange_Forwarder(sClearQueuePath, dtStartDateTime, dtEndDateTime)
    End Sub

    ''' <summary>
    ''' No arguments. The handler decides which statistics to clear.
    ''' </summary>
    Private Sub ClearNodeStats() Implements IWCFAutoCIMServer.ClearNodeStats
        RaiseEvent ClearNodeStats_Forwarder()
    End Sub

    ''' <summary>
    ''' result starts empty. The handler sets it through the ByRef event argument, and that string
    ''' is the GUID returned to the client.
    ''' </summary>
    Private Function AddConfigToDatabase(ByVal NewConfig As DC_Configuration) As String Implements IWCFAutoCIMServer.AddConfigToDatabase
        Dim result As String = ""
        RaiseEvent AddConfigToDatabase_Forwarder(NewConfig, result)

        Return result
    End Function

    ''' <summary>
    ''' The configuration and its machines travel together, so the handler can update both in one
    ''' step.
    ''' </summary>
    Private Sub UpdateConfiguration(ByVal UpdateConfig As DC_Configuration, ByVal UpdateMachines As DC_MachineLists) Implements IWCFAutoCIMServer.UpdateConfiguration
        RaiseEvent UpdateConfiguration_Forwarder(UpdateConfig, UpdateMachines)
    End Sub

    ''' <summary>
    ''' Passes the machine GUIDs to delete along with the configuration GUID.
    ''' </summary>
    Private Sub DeleteConfiguration(ByVal DeleteConfigGUID As String, ByVal DeleteMachineGUIDs As System.Collections.Generic.List(Of String)) Implements IWCFAutoCIMServer.DeleteConfiguration
        RaiseEvent DeleteConfiguration_Forwarder(DeleteConfigGUID, DeleteMachineGUIDs)
    End Sub

    ''' <summary>
    ''' If no handler replaces or fills it, the client receives a newly constructed, default
    ''' DC_Configuration.
    ''' </summary>
    Private Function GetConfigurationFromDatabaseWithGUID(ByVal ConfigGUID As String) As DC_Configuration Implements IWCFAutoCIMServer.GetConfigurationFromDatabaseWithGUID
        Dim result As New DC_Configuration

        RaiseEvent GetConfigurationFromDatabaseWithGUID_Forwarder(ConfigGUID, result)

        Return result

    End Function

    Private Function GetMachinesFromDatabaseWithGUID(ByVal ConfigGUID As String) As DC_MachineLists Implements IWCFAutoCIMServer.GetMachinesFromDatabaseWithGUID
        Dim result As New DC_MachineLists
        Dim localResult As New DC_MachineLists

        ' MachineList is set to an empty list before the event, so an unhandled event still
        ' produces an empty list rather than Nothing.
        result.MachineList = New List(Of DC_Machine)

        RaiseEvent GetMachinesFromDatabaseWithGUID_Forwarder(ConfigGUID, result)

        ' ToList copies the items into a new list, so the reply does not share the list object the
        ' handler filled. Only MachineList is carried over to localResult.
        localResult.MachineList = result.MachineList.ToList
        Return localResult
    End Function

    Private Sub DeleteMachine(ByVal DeleteMachineGUID As String) Implements IWCFAutoCIMServer.DeleteMachine
        RaiseEvent DeleteMachine_Forwarder(DeleteMachineGUID)
    End Sub

    ''' <summary>
    ''' Both the export path and the configuration GUID are chosen by the client and passed on
    ''' unchanged.
    ''' </summary>
    Private Sub ExportConfiguration(ByVal ExportFilePath As String, ByVal ConfigGUID As String) Implements IWCFAutoCIMServer.ExportConfiguration
        RaiseEvent ExportConfiguration_Forwarder(ExportFilePath, ConfigGUID)
    End Sub

    ''' <summary>
    ''' Only the file path crosses the boundary. Reading and storing its contents is left to the
    ''' handler.
    ''' </summary>
    Private Sub ImportConfiguration(ByVal ImportFilePath As String) Implements IWCFAutoCIMServer.ImportConfiguration
        RaiseEvent ImportConfiguration_Forwarder(ImportFilePath)
    End Sub

    Private Function GetConfigurationsFromDatabase() As DC_ConfigurationLists Implements IWCFAutoCIMServer.GetConfigurationsFromDatabase
        Dim result As New DC_ConfigurationLists
        Dim localResult As New DC_ConfigurationLists

        ' As with the machine lists, the list is created before the event so the copy below always
        ' has a list to work with.
        result.ConfigurationList = New List(Of DC_Configuration)

        RaiseEvent GetConfigurationsFromDatabase_Forwarder(result)

        localResult.ConfigurationList = result.ConfigurationList.ToList
        Return localResult
    End Function

    ''' <summary>
    ''' Same fill-then-copy pattern. An unhandled search returns an empty job list.
    ''' </summary>
    Private Function SearchJobText(ByVal psSearchJobText As String) As DC_JobLists Implements IWCFAutoCIMServer.SearchJobText
        Dim result As New DC_JobLists
        Dim localResult As New DC_JobLists()
        result.JobList = New List(Of DC_JobRecord)

        RaiseEvent SearchJobText_Forwarder(result, psSearchJobText)
        localResult.JobList = result.JobList.ToList()

        Return localResult
    End Function

    ''' <summary>
    ''' Returns every machine rather than those of one configuration, using the same
    ''' empty-list-then-copy steps as the GUID version.
    ''' </summary>
    Private Function GetMachinesFromDatabase() As DC_MachineLists Implements IWCFAutoCIMServer.GetMachinesFromDatabase
        Dim result As New DC_MachineLists
        Dim localResult As New DC_MachineLists

        result.MachineList = New List(Of DC_Machine)

        RaiseEvent GetMachinesFromDatabase_Forwarder(result)

        localResult.MachineList = result.MachineList.ToList
        Return localResult
    End Function

    ''' <summary>
    ''' Node registers are copied into a new container the same way, so the reply's NodeList is a
    ''' fresh list.
    ''' </summary>
    Private Function GetNodeRegistersFromDatabase() As DC_NodeRegisterList Implements IWCFAutoCIMServer.GetNodeRegistersFromDatabase
        Dim result As New DC_NodeRegisterList
        Dim localResult As New DC_NodeRegisterList

        result.NodeList = New List(Of DC_NodeRegister)

        RaiseEvent GetNodeRegistersFromDatabase_Forwarder(result)

        localResult.NodeList = result.NodeList.ToList
        Return localResult

    End Function

    ''' <summary>
    ''' No list copy is made here. The handler's DC_NodeRegister is returned as it is.
    ''' </summary>
    Private Function GetLocalNodeSettings() As DC_NodeRegister Implements IWCFAutoCIMServer.GetLocalNodeSettings
        Dim result As New DC_NodeRegister

        RaiseEvent GetLocalNodeSettings_Forwarder(result)

        Return result
    End Function

    ''' <summary>
    ''' The flag is passed through as given. A value of False or True is what tells the handler
    ''' whether the node should accept jobs.
    ''' </summary>
    Private Sub SubordinateNode_StopAcceptingJobs(ByVal NodeGUID As String, bAcceptingJobs As Boolean) Implements IWCFAutoCIMServer.SubordinateNode_StopAcceptingJobs
        RaiseEvent SubordinateNode_StopAcceptingJobs_Forwarder(NodeGUID, bAcceptingJobs)

    End Sub

    ''' <summary>
    ''' The empty starting value is what the client gets if no handler sets the GUID.
    ''' </summary>
    Private Function GetLocalNodeGUID() As String Implements IWCFAutoCIMServer.GetLocalNodeGUID
        Dim result As String = ""
        RaiseEvent GetLocalNodeGUID_Forwarder(result)

        Return result.ToString
    End Function

    ''' <summary>
    ''' Public as well as part of the contract, so the local application can call it directly.
    ''' Either way, the handlers fill the settings.
    ''' </summary>
    Public Function GetGlobalSettingsFromDatabase() As DC_GlobalSettings Implements IWCFAutoCIMServer.GetGlobalSettingsFromDatabase
        Dim result As New DC_GlobalSettings
        RaiseEvent GetGlobalSettingsFromDatabase_Forwarder(result)

        Return result
    End Function

    ''' <summary>
    ''' The full list of node settings is handed over in one call.
    ''' </summary>
    Private Sub SaveNodeSettings(ByVal NodeSettings As DC_NodeRegisterList) Implements IWCFAutoCIMServer.SaveNodeSettings

        RaiseEvent SaveNodeSettings_Forwarder(NodeSettings)
    End Sub

    ''' <summary>
    ''' Only the GUID of the node to promote is sent. Demoting the current master, if needed, is
    ''' left to the handler.
    ''' </summary>
    Private Sub PromoteNodeToMaster(ByVal NewMasterNodeGUID As String) Implements IWCFAutoCIMServer.PromoteNodeToMaster
        RaiseEvent PromoteNodeToMaster_Forwarder(NewMasterNodeGUID)
    End Sub

    ''' <summary>
    ''' No arguments. The handler chooses where and how the file is written.
    ''' </summary>
    Private Sub CreateSettingsConfigFile() Implements IWCFAutoCIMServer.CreateSettingsConfigFile
        RaiseEvent CreateSettingsConfigFile_Forwarder()
    End Sub

    Private Function TestSTring() As String Implements IWCFAutoCIMServer.TestSTring

    End Function

    ''' <summary>
    ''' The configuration and its part list are forwarded together, so the handler can store them as
    ''' one unit.
    ''' </summary>
    Private Sub FrontSetConfig_AddToDatabase(ByVal FrontSetConfig As DC_FrontSetConfiguration, ByVal FrontSetParts As DC_FrontSetPartList) Implements IWCFAutoCIMServer.FrontSetConfig_AddToDatabase
        RaiseEvent FrontSetConfig_AddToDatabase_Forwarder(FrontSetConfig, FrontSetParts)
    End Sub

    ''' <summary>
    ''' Keyed by name rather than GUID. If no handler acts, an empty part list object is returned.
    ''' </summary>
    Private Function GetFrontSetPartsFromDB(ByVal FrontSetName As String) As DC_FrontSetPartList Implements IWCFAutoCIMServer.GetFrontSetPartsFromDB
        Dim result As New DC_FrontSetPartList
        RaiseEvent FrontSetConfig_GetPartsFromDB_Forwarder(result, FrontSetName)

        Return result
    End Function

    ''' <summary>
    ''' Public as well as part of the contract, so the local application can also raise the shutdown
    ''' notice itself.
    ''' </summary>
    Public Sub AutoCIM_Is_Shutting_Down() Implements IWCFAutoCIMServer.AutoCIM_Is_Shutting_Down
        RaiseEvent AutoCIM_Is_Shutting_Down_Forwarder()
    End Sub

    ''' <summary>
    ''' The client is called on a thread-pool task, so the timer thread is not blocked. An exception
    ''' from either call is swallowed, and it skips RaiseConnectionActiveEvent, so the active event
    ''' is raised only after both calls succeed.
    ''' </summary>
    Private Sub InitializeCallBackChannel()
        ThreadingTasks.Task.Run(Function()
                                    Try
                                        ' The confirmation goes out first, then the text message,
                                        ' and the active event is raised only after both.
                                        CallbackCommands.ContactConfirmed(True)
                                        CallbackCommands.SendingMessage("AUTOCIM SERVER RESPONSE")
                                        RaiseConnectionActiveEvent()

                                    Catch ex As Exception

                                    End Try
                                    ' The lambda is a Function only so that Task.Run receives a
                                    ' value. The True result is not read anywhere.
                                    Return True
                                End Function)

        ' we return now to the calling thread so that the service won't hang up

    End Sub

    ''' <summary>
    ''' Fires once, 250 ms after AttemptContact, and hands the confirmation work off to
    ''' InitializeCallBackChannel.
    ''' </summary>
    Private Sub tmAttemptContactCallBackTimer_Elapsed(sender As Object, e As Timers.ElapsedEventArgs) Handles tmAttemptContactCallBackTimer.Elapsed
        tmAttemptContactCallBackTimer.Stop()
        InitializeCallBackChannel()
    End Sub

End Class
