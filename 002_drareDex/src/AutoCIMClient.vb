' Connects this process to the AutoCIM service as a duplex WCF client over a named pipe, and
' relays calls in both directions. Outgoing calls go through public wrappers that reach the
' service proxy only while a proxy exists and the link is marked connected. Incoming service calls
' land on the IWCFAutoCIMCallbacks implementations below. Most of them re-raise a matching
' _Forwarder event. The request-style ones pass a pre-made result ByRef through the event so a
' handler can fill it, then return it to the service. The shared _connected flag is set by
' heartbeat and contact callbacks and cleared by factory Closed or Faulted events and by a
' host-initiated shutdown.
Imports System.ServiceModel
Imports drareDex.ServiceDataContracts

Public Class AutoCIMClient
    Inherits BravinorWCFClient
    Implements IWCFAutoCIMCallbacks


#Region "Event Forwarders"
    ''' <summary>
    ''' Forwarders come in two kinds: plain notifications, and request forwarders whose last
    ''' parameter is ByRef so a subscriber can supply the value the callback returns to the service.
    ''' </summary>
    Public Event SetConfiguration_forwarder()
    Public Event SetNodeType_forwarder()
    Public Event AutoCIMStatus_Forwarder(ByVal status As String)
    Public Event MoveToPriorityQueue_Forwarder(ByVal JobGUID As String)
    Public Event MoveToStandardQueue_Forwarder(ByVal JobGUID As String)
    Public Event RemoveJobStandardQueue_Forwarder(ByVal primGUID As String)
    Public Event RemoveJobPriorityQueue_Forwarder(ByVal primGUID As String)
    Public Event JobFinish_Forwarder(ByVal JobPass As Boolean, ByVal JobGUID As String, ByVal EndNotes As String, ByVal QueueGUID As String)
    Public Event UpdateDatabaseGlobalSettings_Forwarder(bEnableEmailNotification As Boolean, sSendingAddress As String, sAccountPassword As String, sSMPTHost As String, sSMTPPort As String, bUseSSL As Boolean, sEmailList As String, sDefaultFailedFilesLocation As String)
    Public Event AddConfigToDatabase_Forwarder(ByVal NewConfig As DC_Configuration, ByRef NewConfigGUID As String)
    Public Event UpdateConfiguration_Forwarder(UpdateConfig As DC_Configuration, UpdateMachines As DC_MachineLists)
    Public Event DeleteConfiguration_Forwarder(DeleteConfigGUID As String, DeleteMachineGUIDs As List(Of String))
    Public Event GetConfigurationFromDatabaseWithGUID_Forwarder(ByVal ConfigGUID As String, ByRef Config As DC_Configuration)
    Public Event GetMachinesFromDatabaseWithGUID_Forwarder(ByVal ConfigGUID As String, ByRef Machines As DC_MachineLists)
    Public Event GetConfigurationsFromDatabase_Forwarder(ByRef ConfigList As DC_ConfigurationLists)
    Public Event GetMachinesFromDatabase_Forwarder(ByRef MachineList As DC_MachineLists)
    Public Event GetGlobalSettingsFromDatabase_Forwarder(ByRef GlobalSettings As DC_GlobalSettings)
    Public Event DeleteMachine_Forwarder(DeleteMachineGUID As String)
    Public Event SaveNodeSettings_Forwarder(NodeSettings As DC_NodeRegisterList)
    Public Event GetNodeRegistersFromDatabase_Forwarder(ByRef NodeList As DC_NodeRegisterList)
    Public Event GetLocalNodeSettings_Forwarder(ByRef LocalNode As DC_NodeRegister)
    Public Event GetLocalNodeGUID_Forwarder(ByRef LocalGUID As String)
    Public Event AutoCIM_Is_Shutting_Down_Forwarder()
#End Region

    ''' <summary>
    ''' Service proxy created in CreateChannel; it stays Nothing until then, which is why every
    ''' outgoing wrapper checks it first.
    ''' </summary>
    Private WithEvents Commands As IWCFAutoCIM
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind to it; each new factory assigned in
    ''' CreateChannel moves those handlers from the old factory to the new one.
    ''' </summary>
    Private WithEvents channelFactory As DuplexChannelFactory(Of IWCFAutoCIM)

    ''' <summary>
    ''' Read by pipeFactory_Closed to decide whether to start transmitting again after the factory
    ''' closes.
    ''' </summary>
    Public Property AutomaticRestart As Boolean

#Region "New Code Goes Here"

    ''' <summary>
    ''' Defaults to the local AutoCIM pipe with automatic restart on; the same restart flag goes to
    ''' the base constructor and is also kept in AutomaticRestart.
    ''' </summary>
    Public Sub New(Optional ServiceChannel As String = "net.pipe://localhost/AutoCIM/AutoCIM", Optional psAutomaticRestart As Boolean = True)
        MyBase.New(ServiceChannel, psAutomaticRestart, "AutoCIM", True, 15000, 20000)

        AutomaticRestart = psAutomaticRestart
    End Sub

    Protected Overrides Sub CreateChannel(ServiceChannel As String)


        ' Passing Me as the callback instance routes the service's duplex calls to the
        ' IWCFAutoCIMCallbacks members of this class; the endpoint address is read from the
        ' inherited clientServiceChannel field.
        channelFactory = New DuplexChannelFactory(Of IWCFAutoCIM)(Me, New NetNamedPipeBinding(NetNamedPipeSecurityMode.None), New EndpointAddress(clientServiceChannel))
        Commands = channelFactory.CreateChannel

        ' Hands both the new factory and its proxy to the base class's ReinitializePipe.
        ReinitializePipe(channelFactory, Commands)

    End Sub

    ' Event handlers for Pipe factory state change
    Protected Overridable Sub pipeFactory_Closed(sender As Object, e As EventArgs) Handles channelFactory.Closed

        ' The flag is cleared before the inactive event is raised, so handlers of that event
        ' already see Connected as False.
        _connected = False
        RaiseConnectionInactiveEvent()

        ' With AutomaticRestart off, a closed factory stays closed until something else restarts
        ' transmission.
        If AutomaticRestart Then
            StartTransmittingAsync()
        End If

    End Sub
    ''' <summary>
    ''' Closing, Opened and Opening are empty Overridable hooks, kept so a derived class can react
    ''' to those factory states.
    ''' </summary>
    Protected Overridable Sub pipeFactory_Closing(sender As Object, e As EventArgs) Handles channelFactory.Closing

    End Sub
    Protected Overridable Sub pipeFactory_Faulted(sender As Object, e As EventArgs) Handles channelFactory.Faulted

        ' Unlike Closed, a fault rebuilds the channel only while Transmitting is True, and the
        ' inactive event is raised after that rebuild attempt rather than before.
        _connected = False
        If Transmitting = True Then
            RecreateChannel()
        End If

        RaiseConnectionInactiveEvent()

    End Sub
    Protected Overridable Sub pipeFactory_Opened(sender As Object, e As EventArgs) Handles channelFactory.Opened

    End Sub
    Protected Overridable Sub pipeFactory_Opening(sender As Object, e As EventArgs) Handles channelFactory.Opening

    End Sub

#Region "Used by AutoCIM Interface"
    ''' <summary>
    ''' Every wrapper in this region follows one rule: if there is no proxy or the link is not
    ''' marked connected, the call is silently dropped, with no error and no queueing. For example,
    ''' after a fault _connected stays False until a heartbeat, contact or confirmation callback
    ''' arrives, so calls made in that gap are discarded.
    ''' </summary>
    Public Sub SubordinateNodeHealthData(ByVal CPUUsage As Integer, ByVal MemoryUsage As Integer, ByVal CDriveUsage As Integer, ByVal TotalCDrive As Integer, ByVal SubNodeNumber As Integer, ByVal NodeName As String)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.SubordinateNodeHealthData(CPUUsage, MemoryUsage, CDriveUsage, TotalCDrive, SubNodeNumber, NodeName)
        End If
    End Sub
    Public Sub PublishStandardQueueList(ByVal StandardQueueList As DC_Lists)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.PublishStandardQueueList(StandardQueueList)
        End If
    End Sub
    Public Sub PublishPriorityQueueList(ByVal PriorityQueueList As DC_Lists)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.PublishPriorityQueueList(PriorityQueueList)
        End If
    End Sub
    ''' <summary>
    ''' The list is sent to the service's PublishFailedJobList even though the parameter is named
    ''' PriorityQueueList.
    ''' </summary>
    Public Sub PublishFailedJobList(ByVal PriorityQueueList As DC_Lists)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.PublishFailedJobList(PriorityQueueList)
        End If
    End Sub
    Public Sub ProcessJob(ByVal objJobrecord As DC_JobRecord, ByVal objJobConfig As DC_Configuration, ByVal objMachines As DC_MachineLists)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.ProcessJob(objJobrecord, objJobConfig, objMachines)
        End If
    End Sub
    Public Sub SetConfiguration(ByVal jobFolder As String)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.SetConfiguration(jobFolder)
        End If
    End Sub
    Public Sub SetNodeType(ByVal jobFolder As String)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.SetNodeType(jobFolder)
        End If
    End Sub
    ''' <summary>
    ''' These public Move wrappers are the outbound direction; the private MoveToPriorityQueue and
    ''' MoveToStandardQueue callbacks further down handle the same requests coming from the service.
    ''' </summary>
    Public Sub MoveJobToPriorityQueue(ByVal JobGUID As String)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.MoveToPriorityQueue(JobGUID)
        End If
    End Sub
    Public Sub MoveJobToStandardQueue(ByVal JobGUID As String)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.MoveToStandardQueue(JobGUID)
        End If
    End Sub

    ''' <summary>
    ''' Both values are typed Object and passed through unconverted.
    ''' </summary>
    Public Sub CDriveData(ByVal PercentUsed As Object, ByVal TotalCDrive As Object)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.CDriveData(PercentUsed, TotalCDrive)
        End If
    End Sub
    Public Sub CPUUsageData(ByVal CPUUsage As Integer)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.CPUUsageData(CPUUsage)
        End If
    End Sub
    ''' <summary>
    ''' The public name differs from the service operation it calls, SendLocalNodeJobTypetoAutoCIM.
    ''' </summary>
    Public Sub SendLocalNodeJobTypetoACIM(ByVal JobType As String)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.SendLocalNodeJobTypetoAutoCIM(JobType)
        End If
    End Sub
    Public Sub MemoryUsageData(ByVal MemoryUsage As Integer)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.MemoryUsageData(MemoryUsage)
        End If
    End Sub
    Public Sub SendLast10JobstoAutoCIM(ByVal Last10Jobs As DC_JobLists)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.SendLast10JobstoAutoCIM(Last10Jobs)
        End If
    End Sub
    Public Sub SendLast24HourJobstoAutoCIM(ByVal Last24HourJobs As DC_JobLists)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.SendLast24HourJobstoAutoCIM(Last24HourJobs)
        End If
    End Sub
    Public Sub NodeRegisterRecordCreated(ByVal psNodeData As DC_NodeRegister)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.NodeRegisterRecordCreated(psNodeData)
        End If
    End Sub
    Public Sub NodeRegisterRecordUpdated(ByVal psNodeData As DC_NodeRegister)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.NodeRegisterRecordUpdated(psNodeData)
        End If
    End Sub
    Public Sub MultipleMasterNodesExist()
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.MultipleMasterNodesExist()
        End If
    End Sub
    Public Sub MultipleNodeNamesExist()
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.MultipleNodeNamesExist()
        End If
    End Sub
    Public Sub NodeNameDoesNotMatchComputerName()
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.NodeNameDoesNotMatchComputerName()
        End If
    End Sub
    Public Sub NodeIDDoesNotMatchDB()
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.NodeIDDoesNotMatchDB()
        End If
    End Sub
    Public Sub MasterNodeNotDetected()
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.MasterNodeNotDetected()
        End If
    End Sub
    Public Sub MasterNodeDetected()
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.MasterNodeDetected()

        End If
    End Sub
    Public Sub WindowsServiceStatus(ByVal psStatus As NodeStatusEnum)
        If (Not Commands Is Nothing And Connected = True) Then
            Commands.WindowsServiceStatus(psStatus)
        End If
    End Sub
#End Region

#Region "GUI Host"
    ''' <summary>
    ''' A heartbeat marks the link connected but raises no active event; only ContactConfirmed
    ''' raises one.
    ''' </summary>
    Private Sub HeartBeatReceived() Implements IWCFAutoCIMCallbacks.HeartBeatReceived
        _connected = True
    End Sub
    ''' <summary>
    ''' The message text is not read; any contact counts as proof the link is alive.
    ''' </summary>
    Private Sub ContactReceived(ByVal userMessage As String) Implements IWCFAutoCIMCallbacks.ContactReceived
        _connected = True
    End Sub
    ''' <summary>
    ''' Error data and messages from the service are accepted and discarded.
    ''' </summary>
    Private Sub SendingErrorData(ByVal sMessage As String) Implements IWCFAutoCIMCallbacks.SendingErrorData

    End Sub
    Private Sub SendingMessage(ByVal sMessage As String) Implements IWCFAutoCIMCallbacks.SendingMessage

    End Sub
    ''' <summary>
    ''' bConfirmed is not read, so a confirmation with either value marks the link active and raises
    ''' the active event.
    ''' </summary>
    Private Sub ContactConfirmed(ByVal bConfirmed As Boolean) Implements IWCFAutoCIMCallbacks.ContactConfirmed
        _connected = True
        RaiseConnectionActiveEvent()
    End Sub
    ''' <summary>
    ''' Echoes the input back, letting the service round-trip a string through this client.
    ''' </summary>
    Private Function ReturnString(ByVal psInputString As String) As String Implements IWCFAutoCIMCallbacks.ReturnString
        Return psInputString
    End Function
#End Region

    ''' <summary>
    ''' Records that the host asked for the shutdown and clears _connected without raising the
    ''' inactive event. This differs from the factory Closed path, which raises that event and may
    ''' restart.
    ''' </summary>
    Public Sub HostInitiatedShutdown() Implements IWCFAutoCIMCallbacks.HostInitiatedShutdown
        HostNotifiedChannelShutdown = True
        _connected = False
    End Sub

#Region "IWCFAutoCIMCallbacks"
    ''' <summary>
    ''' Status text from the service is passed unchanged to AutoCIMStatus_Forwarder subscribers.
    ''' </summary>
    Private Sub AutoCIMStatus(status As String) Implements IWCFAutoCIMCallbacks.AutoCIMStatus
        RaiseEvent AutoCIMStatus_Forwarder(status)
    End Sub
    Private Sub GetConfigurationInfo() Implements IWCFAutoCIMCallbacks.GetConfigurationInfo

    End Sub
    Private Sub JobStarted() Implements IWCFAutoCIMCallbacks.JobStarted

    End Sub
    Private Sub JobError(ByVal errorMsg As String) Implements IWCFAutoCIMCallbacks.JobError

    End Sub
    Private Function IsMaster() As Boolean Implements IWCFAutoCIMCallbacks.IsMaster

    End Function
    Private Function GetNodeStatistics() As List(Of String) Implements IWCFAutoCIMCallbacks.GetNodeStatistics

    End Function
    Private Sub GetSystemHealth() Implements IWCFAutoCIMCallbacks.GetSystemHealth

    End Sub
    Private Sub MasterOverride() Implements IWCFAutoCIMCallbacks.MasterOverride

    End Sub
    ''' <summary>
    ''' Inbound request from the service; the actual queue move is left to whoever handles
    ''' MoveToPriorityQueue_Forwarder.
    ''' </summary>
    Private Sub MoveToPriorityQueue(ByVal JobGUID As String) Implements IWCFAutoCIMCallbacks.MoveToPriorityQueue
        RaiseEvent MoveToPriorityQueue_Forwarder(JobGUID)
    End Sub
    Private Sub MoveToStandardQueue(ByVal JobGUID As String) Implements IWCFAutoCIMCallbacks.MoveToStandardQueue
        RaiseEvent MoveToStandardQueue_Forwarder(JobGUID)
    End Sub
    Private Sub RemoveJobStandardQueue(ByVal primGUID As String) Implements IWCFAutoCIMCallbacks.RemoveJobStandardQueue
        RaiseEvent RemoveJobStandardQueue_Forwarder(primGUID)
    End Sub

    Private Sub RemoveJobPriorityQueue(ByVal primGUID As String) Implements IWCFAutoCIMCallbacks.RemoveJobPriorityQueue
        RaiseEvent RemoveJobPriorityQueue_Forwarder(primGUID)
    End Sub
    Private Sub JobFinish(ByVal JobPass As Boolean, ByVal JobGUID As String, ByVal EndNotes As String, ByVal QueueGUID As String) Implements IWCFAutoCIMCallbacks.JobFinish
        RaiseEvent JobFinish_Forwarder(JobPass, JobGUID, EndNotes, QueueGUID)
    End Sub
    ''' <summary>
    ''' Each setting arrives as a separate argument, with the port as a string, and all of them are
    ''' forwarded in the same order.
    ''' </summary>
    Private Sub UpdateDatabaseGlobalSettings(bEnableEmailNotification As Boolean, sSendingAddress As String, sAccountPassword As String, sSMPTHost As String, sSMTPPort As String, bUseSSL As Boolean, sEmailList As String, sDefaultFailedFilesLocation As String) Implements IWCFAutoCIMCallbacks.UpdateDatabaseGlobalSettings
        RaiseEvent UpdateDatabaseGlobalSettings_Forwarder(bEnableEmailNotification, sSendingAddress, sAccountPassword, sSMPTHost, sSMTPPort, bUseSSL, sEmailList, sDefaultFailedFilesLocation)
    End Sub
    ''' <summary>
    ''' Starts from an empty string that a handler may overwrite through the ByRef argument. With no
    ''' handler the service gets the empty string back. With several handlers, the last assignment
    ''' is what is returned.
    ''' </summary>
    Private Function AddConfigToDatabase(NewConfig As DC_Configuration) As String Implements IWCFAutoCIMCallbacks.AddConfigToDatabase
        Dim sNewConfigGUID As String = ""
        RaiseEvent AddConfigToDatabase_Forwarder(NewConfig, sNewConfigGUID)
        Return sNewConfigGUID
    End Function
    Private Sub UpdateConfiguration(UpdateConfig As DC_Configuration, UpdateMachines As DC_MachineLists) Implements IWCFAutoCIMCallbacks.UpdateConfiguration
        RaiseEvent UpdateConfiguration_Forwarder(UpdateConfig, UpdateMachines)
    End Sub
    Private Sub DeleteConfiguration(DeleteConfigGUID As String, DeleteMachineGUIDs As List(Of String)) Implements IWCFAutoCIMCallbacks.DeleteConfiguration
        RaiseEvent DeleteConfiguration_Forwarder(DeleteConfigGUID, DeleteMachineGUIDs)
    End Sub
    ''' <summary>
    ''' A new DC_Configuration is created first, so the service receives that default instance when
    ''' no handler fills or replaces it.
    ''' </summary>
    Private Function GetConfigurationFromDatabaseWithGUID(ConfigGUID As String) As DC_Configuration Implements IWCFAutoCIMCallbacks.GetConfigurationFromDatabaseWithGUID
        Dim oSingleConfig = New DC_Configuration()
        RaiseEvent GetConfigurationFromDatabaseWithGUID_Forwarder(ConfigGUID, oSingleConfig)
        Return oSingleConfig
    End Function
    ''' <summary>
    ''' The list is pre-created so a handler can add to it directly. Afterwards only its MachineList
    ''' is copied, via ToList, into a fresh DC_MachineLists, and no other member of the handler's
    ''' object is carried over. For example, a handler that adds 3 machines yields a new object
    ''' holding a separate 3-element list. If a handler sets MachineList to Nothing, ToList throws
    ''' ArgumentNullException.
    ''' </summary>
    Private Function GetMachinesFromDatabaseWithGUID(ConfigGUID As String) As DC_MachineLists Implements IWCFAutoCIMCallbacks.GetMachinesFromDatabaseWithGUID
        Dim oMachineList As DC_MachineLists = New DC_MachineLists()
        Dim oCleanedMachineList As DC_MachineLists = New DC_MachineLists()
        oMachineList.MachineList = New List(Of DC_Machine)
        RaiseEvent GetMachinesFromDatabaseWithGUID_Forwarder(ConfigGUID, oMachineList)
        oCleanedMachineList.MachineList = oMachineList.MachineList.ToList
        Return oCleanedMachineList
    End Function
    Private Sub DeleteMachine(DeleteMachineGUID As String) Implements IWCFAutoCIMCallbacks.DeleteMachine
        RaiseEvent DeleteMachine_Forwarder(DeleteMachineGUID)
    End Sub
    ''' <summary>
    ''' Same pattern as GetMachinesFromDatabaseWithGUID: an empty list is pre-made, the handler
    ''' fills it, and only a ToList copy of ConfigurationList is returned in a fresh
    ''' DC_ConfigurationLists.
    ''' </summary>
    Private Function GetConfigurationsFromDatabase() As DC_ConfigurationLists Implements IWCFAutoCIMCallbacks.GetConfigurationsFromDatabase
        Dim oConfigurationList As DC_ConfigurationLists = New DC_ConfigurationLists()
        Dim oCleanedConfigList As DC_ConfigurationLists = New DC_ConfigurationLists()
        oConfigurationList.ConfigurationList = New List(Of DC_Configuration)
        RaiseEvent GetConfigurationsFromDatabase_Forwarder(oConfigurationList)
        oCleanedConfigList.ConfigurationList = oConfigurationList.ConfigurationList.toList
        Return oCleanedConfigList
    End Function
    ''' <summary>
    ''' Same fill-then-copy pattern for the full machine list, returning only a copy of MachineList.
    ''' </summary>
    Private Function GetMachinesFromDatabase() As DC_MachineLists Implements IWCFAutoCIMCallbacks.GetMachinesFromDatabase
        Dim oMachineList As DC_MachineLists = New DC_MachineLists()
        Dim oCleanedMachineList As DC_MachineLists = New DC_MachineLists()
        oMachineList.MachineList = New List(Of DC_Machine)
        RaiseEvent GetMachinesFromDatabase_Forwarder(oMachineList)
        oCleanedMachineList.MachineList = oMachineList.MachineList.toList
        Return oCleanedMachineList
    End Function
    ''' <summary>
    ''' Same fill-then-copy pattern for node registers; only NodeList is copied into the returned
    ''' object.
    ''' </summary>
    Private Function GetNodeRegistersFromDatabase() As DC_NodeRegisterList Implements IWCFAutoCIMCallbacks.GetNodeRegistersFromDatabase
        Dim oNodeList As DC_NodeRegisterList = New DC_NodeRegisterList()
        Dim oCleanedNodeList As DC_NodeRegisterList = New DC_NodeRegisterList()
        oNodeList.NodeList = New List(Of DC_NodeRegister)
        RaiseEvent GetNodeRegistersFromDatabase_Forwarder(oNodeList)
        oCleanedNodeList.NodeList = oNodeList.NodeList.ToList
        Return oCleanedNodeList
    End Function

    ''' <summary>
    ''' Returns the default DC_NodeRegister unless a handler fills or replaces it through the ByRef
    ''' argument.
    ''' </summary>
    Private Function GetLocalNodeSettings() As DC_NodeRegister Implements IWCFAutoCIMCallbacks.GetLocalNodeSettings
        Dim oNodeInfo As DC_NodeRegister = New DC_NodeRegister()
        RaiseEvent GetLocalNodeSettings_Forwarder(oNodeInfo)
        Return oNodeInfo
    End Function
    ''' <summary>
    ''' Returns the initial empty string when no handler assigns a value.
    ''' </summary>
    Private Function GetLocalNodeGUID() As String Implements IWCFAutoCIMCallbacks.GetLocalNodeGUID
        Dim GUID As String = ""
        RaiseEvent GetLocalNodeGUID_Forwarder(GUID)
        Return (GUID.ToString)
    End Function

    ''' <summary>
    ''' Public, unlike the other request callbacks, but it follows the same pattern: a default
    ''' DC_GlobalSettings that a handler may fill or replace.
    ''' </summary>
    Public Function GetGlobalSettingsFromDatabase() As DC_GlobalSettings Implements IWCFAutoCIMCallbacks.GetGlobalSettingsFromDatabase
        Dim oGlobalSettings As DC_GlobalSettings = New DC_GlobalSettings()
        RaiseEvent GetGlobalSettingsFromDatabase_Forwarder(oGlobalSettings)
        Return oGlobalSettings
    End Function
    ''' <summary>
    ''' The node register list is forwarded as received, with no copy made here.
    ''' </summary>
    Private Sub SaveNodeSettings(NodeSettings As DC_NodeRegisterList) Implements IWCFAutoCIMCallbacks.SaveNodeSettings
        RaiseEvent SaveNodeSettings_Forwarder(NodeSettings)
    End Sub
    Private Function TestSTring() As String Implements IWCFAutoCIMCallbacks.TestSTring

    End Function

    ''' <summary>
    ''' Only raises the forwarder event; unlike HostInitiatedShutdown it leaves _connected and
    ''' HostNotifiedChannelShutdown unchanged.
    ''' </summary>
    Public Sub AutoCIM_Is_Shutting_Down() Implements IWCFAutoCIMCallbacks.AutoCIM_Is_Shutting_Down
        RaiseEvent AutoCIM_Is_Shutting_Down_Forwarder()
    End Sub

#End Region
#End Region
End Class
