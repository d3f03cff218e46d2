Imports System.Runtime.Serialization

''' <summary>
''' The health monitor settings that travel with the global settings (IWCFAutoCIMServer) and that
''' the ACAD and TNP clients read: the heartbeat timeout of the LISP side, in seconds, as text.
''' </summary>
<DataContract()>
Public Class HealthMonitorSettings_Interface
    <DataMember>
    Public Property GlobalRecovery_LISPHeartbeatTimeout As String
End Class
