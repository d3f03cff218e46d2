' Carries one job's identifiers, timing, status and progress as a data contract for
' DataContractSerializer.
Namespace ServiceDataContracts
<Runtime.Serialization.DataContract()>
Public Class DC_JobRecord
    <Runtime.Serialization.DataMember()>
    Public Property ConfigurationGUID As String
    <Runtime.Serialization.DataMember()>
    Public Property JobGUID As String
    ''' <summary>
    ''' The three timestamps are nullable, so an unset time serializes as nil and stays distinct
    ''' from DateTime.MinValue.
    ''' </summary>
    <Runtime.Serialization.DataMember()>
    Public Property CreationDateTime As Nullable(Of DateTime)
    <Runtime.Serialization.DataMember()>
    Public Property EndingDateTime As Nullable(Of DateTime)
    <Runtime.Serialization.DataMember()>
    Public Property StartingDateTime As Nullable(Of DateTime)
    <Runtime.Serialization.DataMember()>
    Public Property JobTypeGUID As String
    <Runtime.Serialization.DataMember()>
    Public Property JobName As String
    ''' <summary>
    ''' Status, FailedCount and JobProgress are plain value types, so a sender that never sets them
    ''' sends 0 rather than leaving them out.
    ''' </summary>
    <Runtime.Serialization.DataMember()>
    Public Property Status As Integer
    <Runtime.Serialization.DataMember()>
    Public Property EndingDescription As String
    <Runtime.Serialization.DataMember()>
    Public Property NodeGUID As String
    <Runtime.Serialization.DataMember()>
    Public Property FailureNotes As String
    <Runtime.Serialization.DataMember()>
    Public Property JobProgress As Single
    ''' <summary>
    ''' ParentJobGUID is a plain string, and nothing here requires it to match an existing JobGUID.
    ''' </summary>
    <Runtime.Serialization.DataMember()>
    Public Property ParentJobGUID As String
    <Runtime.Serialization.DataMember()>
    Public Property FailedCount As Integer
    <Runtime.Serialization.DataMember()>
    Public Property NodesRunOn As String
End Class
End Namespace
