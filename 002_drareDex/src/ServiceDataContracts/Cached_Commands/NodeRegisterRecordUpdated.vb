' Has the same shape as NodeRegisterRecordCreated, one DC_NodeRegister member named NodeData, so
' on the wire the two differ only by their contract name, which comes from the class name.
Namespace ServiceDataContracts.Cached_Commands
    <System.Runtime.Serialization.DataContractAttribute()>
    Public Class NodeRegisterRecordUpdated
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
