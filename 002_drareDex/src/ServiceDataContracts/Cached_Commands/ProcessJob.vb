' Carries three text values (a job name, a job GUID and a queue GUID) as one serializable data
' contract; none of them is parsed, checked for GUID format or required, so any may be Nothing or
' empty.
Namespace ServiceDataContracts.Cached_Commands
    <System.Runtime.Serialization.DataContractAttribute()>
    Public Class ProcessJob
        Private _jobName, _jobGUID, _queueGUID As String

        ''' <summary>
        ''' With no Name given, the serialized element name comes from the property, so renaming
        ''' jobName or jobGUID changes the wire format, while queueGUID is pinned by its explicit
        ''' Name.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property jobName() As String
            Get
                Return Me._jobName
            End Get
            Set(value As String)
                Me._jobName = value
            End Set
        End Property
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property jobGUID() As String
            Get
                Return Me._jobGUID
            End Get
            Set(value As String)
                Me._jobGUID = value
            End Set
        End Property
        <System.Runtime.Serialization.DataMemberAttribute(Name:="queueGUID")>
        Public Property queueGUID() As String
            Get
                Return Me._queueGUID
            End Get
            Set(value As String)
                Me._queueGUID = value
            End Set
        End Property
    End Class

End Namespace
