' Process-wide shared state and two small helpers for the AutoCAD-side service. Other modules and
' classes read and write these members directly: the logging helpers in bsWCFPublicFunctions call
' objEventLogHandler and pass their own failures to GetExceptionInfo, TerminateACAD in the service
' implementation sets PreLoaded, and the host's TerminateACAD signals AutoCADController. The scim_
' properties are plain auto-properties, so each holds False, 0 or Nothing until something assigns
' it.
Imports drareDex
Imports scWCFCommonIntf

Module bsWCF
    ''' <summary>
    ''' Must be assigned before LogEntry, LogExit or LogDiagnosticData run; while it is Nothing
    ''' those calls throw and end in their catch blocks instead of logging.
    ''' </summary>
    Public objEventLogHandler As clsEventLoggingSCIM

    ''' <summary>
    ''' Declared WithEvents so handlers with a Handles clause can bind to its events;
    ''' clsWCFServiceHost.TerminateACAD calls Set on its TerminateEvent.
    ''' </summary>
    Public WithEvents AutoCADController As AcadWCFController
    Public Property PreLoaded() As Boolean
    Public Property HMISS As String
    Public Property DebugStatus() As Boolean
    Public Property StartCommandCenterMonitor As Boolean
    Public Property scim_CommandCenterMonitoringActive() As Boolean
    Public Property scim_PublishMessages() As Boolean
    Public Property scim_TerminateOnAnomaly() As Boolean
    Public Property scim_RestartAfterTermination() As Boolean
    Public Property scim_PulseReadInterval() As Integer
    Public Property scim_NoContactThreshold() As Integer
    Public Property scim_Pulse() As Integer
    Public Property scim_ShutDownAutomationOnJobFail() As Boolean
    Public Property scim_KillBatchOnJobFail() As Boolean
    Public Property scim_SubscribeToMessages() As Boolean
    Public Property scim_CommandCenterChannel() As String
    Public Property scim_MonitorFolder() As String
    Public Property scim_ApplicationExecutableLocation() As String
    Public Property scim_EndAutomationJob() As Boolean
    Public Property scim_MonitorCPU() As Boolean
    Public Property scim_CPUPollingInterval() As Integer
    Public Property scim_CPUSampling() As Integer
    Public Property scim_CPUThreshold() As Integer
    Public Property scim_MonitorDisk() As Boolean
    Public Property scim_DiskPollingInterval() As Integer
    Public Property scim_DiskSampling() As Integer
    Public Property scim_DiskThreshold() As Integer
    Public Property scim_MonitorMemory() As Boolean
    Public Property scim_MemoryPollingInterval() As Integer
    Public Property scim_MemorySampling() As Integer
    Public Property scim_MemoryThreshold() As Integer
    Public Property scim_MonitorPostContractTermination() As Boolean
    Public Property scim_TerminateIfActiveAfterContractTermination() As Boolean
    Public Property scim_DelayInAppTerminationAfterContractTermination() As Integer
    Public Property scim_CustomActionIfActiveAfterContractTermination() As Boolean

#Region " Functions Utilities "
    ''' <summary>
    ''' Each call returns a new random GUID in the default hyphenated 36-character form.
    ''' </summary>
    Public Function GetGUID() As String

        Return Guid.NewGuid.ToString

    End Function
#End Region

#Region " Return Exception Information "
    ''' <summary>
    ''' Creates a new clsDiagnostics on every call and returns its GetExceptionInformation result
    ''' unchanged; psAdditionalInfo is an empty string when omitted.
    ''' </summary>
    Public Function GetExceptionInfo(ex As Exception,
                                 psFunctionName As String,
                                 psModuleName As String,
                                 psIsDebugOnly As Boolean,
                                 Optional psAdditionalInfo As String = "") As String

        Dim objDiag As New clsDiagnostics

        Return objDiag.GetExceptionInformation(ex,
                                             psFunctionName,
                                             psModuleName,
                                             psIsDebugOnly,
                                             psAdditionalInfo)

    End Function
#End Region

End Module
