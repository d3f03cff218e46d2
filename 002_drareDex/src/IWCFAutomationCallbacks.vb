' Lists the one-way and request-reply calls an automation service can make back to its client:
' contact and heartbeat signals, exception, error and status messages, readiness, step and overall
' progress, the job's finish result and output folder. Only ReturnString is request-reply. Every
' other member returns at once with no reply, so the service cannot learn from these calls whether
' the client handled them.
Imports System.ServiceModel

Public Interface IWCFAutomationCallbacks

    <OperationContract(isoneway:=True)> _
    Sub HeartBeatReceived()

    <OperationContract(isoneway:=True)> _
    Sub ContactReceived(ByVal userMessage As String)

    <OperationContract(isoneway:=True)> _
    Sub SendingAutomationExceptionData(ByVal sMessage As String)

    <OperationContract(isoneway:=True)> _
    Sub SendingErrorData(ByVal sMessage As String)

    <OperationContract(isoneway:=True)> _
    Sub SendingMessage(ByVal sMessage As String)

    <OperationContract(isoneway:=True)> _
    Sub ContactConfirmed(ByVal bConfirmed As Boolean)

    <OperationContract()> _
    Function ReturnString(ByVal psInputString As String) As String

    <OperationContract(isoneway:=True)> _
    Sub HostInitiatedShutdown()

    <OperationContract(isoneway:=True)> _
    Sub AutomationReadyStatus(ByVal bAutomationReady As Boolean)

    <OperationContract(isoneway:=True)> _
    Sub UpdateACIMProgress(ByVal dACIMProgress As Double, ByVal sACIMProgress As String, ByVal sStatusMessage As String)

    ''' <summary>
    ''' Overall progress comes with the current job number and the total job count. The receiver
    ''' therefore has both the fraction and the position in the run.
    ''' </summary>
    <OperationContract(isoneway:=True)> _
    Sub UpdateACIMTotalProgress(ByVal dProgress As Double, ByVal sProcess As String, ByVal Automation_CurrentJob As Integer, ByVal Automation_TotalJobs As Integer)

    <OperationContract(isoneway:=True)> _
    Sub AutomationCommMessage(ByVal Message As String)

    <OperationContract(isoneway:=True)> _
    Sub SendAutoCIMStatusMessage(ByVal message As String)

    ''' <summary>
    ''' The pass flag, failure notes and infrastructure flag arrive together in one one-way call.
    ''' They mirror the parameters of JobFinish on IWCFAutoCIMServer.
    ''' </summary>
    <OperationContract(isoneway:=True)> _
    Sub AutomationJobFinish(ByVal JobPassed As Boolean, ByVal FailureNotes As String, ByVal bInfrastructureFail As Boolean)

    <OperationContract(isoneway:=True)> _
    Sub SendAutomationOutputFoldertoACIM(ByVal outputfolder As String)

    <OperationContract(isoneway:=True)> _
    Sub FailJobWithSecondShiftErrors()

End Interface
