' Data contract carrying one Boolean and one String, each serialized under its property name
' through a private backing field.
Imports System.Runtime.Serialization

<DataContract()>
Public Class CompositeType
    <DataMember()>
    Public Property BoolValue() As Boolean
        Get

            Return m_BoolValue
        End Get
        Set(ByVal value As Boolean)

            m_BoolValue = value
        End Set
    End Property
    Private m_BoolValue As Boolean

    <DataMember()>
    Public Property StringValue() As String
        Get

            Return m_StringValue
        End Get
        Set(ByVal value As String)

            m_StringValue = value
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing until set, and is then sent as null.
    ''' </summary>
    Private m_StringValue As String
End Class
