Imports System.IO
Imports drareDex
Imports Microsoft.Win32
Imports SelteviaTechMonitor.FrameworkDictionary
Imports Xunit

Public Class ServiceTests

    Private Const AutoCIMKey As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM"

    ''' <summary>
    ''' The low service is stopped, so its host never hears a heartbeat: the monitor's next check
    ''' restarts it through the service control manager (the stand-in's state folder).
    ''' </summary>
    <Fact>
    Public Sub SystemHealthMonitor_RestartsTheStoppedLowService()
        ' A private folder per run; the service's state is kept in a file named after the service
        ' inside the folder that SERVICECONTROL_DIR names.
        Dim scm As String = Path.Combine(Path.GetTempPath(), "ServiceControl-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(scm)
        Environment.SetEnvironmentVariable("SERVICECONTROL_DIR", scm)
        File.WriteAllText(Path.Combine(scm, "CimWinServL"), "Stopped")
        Dim monitor As New BraviNorMonitor.BraviNorMonitor(Nothing)
        Dim host As New CimWinServHHost(monitor, "net.pipe://localhost/CimWinServH/T10")
        ' A short timeout threshold, so a missing heartbeat is noticed well within the 5000 ms
        ' wait below.
        Dim health As New SystemHealthMonitor(New HealthMonitorSettings With {.GlobalRecovery_TimeoutThreshold = 200})
        Try
            ' The host receives no heartbeat, so the monitor's next check finds the low service
            ' silent and writes "Running" to its state file.
            health.AddLowService(host)
            Assert.True(Wait.Until(Function() File.ReadAllText(Path.Combine(scm, "CimWinServL")) = "Running", 5000))
            Assert.True(New ServiceManager().IsLowServiceRunning())
        Finally
            ' Monitoring and the variable are reset so that no check runs on after the test,
            ' against a folder other tests know nothing of.
            health.MonitorLowService = False
            Environment.SetEnvironmentVariable("SERVICECONTROL_DIR", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub SystemHealthMonitor_KeepsMonitoringWhenGivenNewSettings()
        Dim health As New SystemHealthMonitor(New HealthMonitorSettings With {.GlobalRecovery_TimeoutThreshold = 60000})
        health.MonitorFolders = True
        ' Initializing again with new settings must not switch off the folder monitoring that was
        ' already turned on.
        health.Initialize(New HealthMonitorSettings With {.GlobalRecovery_TimeoutThreshold = 30000})
        Assert.True(health.MonitorFolders)
        ' Reset so that monitoring does not carry over into later tests.
        health.MonitorFolders = False
    End Sub

    <Fact>
    Public Sub BsAppProperties_SavesToAndLoadsFromTheRegistry()
        bsAppProperties.Global_JobNameColumnLetter = "F"
        bsAppProperties.Global_DeleteJobs = True
        ' Setting the property writes to the registry at once, under the value name
        ' CSV_JobNameColumnLetter.
        Assert.Equal("F", Registry.GetValue(AutoCIMKey, "CSV_JobNameColumnLetter", Nothing))
        Registry.SetValue(AutoCIMKey, "ZALRELIOTemplate", "PANEL-X")
        ' The property reads the registry on each get, so a value written directly is seen
        ' straight away.
        Assert.Equal("PANEL-X", bsAppProperties.ZALRELIOTemplate)
        Assert.True(bsAppProperties.Global_DeleteJobs)
        ' Switched back off so that later runs start from False.
        bsAppProperties.Global_DeleteJobs = False
        Assert.False(bsAppProperties.Global_DeleteJobs)
    End Sub

End Class
