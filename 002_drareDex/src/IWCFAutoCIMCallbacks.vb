' Lists the calls that can be made back on a client holding an IWCFAutoCIM session. They cover
' contact and heartbeat signals, node status queries, queue moves, job completion, global
' settings, configuration and machine records in the database, and node settings. One-way members
' such as JobFinish, UpdateConfiguration and DeleteMachine return at once with no confirmation.
' Reads such as GetConfigurationsFromDatabase and GetLocalNodeGUID are request-reply and block
' until the client answers. The interface has no ServiceContract attribute, so WCF uses it only as
' a callback contract.
Imports System.ServiceModel
Imports System.Collections.Generic
Imports drareDex.ServiceDataContracts

Public Interface IWCFAutoCIMCallbacks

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
    ''' Request-reply: a service calling this while it is handling one of its own operations must
    ''' allow reentrant or concurrent calls, or WCF refuses the callback.
    ''' </summary>
    <OperationContract()> _
    Function ReturnString(ByVal psInputString As String) As String

    <OperationContract(isoneway:=True)> _
    Sub HostInitiatedShutdown()

    <OperationContract()> _
    Function GetNodeStatistics() As List(Of String)

    <OperationContract(isoneway:=True)> _
    Sub AutoCIMStatus(ByVal status As String)

    ''' <summary>
    ''' Setting isoneway to False matches the default, so this is an ordinary request-reply call
    ''' that returns the Boolean.
    ''' </summary>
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
    ''' Pass or fail, the notes and both GUIDs all go in one one-way call, so the sender cannot tell
    ''' whether the result was recorded.
    ''' </summary>
    <OperationContract(isoneway:=True)> _
    Sub JobFinish(ByVal JobPass As Boolean, ByVal JobGUID As String, ByVal EndNotes As String, ByVal QueueGUID As String)

    ''' <summary>
    ''' All eight settings travel as separate parameters in one one-way call. The contract gives no
    ''' acknowledgement that they were stored.
    ''' </summary>
    <OperationContract(isoneway:=True)>
    Sub UpdateDatabaseGlobalSettings(ByVal bEnableEmailNotification As Boolean, ByVal sSendingAddress As String, ByVal sAccountPassword As String, ByVal sSMPTHost As String, ByVal sSMTPPort As String, ByVal bUseSSL As Boolean, ByVal sEmailList As String, ByVal sDefaultFailedFilesLocation As String)

    ''' <summary>
    ''' The only write in this group that returns a value: the caller blocks until the string comes
    ''' back.
    ''' </summary>
    <OperationContract()>
    Function AddConfigToDatabase(ByVal NewConfig As DC_Configuration) As String

    <OperationContract(isoneway:=True)>
    Sub UpdateConfiguration(ByVal UpdateConfig As DC_Configuration, ByVal UpdateMachines As DC_MachineLists)

    <OperationContract(isoneway:=True)>
    Sub DeleteConfiguration(ByVal DeleteConfigGUID As String, ByVal DeleteMachineGUIDs As List(Of String))

    <OperationContract(isoneway:=True)>
    Sub DeleteMachine(ByVal DeleteMachineGUID As String)

    ''' <summary>
    ''' From here down to GetGlobalSettingsFromDatabase every member is request-reply, so each read
    ''' holds the caller until the client returns the data contract or string.
    ''' </summary>
    <OperationContract()>
    Function GetConfigurationFromDatabaseWithGUID(ByVal ConfigGUID As String) As DC_Configuration

    <OperationContract()>
    Function GetMachinesFromDatabaseWithGUID(ByVal ConfigGUID As String) As DC_MachineLists

    <OperationContract()>
    Function GetConfigurationsFromDatabase() As DC_ConfigurationLists

    <OperationContract()>
    Function GetMachinesFromDatabase() As DC_MachineLists


    <OperationContract()>
    Function GetNodeRegistersFromDatabase() As DC_NodeRegisterList

    <OperationContract()>
    Function GetLocalNodeSettings() As DC_NodeRegister

    <OperationContract()>
    Function GetLocalNodeGUID() As String

    <OperationContract()>
    Function GetGlobalSettingsFromDatabase() As DC_GlobalSettings

    <OperationContract(isoneway:=True)>
    Sub SaveNodeSettings(ByVal NodeSettings As DC_NodeRegisterList)

    <OperationContract()> _
    Function TestSTring() As String

    ''' <summary>
    ''' JobStarted and JobError are request-reply Subs, so the caller waits for them to finish and
    ''' receives any fault, even though nothing is returned.
    ''' </summary>
    <OperationContract()> _
    Sub JobStarted()

    <OperationContract()> _
    Sub JobError(ByVal errorMsg As String)

End Interface
