' Declares a callback contract whose seven members match IWCFCimWinServHCallbacks in name,
' signature and one-way setting. ReturnString is the only request-reply member, so anyone calling
' it waits for the client's answer.
Imports System.ServiceModel

Public Interface IWCFCimWinServLCallbacks

    <OperationContract(IsOneWay:=True)> Sub HeartBeatReceived()
    <OperationContract(IsOneWay:=True)> Sub ContactReceived(userMessage As String)
    <OperationContract(IsOneWay:=True)> Sub SendingErrorData(sMessage As String)
    <OperationContract(IsOneWay:=True)> Sub SendingMessage(sMessage As String)
    <OperationContract(IsOneWay:=True)> Sub ContactConfirmed(bConfirmed As Boolean)
    <OperationContract()> Function ReturnString(psInputString As String) As String
    <OperationContract(IsOneWay:=True)> Sub HostInitiatedShutdown()

End Interface
