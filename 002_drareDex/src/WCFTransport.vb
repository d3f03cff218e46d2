Imports System.ServiceModel

''' <summary>
''' The transport of every WCF host and client of this library, in one place. The hosts and
''' clients name net.pipe addresses and a NetNamedPipeBinding; a duplex channel over named pipes
''' does not work under Mono, so here each net.pipe://localhost/... address is carried over TCP on
''' 127.0.0.1, on a port taken from the pipe path (TcpBasePort + 0..9999), and the binding the
''' files name is a NetTcpBinding without security. The addresses pass through ChannelAddress where
''' BravinorWCFHost and BravinorWCFClient store them (hostServiceChannel, clientServiceChannel). To go
''' back to named pipes on Windows, remove this file, those two calls and AutoCIMHost's KeepCallbackOperations.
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

    ''' <summary>
    ''' Mono's callback channel (GetCallbackChannel) takes each call's operation by name from a contract that lists the
    ''' service contract's operations before the callback contract's, so a callback named as a service operation went
    ''' out as that one: IWCFAutoCIMCallbacks' one-way MoveToPriorityQueue as IWCFAutoCIM's request-reply one, waiting
    ''' for a reply that never comes. This leaves only the callback contract's operations in that channel's contract.
    ''' </summary>
    Public Sub KeepCallbackOperations(ByVal callbackChannel As Object)
        Dim proxy As Object = Runtime.Remoting.RemotingServices.GetRealProxy(callbackChannel)
        Dim channel As Object = proxy.GetType().GetField("channel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(proxy)
        Dim contract As Description.ContractDescription = CType(channel.GetType().GetField("contract", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(channel), Description.ContractDescription)
        For Each operation As Description.OperationDescription In contract.Operations.Where(Function(o) o.SyncMethod.DeclaringType IsNot contract.CallbackContractType).ToList()
            contract.Operations.Remove(operation)
        Next
    End Sub

End Module

''' <summary>
''' The binding behind every "New NetNamedPipeBinding(...)" of this library: TCP without security
''' (see WCFTransport) and without the transaction-flow element, whose Mono channel leaves a completed
''' ambient TransactionScope on the thread that opened it (no contract here flows transactions), and
''' with CallbackReplyBindingElement in front of the transport.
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
        elements.Insert(elements.Count - 1, New CallbackReplyBindingElement)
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

''' <summary>
''' A host's request-reply callback (AutoCIMHost.IsMaster, AddConfigToDatabase, ...) under Mono sends
''' its request on the session and then takes the next message the session receives as its reply;
''' the host's dispatcher reads the same session all the while, mostly takes the reply first and drops
''' it ("DispatchOperation '*' ... requires Invoker"), and the callback waits out its SendTimeout. On
''' the host's side this element puts a channel between the two readers: a message that answers a
''' request (RelatesTo set) goes to Receive, the callback's read, any other to TryReceive, the
''' dispatcher's. The clients' channels pass through unchanged.
''' </summary>
Public Class CallbackReplyBindingElement
    Inherits Channels.BindingElement

    Public Overrides Function Clone() As Channels.BindingElement
        Return New CallbackReplyBindingElement
    End Function

    Public Overrides Function GetProperty(Of T As Class)(ByVal context As Channels.BindingContext) As T
        Return context.GetInnerProperty(Of T)()
    End Function

    Public Overrides Function BuildChannelListener(Of TChannel As {Class, Channels.IChannel})(ByVal context As Channels.BindingContext) As Channels.IChannelListener(Of TChannel)
        Dim inner As Channels.IChannelListener(Of TChannel) = context.BuildInnerChannelListener(Of TChannel)()
        If GetType(TChannel) IsNot GetType(Channels.IDuplexSessionChannel) Then Return inner
        Return CType(New CallbackReplyListener(CType(inner, Channels.IChannelListener(Of Channels.IDuplexSessionChannel))), Channels.IChannelListener(Of TChannel))
    End Function

End Class

Friend Class CallbackReplyListener
    Inherits Channels.ChannelListenerBase(Of Channels.IDuplexSessionChannel)

    Private ReadOnly inner As Channels.IChannelListener(Of Channels.IDuplexSessionChannel)

    Public Sub New(ByVal inner As Channels.IChannelListener(Of Channels.IDuplexSessionChannel))
        Me.inner = inner
    End Sub

    Public Overrides ReadOnly Property Uri As Uri
        Get
            Return inner.Uri
        End Get
    End Property

    Public Overrides Function GetProperty(Of T As Class)() As T
        Return inner.GetProperty(Of T)()
    End Function

    Private Function Wrap(ByVal channel As Channels.IDuplexSessionChannel) As Channels.IDuplexSessionChannel
        If channel Is Nothing Then Return Nothing
        Return New CallbackReplyChannel(Me, channel)
    End Function

    Protected Overrides Function OnAcceptChannel(ByVal timeout As TimeSpan) As Channels.IDuplexSessionChannel
        Return Wrap(inner.AcceptChannel(timeout))
    End Function

    Protected Overrides Function OnBeginAcceptChannel(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        Return inner.BeginAcceptChannel(timeout, callback, state)
    End Function

    Protected Overrides Function OnEndAcceptChannel(ByVal result As IAsyncResult) As Channels.IDuplexSessionChannel
        Return Wrap(inner.EndAcceptChannel(result))
    End Function

    Protected Overrides Function OnWaitForChannel(ByVal timeout As TimeSpan) As Boolean
        Return inner.WaitForChannel(timeout)
    End Function

    Protected Overrides Function OnBeginWaitForChannel(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        Return inner.BeginWaitForChannel(timeout, callback, state)
    End Function

    Protected Overrides Function OnEndWaitForChannel(ByVal result As IAsyncResult) As Boolean
        Return inner.EndWaitForChannel(result)
    End Function

    Protected Overrides Sub OnOpen(ByVal timeout As TimeSpan)
        inner.Open(timeout)
    End Sub

    Protected Overrides Function OnBeginOpen(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        Return inner.BeginOpen(timeout, callback, state)
    End Function

    Protected Overrides Sub OnEndOpen(ByVal result As IAsyncResult)
        inner.EndOpen(result)
    End Sub

    Protected Overrides Sub OnClose(ByVal timeout As TimeSpan)
        inner.Close(timeout)
    End Sub

    Protected Overrides Function OnBeginClose(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        Return inner.BeginClose(timeout, callback, state)
    End Function

    Protected Overrides Sub OnEndClose(ByVal result As IAsyncResult)
        inner.EndClose(result)
    End Sub

    Protected Overrides Sub OnAbort()
        inner.Abort()
    End Sub

End Class

''' <summary>
''' One session on the host's side. Whichever reader comes first reads the session for both and
''' leaves a message that is not its own in the other's queue. A callback another thread sends while
''' the dispatcher handles a message waits until the dispatcher is back for the next one: Mono runs a
''' host's operations on its own threads (it ignores UseSynchronizationContext), so QUIT, queued by
''' SolidCIM's SendCommand, sent HostInitiatedShutdown and ended AutoCAD before that call's reply went.
''' </summary>
Friend Class CallbackReplyChannel
    Inherits Channels.ChannelBase
    Implements Channels.IDuplexSessionChannel

    Private ReadOnly inner As Channels.IDuplexSessionChannel
    Private ReadOnly replies As New Queue(Of Channels.Message)
    Private ReadOnly requests As New Queue(Of Channels.Message)
    Private reading As Boolean = False
    Private ended As Boolean = False
    Private handling As Threading.Thread = Nothing

    Public Sub New(ByVal manager As Channels.ChannelManagerBase, ByVal inner As Channels.IDuplexSessionChannel)
        MyBase.New(manager)
        Me.inner = inner
    End Sub

    ''' <summary>
    ''' The next message of the wanted kind within the timeout; Nothing when the session has ended.
    ''' Returns False on timeout.
    ''' </summary>
    Private Function Take(ByVal wantReply As Boolean, ByVal timeout As TimeSpan, ByRef message As Channels.Message) As Boolean
        Dim own As Queue(Of Channels.Message) = If(wantReply, replies, requests)
        Dim until As Date = If(timeout >= TimeSpan.FromDays(1), Date.MaxValue, Date.UtcNow.Add(timeout))
        Threading.Monitor.Enter(replies)
        Try
            Do
                If own.Count > 0 Then
                    message = own.Dequeue()
                    Return True
                End If
                If ended Then
                    message = Nothing
                    Return True
                End If
                Dim left As TimeSpan = If(until = Date.MaxValue, TimeSpan.FromDays(1), until - Date.UtcNow)
                If left <= TimeSpan.Zero Then Return False
                If reading Then
                    Threading.Monitor.Wait(replies, left)
                Else
                    reading = True
                    Threading.Monitor.Exit(replies)
                    Dim received As Channels.Message = Nothing
                    Dim got As Boolean = False
                    Try
                        got = inner.TryReceive(left, received)
                    Catch
                        got = True
                        received = Nothing
                    Finally
                        Threading.Monitor.Enter(replies)
                        reading = False
                    End Try
                    Threading.Monitor.PulseAll(replies)
                    If Not got Then
                        ' The session has closed, or this reader's time is up; the dispatcher then
                        ' closes the channel.
                        If Not wantReply Then ended = True
                        Return False
                    End If
                    If received Is Nothing Then
                        ended = True
                    ElseIf received.Headers.RelatesTo IsNot Nothing Then
                        replies.Enqueue(received)
                    Else
                        requests.Enqueue(received)
                    End If
                End If
            Loop
        Finally
            Threading.Monitor.Exit(replies)
        End Try
    End Function

    Public ReadOnly Property Session As Channels.IDuplexSession Implements Channels.ISessionChannel(Of Channels.IDuplexSession).Session
        Get
            Return inner.Session
        End Get
    End Property

    Public ReadOnly Property LocalAddress As EndpointAddress Implements Channels.IInputChannel.LocalAddress
        Get
            Return inner.LocalAddress
        End Get
    End Property

    Public ReadOnly Property RemoteAddress As EndpointAddress Implements Channels.IOutputChannel.RemoteAddress
        Get
            Return inner.RemoteAddress
        End Get
    End Property

    Public ReadOnly Property Via As Uri Implements Channels.IOutputChannel.Via
        Get
            Return inner.Via
        End Get
    End Property

    Public Overrides Function GetProperty(Of T As Class)() As T
        Return inner.GetProperty(Of T)()
    End Function

    ''' <summary>The callback's read: the next reply.</summary>
    Public Function Receive(ByVal timeout As TimeSpan) As Channels.Message Implements Channels.IInputChannel.Receive
        Dim message As Channels.Message = Nothing
        If Not Take(True, timeout, message) Then Throw New TimeoutException("No reply within " & timeout.ToString())
        Return message
    End Function

    Public Function Receive() As Channels.Message Implements Channels.IInputChannel.Receive
        Return Receive(DefaultReceiveTimeout)
    End Function

    ''' <summary>The dispatcher's read: the next message that is not a reply.</summary>
    Public Function TryReceive(ByVal timeout As TimeSpan, ByRef message As Channels.Message) As Boolean Implements Channels.IInputChannel.TryReceive
        Handled(Nothing)
        Dim got As Boolean = Take(False, timeout, message)
        If got AndAlso message IsNot Nothing Then Handled(Threading.Thread.CurrentThread)
        Return got
    End Function

    ''' <summary>The thread that handles the message the dispatcher has taken; Nothing when it is back for the next.</summary>
    Private Sub Handled(ByVal thread As Threading.Thread)
        SyncLock replies
            handling = thread
            Threading.Monitor.PulseAll(replies)
        End SyncLock
    End Sub

    Public Function BeginTryReceive(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult Implements Channels.IInputChannel.BeginTryReceive
        Handled(Nothing)
        Dim work As Task(Of Tuple(Of Boolean, Channels.Message)) = Task.Factory.StartNew(Function(s)
                                                                                               Dim message As Channels.Message = Nothing
                                                                                               Dim got As Boolean = Take(False, timeout, message)
                                                                                               Return Tuple.Create(got, message)
                                                                                           End Function, state)
        If callback IsNot Nothing Then work.ContinueWith(Sub(t) callback(t))
        Return work
    End Function

    Public Function EndTryReceive(ByVal result As IAsyncResult, ByRef message As Channels.Message) As Boolean Implements Channels.IInputChannel.EndTryReceive
        Dim r As Tuple(Of Boolean, Channels.Message) = CType(result, Task(Of Tuple(Of Boolean, Channels.Message))).Result
        message = r.Item2
        ' Mono handles the message on the thread that ends the receive
        If r.Item1 AndAlso message IsNot Nothing Then Handled(Threading.Thread.CurrentThread)
        Return r.Item1
    End Function

    Public Function BeginReceive(ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult Implements Channels.IInputChannel.BeginReceive
        Return BeginReceive(DefaultReceiveTimeout, callback, state)
    End Function

    Public Function BeginReceive(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult Implements Channels.IInputChannel.BeginReceive
        Dim work As Task(Of Channels.Message) = Task.Factory.StartNew(Function(s) Receive(timeout), state)
        If callback IsNot Nothing Then work.ContinueWith(Sub(t) callback(t))
        Return work
    End Function

    Public Function EndReceive(ByVal result As IAsyncResult) As Channels.Message Implements Channels.IInputChannel.EndReceive
        Return CType(result, Task(Of Channels.Message)).Result
    End Function

    Public Function WaitForMessage(ByVal timeout As TimeSpan) As Boolean Implements Channels.IInputChannel.WaitForMessage
        Return inner.WaitForMessage(timeout)
    End Function

    Public Function BeginWaitForMessage(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult Implements Channels.IInputChannel.BeginWaitForMessage
        Return inner.BeginWaitForMessage(timeout, callback, state)
    End Function

    Public Function EndWaitForMessage(ByVal result As IAsyncResult) As Boolean Implements Channels.IInputChannel.EndWaitForMessage
        Return inner.EndWaitForMessage(result)
    End Function

    Public Sub Send(ByVal message As Channels.Message) Implements Channels.IOutputChannel.Send
        Send(message, DefaultSendTimeout)
    End Sub

    Public Sub Send(ByVal message As Channels.Message, ByVal timeout As TimeSpan) Implements Channels.IOutputChannel.Send
        Dim waited As Stopwatch = Stopwatch.StartNew()
        SyncLock replies
            While message.Headers.RelatesTo Is Nothing AndAlso handling IsNot Nothing AndAlso handling IsNot Threading.Thread.CurrentThread AndAlso
                  State = CommunicationState.Opened AndAlso waited.Elapsed < timeout
                Threading.Monitor.Wait(replies, 100)
            End While
        End SyncLock
        inner.Send(message, timeout)
    End Sub

    Public Function BeginSend(ByVal message As Channels.Message, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult Implements Channels.IOutputChannel.BeginSend
        Return inner.BeginSend(message, callback, state)
    End Function

    Public Function BeginSend(ByVal message As Channels.Message, ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult Implements Channels.IOutputChannel.BeginSend
        Return inner.BeginSend(message, timeout, callback, state)
    End Function

    Public Sub EndSend(ByVal result As IAsyncResult) Implements Channels.IOutputChannel.EndSend
        inner.EndSend(result)
    End Sub

    Protected Overrides Sub OnOpen(ByVal timeout As TimeSpan)
        inner.Open(timeout)
    End Sub

    Protected Overrides Function OnBeginOpen(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        Return inner.BeginOpen(timeout, callback, state)
    End Function

    Protected Overrides Sub OnEndOpen(ByVal result As IAsyncResult)
        inner.EndOpen(result)
    End Sub

    Protected Overrides Sub OnClose(ByVal timeout As TimeSpan)
        inner.Close(timeout)
    End Sub

    Protected Overrides Function OnBeginClose(ByVal timeout As TimeSpan, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        Return inner.BeginClose(timeout, callback, state)
    End Function

    Protected Overrides Sub OnEndClose(ByVal result As IAsyncResult)
        inner.EndClose(result)
    End Sub

    Protected Overrides Sub OnAbort()
        inner.Abort()
    End Sub

End Class
