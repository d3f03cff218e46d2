Option Explicit On
Imports cimSETTINGS
Imports Microsoft
Imports Microsoft.Win32

Imports System.IO
Imports System.IO.File
Imports System.Net.Mail


''' <summary>
''' Holds the program's process-wide settings and run-time flags as module members, most of them
''' backed by values under the application's key in HKEY_CURRENT_USER. Each registry-backed field is
''' read by its initializer when the module is first touched. Its setter then writes both the
''' registry and the field, so later reads in this process see the new value without another
''' registry read. A group of getters near the end instead re-read the registry on every call, so
''' they also see values written by sibling properties that share the same value name. Flags stored
''' as "1"/"0" text are turned into Booleans by their getters, and some path setters add a trailing
''' backslash, create folders, or update the shared FilePathURL value. The module also sends
''' notification mail with SmtpClient, using the stored SMTP settings and the AutomaticEmailList
''' recipients.
''' </summary>
Public Module bsAppProperties
    ''' <summary>
    ''' Plain public fields with no registry backing: they live only for this process and start from
    ''' their declared values on every run.
    ''' </summary>
    Public nACADProcessID As Int64
    Public ZALRELIOComplete_Reached As Boolean = False
    Public sJobSearchText As String = ""
    Public sJobSearchOutputPath As String = ""


#Region "CIMSPACE50 - SCIM Import Properties"
    ''' <summary>
    ''' The SMTP fields are read once, at module initialization. Registry.GetValue returns the
    ''' supplied default when the value name is absent, but Nothing when the key itself does not
    ''' exist, so on a machine that never saved settings these strings can be Nothing rather than
    ''' "".
    ''' </summary>
    Private _SMTPPort As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SMTPPort", "") 'NOSONAR
    Private _SMTPAddressPool As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SMTPAddressPool", "") 'NOSONAR
    Private _SMTPEnableSSL As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SMTPEnableSSL", "0") 'NOSONAR
    Private _SMTPHost As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SMTPHost", "") 'NOSONAR
    Private _SMTPSendingAddress As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SMTPSendingAddress", "") 'NOSONAR
    ''' <summary>
    ''' The stored password is kept in the form the send routines later pass to
    ''' PassEncrypt.DecryptData, so anything written through SMTPPassword must already be in that
    ''' encrypted form for a send to succeed.
    ''' </summary>
    Private _SMTPPassword As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SMTPPassword", "<ENCRYPTED_SMTP_PASSWORD>") 'NOSONAR

    ''' <summary>
    ''' The port is kept as text. The send routines convert it implicitly to the Integer that
    ''' SmtpClient.Port needs, so a blank or non-numeric value throws there and the send returns
    ''' False.
    ''' </summary>
    Public Property SMTPPort As String
        Get
            Return _SMTPPort
        End Get
        Set(ByVal value As String)
            ' The cache is updated before the registry write, so if SetValue throws, the in-memory
            ' value has already changed for the rest of this process. The other setters that
            ' assign the field first share this ordering.
            _SMTPPort = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SMTPPort", value)
        End Set
    End Property

    ''' <summary>
    ''' The recipient list for the configured send routines. They split it on ';' and skip empty
    ''' pieces, so a trailing or doubled semicolon is harmless.
    ''' </summary>
    Public Property SMTPAddressPool As String
        Get
            Return _SMTPAddressPool
        End Get
        Set(ByVal value As String)
            _SMTPAddressPool = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SMTPAddressPool", value)
        End Set
    End Property

    ''' <summary>
    ''' Persisted as the text "1" or "0". Only an exact "1" reads as True: "0", any other text, or
    ''' Nothing from a missing key all give False.
    ''' </summary>
    Public Property SMTPEnableSSL As Boolean
        Get
            If _SMTPEnableSSL = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            ' The setter writes the literal strings "1"/"0" rather than the Boolean itself, so the
            ' getter's text comparison keeps matching after a restart.
            If value = True Then
                _SMTPEnableSSL = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SMTPEnableSSL", "1")
            Else
                _SMTPEnableSSL = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SMTPEnableSSL", "0")
            End If
        End Set
    End Property

    Public Property SMTPHost As String
        Get
            Return _SMTPHost
        End Get
        Set(ByVal value As String)
            _SMTPHost = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SMTPHost", value)
        End Set
    End Property

    Public Property SMTPSendingAddress As String
        Get
            Return _SMTPSendingAddress
        End Get
        Set(ByVal value As String)
            _SMTPSendingAddress = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SMTPSendingAddress", value)
        End Set
    End Property

    Public Property SMTPPassword As String
        Get
            Return _SMTPPassword
        End Get
        Set(ByVal value As String)
            _SMTPPassword = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SMTPPassword", value)
        End Set
    End Property


    ''' <summary>
    ''' Session-only flag with no registry value; each process starts with False.
    ''' </summary>
    Private _bUpdateDatabaseGlobalSettings As Boolean = False
    Public Property bUpdateDatabaseGlobalSettings As Boolean
        Get
            Return _bUpdateDatabaseGlobalSettings
        End Get
        Set(ByVal value As Boolean)
            _bUpdateDatabaseGlobalSettings = value
        End Set
    End Property
    ''' <summary>
    ''' The initializer converts whatever GetValue returns to Boolean. Saved "True"/"False" text
    ''' converts directly, and a missing key yields Nothing, which converts to False.
    ''' </summary>
    Private _Global_EnableSettingsPassword As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "EnableSettingsPassword", False)
    Public Property Global_EnableSettingsPassword As Boolean 'NOSONAR
        Get
            Return _Global_EnableSettingsPassword
        End Get
        Set(ByVal value As Boolean)
            _Global_EnableSettingsPassword = value
            ' Registry.SetValue stores a Boolean as the text "True" or "False", which the
            ' initializer converts back to a Boolean on the next start.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "EnableSettingsPassword", value)
        End Set
    End Property
    ''' <summary>
    ''' Read once at module load. The setter persists the given text unchanged, with no
    ''' transformation in this module.
    ''' </summary>
    Private _Global_SettingsPassword As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SettingsPassword", "<ENCRYPTED_SETTINGS_PASSWORD>")
    Public Property Global_SettingsPassword As String
        Get
            Return _Global_SettingsPassword
        End Get
        Set(ByVal value As String)
            _Global_SettingsPassword = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SettingsPassword", value)
        End Set
    End Property
    ''' <summary>
    ''' Session-only and False at start, so any acceptance recorded here does not survive a restart.
    ''' </summary>
    Private _bSettingsPasswordAccepted As Boolean = False
    Public Property bSettingsPasswordAccepted As Boolean
        Get
            Return _bSettingsPasswordAccepted
        End Get
        Set(ByVal value As Boolean)
            _bSettingsPasswordAccepted = value
        End Set
    End Property

    ''' <summary>
    ''' Read once and not checked for existence on read; a folder is only ensured when a new value
    ''' is assigned.
    ''' </summary>
    Private _DefaultFailedFilesLocation As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DefaultFailedFilesLocation", "") 'NOSONAR
    Public Property DefaultFailedFilesLocation As String 'NOSONAR
        Get
            Return _DefaultFailedFilesLocation
        End Get
        Set(ByVal value As String)
            ' The path is saved first. Then the folder is created if it is missing, and any
            ' creation error (bad path, no rights, Nothing) is swallowed, so the setting can be
            ' saved even when the folder could not be made.
            _DefaultFailedFilesLocation = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DefaultFailedFilesLocation", value)
            If Not FileIO.FileSystem.DirectoryExists(value) Then
                Try
                    FileIO.FileSystem.CreateDirectory(value)
                Catch ex As Exception

                End Try

            End If
        End Set
    End Property
    ''' <summary>
    ''' Kept as text with a default of "12"; callers must parse it themselves, and nothing here
    ''' checks that it is numeric.
    ''' </summary>
    Private _Global_JobHistoryTime As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobHistoryTime", "12")
    Public Property Global_JobHistoryTime As String
        Get
            Return _Global_JobHistoryTime
        End Get
        Set(ByVal value As String)
            _Global_JobHistoryTime = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobHistoryTime", value)
        End Set
    End Property
    
    ''' <summary>
    ''' ACADPath, CustomerFilePath, FailedFilePath and OutputFilePath are session-only and start as
    ''' Nothing, unlike the registry-backed path properties further down, whose getters turn Nothing
    ''' into "".
    ''' </summary>
    Private _ACADPath As String
    Public Property ACADPath As String 'NOSONAR
        Get
            Return _ACADPath
        End Get
        Set(ByVal value As String)
            _ACADPath = value
        End Set
    End Property

    Private _CustomerFilePath As String
    Public Property CustomerFilePath As String
        Get
            Return _CustomerFilePath
        End Get
        Set(ByVal value As String)
            _CustomerFilePath = value
        End Set
    End Property

    Private _FailedFilePath As String
    Public Property FailedFilePath As String
        Get
            Return _FailedFilePath
        End Get
        Set(ByVal value As String)
            _FailedFilePath = value
        End Set
    End Property

    Private _OutputFilePath As String
    Public Property OutputFilePath As String
        Get
            Return _OutputFilePath
        End Get
        Set(ByVal value As String)
            _OutputFilePath = value
        End Set
    End Property
    ''' <summary>
    ''' Returned exactly as stored. Only values that pass through the setter are guaranteed to end
    ''' in a backslash, so a value edited directly in the registry may lack one.
    ''' </summary>
    Private _SCIMExportPath As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ExportFolder", "C:\zalrelio_work\SCIM\") 'NOSONAR
    Public Property SCIMExportPath As String
        Get
            Return _SCIMExportPath
        End Get
        Set(ByVal value As String)
            ' Appends a backslash so callers can concatenate file names directly: "D:\out" becomes
            ' "D:\out\", "D:\out\" is left unchanged, and "" becomes "\". A Nothing value throws
            ' on EndsWith before anything is saved.
            If Not value.EndsWith("\") Then value = value + "\"
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ExportFolder", value)
            _SCIMExportPath = value
        End Set
    End Property
    ''' <summary>
    ''' Session-only completion flag that starts False on each run; nothing in this module sets or
    ''' clears it.
    ''' </summary>
    Private _SCIM_Of_BOTH_Is_Done As Boolean = False
    Public Property SCIM_Of_BOTH_Is_Done As Boolean
        Get
            Return _SCIM_Of_BOTH_Is_Done
        End Get
        Set(value As Boolean)
            _SCIM_Of_BOTH_Is_Done = value
        End Set
    End Property
#End Region

#Region "CimSpace50 Import"
    ''' <summary>
    ''' Session-only template name, separate from the registry-backed ZALRELIOTemplate and
    ''' ZALRELIOTemplateBasic properties below.
    ''' </summary>
    Private _ZALRELIOImportTemplate As String
    Public Property ZALRELIOImportTemplate As String
        Get
            Return _ZALRELIOImportTemplate
        End Get
        Set(ByVal value As String)
            _ZALRELIOImportTemplate = value
        End Set
    End Property
#End Region

#Region "bRCO_LocalNode Property"
    ''' <summary>
    ''' The three local-node flags are session-only, with starting values True, False and False.
    ''' Nothing here keeps them mutually exclusive; callers must maintain any such rule.
    ''' </summary>
    Private _bRCO_LocalNode As Boolean = True
    Public Property bRCO_LocalNode As Boolean
        Get
            Return _bRCO_LocalNode
        End Get
        Set(ByVal value As Boolean)
            _bRCO_LocalNode = value
        End Set
    End Property
#End Region

#Region "bSCO_LocalNode Property"
    Private _bSCO_LocalNode As Boolean = False
    Public Property bSCO_LocalNode As Boolean
        Get
            Return _bSCO_LocalNode
        End Get
        Set(ByVal value As Boolean)
            _bSCO_LocalNode = value
        End Set
    End Property
#End Region

#Region "bBoth_LocalNode Property"
    Private _bBoth_LocalNode As Boolean = False
    Public Property bBoth_LocalNode As Boolean
        Get
            Return _bBoth_LocalNode
        End Get
        Set(ByVal value As Boolean)
            _bBoth_LocalNode = value
        End Set
    End Property
#End Region

#Region "AutomationOutputFolder Property"
    ''' <summary>
    ''' The default lacks a trailing backslash, while any value saved through the setter always has
    ''' one, so code that appends file names must not assume either form unless the setter has run.
    ''' </summary>
    Private _AutomationOutputFolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AutomationOutputFolder", "C:\automation_code") 'NOSONAR
    Public Property AutomationOutputFolder As String
        Get
            Return _AutomationOutputFolder
        End Get
        Set(ByVal value As String)
            ' Same normalization as SCIMExportPath: "E:\auto" is saved as "E:\auto\". The registry
            ' is written before the field, so a failed write leaves the old cached value in place.
            If Not value.EndsWith("\") Then value = value + "\"
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AutomationOutputFolder", value)
            _AutomationOutputFolder = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Persisted as "1"/"0" text. When the key is missing the field is Nothing, which Visual Basic
    ''' string comparison treats as "", so the getter falls through to False.
    ''' </summary>
    Private _EnableEmailNotification As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "EnableEmailNotification", "0") 'NOSONAR
    Public Property EnableEmailNotification As Boolean 'NOSONAR
        Get
            ' Three branches, but the result equals a single test for "1": "0" and every other
            ' value, including Nothing, give False.
            If _EnableEmailNotification = "0" Then
                Return False
            ElseIf _EnableEmailNotification = "1" Then
                Return True
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' SendEmail and SendEmailBasic check this property before every configured send, so
            ' switching it off here takes effect on the very next call.
            If value = True Then
                _EnableEmailNotification = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "EnableEmailNotification", "1")
            Else
                _EnableEmailNotification = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "EnableEmailNotification", "0")
            End If
        End Set
    End Property

#Region "AdvancedSettings Property"
    ''' <summary>
    ''' The field is a Boolean even though the accessors use "1"/"0". Assigning "1" or "0" converts
    ''' to True or False, and SetValue then stores that Boolean as "True" or "False" text, which the
    ''' initializer converts back on the next start.
    ''' </summary>
    Private _AdvancedSettings As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AdvancedSettings", False) 'NOSONAR
    Public Property AdvancedSettings As Boolean
        Get
            If _AdvancedSettings = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value = True Then
                _AdvancedSettings = "1"
            Else
                _AdvancedSettings = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AdvancedSettings", _AdvancedSettings)
        End Set
    End Property
#End Region
#Region "ScriptFilePostDelay Property"
    ''' <summary>
    ''' The initializer converts the stored text, or the default "3000", to Integer. A stored value
    ''' that is not numeric would make this conversion throw the first time the module is used,
    ''' which stops every member of the module from initializing.
    ''' </summary>
    Private _ScriptFilePostDelay As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ScriptFilePostDelay", "3000") 'NOSONAR
    Public Property ScriptFilePostDelay As Integer
        Get
            Return _ScriptFilePostDelay
        End Get

        Set(ByVal value As Integer)
            _ScriptFilePostDelay = value
            ' Passing an Integer makes SetValue store a DWORD. GetValue returns that as an
            ' Integer, so after the first save no text conversion is involved.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ScriptFilePostDelay", value)
        End Set
    End Property
#End Region

#Region "PostStartSCIMDelay Property"
    ''' <summary>
    ''' Same pattern as ScriptFilePostDelay with a 5000 default. No unit is fixed here; the code
    ''' that waits on these delays decides how the number is used.
    ''' </summary>
    Private _PostStartSCIMDelay As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PostStartSCIMDelay", "5000") 'NOSONAR

    Public Property PostStartSCIMDelay As Integer
        Get
            Return _PostStartSCIMDelay
        End Get

        Set(ByVal value As Integer)
            _PostStartSCIMDelay = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PostStartSCIMDelay", value)
        End Set
    End Property
#End Region

#Region "PreStartSCIMDelay Property"
    ''' <summary>
    ''' Default 5000, paired with PostStartSCIMDelay; the two are independent values and neither is
    ''' derived from the other.
    ''' </summary>
    Private _PreStartSCIMDelay As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PreStartSCIMDelay", "5000") 'NOSONAR
    Public Property PreStartSCIMDelay As Integer
        Get
            Return _PreStartSCIMDelay
        End Get

        Set(ByVal value As Integer)
            _PreStartSCIMDelay = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PreStartSCIMDelay", value)
        End Set
    End Property
#End Region
#Region "PostVPointDelay Property"
    ''' <summary>
    ''' The Pre/Post VPoint and PreOutputWatcher delays all default to 3000 and follow the same
    ''' read-once, write-through pattern.
    ''' </summary>
    Private _PostVPointDelay As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PostVPointDelay", "3000") 'NOSONAR
    Public Property PostVPointDelay As Integer
        Get
            Return _PostVPointDelay
        End Get

        Set(ByVal value As Integer)
            _PostVPointDelay = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PostVPointDelay", value)
        End Set
    End Property
#End Region
#Region "PreOutputWatcherDelay Property"
    ''' <summary>
    ''' Same read-once, write-through handling as the other delay settings.
    ''' </summary>
    Private _PreOutputWatcherDelay As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PreOutputWatcherDelay", "3000") 'NOSONAR
    Public Property PreOutputWatcherDelay As Integer
        Get
            Return _PreOutputWatcherDelay
        End Get

        Set(ByVal value As Integer)
            _PreOutputWatcherDelay = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PreOutputWatcherDelay", value)
        End Set
    End Property
#End Region
#Region "PreVPointDelay Property"
    ''' <summary>
    ''' Same pattern as PostVPointDelay; each delay has its own registry value name, so they can be
    ''' tuned separately.
    ''' </summary>
    Private _PreVPointDelay As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PreVPointDelay", "3000") 'NOSONAR
    Public Property PreVPointDelay As Integer
        Get
            Return _PreVPointDelay
        End Get

        Set(ByVal value As Integer)
            _PreVPointDelay = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PreVPointDelay", value)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Shared instance used by MonitorFolder and the queue-path accessors for DirectoryExists and
    ''' CreateDirectory. It is created once, when the module initializes.
    ''' </summary>
    Public MyComputer As New Microsoft.VisualBasic.Devices.Computer

    ''' <summary>
    ''' Session-only processing flag with no initializer, so it starts False; nothing in this module
    ''' sets it.
    ''' </summary>
    Private _System_Is_Processing As Boolean
    Public Property System_Is_Processing As Boolean

        Get
            Return _System_Is_Processing
        End Get
        Set(ByVal value As Boolean)
            _System_Is_Processing = value
        End Set
    End Property

    ''' <summary>
    ''' Session-only, starts False; callers set and clear it around job processing.
    ''' </summary>
    Private _First_Job_Processing As Boolean
    Public Property First_Job_Processing As Boolean
        Get
            Return _First_Job_Processing
        End Get
        Set(ByVal value As Boolean)
            _First_Job_Processing = value
        End Set
    End Property
#Region "DebugStatus Property"
    ''' <summary>
    ''' Persisted as "1"/"0" text like EnableEmailNotification; any value other than "1", or a
    ''' missing key, reads as False.
    ''' </summary>
    Private _DebugStatus As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DebugStatus", "0") 'NOSONAR
    Public Property DebugStatus As Boolean
        Get
            If _DebugStatus = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _DebugStatus = "1"
            Else
                _DebugStatus = "0"
            End If
            ' The field is normalized to "1"/"0" before the write, so the registry only ever
            ' receives those two strings from this setter.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DebugStatus", _DebugStatus)

        End Set
    End Property
#End Region

#Region "Start command Center Minitor Application Property"
    ''' <summary>
    ''' Unlike most settings here, this flag is read from and written to the separate CommandCenter
    ''' key, so it is stored apart from the Auto-CIM values.
    ''' </summary>
    Private _StartCommandCenterMonitor As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "StartCommandCenterMonitor", "0") 'NOSONAR
    Public Property StartCommandCenterMonitor As Boolean
        Get
            If _StartCommandCenterMonitor = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _StartCommandCenterMonitor = "1"
            Else
                _StartCommandCenterMonitor = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "StartCommandCenterMonitor", _StartCommandCenterMonitor)

        End Set
    End Property
#End Region

    ''' <summary>
    ''' Session-only identifier that starts as Nothing; its getter does not turn Nothing into "".
    ''' </summary>
    Private _CommandCenterGUID As String
    Public Property CommandCenterGUID As String
        Get
            Return _CommandCenterGUID
        End Get
        Set(ByVal value As String)
            _CommandCenterGUID = value
        End Set
    End Property
#Region "ShutDownAutomationOnJobFail Property"
    ''' <summary>
    ''' The "1" default applies only when the key exists but lacks this value. If the whole key is
    ''' missing, GetValue returns Nothing and the flag reads False.
    ''' </summary>
    Private _ShutDownAutomationOnJobFail As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ShutDownAutomationOnJobFail", "1") 'NOSONAR
    Public Property ShutDownAutomationOnJobFail As Boolean
        Get
            If _ShutDownAutomationOnJobFail = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _ShutDownAutomationOnJobFail = "1"
            Else
                _ShutDownAutomationOnJobFail = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ShutDownAutomationOnJobFail", _ShutDownAutomationOnJobFail)
        End Set
    End Property
#Region "KillBatchOnJobFail Property"
    ''' <summary>
    ''' Defaults to "0", so it stays off until explicitly enabled. It is independent of
    ''' ShutDownAutomationOnJobFail, and both can be on at once.
    ''' </summary>
    Private _KillBatchOnJobFail As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "KillBatchOnJobFail", "0") 'NOSONAR
    Public Property KillBatchOnJobFail As Boolean
        Get
            If _KillBatchOnJobFail = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _KillBatchOnJobFail = "1"
            Else
                _KillBatchOnJobFail = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "KillBatchOnJobFail", _KillBatchOnJobFail)
        End Set
    End Property

#End Region

#End Region

#Region "Subscribe and publish application commands"

    ''' <summary>
    ''' The subscribe and publish switches are separate "1"/"0" values and default to off.
    ''' </summary>
    Private _SubscribeToMessages As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SubscribeToMessages", "0") 'NOSONAR
    Public Property SubscribeToMessages As Boolean
        Get
            If _SubscribeToMessages = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _SubscribeToMessages = "1"
            Else
                _SubscribeToMessages = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SubscribeToMessages", _SubscribeToMessages)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Independent of SubscribeToMessages; enabling one does not change the other.
    ''' </summary>
    Private _PublishMessages As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PublishMessages", "0") 'NOSONAR
    Public Property PublishMessages As Boolean
        Get
            If _PublishMessages = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _PublishMessages = "1"
            Else
                _PublishMessages = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PublishMessages", _PublishMessages)
        End Set
    End Property

#Region "CommandCenterMonitoringActive Property"
    ''' <summary>
    ''' Stored under the Auto-CIM key, unlike StartCommandCenterMonitor and CommandCenterChannel,
    ''' which use the CommandCenter key.
    ''' </summary>
    Private _CommandCenterMonitoringActive As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CommandCenterMonitoringActive", "0") 'NOSONAR
    Public Property CommandCenterMonitoringActive As Boolean
        Get
            If _CommandCenterMonitoringActive = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _CommandCenterMonitoringActive = "1"
            Else
                _CommandCenterMonitoringActive = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CommandCenterMonitoringActive", _CommandCenterMonitoringActive)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The default is a local named-pipe address. There is no If() fallback here, so a missing
    ''' CommandCenter key yields Nothing rather than that default.
    ''' </summary>
    Private _CommandCenterChannel As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "CommandCenterChannel", "net.pipe://localhost/rcSysMon1/abc") 'NOSONAR
    Public Property CommandCenterChannel As String
        Get
            Return _CommandCenterChannel
        End Get
        Set(ByVal value As String)
            _CommandCenterChannel = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "CommandCenterChannel", value)
        End Set
    End Property

    ''' <summary>
    ''' If() supplies the default a second time because GetValue returns Nothing, not its default,
    ''' when the whole CommandCenter key is missing.
    ''' </summary>
    Private _MonitorFolder As String = If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "MonitorFolder", "c:\MonitorQueue"), "c:\MonitorQueue") 'NOSONAR
    Public Property MonitorFolder As String
        Get
            ' The folder is created on every read where it is missing. This is not wrapped in Try,
            ' so an invalid path or missing rights throws to the caller of the getter.
            If Not MyComputer.FileSystem.DirectoryExists(_MonitorFolder) Then
                MyComputer.FileSystem.CreateDirectory(_MonitorFolder)
            End If
            Return _MonitorFolder
        End Get
        Set(ByVal value As String)
            ' The setter does not create the folder; the first read after the change does.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "MonitorFolder", value)
            _MonitorFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Read once and returned as stored, so it may be Nothing when the key is missing.
    ''' </summary>
    Private _ApplicationExecutableLocation As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ApplicationExecutableLocation", "") 'NOSONAR
    Public Property ApplicationExecutableLocation As String
        Get
            Return _ApplicationExecutableLocation
        End Get
        Set(ByVal value As String)
            _ApplicationExecutableLocation = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ApplicationExecutableLocation", value)
        End Set
    End Property

#Region "TerminateOnAnomaly Property"
    ''' <summary>
    ''' The empty default reads as False, because only "1" is True; the flag stays off until the
    ''' setter writes "1".
    ''' </summary>
    Private _TerminateOnAnomaly As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "TerminateOnAnomaly", "") 'NOSONAR
    Public Property TerminateOnAnomaly As Boolean
        Get
            If _TerminateOnAnomaly = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _TerminateOnAnomaly = "1"
            Else
                _TerminateOnAnomaly = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "TerminateOnAnomaly", _TerminateOnAnomaly)
        End Set
    End Property
#End Region
#Region "RestartAfterTermination Property"
    ''' <summary>
    ''' Stored separately from TerminateOnAnomaly; nothing here requires one to be on before the
    ''' other.
    ''' </summary>
    Private _RestartAfterTermination As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "RestartAfterTermination", "") 'NOSONAR
    Public Property RestartAfterTermination As Boolean
        Get
            If _RestartAfterTermination = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _RestartAfterTermination = "1"
            Else
                _RestartAfterTermination = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "RestartAfterTermination", _RestartAfterTermination)
        End Set
    End Property
#End Region
#Region "EndAutomationJob Property"

    ''' <summary>
    ''' Persisted like the other "1"/"0" flags, so a value set to "1" is still "1" after a restart
    ''' until the setter writes "0".
    ''' </summary>
    Private _EndAutomationJob As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "EndAutomationJob", "") 'NOSONAR
    Public Property EndAutomationJob As Boolean
        Get
            If _EndAutomationJob = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _EndAutomationJob = "1"
            Else
                _EndAutomationJob = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "EndAutomationJob", _EndAutomationJob)
        End Set
    End Property
#End Region
#Region "PulseReadInterval Property"

    ''' <summary>
    ''' Integer settings with defaults 180000 for PulseReadInterval, 100000 for NoContactThreshold
    ''' and 3000 for Pulse. No unit or relation between them is enforced here.
    ''' </summary>
    Private _PulseReadInterval As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PulseReadInterval", "180000") 'NOSONAR
    Public Property PulseReadInterval As Integer
        Get
            Return _PulseReadInterval
        End Get
        Set(ByVal value As Integer)
            _PulseReadInterval = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PulseReadInterval", value)
        End Set
    End Property
#End Region
#Region "NoContactThreshold Property"

    ''' <summary>
    ''' Read once and written through as a DWORD; nothing checks it against PulseReadInterval or
    ''' Pulse.
    ''' </summary>
    Private _NoContactThreshold As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "NoContactThreshold", "100000") 'NOSONAR
    Public Property NoContactThreshold As Integer
        Get
            Return _NoContactThreshold
        End Get
        Set(ByVal value As Integer)
            _NoContactThreshold = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "NoContactThreshold", value)
        End Set
    End Property
#End Region
#Region "Pulse Property"

    ''' <summary>
    ''' Same Integer pattern; the getter returns the cached value and never re-reads the registry.
    ''' </summary>
    Private _Pulse As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Pulse", "3000") 'NOSONAR
    Public Property Pulse As Integer
        Get
            Return _Pulse
        End Get
        Set(ByVal value As Integer)
            _Pulse = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Pulse", value)
        End Set
    End Property
#End Region
#Region "MonitorCPU Property"

    ''' <summary>
    ''' CPU, disk and memory monitoring each use one "1"/"0" on/off flag plus Integer
    ''' polling-interval, sampling and threshold values. All three flags default to off.
    ''' </summary>
    Private _MonitorCPU As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MonitorCPU", "0") 'NOSONAR
    Public Property MonitorCPU As Boolean
        Get
            If _MonitorCPU = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _MonitorCPU = "1"
            Else
                _MonitorCPU = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MonitorCPU", _MonitorCPU)
        End Set
    End Property
#End Region
#Region "CPUPollingInterval Property"

    ''' <summary>
    ''' The setter assigns the field first and then writes that field, so the value stored is the
    ''' same Integer the caller passed.
    ''' </summary>
    Private _CPUPollingInterval As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CPUPollingInterval", "3000") 'NOSONAR
    Public Property CPUPollingInterval As Integer
        Get
            Return _CPUPollingInterval
        End Get
        Set(ByVal value As Integer)
            _CPUPollingInterval = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CPUPollingInterval", _CPUPollingInterval)
        End Set
    End Property
#End Region
#Region "CPUSampling Property"

    ''' <summary>
    ''' The sampling defaults are 150 for CPU, disk and memory alike.
    ''' </summary>
    Private _CPUSampling As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CPUSampling", "150") 'NOSONAR
    Public Property CPUSampling As Integer
        Get
            Return _CPUSampling
        End Get
        Set(ByVal value As Integer)
            _CPUSampling = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CPUSampling", _CPUSampling)
        End Set
    End Property
#End Region
#Region "CPUThreshold Property"

    ''' <summary>
    ''' Default threshold 99 for CPU and for disk, while MemoryThreshold defaults to 100000, so the
    ''' memory threshold is on a different scale.
    ''' </summary>
    Private _CPUThreshold As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CPUThreshold", "99") 'NOSONAR
    Public Property CPUThreshold As Integer
        Get
            Return _CPUThreshold
        End Get
        Set(ByVal value As Integer)
            _CPUThreshold = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CPUThreshold", _CPUThreshold)
        End Set
    End Property
#End Region
#Region "MonitorDisk Property"
    ''' <summary>
    ''' Same "1"/"0" handling as MonitorCPU.
    ''' </summary>
    Private _MonitorDisk As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MonitorDisk", "0") 'NOSONAR
    Public Property MonitorDisk As Boolean
        Get
            If _MonitorDisk = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _MonitorDisk = "1"
            Else
                _MonitorDisk = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MonitorDisk", _MonitorDisk)
        End Set
    End Property
#End Region
#Region "DiskPollingInterval Property"
    ''' <summary>
    ''' Default 3000, like the CPU and memory polling intervals.
    ''' </summary>
    Private _DiskPollingInterval As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DiskPollingInterval", "3000") 'NOSONAR
    Public Property DiskPollingInterval As Integer
        Get
            Return _DiskPollingInterval
        End Get
        Set(ByVal value As Integer)
            _DiskPollingInterval = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DiskPollingInterval", _DiskPollingInterval)
        End Set
    End Property

#End Region
#Region "DiskSampling Property"
    ''' <summary>
    ''' Read once at module load and written through as a DWORD.
    ''' </summary>
    Private _DiskSampling As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DiskSampling", "150") 'NOSONAR
    Public Property DiskSampling As Integer
        Get
            Return _DiskSampling
        End Get
        Set(ByVal value As Integer)
            _DiskSampling = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DiskSampling", _DiskSampling)
        End Set
    End Property
#End Region
#Region "DiskThreshold Property"

    ''' <summary>
    ''' Default 99, matching CPUThreshold.
    ''' </summary>
    Private _DiskThreshold As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DiskThreshold", "99") 'NOSONAR
    Public Property DiskThreshold As Integer
        Get
            Return _DiskThreshold
        End Get
        Set(ByVal value As Integer)
            _DiskThreshold = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DiskThreshold", _DiskThreshold)
        End Set
    End Property
#End Region
#Region "MonitorMemory Property"

    ''' <summary>
    ''' Same "1"/"0" handling as MonitorCPU and MonitorDisk.
    ''' </summary>
    Private _MonitorMemory As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MonitorMemory", "0") 'NOSONAR
    Public Property MonitorMemory As Boolean
        Get
            If _MonitorMemory = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _MonitorMemory = "1"
            Else
                _MonitorMemory = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MonitorMemory", _MonitorMemory)
        End Set
    End Property
#End Region
#Region "MemoryPollingInterval Property"

    ''' <summary>
    ''' Default 3000, like the CPU and disk polling intervals.
    ''' </summary>
    Private _MemoryPollingInterval As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MemoryPollingInterval", "3000") 'NOSONAR
    Public Property MemoryPollingInterval As Integer
        Get
            Return _MemoryPollingInterval
        End Get
        Set(ByVal value As Integer)
            _MemoryPollingInterval = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MemoryPollingInterval", _MemoryPollingInterval)
        End Set
    End Property
#End Region
#Region "MemorySampling Property"
    ''' <summary>
    ''' Read once at module load and written through as a DWORD.
    ''' </summary>
    Private _MemorySampling As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MemorySampling", "150") 'NOSONAR
    Public Property MemorySampling As Integer
        Get
            Return _MemorySampling
        End Get
        Set(ByVal value As Integer)
            _MemorySampling = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MemorySampling", _MemorySampling)
        End Set
    End Property
#End Region
#Region "MemoryThreshold Property"

    ''' <summary>
    ''' Default 100000; its scale differs from the CPU and disk thresholds of 99.
    ''' </summary>
    Private _MemoryThreshold As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MemoryThreshold", "100000") 'NOSONAR
    Public Property MemoryThreshold As Integer
        Get
            Return _MemoryThreshold
        End Get
        Set(ByVal value As Integer)
            _MemoryThreshold = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MemoryThreshold", _MemoryThreshold)
        End Set
    End Property
#End Region

    Private _CommandCenterHasBeenContacted As Boolean
    Private _CommunicationWithCommandCenterHasOccurred As Boolean

    Public Property CommunicationWithCommandCenterHasOccurred As Boolean
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

    Public Property CommandCenterHasBeenContacted As Boolean
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

#Region "CimSpace50 Properties"

    ''' <summary>
    ''' The getter turns Nothing from a missing key into "", so callers can use string members on
    ''' the result without a null check.
    ''' </summary>
    Private _AutoCADPath As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AutoCADPath", "") 'NOSONAR
    Public Property AutoCADPath As String
        Get
            If Not _AutoCADPath Is Nothing Then
                Return _AutoCADPath
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            ' Unlike the SMTP setters, the registry is written before the field here, so if
            ' SetValue throws the cached value stays unchanged.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AutoCADPath", value)
            _AutoCADPath = value
        End Set
    End Property

    ''' <summary>
    ''' Same Nothing-to-"" getter and registry-first setter as AutoCADPath, stored under the
    ''' InventorPath value name.
    ''' </summary>
    Private _Global_InventorPath As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "InventorPath", "") 'NOSONAR
    Public Property Global_InventorPath As String
        Get
            If Not _Global_InventorPath Is Nothing Then
                Return _Global_InventorPath
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "InventorPath", value)
            _Global_InventorPath = value
        End Set
    End Property


    ''' <summary>
    ''' The default is the text "0", not an empty string, so a fresh setting reads as "0" rather
    ''' than "".
    ''' </summary>
    Private _CSVFile As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSVFile", "0") 'NOSONAR
    Public Property CSVFile As String
        Get
            If Not _CSVFile Is Nothing Then
                Return _CSVFile
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSVFile", value)
            _CSVFile = value
        End Set
    End Property

    ''' <summary>
    ''' FailedPath and OutputPath use different registry value names: FailedPath reads "FailedPath",
    ''' while OutputPath reads "OutputLocation".
    ''' </summary>
    Private _FailedPath As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "FailedPath", "") 'NOSONAR
    Public Property FailedPath As String
        Get
            ' The test is also true when the field is Nothing, because Visual Basic string
            ' equality treats Nothing as "".
            If _FailedPath = "" Then
                ' The value stored under "OutputPath" is moved into the cache and that registry
                ' value is then blanked. The "FailedPath" value itself is written only by the
                ' setter, so the moved text lives in memory until a value is assigned. A second
                ' read after the move, with the cache still empty, finds "OutputPath" blank and
                ' returns "".
                _FailedPath = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "OutputPath", "")
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "OutputPath", "")
                Return _FailedPath
            Else
                Return _FailedPath
            End If
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "FailedPath", value)
            _FailedPath = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by the "OutputLocation" value, not by the "OutputPath" value that FailedPath drains,
    ''' so the two never overwrite each other.
    ''' </summary>
    Private _OutputPath As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "OutputLocation", "") 'NOSONAR
    Public Property OutputPath As String
        Get
            If Not _OutputPath Is Nothing Then
                Return _OutputPath
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "OutputLocation", value)
            _OutputPath = value
        End Set
    End Property
    ''' <summary>
    ''' CurrentFolder and ActiveFolder share this field and the "CurrentFolder" registry value, so
    ''' setting either one changes what both return.
    ''' </summary>
    Private _CurrentFolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CurrentFolder", "") 'NOSONAR
    Public Property CurrentFolder As String
        Get
            If Not _CurrentFolder Is Nothing Then
                Return _CurrentFolder
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CurrentFolder", value)
            _CurrentFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Session-only with an initializer of "", so unlike the other session paths it starts empty
    ''' rather than Nothing.
    ''' </summary>
    Private _ActiveJobQueueFolder As String = ""
    Public Property ActiveJobQueueFolder As String
        Get
            If Not _ActiveJobQueueFolder Is Nothing Then
                Return _ActiveJobQueueFolder
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            _ActiveJobQueueFolder = value
        End Set
    End Property

    ''' <summary>
    ''' An alias of CurrentFolder with no field of its own, reading and writing the same cache and
    ''' registry value.
    ''' </summary>
    Public Property ActiveFolder As String
        Get
            If Not _CurrentFolder Is Nothing Then
                Return _CurrentFolder
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CurrentFolder", value)
            _CurrentFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Shares its default with SCIMExportPath. Like that property, only the setter appends the
    ''' trailing backslash.
    ''' </summary>
    Private _JobFolderPath As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobFolderPath", "C:\zalrelio_work\SCIM\") 'NOSONAR
    Public Property JobFolderPath As String
        Get
            If Not _JobFolderPath Is Nothing Then
                Return _JobFolderPath
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            ' For example, "C:\jobs" is saved as "C:\jobs\". The registry is written before the
            ' field, and Nothing throws before either is touched.
            If Not value.EndsWith("\") Then value = value + "\"
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobFolderPath", value)
            _JobFolderPath = value
        End Set
    End Property

    ''' <summary>
    ''' The "Local Node" default applies only when the key exists. A missing key gives Nothing,
    ''' which the getter returns as "".
    ''' </summary>
    Private _NodeName As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "NodeName", "Local Node") 'NOSONAR
    Public Property Global_NodeName As String
        Get
            If Not _NodeName Is Nothing Then
                Return _NodeName
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "NodeName", value)
            _NodeName = value
        End Set
    End Property

    ''' <summary>
    ''' SQLServerName, IPAddress and ConnectionString all use the same pattern: read once, Nothing
    ''' returned as "", and the registry written before the cache.
    ''' </summary>
    Private _SQLServerName As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SQLServerName", "") 'NOSONAR
    Public Property SQLServerName As String
        Get
            If Not _SQLServerName Is Nothing Then
                Return _SQLServerName
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SQLServerName", value)
            _SQLServerName = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as free text; nothing here checks that the value is a valid address.
    ''' </summary>
    Private _IPAddress As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "IPAddress", "") 'NOSONAR
    Public Property IPAddress As String
        Get
            If Not _IPAddress Is Nothing Then
                Return _IPAddress
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "IPAddress", value)
            _IPAddress = value
        End Set
    End Property

    ''' <summary>
    ''' The text is saved and returned exactly as given; this module does not build or parse it.
    ''' </summary>
    Private _ConnectionString As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ConnectionString", "") 'NOSONAR
    Public Property ConnectionString As String
        Get
            If Not _ConnectionString Is Nothing Then
                Return _ConnectionString
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ConnectionString", value)
            _ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' A Boolean initialized from the stored "True"/"False" text; the getter returns the cached
    ''' value without re-reading.
    ''' </summary>
    Private _RemoveOutput As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "RemoveOutput", False) 'NOSONAR
    Public Property Global_RemoveOutput As Boolean
        Get
            Return _RemoveOutput
        End Get
        Set(ByVal value As Boolean)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "RemoveOutput", value)
            _RemoveOutput = value
        End Set
    End Property
#End Region


    ''' <summary>
    ''' The stored "JobType" text ("0" to "3" after any save through a setter) is converted to the
    ''' enum at module load. Reading back gives the member that was written only if the enum's
    ''' numeric values match the digits used in the setter.
    ''' </summary>
    Private _JobTypeBasic As clsGlobalRoutineRepository.JobTypeEnumBasic = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobType", clsGlobalRoutineRepository.JobTypeEnumBasic.BOTH) 'NOSONAR
    Public Property JobTypeBasic As clsGlobalRoutineRepository.JobTypeEnumBasic
        Get
            Return _JobTypeBasic
        End Get
        Set(ByVal value As clsGlobalRoutineRepository.JobTypeEnumBasic)
            ' The setter maps each member to a fixed digit: BOTH and UNDEFINED write "0", ZALRELIO
            ' "1", SCIM "2" and EITHER "3".
            Select Case value
                ' UNDEFINED is normalized to BOTH in both the registry and the cache, so after any
                ' set the getter never returns UNDEFINED.
                Case clsGlobalRoutineRepository.JobTypeEnumBasic.UNDEFINED
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobType", "0")
                    _JobTypeBasic = clsGlobalRoutineRepository.JobTypeEnumBasic.BOTH
                Case clsGlobalRoutineRepository.JobTypeEnumBasic.BOTH
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobType", "0")
                    _JobTypeBasic = clsGlobalRoutineRepository.JobTypeEnumBasic.BOTH
                Case clsGlobalRoutineRepository.JobTypeEnumBasic.ZALRELIO
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobType", "1")
                    _JobTypeBasic = clsGlobalRoutineRepository.JobTypeEnumBasic.ZALRELIO
                Case clsGlobalRoutineRepository.JobTypeEnumBasic.SCIM
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobType", "2")
                    _JobTypeBasic = clsGlobalRoutineRepository.JobTypeEnumBasic.SCIM
                Case clsGlobalRoutineRepository.JobTypeEnumBasic.EITHER
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobType", "3")
                    _JobTypeBasic = clsGlobalRoutineRepository.JobTypeEnumBasic.EITHER
                ' Values outside the named members are passed to SetValue as they are, and cached
                ' unchanged.
                Case Else
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobType", value)
                    _JobTypeBasic = value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Shares the "JobType" registry value with JobTypeBasic, but each property caches only its own
    ''' load-time read. Setting one does not change what the other returns until the next start.
    ''' </summary>
    Private _JobType As clsGlobalRoutineRepository.JobTypeEnum = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobType", clsGlobalRoutineRepository.JobTypeEnum.BOTH) 'NOSONAR
    Public Property JobType As clsGlobalRoutineRepository.JobTypeEnum
        Get
            Return _JobType
        End Get
        Set(ByVal value As clsGlobalRoutineRepository.JobTypeEnum)
            ' This mapping has no EITHER case, so any member beyond the four named here goes
            ' through Case Else and is written as it is.
            Select Case value
                Case clsGlobalRoutineRepository.JobTypeEnum.UNDEFINED
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobType", "0")
                    _JobType = clsGlobalRoutineRepository.JobTypeEnum.BOTH
                Case clsGlobalRoutineRepository.JobTypeEnum.BOTH
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobType", "0")
                    _JobType = clsGlobalRoutineRepository.JobTypeEnum.BOTH
                Case clsGlobalRoutineRepository.JobTypeEnum.ZALRELIO
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobType", "1")
                    _JobType = clsGlobalRoutineRepository.JobTypeEnum.ZALRELIO
                Case clsGlobalRoutineRepository.JobTypeEnum.SCIM
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobType", "2")
                    _JobType = clsGlobalRoutineRepository.JobTypeEnum.SCIM
                Case Else
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobType", value)
                    _JobType = value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Session-only current-job types that start as UNDEFINED each run, unlike the persisted
    ''' JobType and JobTypeBasic.
    ''' </summary>
    Private _JobType_CurrentBasic As clsGlobalRoutineRepository.JobTypeEnumBasic = clsGlobalRoutineRepository.JobTypeEnumBasic.UNDEFINED
    Public Property JobType_CurrentBasic As clsGlobalRoutineRepository.JobTypeEnumBasic
        Get
            Return _JobType_CurrentBasic
        End Get
        Set(ByVal value As clsGlobalRoutineRepository.JobTypeEnumBasic)
            _JobType_CurrentBasic = value
        End Set
    End Property

    ''' <summary>
    ''' Session-only, starts as UNDEFINED; callers set it for the job in progress.
    ''' </summary>
    Private _JobType_Current As clsGlobalRoutineRepository.JobTypeEnum = clsGlobalRoutineRepository.JobTypeEnum.UNDEFINED
    Public Property JobType_Current As clsGlobalRoutineRepository.JobTypeEnum
        Get
            Return _JobType_Current
        End Get
        Set(ByVal value As clsGlobalRoutineRepository.JobTypeEnum)
            _JobType_Current = value
        End Set
    End Property


    ''' <summary>
    ''' bMasterNode defaults to True and bSubNode to False. They are stored as separate values, and
    ''' nothing here keeps them opposite.
    ''' </summary>
    Private _bMasterNode As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MasterNode", True) 'NOSONAR
    Public Property bMasterNode As Boolean
        Get
            Return _bMasterNode
        End Get
        Set(ByVal value As Boolean)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MasterNode", value)
            _bMasterNode = value
        End Set
    End Property

    ''' <summary>
    ''' Stored under the "SubordinateNode" value name; it is not derived from bMasterNode.
    ''' </summary>
    Private _bSubNode As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SubordinateNode", False) 'NOSONAR
    Public Property bSubNode As Boolean
        Get
            Return _bSubNode
        End Get
        Set(ByVal value As Boolean)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SubordinateNode", value)
            _bSubNode = value
        End Set
    End Property

    ''' <summary>
    ''' The priority, hold and standard monitoring switches all default to True, so all three queues
    ''' are monitored until one is turned off.
    ''' </summary>
    Private _bMonitorPriority As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MonitorPriority", True) 'NOSONAR
    Public Property bMonitorPriority As Boolean
        Get
            Return _bMonitorPriority
        End Get
        Set(ByVal value As Boolean)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MonitorPriority", value)
            _bMonitorPriority = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of the other two monitor switches.
    ''' </summary>
    Private _bMonitorHold As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MonitorHold", True) 'NOSONAR
    Public Property bMonitorHold As Boolean
        Get
            Return _bMonitorHold
        End Get
        Set(ByVal value As Boolean)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MonitorHold", value)
            _bMonitorHold = value
        End Set
    End Property

    ''' <summary>
    ''' Same read-once, registry-first pattern as bMonitorPriority.
    ''' </summary>
    Private _bMonitorStandard As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MonitorStandard", True) 'NOSONAR
    Public Property bMonitorStandard As Boolean
        Get
            Return _bMonitorStandard
        End Get
        Set(ByVal value As Boolean)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MonitorStandard", value)
            _bMonitorStandard = value
        End Set
    End Property


    ''' <summary>
    ''' Shares the "ZALRELIOTemplate" value with ZALRELIOTemplate but uses a different default, so
    ''' the two agree only once a value has been saved.
    ''' </summary>
    Private _ZALRELIOTemplateBasic As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ZALRELIOTemplate", "SOLID-CIM3D") 'NOSONAR
    Public Property ZALRELIOTemplateBasic As String
        Get
            ' The getter re-reads the registry on every call. With no saved value it returns
            ' "SOLID-CIM3D" while ZALRELIOTemplate returns "CLUSTER"; after either setter writes
            ' "X", both return "X".
            _ZALRELIOTemplateBasic = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ZALRELIOTemplate", "SOLID-CIM3D")
            If Not _ZALRELIOTemplateBasic Is Nothing Then
                Return _ZALRELIOTemplateBasic
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ZALRELIOTemplate", value)
            _ZALRELIOTemplateBasic = value
        End Set
    End Property

#Region "System Properties"

    ''' <summary>
    ''' The field is converted from text, and the getter re-reads the registry on every call, so a
    ''' change made through the registry is seen without a restart.
    ''' </summary>
    Private _DeleteJobs As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DeleteJobs", "0") 'NOSONAR
    Public Property Global_DeleteJobs As Boolean
        Get
            _DeleteJobs = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DeleteJobs", "0")
            Return _DeleteJobs
        End Get
        Set(ByVal value As Boolean)
            ' Passing the Boolean makes SetValue store "True" or "False", which the getter
            ' converts back when it re-reads.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DeleteJobs", value)
            _DeleteJobs = value
        End Set
    End Property

    ''' <summary>
    ''' Shares its registry value with ZALRELIOTemplateBasic and also re-reads on each get, with a
    ''' default of "CLUSTER".
    ''' </summary>
    Private _ZALRELIOTemplate As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ZALRELIOTemplate", "CLUSTER") 'NOSONAR
    Public Property ZALRELIOTemplate As String
        Get
            _ZALRELIOTemplate = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ZALRELIOTemplate", "CLUSTER")
            If Not _ZALRELIOTemplate Is Nothing Then
                Return _ZALRELIOTemplate
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ZALRELIOTemplate", value)
            _ZALRELIOTemplate = value
        End Set
    End Property

    ''' <summary>
    ''' Read once from text with a "0" default; unlike Global_DeleteJobs, the getter does not
    ''' re-read the registry.
    ''' </summary>
    Private _AutomaticCleanup As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AutomaticCleanup", "0") 'NOSONAR
    Public Property AutomaticCleanup As Boolean
        Get
            Return _AutomaticCleanup
        End Get
        Set(ByVal value As Boolean)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AutomaticCleanup", value)
            _AutomaticCleanup = value
        End Set
    End Property

    ''' <summary>
    ''' The Basic and non-Basic queue paths share registry value names but have different defaults.
    ''' The Basic ones default to a subfolder per queue, and the others all default to the same root
    ''' folder.
    ''' </summary>
    Private _StandardQueuePathBasic As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "StandardQueuePath", "c:\Auto-CIM\Standard") 'NOSONAR
    Public Property Global_StandardQueuePathBasic As String
        Get
            ' The folder is created on read only when the path is not Nothing, does not exist and
            ' is longer than four characters. "c:\" (3) and "c:\Q" (4) are skipped, while "c:\Qu"
            ' (5) is created. Creation errors are swallowed.
            If Not _StandardQueuePathBasic Is Nothing AndAlso (Not MyComputer.FileSystem.DirectoryExists(_StandardQueuePathBasic) And _StandardQueuePathBasic.Length > 4) Then
                Try
                    MyComputer.FileSystem.CreateDirectory(_StandardQueuePathBasic)
                Catch ex As Exception

                End Try

            End If

            Return _StandardQueuePathBasic
        End Get
        Set(ByVal value As String)
            ' The path is saved first, then the folder is created with errors swallowed, so the
            ' setting persists even if the folder cannot be made.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "StandardQueuePath", value)
            Try
                If Not MyComputer.FileSystem.DirectoryExists(value) Then
                    MyComputer.FileSystem.CreateDirectory(value)
                End If
            Catch ex As Exception

            End Try
            ' Also rewrites the shared "FilePathURL" value with forward slashes:
            ' "c:\Auto-CIM\Standard" becomes "c:/Auto-CIM/Standard". Whichever queue path is set
            ' last decides the URL.
            FilePathURLBasic = value.Replace("\", "/")
            _StandardQueuePathBasic = value
        End Set
    End Property

    ''' <summary>
    ''' With nothing saved, the standard, priority and hold paths here all resolve to the same
    ''' default folder, so the three queues are not separated until a path is set.
    ''' </summary>
    Private _StandardQueuePath As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "StandardQueuePath", "c:\Auto-CIM") 'NOSONAR
    Public Property Global_StandardQueuePath As String
        Get
            If Not _StandardQueuePath Is Nothing AndAlso (Not MyComputer.FileSystem.DirectoryExists(_StandardQueuePath) And _StandardQueuePath.Length > 4) Then
                Try
                    MyComputer.FileSystem.CreateDirectory(_StandardQueuePath)
                Catch ex As Exception

                End Try

            End If

            Return _StandardQueuePath
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "StandardQueuePath", value)
            Try
                If Not MyComputer.FileSystem.DirectoryExists(value) Then
                    MyComputer.FileSystem.CreateDirectory(value)
                End If
            Catch ex As Exception

            End Try

            ' Updates FilePathURL rather than FilePathURLBasic, but both write the same
            ' "FilePathURL" registry value.
            FilePathURL = value.Replace("\", "/")
            _StandardQueuePath = value
        End Set
    End Property

    ''' <summary>
    ''' Same create-on-read and create-on-set handling as Global_StandardQueuePathBasic, with a
    ''' Priority subfolder as the default.
    ''' </summary>
    Private _PriorityQueuePathBasic As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PriorityQueuePath", "c:\Auto-CIM\Priority") 'NOSONAR
    Public Property Global_PriorityQueuePathBasic As String
        Get
            If Not _PriorityQueuePathBasic Is Nothing AndAlso (Not MyComputer.FileSystem.DirectoryExists(_PriorityQueuePathBasic) And _PriorityQueuePathBasic.Length > 4) Then
                Try
                    MyComputer.FileSystem.CreateDirectory(_PriorityQueuePathBasic)
                Catch ex As Exception

                End Try

            End If

            Return _PriorityQueuePathBasic
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PriorityQueuePath", value)
            Try
                If Not MyComputer.FileSystem.DirectoryExists(value) Then
                    MyComputer.FileSystem.CreateDirectory(value)
                End If
            Catch ex As Exception

            End Try
            ' Overwrites FilePathURLBasic, so setting the priority path replaces a URL derived
            ' earlier from the standard path.
            FilePathURLBasic = value.Replace("\", "/")
            _PriorityQueuePathBasic = value
        End Set
    End Property

    ''' <summary>
    ''' Shares the "PriorityQueuePath" value with the Basic variant; each property caches its own
    ''' load-time read.
    ''' </summary>
    Private _PriorityQueuePath As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PriorityQueuePath", "c:\Auto-CIM") 'NOSONAR
    Public Property Global_PriorityQueuePath As String
        Get
            If Not _PriorityQueuePath Is Nothing AndAlso (Not MyComputer.FileSystem.DirectoryExists(_PriorityQueuePath) And _PriorityQueuePath.Length > 4) Then
                Try
                    MyComputer.FileSystem.CreateDirectory(_PriorityQueuePath)
                Catch ex As Exception

                End Try

            End If

            Return _PriorityQueuePath
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "PriorityQueuePath", value)
            Try
                If Not MyComputer.FileSystem.DirectoryExists(value) Then
                    MyComputer.FileSystem.CreateDirectory(value)
                End If
            Catch ex As Exception

            End Try
            FilePathURL = value.Replace("\", "/")
            _PriorityQueuePath = value
        End Set
    End Property

    ''' <summary>
    ''' Same pattern with a Hold subfolder as the default.
    ''' </summary>
    Private _HoldQueuePathBasic As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "HoldQueuePath", "c:\Auto-CIM\Hold") 'NOSONAR
    Public Property Global_HoldQueuePathBasic As String
        Get
            If Not _HoldQueuePathBasic Is Nothing AndAlso (Not MyComputer.FileSystem.DirectoryExists(_HoldQueuePathBasic) And _HoldQueuePathBasic.Length > 4) Then
                Try
                    MyComputer.FileSystem.CreateDirectory(_HoldQueuePathBasic)
                Catch ex As Exception

                End Try

            End If

            Return _HoldQueuePathBasic
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "HoldQueuePath", value)
            Try
                If Not MyComputer.FileSystem.DirectoryExists(value) Then
                    MyComputer.FileSystem.CreateDirectory(value)
                End If
            Catch ex As Exception

            End Try
            FilePathURLBasic = value.Replace("\", "/")
            _HoldQueuePathBasic = value
        End Set
    End Property

    ''' <summary>
    ''' Shares the "HoldQueuePath" value with the Basic variant but defaults to the common root
    ''' folder.
    ''' </summary>
    Private _HoldQueuePath As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "HoldQueuePath", "c:\Auto-CIM") 'NOSONAR
    Public Property Global_HoldQueuePath As String
        Get
            If Not _HoldQueuePath Is Nothing AndAlso (Not MyComputer.FileSystem.DirectoryExists(_HoldQueuePath) And _HoldQueuePath.Length > 4) Then
                Try
                    MyComputer.FileSystem.CreateDirectory(_HoldQueuePath)
                Catch ex As Exception

                End Try

            End If

            Return _HoldQueuePath
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "HoldQueuePath", value)
            Try
                If Not MyComputer.FileSystem.DirectoryExists(value) Then
                    MyComputer.FileSystem.CreateDirectory(value)
                End If
            Catch ex As Exception

            End Try

            ' For example, setting "d:\q\hold" stores "d:/q/hold" as FilePathURL.
            FilePathURL = value.Replace("\", "/")
            _HoldQueuePath = value
        End Set
    End Property

    ''' <summary>
    ''' Both URL properties read and write the single "FilePathURL" value, and every queue-path
    ''' setter overwrites it. The defaults differ, and this one mixes forward and back slashes.
    ''' </summary>
    Private _FilePathURLBasic As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "FilePathURL", "c:/Auto-CIM\FilePath") 'NOSONAR
    Public Property FilePathURLBasic As String
        Get
            Return _FilePathURLBasic
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "FilePathURL", value)
            _FilePathURLBasic = value
        End Set
    End Property

    ''' <summary>
    ''' Read once. Later writes through FilePathURLBasic reach the registry but not this cache, and
    ''' the reverse is also true.
    ''' </summary>
    Private _FilePathURL As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "FilePathURL", "c:/Auto-CIM") 'NOSONAR
    Public Property FilePathURL As String
        Get
            Return _FilePathURL
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "FilePathURL", value)
            _FilePathURL = value
        End Set
    End Property

    ''' <summary>
    ''' Session-only connection flags that start False each run; nothing in this module sets them.
    ''' </summary>
    Private _SolidCIMConnectionMade As Boolean = False
    Public Property SolidCIMConnectionMade As Boolean
        Get
            Return _SolidCIMConnectionMade
        End Get
        Set(ByVal value As Boolean)
            _SolidCIMConnectionMade = value
        End Set
    End Property

    Private _RouterCIMConnectionMade As Boolean = False
    Public Property RouterCIMConnectionMade As Boolean
        Get
            Return _RouterCIMConnectionMade
        End Get
        Set(ByVal value As Boolean)
            _RouterCIMConnectionMade = value
        End Set
    End Property

    ''' <summary>
    ''' Session-only failure flag, separate from the persisted ConcurrentFailJobs counter.
    ''' </summary>
    Private _JobFail As Boolean = False
    Public Property JobFail As Boolean
        Get
            Return _JobFail
        End Get
        Set(ByVal value As Boolean)
            _JobFail = value
        End Set
    End Property

    ''' <summary>
    ''' The contract-termination switches are "1"/"0" flags that default to off.
    ''' </summary>
    Private _MonitorPostContractTermination As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MonitorPostContractTermination", "0") 'NOSONAR
    Public Property MonitorPostContractTermination As Boolean
        Get
            If _MonitorPostContractTermination = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _MonitorPostContractTermination = "1"
            Else
                _MonitorPostContractTermination = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "MonitorPostContractTermination", _MonitorPostContractTermination)
        End Set
    End Property
    ''' <summary>
    ''' Independent of MonitorPostContractTermination; both are stored and read separately.
    ''' </summary>
    Private _TerminateIfActiveAfterContractTermination As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "TerminateIfActiveAfterContractTermination", "0") 'NOSONAR
    Public Property TerminateIfActiveAfterContractTermination As Boolean
        Get
            If _TerminateIfActiveAfterContractTermination = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _TerminateIfActiveAfterContractTermination = "1"
            Else
                _TerminateIfActiveAfterContractTermination = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "TerminateIfActiveAfterContractTermination", _TerminateIfActiveAfterContractTermination)
        End Set
    End Property
    ''' <summary>
    ''' An Integer with a default of 30, converted from the stored value at module load.
    ''' </summary>
    Private _DelayInAppTerminationAfterContractTermination As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DelayInAppTerminationAfterContractTermination", 30) 'NOSONAR

    Public Property DelayInAppTerminationAfterContractTermination As Integer
        Get
            Return _DelayInAppTerminationAfterContractTermination
        End Get

        Set(ByVal value As Integer)
            _DelayInAppTerminationAfterContractTermination = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DelayInAppTerminationAfterContractTermination", _DelayInAppTerminationAfterContractTermination)

        End Set
    End Property

    ''' <summary>
    ''' Another "1"/"0" flag, off by default; what the custom action does is not set here.
    ''' </summary>
    Private _CustomActionIfActiveAfterContractTermination As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CustomActionIfActiveAfterContractTermination", "0") 'NOSONAR
    Public Property CustomActionIfActiveAfterContractTermination As Boolean
        Get
            If _CustomActionIfActiveAfterContractTermination = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                _CustomActionIfActiveAfterContractTermination = "1"
            Else
                _CustomActionIfActiveAfterContractTermination = "0"
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CustomActionIfActiveAfterContractTermination", _CustomActionIfActiveAfterContractTermination)
        End Set
    End Property
#End Region
    ''' <summary>
    ''' The field is text but the property is Integer, so the getter converts on every read. A
    ''' non-numeric stored value throws there, not at module load. The setter stores an Integer,
    ''' which returns as a DWORD on the next start.
    ''' </summary>
    Private _AutomationJobRestartCount As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AutomationJobRestartCount", "5") 'NOSONAR
    Public Property AutomationJobRestartCount As Integer
        Get
            Return _AutomationJobRestartCount
        End Get

        Set(ByVal value As Integer)
            _AutomationJobRestartCount = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AutomationJobRestartCount", value)
        End Set
    End Property
    ''' <summary>
    ''' The drive-map and UNC-path texts are stored as given; this module does not connect, check or
    ''' pair them.
    ''' </summary>
    Private _UNC_DriveMap As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "UNC_DriveMap", "") 'NOSONAR
    Public Property UNC_DriveMap As String
        Get
            Return _UNC_DriveMap
        End Get

        Set(ByVal value As String)
            _UNC_DriveMap = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "UNC_DriveMap", value)
        End Set
    End Property
    Private _UNC_UNCPath As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "UNC_UNCPath", "") 'NOSONAR
    Public Property UNC_UNCPath As String
        Get
            Return _UNC_UNCPath
        End Get

        Set(ByVal value As String)
            _UNC_UNCPath = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "UNC_UNCPath", value)
        End Set
    End Property

    ''' <summary>
    ''' Read as text with a "0" default; only "1" is on, and Nothing from a missing key reads as
    ''' off.
    ''' </summary>
    Private _DebugTrace As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DebugTrace", "0") 'NOSONAR
    Public Property DebugTrace As Boolean
        Get

            ' The three branches reduce to a single test: the result is True only for an exact
            ' "1".
            Dim blnReturn As Boolean = False
            If _DebugTrace = "0" Then
                blnReturn = False
            ElseIf _DebugTrace = "1" Then
                blnReturn = True
            Else
                blnReturn = False
            End If
            Return blnReturn
        End Get
        Set(value As Boolean)
            ' Unlike most flags, the field and the registry are each written with a literal
            ' "1"/"0" rather than by writing the field back.
            If value = True Then
                _DebugTrace = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DebugTrace", "1")
            Else
                _DebugTrace = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "DebugTrace", "0")
            End If


        End Set
    End Property
    ''' <summary>
    ''' A Boolean converted from stored text at load and saved as "True"/"False" by the setter.
    ''' </summary>
    Private _Global_VerboseMode_Enabled As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Interface_VerboseMode", False) 'NOSONAR
    Public Property Global_VerboseMode_Enabled As Boolean
        Get
            Return _Global_VerboseMode_Enabled
        End Get
        Set(value As Boolean)
            _Global_VerboseMode_Enabled = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Interface_VerboseMode", value)
        End Set
    End Property
    ''' <summary>
    ''' The Basic and non-Basic single-node properties share "Interface_SingleNodeMode" but default
    ''' to True and False respectively, so with nothing saved they disagree.
    ''' </summary>
    Private _Global_SingleNodeMode_EnabledBasic As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Interface_SingleNodeMode", True) 'NOSONAR
    Public Property Global_SingleNodeMode_EnabledBasic As Boolean
        Get
            Return _Global_SingleNodeMode_EnabledBasic
        End Get
        Set(value As Boolean)
            _Global_SingleNodeMode_EnabledBasic = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Interface_SingleNodeMode", value)
        End Set
    End Property

    ''' <summary>
    ''' The same shared-value split applies to "Interface_BasicMode": True here, False for
    ''' Global_ACIMBasicMode.
    ''' </summary>
    Private _Global_ACIMBasicModeBasic As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Interface_BasicMode", True) 'NOSONAR
    Public Property Global_ACIMBasicModeBasic As Boolean
        Get
            Return _Global_ACIMBasicModeBasic
        End Get
        Set(value As Boolean)
            _Global_ACIMBasicModeBasic = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Interface_BasicMode", value)
        End Set
    End Property

    ''' <summary>
    ''' Caches its own read, so a value set through Global_SingleNodeMode_EnabledBasic is not seen
    ''' here until the next start.
    ''' </summary>
    Private _Global_SingleNodeMode_Enabled As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Interface_SingleNodeMode", False) 'NOSONAR
    Public Property Global_SingleNodeMode_Enabled As Boolean
        Get
            Return _Global_SingleNodeMode_Enabled
        End Get
        Set(value As Boolean)
            _Global_SingleNodeMode_Enabled = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Interface_SingleNodeMode", value)
        End Set
    End Property

    ''' <summary>
    ''' Caches its own read of "Interface_BasicMode", independent of Global_ACIMBasicModeBasic.
    ''' </summary>
    Private _Global_ACIMBasicMode As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Interface_BasicMode", False) 'NOSONAR
    Public Property Global_ACIMBasicMode As Boolean
        Get
            Return _Global_ACIMBasicMode
        End Get
        Set(value As Boolean)
            _Global_ACIMBasicMode = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Interface_BasicMode", value)
        End Set
    End Property

    ''' <summary>
    ''' The wizard flags are Booleans that default to False; nothing here sets one from the other.
    ''' </summary>
    Private _Global_LaunchSettingsWizard As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "LaunchSettingsWizard", False) 'NOSONAR
    Public Property Global_LaunchSettingsWizard As Boolean
        Get
            Return _Global_LaunchSettingsWizard
        End Get
        Set(value As Boolean)
            _Global_LaunchSettingsWizard = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "LaunchSettingsWizard", value)
        End Set
    End Property

    ''' <summary>
    ''' Persisted, so once set to True it stays True across runs until explicitly cleared.
    ''' </summary>
    Private _Global_SettingsWizardAlreadyRun As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SettingsWizardAlreadyRun", False) 'NOSONAR
    Public Property Global_SettingsWizardAlreadyRun As Boolean
        Get
            Return _Global_SettingsWizardAlreadyRun
        End Get
        Set(value As Boolean)
            _Global_SettingsWizardAlreadyRun = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SettingsWizardAlreadyRun", value)
        End Set
    End Property

    ''' <summary>
    ''' The Inventor and SolidWorks batch-mode switches are independent Booleans that default to
    ''' False.
    ''' </summary>
    Private _Global_InventorBatchMode As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "InventorBatchMode", False) 'NOSONAR
    Public Property Global_InventorBatchMode As Boolean
        Get
            Return _Global_InventorBatchMode
        End Get
        Set(value As Boolean)
            _Global_InventorBatchMode = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "InventorBatchMode", value)
        End Set
    End Property

    ''' <summary>
    ''' Same read-once, write-through handling as Global_InventorBatchMode.
    ''' </summary>
    Private _Global_SolidWorksBatchMode As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SolidWorksBatchMode", False) 'NOSONAR
    Public Property Global_SolidWorksBatchMode As Boolean
        Get
            Return _Global_SolidWorksBatchMode
        End Get
        Set(value As Boolean)
            _Global_SolidWorksBatchMode = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "SolidWorksBatchMode", value)
        End Set
    End Property

    ''' <summary>
    ''' Plain text saved and returned unchanged; this module does not compare or parse it.
    ''' </summary>
    Private _CurrentVersion As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CurrentVersion", "2019.1.0.0") 'NOSONAR
    Public Property CurrentVersion As String
        Get
            Return _CurrentVersion
        End Get
        Set(value As String)
            _CurrentVersion = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CurrentVersion", value)
        End Set
    End Property

    ''' <summary>
    ''' If() guards against Nothing from a missing key, so the ToUpper calls below always have a
    ''' string to work on.
    ''' </summary>
    Private _Global_AddPostName As String = If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AddPostName", "0"), "0") 'NOSONAR
    Public Property Global_AddPostName As Boolean
        Get
            ' Accepts "TRUE"/"FALSE" in any case as well as "1"/"0". For example, "True" gives
            ' True and "false" gives False; any other text gives False.
            If _Global_AddPostName.ToUpper = "FALSE" Or _Global_AddPostName.ToUpper = "0" Then
                Return False
            ElseIf _Global_AddPostName.ToUpper = "TRUE" Or _Global_AddPostName.ToUpper = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value = True Then
                _Global_AddPostName = "1"
                ' Writes an Integer, which SetValue stores as a DWORD. On the next start GetValue
                ' returns 1 or 0 as an Integer, which converts to the "1"/"0" text the getter
                ' understands.
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AddPostName", 1)
            Else
                _Global_AddPostName = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AddPostName", 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' From here on, most getters re-read the registry each time and overwrite the cache, so the
    ''' setter's cached value matters only until the next read.
    ''' </summary>
    Private _Global_BringtoFront As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "BringtoFront", True) 'NOSONAR
    Public Property Global_BringtoFront As Boolean
        Get
            _Global_BringtoFront = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "BringtoFront", True)
            Return _Global_BringtoFront
        End Get
        Set(value As Boolean)
            _Global_BringtoFront = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "BringtoFront", value)
        End Set
    End Property

    ''' <summary>
    ''' Re-read on every get, defaulting to False when absent.
    ''' </summary>
    Private _Global_JobNameSplit_Enabled As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobNameSplit_Enabled", False) 'NOSONAR
    Public Property Global_JobNameSplit_Enabled As Boolean
        Get
            _Global_JobNameSplit_Enabled = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobNameSplit_Enabled", False)
            Return _Global_JobNameSplit_Enabled
        End Get
        Set(value As Boolean)
            _Global_JobNameSplit_Enabled = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobNameSplit_Enabled", value)
        End Set
    End Property

    ''' <summary>
    ''' Column letters are stored as free text; nothing checks that they are a single letter or in
    ''' range. The job-name column defaults to "D".
    ''' </summary>
    Private _Global_JobNameColumnLetter As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSV_JobNameColumnLetter", "D") 'NOSONAR
    Public Property Global_JobNameColumnLetter As String
        Get
            _Global_JobNameColumnLetter = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSV_JobNameColumnLetter", "D")
            Return _Global_JobNameColumnLetter
        End Get
        Set(value As String)
            _Global_JobNameColumnLetter = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSV_JobNameColumnLetter", value)
        End Set
    End Property

    ''' <summary>
    ''' Re-read on every get; a missing value gives False.
    ''' </summary>
    Private _Global_JobCSVHeaderRow As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobCSVHeaderRow", False)
    Public Property Global_JobCSVHeaderRow As Boolean
        Get
            _Global_JobCSVHeaderRow = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobCSVHeaderRow", False)
            Return _Global_JobCSVHeaderRow
        End Get
        Set(value As Boolean)
            _Global_JobCSVHeaderRow = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "JobCSVHeaderRow", value)
        End Set
    End Property

    ''' <summary>
    ''' The Config_ switches are re-read on every get. Job template and the two NC code options
    ''' default to True; job folder location and percent yield default to False.
    ''' </summary>
    Private _GlobalConfig_JobTemplate As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Config_JobTemplate", True)
    Public Property GlobalConfig_JobTemplate As Boolean
        Get
            _GlobalConfig_JobTemplate = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Config_JobTemplate", True)
            Return _GlobalConfig_JobTemplate
        End Get
        Set(value As Boolean)
            _GlobalConfig_JobTemplate = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Config_JobTemplate", value)
        End Set
    End Property

    ''' <summary>
    ''' Same re-read-on-get pattern, defaulting to True.
    ''' </summary>
    Private _GlobalConfig_NCCodeExtension As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Config_NCCodeExtension", True)
    Public Property GlobalConfig_NCCodeExtension As Boolean
        Get
            _GlobalConfig_NCCodeExtension = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Config_NCCodeExtension", True)
            Return _GlobalConfig_NCCodeExtension
        End Get
        Set(value As Boolean)
            _GlobalConfig_NCCodeExtension = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Config_NCCodeExtension", value)
        End Set
    End Property

    ''' <summary>
    ''' Same re-read-on-get pattern, defaulting to True.
    ''' </summary>
    Private _GlobalConfig_NCCodeLocation As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Config_NCCodeLocation", True)
    Public Property GlobalConfig_NCCodeLocation As Boolean
        Get
            _GlobalConfig_NCCodeLocation = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Config_NCCodeLocation", True)
            Return _GlobalConfig_NCCodeLocation
        End Get
        Set(value As Boolean)
            _GlobalConfig_NCCodeLocation = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Config_NCCodeLocation", value)
        End Set
    End Property

    ''' <summary>
    ''' Same re-read-on-get pattern, defaulting to False.
    ''' </summary>
    Private _GlobalConfig_JobFolderLocation As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Config_JobFolderLocation", False)
    Public Property GlobalConfig_JobFolderLocation As Boolean
        Get
            _GlobalConfig_JobFolderLocation = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Config_JobFolderLocation", False)
            Return _GlobalConfig_JobFolderLocation
        End Get
        Set(value As Boolean)
            _GlobalConfig_JobFolderLocation = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Config_JobFolderLocation", value)
        End Set
    End Property

    ''' <summary>
    ''' Same re-read-on-get pattern, defaulting to False.
    ''' </summary>
    Private _GlobalConfig_PercentYield As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Config_PercentYield", False)
    Public Property GlobalConfig_PercentYield As Boolean
        Get
            _GlobalConfig_PercentYield = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Config_PercentYield", False)
            Return _GlobalConfig_PercentYield
        End Get
        Set(value As Boolean)
            _GlobalConfig_PercentYield = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "Config_PercentYield", value)
        End Set
    End Property

    ''' <summary>
    ''' Re-read on every get, defaulting to column "A".
    ''' </summary>
    Private _Global_PartColumnLetter As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSV_PartColumnLetter", "A") 'NOSONAR
    Public Property Global_PartColumnLetter As String
        Get
            _Global_PartColumnLetter = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSV_PartColumnLetter", "A")
            Return _Global_PartColumnLetter
        End Get
        Set(value As String)
            _Global_PartColumnLetter = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSV_PartColumnLetter", value)
        End Set
    End Property

    ''' <summary>
    ''' The getter always re-reads "CSV_SCOColumnLetter" with a default of "J", so callers only ever
    ''' see that value; the field's initial read is replaced on the first get.
    ''' </summary>
    Private _Global_SCOColumnLetter As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSV_PartColumnLetter", "A") 'NOSONAR
    Public Property Global_SCOColumnLetter As String
        Get
            _Global_SCOColumnLetter = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSV_SCOColumnLetter", "J")
            Return _Global_SCOColumnLetter
        End Get
        Set(value As String)
            _Global_SCOColumnLetter = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSV_SCOColumnLetter", value)
        End Set
    End Property

    ''' <summary>
    ''' Re-read on every get, defaulting to column "K".
    ''' </summary>
    Private _Global_RCOColumnLetter As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSV_RCOColumnLetter", "K") 'NOSONAR
    Public Property Global_RCOColumnLetter As String
        Get
            _Global_RCOColumnLetter = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSV_RCOColumnLetter", "K")
            Return _Global_RCOColumnLetter
        End Get
        Set(value As String)
            _Global_RCOColumnLetter = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSV_RCOColumnLetter", value)
        End Set
    End Property

    ''' <summary>
    ''' Re-read on every get, defaulting to column "M".
    ''' </summary>
    Private _Global_ConfigurationColumnLetter As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSV_ConfigurationColumnLetter", "M") 'NOSONAR
    Public Property Global_ConfigurationColumnLetter As String
        Get
            _Global_ConfigurationColumnLetter = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSV_ConfigurationColumnLetter", "M")
            Return _Global_ConfigurationColumnLetter
        End Get
        Set(value As String)
            _Global_ConfigurationColumnLetter = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSV_ConfigurationColumnLetter", value)
        End Set
    End Property

    ''' <summary>
    ''' Re-read on every get, defaulting to True.
    ''' </summary>
    Private _Global_RequireAllDOITAssociations As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "RequireAllDOITAssociations", True) 'NOSONAR
    Public Property Global_RequireAllDOITAssociations As Boolean
        Get
            _Global_RequireAllDOITAssociations = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "RequireAllDOITAssociations", True)
            Return _Global_RequireAllDOITAssociations
        End Get
        Set(value As Boolean)
            _Global_RequireAllDOITAssociations = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "RequireAllDOITAssociations", value)
        End Set
    End Property

    Public bRunningReferenceJobs As Boolean = False

    ''' <summary>
    ''' A comma-separated list used by SendAutomaticEmails. The getter re-reads the registry, so the
    ''' public field is refreshed on each property read, and a direct assignment to the field is not
    ''' persisted.
    ''' </summary>
    Public _AutomaticEmailList As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AutomaticEmailList", "person1@mail.example,person2@mail.example,support@mail.example") 'NOSONAR
    Public Property AutomaticEmailList As String
        Get
            _AutomaticEmailList = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AutomaticEmailList", "person1@mail.example,person2@mail.example,support@mail.example")
            Return _AutomaticEmailList
        End Get
        Set(value As String)
            _AutomaticEmailList = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AutomaticEmailList", value)
        End Set
    End Property

    ''' <summary>
    ''' Session-only failure texts that start empty each run.
    ''' </summary>
    Public ConcurrentFailJobNotes As String = ""
    Public CurrentJobFailNotes As String = ""
    Public ConcurrentFailJobName As String = ""

    ''' <summary>
    ''' Persisted, so the consecutive-failure count survives a restart until a caller writes it back
    ''' to 0. It is an Integer stored as a DWORD.
    ''' </summary>
    Private _ConcurrentFailJobs As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ConcurrentFailJobs", 0) 'NOSONAR
    Public Property ConcurrentFailJobs As Integer
        Get
            Return _ConcurrentFailJobs
        End Get
        Set(value As Integer)
            _ConcurrentFailJobs = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ConcurrentFailJobs", value)
        End Set
    End Property

    ''' <summary>
    ''' Default limit of 3. Nothing here compares it with ConcurrentFailJobs; callers make that
    ''' check.
    ''' </summary>
    Private _ConcurrentFailJobLimit As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ConcurrentFailJobLimit", 3) 'NOSONAR
    Public Property ConcurrentFailJobLimit As Integer
        Get
            Return _ConcurrentFailJobLimit
        End Get
        Set(value As Integer)
            _ConcurrentFailJobLimit = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "ConcurrentFailJobLimit", value)
        End Set
    End Property

    ''' <summary>
    ''' The default is a network share path that ends in a backslash; the setter stores any value as
    ''' given, without normalizing it.
    ''' </summary>
    Private _AngledPartFileLocation As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AngledPartFileLocation", "\\fileserver.example\cadshare$\acimv2_inputs_outputs\angle\") 'NOSONAR
    Public Property AngledPartFileLocation As String
        Get
            Return _AngledPartFileLocation
        End Get
        Set(value As String)
            _AngledPartFileLocation = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "AngledPartFileLocation", value)
        End Set
    End Property

    ''' <summary>
    ''' Short marker texts exposed to the whole program; nothing in this module uses them.
    ''' </summary>
    Public Const SOLIDCIMFLAG = "SCO"
    Public Const RCIMFLAG = "RCO"


    ''' <summary>
    ''' Sends one message to SMTPAddressPool using the stored SMTP settings. It returns True when
    ''' the message was handed to the server or when notifications are off, and False when any step
    ''' throws.
    ''' </summary>
    Public Function SendEmailBasic(ByVal psSubject As String, Message As String) As Boolean
        Dim blnReturn As Boolean = True
        Try
            ' A disabled notifier counts as success, so callers cannot tell a skipped send from a
            ' delivered one by the return value.
            If EnableEmailNotification = False Then Return True

            Dim MySmtpClient As New SmtpClient()
            Dim MyMailMessage As New MailMessage
            Dim sKey As String = "<ENCRYPTION_KEY>"
            Dim mycode As PassEncrypt = New PassEncrypt(sKey)
            ' The stored password is decrypted only here, at send time, with PassEncrypt and a key
            ' held in this method.
            MySmtpClient.Credentials = New System.Net.NetworkCredential(SMTPSendingAddress, mycode.DecryptData(SMTPPassword))
            ' Converts the port text implicitly; "" or non-numeric text throws, which the Catch
            ' turns into a False result.
            MySmtpClient.Port = SMTPPort
            MySmtpClient.EnableSsl = SMTPEnableSSL
            MySmtpClient.Host = SMTPHost
            MyMailMessage = New MailMessage()
            MyMailMessage.From = New MailAddress(SMTPSendingAddress)
            ' Splits on ';' and skips empty pieces, so "a@x;;b@x;" adds two recipients. A
            ' malformed address still throws from To.Add.
            Dim AddressPool() As String = SMTPAddressPool.Split(";")
            For Each sAddress As String In AddressPool
                If sAddress.Length > 0 Then MyMailMessage.To.Add(sAddress)
            Next
            MyMailMessage.Subject = psSubject
            MyMailMessage.Body = Message

            ' The send is synchronous, so the caller blocks until the server accepts the message
            ' or an error is raised.
            MySmtpClient.Send(MyMailMessage)
        Catch ex As Exception
            ' Every failure is logged with the method and type names taken through reflection, and
            ' the method reports False instead of throwing.
            ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, "AutoCIMCore", System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            blnReturn = False
        End Try
        Return blnReturn
    End Function

    ''' <summary>
    ''' Sends the automatic copy first, then the configured message. The return value reflects only
    ''' the configured send, because SendAutomaticEmails swallows its own errors.
    ''' </summary>
    Public Function SendEmail(ByVal psSubject As String, Message As String) As Boolean
        Dim blnReturn As Boolean = True
        Try
            ' Runs even when EnableEmailNotification is off, so the automatic list is mailed on
            ' every call.
            SendAutomaticEmails(psSubject, Message)

            ' The check comes after the automatic send, so turning notifications off suppresses
            ' only the configured copy.
            If EnableEmailNotification = False Then Return True

            Dim MySmtpClient As New SmtpClient()
            Dim MyMailMessage As New MailMessage
            Dim sKey As String = "<ENCRYPTION_KEY>"
            Dim MyCode As PassEncrypt = New PassEncrypt(sKey)
            MySmtpClient.Credentials = New System.Net.NetworkCredential(SMTPSendingAddress, MyCode.DecryptData(SMTPPassword))
            MySmtpClient.Port = SMTPPort
            MySmtpClient.EnableSsl = SMTPEnableSSL
            MySmtpClient.Host = SMTPHost
            MyMailMessage = New MailMessage()
            MyMailMessage.From = New MailAddress(SMTPSendingAddress)
            ' Same ';' splitting and empty-piece skipping as SendEmailBasic.
            Dim AddressPool() As String = SMTPAddressPool.Split(";")
            For Each sAddress As String In AddressPool
                If sAddress.Length > 0 Then MyMailMessage.To.Add(sAddress)
            Next
            MyMailMessage.Subject = psSubject
            MyMailMessage.Body = Message

            MySmtpClient.Send(MyMailMessage)
        Catch ex As Exception
            ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, "AutoCIMCore", System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
            blnReturn = False
        End Try
        Return blnReturn
    End Function

    ''' <summary>
    ''' Mails AutomaticEmailList through a fixed sender account on port 587 with SSL. It never
    ''' throws: every error is logged and dropped.
    ''' </summary>
    Private Sub SendAutomaticEmails(Subject As String, Message As String)
        Try
            Dim MySmtpClient As New SmtpClient()
            Dim MyMailMessage As New MailMessage
            Try
            MySmtpClient.Credentials = New System.Net.NetworkCredential("appsupport@mail.example", "<SMTP_PASSWORD>")
            MySmtpClient.Port = 587
            MySmtpClient.EnableSsl = True
            MySmtpClient.Host = "smtp.office365.com"
            MyMailMessage.From = New MailAddress("appsupport@mail.example")
            ' Splits on ',' and does not skip empty pieces, so "a@x,,b@x" passes "" to To.Add,
            ' which throws. The error is then logged and nothing is sent.
            Dim AddressPool() As String = AutomaticEmailList.Split(",")
            For Each sAddress As String In AddressPool
                MyMailMessage.To.Add(sAddress)
            Next
            MyMailMessage.Subject = Subject
            MyMailMessage.Body = Message

            ' The Finally disposes the message and the client whether or not Send succeeded,
            ' before the outer Catch logs any error.
            MySmtpClient.Send(MyMailMessage)
            Finally
                MyMailMessage.Dispose()
                MySmtpClient.Dispose()
            End Try
        Catch ex As Exception
            ComputerFunctionsHelper.objGlobalEventHandler.RecordExceptionInfo(ex, "AutoCIMCore", System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A value type for passing a file's full name, short name, extension and an alternative
    ''' location together; this module does not fill it.
    ''' </summary>
    Public Structure getfilereturn
        Public FullName As String
        Public Name As String
        Public Extension As String
        Public AlternativeLocation As String
    End Structure

End Module
