' Defines the duplex session contract for starting, testing and stopping automation jobs. Replies
' go over IWCFAutomationCallbacks, and the base operations come from IWCFBase.
Imports System.ServiceModel

<ServiceContract(Name:="AutomationContract", _
Namespace:="ZALRELIOAutomation", _
SessionMode:=SessionMode.Required, _
CallbackContract:=GetType(IWCFAutomationCallbacks))> _
Public Interface IWCFAutomation
    Inherits IWCFBase

    <OperationContract(IsOneWay:=True)> _
    Sub TestAutomation(ByVal AutomationJobFileLocation As String)

    ''' <summary>
    ''' The job locations travel as a Visual Basic Collection whose items the serializer must know
    ''' how to read.
    ''' </summary>
    <OperationContract(IsOneWay:=True)> _
    Sub RunAutomationJob(ByVal AutomationJobFileLocation As Collection, ByVal Configuration As ServiceDataContracts.DC_Configuration, ByVal Machines As ServiceDataContracts.DC_MachineLists)

    <OperationContract(IsOneWay:=True)> _
    Sub StopAutomationJob(ByVal sFailmessage As String, ByVal pbInfrastructureFail As Boolean)

End Interface
