' Hosts the named-pipe service with itself as the service instance, raising incoming LoadJob,
' SetDisplayNest and ReturnString calls as events for the containing program. When a client makes
' contact, the callback channel taken from that call is stored. That channel is used for every
' outgoing message, heartbeat and shutdown notice, each sent only while Connected is true.
Imports System.ServiceModel

Public Class TNPHost
    Inherits BravinorWCFHost
    Implements IWCFTNP

    'Used if you wish to handle callbacks directly from Service Instance
    Public CallbackCommands As IWCFTNPCallbacks

    Public Sub New(Optional ByVal serviceChannel As String = "net.pipe://localhost/TNP/123456789")
        'this code used when contained within LISP.exe
        MyBase.New(serviceChannel, "TNP", ServiceDataContracts.ConcurrencyModeEnum.Concurrency_Mode_Default)
        ' The address must be stored before InitializeHost, which builds the service host and
        ' endpoint from it.
        hostServiceChannel = serviceChannel
        InitializeHost()
    End Sub

    Overrides Sub InitializeHost()
        ' Passing Me makes this object the single service instance, so every client call runs on
        ' it.
        WCFHost = New ServiceHost(Me, New Uri() {New Uri(hostServiceChannel)})
        Dim myNetNamedPipeBinding As New NetNamedPipeBinding()
        ' All four binding timeouts are thirty minutes, so slow calls or idle sessions up to that
        ' length keep the pipe open.
        myNetNamedPipeBinding.OpenTimeout = New TimeSpan(0, 30, 0)
        myNetNamedPipeBinding.CloseTimeout = New TimeSpan(0, 30, 0)
        myNetNamedPipeBinding.SendTimeout = New TimeSpan(0, 30, 0)
        myNetNamedPipeBinding.ReceiveTimeout = New TimeSpan(0, 30, 0)
        WCFHost.AddServiceEndpoint(GetType(IWCFTNP), myNetNamedPipeBinding, hostServiceChannel)
    End Sub

    Protected Overloads Overrides Sub Restart() Handles MyBase.HostFaulted_Pass_Through
        'Handle Service Host Termination
    End Sub

    ''' <summary>
    ''' This must run inside a service operation, because the callback channel comes from
    ''' OperationContext.Current; outside one the access throws and the host reports itself
    ''' disconnected. The confirm and greeting callbacks go on a worker task so they do not hold up
    ''' this call, and their failures are ignored.
    ''' </summary>
    Protected Overrides Function AttemptContact() As Boolean
        'Will only get this far if channel has been created
        Try
            'this will establish a callback channel that can be used to communicate back with the client
            CallbackCommands = OperationContext.Current.GetCallbackChannel(Of IWCFTNPCallbacks)
            Task.Run(Of Boolean)(Function()
                                     Try
                                         'Use callbacks here to communicate with Client
                                         CallbackCommands.ContactConfirmed(True)
                                         CallbackCommands.SendingMessage("TNP SERVER RESPONSE")
                                     Catch ex As Exception
                                     End Try
                                     Return True
                                 End Function)

            Connected = True
            RaiseConnectionActiveEvent()
            Return True
        Catch ex As Exception
            Connected = False
            RaiseConnectionInactiveEvent()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The client is told the shutdown is deliberate before the base class stops hosting, and a
    ''' failed notice does not prevent the stop.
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
    ''' Unlike the notice in StopWCFTransmitter, exceptions from these sends reach the caller.
    ''' </summary>
    Public Overloads Sub SendMessage(ByVal message As String)
        If (CallbackCommands IsNot Nothing) And (Connected = True) Then
            CallbackCommands.SendingMessage(message)
        End If
    End Sub

    Public Overloads Sub SendErrorData(ByVal message As String)
        If (CallbackCommands IsNot Nothing) And (Connected = True) Then
            CallbackCommands.SendingErrorData(message)
        End If
    End Sub

    Public Overloads Sub SendManualHeartBeat()
        If (CallbackCommands IsNot Nothing) And (Connected = True) Then
            CallbackCommands.SendManualHeartBeat()
        End If
    End Sub


    Public Event LoadJobEvent(ByVal jobName As String)
    Private Sub LoadJob(ByVal tnpFile As String) Implements IWCFTNP.LoadJob
        RaiseEvent LoadJobEvent(tnpFile)
    End Sub


    Public Event SetDisplayNestEvent(ByVal nestName As String)
    Private Sub SetDisplayNest(ByVal var As String) Implements IWCFTNP.SetDisplayNest
        RaiseEvent SetDisplayNestEvent(var)
    End Sub

    Public Event ReturnStringEvent(ByVal psInputString As String)
    Private Function ReturnString(ByVal psInputString As String) As String Implements IWCFTNP.ReturnString
        RaiseEvent ReturnStringEvent(psInputString)
    End Function


End Class
