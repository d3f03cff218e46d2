' Holds the program's shared state and per-user settings: an event-log handler, a GUID helper, an
' exception formatter that can show a dialog, a controller object whose events this module can
' handle, and a long run of flags, intervals, thresholds and paths. Nearly every setting is a
' private field filled from a registry value under the current user's hive when the module is
' first used. A property wraps each field: its getter returns the cached field, and its setter
' updates the field and writes the registry at once. Boolean settings are kept as the strings "1"
' and "0", and numeric ones are converted to Integer as they are read. Values changed in the
' registry by other processes after start-up are not picked up, and GetExceptionInfo reads
' DebugStatus to decide whether to show its dialog.
Option Explicit On

Imports drareDex.clsEnumerations
Imports drareDex.modInterfaceMonitoring
Imports System.IO
Imports System.Windows
Imports System.Xml.XPath
Imports System.Data
Imports Microsoft.Win32


''' <summary>
''' Every field initializer below runs once, the first time any member of the module is used, so a
''' registry read or conversion that throws there surfaces as a type-initialization failure on that
''' first use rather than at the line that caused it.
''' </summary>
Module bsWCF
    ''' <summary>
    ''' Backing store for sPushMessageContents; it lives only in memory, unlike the registry-backed
    ''' settings further down.
    ''' </summary>
    Dim _sPushMessageContents As String

    Private Property sPushMessageContents As String
        Get
            Return _sPushMessageContents
        End Get
        Set(value As String)
            _sPushMessageContents = value
        End Set
    End Property
    ''' <summary>
    ''' Created during module initialization and shared by every caller of this module;
    ''' GetExceptionInfo logs its own entry through it.
    ''' </summary>
    Public objEventLogHandler As New drareDex.clsEventLoggingSCIM()

    ''' <summary>
    ''' Returns a new random Guid in the default format, 32 hex digits split by four hyphens into a
    ''' 36-character string with no braces.
    ''' </summary>
    Public Function GetGUID() As String
        Return System.Guid.NewGuid.ToString()
    End Function
    ''' <summary>
    ''' Builds a multi-line report of an exception, returns it so the caller can log or store it,
    ''' and may also show it in a dialog. psFunctionName and psModuleName are only echoed into the
    ''' header, so the caller is responsible for saying where the failure happened.
    ''' </summary>
    Public Function GetExceptionInfo(ByVal ex As Exception, ByVal psFunctionName As String, ByVal psModuleName As String, ByVal psIsDebugOnly As Boolean, Optional psAdditionalInfo As String = "") As String
        Dim saErrMsg() As String
        Dim saInnerErrorMsg() As String
        Dim sReturnVal As String = ""
        Dim sInnerErrorMsg As String
        Dim sStackTraceMsg As String
        Dim sStackTrace() As String
        Dim sParsedStackTraceMsg As String = ""
        Dim lExceptionHandle As Integer
        Dim sFullFunctionName As String
        Dim sAdditionalInfo As String
        'get the name of this function (throw in module name for safety)
        sFullFunctionName = System.Reflection.MethodBase.GetCurrentMethod.Name _
                              & ":" & System.Reflection.MethodBase.GetCurrentMethod.Module.Name.ToString

        ' Logs entry under the reflected name built just above, which is GetExceptionInfo, a
        ' colon, and the name of the module file that contains it.
        objEventLogHandler.LogDiagnosticData("Entering " & sFullFunctionName)

        ' The header names the caller-supplied function and module, then a row of asterisks
        ' separates it from the details that follow.
        sReturnVal = "An exception was thrown in " & psFunctionName & " in module " & psModuleName & ". " & vbNewLine & _
                     "The exception details are as follows: " & vbNewLine & _
                     "************************************************************************" & vbNewLine
        sInnerErrorMsg = ""
        ' Only the first inner exception's message is taken; inner exceptions nested below that
        ' one are not walked.
        If ex.InnerException IsNot Nothing Then sInnerErrorMsg = ex.InnerException.Message.ToString
        ' Covers both the case with no inner exception and an inner exception whose message is
        ' blank, so the report always has a line in this position.
        If sInnerErrorMsg = "" Then sInnerErrorMsg = "No Inner Exception Data"
        ' GetHRForException gives the exception's HRESULT as an Integer; formatting with X8 prints
        ' its bit pattern as eight uppercase hex digits, so a value of -1 appears as 0xFFFFFFFF.
        lExceptionHandle = System.Runtime.InteropServices.Marshal.GetHRForException(ex)
        ' Appends the type name, the HRESULT, the message, the inner message and the raw
        ' stack-trace text in that order, each ending in a newline.
        sReturnVal = sReturnVal & ex.GetType.ToString & "(0x" & lExceptionHandle.ToString("X8") & "): " & ex.Message _
          & System.Environment.NewLine & sInnerErrorMsg & System.Environment.NewLine & ex.StackTrace & System.Environment.NewLine
        ' Passing True asks StackTrace to capture file names and line numbers, which frames only
        ' carry when debugging symbols are available for them.
        Dim st = New StackTrace(ex, True)

        For Each sf As StackFrame In st.GetFrames
            If sf.GetFileLineNumber() > 0 Then
                ' Only the base file name is printed: a frame from a file deep in a source tree
                ' shows as just bsWCF.vb, for example, not its full path.
                sReturnVal = sReturnVal & "Line:" & sf.GetFileLineNumber() & " Filename: " & Path.GetFileName(sf.GetFileName()) & System.Environment.NewLine
            End If
        Next
        ' The dialog is suppressed only when the call is marked debug-only and DebugStatus is off;
        ' with psIsDebugOnly False it is shown every time. MsgBox is modal, so the calling thread
        ' waits here until the user closes it.
        If psIsDebugOnly And DebugStatus Then
            MsgBox(sReturnVal)
        ElseIf Not psIsDebugOnly Then
            MsgBox(sReturnVal)
        End If

        ' The returned text is the same text that was shown, so a caller can persist exactly what
        ' the user saw.
        Return sReturnVal

    End Function

    ''' <summary>
    ''' WithEvents lets procedures in this module attach to this object's events through Handles
    ''' clauses; assigning another instance moves those handlers to it, and setting Nothing detaches
    ''' them.
    ''' </summary>
    Public WithEvents AutoCADController As AcadWCFController

    ''' <summary>
    ''' Starts False on every run and is never written to the registry, unlike the settings below.
    ''' </summary>
    Private _PreLoaded As Boolean = False
    Public Property PreLoaded() As Boolean
        Get
            Return _PreLoaded
        End Get
        Set(ByVal value As Boolean)
            _PreLoaded = value
        End Set
    End Property

    ''' <summary>
    ''' Read from the registry once at start-up, but the setter below changes only the in-memory
    ''' copy, so a new value does not survive a restart. If the registry key is absent, GetValue
    ''' returns Nothing instead of the default, and the field is left as Nothing.
    ''' </summary>
    Private _HMISS As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "Second_shift", "")
    Public Property HMISS() As String
        Get
            Return _HMISS
        End Get
        Set(ByVal value As String)
            _HMISS = value
        End Set
    End Property

    ''' <summary>
    ''' This value is read from a nested subkey that differs from the one most scim_ settings use,
    ''' so the two groups are stored in separate places.
    ''' </summary>
    Private _DebugStatus As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D", "DebugStatus", "0")
    Private _MonitoringIsActive As Boolean = False
    ''' <summary>
    ''' Only the exact string "1" reads as True; "true", " 1" or a missing key all read as False.
    ''' GetExceptionInfo reads this property on every call.
    ''' </summary>
    Public Property DebugStatus() As Boolean
        Get
            If _DebugStatus = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Only True or False can arrive here, so this setter only ever writes "1" or "0" to
            ' the registry.
            If value Then
                _DebugStatus = "1"
            Else
                _DebugStatus = "0"
            End If
            ' The registry is written on every set, even when the value has not changed. The field
            ' is updated first, so if this write throws, the in-memory value has already changed
            ' while the stored one has not.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D", "DebugStatus", _DebugStatus)
        End Set
    End Property

    Private _PipeInUse As Boolean = False

    ''' <summary>
    ''' This value is read from yet another subkey, separate from both the application subkey and
    ''' the nested one used by DebugStatus.
    ''' </summary>
    Private _StartCommandCenterMonitor As String = Registry.GetValue(
            "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\CommandCenter",
            "StartCommandCenterMonitor", "0")
    ''' <summary>
    ''' Follows the same "1"/"0" convention as DebugStatus, with the registry write coming after the
    ''' field update.
    ''' </summary>
    Public Property StartCommandCenterMonitor() As Boolean
        Get
            If _StartCommandCenterMonitor = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _StartCommandCenterMonitor = "1"
            Else
                _StartCommandCenterMonitor = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\CommandCenter", "StartCommandCenterMonitor", _StartCommandCenterMonitor)
        End Set
    End Property


    Private _scim_CommandCenterMonitoringActive As String = Registry.GetValue(
                   "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                   "scim_CommandCenterMonitoringActive", "0")
    ''' <summary>
    ''' If the application subkey itself is missing, the field holds Nothing; VB compares that as
    ''' unequal to "1", so the property reads False rather than throwing.
    ''' </summary>
    Public Property scim_CommandCenterMonitoringActive() As Boolean
        Get
            If _scim_CommandCenterMonitoringActive = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _scim_CommandCenterMonitoringActive = "1"
            Else
                _scim_CommandCenterMonitoringActive = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_CommandCenterMonitoringActive", _scim_CommandCenterMonitoringActive)
        End Set
    End Property

    Private _scim_PublishMessages As String = Registry.GetValue(
                "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                "scim_PublishMessages", "0")
    ''' <summary>
    ''' Read once; a change made directly in the registry by another process is not seen until this
    ''' process restarts, while a change made through this setter takes effect at once.
    ''' </summary>
    Public Property scim_PublishMessages() As Boolean
        Get
            If _scim_PublishMessages = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _scim_PublishMessages = "1"
            Else
                _scim_PublishMessages = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_PublishMessages", _scim_PublishMessages)
        End Set
    End Property

    Private _scim_TerminateOnAnomaly As String = Registry.GetValue(
                "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                "scim_TerminateOnAnomaly", "0")
    ''' <summary>
    ''' Same storage and read-once behaviour as the other flags in the application subkey.
    ''' </summary>
    Public Property scim_TerminateOnAnomaly() As Boolean
        Get
            If _scim_TerminateOnAnomaly = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _scim_TerminateOnAnomaly = "1"
            Else
                _scim_TerminateOnAnomaly = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_TerminateOnAnomaly", _scim_TerminateOnAnomaly)
        End Set
    End Property

    Private _scim_RestartAfterTermination As String = Registry.GetValue(
                "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                "scim_RestartAfterTermination", "0")
    ''' <summary>
    ''' Reads False until a "1" is stored, either through this setter or directly in the registry
    ''' before start-up.
    ''' </summary>
    Public Property scim_RestartAfterTermination() As Boolean
        Get
            If _scim_RestartAfterTermination = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _scim_RestartAfterTermination = "1"
            Else
                _scim_RestartAfterTermination = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_RestartAfterTermination", _scim_RestartAfterTermination)
        End Set
    End Property

    ''' <summary>
    ''' Integer settings convert whatever GetValue returns. The string default "180000" becomes
    ''' 180000, a stored DWORD comes back as an Integer, and a missing subkey yields Nothing, which
    ''' converts to 0. A stored string that is not a whole number makes this conversion throw during
    ''' module initialization.
    ''' </summary>
    Private _scim_PulseReadInterval As Integer = Registry.GetValue(
                    "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                    "scim_PulseReadInterval", "180000")
    Public Property scim_PulseReadInterval() As Integer
        Get
            Return _scim_PulseReadInterval
        End Get
        Set(ByVal value As Integer)
            _scim_PulseReadInterval = value
            ' Passing an Integer makes SetValue store a DWORD, so after the first set the registry
            ' holds a number rather than the default's string form; the getter's conversion
            ' accepts both.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_PulseReadInterval", value)
        End Set
    End Property

    Private _scim_NoContactThreshold As Integer = Registry.GetValue(
                   "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                   "scim_NoContactThreshold", "100000")
    ''' <summary>
    ''' Any Integer is accepted and stored; no range is enforced here.
    ''' </summary>
    Public Property scim_NoContactThreshold() As Integer
        Get
            Return _scim_NoContactThreshold
        End Get
        Set(ByVal value As Integer)
            _scim_NoContactThreshold = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_NoContactThreshold", value)
        End Set
    End Property

    Private _scim_Pulse As Integer = Registry.GetValue(
                    "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                    "scim_Pulse", "3000")
    ''' <summary>
    ''' Same read-once, write-through pattern as scim_PulseReadInterval, with its own default.
    ''' </summary>
    Public Property scim_Pulse() As Integer
        Get
            Return _scim_Pulse
        End Get
        Set(ByVal value As Integer)
            _scim_Pulse = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_Pulse", value)
        End Set
    End Property


    ''' <summary>
    ''' The default here is "1", so this reads True when the value name is missing but the subkey
    ''' exists. If the subkey itself is missing, GetValue returns Nothing and the property reads
    ''' False instead.
    ''' </summary>
    Private _scim_ShutDownAutomationOnJobFail As String = Registry.GetValue(
                   "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                   "scim_ShutDownAutomationOnJobFail", "1")
    Public Property scim_ShutDownAutomationOnJobFail() As Boolean
        Get
            If _scim_ShutDownAutomationOnJobFail = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _scim_ShutDownAutomationOnJobFail = "1"
            Else
                _scim_ShutDownAutomationOnJobFail = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_ShutDownAutomationOnJobFail", _scim_ShutDownAutomationOnJobFail)
        End Set
    End Property

    Private _scim_KillBatchOnJobFail As String = Registry.GetValue(
                       "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                       "scim_KillBatchOnJobFail", "1")
    ''' <summary>
    ''' Has the same "1" default, and the same False result when the subkey is missing, as
    ''' scim_ShutDownAutomationOnJobFail.
    ''' </summary>
    Public Property scim_KillBatchOnJobFail() As Boolean
        Get
            If _scim_KillBatchOnJobFail = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _scim_KillBatchOnJobFail = "1"
            Else
                _scim_KillBatchOnJobFail = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_KillBatchOnJobFail", _scim_KillBatchOnJobFail)
        End Set
    End Property

    Private _scim_SubscribeToMessages As String = Registry.GetValue(
                "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                "scim_SubscribeToMessages", "0")
    ''' <summary>
    ''' Reads False unless a "1" is stored.
    ''' </summary>
    Public Property scim_SubscribeToMessages() As Boolean
        Get
            If _scim_SubscribeToMessages = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _scim_SubscribeToMessages = "1"
            Else
                _scim_SubscribeToMessages = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_SubscribeToMessages", _scim_SubscribeToMessages)
        End Set
    End Property

    ''' <summary>
    ''' Read from a separate subkey. Unlike scim_MonitorFolder, there is no fallback after GetValue,
    ''' so a missing subkey leaves this field as Nothing.
    ''' </summary>
    Private _scim_CommandCenterChannel As String = Registry.GetValue(
                        "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter",
                        "CommandCenterChannel", "net.pipe://localhost/rcSysMon1/abc")
    Public Property scim_CommandCenterChannel() As String
        Get
            Return _scim_CommandCenterChannel
        End Get
        Set(ByVal value As String)
            _scim_CommandCenterChannel = value
            ' Only the string is stored; nothing here checks that it is a usable endpoint address.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "CommandCenterChannel", value)
        End Set
    End Property


    ''' <summary>
    ''' The default path is used when the value name or the key is missing.
    ''' </summary>
    Private _scim_MonitorFolder As String = If(Registry.GetValue(
                        "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter",
                        "MonitorFolder", "c:\Router-CIM\MonitorQueue"), "c:\Router-CIM\MonitorQueue")
    ''' <summary>
    ''' Every read checks for the folder and creates it, along with any missing parent folders, so
    ''' callers can write into the returned path directly. An invalid or inaccessible path makes the
    ''' getter itself throw.
    ''' </summary>
    Public Property scim_MonitorFolder() As String
        Get
            If My.Computer.FileSystem.DirectoryExists(_scim_MonitorFolder) = False Then _
                    My.Computer.FileSystem.CreateDirectory(_scim_MonitorFolder)
            Return _scim_MonitorFolder
        End Get
        Set(ByVal value As String)
            ' The registry is written before the cache, so if the write throws, the old path stays
            ' in effect. The new folder is not created until the next read of the property.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "MonitorFolder", value)
            _scim_MonitorFolder = value
        End Set
    End Property


    Private _scim_ApplicationExecutableLocation As String = Registry.GetValue(
                    "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                    "scim_ApplicationExecutableLocation", "")
    ''' <summary>
    ''' Stored as given; no check is made here that the path exists.
    ''' </summary>
    Public Property scim_ApplicationExecutableLocation() As String
        Get
            Return _scim_ApplicationExecutableLocation
        End Get
        Set(ByVal value As String)
            _scim_ApplicationExecutableLocation = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_ApplicationExecutableLocation", value)
        End Set
    End Property

    Private _scim_EndAutomationJob As String = Registry.GetValue(
              "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
              "scim_EndAutomationJob", "0")
    ''' <summary>
    ''' Stored as "1"/"0" like the other flags, so any reader of that registry value sees a change
    ''' from the moment the setter runs.
    ''' </summary>
    Public Property scim_EndAutomationJob() As Boolean
        Get
            If _scim_EndAutomationJob = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _scim_EndAutomationJob = "1"
            Else
                _scim_EndAutomationJob = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_EndAutomationJob", _scim_EndAutomationJob)
        End Set
    End Property

    ''' <summary>
    ''' The CPU, disk and memory groups each pair an on/off flag with a polling interval, a sampling
    ''' value and a threshold, all read once at start-up and written through on every set.
    ''' </summary>
    Private _scim_MonitorCPU As String = Registry.GetValue(
                "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                "scim_MonitorCPU", "0")
    Public Property scim_MonitorCPU() As Boolean
        Get
            If _scim_MonitorCPU = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _scim_MonitorCPU = "1"
            Else
                _scim_MonitorCPU = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_MonitorCPU", _scim_MonitorCPU)
        End Set
    End Property

    Private _scim_CPUPollingInterval As Integer = Registry.GetValue(
                    "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                    "scim_CPUPollingInterval", "3000")
    Public Property scim_CPUPollingInterval() As Integer
        Get
            Return _scim_CPUPollingInterval
        End Get
        Set(ByVal value As Integer)
            _scim_CPUPollingInterval = value
            ' Writes the field rather than the value parameter; the two are equal at this point,
            ' so the stored number matches what the getter returns.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_CPUPollingInterval", _scim_CPUPollingInterval)
        End Set
    End Property

    Private _scim_CPUSampling As Integer = Registry.GetValue(
                    "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                    "scim_CPUSampling", "150")
    Public Property scim_CPUSampling() As Integer
        Get
            Return _scim_CPUSampling
        End Get
        Set(ByVal value As Integer)
            _scim_CPUSampling = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_CPUSampling", _scim_CPUSampling)
        End Set
    End Property

    Private _scim_CPUThreshold As Integer = Registry.GetValue(
                    "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                    "scim_CPUThreshold", "99")
    ''' <summary>
    ''' Any Integer is accepted and stored; no clamping or range check happens here.
    ''' </summary>
    Public Property scim_CPUThreshold() As Integer
        Get
            Return _scim_CPUThreshold
        End Get
        Set(ByVal value As Integer)
            _scim_CPUThreshold = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_CPUThreshold", _scim_CPUThreshold)
        End Set
    End Property

    Private _scim_MonitorDisk As String = Registry.GetValue(
                "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                "scim_MonitorDisk", "0")
    ''' <summary>
    ''' Same "1"/"0" storage as scim_MonitorCPU, in the same application subkey.
    ''' </summary>
    Public Property scim_MonitorDisk() As Boolean
        Get
            If _scim_MonitorDisk = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _scim_MonitorDisk = "1"
            Else
                _scim_MonitorDisk = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_MonitorDisk", _scim_MonitorDisk)
        End Set
    End Property

    Private _scim_DiskPollingInterval As Integer = Registry.GetValue(
                    "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                    "scim_DiskPollingInterval", "3000")
    Public Property scim_DiskPollingInterval() As Integer
        Get
            Return _scim_DiskPollingInterval
        End Get
        Set(ByVal value As Integer)
            _scim_DiskPollingInterval = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_DiskPollingInterval", _scim_DiskPollingInterval)
        End Set
    End Property

    Private _scim_DiskSampling As Integer = Registry.GetValue(
                    "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                    "scim_DiskSampling", "150")
    Public Property scim_DiskSampling() As Integer
        Get
            Return _scim_DiskSampling
        End Get
        Set(ByVal value As Integer)
            _scim_DiskSampling = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_DiskSampling", _scim_DiskSampling)
        End Set
    End Property

    Private _scim_DiskThreshold As Integer = Registry.GetValue(
                    "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                    "scim_DiskThreshold", "99")
    ''' <summary>
    ''' Same "99" string default as the CPU threshold, converted to 99 when the value name is
    ''' missing.
    ''' </summary>
    Public Property scim_DiskThreshold() As Integer
        Get
            Return _scim_DiskThreshold
        End Get
        Set(ByVal value As Integer)
            _scim_DiskThreshold = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_DiskThreshold", _scim_DiskThreshold)
        End Set
    End Property

    Private _scim_MonitorMemory As String = Registry.GetValue(
            "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
            "scim_MonitorMemory", "0")
    ''' <summary>
    ''' Off unless a "1" is stored, like the CPU and disk flags.
    ''' </summary>
    Public Property scim_MonitorMemory() As Boolean
        Get
            If _scim_MonitorMemory = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _scim_MonitorMemory = "1"
            Else
                _scim_MonitorMemory = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_MonitorMemory", _scim_MonitorMemory)
        End Set
    End Property

    Private _scim_MemoryPollingInterval As Integer = Registry.GetValue(
                    "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                    "scim_MemoryPollingInterval", "3000")
    Public Property scim_MemoryPollingInterval() As Integer
        Get
            Return _scim_MemoryPollingInterval
        End Get
        Set(ByVal value As Integer)
            _scim_MemoryPollingInterval = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_MemoryPollingInterval", _scim_MemoryPollingInterval)
        End Set
    End Property

    Private _scim_MemorySampling As Integer = Registry.GetValue(
                    "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                    "scim_MemorySampling", "150")
    Public Property scim_MemorySampling() As Integer
        Get
            Return _scim_MemorySampling
        End Get
        Set(ByVal value As Integer)
            _scim_MemorySampling = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_MemorySampling", _scim_MemorySampling)
        End Set
    End Property

    Private _scim_MemoryThreshold As Integer = Registry.GetValue(
                    "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D",
                    "scim_MemoryThreshold", "100000")
    ''' <summary>
    ''' The default here is the string "100000" rather than the "99" used by the CPU and disk
    ''' thresholds; the number is kept exactly as converted, with no scaling.
    ''' </summary>
    Public Property scim_MemoryThreshold() As Integer
        Get
            Return _scim_MemoryThreshold
        End Get
        Set(ByVal value As Integer)
            _scim_MemoryThreshold = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_MemoryThreshold", _scim_MemoryThreshold)
        End Set
    End Property

    ''' <summary>
    ''' The contract-termination flags, the delay and the custom-action flag all use the nested
    ''' subkey shared with DebugStatus, not the application subkey used by the monitoring settings.
    ''' </summary>
    Private _scim_TerminateIfActiveAfterContractTermination As String = Registry.GetValue(
                    "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D",
                    "scim_TerminateIfActiveAfterContractTermination", "0")
    Public Property scim_TerminateIfActiveAfterContractTermination() As Boolean
        Get
            If _scim_TerminateIfActiveAfterContractTermination = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _scim_TerminateIfActiveAfterContractTermination = "1"
            Else
                _scim_TerminateIfActiveAfterContractTermination = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D", "scim_TerminateIfActiveAfterContractTermination", _scim_TerminateIfActiveAfterContractTermination)
        End Set
    End Property

    Private _scim_MonitorPostContractTermination As String = Registry.GetValue(
                    "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D",
                    "scim_MonitorPostContractTermination", "0")
    ''' <summary>
    ''' Reads False unless "1" is stored under the nested subkey; a value under the application
    ''' subkey is not consulted.
    ''' </summary>
    Public Property scim_MonitorPostContractTermination() As Boolean
        Get
            If _scim_MonitorPostContractTermination = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _scim_MonitorPostContractTermination = "1"
            Else
                _scim_MonitorPostContractTermination = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D", "scim_MonitorPostContractTermination", _scim_MonitorPostContractTermination)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other numeric settings, the default is the Integer 30 rather than a string, so a
    ''' missing value name needs no string conversion. A missing subkey still yields Nothing, and
    ''' therefore 0.
    ''' </summary>
    Private _scim_DelayInAppTerminationAfterContractTermination As Integer =
            Registry.GetValue(
                        "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D",
                        "scim_DelayInAppTerminationAfterContractTermination", 30)
    Public Property scim_DelayInAppTerminationAfterContractTermination() As Integer
        Get
            Return _scim_DelayInAppTerminationAfterContractTermination
        End Get
        Set(ByVal value As Integer)
            _scim_DelayInAppTerminationAfterContractTermination = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D", "scim_DelayInAppTerminationAfterContractTermination", _scim_DelayInAppTerminationAfterContractTermination)
        End Set
    End Property

    Private _scim_CustomActionIfActiveAfterContractTermination As String =
        Registry.GetValue(
                    "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D",
                    "scim_CustomActionIfActiveAfterContractTermination", "0")
    ''' <summary>
    ''' Uses the same "1"/"0" storage and nested subkey as
    ''' scim_TerminateIfActiveAfterContractTermination.
    ''' </summary>
    Public Property scim_CustomActionIfActiveAfterContractTermination() As Boolean
        Get
            If _scim_CustomActionIfActiveAfterContractTermination = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _scim_CustomActionIfActiveAfterContractTermination = "1"
            Else
                _scim_CustomActionIfActiveAfterContractTermination = "0"
            End If
            ' As with the other setters, the field changes before this write, so a failing write
            ' leaves the cache and the registry out of step until the next successful set.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D", "scim_CustomActionIfActiveAfterContractTermination", _scim_CustomActionIfActiveAfterContractTermination)
        End Set
    End Property

End Module
