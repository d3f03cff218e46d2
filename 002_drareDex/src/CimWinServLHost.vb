' Hosts the CimWinServL endpoint on a named pipe with Transport security; apart from contact
' handling, this class implements no operations. The constructor stores the channel address and
' calls StartWCFTransmitter. AttemptContact captures the calling client's callback channel, which
' SendMessage and SendErrorData then use.
Imports System.ComponentModel
Imports System.Management
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Net.Security

Imports drareDex.BravinorWCFHost
Imports drareDex.ServiceDataContracts
Imports System.Threading.Tasks

Public Class CimWinServLHost
    Inherits BravinorWCFHost
    Implements IWCFCimWinServL


    ' A reference to the service callback container IE the object instance in the service host layer 
    Public CallbackCommands As IWCFCimWinServLCallbacks

    ''' <summary> Default Constructor
    ''' <param name="serviceChannel">The end point address for the service.</param>
    Sub New(Optional serviceChannel As String = "net.pipe://localhost/CimWinServL/123456789")
        MyBase.New(serviceChannel, "CimWinServL", ServiceDataContracts.ConcurrencyModeEnum.Concurrency_Mode_Default)
        ' hostServiceChannel is assigned again after the base constructor, so it holds
        ' serviceChannel before StartWCFTransmitter runs.
        hostServiceChannel = serviceChannel
        StartWCFTransmitter()
    End Sub
    Public Overrides Sub InitializeHost()
        ' Instantiate the WCFHost 
        WCFHost = New ServiceHost(Me, New Uri(hostServiceChannel))
        ' Transport mode matches the parameterless binding on the CimWinServL client, and each of
        ' the four timeouts is 30 minutes.
        Dim binding As New NetNamedPipeBinding(NetNamedPipeSecurityMode.Transport)
        binding.OpenTimeout = New TimeSpan(0, 30, 0)
        binding.CloseTimeout = New TimeSpan(0, 30, 0)
        binding.SendTimeout = New TimeSpan(0, 30, 0)
        binding.ReceiveTimeout = New TimeSpan(0, 30, 0)
        Dim endpoint As ServiceEndpoint = WCFHost.AddServiceEndpoint(GetType(IWCFCimWinServL), binding, hostServiceChannel)

    End Sub
    ''' <summary>
    ''' Override to handle callback contact attempt
    ''' </summary>
    Protected Overrides Function AttemptContact() As Boolean

        Try
            ' Unlike the CimWinServH host, this override does not call the base AttemptContact.
            ' The callback channel exists only during a client's service call.
            Dim callbacks As IWCFCimWinServLCallbacks = OperationContext.Current.GetCallbackChannel(Of IWCFCimWinServLCallbacks)()
            CallbackCommands = callbacks
            Connected = True
            ' Callbacks hang until delegate task is enqueued, release with Task.Run
            Task.Run(Function()
                         Try
                             callbacks.ContactConfirmed(True)
                             callbacks.SendingMessage("CimWinServL SERVER RESPONSE")
                             RaiseConnectionActiveEvent()
                         Catch ex As Exception

                         End Try
                         Return True
                     End Function)
            Return True
        Catch ex As Exception
            ' Reached when capturing the callback channel fails, and it leaves the host marked
            ' disconnected.
            Connected = False
            RaiseConnectionInactiveEvent()
            Return False
        End Try

    End Function
    Public Shadows Sub SendMessage(ByVal message As String)
        ' The message is dropped silently when no client has made contact or the link is down.
        If CallbackCommands IsNot Nothing And Connected Then
            CallbackCommands.SendingMessage(message)
        End If
    End Sub
    Public Shadows Sub SendErrorData(ByVal message As String)
        If CallbackCommands IsNot Nothing And Connected Then
            CallbackCommands.SendingErrorData(message)
        End If
    End Sub
End Class
