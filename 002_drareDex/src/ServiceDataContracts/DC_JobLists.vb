' Wraps a list of job records so the whole collection travels as one data contract.
Namespace ServiceDataContracts
<Runtime.Serialization.DataContract()>
Public Class DC_JobLists
    <Runtime.Serialization.DataMember()>
    Public Property JobList As New List(Of DC_JobRecord)
End Class
End Namespace
