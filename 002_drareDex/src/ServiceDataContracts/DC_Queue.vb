Imports System.Runtime.Serialization
Namespace ServiceDataContracts
''' <summary>
''' Member names are the wire names; renaming a property breaks peers built against the old
''' contract.
''' </summary>
<DataContract()>
Public Class DC_Queue

    <DataMember()>
    Public Property primGUID As String      ' GUID of this job instance
    <DataMember()>
    Public Property JobGUID As String       ' GUID of the job as defined by this system
    <DataMember()>
    Public Property Position As Integer     ' position in the queue
    <DataMember()>
    Public Property EnteredQueueDateTime As Date
    <DataMember()>
    Public Property JobTypeGUID As String
    <DataMember()>
    Public Property JobName As String


End Class
End Namespace
