Imports System.ServiceModel

''' <summary>
''' The transport of every WCF host and client of this library, in one place. The hosts and
''' clients name net.pipe addresses and a NetNamedPipeBinding; a duplex channel over named pipes
''' does not work under Mono, so here each net.pipe://localhost/... address is carried over TCP on
''' 127.0.0.1, on a port taken from the pipe path (TcpBasePort + 0..9999), and the binding the
''' files name is a NetTcpBinding without security. The addresses pass through ChannelAddress where
''' BravinorWCFHost and BravinorWCFClient store them (hostServiceChannel, clientServiceChannel). To go
''' back to named pipes on Windows, remove this file and those two calls.
''' </summary>
Public Module WCFTransport

    Public Const TcpBasePort As Integer = 40000

    ''' <summary>
    ''' net.pipe://localhost/A/B becomes net.tcp://127.0.0.1:port/A/B, and so does a pipe named by an
    ''' absolute path /A/B (the gateway under Mono, see clsCommonSettings); any other address is
    ''' returned as it is.
    ''' </summary>
    Public Function ChannelAddress(ByVal psChannel As String) As String
        If String.IsNullOrEmpty(psChannel) Then Return psChannel
        Dim uri As Uri = Nothing
        If Not Uri.TryCreate(psChannel, UriKind.Absolute, uri) OrElse (uri.Scheme <> "net.pipe" AndAlso Not uri.IsFile) Then Return psChannel
        Dim path As String = uri.AbsolutePath
        Dim hash As Integer = 0
        For Each c As Char In path.ToLowerInvariant()
            hash = (hash * 31 + AscW(c)) Mod 10000
        Next
        Return "net.tcp://127.0.0.1:" & (TcpBasePort + hash).ToString() & path
    End Function

End Module

''' <summary>
''' The binding behind every "New NetNamedPipeBinding(...)" of this library: TCP without security
''' (see WCFTransport) and without the transaction-flow element, whose Mono channel leaves a completed
''' ambient TransactionScope on the thread that opened it (no contract here flows transactions).
''' </summary>
Public Class NetNamedPipeBinding
    Inherits NetTcpBinding

    Public Sub New()
        MyBase.New(SecurityMode.None)
    End Sub

    Public Sub New(ByVal securityMode As NetNamedPipeSecurityMode)
        MyBase.New(System.ServiceModel.SecurityMode.None)
    End Sub

    Public Overrides Function CreateBindingElements() As Channels.BindingElementCollection
        ' Mono's TCP channel takes each timeout as Int32 milliseconds: a longer one (TimeSpan.MaxValue, WCF's
        ' "no timeout", which 006 sets) is carried as the longest it can take.
        Dim longest As TimeSpan = TimeSpan.FromMilliseconds(Integer.MaxValue)
        If OpenTimeout > longest Then OpenTimeout = longest
        If CloseTimeout > longest Then CloseTimeout = longest
        If SendTimeout > longest Then SendTimeout = longest
        If ReceiveTimeout > longest Then ReceiveTimeout = longest
        Dim elements As New Channels.BindingElementCollection
        For Each element As Channels.BindingElement In MyBase.CreateBindingElements()
            If Not TypeOf element Is Channels.TransactionFlowBindingElement Then elements.Add(element)
        Next
        Return elements
    End Function

End Class

''' <summary>
''' The factory behind every "New DuplexChannelFactory(...)" of this library. Mono's Close on a
''' factory already closed closes it again and raises Closed again (the framework's returns at once),
''' so a Closed handler that closes the factory, as AutoCIMServiceClient's does through
''' RecreateChannel, called itself without end. The clients' "Handles channelFactory.Closed" take
''' this class's Closed, raised once, when the factory first closes.
''' </summary>
Public Class DuplexChannelFactory(Of TChannel)
    Inherits System.ServiceModel.DuplexChannelFactory(Of TChannel)

    Public Shadows Event Closed As EventHandler
    Private closedOnce As Boolean = False

    Public Sub New(ByVal callbackObject As Object, ByVal binding As Channels.Binding, ByVal remoteAddress As EndpointAddress)
        MyBase.New(callbackObject, binding, remoteAddress)
    End Sub

    Protected Overrides Sub OnClosed()
        MyBase.OnClosed()
        If closedOnce Then Return
        closedOnce = True
        RaiseEvent Closed(Me, EventArgs.Empty)
    End Sub

End Class
