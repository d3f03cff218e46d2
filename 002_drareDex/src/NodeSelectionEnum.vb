' Data-contract enum that chooses between a local node and a network node.
Imports System.Runtime.Serialization

<DataContract(Name:="NodeSelectionEnum")> _
Public Enum NodeSelectionEnum
    <EnumMember()> local
    <EnumMember()> network
End Enum
