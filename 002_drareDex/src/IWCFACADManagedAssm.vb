' Defines the session-based duplex contract a client uses to drive a CAD host process. It covers
' window and document control, system and LISP variable access, queries that read layers,
' knowledge, text and dimensions from drawing files, and macro, image and job execution. One-way
' operations return as soon as the message is sent and report no result or fault. The rest block
' until the host replies. Messages from the host to the client travel on the callback contract
' named in the service attribute.
Imports System.ServiceModel
''' <summary>
''' SessionMode.Required means only session-capable bindings, such as named pipes, can expose this
''' contract, and the callback contract requires a duplex channel.
''' </summary>
<ServiceContractAttribute(Namespace:="ZALRELIOAutomation", Name:="ACADManagedAssm", CallbackContract:=GetType(IWCFACADManagedAssmCallbacks), SessionMode:=SessionMode.Required)>
Public Interface IWCFACADManagedAssm
    Inherits IWCFBase

    <OperationContractAttribute(IsOneWay:=True)>
    Sub TerminateACAD()

    <OperationContractAttribute(IsOneWay:=True)>
    Sub AddDocumentLevelEvents()

    <OperationContractAttribute()>
    Function GetSingleDocumentMode() As Boolean

    <OperationContractAttribute()>
    Function GetPartLayers(ByVal psFilename As String) As List(Of String)

    <OperationContractAttribute()>
    Function Perform_WCMatch(ByVal compare_string As String, ByVal pattern As String) As Boolean

    <OperationContractAttribute(IsOneWay:=True)>
    Sub SetDocumentMode(ByVal Mode As Boolean)

    <OperationContractAttribute()>
    Function GetAcadDimension() As AcadDimension

    <OperationContractAttribute(IsOneWay:=True)>
    Sub Visible(ByVal val As Boolean)

    <OperationContractAttribute()>
    Function GetVariable(ByVal var As String) As String

    ''' <summary>
    ''' It is declared without IsOneWay even though it returns nothing, so the caller still waits
    ''' for the host to finish and receives any fault, unlike SetDocumentMode or Visible.
    ''' </summary>
    <OperationContractAttribute()>
    Sub SetVariable(ByVal var As String, ByVal val As Integer)

    <OperationContractAttribute()>
    Function ActiveDocSendCommand(ByVal val As String) As Boolean

    <OperationContractAttribute()>
    Function Printer() As String

    <OperationContractAttribute()>
    Function GetPrimKnow(ByVal psFileName As String) As List(Of String)

    <OperationContractAttribute()>
    Function GetSecKnow(ByVal psFileName As String) As List(Of String)

    ''' <summary>
    ''' This is request-reply, so the caller blocks while the host opens the file and computes the
    ''' result from the queued layer names.
    ''' </summary>
    <OperationContractAttribute()>
    Function ReturnMaxDimensions(ByVal psFileName As String, ByVal objOutsideLayerList As Queue(Of String), ByVal bLayerNameIsPrefix As Boolean) As Acad3DPointV2

    <OperationContractAttribute(IsOneWay:=True)>
    Sub ZoomExtents()

    <OperationContractAttribute(IsOneWay:=True)>
    Sub MinimizeWindow()

    <OperationContractAttribute(IsOneWay:=True)>
    Sub MaximizeWindow()

    ''Catch Macros
    <OperationContractAttribute(IsOneWay:=True)>
    Sub InitMacroCatchDynamicVars()

    <OperationContractAttribute(IsOneWay:=True)>
    Sub InitMacroCatchTaggedVars()

    <OperationContractAttribute(IsOneWay:=True)>
    Sub MacroEditorCall(ByVal psPath As String)

    <OperationContractAttribute(IsOneWay:=True)>
    Sub ExecuteTaggedVars(ByVal psVars As String, ByVal bFirstTime As Boolean)

    <OperationContractAttribute(IsOneWay:=True)>
    Sub ExecuteDynamicVars(ByVal psVars As String, ByVal bFirstTime As Boolean)

    ''ZALRELIOImageMaker
    <OperationContractAttribute(IsOneWay:=True)>
    Sub ExecuteZALRELIOImageMaker(ByVal psPath As String)

    ''' <summary>
    ''' Visual Basic fills in the partGuid default at each call site, so changing it here affects
    ''' callers only after they are recompiled.
    ''' </summary>
    <OperationContractAttribute(IsOneWay:=True)>
    Sub RunJob(ByVal JobGUID As String, ByVal FileDialogValue As Integer, ByVal CmdDialogValue As Integer, Optional ByVal partGuid As String = "")

    ' 3/16/2022
    <OperationContractAttribute()>
    Function IsVisible() As Boolean

    <OperationContractAttribute(IsOneWay:=True)>
    Sub RunSequencer()

    <OperationContractAttribute()>
    Function GetLISPVariable(ByVal [var] As String) As String

    <OperationContractAttribute()>
    Function DoesScrapKnowledgeExist(ByVal psFilename As String) As Boolean

    <OperationContractAttribute()>
    Function GetPost(ByVal psFileName As String) As String

    <OperationContractAttribute()>
    Function GetTextEntities(ByVal psFileName As String) As valtaVan.ZALRELIO_Shared_Datatypes.TextEntity

    <OperationContractAttribute()>
    Function ReturnString(ByVal psInputString As String) As String

    ''' <summary>
    ''' Because this is one-way, the caller cannot tell whether the host wrote the file, and
    ''' ANESTArgs must be serializable for the message to be sent at all.
    ''' </summary>
    <OperationContractAttribute(IsOneWay:=True)>
    Sub WriteANESTArgFile(ByVal anestArgs As ANESTArgs)

    <OperationContractAttribute()>
    Function CreateDWGFromMPR(ByVal psfilename As String) As Dictionary(Of String, String)

End Interface
