Imports System.ServiceModel

Namespace Global.braviNorwcfRemoteCommAPI

    ''' <summary>
    ''' The base contract in the form BravinorServiceWireAutomationHost implements: the operations of
    ''' drareDex.IWCFBase without ClientInitiatedHostShutdown, which that host keeps as a plain method.
    ''' </summary>
    <ServiceContract()> _
    Public Interface IWCFBase

        <OperationContract(isoneway:=False)> _
        Function RequestChannelConfirmation(ByVal psRequestGUID As String) As Boolean

        <OperationContract(isoneway:=False)> _
        Function ConfirmChannelConfirmation(ByVal psRequestGUID As String) As Boolean

        <OperationContract(isoneway:=True)> _
        Sub SendHeartBeat(ByVal sHost As String)

        <OperationContract(isoneway:=False)> _
        Function EnactContract(ByVal psFilename As drareDex.MonitoringContract) As drareDex.MonitoringContract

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
        Function ExecuteCustomActionPostContractTerminationAppStillActive() As drareDex.CustomReturnTypes

    End Interface

End Namespace
