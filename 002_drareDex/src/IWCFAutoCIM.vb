' Defines the duplex, session-bound contract through which queue lists, jobs to process, node
' health figures, job history lists and node-register events reach an AutoCIM endpoint, with calls
' back to the sender going over IWCFAutoCIMCallbacks. Because it inherits IWCFBase, the same
' channel also carries the base confirmation, heartbeat and monitoring operations.
' SessionMode.Required together with the callback contract means it can only be hosted on a
' binding that supports both sessions and duplex communication. It is published as AutoCIMContract
' in namespace AutoCIMCore, the same name and namespace that IWCFAutoCIMServer uses.
Imports System.ServiceModel
Imports drareDex.ServiceDataContracts

<ServiceContract(Name:="AutoCIMContract", _
Namespace:="AutoCIMCore", _
SessionMode:=SessionMode.Required, _
CallbackContract:=GetType(IWCFAutoCIMCallbacks))> _
Public Interface IWCFAutoCIM
    Inherits IWCFBase

    '=========================================================================================================
    '   OPERATIONS
    '=========================================================================================================
    <OperationContract(isoneway:=True)> _
    Sub PublishStandardQueueList(ByVal StandardQueueList As DC_Lists)

    <OperationContract(isoneway:=True)> _
    Sub PublishPriorityQueueList(ByVal PriorityQueueList As DC_Lists)

    <OperationContract(isoneway:=True)>
    Sub PublishFailedJobList(ByVal PriorityQueueList As DC_Lists)

    ''' <summary>
    ''' One one-way call delivers the job record together with the configuration and machine list it
    ''' needs, so the receiver gets everything for the job at once and sends no acknowledgement.
    ''' </summary>
    <OperationContract(isoneway:=True)>
    Sub ProcessJob(ByVal objJobrecord As DC_JobRecord, ByVal objJobConfig As DC_Configuration, ByVal objMachines As DC_MachineLists)

    ''' <summary>
    ''' This Sub and the next three (SetNodeType, MoveToPriorityQueue, MoveToStandardQueue) return
    ''' nothing but are request-reply. The caller waits until the service finishes and receives any
    ''' fault it raises, unlike the one-way members around them.
    ''' </summary>
    <OperationContract()> _
    Sub SetConfiguration(ByVal jobFolder As String)

    <OperationContract()> _
    Sub SetNodeType(ByVal jobFolder As String)


    <OperationContract()> _
    Sub MoveToPriorityQueue(ByVal JobGUID As String)

    <OperationContract()> _
    Sub MoveToStandardQueue(ByVal JobGUID As String)

    <OperationContract(isoneway:=True)>
    Sub CDriveData(ByVal PercentUsed As Integer, ByVal TotalCDrive As Integer)

    <OperationContract(isoneway:=True)>
    Sub CPUUsageData(ByVal CPUUsage As Integer)

    <OperationContract(isoneway:=True)>
    Sub MemoryUsageData(ByVal MemoryUsage As Integer)

    ''' <summary>
    ''' All of one node's figures arrive as separate integers in a single call, and SubNodeNumber
    ''' and NodeName tell the receiver which node they belong to.
    ''' </summary>
    <OperationContract(isoneway:=True)>
    Sub SubordinateNodeHealthData(ByVal CPUUsage As Integer, ByVal MemoryUsage As Integer, ByVal CDriveUsage As Integer, ByVal TotalCDrive As Integer, ByVal SubNodeNumber As Integer, ByVal NodeName As String)

    <OperationContract(isoneway:=True)>
    Sub SendLocalNodeJobTypetoAutoCIM(ByVal JobType As String)

    <OperationContract(isoneway:=True)>
    Sub SendLast10JobstoAutoCIM(ByVal Last10Jobs As DC_JobLists)

    <OperationContract(isoneway:=True)>
    Sub SendLast24HourJobstoAutoCIM(ByVal Last24HourJobs As DC_JobLists)

    <OperationContract(isoneway:=True)>
    Sub NodeRegisterRecordCreated(ByVal psNodeData As DC_NodeRegister)

    <OperationContract(isoneway:=True)>
    Sub NodeRegisterRecordUpdated(ByVal psNodeData As DC_NodeRegister)

    ''' <summary>
    ''' These parameterless one-way members each signal a single node-register condition by their
    ''' name alone, so no detail about the condition travels with them.
    ''' </summary>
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
