' Wraps a list of queue entries so the collection travels as one data contract.
Namespace ServiceDataContracts
<Runtime.Serialization.DataContract()>
Public Class DC_Lists
    <Runtime.Serialization.DataMember()>
    Public Property QueueList As New List(Of DC_Queue)

End Class
End Namespace
