Imports drareDex.ServiceDataContracts
Imports System.ServiceModel
Imports cimGlobalErrorHandler

''' <summary>
''' CloudNestClient is accessed by clients which want to send commands to the WCF Host.
''' This class accesses the Named Pipe and sends a list of methods and properties available to the caller.
''' </summary>
Public Class CloudNestClient
  Inherits BravinorWCFClient

  ''' <summary>
  ''' comm channel between client and server
  ''' </summary>
  ''' <remarks></remarks>
  Private WithEvents Commands As IWCFCloudNest
  Private WithEvents channelFactory As DuplexChannelFactory(Of IWCFCloudNest)
  Public Property Callbacks As CloudNestCommandsCallbacks

  ''' <summary>
  ''' The default address must match CloudNestHost's default, or the pipe is never found.
  ''' </summary>
  Sub New(Optional ServiceChannel As String = "net.pipe://localhost/CloudNest/123456789")
      MyBase.New(ServiceChannel, True, "Cloudnest", True, 15000, 20000)

  End Sub

  ''' <summary>
  ''' Create communication channel to the server for the W.C.F. transmitter
  ''' </summary>
  ''' <remarks></remarks>

  Protected Overrides Sub CreateChannel(ServiceChannel As String)
      ' Me is the callback object: calls the host makes on the duplex channel are dispatched to
      ' this instance.
      If Callbacks Is Nothing Then Callbacks = New CloudNestCommandsCallbacks
      channelFactory = New DuplexChannelFactory(Of IWCFCloudNest)(Callbacks, New NetNamedPipeBinding(), New EndpointAddress(ServiceChannel))
      Commands = channelFactory.CreateChannel()
      ReinitializePipe(channelFactory, Commands)

  End Sub

#Region "pipefactory events"
  Protected Overridable Sub pipeFactory_Closed(sender As Object, e As EventArgs) Handles channelFactory.Closed
      ' Cleared before the event so handlers see the disconnected state; then a new transmit
      ' attempt starts, which gives the automatic reconnect.
      _connected = False
      RaiseConnectionInactiveEvent()
      StartTransmittingAsync()


  End Sub

  Protected Overridable Sub pipeFactory_Closing(sender As Object, e As EventArgs) Handles channelFactory.Closing


  End Sub

  Protected Overridable Sub pipeFactory_Faulted(sender As Object, e As EventArgs) Handles channelFactory.Faulted
      ' Unlike Closed, this does not start a reconnect.
      _connected = False
      RaiseConnectionInactiveEvent()

  End Sub

  Protected Overridable Sub pipeFactory_Opened(sender As Object, e As EventArgs) Handles channelFactory.Opened


  End Sub

  Protected Overridable Sub pipeFactory_Opening(sender As Object, e As EventArgs) Handles channelFactory.Opening


  End Sub

#End Region

End Class
