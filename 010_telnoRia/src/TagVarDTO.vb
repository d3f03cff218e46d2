' Holds a tag variable's name, value and formula strings, plus the GUID of its part.
Imports System.Runtime.Serialization

Public Class TagVarDTO

    <DataMember> _
    Public Property Name As String

    <DataMember> _
    Public Property Value As String

    <DataMember> _
    Public Property Formula As String

    <DataMember> _
    Public Property PartGUID As String

End Class
