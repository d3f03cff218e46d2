' Lists the calls an AutoCIM server can make back on a client holding an IWCFAutoCIMServer
' session. They push queue lists with their counts, hand out jobs, report node health and job
' history, relay global settings and node-register events, and signal shutdown or that no jobs are
' available. Most members are one-way. ReturnString, SetConfiguration, SetNodeType,
' MoveToPriorityQueue and MoveToStandardQueue are request-reply and block the server until the
' client returns. With no ServiceContract attribute, the interface becomes part of a contract only
' through the CallbackContract setting on IWCFAutoCIMServer.
Imports System.ServiceModel
Imports drareDex.ServiceDataContracts

Public Interface IWCFAutoCIMServerCallbacks


    <OperationContract(isoneway:=True)> _
    Sub HostInitiatedShutdown()

    <OperationContract(isoneway:=True)> _
    Sub HeartBeatReceived()

    <OperationContract(isoneway:=True)> _
    Sub ContactReceived(ByVal userMessage As String)

    <OperationContract(isoneway:=True)> _
    Sub SendingErrorData(ByVal sMessage As String)

    <OperationContract(isoneway:=True)> _
    Sub SendingMessage(ByVal sMessage As String)


    <OperationContract(isoneway:=True)> _
    Sub ContactConfirmed(ByVal bConfirmed As Boolean)


    ''' <summary>
    ''' Because this is request-reply, a server that calls it while handling an operation needs a
    ''' concurrency mode that permits the nested call, or WCF rejects it.
    ''' </summary>
    <OperationContract()> _
    Function ReturnString(ByVal psInputString As String) As String

    ''' <summary>
    ''' Each queue list is sent with a separate count, so the receiver gets the total without
    ''' counting the list itself.
    ''' </summary>
    <OperationContract(IsOneWay:=True)> _
    Sub PublishStandardQueueList(ByVal StandardQueueList As DC_Lists, ByVal StandardQueueCount As Integer)

    <OperationContract(IsOneWay:=True)> _
    Sub PublishPriorityQueueList(ByVal PriorityQueueList As DC_Lists, ByVal PriorityQueueCount As Integer)

    <OperationContract(isoneway:=True)>
    Sub SendLocalNodeJobTypetoAutoCIM(ByVal JobType As String, ByVal psLocalNodeMasterStatus As String, _
                          ByVal psLocalNodeName As String)

    ''' <summary>
    ''' The failed list is typed DC_JobLists, while the standard, priority and hold lists are
    ''' DC_Lists.
    ''' </summary>
    <OperationContract(IsOneWay:=True)> _
    Sub PublishFailedJobList(ByVal PriorityQueueList As DC_JobLists, ByVal FailJobCount As Integer)


    <OperationContract(IsOneWay:=True)> _
    Sub PublishHoldJobList(ByVal PriorityQueueList As DC_Lists, ByVal HoldQueueCount As Integer)


    <OperationContract(isoneway:=True)> _
    Sub ProcessJob(ByVal objJobrecord As DC_JobRecord, ByVal objJobConfig As DC_Configuration, ByVal objMachines As DC_MachineLists)

    <OperationContract(isoneway:=True)> _
    Sub ShutDownAutoCIM()

    <OperationContract(isoneway:=True)> _
    Sub NoAvailableJobs()

    ''' <summary>
    ''' These four Subs are request-reply, so the server waits for the client to finish each one.
    ''' MoveToPriorityQueue and MoveToStandardQueue on IWCFAutoCIMServer are one-way, by contrast.
    ''' </summary>
    <OperationContract()> _
    Sub SetConfiguration(ByVal jobFolder As String)

    <OperationContract()> _
    Sub SetNodeType(ByVal jobFolder As String)

    <OperationContract()>
    Sub MoveToPriorityQueue(ByVal JobGUID As String)


    <OperationContract()>
    Sub MoveToStandardQueue(ByVal JobGUID As String)

    <OperationContract(isoneway:=True)>
    Sub CDriveData(ByVal PercentUsed As Integer, ByVal TotalCDrive As Integer)

    <OperationContract(isoneway:=True)>
    Sub CPUUsageData(ByVal CPUUsage As Integer)

    <OperationContract(isoneway:=True)>
    Sub MemoryUsageData(ByVal MemoryUsage As Integer)

    ''' <summary>
    ''' One one-way call carries thirteen values for a single subordinate node: resource figures,
    ''' its last-24-hour job list, current job progress and name, status strings, and the node's
    ''' number, name and GUID.
    ''' </summary>
    <OperationContract(isoneway:=True)>
    Sub SubordinateNodeHealthData(ByVal CPUUsage As Integer, ByVal MemoryUsage As Integer, ByVal CDriveUsage As Integer, ByVal TotalCDrive As Integer, ByVal SubNodeNumber As Integer, ByVal NodeName As String, ByVal Last24HourJobs As DC_JobLists, ByVal NodeJobProgress As Single, ByVal NodeJobname As String, ByVal NodeJobProgressDescription As String, ByVal Nodestatus As String, ByVal NodeHealthStatus As String, ByVal NodeGuid As String)

    ''' <summary>
    ''' The node is identified here by an integer index, not by the GUID used in
    ''' SubordinateNodeHealthData.
    ''' </summary>
    <OperationContract(isoneway:=True)>
    Sub SubordinateNodes_ResetInterface(ByVal NodeIndex As Integer)
    '==========================================================================
    '   OPERATIONS()
    '==========================================================================
    <OperationContract(isoneway:=True)>
    Sub SendLast10JobstoAutoCIM(ByVal Last10Jobs As DC_JobLists)

    <OperationContract(isoneway:=True)>
    Sub SendLast24HourJobstoAutoCIM(ByVal Last24HourJobs As DC_JobLists)

    <OperationContract(isoneway:=True)>
    Sub SendGlobalSettingstoAutoCIM(ByVal GlobalSettings As DC_GlobalSettings)

    <OperationContract(isoneway:=True)>
    Sub NodeRegisterRecordCreated(ByVal psNodeData As DC_NodeRegister)

    <OperationContract(isoneway:=True)>
    Sub NodeRegisterRecordUpdated(ByVal psNodeData As DC_NodeRegister)

    <OperationContract(isoneway:=True)>
    Sub MultipleMasterNodesExist()

    <OperationContract(isoneway:=True)>
    Sub MultipleNodeNamesExist()

    <OperationContract(isoneway:=True)>
    Sub NodeNameDoesNotMatchComputerName()

    <OperationContract(isoneway:=True)>
    Sub NodeIDDoesNotMatchDB()

    <OperationContract(isoneway:=True)>
    Sub MasterNodeNotDetected()

    <OperationContract(isoneway:=True)>
    Sub MasterNodeDetected()

    <OperationContract(isoneway:=True)>
    Sub WindowsServiceStatus(ByVal psStatus As NodeStatusEnum)

End Interface
