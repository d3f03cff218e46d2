' Client side of a duplex named-pipe link to the CimWinServH service. CreateChannel builds a
' DuplexChannelFactory with this object as the callback target, and the factory's lifecycle events
' feed reconnection back into the base class. Each public query forwards to the service proxy only
' while the client is connected and a proxy exists; otherwise it returns a local default. Host
' callbacks set the inherited _connected flag, so queries start reaching the service once contact
' is confirmed or a heartbeat or contact message arrives.
Imports System
Imports System.Collections.Generic
Imports System.ServiceModel
Imports drareDex.BravinorWCFClient
Imports drareDex.ServiceDataContracts
Imports System.Net.Security

Public Class CimWinServHClient
    Inherits BravinorWCFClient
    Implements IWCFCimWinServHCallbacks

    ''' <summary> The service commands </summary>
    Private WithEvents Commands As IWCFCimWinServH

    ''' <summary> The WCF Channel factory </summary>
    Private WithEvents channelFactory As DuplexChannelFactory(Of IWCFCimWinServH)

    ''' <summary> * Constructor
''' <param name="ServiceChannel">The service channel.</param>
''' </summary>
    Sub New(Optional ServiceChannel As String = "net.pipe://localhost/CimWinServH/123456789")
        MyBase.New(ServiceChannel, True, "CimWinServH", True, 15000, 20000)
    End Sub
    ''' <summary> * Creates the channel and starts the connection
    ''' <param name="ServiceChannel">The service channel.</param>
    ''' *</summary>
    Protected Overrides Sub CreateChannel(ServiceChannel As String)
        ' Security mode None matches the CimWinServH host binding, and a mismatch would stop the
        ' pipe from connecting. The address comes from clientServiceChannel, not from the
        ' ServiceChannel argument. Passing Me as the instance context routes host callbacks to the
        ' callback methods further down.
        channelFactory = New DuplexChannelFactory(Of IWCFCimWinServH)(Me, New NetNamedPipeBinding(NetNamedPipeSecurityMode.None), New EndpointAddress(clientServiceChannel))
        ' The proxy created here is the object every query below calls, and ReinitializePipe
        ' receives both it and the factory.
        Commands = channelFactory.CreateChannel()
        ReinitializePipe(channelFactory, Commands)
    End Sub
    ''' <summary>
    ''' After a close, the client is marked disconnected and inactive listeners are told before the
    ''' base transmission loop restarts, so queries return defaults in the meantime.
    ''' </summary>
    Protected Overridable Sub pipeFactory_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles channelFactory.Closed
        _connected = False
        RaiseConnectionInactiveEvent()
        ' Start transmission loop, wil be cancelled if channel successfully recreated 
        StartTransmittingAsync()
    End Sub
    Protected Overridable Sub pipeFactory_Closing(ByVal sender As Object, ByVal e As EventArgs) Handles channelFactory.Closing
    End Sub
    ''' <summary>
    ''' A fault rebuilds the channel only when the base reports Transmitting. Listeners get the
    ''' inactive event in every case, after any rebuild attempt.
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
    ''' Falls back to an empty list when disconnected, so callers can iterate without a Nothing
    ''' check. Both conditions are always evaluated because And does not short-circuit.
    ''' </summary>
    Public Function GetProductStatistics(product As BraviNorProductEnum) As List(Of ProductStatistics)
        If Connected And Commands IsNot Nothing Then
            Return Commands.GetProductStatistics(product)
        Else
            Return New List(Of ProductStatistics)
        End If
    End Function
    Public Function GetPhysicalDriveStatistics() As List(Of PhysicalDriveStatistics)
        If Connected And Commands IsNot Nothing Then
            Return Commands.GetPhysicalDriveStatistics()
        Else
            Return New List(Of PhysicalDriveStatistics)
        End If
    End Function
    Public Function GetLogicalDriveStatistics() As List(Of LogicalDriveStatistics)
        If Connected And Commands IsNot Nothing Then
            Return Commands.GetLogicalDriveStatistics()
        Else
            Return New List(Of LogicalDriveStatistics)
        End If
    End Function
    Public Function IsNetworkConnected() As Boolean
        If Connected And Commands IsNot Nothing Then
            Return Commands.IsNetworkConnected()
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns 0 when disconnected, and a caller cannot tell that apart from a reading of zero
    ''' usage.
    ''' </summary>
    Public Function CPUUsage() As Single
        If Connected And Commands IsNot Nothing Then
            Return Commands.CPUUsage()
        Else
            Return 0
        End If
    End Function
    Public Function MemoryStatistics() As RAMStatistics
        If Connected And Commands IsNot Nothing Then
            Return Commands.MemoryStatistics()
        Else
            Return New RAMStatistics()
        End If
    End Function
    ''' <summary>
    ''' When disconnected this returns the local clock. EndTime does the same, so while offline the
    ''' two differ only by the time between the calls, whereas ElapsedTime returns a zero span.
    ''' </summary>
    Public Function StartTime() As Date
        If Connected And Commands IsNot Nothing Then
            Return Commands.StartTime()
        Else
            Return Date.Now
        End If
    End Function
    Public Function EndTime() As Date
        If Connected And Commands IsNot Nothing Then
            Return Commands.EndTime()
        Else
            Return Date.Now
        End If
    End Function
    Public Function ElapsedTime() As TimeSpan
        If Connected And Commands IsNot Nothing Then
            Return Commands.ElapsedTime()
        Else
            Return New TimeSpan
        End If
    End Function

    ''' <summary>
    ''' Called by the host before it stops. It sets HostNotifiedChannelShutdown for the base class
    ''' and clears _connected, so queries return defaults immediately.
    ''' </summary>
    Public Sub HostInitiatedShutdown() Implements IWCFCimWinServHCallbacks.HostInitiatedShutdown
        HostNotifiedChannelShutdown = True
        _connected = False
    End Sub
    ''' <summary>
    ''' A heartbeat marks the link live again but raises no active event; only ContactConfirmed
    ''' raises one.
    ''' </summary>
    Private Sub HeartBeatReceived() Implements IWCFCimWinServHCallbacks.HeartBeatReceived
        _connected = True
    End Sub
    Private Sub ContactReceived(ByVal userMessage As String) Implements IWCFCimWinServHCallbacks.ContactReceived
        _connected = True
    End Sub
    Private Sub SendingErrorData(ByVal sMessage As String) Implements IWCFCimWinServHCallbacks.SendingErrorData

    End Sub
    Private Sub SendingMessage(ByVal sMessage As String) Implements IWCFCimWinServHCallbacks.SendingMessage

    End Sub
    Private Sub ContactConfirmed(ByVal bConfirmed As Boolean) Implements IWCFCimWinServHCallbacks.ContactConfirmed
        _connected = True
        RaiseConnectionActiveEvent()
    End Sub
    ''' <summary>
    ''' Sends its input back to the host unchanged.
    ''' </summary>
    Private Function ReturnString(ByVal psInputString As String) As String Implements IWCFCimWinServHCallbacks.ReturnString
        Return psInputString
    End Function
End Class
