Option Strict On

Imports System.ServiceModel
Imports drareDex.ServiceDataContracts

''' <summary>
''' Exposes an IWCFAcad service on a local named pipe and turns each incoming call into an event, so
''' the work on the AutoCAD session is done by whoever handles those events. Calls that return a
''' value pass a ByRef variable through the event and return whatever the handlers left in it. When
''' a client makes contact, its callback channel is stored. The Send and Fail methods reuse that
''' channel to push data back, and each does nothing unless the channel is set and Connected is
''' true.
''' </summary>
Public Class ACADHost
    Inherits BravinorWCFHost
    Implements IWCFAcad

    ''' <summary>
    ''' hostServiceChannel must be set before InitializeHost, which reads it for both the base
    ''' address and the endpoint; a different address gives this host its own pipe.
    ''' </summary>
    Public Sub New(Optional serviceChannel As String = "net.pipe://localhost/ACAD/123456789")
        MyBase.New(serviceChannel, "ACAD", ConcurrencyModeEnum.Concurrency_Mode_Default)
        hostServiceChannel = serviceChannel
        InitializeHost()
    End Sub

    Public Event VisibleEvent(val As Boolean)

    ''' <summary>
    ''' Minimize AutoCAD window
    ''' </summary>
    Public Event MinimizeWindowEvent()


    ''' <summary>
    ''' Maximize AutoCAD window
    ''' </summary>
    Public Event MaximizeWindowEvent()

    ''' <summary>
    ''' Close AutoCAD session
    ''' </summary>
    Public Event TerminateACADEvent()

    ''' <summary>
    ''' Handlers fill val by reference; if none sets it, GetVariable returns Nothing.
    ''' </summary>
    Public Event GetVariableEvent(var As String, ByRef val As String)

    Public Event SetVariableEvent(var As String, val As String)
    Public Event ZoomExtentsEvent()
    Public Event ActiveDocSendCommandEvent(val As String)
    ''' <summary>
    ''' Handlers set Mode by reference; with no handler it stays False.
    ''' </summary>
    Public Event GetSingleDocumentModeEvent(ByRef Mode As Boolean)
    Public Event SetDocumentModeEvent(Mode As Boolean)
    Public Event ReturnStringEvent(psInputString As String)

    Public Event VPointEvent()
    ''' <summary>
    ''' Terminate AutoCAD session
    ''' </summary>
    Public Event CloseACADEvent()
    ''' <summary>
    ''' Set by AttemptContact from the calling client's callback channel and stays Nothing until a
    ''' client has made contact.
    ''' </summary>
    Public CallbackCommands As IWCFACADCallbacks

    Public bTrapAutoCADQuit As Boolean = False
    Friend nNotQuiescent As Integer = 0

    Public Overrides Sub InitializeHost()
        ' ServiceHost is given this instance rather than a type, so every client call reaches this
        ' same object and raises its events.
        WCFHost = New ServiceHost(Me, New Uri() {New Uri(hostServiceChannel)})
        ' The pipe has no transport security, and each of the four timeouts is 30 minutes.
        Dim namedPipeBinding As New NetNamedPipeBinding(NetNamedPipeSecurityMode.None)
        namedPipeBinding.OpenTimeout = New TimeSpan(0, 30, 0)
        namedPipeBinding.CloseTimeout = New TimeSpan(0, 30, 0)
        namedPipeBinding.SendTimeout = New TimeSpan(0, 30, 0)
        namedPipeBinding.ReceiveTimeout = New TimeSpan(0, 30, 0)
        WCFHost.AddServiceEndpoint(GetType(IWCFAcad), namedPipeBinding, hostServiceChannel)
    End Sub

    Protected Overrides Sub Restart() Handles MyBase.HostFaulted_Pass_Through
    End Sub

    Protected Overrides Function AttemptContact() As Boolean
        Try
            ' OperationContext.Current is Nothing outside a service operation; the resulting
            ' exception lands in the Catch and marks the host inactive.
            Dim callbacks As IWCFACADCallbacks = OperationContext.Current.GetCallbackChannel(Of IWCFACADCallbacks)()
            CallbackCommands = callbacks
            Connected = True
            ' The confirmation is sent on a worker task, so AttemptContact returns True without
            ' waiting; errors inside are swallowed and leave Connected True.
            Task.Run(Function()
                         Try
                             callbacks.ContactConfirmed(True)
                             callbacks.SendingMessage("ACAD SERVER RESPONSE")
                             RaiseConnectionActiveEvent()
                         Catch ex As Exception
                             'just assume error is due to client communication not listening
                         End Try
                         Return True
                     End Function)
            Return True
        Catch ex As Exception
            Connected = False
            RaiseConnectionInactiveEvent()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The client is told of the shutdown while the channel is still open; an error there is
    ''' ignored so the base shutdown still runs.
    ''' </summary>
    Public Overrides Function StopWCFTransmitter() As Boolean
        If CallbackCommands IsNot Nothing And Connected Then
            Try
                CallbackCommands.HostInitiatedShutdown()
            Catch ex As Exception
            End Try
        End If
        Return MyBase.StopWCFTransmitter()
    End Function

    ''' <summary>
    ''' Does nothing before contact; unlike StopWCFTransmitter, an exception from the callback
    ''' reaches the caller.
    ''' </summary>
    Public Sub SendMessage(message As String)
        If CallbackCommands IsNot Nothing And Connected Then
            CallbackCommands.SendingMessage(message)
        End If
    End Sub

    Public Sub SendErrorData(message As String)
        If CallbackCommands IsNot Nothing And Connected Then
            CallbackCommands.SendingErrorData(message)
        End If
    End Sub

    Public Sub SendManualHeartBeat()
        If CallbackCommands IsNot Nothing And Connected Then
            CallbackCommands.SendManualHeartBeat()
        End If
    End Sub
    Public Sub FailHMIJobWithMultipleSheets()
        If CallbackCommands IsNot Nothing And Connected Then
            CallbackCommands.FailHMIJobWithMultipleSheets()
        End If
    End Sub
    Public Sub FailHMIJobWithIncorrectPartThickness()
        If CallbackCommands IsNot Nothing And Connected Then
            CallbackCommands.FailHMIJobWithIncorrectPartThickness()
        End If
    End Sub
    Private Sub IWCFAcad_Visible(val As Boolean) Implements IWCFAcad.Visible
        RaiseEvent VisibleEvent(val)
    End Sub

    Private Sub IWCFAcad_MinimizeWindow() Implements IWCFAcad.MinimizeWindow
        RaiseEvent MinimizeWindowEvent()
    End Sub

    Private Sub IWCFAcad_MaximizeWindow() Implements IWCFAcad.MaximizeWindow
        RaiseEvent MaximizeWindowEvent()
    End Sub

    Private Sub IWCFAcad_TerminateACAD() Implements IWCFAcad.TerminateACAD
        RaiseEvent TerminateACADEvent()
    End Sub

    ''' <summary>
    ''' Example: a handler that sets val to "1" makes this return "1"; with several handlers, the
    ''' last one to write val wins.
    ''' </summary>
    Private Function IWCFAcad_GetVariable(var As String) As String Implements IWCFAcad.GetVariable
        Dim val As String = Nothing
        RaiseEvent GetVariableEvent(var, val)
        Return val
    End Function

    Private Sub IWCFAcad_SetVariable(var As String, val As String) Implements IWCFAcad.SetVariable
        RaiseEvent SetVariableEvent(var, val)
    End Sub

    Private Sub IWCFAcad_ZoomExtents() Implements IWCFAcad.ZoomExtents
        RaiseEvent ZoomExtentsEvent()
    End Sub

    Private Sub IWCFAcad_ActiveDocSendCommand(val As String) Implements IWCFAcad.ActiveDocSendCommand
        RaiseEvent ActiveDocSendCommandEvent(val)
    End Sub

    Private Function IWCFAcad_GetSingleDocumentMode() As Boolean Implements IWCFAcad.GetSingleDocumentMode
        Dim Mode As Boolean = False
        RaiseEvent GetSingleDocumentModeEvent(Mode)
        Return Mode
    End Function

    Private Sub IWCFAcad_SetDocumentMode(Mode As Boolean) Implements IWCFAcad.SetDocumentMode
        RaiseEvent SetDocumentModeEvent(Mode)
    End Sub

    Private Function IWCFAcad_ReturnString(psInputString As String) As String Implements IWCFAcad.ReturnString
        RaiseEvent ReturnStringEvent(psInputString)
    End Function

    Private Sub IWCFAcad_VPoint() Implements IWCFAcad.VPoint
        RaiseEvent VPointEvent()
    End Sub

    Private Sub IWCFAcad_CloseACAD() Implements IWCFAcad.CloseACAD
        RaiseEvent CloseACADEvent()
    End Sub

End Class
