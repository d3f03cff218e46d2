Namespace SelteviaTechMonitor.FrameworkDictionary

    ''' <summary>
    ''' Recovery settings the system health monitor works by. Times are in seconds, except
    ''' GlobalRecovery_TimeoutThreshold, the check period of the monitor's timers, in milliseconds.
    ''' </summary>
    Public Class HealthMonitorSettings
        Public Property GlobalRecovery_SystemHealthEnabled As Boolean = True
        Public Property GlobalRecovery_TimeoutThreshold As Double = 10000
        Public Property GlobalRecovery_LowComm As Double = 30
        Public Property GlobalRecovery_ServicesComm As Double = 30
        Public Property GlobalRecovery_CPUTime As Double = 60
    End Class

End Namespace
