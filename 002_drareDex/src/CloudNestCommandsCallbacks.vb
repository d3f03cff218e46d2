' Client-side receiver for the notifications the CloudNest service pushes back over the duplex
' named pipe. CloudNestClient hands an instance of it to its DuplexChannelFactory, so the service
' calls these methods on the client. Most handlers are empty and simply accept the call.
' ContactConfirmed is the one path that surfaces anything to client code, by raising
' ConnectionActive. RestartAutomation and SendingErrorData only start a trivial background task.
Imports cimGlobalErrorHandler
Imports System.Media
''' <summary>
''' IWCFCloudNestCallbacks implementation.
''' Client-side implementation of the callback methods called back by the server
''' </summary>
''' <remarks></remarks>
Public Class CloudNestCommandsCallbacks
    Implements IWCFCloudNestCallbacks

    ''' <summary>
    ''' Raised from ContactConfirmed, so subscribers learn that the service has acknowledged
    ''' contact.
    ''' </summary>
    Public Event ConnectionActive()

    Public Sub JobResultReturn(sJobName As String) Implements IWCFCloudNestCallbacks.JobResultReturn

    End Sub

    Public Sub JobFileCreationDetected(sJobFileName As String) Implements IWCFCloudNestCallbacks.JobFileCreationDetected

    End Sub

    Public Sub VecFileCreationDetected(sVecFile As String, sNestJob As String) Implements IWCFCloudNestCallbacks.VecFileCreationDetected

    End Sub

    Public Sub STKFileCreationDetected(sSTKFile As String, sNestJob As String) Implements IWCFCloudNestCallbacks.STKFileCreationDetected

    End Sub

    Public Sub LocalJobSentToNestProcessor(sNestJob As String, sLocalPath As String, sDestPath As String, sFoldername As String, sArgList As String) Implements IWCFCloudNestCallbacks.LocalJobSentToNestProcessor

    End Sub

    Public Sub RemoteJobSentToNestProcessor(sJobName As String) Implements IWCFCloudNestCallbacks.RemoteJobSentToNestProcessor

    End Sub

    Public Sub NestJobFinished(sNestJob As String) Implements IWCFCloudNestCallbacks.NestJobFinished

    End Sub

    Public Sub CLSFileCreationDetected(sVecFile As String, sNestJob As String) Implements IWCFCloudNestCallbacks.CLSFileCreationDetected

    End Sub

    Public Sub WebServiceIsAvailable(WebServiceStatus As Boolean) Implements IWCFCloudNestCallbacks.WebServiceIsAvailable

    End Sub

    Public Sub RestartAutomation() Implements IWCFCloudNestCallbacks.RestartAutomation
        ' Task.Run queues a function that just returns True, and the method returns without
        ' waiting, so the service's call completes at once.
        Task.Run(Function() True)
    End Sub

    Private Sub HostInitiatedShutdown() Implements IWCFCloudNestCallbacks.HostInitiatedShutdown

    End Sub

    Public Sub HeartBeatReceived() Implements IWCFCloudNestCallbacks.HeartBeatReceived

    End Sub

    Private Sub ContactReceived(userMessage As String) Implements IWCFCloudNestCallbacks.ContactReceived


    End Sub

    Private Sub SendingMessage(sMessage As String) Implements IWCFCloudNestCallbacks.SendingMessage


    End Sub

    Private Sub ContactConfirmed(bConfirmed As Boolean) Implements IWCFCloudNestCallbacks.ContactConfirmed

        ' Raised for any value of bConfirmed, so a False confirmation still signals an active
        ' connection.
        RaiseEvent ConnectionActive()
    End Sub

    ''' <summary>
    ''' No value is ever assigned, so the service receives Nothing for every input string.
    ''' </summary>
    Public Function ReturnString(psInputString As String) As String Implements IWCFCloudNestCallbacks.ReturnString

    End Function

    Public Sub SendingErrorData(sMessage As String) Implements IWCFCloudNestCallbacks.SendingErrorData
        Task.Run(Function() True)


    End Sub


End Class
