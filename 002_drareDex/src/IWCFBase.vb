' Holds the operations shared by IWCFAcad, IWCFAutoCIM, IWCFAutoCIMServer and IWCFAutomation,
' which inherit it. Members marked isoneway False are request-reply, so each blocks the caller
' until its Boolean, integer, string or returned object arrives. The one-way members return
' immediately and report nothing back.
Imports System.ServiceModel

<ServiceContract()> _
Public Interface IWCFBase

    <OperationContract(isoneway:=True)> _
    Sub ClientInitiatedHostShutdown()

    ''' <summary>
    ''' The request and the confirmation both take a GUID string and both return a Boolean, and both
    ''' calls block until the service answers.
    ''' </summary>
    <OperationContract(isoneway:=False)> _
    Function RequestChannelConfirmation(ByVal psRequestGUID As String) As Boolean

    <OperationContract(isoneway:=False)> _
    Function ConfirmChannelConfirmation(ByVal psRequestGUID As String) As Boolean

    <OperationContract(isoneway:=True)> _
    Sub SendHeartBeat(ByVal sHost As String)

    ''' <summary>
    ''' The MonitoringContract is sent and a MonitoringContract is returned in the same call, so the
    ''' caller waits for the service's version of it.
    ''' </summary>
    <OperationContract(isoneway:=False)> _
    Function EnactContract(ByVal psFilename As MonitoringContract) As MonitoringContract

    <OperationContract(isoneway:=False)> _
    Function GetProcessID() As Integer

    <OperationContract(isoneway:=False)> _
    Function Acknowledge(ByVal psInputString As String) As String

    <OperationContract(isoneway:=False)> _
    Function AttemptContact() As Boolean

    <OperationContract(isoneway:=True)> _
    Sub StopMonitoring()

    <OperationContract(isoneway:=False)> _
    Function PushMessage(ByVal psMessage As String) As Boolean

    <OperationContract(isoneway:=False)> _
    Function ExecuteCustomActionPostContractTerminationAppStillActive() As CustomReturnTypes


End Interface
