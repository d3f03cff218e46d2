' Runs a WCF service on a local named pipe with a duplex callback contract, so one object both
' receives client calls and sends commands back to that client. Inbound IWCFAutoCIM operations
' land in private methods that only re-raise them as public _Forwarder events, so owning code
' reacts by handling events. Outbound traffic goes through public wrappers that use the callback
' channel captured in AttemptContact. When no channel is held or Connected is False, each wrapper
' does nothing, returns a default (an empty list, an empty string, a new object or Nothing) or
' throws. Contact runs in order: AttemptContact, then a 250 ms one-shot timer, then a background
' task that confirms contact and raises the connection-active event.
Imports drareDex.ServiceDataContracts
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Security.Cryptography
Imports System.ServiceModel.Security

''' <summary>
''' The host is built with Me as its service instance, so one object serves every client connection
''' and CallbackCommands is shared by all of them; each successful AttemptContact replaces it with
''' the latest caller's channel.
''' </summary>
Public Class AutoCIMHost
    Inherits BravinorWCFHost
    Implements IWCFAutoCIM

    ''' <summary>
    ''' CType accepts any integer for psConcurrencyMode, including one that matches no defined
    ''' ConcurrencyModeEnum member, and passes it to the base unchanged.
    ''' </summary>
    Public Sub New(Optional ByVal serviceChannel As String = "net.pipe://localhost/AutoCIM/AutoCIM",
                   Optional ByVal psConcurrencyMode As Integer = 0)

        MyBase.New(serviceChannel, "AutoCIM", CType(psConcurrencyMode, ConcurrencyModeEnum))

        ' This must come before InitializeHost, which reads hostServiceChannel for both the base
        ' address and the endpoint address.
        hostServiceChannel = serviceChannel
        InitializeHost()
    End Sub

    Public Overrides Sub InitializeHost()
        ' Passing an existing object rather than a type makes this a singleton host; the base
        ' address is the same URI that the endpoint uses below.
        WCFHost = New System.ServiceModel.ServiceHost(Me, New Uri() {New Uri(hostServiceChannel)})
        ' SecurityMode None turns off transport security on the pipe; a named-pipe binding only
        ' accepts callers on the same machine.
        Dim mybind As New NetNamedPipeBinding(NetNamedPipeSecurityMode.None)

        ' All four timeouts are set to 30 minutes, so a long call or a quiet session is not
        ' dropped sooner; ReceiveTimeout also sets how long an idle session stays open.
        mybind.OpenTimeout = New TimeSpan(0, 30, 0)
        mybind.CloseTimeout = New TimeSpan(0, 30, 0)
        mybind.SendTimeout = New TimeSpan(0, 30, 0)
        mybind.ReceiveTimeout = New TimeSpan(0, 30, 0)

        WCFHost.AddServiceEndpoint(GetType(IWCFAutoCIM), mybind, hostServiceChannel)
    End Sub

    ''' <summary>
    ''' Written by AttemptContact; every outbound wrapper checks it together with Connected before
    ''' calling through it.
    ''' </summary>
    Public CallbackCommands As IWCFAutoCIMCallbacks

    ''' <summary>
    ''' OperationContext.Current is only set while a WCF operation is being dispatched, so this
    ''' works only when reached from a client call. Outside one, Current is Nothing and the call
    ''' throws; the catch then marks the host disconnected, raises the inactive event and returns
    ''' False.
    ''' </summary>
    Protected Overrides Function AttemptContact() As Boolean
        Try
            CallbackCommands = OperationContext.Current.GetCallbackChannel(Of IWCFAutoCIMCallbacks)()
            WCFTransport.KeepCallbackOperations(CallbackCommands)
            Connected = True

            ' The 250 ms delay lets this method return True to the client before ContactConfirmed
            ' is sent back; the timer's Elapsed handler sends that callback.
            tmAttemptContactCallBackTimer.Interval = 250
            tmAttemptContactCallBackTimer.Start()

            Return True
        Catch ex As Exception
            Connected = False
            RaiseConnectionInactiveEvent()

            Return False
        End Try
    End Function

    ''' <summary>
    ''' A Timers.Timer has AutoReset on by default, so the Elapsed handler stops it to make each
    ''' start fire only once; Elapsed runs on a thread-pool thread.
    ''' </summary>
    Private WithEvents tmAttemptContactCallBackTimer As New Timers.Timer

    Public Overrides Function StopWCFTransmitter() As Boolean


        ' The shutdown notice has to go out before the base class stops the host, because the
        ' channel cannot be used after that. If this callback throws (the client has gone), the
        ' exception is ignored and the base stop still runs.
        If CallbackCommands IsNot Nothing And Connected = True Then

            Try
                CallbackCommands.HostInitiatedShutdown()
            Catch ex As Exception
            End Try

        End If
        ' The base result is returned whether or not the shutdown notice reached the client.
        Return MyBase.StopWCFTransmitter
    End Function
    ''' <summary>
    ''' Task.Run keeps the callbacks off the timer thread. If ContactConfirmed or SendingMessage
    ''' throws, the remaining steps are skipped, including RaiseConnectionActiveEvent. The error is
    ''' not reported, and Connected stays True as AttemptContact set it.
    ''' </summary>
    Private Sub InitializeCallBackChannel()
        Task.Run(Function()

                     Try
                         CallbackCommands.ContactConfirmed(True)
                         CallbackCommands.SendingMessage("AUTOCIM SERVER RESPONSE")
                         RaiseConnectionActiveEvent()

                     Catch ex As Exception

                     End Try
                     ' This only gives the lambda a result; the task is discarded and nothing
                     ' reads it.
                     Return True
                 End Function)
    End Sub
    Private Sub tmAttemptContactCallBackTimer_Elapsed(sender As Object, e As Timers.ElapsedEventArgs) Handles tmAttemptContactCallBackTimer.Elapsed
        tmAttemptContactCallBackTimer.Stop()

        InitializeCallBackChannel()

    End Sub

    ''' <summary>
    ''' This wrapper and those below call through only when a channel is held and Connected is True;
    ''' otherwise they silently do nothing. An exception thrown by the callback itself reaches the
    ''' caller. The guard uses And, so both sides are evaluated, which is harmless here because
    ''' Connected does not depend on CallbackCommands.
    ''' </summary>
    Public Sub SendMessage(ByVal message As String)


        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.SendingMessage(message)

        End If

    End Sub

    Public Sub SendErrorData(ByVal message As String)
        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.SendingErrorData(message)

        End If
    End Sub

    Public Sub AutoCIMIsShuttingDown()
        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.AutoCIM_Is_Shutting_Down()

        End If
    End Sub

    Public Sub AutoCIMStatus(ByVal status As String)
        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.AutoCIMStatus(status)

        End If
    End Sub

    Public Sub GetConfigurationInfo()

        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.GetConfigurationInfo()

        End If
    End Sub

    Public Sub JobStarted()

        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.JobStarted()

        End If

    End Sub

    Public Sub JobError(ByVal errorMsg As String)
        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.JobError(errorMsg)

        End If

    End Sub

    Public Sub IsMaster()

        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.IsMaster()

        End If

    End Sub

    ''' <summary>
    ''' When disconnected, this returns an empty list, so callers cannot tell "not connected" apart
    ''' from "no statistics".
    ''' </summary>
    Public Function GetNodeStatistics() As List(Of String)
        If CallbackCommands IsNot Nothing And Connected = True Then

            Return CallbackCommands.GetNodeStatistics()

        End If

        Return New List(Of String)

    End Function

    Public Sub GetSystemHealth()

        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.GetSystemHealth()

        End If

    End Sub

    Public Sub MasterOverride()
        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.IsMaster()

        End If
    End Sub

    Public Sub MoveJobToPriorityQueue(ByVal JobGUID As String)

        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.MoveToPriorityQueue(JobGUID)

        End If
    End Sub

    Public Sub MoveJobToStandardQueue(ByVal JobGUID As String)

        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.MoveToStandardQueue(JobGUID)

        End If
    End Sub

    Public Sub RemoveJobStandardQueue(primGUID As String)
        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.RemoveJobStandardQueue(primGUID)

        End If
    End Sub

    Public Sub RemoveJobPriorityQueue(primGUID As String)
        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.RemoveJobPriorityQueue(primGUID)

        End If
    End Sub

    Public Sub JobFinish(JobPass As Boolean, JobGUID As String, EndNotes As String, QueueGUID As String)


        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.JobFinish(JobPass, JobGUID, EndNotes, QueueGUID)

        End If
    End Sub

    ''' <summary>
    ''' All eight settings are forwarded in the same order as the parameters, including the account
    ''' password as plain text over the unsecured pipe.
    ''' </summary>
    Public Sub UpdateDatabaseGlobalSettings(bEnableEmailNotification As Boolean,
                              ByVal sSendingAddress As String,
                              ByVal sAccountPassword As String,
                              ByVal sSMPTHost As String,
                              ByVal sSMTPPort As String,
                              ByVal bUseSSL As Boolean,
                              ByVal sEmailList As String,
                              ByVal sDefaultFailedFilesLocation As String)


        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.UpdateDatabaseGlobalSettings(bEnableEmailNotification, sSendingAddress, sAccountPassword, sSMPTHost, sSMTPPort, bUseSSL, sEmailList, sDefaultFailedFilesLocation)

        End If
    End Sub

    ''' <summary>
    ''' When disconnected, this returns an empty string instead of a value from the client.
    ''' </summary>
    Public Function AddConfigToDatabase(ByVal NewConfig As DC_Configuration) As String


        If CallbackCommands IsNot Nothing And Connected = True Then

            Return CallbackCommands.AddConfigToDatabase(NewConfig)

        End If
        Return ""

    End Function

    Public Sub UpdateConfiguration(ByVal UpdateConfig As DC_Configuration, ByVal UpdateMachines As DC_MachineLists)

        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.UpdateConfiguration(UpdateConfig, UpdateMachines)

        End If
    End Sub

    Public Sub DeleteConfiguration(DeleteConfigGUID As String, DeleteMachineGUIDs As List(Of String))


        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.DeleteConfiguration(DeleteConfigGUID, DeleteMachineGUIDs)

        End If
    End Sub
    Public Sub DeleteMachine(DeleteMachineGUID As String)
        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.DeleteMachine(DeleteMachineGUID)

        End If
    End Sub
    ''' <summary>
    ''' When disconnected, this returns a freshly constructed DC_Configuration rather than Nothing,
    ''' so callers must check its contents and not test for Nothing.
    ''' </summary>
    Public Function GetConfigurationFromDatabaseWithGUID(ByVal configGUID As String) As DC_Configuration
        If CallbackCommands IsNot Nothing And Connected = True Then

            Return CallbackCommands.GetConfigurationFromDatabaseWithGUID(configGUID)

        End If
        Return New DC_Configuration

    End Function

    Public Function GetMachinesFromDatabaseWithGUID(ByVal machineGUID As String) As DC_MachineLists

        If CallbackCommands IsNot Nothing And Connected = True Then

            Return CallbackCommands.GetMachinesFromDatabaseWithGUID(machineGUID)

        End If
        Return New DC_MachineLists


    End Function

    Public Function GetConfigurationsFromDatabase() As DC_ConfigurationLists
        If CallbackCommands IsNot Nothing And Connected = True Then

            Return CallbackCommands.GetConfigurationsFromDatabase()

        End If
        Return New DC_ConfigurationLists
    End Function

    Public Function GetMachinesFromDatabase() As DC_MachineLists
        If CallbackCommands IsNot Nothing And Connected = True Then

            Return CallbackCommands.GetMachinesFromDatabase()

        End If
        Return New DC_MachineLists

    End Function

    Public Function GetNodeRegistersFromDatabase() As DC_NodeRegisterList
        If CallbackCommands IsNot Nothing And Connected = True Then

            Return CallbackCommands.GetNodeRegistersFromDatabase()

        End If
        Return New DC_NodeRegisterList

    End Function


    Public Function GetLocalNodeSettings() As DC_NodeRegister
        If CallbackCommands IsNot Nothing And Connected = True Then

            Return CallbackCommands.GetLocalNodeSettings()

        End If
        Return New DC_NodeRegister

    End Function

    ''' <summary>
    ''' Unlike the other getters, this throws CommunicationException when disconnected rather than
    ''' returning an empty object, so callers must catch it.
    ''' </summary>
    Public Function GetGlobalSettingsFromDatabase() As DC_GlobalSettings
        If CallbackCommands IsNot Nothing And Connected = True Then

            Return CallbackCommands.GetGlobalSettingsFromDatabase()

        End If
        Throw New CommunicationException("The AutoCIM client is not connected.")
    End Function

    ''' <summary>
    ''' When disconnected, this returns Nothing, not an empty string as AddConfigToDatabase does.
    ''' </summary>
    Public Function GetLocalNodeGUID() As String
        If CallbackCommands IsNot Nothing And Connected = True Then

            Return CallbackCommands.GetLocalNodeGUID()

        End If
        Return Nothing
    End Function

    Public Sub SaveNodeSettings(ByVal NodeSettings As DC_NodeRegisterList)
        If CallbackCommands IsNot Nothing And Connected = True Then

            CallbackCommands.SaveNodeSettings(NodeSettings)

        End If
    End Sub


    ''' <summary>
    ''' Each inbound contract method from here on is private and reached through IWCFAutoCIM by the
    ''' client. It raises its _Forwarder event with the same arguments on the thread dispatching the
    ''' WCF call, so a slow handler holds that call open. With no handler attached, the call does
    ''' nothing.
    ''' </summary>
    Public Event ProcessJob_Forwarder(ByVal objJobRecord As DC_JobRecord, ByVal objJobConfig As DC_Configuration, ByVal objMachines As DC_MachineLists)
    Private Sub ProcessJob(ByVal objJobrecord As DC_JobRecord, ByVal objJobConfig As DC_Configuration, ByVal objMachines As DC_MachineLists) Implements IWCFAutoCIM.ProcessJob
        RaiseEvent ProcessJob_Forwarder(objJobrecord, objJobConfig, objMachines)
    End Sub


    Public Event SetConfiguration_Forwarder(ByVal psJobFolder As String)
    Private Sub SetConfiguration(ByVal jobFolder As String) Implements IWCFAutoCIM.SetConfiguration
        RaiseEvent SetConfiguration_Forwarder(jobFolder)
    End Sub
    Public Event SetNodeType_Forwarder(ByVal psJobFolder As String)
    Private Sub SetNodeType(ByVal NodeType As String) Implements IWCFAutoCIM.SetNodeType
        RaiseEvent SetNodeType_Forwarder(NodeType)
    End Sub

    Public Event PublishStandardQueue_Forwarder(ByVal StandardQueueList As DC_Lists)
    Private Sub PublishStandardQueueList(ByVal StandardQueueList As DC_Lists) Implements IWCFAutoCIM.PublishStandardQueueList
        RaiseEvent PublishStandardQueue_Forwarder(StandardQueueList)
    End Sub

    Public Event PublishPriorityQueue_Forwarder(ByVal PriorityQueueList As DC_Lists)
    Private Sub PublishPriorityQueueList(ByVal PriorityQueueList As DC_Lists) Implements IWCFAutoCIM.PublishPriorityQueueList
        RaiseEvent PublishPriorityQueue_Forwarder(PriorityQueueList)
    End Sub
    Public Event PublishFailedJobList_Forwarder(ByVal FailedJobList As DC_Lists)
    Private Sub PublishFailedJobList(ByVal FailedJobList As DC_Lists) Implements IWCFAutoCIM.PublishFailedJobList
        RaiseEvent PublishFailedJobList_Forwarder(FailedJobList)
    End Sub

    Public Event MoveToPriorityQueue_Forwarder(ByVal JobGUID As String)
    Private Sub MoveToPriorityQueue(ByVal JobGUID As String) Implements IWCFAutoCIM.MoveToPriorityQueue
        RaiseEvent MoveToPriorityQueue_Forwarder(JobGUID)
    End Sub
    Public Event MoveToStandardQueue_Forwarder(ByVal JobGUID As String)
    Private Sub MoveToStandardQueue(ByVal JobGUID As String) Implements IWCFAutoCIM.MoveToStandardQueue
        RaiseEvent MoveToStandardQueue_Forwarder(JobGUID)
    End Sub
    ''' <summary>
    ''' PercentUsed and TotalCDrive are passed on exactly as received, with no range check.
    ''' </summary>
    Public Event CDriveData_Forwarder(ByVal PercentUsed As Integer, ByVal TotalCDrive As Integer)
    Private Sub CDriveData(ByVal PercentUsed As Integer, ByVal TotalCDrive As Integer) Implements IWCFAutoCIM.CDriveData
        RaiseEvent CDriveData_Forwarder(PercentUsed, TotalCDrive)
    End Sub
    Public Event CPUUsageData_Forwarder(ByVal CPUUsage As Integer)
    Private Sub CPUUsageData(ByVal CPUUsage As Integer) Implements IWCFAutoCIM.CPUUsageData
        RaiseEvent CPUUsageData_Forwarder(CPUUsage)
    End Sub
    Public Event MemoryUsageData_Forwarder(ByVal MemoryUsage As Integer)
    Private Sub MemoryUsageData(ByVal MemoryUsage As Integer) Implements IWCFAutoCIM.MemoryUsageData
        RaiseEvent MemoryUsageData_Forwarder(MemoryUsage)
    End Sub

    Public Event SendLocalNodeJobTypetoAutoCIM_Forwarder(ByVal JobType As String)
    Private Sub SendLocalNodeJobTypetoAutoCIM(ByVal JobType As String) Implements IWCFAutoCIM.SendLocalNodeJobTypetoAutoCIM
        RaiseEvent SendLocalNodeJobTypetoAutoCIM_Forwarder(JobType)
    End Sub
    Public Event SendLast10JobstoAutoCIM_Forwarder(ByVal Last10Jobs As DC_JobLists)
    Private Sub SendLast10JobstoAutoCIM(ByVal Last10Jobs As DC_JobLists) Implements IWCFAutoCIM.SendLast10JobstoAutoCIM
        RaiseEvent SendLast10JobstoAutoCIM_Forwarder(Last10Jobs)
    End Sub
    Public Event SendLast24HourJobstoAutoCIM_Forwarder(ByVal Last24HourJobs As DC_JobLists)
    Private Sub SendLast24HourJobstoAutoCIM(ByVal Last24HourJobs As DC_JobLists) Implements IWCFAutoCIM.SendLast24HourJobstoAutoCIM
        RaiseEvent SendLast24HourJobstoAutoCIM_Forwarder(Last24HourJobs)
    End Sub
    Public Event NodeRegisterRecordCreated_Forwarder(ByVal psNodeData As DC_NodeRegister)
    Private Sub NodeRegisterRecordCreated(ByVal psNodeData As DC_NodeRegister) Implements IWCFAutoCIM.NodeRegisterRecordCreated
        RaiseEvent NodeRegisterRecordCreated_Forwarder(psNodeData)
    End Sub
    Public Event NodeRegisterRecordUpdated_Forwarder(ByVal psNodeData As DC_NodeRegister)
    Private Sub NodeRegisterRecordUpdated(ByVal psNodeData As DC_NodeRegister) Implements IWCFAutoCIM.NodeRegisterRecordUpdated
        RaiseEvent NodeRegisterRecordUpdated_Forwarder(psNodeData)
    End Sub

    ''' <summary>
    ''' The parameterless events only signal that a condition was reported; they carry no data.
    ''' </summary>
    Public Event MultipleNodeNamesExist_Forwarder()
    Private Sub MultipleNodeNamesExist() Implements IWCFAutoCIM.MultipleNodeNamesExist
        RaiseEvent MultipleNodeNamesExist_Forwarder()
    End Sub

    Public Event MultipleMasterNodesExist_Forwarder()
    Private Sub MultipleMasterNodesExist() Implements IWCFAutoCIM.MultipleMasterNodesExist
        RaiseEvent MultipleMasterNodesExist_Forwarder()
    End Sub

    Public Event NodeNameDoesNotMatchComputerName_Forwarder()
    Private Sub NodeNameDoesNotMatchComputerName() Implements IWCFAutoCIM.NodeNameDoesNotMatchComputerName
        RaiseEvent NodeNameDoesNotMatchComputerName_Forwarder()
    End Sub

    Private Sub NodeIDDoesNotMatchDB() Implements IWCFAutoCIM.NodeIDDoesNotMatchDB
        RaiseEvent MultipleNodeNamesExist_Forwarder()
    End Sub

    Public Event MasterNodeNotDetected_Forwarder()
    Private Sub MasterNodeNotDetected() Implements IWCFAutoCIM.MasterNodeNotDetected
        RaiseEvent MasterNodeNotDetected_Forwarder()
    End Sub
    Public Event MasterNodeDetected_Forwarder()
    Private Sub MasterNodeDetected() Implements IWCFAutoCIM.MasterNodeDetected
        RaiseEvent MasterNodeDetected_Forwarder()
    End Sub

    ''' <summary>
    ''' The status value is forwarded unchanged; nothing here checks that it is a defined
    ''' NodeStatusEnum member.
    ''' </summary>
    Public Event WindowsServiceStatus_Forwarder(ByVal psStatus As NodeStatusEnum)
    Private Sub WindowsServiceStatus(ByVal psStatus As NodeStatusEnum) Implements IWCFAutoCIM.WindowsServiceStatus
        RaiseEvent WindowsServiceStatus_Forwarder(psStatus)
    End Sub

    Public Event SubordinateNodeHealthData_Forwarder(CPUUsage As Integer, MemoryUsage As Integer, CDriveUsage As Integer, TotalCDrive As Integer, SubNodeNumber As Integer, NodeName As String)
    ''' <summary>
    ''' Unlike the other inbound methods, this one is Public, so local code can call it directly as
    ''' well as through the contract; either way, it raises the event on the calling thread.
    ''' </summary>
    Public Sub SubordinateNodeHealthData(CPUUsage As Integer, MemoryUsage As Integer, CDriveUsage As Integer, TotalCDrive As Integer, ByVal SubNodeNumber As Integer, NodeName As String) Implements IWCFAutoCIM.SubordinateNodeHealthData
        RaiseEvent SubordinateNodeHealthData_Forwarder(CPUUsage, MemoryUsage, CDriveUsage, TotalCDrive, SubNodeNumber, NodeName)
    End Sub
End Class
