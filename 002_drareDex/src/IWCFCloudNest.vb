' Defines a duplex WCF contract for driving nesting jobs. The client starts or ends a job run by
' its GUID, sends the job's file list, and reports when file watches start or files are created.
' The service answers through IWCFCloudNestCallbacks with job results, file detections and
' processor hand-offs. Most requests return a Boolean, and SendNestedJobList returns a
' ReturnValue.
Imports System.ServiceModel

''' <summary>
''' Unlike the other service contracts beside it, this one sets no Name, Namespace or SessionMode,
''' so WCF defaults apply.
''' </summary>
<ServiceContract(CallbackContract:=GetType(IWCFCloudNestCallbacks))> _
Public Interface IWCFCloudNest
    Inherits IWCFBase
    <OperationContract()> Function SuccessfulContact() As Boolean
    <OperationContract()> Function StartJobRun(psJOBGUID As String) As Boolean
    <OperationContract()> Function TerminateJobRun(psJOBGUID As String) As Boolean
    ''' <summary>
    ''' The job list travels as a serialized List(Of JobFileData), so JobFileData must be
    ''' serializable by the data contract serializer for the call to succeed.
    ''' </summary>
    <OperationContract()> Function SendNestedJobList(JobGUID As String, objJobFileData As List(Of JobFileData), LocalProcessing As Boolean, ZALRELIOSerial As String) As ReturnValue
    <OperationContract()> Function NotifyOfVecFileWatchStarted(psJobFileName As String) As Boolean
    <OperationContract()> Function NotifyOfCLSFileWatchStarted(psJobFileName As String) As Boolean
    <OperationContract()> Function NotifyOfSTKFileWatchStarted(psJobFileName As String) As Boolean
    <OperationContract()> Function NotifyOfJobFileWatchStarted(psJobFileName As String) As Boolean

    ''' <summary>
    ''' The Vec and CLS creation notices also carry the nest job name. The job file and results
    ''' notices take only a file name.
    ''' </summary>
    <OperationContract()> Function NotifyOfVecFileCreation(psVecFileName As String, psNestJob As String) As Boolean
    <OperationContract()> Function NotifyOfCLSFileCreation(psCLSFileName As String, psNestJob As String) As Boolean
    <OperationContract()> Function NotifyOfJobFileCreation(psJobFileName As String) As Boolean
    <OperationContract()> Function NotifyOfNestResultsReturn(psJobFileName As String) As Boolean

    ''' <summary>
    ''' This is request-reply with no return value, so the client still waits for the service's
    ''' reply before continuing.
    ''' </summary>
    <OperationContract()> Sub RestartAutomationApplication()

End Interface

''' <summary>
''' Every callback here is one-way except ReturnString, so the service can raise them without
''' waiting on the client.
''' </summary>
Public Interface IWCFCloudNestCallbacks

    <OperationContract(IsOneWay:=True)> Sub HostInitiatedShutdown()
    <OperationContract(IsOneWay:=True)> Sub JobResultReturn(sJobName As String)
    <OperationContract(IsOneWay:=True)> Sub JobFileCreationDetected(sJobFileName As String)
    <OperationContract(IsOneWay:=True)> Sub VecFileCreationDetected(sVecFile As String, sNestJob As String)
    <OperationContract(IsOneWay:=True)> Sub STKFileCreationDetected(sSTKFile As String, sNestJob As String)
    <OperationContract(IsOneWay:=True)> Sub LocalJobSentToNestProcessor(sNestJob As String, sLocalPath As String, sDestPath As String, sFoldername As String, sArgList As String)
    <OperationContract(IsOneWay:=True)> Sub RemoteJobSentToNestProcessor(sJobName As String)
    <OperationContract(IsOneWay:=True)> Sub NestJobFinished(sNestJob As String)
    <OperationContract(IsOneWay:=True)> Sub CLSFileCreationDetected(sVecFile As String, sNestJob As String)
    <OperationContract(IsOneWay:=True)> Sub WebServiceIsAvailable(WebServiceStatus As Boolean)
    <OperationContract(IsOneWay:=True)> Sub RestartAutomation()
    <OperationContract(IsOneWay:=True)> Sub HeartBeatReceived()
    <OperationContract(IsOneWay:=True)> Sub ContactReceived(userMessage As String)
    <OperationContract(IsOneWay:=True)> Sub SendingErrorData(sMessage As String)
    <OperationContract(IsOneWay:=True)> Sub SendingMessage(sMessage As String)
    <OperationContract(IsOneWay:=True)> Sub ContactConfirmed(bConfirmed As Boolean)
    <OperationContract()> Function ReturnString(psInputString As String) As String

End Interface
