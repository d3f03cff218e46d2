' Wraps one DC_NodeRegister value as the member NodeData; the getter returns exactly the reference
' the setter stored, which is Nothing until something assigns it.
Namespace ServiceDataContracts.Cached_Commands
    <System.Runtime.Serialization.DataContractAttribute()>
    Public Class NodeRegisterRecordCreated
        Private _NodeData As DC_NodeRegister
        <System.Runtime.Serialization.DataMemberAttribute(Name:="NodeData")>
        Public Property NodeData() As DC_NodeRegister
            Get
                Return Me._NodeData
            End Get
            Set(ByVal Value As ServiceDataContracts.DC_NodeRegister)
                Me._NodeData = Value
            End Set
        End Property
    End Class


End Namespace
