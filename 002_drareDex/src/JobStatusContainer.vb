' Serializable job status report carrying a job GUID, part name, message and descriptor. It also
' has two flags asking for job termination or automation shutdown.
Imports System.Runtime.Serialization
<DataContract()>
Public Class JobStatusContainer
    <DataMember>
    Public JobGUID As String
    <DataMember>
    Public PartName As String
    <DataMember>
    Public Message As String
    <DataMember>
    Public RequiresJobTermination As Boolean
    <DataMember>
    Public RequiresAutomationShutdown As Boolean
    <DataMember>
    Public SpecialDescriptor As String
End Class
