Imports System.ServiceModel

''' <summary>
''' The AutoCAD remote-control contract. The plug-in's clsSCIM_WCF_Implementation serves it; the
''' add-ins call it through a ServiceWire NpClient(Of interSCIM__AutoCad_WCF_API) or a WCF
''' ChannelFactory(Of interSCIM__AutoCad_WCF_API).
''' </summary>
<ServiceContract>
Public Interface interSCIM__AutoCad_WCF_API
    <OperationContract> Sub Visible(val As Boolean)
    <OperationContract> Sub MinimizeWindow()
    <OperationContract> Sub MaximizeWindow()
    <OperationContract> Sub TerminateACAD()
    <OperationContract> Function GetVariable(var As String) As String
    <OperationContract> Sub SetVariable(var As String, val As String)
    <OperationContract> Function Insert(vals As List(Of String)) As Boolean
    <OperationContract> Function SCIMConnect() As Boolean
    <OperationContract> Sub ZoomExtents()
    <OperationContract> Sub ActiveDocSendCommand(val As String)
    <OperationContract> Function GetSingleDocumentMode() As Boolean
    <OperationContract> Sub SetDocumentMode(Mode As Boolean)
    <OperationContract> Function ReturnString(psInputString As String) As String
    <OperationContract> Function AttemptContact() As Boolean
    <OperationContract> Sub VPoint()
    <OperationContract> Sub Rotate()
End Interface
