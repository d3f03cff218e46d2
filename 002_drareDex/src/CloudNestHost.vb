' Service side of the CloudNest named-pipe link. Constructing the object registers the endpoint
' and starts the transmitter. The same object then pushes messages back to the client through its
' stored callback channel. Each outgoing call first checks that a callback exists and that the
' base class reports a connection, and shutdown notifies the client before handing off to the base
' class.
Imports System.ServiceModel
Imports drareDex.ServiceDataContracts

Partial Public Class CloudNestHost
    Inherits BravinorWCFHost
    Implements drareDex.IWCFCloudNest

    Private CallbackCommands As IWCFCloudNestCallbacks

    Public Sub New(Optional ByVal serviceChannel As String = "net.pipe://localhost/CloudNest/123456789")
        MyBase.New(serviceChannel, "CloudNest", ConcurrencyModeEnum.Concurrency_Mode_Default)
        hostServiceChannel = serviceChannel
        StartWCFTransmitter()

    End Sub

    ''' <summary>
    ''' Set up the Host Service
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub InitializeHost()
        ' The ServiceHost wraps this existing object rather than a type, so every client call
        ' lands on the same instance and shares CallbackCommands.
        WCFHost = New ServiceHost(Me, New System.Uri() {New Uri(hostServiceChannel)})

        Dim netNamedPipeBinding As New NetNamedPipeBinding(NetNamedPipeSecurityMode.Transport)

        ' Each TimeSpan(0, 30, 0) is thirty minutes, applied alike to opening, closing, sending
        ' and receiving.
        netNamedPipeBinding.OpenTimeout = New TimeSpan(0, 30, 0)
        netNamedPipeBinding.CloseTimeout = New TimeSpan(0, 30, 0)
        netNamedPipeBinding.SendTimeout = New TimeSpan(0, 30, 0)
        netNamedPipeBinding.ReceiveTimeout = New TimeSpan(0, 30, 0)

        WCFHost.AddServiceEndpoint(GetType(IWCFCloudNest), netNamedPipeBinding, hostServiceChannel)

    End Sub

    ''' <summary>
    ''' Stop the WCFTransmitter, making notice to the client that we are shutting down the channel.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function StopWCFTransmitter() As Boolean
        If CallbackCommands IsNot Nothing And Me.Connected Then
            Try
                ' Any failure reaching the client is swallowed so the base shutdown below still
                ' runs.
                CallbackCommands.HostInitiatedShutdown()
            Catch ex As Exception
            End Try
        End If
        Return MyBase.StopWCFTransmitter
    End Function

    ''' <summary>
    ''' Relay a message to the client
    ''' </summary>
    ''' <param name="message"></param>
    ''' <remarks></remarks>
    Public Sub SendMessage(message As String)
        If CallbackCommands IsNot Nothing And Me.Connected Then CallbackCommands.SendingMessage(message)

    End Sub

    Public Sub SendErrorData(message As String)
        If CallbackCommands IsNot Nothing And Me.Connected Then CallbackCommands.SendingErrorData(message)

    End Sub

End Class
