' Lists the operations that can be pushed back to a connected ACAD client: heartbeat and contact
' signals, text and error messages, recorded points, part and material progress events, Winstore
' output locations and name/value pairs. The interface has no ServiceContract attribute of its
' own, so WCF exposes these operations only through a contract that names it as its
' CallbackContract. Every member except ReturnString is one-way, so the sender gets no reply and
' sees no fault from the receiving side.
Imports System.ServiceModel

Public Interface IWCFACADManagedAssmCallbacks

    <OperationContract(isoneway:=True)> _
    Sub HeartBeatReceived()

    <OperationContract(isoneway:=True)> _
    Sub SendManualHeartBeat()

    <OperationContract(isoneway:=True)> _
    Sub ContactReceived(ByVal userMessage As String)

    <OperationContract(isoneway:=True)> _
    Sub SendingErrorData(ByVal sMessage As String)

    <OperationContract(isoneway:=True)> _
    Sub SendingMessage(ByVal sMessage As String, ByVal color As Integer)

    <OperationContract(isoneway:=True)>
    Sub RecordPoint(ByVal partname As String, ByVal pt() As Double)

    <OperationContract(isoneway:=True)> _
    Sub ContactConfirmed(ByVal bConfirmed As Boolean)


    ''' <summary>
    ''' Request-reply, so the caller blocks until the client returns the string. A service calling
    ''' it from inside one of its own operations needs a concurrency mode that allows reentrant or
    ''' concurrent calls, or WCF refuses the call.
    ''' </summary>
    <OperationContract()> _
    Function ReturnString(ByVal psInputString As String) As String

    <OperationContract(IsOneWay:=True)> _
    Sub HostInitiatedShutdown()

    <OperationContract(IsOneWay:=True)> _
    Sub PartCut(ByVal partGUID As String)


    <OperationContract(IsOneWay:=True)> _
    Sub CutComplete()


    <OperationContract(IsOneWay:=True)> _
    Sub MaterialNested(ByVal matCode As String)


    <OperationContract(IsOneWay:=True)> _
    Sub MaterialSequenced(ByVal matcode As String)


    <OperationContract(IsOneWay:=True)> _
    Sub PartSequenced(ByVal partGUID As String)


    <OperationContract(IsOneWay:=True)> _
    Sub ACADProcessingComplete()

    <OperationContract(IsOneWay:=True)> _
    Sub SetSinglePartPrefix(ByVal prefix As String)

    <OperationContract(IsOneWay:=True)> _
    Sub SetSinglePartSuffix(ByVal suffix As String)

    <OperationContract(IsOneWay:=True)> _
    Sub SetWinstoreJobSubFolderRequired(ByVal subFolderRequired As Boolean)

    <OperationContract(IsOneWay:=True)> _
    Sub SetWinstoreCIXLocation(ByVal winstoreCIXLoc As String)

    <OperationContract(IsOneWay:=True)> _
    Sub SetWinstoreMaterialXMLLocation(ByVal winstoreXMLLoc As String)

    <OperationContract(IsOneWay:=True)> _
    Sub SetWinstoreLabelXMLLocation(ByVal winstoreXMLLoc As String)

    <OperationContract(IsOneWay:=True)> _
    Sub SetWinstoreDATLocation(ByVal winstoreXMLLoc As String)

    <OperationContract(IsOneWay:=True)> _
    Sub SetWinstoreBATLocation(ByVal winstoreXMLLoc As String)

    <OperationContract(IsOneWay:=True)> _
    Sub SetWinstoreImagesLocation(ByVal winstoreImagesLoc As String)

    <OperationContract(IsOneWay:=True)> _
    Sub SetWinstoreMNOXMLLocation(ByVal winstoreMNOLoc As String)

    <OperationContract(IsOneWay:=True)> _
    Sub PostWord(ByVal var As String, ByVal value As String)

End Interface
