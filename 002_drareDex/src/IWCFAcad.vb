Imports System.ServiceModel

''' <summary>
''' Duplex, session-bound contract. The binding must support sessions and callbacks, and callbacks
''' arrive as IWCFACADCallbacks on the same channel.
''' </summary>
<ServiceContract(Name:="ACADContract", _
Namespace:="ZALRELIOMiscFunctions", _
SessionMode:=SessionMode.Required, _
CallbackContract:=GetType(IWCFACADCallbacks))> _
Public Interface IWCFAcad
    Inherits IWCFBase

    ''' <summary>
    ''' One-way, so the caller gets no confirmation that the application ended. CloseACAD below
    ''' waits for completion instead.
    ''' </summary>
    <OperationContract(IsOneWay:=True)> _
    Sub TerminateACAD()

    <OperationContract()> _
    Function GetSingleDocumentMode() As Boolean

    <OperationContract(IsOneWay:=True)> _
    Sub SetDocumentMode(ByVal Mode As Boolean)

    <OperationContract(IsOneWay:=True)> _
    Sub Visible(ByVal val As Boolean) 'Controls visibility of the ACAD UI

    <OperationContract()> _
    Function GetVariable(ByVal var As String) As String 'Gets a given variable from ACAD

    <OperationContract(IsOneWay:=True)> _
    Sub SetVariable(ByVal var As String, ByVal val As String) 'Sets a given variable in ACAD

    <OperationContract(IsOneWay:=True)> _
    Sub ActiveDocSendCommand(ByVal val As String) 'Sends a "SendCommand" to the active document

    <OperationContract(IsOneWay:=True)> _
    Sub VPoint() 'Does a VPoint on the active document

    <OperationContract(IsOneWay:=True)> _
    Sub ZoomExtents() 'Does a ZoomExtents on the active document

    <OperationContract(IsOneWay:=True)> _
    Sub MinimizeWindow()

    <OperationContract(IsOneWay:=True)> _
    Sub MaximizeWindow()

    ''' <summary>
    ''' Request-reply with no return value: the caller blocks until the service finishes and
    ''' receives any fault.
    ''' </summary>
    <OperationContract()> _
    Sub CloseACAD()

    <OperationContract()> _
    Function ReturnString(ByVal psInputString As String) As String

End Interface
