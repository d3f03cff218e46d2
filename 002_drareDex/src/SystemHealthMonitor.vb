' Watches a low service host, a high service client, CPU load and two lists of folders through
' five System.Timers.Timer instances. When a check fails it raises a private event, and for the
' two services it also restarts or stops them through a ServiceManager. The constructor reads the
' trace flag from the registry, then Initialize gives every timer the same interval from the
' settings while keeping each timer's running state. No timer runs until a Monitor* property is
' set or AddLowService or AddHighService is called, and those Add calls must come first for the
' heartbeat timers because their handlers dereference the stored host and client. Heartbeat times,
' the high-CPU start time and the settings object are shared between the constructor, the Add
' methods and the timer handlers, which run on thread pool threads.
Imports SelteviaTechMonitor.FrameworkDictionary
Imports System.Reflection
Imports Microsoft.Win32
Imports SelteviaWinServHHost = drareDex.CimWinServHHost
Imports SelteviaWinServHClient = drareDex.CimWinServHClient

''' <summary>
''' An instance holds at most one low service host and one high service client at a time; each Add
''' call replaces the previous one, and all five checks share its settings, heartbeat times and
''' ServiceManager.
''' </summary>
Public Class SystemHealthMonitor



#Region "Timers"
    ''' <summary>
    ''' Each timer keeps the default AutoReset, so it fires repeatedly until stopped; the service
    ''' and CPU handlers stop and restart theirs around the work, while the two folder handlers
    ''' never stop theirs.
    ''' </summary>
    Private WithEvents LowServiceTimeoutTimer As New System.Timers.Timer
    Private WithEvents HighServiceTimeoutTimer As New System.Timers.Timer
    Private WithEvents PercentageUtilizationTimer As New System.Timers.Timer
    Private WithEvents FolderTimer As New System.Timers.Timer
    Private WithEvents NetworkFolderTimer As New System.Timers.Timer
#End Region

    ''' <summary>
    ''' Typed as Object but holds the assembly name string; every catch block passes it through CStr
    ''' as the module name given to RecordExceptionInfo.
    ''' </summary>
    Private Property ParentModule As Object = My.Application.Info.AssemblyName
    ''' <summary>
    ''' The constructor sets this to Now, and later assignments only copy a non-default
    ''' LastHeartBeatReceived, so once construction succeeds it is never the default Date and the
    ''' handler's lastRecordedLowHeartbeat test always passes.
    ''' </summary>
    Private lastRecordedLowHeartbeat As DateTime
    ''' <summary>
    ''' Same rules as the low heartbeat time, but copied from the client's LastHeartBeatSent rather
    ''' than a received time.
    ''' </summary>
    Private lastRecordedHighHeartbeat As DateTime
    ''' <summary>
    ''' Start of the current run of CPU samples above 90 percent; the default Date (#12:00:00 AM#)
    ''' means no such run is in progress.
    ''' </summary>
    Private HighUsageStart As DateTime
    ''' <summary>
    ''' Replaced on every Initialize call; the handlers read GlobalRecovery_SystemHealthEnabled and
    ''' the thresholds from it on every tick, so a new settings object takes effect at the next
    ''' tick.
    ''' </summary>
    Private settings As HealthMonitorSettings
    ''' <summary>
    ''' Set only by AddLowService; if it is Nothing when the low timer ticks, the first heartbeat
    ''' test throws and the catch logs it.
    ''' </summary>
    Private lowServiceHost As SelteviaWinServHHost
    Private highServiceClient As SelteviaWinServHClient
    ''' <summary>
    ''' Carries out the stop and restart of both services; each monitor creates its own instance.
    ''' </summary>
    Private ServiceManager As New ServiceManager

#Region "Folder Monitoring"
    ''' <summary>
    ''' Paths checked on each FolderTimer tick; the list object is handed out by FolderMonitorList,
    ''' so a caller adding to the returned list changes what the next tick checks.
    ''' </summary>
    Private _folderMonitorList As New List(Of String)
    Private _NetworkLocationList As New List(Of String)
#End Region

#Region "Events"
    ''' <summary>
    ''' All five events are Private, so only code inside this class can handle them; the service
    ''' events are raised just before a restart, the folder events once per missing path per tick.
    ''' </summary>
    Private Event LowServiceTimeoutEvent()
    Private Event HighServiceTimeoutEvent()
    Private Event CPUUtilizationEvent()
    Private Event FolderTimeoutEvent(ByVal folder As String)
    Private Event NetworkLocationTimeoutEvent(ByVal folder As String)
#End Region


    ''' <summary>
    ''' Holds "1" or "0" after the setter runs, or whatever text the registry held when the
    ''' constructor read it; DebugTrace converts this cached text, so trace checks do not read the
    ''' registry again.
    ''' </summary>
    Private _DebugTrace As String

    Public Property DebugTrace() As Boolean
        Get
            Select Case _DebugTrace
                Case "0"
                Case "1"
            End Select
            ' CBool accepts "1" and "0" as well as other numeric or True/False text; any other
            ' value throws InvalidCastException. This reads the value cached by the constructor
            ' or the setter.
            Return CBool(_DebugTrace)
        End Get
        Set(ByVal value As Boolean)
            ' The registry is written before the cache, so if SetValue throws (for example without
            ' write access to HKEY_LOCAL_MACHINE) the cached text and the getter keep the old
            ' setting.
            If value Then
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\SELTEVIA-TECH.COM\Applications\HMIServices", "DebugTrace", "1")
            Else
                Registry.SetValue("HKEY_LOCAL_MACHINE\Software\SELTEVIA-TECH.COM\Applications\HMIServices", "DebugTrace", "0")
            End If
            _DebugTrace = If(value, "1", "0")
        End Set
    End Property
    ''' <summary>
    ''' Start and Stop act on the timer at once; Initialize reads this value to decide whether to
    ''' restart the folder timer after changing its interval.
    ''' </summary>
    Public Property MonitorFolders() As Boolean
        Get
            Return FolderTimer.Enabled
        End Get
        Set(ByVal value As Boolean)
            If value Then
                FolderTimer.Start()
            Else
                FolderTimer.Stop()
            End If
        End Set
    End Property
    Public Property MonitorNetworkFolders() As Boolean
        Get
            Return NetworkFolderTimer.Enabled
        End Get
        Set(ByVal value As Boolean)
            If value Then
                NetworkFolderTimer.Start()
            Else
                NetworkFolderTimer.Stop()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The tick handler stops this timer on entry and restarts it on exit, so a read during a tick
    ''' can return False, and it stays False once a tick finds health monitoring disabled.
    ''' </summary>
    Public Property MonitorPercentageUtilization() As Boolean
        Get
            Return PercentageUtilizationTimer.Enabled
        End Get
        Set(ByVal value As Boolean)
            If value Then
                PercentageUtilizationTimer.Start()
            Else
                PercentageUtilizationTimer.Stop()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Mirrors LowServiceTimeoutTimer.Enabled, so it reads False while a tick has the timer
    ''' stopped, and stays False after a tick exits early on a shutdown marker or an exception
    ''' raised after the Stop.
    ''' </summary>
    Public Property MonitorLowService() As Boolean
        Get
            Return LowServiceTimeoutTimer.Enabled
        End Get
        Set(ByVal value As Boolean)
            If value Then
                LowServiceTimeoutTimer.Start()
            Else
                LowServiceTimeoutTimer.Stop()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same as MonitorLowService for HighServiceTimeoutTimer; AddHighService sets it to True.
    ''' </summary>
    Public Property MonitorHighService() As Boolean
        Get
            Return HighServiceTimeoutTimer.Enabled
        End Get
        Set(ByVal value As Boolean)
            If value Then
                HighServiceTimeoutTimer.Start()
            Else
                HighServiceTimeoutTimer.Stop()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter hands out the live list rather than a copy and the setter swaps the reference.
    ''' The folder handler reads the property at each tick, so either change applies from the next
    ''' tick. A list changed while a tick is enumerating it makes For Each throw, which that
    ''' handler's catch logs.
    ''' </summary>
    Public Property FolderMonitorList() As List(Of String)
        Get
            Return _folderMonitorList
        End Get
        Set(ByVal value As List(Of String))
            _folderMonitorList = value
        End Set
    End Property

    ''' <summary>
    ''' Same sharing rules as FolderMonitorList, for the list that
    ''' NetworkLocationTimeoutEvent_elapsed walks.
    ''' </summary>
    Public Property NetworkFolderMonitorList() As List(Of String)
        Get
            Return _NetworkLocationList
        End Get
        Set(ByVal value As List(Of String))
            _NetworkLocationList = value
        End Set
    End Property

    Public Sub New(ByVal healthSettings As HealthMonitorSettings)

        ' Registry.GetValue returns Nothing when the key is missing and the "0" default when only
        ' the value is missing, so the If fallback yields "0" in both cases. A stored value CBool
        ' cannot read makes the DebugTrace check below throw out of the constructor, since that
        ' check sits outside the Try.
        _DebugTrace = CStr(If(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\SELTEVIA-TECH.COM\Applications\HMIServices", "DebugTrace", "0"), "0"))

        If Me.DebugTrace Then
            ' GetCurrentMethod here names the constructor ".ctor", which is the method name these
            ' log entries carry.
            Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Entering method " & strMethodName & " in " & strClassName)
        End If

        Try

            ' On a fresh instance every timer is stopped, so this call only sets intervals and
            ' starts nothing.
            Initialize(healthSettings)

            ' Both heartbeat clocks start from construction time; the handlers measure silence
            ' from these values until an Add call or a connected tick replaces them.
            lastRecordedHighHeartbeat = Now
            lastRecordedLowHeartbeat = Now
            Try

                ' The exit trace sits in its own Try with an empty Catch, so a logging failure
                ' here cannot reach the outer catch and be reported as a constructor failure.
                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Record exception info 
            Dim strMyExceptionMessage As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, CStr(ParentModule), System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            ' Any exception from Initialize is logged and swallowed, so the constructor still
            ' returns an object, and its heartbeat times stay at the default Date if the throw
            ' came before they were set.
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_Exception(System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMyExceptionMessage)
            Try

                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "On Exception Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Can be called again on a running monitor. It records which timers were enabled, stops all
    ''' five, assigns the new intervals and restarts only those that had been running, so calling it
    ''' never turns a check on or off.
    ''' </summary>
    Public Sub Initialize(ByVal healthSettings As HealthMonitorSettings)

        If Me.DebugTrace Then
            Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Entering method " & strMethodName & " in " & strClassName)
        End If

        ' Stored before the Try, so even when the interval assignment fails the handlers use the
        ' new settings object.
        settings = healthSettings

        ' Enabled must be captured before the Stop calls below, because Stop clears it.
        Dim restartLow As Boolean = MonitorLowService
        Dim restartHigh As Boolean = MonitorHighService
        Dim restartNetwork As Boolean = MonitorNetworkFolders
        Dim restartFolders As Boolean = MonitorFolders
        Dim restartUtilization As Boolean = MonitorPercentageUtilization
        LowServiceTimeoutTimer.Stop()
        HighServiceTimeoutTimer.Stop()
        FolderTimer.Stop()
        PercentageUtilizationTimer.Stop()
        NetworkFolderTimer.Stop()

        Try

            ' Every timer gets the same interval from GlobalRecovery_TimeoutThreshold, read as
            ' milliseconds; for example 15000 runs each check every 15 seconds. A Nothing settings
            ' object, or a value Timer.Interval rejects (zero or less), throws here into the
            ' catch.
            LowServiceTimeoutTimer.Interval = settings.GlobalRecovery_TimeoutThreshold
            HighServiceTimeoutTimer.Interval = settings.GlobalRecovery_TimeoutThreshold
            PercentageUtilizationTimer.Interval = settings.GlobalRecovery_TimeoutThreshold
            FolderTimer.Interval = settings.GlobalRecovery_TimeoutThreshold
            NetworkFolderTimer.Interval = settings.GlobalRecovery_TimeoutThreshold
            Try

                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Record exception info 
            Dim strMyExceptionMessage As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, CStr(ParentModule), System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            ' After the exception is logged, all five intervals fall back to 10000 ms, so each
            ' check still runs every 10 seconds when the threshold cannot be applied.
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_Exception(System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMyExceptionMessage)

            'default
            LowServiceTimeoutTimer.Interval = 10000
            HighServiceTimeoutTimer.Interval = 10000
            PercentageUtilizationTimer.Interval = 10000
            FolderTimer.Interval = 10000
            NetworkFolderTimer.Interval = 10000
            Try

                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "On Exception Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch
            End Try

        End Try

        ' Restarting only the timers captured as running keeps each Monitor* property's value
        ' across the call; a timer that was off stays off with its new interval.
        If restartLow Then
            LowServiceTimeoutTimer.Start()
        End If

        If restartHigh Then
            HighServiceTimeoutTimer.Start()
        End If

        If restartNetwork Then
            NetworkFolderTimer.Start()
        End If


        If restartFolders Then
            FolderTimer.Start()
        End If

        If restartUtilization Then
            PercentageUtilizationTimer.Start()
        End If

    End Sub

    ''' <summary>
    ''' Keeps a reference to the host object, so the low timer handler reads its current Connected
    ''' and LastHeartBeatReceived values at every tick.
    ''' </summary>
    Public Sub AddLowService(ByRef host As SelteviaWinServHHost)


        If Me.DebugTrace Then
            Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Entering method " & strMethodName & " in " & strClassName)
        End If

        Try

            lowServiceHost = host


            ' #12:00:00 AM# is the default Date value and stands for "no heartbeat yet"
            ' throughout. Because And evaluates both sides, a Nothing host throws here and the
            ' catch logs it without turning monitoring on. The heartbeat is copied only from a
            ' connected host that has received one; otherwise the constructor's time stays.
            If lowServiceHost.Connected And lowServiceHost.LastHeartBeatReceived <> #12:00:00 AM# Then
                lastRecordedLowHeartbeat = lowServiceHost.LastHeartBeatReceived
            End If
            ' Setting the property starts LowServiceTimeoutTimer; with a 10000 ms interval the
            ' first heartbeat check runs about 10 seconds later.
            MonitorLowService = True
            Try

                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Record exception info 
            Dim strMyExceptionMessage As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, CStr(ParentModule), System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_Exception(System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMyExceptionMessage)
            Try

                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "On Exception Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Same steps as AddLowService for the high service client, copying LastHeartBeatSent and
    ''' starting HighServiceTimeoutTimer.
    ''' </summary>
    Public Sub AddHighService(ByRef client As SelteviaWinServHClient)

        If Me.DebugTrace Then
            Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Entering method " & strMethodName & " in " & strClassName)
        End If

        Try
            highServiceClient = client


            If highServiceClient.Connected And highServiceClient.LastHeartBeatSent <> #12:00:00 AM# Then
                lastRecordedHighHeartbeat = highServiceClient.LastHeartBeatSent
            End If
            MonitorHighService = True
            Try


                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Record exception info 
            Dim strMyExceptionMessage As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, CStr(ParentModule), System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_Exception(System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMyExceptionMessage)
            Try

                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "On Exception Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch
            End Try

        End Try
    End Sub

#Region "Monitor Methods"

    ''' <summary>
    ''' Only the marker file's presence matters; its contents are never read, and each caller
    ''' deletes the file after acting on it.
    ''' </summary>
    Private Function CheckForLowServiceShutdownFile() As Boolean
        If IO.File.Exists("C:\Users\Public\Documents\SELTEVIA-Tech.Com\Auto-SELTEVIA\Notifications\LowServiceShutdown.dat") Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function CheckForHighServiceShutdownFile() As Boolean
        If IO.File.Exists("C:\Users\Public\Documents\SELTEVIA-Tech.Com\Auto-SELTEVIA\Notifications\HighServiceShutdown.dat") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Order on each tick: leave the timer running if health monitoring is disabled, stop it, act
    ''' on the high service shutdown marker, then judge the low host's heartbeat and start the timer
    ''' again.
    ''' </summary>
    Private Sub LowServiceTimeoutTimer_Elapsed(sender As Object, e As System.Timers.ElapsedEventArgs) Handles LowServiceTimeoutTimer.Elapsed

        If Me.DebugTrace Then
            Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Entering method " & strMethodName & " in " & strClassName)
        End If

        Try

            ' Exits before Stop, so with health monitoring disabled the timer keeps firing and
            ' this test repeats every interval until the setting is turned back on.
            If settings.GlobalRecovery_SystemHealthEnabled = False Then Exit Sub

            ' Stopping here keeps a slow check or restart from overlapping the next tick; any exit
            ' below that skips the Start at the end leaves the low service unchecked until
            ' MonitorLowService or AddLowService turns it on again.
            LowServiceTimeoutTimer.Stop()

            'Perform a series of checks here

            'Check for the proper shutdown file first
            If CheckForHighServiceShutdownFile() Then
                ' This timer acts on the high service marker: it deletes the file so the next
                ' check does not see it again, stops the high service and returns without
                ' restarting its own timer.
                IO.File.Delete("C:\Users\Public\Documents\SELTEVIA-Tech.Com\Auto-SELTEVIA\Notifications\HighServiceShutdown.dat")
                ServiceManager.StopHighService()
                Exit Sub
            End If
            'Check for a heartbeat first
            If lowServiceHost.Connected And lowServiceHost.LastHeartBeatReceived <> #12:00:00 AM# Then
                lastRecordedLowHeartbeat = lowServiceHost.LastHeartBeatReceived
            ElseIf lastRecordedLowHeartbeat <> #12:00:00 AM# And lowServiceHost IsNot Nothing And lowServiceHost.LastHeartBeatReceived <> #12:00:00 AM# Then
                'This is our cue that we lost connection but it's not dead
                If (Now - lastRecordedLowHeartbeat).TotalSeconds > settings.GlobalRecovery_LowComm Then
                    ' GlobalRecovery_LowComm is in seconds: with 30 and a last heartbeat at
                    ' 10:00:00, a tick at 10:00:20 does nothing and one at 10:00:40 (40 > 30)
                    ' raises the event and restarts. The recorded time is not moved here, so each
                    ' further disconnected tick repeats the restart.
                    RaiseEvent LowServiceTimeoutEvent()
                    ServiceManager.RestartLowService()
                End If
            ElseIf lowServiceHost IsNot Nothing And lowServiceHost.LastHeartBeatReceived = #12:00:00 AM# Then
                'This is our cue that we lost communication and the host probably died
                RaiseEvent LowServiceTimeoutEvent()
                ' No threshold applies on this branch, so while LastHeartBeatReceived stays at the
                ' default Date the low service is restarted on every tick.
                ServiceManager.RestartLowService()
            End If

            ' Start after Stop begins a fresh interval, so the next check comes one full interval
            ' after this one finished rather than on the original schedule.
            LowServiceTimeoutTimer.Start()
            Try

                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Record exception info 
            Dim strMyExceptionMessage As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, CStr(ParentModule), System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            ' An exception raised after the Stop call, whether from the marker delete, a Nothing
            ' host or the restart, leaves LowServiceTimeoutTimer stopped; one raised while reading
            ' settings happens before Stop and leaves it running.
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_Exception(System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMyExceptionMessage)
            Try

                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "On Exception Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Follows the low handler's steps for the high service client, with these differences: it acts
    ''' on the low service marker, reads LastHeartBeatSent, uses GlobalRecovery_ServicesComm as the
    ''' silence limit, and starts the timer inside the connected branch as well as after the checks.
    ''' </summary>
    Private Sub HighServiceTimeoutTimer_Elapsed(sender As Object, e As System.Timers.ElapsedEventArgs) Handles HighServiceTimeoutTimer.Elapsed

        If Me.DebugTrace Then
            Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Entering method " & strMethodName & " in " & strClassName)
        End If

        Try

            ' As in the low handler, this exits before Stop, so the timer keeps ticking while
            ' health monitoring is disabled.
            If settings.GlobalRecovery_SystemHealthEnabled = False Then Exit Sub

            HighServiceTimeoutTimer.Stop()

            'Perform a series of checks here
            'Check for the proper shutdown file first
            If CheckForLowServiceShutdownFile() Then
                ' Deletes the low service marker and stops the low service; returning here leaves
                ' HighServiceTimeoutTimer stopped until MonitorHighService or AddHighService
                ' starts it.
                IO.File.Delete("C:\Users\Public\Documents\SELTEVIA-Tech.Com\Auto-SELTEVIA\Notifications\LowServiceShutdown.dat")
                ServiceManager.StopLowService()
                Exit Sub
            End If

            'Check for a heartbeat first
            If highServiceClient.Connected And highServiceClient.LastHeartBeatSent <> #12:00:00 AM# Then
                lastRecordedHighHeartbeat = highServiceClient.LastHeartBeatSent
                HighServiceTimeoutTimer.Start()
            ElseIf lastRecordedHighHeartbeat <> #12:00:00 AM# And highServiceClient IsNot Nothing And highServiceClient.LastHeartBeatSent <> #12:00:00 AM# Then
                'This is our cue that we lost connection but it's not dead
                If (Now - lastRecordedHighHeartbeat).TotalSeconds > settings.GlobalRecovery_ServicesComm Then
                    RaiseEvent HighServiceTimeoutEvent()
                    ServiceManager.RestartHighService()
                End If
            ElseIf highServiceClient IsNot Nothing And highServiceClient.LastHeartBeatSent = #12:00:00 AM# Then
                'This is our cue that we lost communication and the client probably died
                RaiseEvent HighServiceTimeoutEvent()
                ' While LastHeartBeatSent is still the default Date, the event and restart happen
                ' on every tick, whether or not the client reports Connected.
                ServiceManager.RestartHighService()
            End If

            HighServiceTimeoutTimer.Start()
            Try

                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Record exception info 
            Dim strMyExceptionMessage As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, CStr(ParentModule), System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_Exception(System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMyExceptionMessage)
            Try

                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "On Exception Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' The timer is stopped before anything else and started again after the Try, so a logged
    ''' exception does not end CPU sampling. AndAlso means CPUUsage is called only on a connected
    ''' client; a disconnected client counts as a low reading.
    ''' </summary>
    Private Sub PercentageUtilizationTimer_Elapsed(sender As Object, e As System.Timers.ElapsedEventArgs) Handles PercentageUtilizationTimer.Elapsed
        PercentageUtilizationTimer.Stop()

        If Me.DebugTrace Then
            Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Entering method " & strMethodName & " in " & strClassName)
        End If

        Try

            ' This Exit Sub jumps past the Start at the end of the method, so turning health
            ' monitoring off stops CPU sampling until MonitorPercentageUtilization is set again.
            If settings.GlobalRecovery_SystemHealthEnabled = False Then Exit Sub

            'Check for cpu here
            If highServiceClient.Connected AndAlso highServiceClient.CPUUsage() > 90.0F Then
                ' Only the first sample above 90 percent in a run sets the start time, so a
                ' sustained run is timed from its beginning.
                If HighUsageStart = #12:00:00 AM# Then
                    HighUsageStart = Date.Now
                End If
                ' GlobalRecovery_CPUTime is in seconds and the test is strictly greater. With 60
                ' and a 10000 ms interval, a run first seen at 0 s raises the event at about the
                ' 70 s sample. It then raises again on every later high sample, because the start
                ' is not reset.
                If (Date.Now - HighUsageStart).TotalSeconds > settings.GlobalRecovery_CPUTime Then

                    RaiseEvent CPUUtilizationEvent()
                End If

            Else
                ' Any sample at or below 90 percent, or a disconnected client, ends the run, so
                ' the next high sample starts timing from zero again.
                HighUsageStart = #12:00:00 AM#
            End If
            Try

                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Record exception info 
            Dim strMyExceptionMessage As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, CStr(ParentModule), System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_Exception(System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMyExceptionMessage)
            Try

                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "On Exception Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch
            End Try

        End Try

        ' Reached after a normal tick or a logged exception; Start begins a fresh interval, so
        ' samples are spaced one interval after each check completes.
        PercentageUtilizationTimer.Start()
    End Sub

    ''' <summary>
    ''' FolderTimer is never stopped here, so with AutoReset left on a slow existence check can
    ''' overlap the next tick on another thread pool thread. A path that stays missing raises
    ''' FolderTimeoutEvent on every tick, and an empty list raises nothing.
    ''' </summary>
    Private Sub FolderTimeoutEvent_elapsed(sender As Object, e As System.Timers.ElapsedEventArgs) Handles FolderTimer.Elapsed

        If Me.DebugTrace Then
            Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Entering method " & strMethodName & " in " & strClassName)
        End If

        Try

            ' Returning here leaves FolderTimer running, so checks resume on their own once the
            ' setting is enabled again.
            If settings.GlobalRecovery_SystemHealthEnabled = False Then Exit Sub

            For Each folder As String In FolderMonitorList
                ' DoesSharedDirectoryExist decides what counts as missing; the path string is
                ' passed to the event unchanged, as it appears in the list.
                If Not ComputerFunctionsHelper.DoesSharedDirectoryExist(folder) Then
                    RaiseEvent FolderTimeoutEvent(folder)
                End If
            Next
            Try

                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Record exception info 
            Dim strMyExceptionMessage As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, CStr(ParentModule), System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_Exception(System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMyExceptionMessage)
            Try

                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "On Exception Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the folder handler, over NetworkFolderMonitorList and raising
    ''' NetworkLocationTimeoutEvent; this timer is never stopped here either, so ticks keep coming
    ''' while health monitoring is off.
    ''' </summary>
    Private Sub NetworkLocationTimeoutEvent_elapsed(sender As Object, e As System.Timers.ElapsedEventArgs) Handles NetworkFolderTimer.Elapsed
        If Me.DebugTrace Then
            Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Entering method " & strMethodName & " in " & strClassName)
        End If

        Try

            If settings.GlobalRecovery_SystemHealthEnabled = False Then Exit Sub

            ' The property is read once per tick, so a list swapped in by the setter is used from
            ' the next tick, while changing the current list during this loop makes For Each throw
            ' into the catch.
            For Each folder As String In NetworkFolderMonitorList
                If Not ComputerFunctionsHelper.DoesSharedDirectoryExist(folder) Then
                    RaiseEvent NetworkLocationTimeoutEvent(folder)
                End If
            Next
            Try

                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Record exception info 
            Dim strMyExceptionMessage As String = ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, CStr(ParentModule), System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_Exception(System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, strMyExceptionMessage)
            Try

                If Me.DebugTrace Then
                    Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    Dim strClassName As String = System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                    ComputerFunctionsHelper.objGlobalEventHandler.EventLog_ACIM_High_Service_General_Log(strMethodName, strClassName, "On Exception Leaving method " & strMethodName & " in " & strClassName)
                End If

            Catch
            End Try

        End Try
    End Sub

#End Region

End Class
