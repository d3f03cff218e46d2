' Serializes one Boolean member named NoParm and nothing else, so the flag reads False when it was
' never set or when the element is missing from incoming data.
Namespace ServiceDataContracts.Cached_Commands
    ''' <summary>
    ''' Invalid Node Message from the DB layer.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute()>
    Public Class NodeIDDoesNotMatchDB
        Private _NoParm As Boolean

        <System.Runtime.Serialization.DataMemberAttribute(Name:="NoParm")>
        Public Property NoParm() As Boolean
            Get
                Return Me._NoParm
            End Get
            Set(value As Boolean)
                Me._NoParm = value
            End Set
        End Property


    End Class


End Namespace
