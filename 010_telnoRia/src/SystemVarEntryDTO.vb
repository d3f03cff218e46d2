' Data contract for one system variable entry tied to a job GUID, with its description, timestamp,
' status and color text.
Imports System.Runtime.Serialization

<DataContract> _
Public Class SystemVarEntryDTO

    <DataMember> _
    Public Property JobGUID As String

    <DataMember> _
    Public Property Description As String

    <DataMember> _
    Public Property Entry_Date_Time As Date

    <DataMember> _
    Public Property Status As String

    <DataMember> _
    Public Property Color As String

End Class
