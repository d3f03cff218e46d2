' Defines operations a service can call on its client: shutdown notices, heartbeats, job-failure
' signals and text messages. All of them are one-way, so the service never waits on the client,
' except ReturnString, which is request-reply and blocks the caller until the echoed string comes
' back.
Imports System.ServiceModel
Public Interface IWCFACADCallbacks

    <OperationContractAttribute(IsOneWay:=True)>
    Sub HostInitiatedShutdown()

    <OperationContractAttribute(IsOneWay:=True)>
    Sub HeartBeatReceived()

    <OperationContractAttribute(IsOneWay:=True)>
    Sub SendManualHeartBeat()

    <OperationContractAttribute(IsOneWay:=True)>
    Sub FailHMIJobWithMultipleSheets()

    <OperationContractAttribute(IsOneWay:=True)>
    Sub FailHMIJobWithIncorrectPartThickness()

    <OperationContractAttribute(IsOneWay:=True)>
    Sub ContactReceived(ByVal userMessage As String)

    <OperationContractAttribute(IsOneWay:=True)>
    Sub SendingErrorData(ByVal sMessage As String)

    <OperationContractAttribute(IsOneWay:=True)>
    Sub SendingMessage(ByVal sMessage As String)

    <OperationContractAttribute(IsOneWay:=True)>
    Sub ContactConfirmed(ByVal bConfirmed As Boolean)

    <OperationContractAttribute()>
    Function ReturnString(ByVal psInputString As String) As String

End Interface
