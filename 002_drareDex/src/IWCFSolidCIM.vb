' Defines a duplex, session-required WCF contract in which the client starts a run on a named file
' and sends text commands or special keys. Progress, messages and a completion notice come back
' through IWCFSolidCimCallbacks.
Imports System.ServiceModel

<ServiceContract(Name:="SolidCIMContract", Namespace:="CabinetRecognition", SessionMode:=SessionMode.Required, CallbackContract:=GetType(IWCFSolidCimCallbacks))> _
Public Interface IWCFSolidCIM
    Inherits IWCFBase


    ''' <summary>
    ''' Each of these requests returns a Boolean that the client must wait for, unlike the one-way
    ''' callbacks.
    ''' </summary>
    <OperationContract()> Function StartSCIM(psFileName As String) As Boolean
    <OperationContract()> Function SendCommand(command As String) As Boolean
    <OperationContract()> Function UniqueBehaviorPassThru(SpecialKey As String) As Boolean
End Interface


Public Interface IWCFSolidCimCallbacks
    <OperationContract(IsOneWay:=True)> Sub HostInitiatedShutdown()
    <OperationContract(IsOneWay:=True)> Sub HeartBeatReceived()
    <OperationContract(IsOneWay:=True)> Sub ContactReceived(userMessage As String)
    <OperationContract(IsOneWay:=True)> Sub SendingErrorData(sMessage As String)
    <OperationContract(IsOneWay:=True)> Sub SendingMessage(sMessage As String)
    <OperationContract(IsOneWay:=True)> Sub ContactConfirmed(bConfirmed As Boolean)
    <OperationContract(IsOneWay:=True)> Sub SCIMComplete()
    ''' <summary>
    ''' Progress comes at two levels: UpdateInterfaceProgress adds progress text to its value and
    ''' process name, while UpdateTotalProgress carries only the value and process name.
    ''' </summary>
    <OperationContract(IsOneWay:=True)> Sub UpdateInterfaceProgress(dProgress As Double, sProcess As String, sProgressText As String)
    <OperationContract(IsOneWay:=True)> Sub UpdateTotalProgress(dProgress As Double, sProcess As String)
    <OperationContract(IsOneWay:=True)> Sub SendSCIMCommMessage(sMessage As String)
    <OperationContract()> Function ReturnString(psInputString As String) As String

End Interface
