' Hosts a WCF service on a named pipe that takes automation job requests from one client,
' re-raises them as .NET events, and sends progress, status and results back through that client's
' callback channel. A client's AttemptContact call captures its callback channel and starts a 250
' ms timer. When the timer elapses, InitializeCallBackChannel marks the host Connected and
' confirms contact. Every outgoing method shares CallbackCommands and Connected and sends nothing
' until both are set. Incoming RunAutomationJob and TestAutomation calls are flattened into six
' parallel string lists and forwarded through RunAutomationJob_Forwarder.
Imports drareDex.ServiceDataContracts
Imports System.Timers
Public Class AutomationHost
        Inherits BravinorWCFHost
        Implements IWCFAutomation

        ''' <summary>
        ''' Replaced on every AttemptContact, so only the client that made contact most recently
        ''' receives callbacks.
        ''' </summary>
        Public CallbackCommands As IWCFAutomationCallbacks
        Public Event AutomationTest()
        Public Event StopAutomationJob(ByVal sFailMessage As String, ByVal pbInfrastructureFail As Boolean)
        ''' <summary>
        ''' The six lists are built side by side with one entry per job, so index i of every list
        ''' describes job i.
        ''' </summary>
        Public Event RunAutomationJob_Forwarder(ByVal CSVFileLocation As List(Of String), ByVal CSVImportTemplate As List(Of String), ByVal JobTemplate As List(Of String), ByVal DeleteJobs As List(Of String), ByVal NCCodeLocation As List(Of String), ByVal DataBaseName As List(Of String))


        ''' <summary>
        ''' Used as a one-shot: AttemptContact sets the interval and starts it, and the Elapsed
        ''' handler stops it before doing any work.
        ''' </summary>
        Private WithEvents tmAttemptContactCallBackTimer As New Timers.Timer
        Private WithEvents stopWcfTimer As New Timers.Timer

        ''' <summary>
        ''' The same address serves as both the base address and the endpoint address in
        ''' InitializeHost.
        ''' </summary>
        Public Sub New(Optional serviceChannel As String = "net.pipe://localhost/Automation/123456789")
            MyBase.New(serviceChannel, "Automation", ServiceDataContracts.ConcurrencyModeEnum.Concurrency_Mode_Default)
            Me.hostServiceChannel = serviceChannel
        End Sub
        ''' <summary>
        ''' Only AutomationReadyStatus(True) sets this, and nothing here resets it to False.
        ''' </summary>
        Public Property AutomationReady As Boolean = False
        Public Overrides Sub InitializeHost()

            ' Passing Me makes this object the single service instance, so every client call runs
            ' on it and shares its fields.
            Me.WCFHost = New ServiceModel.ServiceHost(Me, New Uri() {New Uri(Me.hostServiceChannel)})
            ' The pipe binding is created with security mode None.
            Dim tcpBinding_Service As New NetNamedPipeBinding(ServiceModel.NetNamedPipeSecurityMode.None)

            ' TimeSpan(0, 30, 0) means 0 hours, 30 minutes and 0 seconds, applied to all four
            ' timeouts.
            tcpBinding_Service.OpenTimeout = New System.TimeSpan(0, 30, 0)
            tcpBinding_Service.CloseTimeout = New System.TimeSpan(0, 30, 0)
            tcpBinding_Service.SendTimeout = New System.TimeSpan(0, 30, 0)
            tcpBinding_Service.ReceiveTimeout = New System.TimeSpan(0, 30, 0)



            Me.WCFHost.AddServiceEndpoint(GetType(IWCFAutomation), tcpBinding_Service, Me.hostServiceChannel)

        End Sub
        Protected Overrides Function AttemptContact() As Boolean
            ' OperationContext.Current is set only while a service operation runs, so this must be
            ' called from inside an incoming call. It sits outside the Try, so a failure here
            ' reaches the caller instead of returning False.
            Me.CallbackCommands = System.ServiceModel.OperationContext.Current.GetCallbackChannel(Of IWCFAutomationCallbacks)
            Try

                ' The confirmation callbacks are sent 250 ms later on the timer's thread, after
                ' this operation has returned, rather than from inside the incoming call.
                Me.tmAttemptContactCallBackTimer.Interval = 250
                Me.tmAttemptContactCallBackTimer.Start()

                Return True
            Catch ex As Exception
                Me.Connected = False
                Me.RaiseConnectionInactiveEvent()
                Return False

            End Try

        End Function
        Public Overrides Function StopWCFTransmitter() As Boolean

            Try
                ' The client is told of the shutdown before the base class closes the host. Any
                ' error is ignored so that the base shutdown still runs.
                If Not Me.CallbackCommands Is Nothing And Me.Connected Then
                    Me.CallbackCommands.HostInitiatedShutdown()
                End If
            Catch ex As Exception

            End Try
            Return MyBase.StopWCFTransmitter


        End Function
        ''' <summary>
        ''' Each send method here follows the same pattern: it sends nothing until contact is
        ''' established and swallows callback errors, so a lost client never breaks the caller.
        ''' </summary>
        Public Sub SendMessage(message As String)

            Try

                If Not Me.CallbackCommands Is Nothing And Me.Connected Then

                    Me.CallbackCommands.SendingMessage(message)

                End If

            Catch ex As Exception


            End Try

        End Sub


        Public Sub SendAutomationExceptionData(sExceptionData As String)

            Try

                If Not Me.CallbackCommands Is Nothing And Me.Connected Then

                    Me.CallbackCommands.SendingAutomationExceptionData(sExceptionData)

                End If

            Catch ex As Exception


            End Try

        End Sub


        Public Sub SendErrorData(message As String)

            Try

                If Not Me.CallbackCommands Is Nothing And Me.Connected Then

                    Me.CallbackCommands.SendingErrorData(message)

                End If

            Catch ex As Exception


            End Try

        End Sub
        ''' <summary>
        ''' Forwards to the client's UpdateACIMProgress callback.
        ''' </summary>
        Public Sub UpdateZALRELIOProgress(dProgress As Double, sProgress As String, sStatusMessage As String)
            Try

                If Not Me.CallbackCommands Is Nothing And Me.Connected Then
                    Me.CallbackCommands.UpdateACIMProgress(dProgress, sProgress, sStatusMessage)

                End If

            Catch ex As Exception


            End Try
        End Sub

        ''' <summary>
        ''' Automation_CurrentJob and Automation_TotalJobs are passed through unchanged to
        ''' UpdateACIMTotalProgress.
        ''' </summary>
        Public Sub UpdateZALRELIOTotalProgress(dProgress As Double, sProcess As String, Automation_CurrentJob As Integer, Automation_TotalJobs As Integer)
            Try

                If Not Me.CallbackCommands Is Nothing And Me.Connected Then
                    Me.CallbackCommands.UpdateACIMTotalProgress(dProgress, sProcess, Automation_CurrentJob, Automation_TotalJobs)

                End If

            Catch ex As Exception

            End Try
        End Sub


        Public Sub AutomationCommMessage(message As String)

            Try

                If Not Me.CallbackCommands Is Nothing And Me.Connected Then

                    Me.CallbackCommands.AutomationCommMessage(message)

                End If

            Catch ex As Exception


            End Try

        End Sub

        Public Sub SendAutoCIMStatusMessage(message As String)


            Try

                If Not Me.CallbackCommands Is Nothing And Me.Connected Then

                    Me.CallbackCommands.SendAutoCIMStatusMessage(message)

                End If

            Catch ex As Exception


            End Try

        End Sub

        Public Sub AutomationJobFinish(JobPass As Boolean, FailureNotes As String, bInfrastructureFail As Boolean)


            Try

                If Not Me.CallbackCommands Is Nothing And Me.Connected Then

                    Me.CallbackCommands.AutomationJobFinish(JobPass, FailureNotes, bInfrastructureFail)

                End If

            Catch ex As Exception


            End Try


        End Sub
        Public Sub AutomationReadyStatus(status As Boolean)
            Try

                If Not Me.CallbackCommands Is Nothing And Me.Connected Then

                    Me.CallbackCommands.AutomationReadyStatus(status)

                End If

                ' Skipped if the callback throws, so the flag is latched only when the send
                ' succeeds or no client is connected. A False status never clears it.
                If status Then
                    Me.AutomationReady = True
                End If
            Catch ex As Exception


            End Try
        End Sub
        Public Sub SendAutomationOutputFoldertoACIM(outputfolder As String)
            Try

                If Not Me.CallbackCommands Is Nothing And Me.Connected Then

                    Me.CallbackCommands.SendAutomationOutputFoldertoACIM(outputfolder)

                End If

            Catch ex As Exception


            End Try
        End Sub
        ''' <summary>
        ''' Builds a single-job request in which only the CSV location comes from the caller. The
        ''' import template comes from app properties, and the job template, NC code location and
        ''' database name are fixed values.
        ''' </summary>
        Private Sub AutomationTestForward(AutomationJobFileLocation As String) Implements IWCFAutomation.TestAutomation

            Dim CSVFileLocList As New List(Of String)
            Dim impTemplateList As New List(Of String)
            Dim jobTemplateList As New List(Of String)
            Dim DeleteJobsList As New List(Of String)
            Dim NCCodeLocList As New List(Of String)
            Dim DatabaseNameList As New List(Of String)


            CSVFileLocList.Add(AutomationJobFileLocation)
            impTemplateList.Add(bsAppProperties.ZALRELIOTemplate)
            jobTemplateList.Add("N-0112868-N1")
            ' "2" when Global_DeleteJobs is True and "0" otherwise, the same rule
            ' RunAutomationForwarder uses per job.
            If bsAppProperties.Global_DeleteJobs = True Then
                DeleteJobsList.Add("2")
            Else
                DeleteJobsList.Add("0")
            End If

            NCCodeLocList.Add("C:\HMI_Test")
            DatabaseNameList.Add("HMI_Test")

            RaiseEvent RunAutomationJob_Forwarder(CSVFileLocList, impTemplateList, jobTemplateList, DeleteJobsList, NCCodeLocList, DatabaseNameList)


        End Sub
        ''' <summary>
        ''' Adds one entry per item in CSVFiles. The job template comes from Machines.MachineList at
        ''' the same zero-based position. For example, three CSV files read MachineList(0) to
        ''' MachineList(2); with only two machines, the third lookup throws and the job is reported
        ''' as failed.
        ''' </summary>
        Private Sub RunAutomationForwarder(CSVFiles As Collection, Configuration As DC_Configuration, Machines As DC_MachineLists) Implements IWCFAutomation.RunAutomationJob
            Try


                Dim CSVFileLocList As New List(Of String)
                Dim impTemplateList As New List(Of String)
                Dim jobTemplateList As New List(Of String)
                Dim DeleteJobsList As New List(Of String)
                Dim NCCodeLocList As New List(Of String)
                Dim DatabaseNameList As New List(Of String)

                Dim lCount As Integer = 0
                ' Each item is converted with CStr, so an item that cannot convert to a string
                ' also ends in the Catch.
                For Each CSVFile As Object In CSVFiles
                    CSVFileLocList.Add(CStr(CSVFile))
                    impTemplateList.Add(bsAppProperties.ZALRELIOTemplate)
                    jobTemplateList.Add(Machines.MachineList(lCount).JobTemplate)
                    If bsAppProperties.Global_DeleteJobs = True Then
                        DeleteJobsList.Add("2")
                    Else
                        DeleteJobsList.Add("0")
                    End If

                    ' Every job in one request shares the same output folder and database name
                    ' from Configuration.
                    NCCodeLocList.Add(Configuration.OutputFolder_RCO)
                    DatabaseNameList.Add(Configuration.DatabaseName)
                    lCount = lCount + 1
                Next

                ' Any exception, including one thrown by a handler of the forwarded event, is
                ' reported to the caller as a failed job through AutomationJobFinish: the operation
                ' is one-way, so a fault could not reach it. In that case the "Sent" entry is not
                ' logged.
                ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_Post_Notification("Sending Automation Jobs to Automation")
                RaiseEvent RunAutomationJob_Forwarder(CSVFileLocList, impTemplateList, jobTemplateList, DeleteJobsList, NCCodeLocList, DatabaseNameList)
                ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_Post_Notification("Sent Automation Jobs to Automation")

            Catch ex As Exception
                ' Failures reported here are always marked as non-infrastructure failures.
                Me.AutomationJobFinish(False, ex.Message, False)
            End Try


        End Sub
        ''' <summary>
        ''' Has no Try, so an exception thrown by a StopAutomationJob handler reaches the WCF
        ''' dispatcher.
        ''' </summary>
        Private Sub StopAutoJobForwarder(sFailMessage As String, pbInfrastructureFail As Boolean) Implements IWCFAutomation.StopAutomationJob
            RaiseEvent StopAutomationJob(sFailMessage, pbInfrastructureFail)
        End Sub
        Private Sub tmAttemptContactCallBackTimer_Elapsed(sender As Object, e As ElapsedEventArgs) Handles tmAttemptContactCallBackTimer.Elapsed
            ' Stopping first makes the timer fire once per AttemptContact.
            Me.tmAttemptContactCallBackTimer.Stop()
            Me.InitializeCallBackChannel()

        End Sub
        Private Sub InitializeCallBackChannel()

            ' Connected is set even when the confirmation callbacks below throw, so later sends
            ' are attempted and fail silently inside their own Try blocks.
            Me.Connected = True

            Try
                Me.CallbackCommands.ContactConfirmed(True)
                Me.CallbackCommands.SendingMessage("AUTOMATION SERVER RESPONSE")
                Me.RaiseConnectionActiveEvent()
            Catch ex As Exception


            End Try

        End Sub

        ''' <summary>
        ''' Unlike the other send methods, this one has no Try, so a failing callback raises its
        ''' exception in the caller.
        ''' </summary>
        Public Sub FailJobWithSecondShiftErrors()

            If Not Me.CallbackCommands Is Nothing And Me.Connected Then

                Me.CallbackCommands.FailJobWithSecondShiftErrors()

            End If

        End Sub
    End Class
