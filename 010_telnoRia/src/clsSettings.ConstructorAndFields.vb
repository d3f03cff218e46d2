' Builds a settings object whose fields are mostly filled from per-user registry values under one
' base key and its Automation, Acad, ToolTips, InstalledSecondShifts, FileDiagLocations and
' WCF-Channels subkeys, each read with a literal fallback. Visual Basic runs every field
' initializer, top to bottom, before the body of Sub New, so all of these registry reads finish
' before the constructor runs. The constructor then creates three registry keys if they are absent
' and makes sure the database storage folder exists. A few fields are built from earlier ones: the
' async queue path, the path handed to WCFSettings and the shut-down flag path. For that reason,
' declaration order matters when fields are moved.
Imports System.IO
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports System.Environment
Imports Microsoft.Win32

Partial Public Class clsSettings
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' By the time this body runs, every field below has already been set from the registry. A
    ''' non-numeric string stored for a CInt, CSng or CDec field, or a bad date for the CDate field,
    ''' therefore throws out of New before any key is created. The keys written here only affect
    ''' later reads, not the fields of this instance.
    ''' </summary>
    Public Sub New()

        ' Each key is seeded with a single value, and only when the key itself is absent. If the
        ' key already exists but lacks that value, nothing is written, and readers must rely on
        ' their own defaults.
        If Not DoesKeyExist(bsGlobals.RegType.CURRENTUSER, "Software\BRAVINOR.COM\Applications\CommandCenter") Then
            ' Registry.SetValue creates the whole missing key path before writing. The value is a
            ' local named-pipe URI stored as a string.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "CommandCenterChannel", "net.pipe://localhost/rcSysMon1/abc")
        End If

        ' This creates the Automation subkey on first run. The many Automation fields below were
        ' already read before this line, so on that first construction they saw a missing key
        ' rather than their listed defaults.
        If Not DoesKeyExist(bsGlobals.RegType.CURRENTUSER, "Software\BRAVINOR.COM\Applications\Router-CIM\Automation") Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CommandCenterMonitoringActive", "0")
        End If

        ' The value name carries an acad_ prefix, unlike the similar value under the Automation
        ' subkey. Code that reads the two flags must use the matching name for each subkey.
        If Not DoesKeyExist(bsGlobals.RegType.CURRENTUSER, "Software\BRAVINOR.COM\Applications\Router-CIM\Acad") Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_CommandCenterMonitoringActive", "0")
        End If

        ''_DatabaseSettings
        If Not System.IO.Directory.Exists(_DatabaseSettings.dataStorageLocation) Then
            ' _DatabaseSettings is already constructed here because field initializers run first.
            ' CreateDirectory also builds any missing parent folders. dataStorageLocation must be
            ' a non-empty path, or Exists returns False and CreateDirectory throws.
            IO.Directory.CreateDirectory(_DatabaseSettings.dataStorageLocation)
        End If

    End Sub

    Private objExceptHandle As New rcGlobalExceptionHandler.clsExceptionHandler(True)

    ''' <summary>
    ''' The in, out and static queue defaults start empty. Only the async queue is built from the
    ''' registry at initialization.
    ''' </summary>
    Private _sDefaultInQueue As String = ""
    ''' <summary>
    ''' The default here is empty, unlike _zalrelio_work_root below. With no ZALRELIOWorkLoc value the
    ''' result is just "\queues\Async", rooted at the current drive. Example: ZALRELIOWorkLoc =
    ''' "D:\work" gives "D:\work\queues\Async".
    ''' </summary>
    Private _sDefaultAsyncQueue As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "") & "\queues\Async")
    Private _sDefaultOutQueue As String = ""
    Private _sDefaultStaticQueue As String = ""

    ''' <summary>
    ''' This path is built from the Common Documents special folder, not from the registry. It does
    ''' not follow ZALRELIOWorkLoc or AppFolder.
    ''' </summary>
    Private _sZALRELIOWorkFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments) & "\BraviNor.Com\Router-CIM"


    Private _AUTOROOT As String = ""
    ''' <summary>
    ''' This reads the same AppFolder value and default as _AppRoot further down, so both fields
    ''' start with the same text.
    ''' </summary>
    Private _RCIMROOT As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", "C:\Router-CIM"))
    Private _MTNESTROOT As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiThreadNestRoot", "C:\Router-CIM\JITNestEngine"))
    Private _RCIMROOT_Slash As String = ""
    Private _ZALRELIOWork As String = ""

    ''' <summary>
    ''' This is the only value read from the FileDiagLocations subkey. It falls back to a fixed
    ''' path, not to _zalrelio_work_root.
    ''' </summary>
    Private _LastPAGImportLocation As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\FileDiagLocations", "LastPAGImportLocation", "c:\zalrelio_work"))
    Private _getIntervalTimer As Integer = 0
    ''' <summary>
    ''' When the value is absent but the key exists, GetValue returns the string "5000" and CInt
    ''' parses it to 5000. When the whole key is absent, GetValue returns Nothing and CInt gives 0.
    ''' The other CInt, CBool, CSng and CDec fields read the same way, so a missing key yields 0 or
    ''' False rather than the listed default.
    ''' </summary>
    Private _LspQuitDelay As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LspQuitDelay", "5000"))
    Private _AutoCADWaitTillKillTimer As Integer = 0
    ''' <summary>
    ''' The fallback is the Integer 1, not a string. If the value is stored as a DWORD, GetValue
    ''' returns an Integer and CInt takes it directly.
    ''' </summary>
    Private _WCFAutoCADWaitTillKillTimer As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WCFAutoCADWaitTillKillTimer", 1))

    Private _AutoKillAutoCAD As String = ""
    Private _DebuggerOn As Boolean = False
    ''' <summary>
    ''' CBool on a registry string accepts "0" as False and "1" or "True" as True. A text such as
    ''' "yes" throws during construction.
    ''' </summary>
    Private _PlaceFoldersAtTopOfJobTree As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PlaceFoldersAtTopOfJobTree", "0"))
    ''' <summary>
    ''' This is a fixed literal that is never read from the registry, unlike _ApplicationGUID, which
    ''' comes from the ApplicationGUID value.
    ''' </summary>
    Private _ApplicationManagerGUID As String = "ad1603df-777a-44e4-a0ed-85eb890c138e"
    Private _LspKillAutoCAD As Boolean = True
    ''' <summary>
    ''' This is kept as a string. The fallback "0" is text, not an empty argument list, so callers
    ''' that test for no arguments must compare against "0".
    ''' </summary>
    Private _AutoCADArguments As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoCADArguments", "0"))
    Private _LoadStartupDWGbyCommandLine As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LoadStartupDWGbyCommandLine", "0"))
    Private _StartupDrawing As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "StartupDrawing", ""))
    ''' <summary>
    ''' The time-like values here and nearby are stored as plain Integers read from strings, such as
    ''' "12000" giving 12000. No unit conversion happens at this point.
    ''' </summary>
    Private _BatchJobInterval As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "BatchJobInterval", "12000"))
    Private _BulkInsertBatchLimit As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "BulkInsertBatchLimit", "50000"))

    ''' <summary>
    ''' The fallback is -1, so consumers see a negative number when the value is absent. A missing
    ''' key instead gives 0.
    ''' </summary>
    Private _FileIOSleepInterval As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FileIOSleepInterval", "-1"))
    Private _AcadNoHide As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadNoHide", ""))
    Private _ExportAllMaterialDuringJobRun As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ExportAllMaterialDuringJobRun", ""))
    ''' <summary>
    ''' The registry value name is AcadStatusMaximize, not MaximizeAutoCAD. The result is kept as
    ''' the text "True" rather than converted to Boolean.
    ''' </summary>
    Private _MaximizeAutoCAD As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadStatusMaximize", "True"))
    Private _ViewTraceWindow As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadSettingsViewTraceWindow", "0"))
    Private _MaterialDBColumnLayout As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MaterialDBColumnLayout", ""))
    ''' <summary>
    ''' This is read from the InstalledSecondShifts subkey, like the two secondary label fields. All
    ''' other strings in this group come from the base key.
    ''' </summary>
    Private _DorlaLixCustomLabel As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "DorlaLixCustomLabel", "0"))

    Private _SessionGUID As String = ""
    Private _LockReported As Boolean = False
    ''' <summary>
    ''' _LockType comes from the registry, while _LockReported and _SessionGUID always start at
    ''' False and empty for each new instance.
    ''' </summary>
    Private _LockType As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LockType", "0"))

    Private _SecondaryLabelPrinter As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabelPrinter", ""))
    Private _SecondaryLabels As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabels", ""))
    Private _SDI As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CustomerSDI", "99"))
    Private _JobRunStartDelay As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobRunStartDelay", "1000"))
    Private _JobRunRetriesForLoadDeckQuiescent As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobRunRetriesForLoadDeckQuiescent", "5"))
    ''' <summary>
    ''' The value is parsed as a Single, so fractional text stored in ACADVersion is kept rather
    ''' than truncated.
    ''' </summary>
    Private _AcadVersion As Single = CSng(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ACADVersion", "99"))
    Private _SkipJobConditionCheck As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipJobConditionCheck", "0"))
    Private _AutocadStartModeSetting As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutocadStartModeSetting", "1"))
    Private _OpenResultsFolderOnCompletion As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "OpenResultsFolderOnCompletion", "1"))

    Private _DynamicProxyEnabled As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DynamicProxyEnabled", "0"))

    Private _SecondShift As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SecondShift", ""))
    Private _DeveloperAccessCode As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DeveloperAccessCode", "-1"))
    ''' <summary>
    ''' My.Computer.Registry.GetValue forwards to Registry.GetValue, so these three fields follow
    ''' the same default and missing-key rules as the rest.
    ''' </summary>
    Private _deletePRN As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DeletePRN", "99"))
    Private _LegacyTXT As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyTXT", "0"))
    Private _LegacyReporting As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyReporting", "0"))

    ''' <summary>
    ''' These nested settings objects are created per instance during field initialization.
    ''' _DatabaseSettings is therefore ready before Sub New uses it.
    ''' </summary>
    Private _FileAndFolderSettings As FileAndFolderSettings = New FileAndFolderSettings()
    ''' <summary>
    ''' Initializers run top to bottom, so any field the ZALRELIOWorkFolder property reads must be
    ''' declared above this line. WCFSettings receives the value as it is at this moment.
    ''' </summary>
    Private _WCFSettings As WCFSettings = New WCFSettings(ZALRELIOWorkFolder)
    Private _AlternativeNestEngineSettings As New AlternativeNestEngineSettings

    ''' <summary>
    ''' Sub New reads dataStorageLocation from this object, so it must stay a field initializer or
    ''' be created before that check.
    ''' </summary>
    Private _DatabaseSettings As New DatabaseSettings
    Private _CommandCenterSettings As New CommandCenterSettings

    Private _ApplicationFullPath As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ApplicationFullPath", ""))
    ''' <summary>
    ''' Reads the same ZALRELIOWorkLoc value as _sDefaultAsyncQueue but with a non-empty default. When
    ''' the value is absent, this field becomes C:\zalrelio_work while the async queue path has no
    ''' folder in front of "\queues\Async".
    ''' </summary>
    Private _zalrelio_work_root As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "C:\zalrelio_work"))
    ''' <summary>
    ''' This holds the same AppFolder value as _RCIMROOT. Changing one field later does not change
    ''' the other.
    ''' </summary>
    Private _AppRoot As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", "C:\Router-CIM"))
    Private _GarbageCleanupLevel As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "GarbageCleanupLevel", "1"))
    Private _SilentRunning As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SilentRunning", "off"))
    ''' <summary>
    ''' This is kept as raw text. The default holds two comma-separated numbers, and any splitting
    ''' is left to the consumer.
    ''' </summary>
    Private _EchoLevel As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "EchoLevel", "1,2"))
    Private _LettereaseLocation As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LettereaseLocation", "C:\LE16"))
    Private _CommandFormat As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommandFormat", "0"))
    Private _NewWMF As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NewWMF", ""))
    Private _AnestAcadLocation As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AnestAcadLocation", "C:\Router-CIM\Acad"))
    Private _ApplicationGUID As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ApplicationGUID", ""))
    Private _ZALRELIOShellHandlerLocation As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOShellHandlerLocation", ""))
    Private _NCPSerial As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NCPSerial", ""))
    Private _ANESTLoc As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ANESTLoc", ""))
    Private _Os_Arc As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "Os_Arc", ""))
    Private _SQLServerInstance As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SQLServerInstance", ""))
    Private _NCVarLocation As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NCVarLocation", ""))

    Private _LoadStartupDWGbyLine As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LoadStartupDWGbyLine", ""))
    Private _ZALRELIOSerial As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOSerial", ""))
    ''' <summary>
    ''' The value name is PAGImport. Its default is a fixed path that does not follow
    ''' _zalrelio_work_root, so moving ZALRELIOWorkLoc leaves this default pointing at the old
    ''' location.
    ''' </summary>
    Private _RCIMPAGImportFolder As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PAGImport", "C:\zalrelio_work\PAGImport"))

    Private _TiaraSecondShiftReporting As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "TiaraSecondShiftReporting", ""))

    Private _SuppressErrorDialogs As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SuppressErrorDialogs", "0"))

    Private _CSVImportFolder As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CSVImport", ""))
    ''' <summary>
    ''' Despite the name, the default is a file path under a fixed root. It is not derived from
    ''' AppFolder or _RCIMROOT.
    ''' </summary>
    Private _JobRunFlags As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobRunFlags", "c:\Router-CIM\Automation\Job.txt"))

    Private _ScheduleFileOutput As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ScheduleFileOutput", "0"))
    ''' <summary>
    ''' Although the field names a path, the fallback is the text "0", the same as the surrounding
    ''' on/off flags.
    ''' </summary>
    Private _ScheduleFileRelativePath As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ScheduleFileRelativePath", "0"))
    Private _MultiPostActive As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiPostActive", "0"))

    Private _AcadRestartBegin As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadRestartBegin", "0"))
    Private _TreeViewDemandLoad As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "TreeViewDemandLoad", "0"))
    Private _UsePrevCSVImportLocation As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "UsePrevCSVImportLocation", "0"))
    Private _PrevCSVImportFolder As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PrevCSVImportFolder", ""))

    ''' <summary>
    ''' The fallback is the Integer 0, and CStr turns it into "0". A DWORD stored here likewise
    ''' becomes its decimal text, for example 1 becomes "1".
    ''' </summary>
    Private _IsMultiHead As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "IsMultiHead", 0))
    Private _MultiHeadSpindleCount As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadSpindleCount", 0))
    ''' <summary>
    ''' The gap limits use Decimal. A stored string such as "2.5" keeps its exact decimal value, and
    ''' a missing value gives 0 for both the minimum and the maximum.
    ''' </summary>
    Private _MultiHeadMinimumGap As Decimal = CDec(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadMinimumGap", 0))
    Private _MultiHeadMaximumGap As Decimal = CDec(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadMaximumGap", 0))

    ''' <summary>
    ''' This is the one value read from the WCF-Channels subkey. Its value name is ACADASSEM, and an
    ''' empty string means no channel is configured.
    ''' </summary>
    Private _wcf_ACADASSEM_Channel As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\WCF-Channels", "ACADASSEM", ""))
    Private _BeforeAcadRestartPause As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "BeforeAcadRestartPause", 99))

    Private _CurrentVersionYear As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentAppVersion", "2026"))
    ''' <summary>
    ''' The duration is a Single, while the delay and status beside it are an Integer and a String,
    ''' even though all three come from the ToolTips subkey.
    ''' </summary>
    Private _ToolTipMaterialDataScreenDuration As Single = CSng(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenDuration", "5000"))
    Private _ToolTipMaterialDataScreenDelay As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenDelay", "2000"))
    Private _ToolTipMaterialDataScreenStatus As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenStatus", "1"))
    Private _SkipCropAndTrim As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipCropAndTrim", "0"))
    ''' <summary>
    ''' This integer and the WMF percentages below are passed through as read. No range check is
    ''' made, so values outside 0 to 100 are kept.
    ''' </summary>
    Private _SaveCutDrawingBeforeWMFOut As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SaveCutDrawingBeforeWMFOut", "9"))
    Private _WMFBorderBufferPercent As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFBorderBufferPercent", "20"))
    Private _WMFACADScreenPercentageInX As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFACADScreenPercentageInX", "20"))

    Private _WMFACADScreenPercentageInY As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFACADScreenPercentageInY", "1"))

    ''' <summary>
    ''' The WMF width and height are Singles, so "600" becomes 600.0.
    ''' </summary>
    Private _WMFWidth As Single = CSng(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFWidth", "600"))
    Private _WMFHeight As Single = CSng(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFHeight", "600"))

    ''' <summary>
    ''' GetValue returns Nothing when the Router-CIM key is missing; If(...) supplies the "0"
    ''' default before .ToString. FirstTimeStartingUp below does the same with 99.
    ''' </summary>
    Private _SkipAutoCADWindowSizeCheck As String = CStr(If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipAutoCADWindowSizeCheck", "0"), "0").ToString)

    ''' <summary>
    ''' Going through ToString before CInt lets both a DWORD and a string value convert. For
    ''' example, a stored "1" becomes 1, and a missing key or value becomes 99.
    ''' </summary>
    Private _FirstTimeStartingUp As Integer = CInt(If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FirstTimeStartingUp", 99), 99).ToString)

    Private _ACAD1 As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD1", ""))
    Private _ACAD2 As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD2", ""))
    Private _ACAD3 As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD3", ""))
    ''' <summary>
    ''' The list starts empty for each instance. The three ACAD values above are not added to it
    ''' here.
    ''' </summary>
    Private _AutocadFileNames As New List(Of String)
    ''' <summary>
    ''' Built once from ZALRELIOWorkFolder at initialization, so a later change to that folder does not
    ''' update this path. Example: a work folder of
    ''' "C:\Users\Public\Documents\BraviNor.Com\Router-CIM" gives
    ''' "C:\Users\Public\Documents\BraviNor.Com\Router-CIM\ShutDownAcadOnStart.txt".
    ''' </summary>
    Private _ShutDownFlag As String = ZALRELIOWorkFolder & "\ShutDownAcadOnStart.txt"
    ''' <summary>
    ''' These window-position values come from the Automation subkey. On a first run that subkey
    ''' does not yet exist when they are read, so they come out as 0, for example a width of 0
    ''' rather than 1171.
    ''' </summary>
    Private _MaterialDataFormTop As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormTop", "100"))
    Private _MaterialDataFormLeft As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormLeft", "0"))
    Private _MaterialDataFormWidth As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormWidth", "1171"))
    Private _MaterialDataFormHeight As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormHeight", "692"))
    ''' <summary>
    ''' The value name is spelled MaterialDataFormmaximized. Windows registry value names are
    ''' case-insensitive, so it matches a value written as MaterialDataFormMaximized. It is read as
    ''' an Integer, not a Boolean.
    ''' </summary>
    Private _MaterialDataFormMaximized As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormmaximized", "0"))

    ''' <summary>
    ''' The part screen stores height, width, top, left and maximized as five separate Automation
    ''' values, with the maximized flag kept as an Integer.
    ''' </summary>
    Private _PartScreenWidth As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenWidth", "1050"))
    Private _PartScreenheight As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenheight", "720"))
    Private _PartScreenTop As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenTop", "0"))
    Private _PartScreenLeft As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenLeft", "0"))
    Private _PartScreenMaximized As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenMaximized", "0"))
    ''' <summary>
    ''' A column width of 0 is the listed default. Callers receive 0 unchanged and no minimum is
    ''' applied.
    ''' </summary>
    Private _PartScreenLabelColumnWidth As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenLabelColumnWidth", "0"))
    Private _PartPreviewOpenPart As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartPreviewOpenPart", "0"))
    Private _PreviewOff As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PreviewOff", "0"))
    Private _PartPreviewBlackBackground As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartPreviewBlackBackground", "0"))
    ''' <summary>
    ''' This default is a fixed path, not derived from _RCIMROOT or AppFolder.
    ''' </summary>
    Private _DefaultOpenPartFolder As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DefaultOpenPartFolder", "C:\Router-CIM\Automation\Samples\DWGS"))

    ''' <summary>
    ''' The editor, material database, main screen, system settings and database manager groups each
    ''' hold height, width, top, left and a Boolean maximized flag.
    ''' </summary>
    Private _DOITEditorHeight As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorHeight", "580"))
    Private _DOITEditorWidth As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorWidth", "1100"))
    Private _DOITEditorTop As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorTop", "120"))
    Private _DOITEditorLeft As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorLeft", "70"))
    Private _DOITEditorMaximized As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorMaximized", "0"))

    Private _MaterialDatabaseHeight As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseHeight", "582"))
    Private _MaterialDatabaseWidth As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseWidth", "1032"))
    Private _MaterialDatabaseTop As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseTop", "0"))
    Private _MaterialDatabaseLeft As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseLeft", "0"))
    Private _MaterialDatabaseMaximized As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseMaximized", "0"))

    Private _MainScreenHeight As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenHeight", "801"))
    Private _MainScreenWidth As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenWidth", "1522"))
    Private _MainScreenTop As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenTop", "0"))
    Private _MainScreenLeft As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenLeft", "0"))
    Private _MainScreenWindowMaximized As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenWindowMaximized", "0"))

    ''' <summary>
    ''' The system settings and database manager groups use the same listed defaults as the material
    ''' database, 582 by 1032 at 0,0.
    ''' </summary>
    Private _SystemSettingsHeight As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsHeight", "582"))
    Private _SystemSettingsWidth As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsWidth", "1032"))
    Private _SystemSettingsTop As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsTop", "0"))
    Private _SystemSettingsLeft As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsLeft", "0"))
    Private _SystemSettingsMaximized As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsMaximized", "0"))

    Private _DatabaseManagerHeight As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerHeight", "582"))
    Private _DatabaseManagerWidth As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerWidth", "1032"))
    Private _DatabaseManagerTop As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerTop", "0"))
    Private _DatabaseManagerLeft As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerLeft", "0"))
    Private _DatabaseManagerMaximized As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerMaximized", "0"))

    ''' <summary>
    ''' The listed default is "1", but on a first run the Automation key is absent when this is
    ''' read, so the field starts False.
    ''' </summary>
    Private _CheckForUpdatesOnStartup As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CheckForUpdatesOnStartup", "1"))

    Private _TempTokenDiag As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TempTokenDiag", "0"))
    Private _TokenDiag As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TokenDiag", "0"))
    Private _IsAutomation As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "IsAutomation", "0"))
    Private _StopInitialSplashScreenAtEnd As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "StopInitialSplashScreenAtEnd", "0"))
    ''' <summary>
    ''' All token and automation flags here default to "0" and come from the Automation subkey, so a
    ''' missing value and a missing key both yield False.
    ''' </summary>
    Private _ForceTokenCheck As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ForceTokenCheck", "0"))

    ''' <summary>
    ''' This is kept as unparsed text. An empty string means no value was stored, unlike the CDate
    ''' field below, which always holds a date.
    ''' </summary>
    Private _DateLastStarted As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DateLastStarted", ""))


    ''' <summary>
    ''' The value names ImportWizardAssemblyFolder and ImportWizardFolderGUID differ from the field
    ''' names. Searches of the registry must use the value names.
    ''' </summary>
    Private _AssemblyImportfolder As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardAssemblyFolder", ""))
    Private _AssemblyImportfolderGUID As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardFolderGUID", ""))
    Private _ShowDialogAutomaticBackupWarning As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ShowDialogAutomaticBackupWarning", "0"))
    Private _VYSSDefaultFolderSet As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolderSet", "0"))
    Private _VYSSDefaultFolder As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolder", ""))
    Private _AutoDeleteANESTTaskAndParts As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoDeleteANESTTaskAndParts", "0"))
    ''' <summary>
    ''' The interval is a plain Integer with a default of 30. No unit is applied at this point.
    ''' </summary>
    Private _AutoDeleteANESTTaskAndPartsTime As Integer = CInt(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoDeleteANESTTaskAndPartsTime", "30"))

    ''' <summary>
    ''' The fallback is Now, so a missing value gives the time this object was built. A missing key
    ''' gives Nothing, which CDate turns into the default Date. A stored string is parsed by CDate
    ''' under the current culture.
    ''' </summary>
    Private _AutoDeleteANESTTaskAndPartsTimeLastDeleted As Date = CDate(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoDeleteANESTTaskAndPartsTimeLastDeleted", Now))
    Private _PAGForceImportToSelectDrive As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PAGForceImportToSelectDrive", "0"))
    Private _DisplayDataLoadTimes As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DisplayDataLoadTimes", "0"))
    Private _ClearBatchFolder As Boolean = CBool(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ClearBatchFolder", "0"))
    Private _CurrentVersion As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentVersion", ""))
    ''' <summary>
    ''' CurrentVersion and CurrentVersionCheck are read separately and are not compared here. Any
    ''' comparison happens elsewhere, after construction.
    ''' </summary>
    Private _CurrentVersionCheck As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentVersionCheck", ""))
    Private _CleanInCommingPAGSchema As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CleanInCommingPAGSchema", "0"))
    ''' <summary>
    ''' This is never read from the registry and always starts False for each new instance.
    ''' </summary>
    Private _VersionChangeHasOccurred As Boolean = False
End Class
