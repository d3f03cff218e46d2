' General-purpose data contract for service results, made of DataMember properties over private
' fields. It carries a status flag and message, an Integer, a DataSet, a Date, four strings, a
' Boolean and a byte array. Members are serialized under their property names, so renaming a
' property changes the wire contract.
Imports System.Data
Imports System.Runtime.Serialization

<DataContract()>
Public Class ReturnValue

    ''' <summary>
    ''' Defaults to False when the service never sets it.
    ''' </summary>
    <DataMember()>
    Public Property ReturnStatus() As Boolean
        Get
            Return m_ReturnStatus
        End Get
        Set(ByVal value As Boolean)
            m_ReturnStatus = value
        End Set
    End Property
    Private m_ReturnStatus As Boolean

    <DataMember()>
    Public Property ReturnStatusMessage() As String
        Get
            Return m_ReturnStatusMessage
        End Get
        Set(ByVal value As String)
            m_ReturnStatusMessage = value
        End Set
    End Property
    Private m_ReturnStatusMessage As String

    ''' <summary>
    ''' Serialized as dd, which is the property's name, while the value is stored in m_ReturnValue.
    ''' </summary>
    <DataMember()>
    Public Property dd() As Integer
        Get
            Return m_ReturnValue
        End Get
        Set(ByVal value As Integer)
            m_ReturnValue = value
        End Set
    End Property
    Private m_ReturnValue As Integer

    ''' <summary>
    ''' DataContractSerializer sends the DataSet with its schema and rows, and a Nothing value is
    ''' sent as null.
    ''' </summary>
    <DataMember()>
    Public Property ReturnDataset() As DataSet
        Get
            Return m_ReturnDataset
        End Get
        Set(ByVal value As DataSet)
            m_ReturnDataset = value
        End Set
    End Property
    Private m_ReturnDataset As DataSet

    ''' <summary>
    ''' An unset Date is sent as Date.MinValue, because a Date member cannot be Nothing.
    ''' </summary>
    <DataMember()>
    Public Property ReturnDateValue() As Date
        Get
            Return m_ReturnDateValue
        End Get
        Set(ByVal value As Date)
            m_ReturnDateValue = value
        End Set
    End Property
    Private m_ReturnDateValue As Date

    <DataMember()>
    Public Property ReturnStringValue() As String
        Get
            Return m_ReturnStringValue
        End Get
        Set(ByVal value As String)
            m_ReturnStringValue = value
        End Set
    End Property
    Private m_ReturnStringValue As String
    <DataMember()>
    Public Property ReturnStringValue1() As String
        Get
            Return m_ReturnStringValue1
        End Get
        Set(ByVal value As String)
            m_ReturnStringValue1 = value
        End Set
    End Property
    Private m_ReturnStringValue1 As String
    <DataMember()>
    Public Property ReturnStringValue2() As String
        Get
            Return m_ReturnStringValue2
        End Get
        Set(ByVal value As String)
            m_ReturnStringValue2 = value
        End Set
    End Property
    Private m_ReturnStringValue2 As String

    <DataMember()>
    Public Property ReturnStringValue3() As String
        Get
            Return m_ReturnStringValue3
        End Get
        Set(ByVal value As String)
            m_ReturnStringValue3 = value
        End Set
    End Property
    Private m_ReturnStringValue3 As String

    <DataMember()>
    Public Property ReturnBooleanValue() As Boolean
        Get
            Return m_ReturnBooleanValue
        End Get
        Set(ByVal value As Boolean)
            m_ReturnBooleanValue = value
        End Set
    End Property
    Private m_ReturnBooleanValue As Boolean

    ''' <summary>
    ''' The getter returns the stored array itself, so callers share it rather than getting a copy.
    ''' </summary>
    <DataMember()>
    Public Property ReturnByteValue() As Byte()
        Get
            Return m_ReturnByteValue
        End Get
        Set(ByVal value As Byte())
            m_ReturnByteValue = value
        End Set
    End Property
    Private m_ReturnByteValue As Byte()

End Class
