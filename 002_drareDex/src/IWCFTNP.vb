' Defines a duplex, session-required WCF contract for telling a process to load a job file and
' show a named nest. Status and messages come back through IWCFTNPCallbacks.
Imports System.ServiceModel

<ServiceContract(Name:="TNPContract", Namespace:="ZALRELIOMiscFunctions", SessionMode:=SessionMode.Required, CallbackContract:=GetType(IWCFTNPCallbacks))> _
Public Interface IWCFTNP
    Inherits IWCFBase

    ''' <summary>
    ''' Both commands are one-way, so the caller gets no confirmation that the nest was shown or the
    ''' job loaded. ReturnString is the only request-reply operation.
    ''' </summary>
    <OperationContract(IsOneWay:=True)> Sub SetDisplayNest(nestName As String)
    <OperationContract(IsOneWay:=True)> Sub LoadJob(tnpFile As String)
    <OperationContract()> Function ReturnString(psInputString As String) As String
End Interface


Public Interface IWCFTNPCallbacks
    <OperationContract(IsOneWay:=True)> Sub HostInitiatedShutdown()
    <OperationContract(IsOneWay:=True)> Sub HeartBeatReceived()
    <OperationContract(IsOneWay:=True)> Sub SendManualHeartBeat()
    <OperationContract(IsOneWay:=True)> Sub ContactReceived(userMessage As String)
    <OperationContract(IsOneWay:=True)> Sub SendingErrorData(sMessage As String)
    <OperationContract(IsOneWay:=True)> Sub SendingMessage(sMessage As String)
    <OperationContract(IsOneWay:=True)> Sub ContactConfirmed(bConfirmed As Boolean)
    <OperationContract()> Function ReturnString(psInputString As String) As String
End Interface
