' Data contracts that carry a nest job's file inventory across the WCF service, serialized member
' by member through the DataMember attributes. JobFileData describes one job file and holds four
' typed lists of expected files. Each list entry pairs a name, a full path and a detected flag.
' ListOfJobFileData groups several jobs under one submission GUID.
Imports System.Runtime.Serialization
<DataContract()>
Public Class JobFileData
    <DataMember()>
   Public Property NestJobSubmissionGUID As String
    <DataMember()>
    Public Property JobFileFullPath As String
    <DataMember()>
    Public Property JobName As String
    ''' <summary>
    ''' No constructor creates these lists, so a new or deserialized instance can carry Nothing
    ''' until a caller assigns them.
    ''' </summary>
    <DataMember()>
    Public Property CLSInventory As List(Of CLSInventoryPerJob)
    <DataMember()>
    Public Property VecInventory As List(Of PartInventoryPerJob)
    <DataMember()>
    Public Property DWGInventory As List(Of DWGInventoryPerJob)
    <DataMember()>
    Public Property STKInventory As List(Of STKInventoryPerJob)
    ''' <summary>
    ''' The counts are stored separately, and nothing here keeps them equal to the lengths of
    ''' VecInventory or CLSInventory.
    ''' </summary>
    <DataMember()>
    Public Property VecCount As Integer
    <DataMember()>
    Public Property CLSCount As Integer
    <DataMember()>
    Public Property JobFileDetected As Boolean
    <DataMember()>
    Public Property AllVecFilesAccountedFor As Boolean
    <DataMember()>
    Public Property Commonline As Boolean
    <DataMember()>
    Public Property Bridge As Boolean
    <DataMember()>
    Public Property Skeleton As Boolean
    <DataMember()>
    Public Property ClusterNest As Boolean
End Class

<DataContract()>
Public Class ListOfJobFileData
    ''' <summary>
    ''' This is the same field as in each JobFileData, but nothing here enforces that the wrapped
    ''' entries share this GUID.
    ''' </summary>
    <DataMember()>
    Public Property NestJobSubmissionGUID As String
    <DataMember()>
    Public Property JobFileDataList As List(Of JobFileData)


End Class

<DataContract()>
Public Class PartInventoryPerJob
    <DataMember()>
    Public Property PartName As String
    <DataMember()>
    Public Property VecFileNameFullPath As String
    <DataMember()>
    Public Property VECFileDetected As Boolean
End Class

<DataContract()>
Public Class DWGInventoryPerJob
    <DataMember()>
    Public Property PartName As String
    <DataMember()>
    Public Property DWGFileNameFullPath As String
    <DataMember()>
    Public Property DWGFileDetected As Boolean
End Class

<DataContract()>
Public Class STKInventoryPerJob
    <DataMember()>
    Public Property STKName As String
    <DataMember()>
    Public Property STKFileNameFullPath As String
    <DataMember()>
    Public Property STKFileDetected As Boolean
End Class
<DataContract()>
Public Class CLSInventoryPerJob
    <DataMember()>
    Public Property CLSName As String
    <DataMember()>
    Public Property CLSFileNameFullPath As String
    <DataMember()>
    Public Property CLSFileDetected As Boolean
End Class
