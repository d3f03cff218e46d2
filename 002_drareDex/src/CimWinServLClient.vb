' Client side of the CimWinServL duplex named-pipe link. It has the same shape as the CimWinServH
' client but no query methods: it only tracks connection state from host callbacks and factory
' events. CreateChannel builds the factory and proxy and hands both to ReinitializePipe, and
' closes and faults feed back into the base class's reconnection loop.
Imports System
Imports System.ServiceModel
Imports drareDex.BravinorWCFClient
Imports System.Net.Security

Public Class CimWinServLClient
    Inherits BravinorWCFClient
    Implements IWCFCimWinServLCallbacks

    ''' <summary> The service commands </summary>
    Private WithEvents Commands As IWCFCimWinServL

    ''' <summary> The WCF Channel factory </summary>
    Private WithEvents channelFactory As DuplexChannelFactory(Of IWCFCimWinServL)

    ''' <summary> * Constructor
''' <param name="ServiceChannel">The service channel.</param>
''' </summary>
    Sub New(Optional ServiceChannel As String = "net.pipe://localhost/CimWinServL/123456789")
        MyBase.New(ServiceChannel, True, "CimWinServLClient", True, 15000, 20000)

    End Sub
    ''' <summary> * Creates the channel and starts the connection
''' <param name="ServiceChannel">The service channel.</param>
''' *</summary>
    Protected Overrides Sub CreateChannel(ServiceChannel As String)
        ' The parameterless NetNamedPipeBinding uses Transport security, which matches the
        ' CimWinServL host. This client takes its address from the ServiceChannel argument.
        channelFactory = New DuplexChannelFactory(Of IWCFCimWinServL)(Me, New NetNamedPipeBinding(), New EndpointAddress(ServiceChannel))
        Commands = channelFactory.CreateChannel()
        ReinitializePipe(channelFactory, Commands)
    End Sub
    Protected Overridable Sub pipeFactory_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles channelFactory.Closed
        _connected = False
        ' Unlike the CimWinServH client, a close here also clears _transmitting before the base
        ' transmission loop restarts.
        _transmitting = False
        RaiseConnectionInactiveEvent()
        ' Start transmission loop, wil be cancelled if channel successfully recreated 
        StartTransmittingAsync()
    End Sub
    Protected Overridable Sub pipeFactory_Closing(ByVal sender As Object, ByVal e As EventArgs) Handles channelFactory.Closing
    End Sub
    ''' <summary>
    ''' A fault calls RecreateChannel only while Transmitting is set, and the inactive event is
    ''' raised after that attempt.
    ''' </summary>
    Protected Overridable Sub pipeFactory_Faulted(ByVal sender As Object, ByVal e As EventArgs) Handles channelFactory.Faulted
        _connected = False
        If Transmitting Then
            RecreateChannel()
        End If
        RaiseConnectionInactiveEvent()
    End Sub
    Protected Overridable Sub pipeFactory_Opened(ByVal sender As Object, ByVal e As EventArgs) Handles channelFactory.Opened
    End Sub
    Protected Overridable Sub pipeFactory_Opening(ByVal sender As Object, ByVal e As EventArgs) Handles channelFactory.Opening
    End Sub

    ''' <summary>
    ''' Records the host's announced shutdown for the base class and clears the connected flag.
    ''' </summary>
    Public Sub HostInitiatedShutdown() Implements IWCFCimWinServLCallbacks.HostInitiatedShutdown
        HostNotifiedChannelShutdown = True
        _connected = False
    End Sub
    ''' <summary>
    ''' Heartbeats and contact messages set the flag without raising any event.
    ''' </summary>
    Private Sub HeartBeatReceived() Implements IWCFCimWinServLCallbacks.HeartBeatReceived
        _connected = True
    End Sub
    Private Sub ContactReceived(ByVal userMessage As String) Implements IWCFCimWinServLCallbacks.ContactReceived
        _connected = True
    End Sub
    Private Sub SendingMessage(ByVal sMessage As String) Implements IWCFCimWinServLCallbacks.SendingMessage

    End Sub
    ''' <summary>
    ''' This is the only callback that raises the active event.
    ''' </summary>
    Private Sub ContactConfirmed(ByVal bConfirmed As Boolean) Implements IWCFCimWinServLCallbacks.ContactConfirmed
        _connected = True
        RaiseConnectionActiveEvent()
    End Sub
    ''' <summary>
    ''' With no Return statement, the function gives Nothing back to the host.
    ''' </summary>
    Public Function ReturnString(ByVal psInputString As String) As String Implements IWCFCimWinServLCallbacks.ReturnString

    End Function

    Public Sub SendingErrorData(sMessage As String) Implements IWCFCimWinServLCallbacks.SendingErrorData
    End Sub
End Class
