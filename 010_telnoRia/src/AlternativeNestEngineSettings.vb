' Exposes the nesting-engine settings as typed properties backed by values under two current-user
' registry keys, one per application. Every backing field is loaded once, when an instance is
' created, so a registry change made elsewhere later is not seen, except through
' NestingServiceEndPoint, which re-reads on each get. Flag settings are stored as the strings "1"
' and "0", with "99" as the default that marks a value never written. Most setters write the
' registry and the field together, keeping the two in step. Option Compare Text makes every string
' "=" test below a text comparison rather than a binary one.
Option Compare Text

Public Class AlternativeNestEngineSettings
    ''' <summary>
    ''' Registry.GetValue returns Nothing when the key itself is missing and the given default only
    ''' when the key exists but the value name does not, so any of these fields can start as
    ''' Nothing.
    ''' </summary>
    Private _NestingServiceEndPoint As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "NestingServiceEndPoint", "")
    Private _NestInCloud As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NestInCloud", "99")
    Private _AsyncNest As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AsyncNest", "99")
    ''' <summary>
    ''' The "-1" default marks an unset delay for the getter; CInt turns a Nothing result from a
    ''' missing key into 0, not -1.
    ''' </summary>
    Private _FileHandleReleaseDelaySetting1 As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FileHandleReleaseDelaySetting1", -1))
    Private _DeveloperAccessCode As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DeveloperAccessCode", "-1")
    Private _ShowDataDiagnosticPanel As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ShowDataDiagnosticPanel", "99")
    Private _NestTaskArchiveFolder As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NestTaskArchiveFolder", "C:\Router-CIM\Task_Archive")
    Private _NestPartsArchiveFolder As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NestPartsArchiveFolder", "C:\Router-CIM\Parts_Archive")
    Private _JustInTimeNestingEngineLocation As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JustInTimeNestingEngineLocation", "C:\Router-CIM\JITNestEngine")
    Private _CommCentAgentPath As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommCentAgentPath", "C:\Program Files\BraviNor.com, Inc\Communication Agent")
    Private _CloudNestHost1 As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "CloudNestHost1", "http://203.0.113.10/CloudNest/clsWCF_CloudNest_WebService.svc?singleWsdl")
    Private _CloudNestHost2 As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "CloudNestHost2", "http://203.0.113.10/CloudNest/clsWCF_CloudNest_WebService.svc?singleWsdl")
    Private _CommCentChannelService As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommCentChannelService", "net.pipe://localhost/rcCommCent/Service")
    Private _CommCentChannelClient As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommCentChannelClient", "net.pipe://localhost/rcCommCent")

    ''' <summary>
    ''' Held only in memory: unlike most settings here, it is never read from or written to the
    ''' registry, so it starts at the enum's zero value for each instance.
    ''' </summary>
    Private _SubscriptionStatus As bsGlobals.SubscriptionServiceStates
    Public Property SubscriptionStatus() As bsGlobals.SubscriptionServiceStates
        Get
            Return _SubscriptionStatus
        End Get
        Set(ByVal value As bsGlobals.SubscriptionServiceStates)
            _SubscriptionStatus = value
        End Set
    End Property

    ''' <summary>
    ''' Reads "1" as True and any other value as False; the default "99" is treated as first use.
    ''' </summary>
    Public Property ShowDataDiagnosticPanel() As Boolean
        Get
            ShowDataDiagnosticPanel = False
            ' On first use, "0" is persisted and cached so later reads skip this branch and the
            ' stored value stays explicit.
            If _ShowDataDiagnosticPanel = "99" Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ShowDataDiagnosticPanel", "0")
                _ShowDataDiagnosticPanel = "0"
            Else
                If _ShowDataDiagnosticPanel = "1" Then
                    ShowDataDiagnosticPanel = True
                Else
                    ShowDataDiagnosticPanel = False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            If (value = True) Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ShowDataDiagnosticPanel", "1")
                _ShowDataDiagnosticPanel = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ShowDataDiagnosticPanel", "0")
                _ShowDataDiagnosticPanel = "0"
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same "1"/"99"/other mapping as ShowDataDiagnosticPanel.
    ''' </summary>
    Public Property AsyncNest() As Boolean
        Get
            AsyncNest = False
            ' "0" is written to the registry here, but the field keeps "99", so every get on this
            ' instance repeats the write until the setter runs.
            If _AsyncNest = "99" Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AsyncNest", "0")
                AsyncNest = False
            Else
                If _AsyncNest = "1" Then
                    AsyncNest = True
                Else
                    AsyncNest = False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            If (value = True) Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AsyncNest", "1")
                _AsyncNest = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AsyncNest", "0")
                _AsyncNest = "0"
            End If
        End Set
    End Property
    ''' <summary>
    ''' Follows the same pattern as AsyncNest, including leaving the field at "99" after writing "0"
    ''' on first read.
    ''' </summary>
    Public Property NestInCloud() As Boolean
        Get
            NestInCloud = False
            If _NestInCloud = "99" Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NestInCloud", "0")
                NestInCloud = False
            Else
                If _NestInCloud = "1" Then
                    NestInCloud = True
                Else
                    NestInCloud = False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            If (value = True) Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NestInCloud", "1")
                _NestInCloud = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NestInCloud", "0")
                _NestInCloud = "0"
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns the stored delay as is, except for the -1 sentinel, which becomes 5000.
    ''' </summary>
    Public Property FileHandleReleaseDelaySetting1() As Integer
        Get
            FileHandleReleaseDelaySetting1 = _FileHandleReleaseDelaySetting1
            ' Example: with the value name absent, the field is -1, so 5000 is written as a
            ' registry integer and returned; the field stays -1, so each later get writes 5000
            ' again. A missing key instead gives 0, which is returned unchanged.
            If _FileHandleReleaseDelaySetting1 = -1 Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FileHandleReleaseDelaySetting1", 5000)
                FileHandleReleaseDelaySetting1 = 5000
            End If
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FileHandleReleaseDelaySetting1", value)
            _FileHandleReleaseDelaySetting1 = value
        End Set
    End Property

    ''' <summary>
    ''' The string "0" stored in the registry is the signal to restore the built-in default address;
    ''' any other value, including empty, is returned as stored.
    ''' </summary>
    Public Property CloudNestHost1() As String
        Get
            ' On "0", the default is written back and cached, so after the first read the registry
            ' no longer holds "0".
            If _CloudNestHost1 = "0" Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "CloudNestHost1", "http://203.0.113.10/CloudNest/clsWCF_CloudNest_WebService.svc?singleWsdl")
                _CloudNestHost1 = "http://203.0.113.10/CloudNest/clsWCF_CloudNest_WebService.svc?singleWsdl"
            End If

            Return _CloudNestHost1

        End Get
        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "CloudNestHost1", value)
            _CloudNestHost1 = value
        End Set
    End Property

    ''' <summary>
    ''' Mirrors CloudNestHost1 for the second host, with its own registry value and the same "0"
    ''' reset rule.
    ''' </summary>
    Public Property CloudNestHost2() As String
        Get
            If _CloudNestHost2 = "0" Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "CloudNestHost2", "http://203.0.113.10/CloudNest/clsWCF_CloudNest_WebService.svc?singleWsdl")
                _CloudNestHost2 = "http://203.0.113.10/CloudNest/clsWCF_CloudNest_WebService.svc?singleWsdl"
            End If

            Return _CloudNestHost2

        End Get
        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "CloudNestHost2", value)
            _CloudNestHost2 = value
        End Set
    End Property


    Public Property NestingServiceEndPoint() As String
        Get
            ' Re-read on every get, unlike the other settings, so a value changed in the registry
            ' by another process is picked up without a new instance; the field only caches the
            ' latest read.
            _NestingServiceEndPoint = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "NestingServiceEndPoint", "")
            Return _NestingServiceEndPoint
        End Get
        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommCentService", "NestingServiceEndPoint", value)
            _NestingServiceEndPoint = value
        End Set
    End Property
    ''' <summary>
    ''' The setter changes only this instance's field and writes nothing to the registry, so the
    ''' path reverts to the stored or default value in a new instance.
    ''' </summary>
    Public Property CommCentAgentPath() As String
        Get
            Return _CommCentAgentPath
        End Get
        Set(ByVal value As String)
            _CommCentAgentPath = value
        End Set
    End Property
    ''' <summary>
    ''' Like CommCentAgentPath, this setter does not persist the value.
    ''' </summary>
    Public Property JustInTimeNestingEngineLocation() As String
        Get
            Return _JustInTimeNestingEngineLocation
        End Get
        Set(ByVal value As String)
            _JustInTimeNestingEngineLocation = value
        End Set
    End Property
    Public Property NestTaskArchiveFolder() As String
        Get
            ' Covers a missing registry key, where the initializer leaves the field Nothing; this
            ' fallback is not written back to the registry.
            If _NestTaskArchiveFolder Is Nothing Then _NestTaskArchiveFolder = "C:\Router-CIM\Task_Archive"
            ' Reading the property creates the folder if it is absent, so callers can write into
            ' the returned path at once; an unusable path or missing rights make this get throw.
            If My.Computer.FileSystem.DirectoryExists(_NestTaskArchiveFolder) = False Then
                My.Computer.FileSystem.CreateDirectory(_NestTaskArchiveFolder)
            End If
            Return _NestTaskArchiveFolder
        End Get
        Set(ByVal value As String)
            ' The new folder is not created here; that happens on the next get.
            _NestTaskArchiveFolder = value
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NestTaskArchiveFolder", value)
        End Set
    End Property
    ''' <summary>
    ''' Same rules as NestTaskArchiveFolder: Nothing falls back to the default path, and a get
    ''' creates the folder if needed.
    ''' </summary>
    Public Property NestPartsArchiveFolder() As String
        Get
            If _NestPartsArchiveFolder Is Nothing Then _NestPartsArchiveFolder = "C:\Router-CIM\Parts_Archive"
            If My.Computer.FileSystem.DirectoryExists(_NestPartsArchiveFolder) = False Then
                My.Computer.FileSystem.CreateDirectory(_NestPartsArchiveFolder)
            End If
            Return _NestPartsArchiveFolder
        End Get
        Set(ByVal value As String)
            _NestPartsArchiveFolder = value
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NestPartsArchiveFolder", value)
        End Set
    End Property
    ''' <summary>
    ''' Returned as loaded at construction; the setter persists the new value, but other instances
    ''' keep the old one.
    ''' </summary>
    Public Property CommCentChannelService() As String
        Get
            Return _CommCentChannelService
        End Get
        Set(ByVal value As String)
            _CommCentChannelService = value
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommCentChannelService", value)
        End Set
    End Property
    ''' <summary>
    ''' Same caching and persistence as CommCentChannelService, under its own registry value.
    ''' </summary>
    Public Property CommCentChannelClient() As String
        Get
            Return _CommCentChannelClient
        End Get
        Set(ByVal value As String)
            _CommCentChannelClient = value
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommCentChannelClient", value)
        End Set
    End Property


End Class
