' Defines a duplex, session-required WCF contract that asks an image-making process to render a
' part file to an output file using two collections of variables. The process reports heartbeats,
' messages and errors back through IWCFMacroBuilderCallbacks.
Imports System.ServiceModel

<ServiceContract(Name:="MacroBuilder", Namespace:="ZALRELIOAutomation", SessionMode:=SessionMode.Required, CallbackContract:=GetType(IWCFMacroBuilderCallbacks))> _
Public Interface IWCFMacroBuilder
    Inherits IWCFBase

    'ZALRELIO Image Maker
    <OperationContract(IsOneWay:=True)> Sub ExecuteZALRELIOImageMaker(partFile As String, outputFile As String, tagVars As Collection, dynVars As Collection)
    ''' <summary>
    ''' Request-reply, unlike ExecuteZALRELIOImageMaker, which returns to the caller as soon as the
    ''' message is sent.
    ''' </summary>
    <OperationContract()> Function ReturnString(psInputString As String) As String

End Interface


''' <summary>
''' SendingMessage here takes an extra color code, so its signature differs from the callback of the
''' same name in the other contracts.
''' </summary>
Public Interface IWCFMacroBuilderCallbacks
    <OperationContract(IsOneWay:=True)> Sub HeartBeatReceived()
    <OperationContract(IsOneWay:=True)> Sub SendManualHeartBeat()
    <OperationContract(IsOneWay:=True)> Sub ContactReceived(userMessage As String)
    <OperationContract(IsOneWay:=True)> Sub SendingErrorData(sMessage As String)
    <OperationContract(IsOneWay:=True)> Sub SendingMessage(sMessage As String, color As Integer) '0 red, 1, black, 2, green
    <OperationContract(IsOneWay:=True)> Sub ContactConfirmed(bConfirmed As Boolean)
    <OperationContract()> Function ReturnString(psInputString As String) As String
    <OperationContract(IsOneWay:=True)> Sub HostInitiatedShutdown()
End Interface
