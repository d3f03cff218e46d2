' Carries four edge allowance values, held as strings, for data-contract serialization.
Imports System.Runtime.Serialization

''' <summary>
''' Opt-in contract: any property added without DataMember is left out of serialization.
''' </summary>
<DataContract()>
Public Class MaterialEdgeAllowanceDTO

    <DataMember()>
    Public Property LEdgeAllowance As String

    <DataMember()>
    Public Property REdgeAllowance As String

    <DataMember()>
    Public Property TEdgeAllowance As String

    <DataMember()>
    Public Property BEdgeAllowance As String

End Class
