Imports System.ServiceModel
Imports drareDex.ServiceDataContracts

''' <summary>
''' The operations of IWCFCloudNest: each is passed to the application through an event, and the
''' file and result notices are relayed to the client through its callbacks.
''' </summary>
Partial Public Class CloudNestHost

    Public Event StartJobRunEvent(ByVal psJOBGUID As String)
    Public Event TerminateJobRunEvent(ByVal psJOBGUID As String)
    Public Event NestedJobListReceived(ByVal JobGUID As String, ByVal objJobFileData As List(Of JobFileData), ByVal LocalProcessing As Boolean, ByVal ZALRELIOSerial As String)
    Public Event FileWatchStarted(ByVal psWatchType As String, ByVal psJobFileName As String)
    Public Event RestartAutomationApplicationEvent()

    ''' <summary>
    ''' Calls the base, then takes the callback channel from the current OperationContext, so it
    ''' only works while a client call is being served. Any exception leaves Connected False, raises
    ''' the inactive event and returns False.
    ''' </summary>
    Protected Overrides Function AttemptContact() As Boolean
        Try
            MyBase.AttemptContact()
            ' The Notify operations further down share CallbackCommands and return False while it
            ' is still Nothing.
            CallbackCommands = OperationContext.Current.GetCallbackChannel(Of IWCFCloudNestCallbacks)()
            ' Callbacks hang until delegate task is enqueued, release with Task.Run
            Task.Run(Function()
                         ' Exceptions from either callback are swallowed inside the task, and
                         ' AttemptContact returns True without waiting for the task to finish.
                         Try
                             CallbackCommands.ContactConfirmed(True)
                             CallbackCommands.SendingMessage("CloudNest SERVER RESPONSE")
                         Catch ex As Exception
                         End Try
                         Return True
                     End Function)
            ' Connected is set only after the task has been queued, and SuccessfulContact reports
            ' this flag.
            Connected = True
            RaiseConnectionActiveEvent()
            Return True
        Catch ex As Exception
            Connected = False
            RaiseConnectionInactiveEvent()
            Return False
        End Try
    End Function

    Private Function SuccessfulContact() As Boolean Implements IWCFCloudNest.SuccessfulContact
        Return Me.Connected
    End Function

    ''' <summary>
    ''' Returns True whether or not the application handles the event, so the client learns only
    ''' that the request arrived.
    ''' </summary>
    Private Function StartJobRun(psJOBGUID As String) As Boolean Implements IWCFCloudNest.StartJobRun
        RaiseEvent StartJobRunEvent(psJOBGUID)
        Return True
    End Function

    Private Function TerminateJobRun(psJOBGUID As String) As Boolean Implements IWCFCloudNest.TerminateJobRun
        RaiseEvent TerminateJobRunEvent(psJOBGUID)
        Return True
    End Function

    ''' <summary>
    ''' Hands the list to the application; the result says whether files came and how many (dd).
    ''' </summary>
    Private Function SendNestedJobList(JobGUID As String, objJobFileData As List(Of JobFileData), LocalProcessing As Boolean, ZALRELIOSerial As String) As ReturnValue Implements IWCFCloudNest.SendNestedJobList
        Dim result As New ReturnValue
        ' A null or empty list gives dd = 0 and ReturnStatus False, and no event is raised. A list
        ' of 3 files gives dd = 3 and ReturnStatus True. ReturnStatusMessage echoes JobGUID in
        ' both cases.
        result.dd = If(objJobFileData Is Nothing, 0, objJobFileData.Count)
        result.ReturnStatus = result.dd > 0
        result.ReturnStatusMessage = JobGUID
        If result.ReturnStatus Then RaiseEvent NestedJobListReceived(JobGUID, objJobFileData, LocalProcessing, ZALRELIOSerial)
        Return result
    End Function

    ''' <summary>
    ''' The four watch-started operations differ only in the type tag ("VEC", "CLS", "STK" or "JOB")
    ''' passed through FileWatchStarted.
    ''' </summary>
    Private Function NotifyOfVecFileWatchStarted(psJobFileName As String) As Boolean Implements IWCFCloudNest.NotifyOfVecFileWatchStarted
        RaiseEvent FileWatchStarted("VEC", psJobFileName)
        Return True
    End Function

    Private Function NotifyOfCLSFileWatchStarted(psJobFileName As String) As Boolean Implements IWCFCloudNest.NotifyOfCLSFileWatchStarted
        RaiseEvent FileWatchStarted("CLS", psJobFileName)
        Return True
    End Function

    Private Function NotifyOfSTKFileWatchStarted(psJobFileName As String) As Boolean Implements IWCFCloudNest.NotifyOfSTKFileWatchStarted
        RaiseEvent FileWatchStarted("STK", psJobFileName)
        Return True
    End Function

    Private Function NotifyOfJobFileWatchStarted(psJobFileName As String) As Boolean Implements IWCFCloudNest.NotifyOfJobFileWatchStarted
        RaiseEvent FileWatchStarted("JOB", psJobFileName)
        Return True
    End Function

    Private Function NotifyOfVecFileCreation(psVecFileName As String, psNestJob As String) As Boolean Implements IWCFCloudNest.NotifyOfVecFileCreation
        ' Returns False only when no client has made contact yet. After that, the notice goes
        ' straight to the client's callback.
        If CallbackCommands Is Nothing Then Return False
        CallbackCommands.VecFileCreationDetected(psVecFileName, psNestJob)
        Return True
    End Function

    Private Function NotifyOfCLSFileCreation(psCLSFileName As String, psNestJob As String) As Boolean Implements IWCFCloudNest.NotifyOfCLSFileCreation
        If CallbackCommands Is Nothing Then Return False
        CallbackCommands.CLSFileCreationDetected(psCLSFileName, psNestJob)
        Return True
    End Function

    Private Function NotifyOfJobFileCreation(psJobFileName As String) As Boolean Implements IWCFCloudNest.NotifyOfJobFileCreation
        If CallbackCommands Is Nothing Then Return False
        CallbackCommands.JobFileCreationDetected(psJobFileName)
        Return True
    End Function

    ''' <summary>
    ''' The nest-results notice is relayed the same way, through JobResultReturn.
    ''' </summary>
    Private Function NotifyOfNestResultsReturn(psJobFileName As String) As Boolean Implements IWCFCloudNest.NotifyOfNestResultsReturn
        If CallbackCommands Is Nothing Then Return False
        CallbackCommands.JobResultReturn(psJobFileName)
        Return True
    End Function

    Private Sub RestartAutomationApplication() Implements IWCFCloudNest.RestartAutomationApplication
        ' The application is notified first. The client is then told only if a callback channel
        ' exists, and no result goes back to the caller.
        RaiseEvent RestartAutomationApplicationEvent()
        If CallbackCommands IsNot Nothing Then CallbackCommands.RestartAutomation()
    End Sub

End Class
