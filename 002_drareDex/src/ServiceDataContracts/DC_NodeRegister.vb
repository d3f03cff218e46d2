' Describes a registered node: its identity, check-in time, health value, queue and tool paths,
' and behaviour flags. It also holds a group of Return-prefixed status, message and value fields
' in the same contract. DC_NodeRegisterList wraps many of these records so they travel as one
' message.
Namespace ServiceDataContracts
<Runtime.Serialization.DataContract()>
Public Class DC_NodeRegister

    <Runtime.Serialization.DataMember()>
    Public Property NodeGUID As String
    <Runtime.Serialization.DataMember()>
    Public Property NodeID As String
    <Runtime.Serialization.DataMember()>
    Public Property IPAddress As String
    <Runtime.Serialization.DataMember()>
    Public Property Name As String
    ''' <summary>
    ''' Master, LastCheckIn, HealthStatus and the flags are nullable, so an unset value serializes
    ''' as nil and the receiver can tell it apart from False, 0 or DateTime.MinValue.
    ''' </summary>
    <Runtime.Serialization.DataMember()>
    Public Property Master As Nullable(Of Boolean)
    <Runtime.Serialization.DataMember()>
    Public Property LastCheckIn As Nullable(Of DateTime)
    <Runtime.Serialization.DataMember()>
    Public Property HealthStatus As Nullable(Of Decimal)
    <Runtime.Serialization.DataMember()>
    Public Property JobTypeGUID As String
    <Runtime.Serialization.DataMember()>
    Public Property SQLServerName As String
    <Runtime.Serialization.DataMember()>
    Public Property ConnectionString As String
    ''' <summary>
    ''' The queue and tool paths are plain strings with no format check here, so their shape depends
    ''' entirely on whoever fills them.
    ''' </summary>
    <Runtime.Serialization.DataMember()>
    Public Property StandardQueuePath As String
    <Runtime.Serialization.DataMember()>
    Public Property PriorityQueuePath As String
    <Runtime.Serialization.DataMember()>
    Public Property HoldQueuePath As String
    <Runtime.Serialization.DataMember()>
    Public Property SCIMDrawingsPath As String
    <Runtime.Serialization.DataMember()>
    Public Property MonitorFileSystemStandardQueue As Nullable(Of Boolean)
    <Runtime.Serialization.DataMember()>
    Public Property MonitorFileSystemPriorityQueue As Nullable(Of Boolean)
    <Runtime.Serialization.DataMember()>
    Public Property MonitorFileSystemHoldQueue As Nullable(Of Boolean)
    <Runtime.Serialization.DataMember()>
    Public Property AutoCADExePath As String
    <Runtime.Serialization.DataMember()>
    Public Property ConfigFilesPath As String
    <Runtime.Serialization.DataMember()>
    Public Property ZALRELIOTemplatePath As String
    <Runtime.Serialization.DataMember()>
    Public Property DeleteJobsAfterProcessing As Nullable(Of Boolean)
    <Runtime.Serialization.DataMember()>
    Public Property RemoveOutputFromACIM As Nullable(Of Boolean)
    <Runtime.Serialization.DataMember()>
    Public Property AcceptingJobs As Nullable(Of Boolean)
    ''' <summary>
    ''' Unlike the settings above, the Return members use plain Boolean and Integer, so when a
    ''' sender leaves them unset the receiver reads False and 0, not nil.
    ''' </summary>
    <Runtime.Serialization.DataMember()>
    Public Property ReturnStatus As Boolean
    <Runtime.Serialization.DataMember()>
    Public Property ReturnStatusMessage As String
    <Runtime.Serialization.DataMember()>
    Public Property ReturnInteger As Integer
    <Runtime.Serialization.DataMember()>
    Public Property ReturnValueInteger As Integer
    <Runtime.Serialization.DataMember()>
    Public Property ReturnValueString As String
    <Runtime.Serialization.DataMember()>
    Public Property ReturnMessage As String
    <Runtime.Serialization.DataMember()>
    Public Property ReturnValueBoolean As Boolean
    <Runtime.Serialization.DataMember()>
    Public Property UNCConversion As String
End Class

<Runtime.Serialization.DataContract()>
Public Class DC_NodeRegisterList
    ''' <summary>
    ''' The New initializer runs only when the object is built in code. DataContractSerializer skips
    ''' constructors, so a deserialized message without NodeList leaves it Nothing.
    ''' </summary>
    <Runtime.Serialization.DataMember()>
    Public Property NodeList As New List(Of DC_NodeRegister)
End Class
End Namespace
