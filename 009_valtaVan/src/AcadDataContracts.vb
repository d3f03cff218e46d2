' Declares the data types a WCF service can exchange: the DataContract attribute on each class and
' DataMember on each property tell DataContractSerializer which members are written to and read
' from messages. Each type only keeps values in private backing fields, with no validation or
' behaviour. CompositeType holds a flag and a string, AcadDimension a height and width, and
' Acad3DPointV2 three coordinates.
Imports System.ServiceModel
Imports System.Runtime.Serialization
<DataContract()> _
Public Class CompositeType
    Private _BoolValue As Boolean
    Private _StringValue As String

    <DataMember()> _
    Public Property BoolValue() As Boolean
        Get
            Return _BoolValue
        End Get
        Set(ByVal value As Boolean)
            _BoolValue = value
        End Set
    End Property

    <DataMember()> _
    Public Property StringValue() As String
        Get
            Return _StringValue
        End Get
        Set(ByVal value As String)
            _StringValue = value
        End Set
    End Property
End Class

<DataContract()> _
Public Class AcadDimension
    ''' <summary>
    ''' Long is 64-bit in VB, so sizes beyond the Int32 range survive serialization; nothing here
    ''' rejects zero or negative sizes.
    ''' </summary>
    Private _nHeight As Long
    Private _nWidth As Long

    ''' <summary>
    ''' The serialized member name is taken from the property name, so renaming nHeight or nWidth
    ''' changes the contract that clients see.
    ''' </summary>
    <DataMember()> _
    Public Property nHeight() As Long
        Get
            Return _nHeight
        End Get
        Set(ByVal value As Long)
            _nHeight = value
        End Set
    End Property
    <DataMember()> _
    Public Property nWidth() As Long
        Get
            Return _nWidth
        End Get
        Set(ByVal value As Long)
            _nWidth = value
        End Set
    End Property
End Class

<DataContract()> _
Public Class Acad3DPointV2
    Private _XDim As Double
    Private _YDim As Double
    Private _ZDim As Double

    <DataMember()> _
    Public Property XDim() As Double
        Get
            Return _XDim
        End Get
        Set(ByVal value As Double)
            _XDim = value
        End Set
    End Property

    <DataMember()> _
    Public Property YDim() As Double
        Get
            Return _YDim
        End Get
        Set(ByVal value As Double)
            _YDim = value
        End Set
    End Property

    <DataMember()> _
    Public Property ZDim() As Double
        Get
            Return _ZDim
        End Get
        Set(ByVal value As Double)
            _ZDim = value
        End Set
    End Property
End Class
