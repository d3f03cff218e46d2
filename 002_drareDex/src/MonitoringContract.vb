' Serializable settings record with no behaviour of its own. It carries a process ID, app GUID and
' active flag, and heartbeat transmission and polling intervals with a dead-heartbeat threshold.
' It also has message subscribe and publish flags and flags for ending the batch or automation
' when a job fails. The rest cover what to do if the process stays active after the contract ends:
' keep monitoring, terminate after a delay, or run a custom action described in text.
Imports System.Runtime.Serialization
<DataContract()>
Public Class MonitoringContract
    <DataMember>
    Public Property IsActive As Boolean
    <DataMember>
    Public Property ProcessID As Integer
    <DataMember>
    Public Property AppGUID As String
    <DataMember>
    Public Property TerminateProcess As Boolean
    <DataMember>
    Public Property RestartApplication As Boolean
    <DataMember>
    Public Property EndAutomationJob As Boolean
    <DataMember>
    Public Property HeartBeatTransmissionInterval As Integer
    <DataMember>
    Public Property HeartBeatPollingInterval As Integer
    <DataMember>
    Public Property DeadHeartBeatThreshold As Integer
    <DataMember>
    Public Property SubscribeToMessages As Boolean
    <DataMember>
    Public Property PublishMessages As Boolean
    <DataMember>
    Public Property KillBatchOnJobFail As Boolean
    <DataMember>
    Public Property ShutDownAutomationOnJobFail As Boolean
    <DataMember>
    Public Property MonitorPostContractTermination As Boolean
    <DataMember>
    Public Property TerminateIfActiveAfterContractTermination As Boolean
    <DataMember>
    Public Property DelayInAppTerminationAfterContractTermination As Integer
    <DataMember>
    Public Property CustomActionIfActiveAfterContractTermination As Boolean
    <DataMember>
    Public Property CustomActionDescriptionIfActiveAfterContractTermination As String

End Class
