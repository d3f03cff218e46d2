' Defines the duplex session contract a client uses to drive an AutoCIM server. It reads node
' statistics and master status, moves, removes and clears queued jobs, records job results,
' history, documents and progress, and manages global settings, configurations, machines, node
' registers and front-set data. Calls back to the client go over IWCFAutoCIMServerCallbacks. The
' interface inherits IWCFBase, so it also carries the base channel-confirmation and monitoring
' operations. It is published as AutoCIMContract in AutoCIMCore, the same name and namespace as
' IWCFAutoCIM, even though its operations differ.
Imports System.ServiceModel
Imports System.Collections.Generic
Imports drareDex.ServiceDataContracts

<ServiceContract(Name:="AutoCIMContract", _
Namespace:="AutoCIMCore", _
SessionMode:=SessionMode.Required, _
CallbackContract:=GetType(IWCFAutoCIMServerCallbacks))> _
Public Interface IWCFAutoCIMServer
    Inherits IWCFBase


    ''' <summary>
    ''' Request-reply; the caller blocks until the list of strings is returned.
    ''' </summary>
    <OperationContract()> _
    Function GetNodeStatistics() As List(Of String)

    ''' <summary>
    ''' The two flags travel with the status string in the same one-way call, so a status change and
    ''' any counter reset or flag update arrive together.
    ''' </summary>
    <OperationContract(isoneway:=True)> _
    Sub AutoCIMStatus(ByVal status As String, ByVal bResetJobRunCounter As Boolean, ByVal bSetAcceptingDBFlag As Boolean)

    <OperationContract(isoneway:=False)> _
    Function IsMaster() As Boolean

    <OperationContract(isoneway:=True)> _
    Sub MasterOverride()

    <OperationContract(isoneway:=True)> _
    Sub GetConfigurationInfo()

    <OperationContract(isoneway:=True)> _
    Sub GetSystemHealth()

    <OperationContract(isoneway:=True)> _
    Sub MoveToPriorityQueue(ByVal JobGUID As String)

    <OperationContract(isoneway:=True)> _
    Sub AutoCIM_Is_Shutting_Down()

    <OperationContract(isoneway:=True)> _
    Sub MoveToStandardQueue(ByVal JobGUID As String)

    <OperationContract(isoneway:=True)> _
    Sub RemoveJobStandardQueue(ByVal primGUID As String)

    <OperationContract(isoneway:=True)> _
    Sub RemoveJobPriorityQueue(ByVal primGUID As String)

    ''' <summary>
    ''' Request-reply, returning a list of strings for the given job GUID. Unlike the queue-moving
    ''' members around it, the caller waits for this result.
    ''' </summary>
    <OperationContract()> _
    Function HoldQueueCheckMissingParts(ByVal psJobGUID As String) As List(Of String)

    ''' <summary>
    ''' Compared with the callback version, this adds bInfrastructureFail so that the sender can
    ''' mark a failure as an infrastructure failure. It is one-way, so no confirmation comes back.
    ''' </summary>
    <OperationContract(isoneway:=True)> _
    Sub JobFinish(ByVal JobPass As Boolean, ByVal JobGUID As String, ByVal EndNotes As String, ByVal QueueGUID As String, ByVal bInfrastructureFail As Boolean)

    ''' <summary>
    ''' From here through JobRecord_UpdateProgress the calls are one-way writes keyed by job GUID.
    ''' The sender can stream them without waiting, but it also never learns whether any of them
    ''' failed.
    ''' </summary>
    <OperationContract(IsOneWay:=True)> _
    Sub UpdateFailureNotes(ByVal JobGUID As String, ByVal FailureNotes As String)

    <OperationContract(IsOneWay:=True)> _
    Sub JobHistory_AddRecord(ByVal sJobGUID As String, ByVal sCategory As String, ByVal sMessage As String)

    <OperationContract(IsOneWay:=True)> _
    Sub JobDocRegister_AddRecord(ByVal jobDocGUID As String, ByVal jobGUID As String, ByVal docPath As String)

    ''' <summary>
    ''' Progress is a Single sent alongside a free-text description. The contract places no range on
    ''' its value.
    ''' </summary>
    <OperationContract(IsOneWay:=True)> _
    Sub JobRecord_UpdateProgress(ByVal JobGUID As String, ByVal Progress As Single, ByVal ProgressDescription As String)

    ''' <summary>
    ''' Thirteen settings go in one one-way call, including two complex types,
    ''' HealthMonitorSettings_Interface and DC_ReplicationSettings, which the contract's serializer
    ''' must be able to handle. Nothing confirms that the settings were saved.
    ''' </summary>
    <OperationContract(isoneway:=True)> _
    Sub UpdateDatabaseGlobalSettings(ByVal bEnableEmailNotification As Boolean, ByVal sSendingAddress As String, ByVal sAccountPassword As String, _
                                     ByVal sSMPTHost As String, ByVal sSMTPPort As String, ByVal bUseSSL As Boolean, ByVal sEmailList As String, _
                                     ByVal sDefaultFailedFilesLocation As String, ByVal healthmonitorsettings As HealthMonitorSettings_Interface, _
                                     ByVal replicationsettings As DC_ReplicationSettings, ByVal sJobHistoryTime As String, ByVal EnableConsolePassword As Boolean, ByVal ConsolePassword As String)

    ''' <summary>
    ''' The clear operations are one-way and each takes a path string. The caller gets no indication
    ''' of whether, or how much of, the queue was cleared.
    ''' </summary>
    <OperationContract(isoneway:=True)> _
    Sub ClearQueues(ByVal sClearQueuePath As String)

    <OperationContract(isoneway:=True)> _
    Sub ClearStandardQueue(ByVal sClearQueuePath As String)

    <OperationContract(isoneway:=True)> _
    Sub ClearPriorityQueue(ByVal sClearQueuePath As String)

    <OperationContract(isoneway:=True)> _
    Sub ClearHoldQueue(ByVal sClearQueuePath As String)

    ''' <summary>
    ''' Start and end are separate DateTime values. Nothing in the contract requires the start to
    ''' come before the end.
    ''' </summary>
    <OperationContract(isoneway:=True)> _
    Sub ClearQueueTimeRange(ByVal sClearQueuePath As String, ByVal dtStartDateTime As DateTime, ByVal dtEndDateTime As DateTime)

    <OperationContract(isoneway:=True)> _
    Sub ClearNodeStats()

    ''' <summary>
    ''' Request-reply: the caller waits for the returned string, unlike the one-way update and
    ''' delete members that follow.
    ''' </summary>
    <OperationContract()> _
    Function AddConfigToDatabase(ByVal NewConfig As DC_Configuration) As String

    <OperationContract(isoneway:=True)> _
    Sub UpdateConfiguration(ByVal UpdateConfig As DC_Configuration, ByVal UpdateMachines As DC_MachineLists)

    <OperationContract(isoneway:=True)> _
    Sub DeleteConfiguration(ByVal DeleteConfigGUID As String, ByVal DeleteMachineGUIDs As List(Of String))

    <OperationContract(IsOneWay:=True)> _
    Sub DeleteMachine(ByVal DeleteMachineGUID As String)

    ''' <summary>
    ''' Export and import are one-way, so a failure at the service never reaches the caller.
    ''' </summary>
    <OperationContract(IsOneWay:=True)> _
    Sub ExportConfiguration(ByVal ExportFilePath As String, ByVal ConfigGUID As String)

    <OperationContract(IsOneWay:=True)> _
    Sub ImportConfiguration(ByVal ImportFilePath As String)

    ''' <summary>
    ''' The reads from here to GetGlobalSettingsFromDatabase are request-reply. Each one blocks
    ''' until its data contract, job list or string is returned; the one-way
    ''' SubordinateNode_StopAcceptingJobs and PromoteNodeToMaster sit in between.
    ''' </summary>
    <OperationContract()> _
    Function GetConfigurationFromDatabaseWithGUID(ByVal ConfigGUID As String) As DC_Configuration

    <OperationContract()> _
    Function GetMachinesFromDatabaseWithGUID(ByVal ConfigGUID As String) As DC_MachineLists

    <OperationContract()> _
    Function GetConfigurationsFromDatabase() As DC_ConfigurationLists

    <OperationContract()> _
    Function SearchJobText(ByVal psSearchJobText As String) As DC_JobLists

    <OperationContract()> _
    Function GetMachinesFromDatabase() As DC_MachineLists

    <OperationContract()> _
    Function GetNodeRegistersFromDatabase() As DC_NodeRegisterList

    <OperationContract()> _
    Function GetLocalNodeSettings() As DC_NodeRegister

    <OperationContract(IsOneWay:=True)> _
    Sub SubordinateNode_StopAcceptingJobs(ByVal NodeGUID As String, ByVal bAcceptingJobs As Boolean)

    <OperationContract()> _
    Function GetLocalNodeGUID() As String

    <OperationContract()> _
    Function GetGlobalSettingsFromDatabase() As DC_GlobalSettings

    <OperationContract(IsOneWay:=True)> _
    Sub PromoteNodeToMaster(ByVal NewMasterNodeGUID As String)


    <OperationContract(IsOneWay:=True)> _
    Sub CreateSettingsConfigFile()

    <OperationContract(isoneway:=True)> _
    Sub SaveNodeSettings(ByVal NodeSettings As DC_NodeRegisterList)

    <OperationContract()> _
    Function TestSTring() As String

    ''' <summary>
    ''' The configuration and its part list travel in one one-way call. GetFrontSetPartsFromDB below
    ''' looks parts up by front-set name instead.
    ''' </summary>
    <OperationContract(isoneway:=True)> _
    Sub FrontSetConfig_AddToDatabase(ByVal FrontSetConfig As DC_FrontSetConfiguration, ByVal FrontSetParts As DC_FrontSetPartList)

    <OperationContract()> _
    Function GetFrontSetPartsFromDB(ByVal FrontSetName As String) As DC_FrontSetPartList

    ''' <summary>
    ''' JobStarted and JobError are request-reply Subs: the caller waits for completion and receives
    ''' any fault, although no value is returned.
    ''' </summary>
    <OperationContract()> _
    Sub JobStarted()

    <OperationContract()> _
    Sub JobError(ByVal errorMsg As String)

End Interface
