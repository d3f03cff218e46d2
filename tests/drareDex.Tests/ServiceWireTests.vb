Imports drareDex
Imports ServiceWire.NamedPipes
Imports Xunit

''' <summary>
''' The ServiceWire pair of SolidCIM. Its base classes leave the transport to derived classes and
''' none exists in the repo, so the smallest ones are here: the host serves IWCFSolidCIM on a
''' ServiceWire pipe, the client takes the host's callbacks.
''' </summary>
Public Class ServiceWireTests

    ''' <summary>
    ''' Opens a ServiceWire pipe named after the channel in its constructor and serves itself as
    ''' IWCFSolidCIM on it.
    ''' </summary>
    Private Class PipeSCIMHost
        Inherits BravinorServiceWireSCIMHost
        Implements IWCFSolidCIM

        Private ReadOnly pipe As NpHost

        Public Sub New(ByVal channel As String)
            MyBase.New(channel, "SolidCIM")
            pipe = New NpHost(channel)
            ' The service is registered before Open, so the pipe serves it from the first
            ' connection.
            pipe.AddService(Of IWCFSolidCIM)(Me)
            pipe.Open()
        End Sub

        ''' <summary>
        ''' Each call opens a new callback client on hostServiceChannel plus "CallbackChannel",
        ''' sends the message and disposes the client; the reply is only whether the name ends in
        ''' ".dwg", so the message is sent for any file.
        ''' </summary>
        Public Function StartSCIM(psFileName As String) As Boolean Implements IWCFSolidCIM.StartSCIM
            Using back As New NpClient(Of IWCFSolidCimCallbacks)(New NpEndPoint(hostServiceChannel & "CallbackChannel"))
                back.Proxy.SendSCIMCommMessage("started " & psFileName)
            End Using
            Return psFileName.EndsWith(".dwg")
        End Function

        Public Function SendCommand(command As String) As Boolean Implements IWCFSolidCIM.SendCommand
            Return True
        End Function

        Public Function UniqueBehaviorPassThru(SpecialKey As String) As Boolean Implements IWCFSolidCIM.UniqueBehaviorPassThru
            Return True
        End Function

        ''' <summary>
        ''' Closes only the service pipe; clients are stopped on their own.
        ''' </summary>
        Public Sub Close()
            pipe.Close()
        End Sub
    End Class

    ''' <summary>A host that refuses contact, so the client keeps retrying.</summary>
    Private Class RefusingSCIMHost
        Inherits PipeSCIMHost

        Public Sub New(ByVal channel As String)
            MyBase.New(channel)
        End Sub

        ''' <summary>
        ''' Always refusing contact keeps the client retrying, each time with a new pipe.
        ''' </summary>
        Protected Overrides Function AttemptContact() As Boolean
            Return False
        End Function
    End Class

    Private Class PipeSCIMClient
        Inherits BravinorServiceWireSCIMClient
        Implements IWCFSolidCimCallbacks

        Public LastMessage As String

        ''' <summary>
        ''' Exposes the base class's WCFInterface, so a test can see when the pipe is replaced.
        ''' </summary>
        Public ReadOnly Property Pipe As NpClient(Of IWCFSolidCIM)
            Get
                Return WCFInterface
            End Get
        End Property

        Public Sub New(ByVal channel As String)
            ' The False and "SolidCIM" arguments are passed to the base class unchanged.
            MyBase.New(channel, False, "SolidCIM")
        End Sub

        ''' <summary>
        ''' Left empty, yet WCFInterface is still set, as the retry test shows by waiting for Pipe.
        ''' </summary>
        Protected Overrides Sub CreateChannel(ServiceChannel As String)
        End Sub

        Public Function StartSCIM(ByVal file As String) As Boolean
            Return WCFInterface.Proxy.StartSCIM(file)
        End Function

        Public Sub SendSCIMCommMessage(sMessage As String) Implements IWCFSolidCimCallbacks.SendSCIMCommMessage
            ' Keeps the latest message from the host for the test to check.
            LastMessage = sMessage
        End Sub
        Public Sub HostInitiatedShutdown() Implements IWCFSolidCimCallbacks.HostInitiatedShutdown
        End Sub
        Public Sub HeartBeatReceived() Implements IWCFSolidCimCallbacks.HeartBeatReceived
        End Sub
        Public Sub ContactReceived(userMessage As String) Implements IWCFSolidCimCallbacks.ContactReceived
        End Sub
        Public Sub SendingErrorData(sMessage As String) Implements IWCFSolidCimCallbacks.SendingErrorData
        End Sub
        Public Sub SendingMessage(sMessage As String) Implements IWCFSolidCimCallbacks.SendingMessage
        End Sub
        Public Sub ContactConfirmed(bConfirmed As Boolean) Implements IWCFSolidCimCallbacks.ContactConfirmed
        End Sub
        Public Sub SCIMComplete() Implements IWCFSolidCimCallbacks.SCIMComplete
        End Sub
        Public Sub UpdateInterfaceProgress(dProgress As Double, sProcess As String, sProgressText As String) Implements IWCFSolidCimCallbacks.UpdateInterfaceProgress
        End Sub
        Public Sub UpdateTotalProgress(dProgress As Double, sProcess As String) Implements IWCFSolidCimCallbacks.UpdateTotalProgress
        End Sub
        ''' <summary>
        ''' Echoes its input back unchanged.
        ''' </summary>
        Public Function ReturnString(psInputString As String) As String Implements IWCFSolidCimCallbacks.ReturnString
            Return psInputString
        End Function
    End Class

    ''' <summary>A BravinorACIMClient with no host to reach: its attempts repeat.</summary>
    Private Class RetryACIMClient
        Inherits BravinorACIMClient
        Implements IWCFSolidCimCallbacks

        Public Sub New(ByVal channel As String)
            ' No host ever listens on this channel, so every contact attempt fails and is
            ' repeated.
            MyBase.New(channel, False, "SolidCIM")
        End Sub

        ''' <summary>
        ''' Left empty, as in PipeSCIMClient.
        ''' </summary>
        Protected Overrides Sub CreateChannel(ServiceChannel As String)
        End Sub

        Public Sub SendSCIMCommMessage(sMessage As String) Implements IWCFSolidCimCallbacks.SendSCIMCommMessage
        End Sub
        Public Sub HostInitiatedShutdown() Implements IWCFSolidCimCallbacks.HostInitiatedShutdown
        End Sub
        Public Sub HeartBeatReceived() Implements IWCFSolidCimCallbacks.HeartBeatReceived
        End Sub
        Public Sub ContactReceived(userMessage As String) Implements IWCFSolidCimCallbacks.ContactReceived
        End Sub
        Public Sub SendingErrorData(sMessage As String) Implements IWCFSolidCimCallbacks.SendingErrorData
        End Sub
        Public Sub SendingMessage(sMessage As String) Implements IWCFSolidCimCallbacks.SendingMessage
        End Sub
        Public Sub ContactConfirmed(bConfirmed As Boolean) Implements IWCFSolidCimCallbacks.ContactConfirmed
        End Sub
        Public Sub SCIMComplete() Implements IWCFSolidCimCallbacks.SCIMComplete
        End Sub
        Public Sub UpdateInterfaceProgress(dProgress As Double, sProcess As String, sProgressText As String) Implements IWCFSolidCimCallbacks.UpdateInterfaceProgress
        End Sub
        Public Sub UpdateTotalProgress(dProgress As Double, sProcess As String) Implements IWCFSolidCimCallbacks.UpdateTotalProgress
        End Sub
        Public Function ReturnString(psInputString As String) As String Implements IWCFSolidCimCallbacks.ReturnString
            Return psInputString
        End Function
    End Class

    <Fact>
    Public Sub SolidCIM_OverServiceWirePipes()
        Dim host As New PipeSCIMHost("SolidCIM_T11")
        Dim client As New PipeSCIMClient("SolidCIM_T11")
        Try
            client.StartTransmittingAsync()
            ' Polled until the client reports the host's ID, which is this process's Id because
            ' both run here.
            Assert.True(Wait.Until(Function() client.HostID = Process.GetCurrentProcess().Id))
            Assert.True(host.Connected)
            ' A ".dwg" name is accepted and a ".txt" name refused.
            Assert.True(client.StartSCIM("K1.dwg"))
            Assert.False(client.StartSCIM("K1.txt"))
            ' Read without waiting: the host sends the message before returning, so the refused
            ' ".txt" call has already delivered it.
            Assert.Equal("started K1.txt", client.LastMessage)
        Finally
            client.StopTransmittingAsync(True)
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SCIMClient_RetriesAfterRefusedContact_CloseThePipeTheyReplace()
        Dim host As New RefusingSCIMHost("SolidCIM_T20")
        Dim client As New PipeSCIMClient("SolidCIM_T20")
        Try
            client.StartTransmittingAsync()
            Assert.True(Wait.Until(Function() client.Pipe IsNot Nothing))
            ' Keeps the first pipe so its state can be checked after the client replaces it.
            Dim first As NpClient(Of IWCFSolidCIM) = client.Pipe
            Assert.True(Wait.Until(Function() client.Pipe IsNot first))
            ' The replaced pipe must be disconnected, not left open beside its successor.
            Assert.False(first.IsConnected)
        Finally
            client.StopTransmittingAsync(True)
            host.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ACIMClient_RetriesWithoutHost_CloseTheCallbackHostTheyReplace()
        Dim client As New RetryACIMClient("ACIM_T19")
        Try
            client.StartTransmittingAsync()
            ' Waits for the first callback host the client creates.
            Assert.True(Wait.Until(Function() client.NphostNameCallBack IsNot Nothing))
            Dim first As NpHost = client.NphostNameCallBack
            Assert.True(Wait.Until(Function() client.NphostNameCallBack IsNot first))
            ' The private _disposed field of NpHost, read by reflection, shows that the replaced
            ' callback host was disposed.
            Assert.True(CBool(GetType(NpHost).GetField("_disposed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(first)))
        Finally
            client.StopTransmittingAsync(True)
        End Try
    End Sub

End Class
