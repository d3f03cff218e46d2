' Data-contract enum of node states with explicit integer values. These keep the numbers sent over
' the wire fixed, so NS_REGISTERINGNEWJOBHELDQUEUE stays 8 even though it sits apart from the
' other registering states.
Imports System.Runtime.Serialization

Namespace ServiceDataContracts
<DataContract(Name:="NodeStatusEnum")> _
Public Enum NodeStatusEnum As Integer
    <EnumMember()> NS_IDLEMONITORINGQUEUES = 0
    <EnumMember()> NS_IDLENOTMONITORINGQUEUES = 1
    <EnumMember()> NS_MISSINGPATHTOSTANDARDQUEUE = 2
    <EnumMember()> NS_MISSINGPATHTOPRIORITYQUEUE = 3
    <EnumMember()> NS_MISSINGALLQUEUEPATHS = 4
    <EnumMember()> NS_REGISTERINGNEWJOBSTANDARDQUEUE = 5
    <EnumMember()> NS_REGISTERINGNEWJOBPRIORITYQUEUE = 6
    <EnumMember()> NS_NODEISPROCESSINGLOADDECK = 7
    <EnumMember()> NS_REGISTERINGNEWJOBHELDQUEUE = 8

End Enum
End Namespace
