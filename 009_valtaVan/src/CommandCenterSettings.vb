' Exposes per-user automation and monitoring settings as typed properties backed by values under
' HKEY_CURRENT_USER. Every private field is initialised from the registry when an instance is
' constructed, so each instance holds a snapshot taken at that moment, and changes made by another
' instance or process are not seen until a new instance is created. Each setter updates its field
' and writes the value back at once, so there is no separate save step and no call order to
' respect. On/off switches are held as the strings "1" and "0" and surfaced as Booleans, while
' numeric settings are held as Integers. One group of settings is repeated with acad_ names under
' its own subkey, and two pairs of properties share the same registry values.
Imports Microsoft.Win32

Public Class CommandCenterSettings
    ''' <summary>
    ''' The body is empty because all the work happens in the field initializers below, which VB
    ''' runs as part of this constructor before the body. Constructing an instance therefore
    ''' performs every registry read in the class, and any conversion failure in those reads is
    ''' thrown from New.
    ''' </summary>
    Public Sub New()
    End Sub

#Region ":: Communications Channels"
    ''' <summary>
    ''' The getter returns only the in-memory copy loaded at construction. Writing this property is
    ''' the only way the copy changes inside this instance.
    ''' </summary>
    Public Property CommCentChannelService As String
        Get
            Return _CommCentChannelService
        End Get

        Set(value As String)
            _CommCentChannelService = value
            ' Passing a String makes Registry.SetValue store a string value, and it creates the
            ' key if it does not exist yet. The field is assigned before this write, so if the
            ' write throws, the field still holds the new value.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommCentChannelService", value)
        End Set
    End Property

    ''' <summary>
    ''' This follows the same write-through pattern as CommCentChannelService, but it uses its own
    ''' value name under the same key.
    ''' </summary>
    Public Property CommCentChannelClient As String
        Get
            Return _CommCentChannelClient
        End Get

        Set(value As String)
            _CommCentChannelClient = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommCentChannelClient", value)
        End Set
    End Property

    ''' <summary>
    ''' Registry.GetValue returns the supplied default when the value name is missing under an
    ''' existing key. It returns Nothing when the key itself is absent, and this field has no
    ''' fallback for that case. The initializer's position after the properties does not matter,
    ''' because every initializer has run before any property can be used.
    ''' </summary>
    Private _CommCentChannelClient As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommCentChannelClient", "net.pipe://localhost/rcCommCent")
    ''' <summary>
    ''' The default here extends the client default by one more path segment. The two channel
    ''' settings can be changed independently, so nothing keeps them related once either one is set.
    ''' </summary>
    Private _CommCentChannelService As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommCentChannelService", "net.pipe://localhost/rcCommCent/Service")
#End Region

#Region ":: Command Center general settings"
    ''' <summary>
    ''' The flag is held as the raw registry string rather than a Boolean, so the stored text can be
    ''' round-tripped. It defaults to "0" when the value name is missing.
    ''' </summary>
    Private _StartCommandCenterMonitor As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\CommandCenter", "StartCommandCenterMonitor", "0")
    Public Property StartCommandCenterMonitor As Boolean
        Get
            ' Only the exact string "1" counts as True. Values such as "true", " 1" or "01", and a
            ' Nothing from an absent key, all read as False, because VB compares Nothing as an
            ' empty string.
            If _StartCommandCenterMonitor = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            ' The setter normalises the field to exactly "1" or "0", so once this property has
            ' been written, the getter's comparison matches what was set.
            If (value) Then
                _StartCommandCenterMonitor = "1"
            Else
                _StartCommandCenterMonitor = "0"
            End If
            ' The field itself is written, not the Boolean, so the registry receives the string
            ' "1" or "0". That keeps the stored form the same as the one this class reads back at
            ' construction.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\CommandCenter", "StartCommandCenterMonitor", _StartCommandCenterMonitor)
        End Set
    End Property

#End Region

#Region ":: Generic Automation Settings"
    ''' <summary>
    ''' Unlike most settings, this one lives in a CommandCenter key beside the main application key
    ''' rather than under it. The acad_CommandCenterChannel field reads the very same value name
    ''' from the same key.
    ''' </summary>
    Private _CommandCenterChannel As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "CommandCenterChannel", "net.pipe://localhost/rcSysMon1/abc")
    Public Property CommandCenterChannel As String
        Get
            Return _CommandCenterChannel
        End Get

        Set(value As String)
            ' Only this instance's field is updated. In the same instance, the field behind
            ' acad_CommandCenterChannel keeps its old text even though the registry now holds the
            ' new one.
            _CommandCenterChannel = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "CommandCenterChannel", value)
        End Set
    End Property

    ''' <summary>
    ''' This is the first of the settings under the Automation subkey. Each Boolean there follows
    ''' the same "1"/"0" string convention as StartCommandCenterMonitor.
    ''' </summary>
    Private _CommandCenterMonitoringActive As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CommandCenterMonitoringActive", "0")
    Public Property CommandCenterMonitoringActive As Boolean
        Get
            ' Example: if the registry holds "1", the field is "1" and this returns True. If it
            ' holds "0", or the value is missing so the default "0" applies, this returns False.
            If _CommandCenterMonitoringActive = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _CommandCenterMonitoringActive = "1"
            Else
                _CommandCenterMonitoringActive = "0"
            End If
            ' A Boolean passed as True is stored as the string "1", not as a number. Code outside
            ' this class that expects a DWORD here would see a string value.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CommandCenterMonitoringActive", _CommandCenterMonitoringActive)
        End Set
    End Property

    ''' <summary>
    ''' If(...) supplies the default folder when GetValue returns Nothing, which happens when the
    ''' CommandCenter key does not exist. As a result this field is never Nothing after
    ''' construction, unlike the plain GetValue fields.
    ''' </summary>
    Private _MonitorFolder As String = If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "MonitorFolder", "c:\Router-CIM\MonitorQueue"), "c:\Router-CIM\MonitorQueue")
    ''' <summary>
    ''' The setter does not create the folder. A new path only comes into existence when the getter
    ''' is next read.
    ''' </summary>
    Public Property MonitorFolder As String
        Get
            ' Every read creates the folder if it does not exist, so the returned path exists at
            ' the moment it is returned. If the path cannot be created, the exception comes out of
            ' this getter rather than out of the constructor.
            If My.Computer.FileSystem.DirectoryExists(_MonitorFolder) = False Then
                ' CreateDirectory also creates any missing parent folders, so a nested path that
                ' is entirely new is built in one call.
                My.Computer.FileSystem.CreateDirectory(_MonitorFolder)
            End If
            Return _MonitorFolder

        End Get

        Set(value As String)
            ' Here the registry is written before the field, so if SetValue throws, the field
            ' keeps its previous path. The acad_MonitorFolder field reads the same registry value,
            ' but it is not updated by this setter in the same instance.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "MonitorFolder", value)
            _MonitorFolder = value
        End Set
    End Property

    ''' <summary>
    ''' The default is an empty string, so with no stored value the property returns "" rather than
    ''' a path. If the Automation subkey is absent, it returns Nothing instead.
    ''' </summary>
    Private _ApplicationExecutableLocation As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ApplicationExecutableLocation", "")
    ''' <summary>
    ''' This is a plain write-through string, with no check that the location exists or points to a
    ''' file.
    ''' </summary>
    Public Property ApplicationExecutableLocation As String
        Get
            Return _ApplicationExecutableLocation
        End Get

        Set(value As String)
            _ApplicationExecutableLocation = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ApplicationExecutableLocation", value)
        End Set
    End Property

    ''' <summary>
    ''' This switch defaults to "1", so when the subkey exists but the value is missing, the getter
    ''' reports True.
    ''' </summary>
    Private _ShutDownAutomationOnJobFail As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ShutDownAutomationOnJobFail", "1")
    ''' <summary>
    ''' The getter follows the same "1" test as the other switches. For this switch, that means a
    ''' fresh value name reads as enabled, while any stored value other than "1" reads as disabled.
    ''' </summary>
    Public Property ShutDownAutomationOnJobFail As Boolean
        Get
            If _ShutDownAutomationOnJobFail = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _ShutDownAutomationOnJobFail = "1"
            Else
                _ShutDownAutomationOnJobFail = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ShutDownAutomationOnJobFail", _ShutDownAutomationOnJobFail)
        End Set
    End Property

    ''' <summary>
    ''' The default here is "0", while the acad_ counterpart defaults to "1". The two settings
    ''' therefore start out opposite until one is written.
    ''' </summary>
    Private _KillBatchOnJobFail As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "KillBatchOnJobFail", "0")
    Public Property KillBatchOnJobFail As Boolean
        Get
            If _KillBatchOnJobFail = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            ' Setting False writes "0" rather than deleting the value, so the default no longer
            ' applies after the first write.
            If (value) Then
                _KillBatchOnJobFail = "1"
            Else
                _KillBatchOnJobFail = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "KillBatchOnJobFail", _KillBatchOnJobFail)
        End Set
    End Property


    ''' <summary>
    ''' This is a per-user switch in the Automation subkey with a default of "0".
    ''' </summary>
    Private _SubscribeToMessages As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SubscribeToMessages", "0")
    Public Property SubscribeToMessages As Boolean
        Get
            If _SubscribeToMessages = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _SubscribeToMessages = "1"
            Else
                _SubscribeToMessages = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SubscribeToMessages", _SubscribeToMessages)
        End Set
    End Property

    ''' <summary>
    ''' This switch is independent of SubscribeToMessages, and nothing in the class enforces any
    ''' relation between the two.
    ''' </summary>
    Private _PublishMessages As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PublishMessages", "0")
    Public Property PublishMessages As Boolean
        Get
            If _PublishMessages = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _PublishMessages = "1"
            Else
                _PublishMessages = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PublishMessages", _PublishMessages)
        End Set
    End Property

    ''' <summary>
    ''' This is one of the Automation switches that defaults to "1", so it reads True until it is
    ''' explicitly set to False.
    ''' </summary>
    Private _TerminateOnAnomaly As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TerminateOnAnomaly", "1")
    Public Property TerminateOnAnomaly As Boolean
        Get
            If _TerminateOnAnomaly = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _TerminateOnAnomaly = "1"
            Else
                _TerminateOnAnomaly = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TerminateOnAnomaly", _TerminateOnAnomaly)
        End Set
    End Property

    ''' <summary>
    ''' This switch defaults to "0". The class does not tie it to TerminateOnAnomaly, so it can be
    ''' True while that one is False.
    ''' </summary>
    Private _RestartAfterTermination As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "RestartAfterTermination", "0")
    Public Property RestartAfterTermination As Boolean
        Get
            If _RestartAfterTermination = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _RestartAfterTermination = "1"
            Else
                _RestartAfterTermination = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "RestartAfterTermination", _RestartAfterTermination)
        End Set
    End Property

    ''' <summary>
    ''' This switch defaults to "0" and is stored as a string like the others in this region.
    ''' </summary>
    Private _EndAutomationJob As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "EndAutomationJob", "0")
    Public Property EndAutomationJob As Boolean
        Get
            If _EndAutomationJob = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _EndAutomationJob = "1"
            Else
                _EndAutomationJob = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "EndAutomationJob", _EndAutomationJob)
        End Set
    End Property

    ''' <summary>
    ''' GetValue returns Object. Assigning it to an Integer relies on implicit conversion, which
    ''' needs Option Strict Off: a missing value gives the string "180000", which becomes 180000. A
    ''' stored non-numeric string makes the conversion throw during construction, and a Nothing from
    ''' an absent key becomes 0.
    ''' </summary>
    Private _PulseReadInterval As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PulseReadInterval", "180000")
    Public Property PulseReadInterval As Integer
        Get
            Return _PulseReadInterval
        End Get

        Set(value As Integer)
            _PulseReadInterval = value
            ' Passing an Integer makes SetValue store a DWORD. On the next construction GetValue
            ' returns it as an Integer, so no string conversion is involved after the first write.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PulseReadInterval", value)
        End Set
    End Property

    ''' <summary>
    ''' This uses the same string-to-Integer conversion as PulseReadInterval, with a default of
    ''' 100000.
    ''' </summary>
    Private _NoContactThreshold As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "NoContactThreshold", "100000")
    Public Property NoContactThreshold As Integer
        Get
            Return _NoContactThreshold
        End Get

        Set(value As Integer)
            _NoContactThreshold = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "NoContactThreshold", value)
        End Set
    End Property

    ''' <summary>
    ''' The default of "3000" becomes the Integer 3000. The class does not check any relation
    ''' between this value and PulseReadInterval or NoContactThreshold.
    ''' </summary>
    Private _Pulse As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "Pulse", "3000")
    Public Property Pulse As Integer
        Get
            Return _Pulse
        End Get

        Set(value As Integer)
            ' Any Integer is accepted, including zero and negative numbers. Range checks, if any,
            ' must be made by the callers.
            _Pulse = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "Pulse", value)
        End Set
    End Property

    ''' <summary>
    ''' This is the first of three monitor groups (CPU, Disk, Memory) that each pair an on/off
    ''' switch with a polling interval, a sampling value and a threshold.
    ''' </summary>
    Private _MonitorCPU As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MonitorCPU", "0")
    Public Property MonitorCPU As Boolean
        Get
            If _MonitorCPU = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _MonitorCPU = "1"
            Else
                _MonitorCPU = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MonitorCPU", _MonitorCPU)
        End Set
    End Property

    ''' <summary>
    ''' The default is 3000 after conversion, the same as the Disk and Memory polling defaults.
    ''' </summary>
    Private _CPUPollingInterval As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CPUPollingInterval", "3000")
    Public Property CPUPollingInterval As Integer
        Get
            Return _CPUPollingInterval
        End Get

        Set(value As Integer)
            _CPUPollingInterval = value
            ' Writing the field rather than value makes no difference here, because the two are
            ' equal at this point. Either way the registry receives a DWORD.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CPUPollingInterval", _CPUPollingInterval)
        End Set
    End Property

    ''' <summary>
    ''' The default "150" converts to 150. It is stored and returned unchanged, with no link to
    ''' CPUPollingInterval.
    ''' </summary>
    Private _CPUSampling As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CPUSampling", "150")
    Public Property CPUSampling As Integer
        Get
            Return _CPUSampling
        End Get

        Set(value As Integer)
            _CPUSampling = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CPUSampling", _CPUSampling)
        End Set
    End Property

    ''' <summary>
    ''' The default "99" converts to 99. The class does not limit the value to any range.
    ''' </summary>
    Private _CPUThreshold As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CPUThreshold", "99")
    Public Property CPUThreshold As Integer
        Get
            Return _CPUThreshold
        End Get

        Set(value As Integer)
            _CPUThreshold = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CPUThreshold", _CPUThreshold)
        End Set
    End Property

    ''' <summary>
    ''' This disk switch defaults to "0" and follows the same pattern as MonitorCPU.
    ''' </summary>
    Private _MonitorDisk As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MonitorDisk", "0")
    Public Property MonitorDisk As Boolean
        Get
            If _MonitorDisk = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _MonitorDisk = "1"
            Else
                _MonitorDisk = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MonitorDisk", _MonitorDisk)
        End Set
    End Property

    ''' <summary>
    ''' The default is 3000, which matches CPUPollingInterval, but the two values are stored and
    ''' changed separately.
    ''' </summary>
    Private _DiskPollingInterval As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DiskPollingInterval", "3000")
    Public Property DiskPollingInterval As Integer
        Get
            Return _DiskPollingInterval
        End Get

        Set(value As Integer)
            _DiskPollingInterval = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DiskPollingInterval", _DiskPollingInterval)
        End Set
    End Property

    ''' <summary>
    ''' The default is 150, and a stored non-numeric string makes construction throw, as with the
    ''' other Integer fields.
    ''' </summary>
    Private _DiskSampling As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DiskSampling", "150")
    Public Property DiskSampling As Integer
        Get
            Return _DiskSampling
        End Get

        Set(value As Integer)
            _DiskSampling = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DiskSampling", _DiskSampling)
        End Set
    End Property

    ''' <summary>
    ''' The default is 99, the same as CPUThreshold.
    ''' </summary>
    Private _DiskThreshold As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DiskThreshold", "99")
    Public Property DiskThreshold As Integer
        Get
            Return _DiskThreshold
        End Get

        Set(value As Integer)
            _DiskThreshold = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DiskThreshold", _DiskThreshold)
        End Set
    End Property

    ''' <summary>
    ''' This memory switch defaults to "0".
    ''' </summary>
    Private _MonitorMemory As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MonitorMemory", "0")
    Public Property MonitorMemory As Boolean
        Get
            If _MonitorMemory = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _MonitorMemory = "1"
            Else
                _MonitorMemory = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MonitorMemory", _MonitorMemory)
        End Set
    End Property

    ''' <summary>
    ''' The default is 3000, written back as a DWORD on set.
    ''' </summary>
    Private _MemoryPollingInterval As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MemoryPollingInterval", "3000")
    Public Property MemoryPollingInterval As Integer
        Get
            Return _MemoryPollingInterval
        End Get

        Set(value As Integer)
            _MemoryPollingInterval = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MemoryPollingInterval", _MemoryPollingInterval)
        End Set
    End Property

    ''' <summary>
    ''' The default is 150, the same as the CPU and Disk sampling defaults.
    ''' </summary>
    Private _MemorySampling As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MemorySampling", "150")
    Public Property MemorySampling As Integer
        Get
            Return _MemorySampling
        End Get

        Set(value As Integer)
            _MemorySampling = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MemorySampling", _MemorySampling)
        End Set
    End Property

    ''' <summary>
    ''' The default is 100000, unlike the 99 used for the CPU and Disk thresholds, so the three
    ''' thresholds do not share a common default.
    ''' </summary>
    Private _MemoryThreshold As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MemoryThreshold", "100000")
    Public Property MemoryThreshold As Integer
        Get
            Return _MemoryThreshold
        End Get

        Set(value As Integer)
            _MemoryThreshold = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MemoryThreshold", _MemoryThreshold)
        End Set
    End Property

    ''' <summary>
    ''' This switch defaults to "0". The three settings that follow are independent values that the
    ''' class does not link to it.
    ''' </summary>
    Private _MonitorPostContractTermination As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MonitorPostContractTermination", "0")
    Public Property MonitorPostContractTermination As Boolean
        Get
            If _MonitorPostContractTermination = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _MonitorPostContractTermination = "1"
            Else
                _MonitorPostContractTermination = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MonitorPostContractTermination", _MonitorPostContractTermination)
        End Set
    End Property

    ''' <summary>
    ''' This switch defaults to "0" and is stored as a string.
    ''' </summary>
    Private _TerminateIfActiveAfterContractTermination As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TerminateIfActiveAfterContractTermination", "0")
    Public Property TerminateIfActiveAfterContractTermination As Boolean
        Get
            If _TerminateIfActiveAfterContractTermination = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _TerminateIfActiveAfterContractTermination = "1"
            Else
                _TerminateIfActiveAfterContractTermination = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TerminateIfActiveAfterContractTermination", _TerminateIfActiveAfterContractTermination)
        End Set
    End Property

    ''' <summary>
    ''' Here the default is the Integer 30 rather than a string, so a missing value needs no string
    ''' parsing. A value stored by something else as non-numeric text would still throw on
    ''' conversion.
    ''' </summary>
    Private _DelayInAppTerminationAfterContractTermination As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DelayInAppTerminationAfterContractTermination", 30)
    Public Property DelayInAppTerminationAfterContractTermination As Integer
        Get
            Return _DelayInAppTerminationAfterContractTermination
        End Get

        Set(value As Integer)
            _DelayInAppTerminationAfterContractTermination = value
            ' The value is written as a DWORD, matching the Integer default type used in the
            ' initializer.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DelayInAppTerminationAfterContractTermination", _DelayInAppTerminationAfterContractTermination)
        End Set
    End Property

    ''' <summary>
    ''' This switch defaults to "0". The class does not stop it from being True at the same time as
    ''' TerminateIfActiveAfterContractTermination.
    ''' </summary>
    Private _CustomActionIfActiveAfterContractTermination As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CustomActionIfActiveAfterContractTermination", "0")
    Public Property CustomActionIfActiveAfterContractTermination As Boolean
        Get
            If _CustomActionIfActiveAfterContractTermination = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _CustomActionIfActiveAfterContractTermination = "1"
            Else
                _CustomActionIfActiveAfterContractTermination = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CustomActionIfActiveAfterContractTermination", _CustomActionIfActiveAfterContractTermination)
        End Set
    End Property


#End Region


#Region ":: AutoCAD Specific settings"
    ''' <summary>
    ''' This region repeats the automation settings for acad under their own Acad subkey, with
    ''' acad_-prefixed value names. The exceptions are the channel and monitor folder, which reuse
    ''' shared values. This threshold defaults to 100000.
    ''' </summary>
    Private _acad_NoContactThreshold As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_NoContactThreshold", "100000")
    Public Property acad_NoContactThreshold As Integer
        Get
            Return _acad_NoContactThreshold
        End Get

        Set(value As Integer)
            _acad_NoContactThreshold = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_NoContactThreshold", value)
        End Set
    End Property

    ''' <summary>
    ''' This is separate from CommandCenterMonitoringActive: it is stored under the Acad subkey with
    ''' its own name and default "0".
    ''' </summary>
    Private _acad_CommandCenterMonitoringActive As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_CommandCenterMonitoringActive", "0")
    Public Property acad_CommandCenterMonitoringActive As Boolean
        Get
            If _acad_CommandCenterMonitoringActive = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _acad_CommandCenterMonitoringActive = "1"
            Else
                _acad_CommandCenterMonitoringActive = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_CommandCenterMonitoringActive", _acad_CommandCenterMonitoringActive)
        End Set
    End Property

    ''' <summary>
    ''' This reads the same CommandCenter value as _CommandCenterChannel, so both fields start out
    ''' equal in every new instance.
    ''' </summary>
    Private _acad_CommandCenterChannel As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "CommandCenterChannel", "net.pipe://localhost/rcSysMon1/abc")
    Public Property acad_CommandCenterChannel As String
        Get
            Return _acad_CommandCenterChannel
        End Get

        Set(value As String)
            ' Setting either channel property overwrites the shared registry value. Only the field
            ' of the property that was set changes in this instance, so the two getters can
            ' disagree until a new instance is built.
            _acad_CommandCenterChannel = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "CommandCenterChannel", value)
        End Set
    End Property

    ''' <summary>
    ''' This initializer mirrors _MonitorFolder exactly, including the If(...) fallback, and reads
    ''' the same registry value.
    ''' </summary>
    Private _acad_MonitorFolder As String = If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "MonitorFolder", "c:\Router-CIM\MonitorQueue"), "c:\Router-CIM\MonitorQueue")
    Public Property acad_MonitorFolder As String
        Get
            ' Reading this property can create the shared folder, just as reading MonitorFolder
            ' can. A path that cannot be created throws here rather than during construction.
            If My.Computer.FileSystem.DirectoryExists(_acad_MonitorFolder) = False Then
                My.Computer.FileSystem.CreateDirectory(_acad_MonitorFolder)
            End If
            Return _acad_MonitorFolder

        End Get

        Set(value As String)
            ' As with MonitorFolder, the registry is updated first, so a failed write leaves this
            ' field unchanged.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "MonitorFolder", value)
            _acad_MonitorFolder = value
        End Set
    End Property

    ''' <summary>
    ''' This defaults to an empty string and is kept separately from ApplicationExecutableLocation.
    ''' </summary>
    Private _acad_ApplicationExecutableLocation As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_ApplicationExecutableLocation", "")
    Public Property acad_ApplicationExecutableLocation As String
        Get
            Return _acad_ApplicationExecutableLocation
        End Get

        Set(value As String)
            _acad_ApplicationExecutableLocation = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_ApplicationExecutableLocation", value)
        End Set
    End Property

    ''' <summary>
    ''' This defaults to "1", like the generic ShutDownAutomationOnJobFail.
    ''' </summary>
    Private _acad_ShutDownAutomationOnJobFail As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_ShutDownAutomationOnJobFail", "1")
    Public Property acad_ShutDownAutomationOnJobFail As Boolean
        Get
            If _acad_ShutDownAutomationOnJobFail = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _acad_ShutDownAutomationOnJobFail = "1"
            Else
                _acad_ShutDownAutomationOnJobFail = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_ShutDownAutomationOnJobFail", _acad_ShutDownAutomationOnJobFail)
        End Set
    End Property

    ''' <summary>
    ''' This defaults to "1", which differs from the generic KillBatchOnJobFail default of "0".
    ''' </summary>
    Private _acad_KillBatchOnJobFail As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_KillBatchOnJobFail", "1")
    Public Property acad_KillBatchOnJobFail As Boolean
        Get
            If _acad_KillBatchOnJobFail = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _acad_KillBatchOnJobFail = "1"
            Else
                _acad_KillBatchOnJobFail = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_KillBatchOnJobFail", _acad_KillBatchOnJobFail)
        End Set
    End Property

    ''' <summary>
    ''' This switch defaults to "0" under the Acad subkey.
    ''' </summary>
    Private _acad_SubscribeToMessages As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_SubscribeToMessages", "0")
    Public Property acad_SubscribeToMessages As Boolean
        Get
            If _acad_SubscribeToMessages = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _acad_SubscribeToMessages = "1"
            Else
                _acad_SubscribeToMessages = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_SubscribeToMessages", _acad_SubscribeToMessages)
        End Set
    End Property

    ''' <summary>
    ''' This switch defaults to "0" and is independent of acad_SubscribeToMessages.
    ''' </summary>
    Private _acad_PublishMessages As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_PublishMessages", "0")
    Public Property acad_PublishMessages As Boolean
        Get
            If _acad_PublishMessages = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _acad_PublishMessages = "1"
            Else
                _acad_PublishMessages = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_PublishMessages", _acad_PublishMessages)
        End Set
    End Property

    ''' <summary>
    ''' This defaults to "0", whereas the generic TerminateOnAnomaly defaults to "1".
    ''' </summary>
    Private _acad_TerminateOnAnomaly As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_TerminateOnAnomaly", "0")
    Public Property acad_TerminateOnAnomaly As Boolean
        Get
            If _acad_TerminateOnAnomaly = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _acad_TerminateOnAnomaly = "1"
            Else
                _acad_TerminateOnAnomaly = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_TerminateOnAnomaly", _acad_TerminateOnAnomaly)
        End Set
    End Property

    ''' <summary>
    ''' This switch defaults to "0".
    ''' </summary>
    Private _acad_RestartAfterTermination As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_RestartAfterTermination", "0")
    Public Property acad_RestartAfterTermination As Boolean
        Get
            If _acad_RestartAfterTermination = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _acad_RestartAfterTermination = "1"
            Else
                _acad_RestartAfterTermination = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_RestartAfterTermination", _acad_RestartAfterTermination)
        End Set
    End Property

    ''' <summary>
    ''' This switch defaults to "0" and, like the others, becomes an explicit "0" or "1" after its
    ''' first write.
    ''' </summary>
    Private _acad_EndAutomationJob As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_EndAutomationJob", "0")
    Public Property acad_EndAutomationJob As Boolean
        Get
            If _acad_EndAutomationJob = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _acad_EndAutomationJob = "1"
            Else
                _acad_EndAutomationJob = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_EndAutomationJob", _acad_EndAutomationJob)
        End Set
    End Property

    ''' <summary>
    ''' The default "180000" converts to 180000, with the same conversion rules as the generic
    ''' PulseReadInterval.
    ''' </summary>
    Private _acad_PulseReadInterval As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_PulseReadInterval", "180000")
    Public Property acad_PulseReadInterval As Integer
        Get
            Return _acad_PulseReadInterval
        End Get

        Set(value As Integer)
            _acad_PulseReadInterval = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_PulseReadInterval", value)
        End Set
    End Property




    ''' <summary>
    ''' The default is 3000. This region has no acad_ counterpart of NoContactThreshold between the
    ''' pulse settings; that value is declared at the top of the region.
    ''' </summary>
    Private _acad_Pulse As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_Pulse", "3000")
    Public Property acad_Pulse As Integer
        Get
            Return _acad_Pulse
        End Get

        Set(value As Integer)
            _acad_Pulse = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_Pulse", value)
        End Set
    End Property

    ''' <summary>
    ''' This CPU switch defaults to "0" and starts the acad_ copy of the CPU, Disk and Memory
    ''' monitor groups.
    ''' </summary>
    Private _acad_MonitorCPU As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_MonitorCPU", "0")
    Public Property acad_MonitorCPU As Boolean
        Get
            If _acad_MonitorCPU = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _acad_MonitorCPU = "1"
            Else
                _acad_MonitorCPU = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_MonitorCPU", _acad_MonitorCPU)
        End Set
    End Property

    ''' <summary>
    ''' The default is 3000, stored as a DWORD once set.
    ''' </summary>
    Private _acad_CPUPollingInterval As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_CPUPollingInterval", "3000")
    Public Property acad_CPUPollingInterval As Integer
        Get
            Return _acad_CPUPollingInterval
        End Get

        Set(value As Integer)
            _acad_CPUPollingInterval = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_CPUPollingInterval", _acad_CPUPollingInterval)
        End Set
    End Property

    ''' <summary>
    ''' The default is 150.
    ''' </summary>
    Private _acad_CPUSampling As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_CPUSampling", "150")
    Public Property acad_CPUSampling As Integer
        Get
            Return _acad_CPUSampling
        End Get

        Set(value As Integer)
            _acad_CPUSampling = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_CPUSampling", _acad_CPUSampling)
        End Set
    End Property

    ''' <summary>
    ''' The default is 99. Any Integer is accepted on set.
    ''' </summary>
    Private _acad_CPUThreshold As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_CPUThreshold", "99")
    Public Property acad_CPUThreshold As Integer
        Get
            Return _acad_CPUThreshold
        End Get

        Set(value As Integer)
            _acad_CPUThreshold = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_CPUThreshold", _acad_CPUThreshold)
        End Set
    End Property

    ''' <summary>
    ''' This disk switch defaults to "0".
    ''' </summary>
    Private _acad_MonitorDisk As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_MonitorDisk", "0")
    Public Property acad_MonitorDisk As Boolean
        Get
            If _acad_MonitorDisk = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _acad_MonitorDisk = "1"
            Else
                _acad_MonitorDisk = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_MonitorDisk", _acad_MonitorDisk)
        End Set
    End Property

    ''' <summary>
    ''' The default is 3000.
    ''' </summary>
    Private _acad_DiskPollingInterval As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_DiskPollingInterval", "3000")
    Public Property acad_DiskPollingInterval As Integer
        Get
            Return _acad_DiskPollingInterval
        End Get

        Set(value As Integer)
            _acad_DiskPollingInterval = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_DiskPollingInterval", _acad_DiskPollingInterval)
        End Set
    End Property

    ''' <summary>
    ''' The default is 150.
    ''' </summary>
    Private _acad_DiskSampling As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_DiskSampling", "150")
    Public Property acad_DiskSampling As Integer
        Get
            Return _acad_DiskSampling
        End Get

        Set(value As Integer)
            _acad_DiskSampling = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_DiskSampling", _acad_DiskSampling)
        End Set
    End Property

    ''' <summary>
    ''' The default is 99.
    ''' </summary>
    Private _acad_DiskThreshold As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_DiskThreshold", "99")
    Public Property acad_DiskThreshold As Integer
        Get
            Return _acad_DiskThreshold
        End Get

        Set(value As Integer)
            _acad_DiskThreshold = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_DiskThreshold", _acad_DiskThreshold)
        End Set
    End Property

    ''' <summary>
    ''' This memory switch defaults to "0".
    ''' </summary>
    Private _acad_MonitorMemory As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_MonitorMemory", "0")
    Public Property acad_MonitorMemory As Boolean
        Get
            If _acad_MonitorMemory = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _acad_MonitorMemory = "1"
            Else
                _acad_MonitorMemory = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_MonitorMemory", _acad_MonitorMemory)
        End Set
    End Property

    ''' <summary>
    ''' The default is 3000.
    ''' </summary>
    Private _acad_MemoryPollingInterval As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_MemoryPollingInterval", "3000")
    Public Property acad_MemoryPollingInterval As Integer
        Get
            Return _acad_MemoryPollingInterval
        End Get

        Set(value As Integer)
            _acad_MemoryPollingInterval = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_MemoryPollingInterval", _acad_MemoryPollingInterval)
        End Set
    End Property

    ''' <summary>
    ''' The default is 150.
    ''' </summary>
    Private _acad_MemorySampling As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_MemorySampling", "150")
    Public Property acad_MemorySampling As Integer
        Get
            Return _acad_MemorySampling
        End Get

        Set(value As Integer)
            _acad_MemorySampling = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_MemorySampling", _acad_MemorySampling)
        End Set
    End Property

    ''' <summary>
    ''' The default is 100000, matching the generic MemoryThreshold rather than the 99 used by the
    ''' CPU and Disk thresholds.
    ''' </summary>
    Private _acad_MemoryThreshold As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_MemoryThreshold", "100000")
    Public Property acad_MemoryThreshold As Integer
        Get
            Return _acad_MemoryThreshold
        End Get

        Set(value As Integer)
            _acad_MemoryThreshold = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_MemoryThreshold", _acad_MemoryThreshold)
        End Set
    End Property

    ''' <summary>
    ''' This switch defaults to "0" and starts the acad_ group of contract-termination settings.
    ''' </summary>
    Private _acad_MonitorPostContractTermination As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_MonitorPostContractTermination", "0")
    Public Property acad_MonitorPostContractTermination As Boolean
        Get
            If _acad_MonitorPostContractTermination = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _acad_MonitorPostContractTermination = "1"
            Else
                _acad_MonitorPostContractTermination = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_MonitorPostContractTermination", _acad_MonitorPostContractTermination)
        End Set
    End Property


    ''' <summary>
    ''' This switch defaults to "0".
    ''' </summary>
    Private _acad_TerminateIfActiveAfterContractTermination As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_TerminateIfActiveAfterContractTermination", "0")
    Public Property acad_TerminateIfActiveAfterContractTermination As Boolean
        Get
            If _acad_TerminateIfActiveAfterContractTermination = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _acad_TerminateIfActiveAfterContractTermination = "1"
            Else
                _acad_TerminateIfActiveAfterContractTermination = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_TerminateIfActiveAfterContractTermination", _acad_TerminateIfActiveAfterContractTermination)
        End Set
    End Property

    ''' <summary>
    ''' Like its generic counterpart, this passes the Integer 30 as the default, so no string
    ''' conversion happens when the value is missing.
    ''' </summary>
    Private _acad_DelayInAppTerminationAfterContractTermination As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_DelayInAppTerminationAfterContractTermination", 30)
    Public Property acad_DelayInAppTerminationAfterContractTermination As Integer
        Get
            Return _acad_DelayInAppTerminationAfterContractTermination
        End Get

        Set(value As Integer)
            _acad_DelayInAppTerminationAfterContractTermination = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_DelayInAppTerminationAfterContractTermination", _acad_DelayInAppTerminationAfterContractTermination)
        End Set
    End Property

    ''' <summary>
    ''' This switch defaults to "0". It is the last field read during construction, so an exception
    ''' from any earlier initializer means this read never runs.
    ''' </summary>
    Private _acad_CustomActionIfActiveAfterContractTermination As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_CustomActionIfActiveAfterContractTermination", "0")
    Public Property acad_CustomActionIfActiveAfterContractTermination As Boolean
        Get
            If _acad_CustomActionIfActiveAfterContractTermination = "1" Then
                Return True
            Else
                Return False
            End If

        End Get

        Set(value As Boolean)
            If (value) Then
                _acad_CustomActionIfActiveAfterContractTermination = "1"
            Else
                _acad_CustomActionIfActiveAfterContractTermination = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_CustomActionIfActiveAfterContractTermination", _acad_CustomActionIfActiveAfterContractTermination)
        End Set
    End Property
#End Region
End Class
