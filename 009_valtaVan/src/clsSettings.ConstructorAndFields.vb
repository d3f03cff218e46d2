' Loads the application's settings from the current user's registry hive into private fields while
' the object is built, and makes sure a few registry keys and a data folder exist. Field
' initializers run first, in declaration order, each calling Registry.GetValue with a fallback
' value. The constructor body runs after them, so the keys it creates only affect later reads, not
' the values this instance has already loaded. Most fields turn the returned Object into their
' declared type implicitly. A missing key therefore gives the type's default (0, False or Nothing)
' rather than the fallback, and a stored value that cannot convert throws during construction. The
' class declares INotifyPropertyChanged for change notification.
Imports System.ComponentModel

Imports rcGlobalExceptionHandler
Imports Microsoft.Win32
Imports System.IO

Partial Public Class clsSettings
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Every field initializer below has already run when this body starts, so all registry reads
    ''' happen before these keys are checked. Creating a key here does not change any value this
    ''' instance loaded; on a fresh profile, fields read from the Automation subkey still hold type
    ''' defaults. An exception in any initializer propagates out of New, and no object is returned.
    ''' One example is a stored string that cannot convert to the field's Integer or Boolean.
    ''' </summary>
    Public Sub New()

        ' Registry.SetValue creates the whole key path if it is missing, writes only this one
        ' value, and seeds it with a local net.pipe address. The test is on the key, not the
        ' value, so an existing key that lacks CommandCenterChannel is left unchanged.
        If DoesKeyExist(clsGlobalEnums.RegType.CURRENTUSER, "Software\BRAVINOR.COM\Applications\CommandCenter") = False Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\CommandCenter", "CommandCenterChannel", "net.pipe://localhost/rcSysMon1/abc")
        End If

        ' Writes the text "0", so later reads of this flag get a string value. The other
        ' Automation values read by the fields, such as the window sizes, are not written here and
        ' stay absent until something saves them.
        If DoesKeyExist(clsGlobalEnums.RegType.CURRENTUSER, "Software\BRAVINOR.COM\Applications\Router-CIM\Automation") = False Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CommandCenterMonitoringActive", "0")
        End If

        ' Same pattern for the Acad subkey: only the monitoring flag is seeded, and only when the
        ' key is missing.
        If DoesKeyExist(clsGlobalEnums.RegType.CURRENTUSER, "Software\BRAVINOR.COM\Applications\Router-CIM\Acad") = False Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Acad", "acad_CommandCenterMonitoringActive", "0")
        End If

        ' _DatabaseSettings is already built here because its initializer ran before this body.
        ' Directory.CreateDirectory also creates any missing parent folders and does nothing for a
        ' folder that exists, so the Exists test only skips a redundant call.
        If Directory.Exists(_DatabaseSettings.dataStorageLocation) = False Then
            Directory.CreateDirectory(_DatabaseSettings.dataStorageLocation)
        End If

    End Sub
#Region "members"

    ''' <summary>
    ''' Each clsSettings instance builds its own handler during field initialization, before the
    ''' constructor body runs.
    ''' </summary>
    Private objExceptHandle As New rcGlobalExceptionHandler.clsExceptionHandler(True)

    ''' <summary>
    ''' Nothing in the initializers or the constructor assigns this, so it stays empty until another
    ''' member sets it.
    ''' </summary>
    Dim _sDefaultInQueue As String = ""
    ''' <summary>
    ''' Reads the same ZALRELIOWorkLoc value as _zalrelio_work_root, but with an empty default. If the value
    ''' is absent from an existing key, this becomes "\queues\Async", relative to the current drive
    ''' root. _zalrelio_work_root then falls back to C:\zalrelio_work. The two paths do not agree in that
    ''' case.
    ''' </summary>
    Dim _sDefaultAsyncQueue As String = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "") & "\queues\Async"
    ''' <summary>
    ''' Like the other fields given a literal "", 0 or False, this is not loaded from the registry
    ''' at construction.
    ''' </summary>
    Dim _sDefaultOutQueue As String = ""
    Dim _sDefaultStaticQueue As String = ""
    ''' <summary>
    ''' Built from the all-users documents folder that Environment.GetFolderPath returns, not from
    ''' the registry. It therefore holds the same path for every user on the machine.
    ''' </summary>
    Dim _sZALRELIOWorkFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments) & "\BraviNor.Com\Router-CIM"
    Dim _AUTOROOT As String = ""
    ''' <summary>
    ''' Reads the same AppFolder value with the same fallback as _AppRoot further down. The two
    ''' fields are loaded separately, so assigning one later does not change the other.
    ''' </summary>
    Dim _RCIMROOT As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", "C:\Router-CIM")
    ''' <summary>
    ''' The fallback is fixed text and does not follow a custom AppFolder. With AppFolder set to
    ''' D:\RC and no MultiThreadNestRoot value, this still points under the default C: folder.
    ''' </summary>
    Dim _MTNESTROOT As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiThreadNestRoot", "C:\Router-CIM\JITNestEngine")
    Dim _RCIMROOT_Slash As String = ""
    Dim _ZALRELIOWork As String = ""
    ''' <summary>
    ''' Read from the FileDiagLocations subkey, which the constructor never creates. When that
    ''' subkey is missing, GetValue returns Nothing and the field holds Nothing rather than the
    ''' fallback path.
    ''' </summary>
    Dim _LastPAGImportLocation As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\FileDiagLocations", "LastPAGImportLocation", "c:\zalrelio_work")
    Dim _getIntervalTimer As Integer = 0
    ''' <summary>
    ''' The string fallback "5000" converts to the Integer 5000 on assignment. A stored value such
    ''' as "5s" is not numeric text and throws InvalidCastException while the object is being built.
    ''' </summary>
    Dim _LspQuitDelay As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LspQuitDelay", "5000")

    Dim _AutoCADWaitTillKillTimer As Integer = 0
    ''' <summary>
    ''' The fallback is the Integer 1 rather than text, so no string conversion happens when the
    ''' value is absent.
    ''' </summary>
    Dim _WCFAutoCADWaitTillKillTimer As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WCFAutoCADWaitTillKillTimer", 1)

    Dim _AutoKillAutoCAD As String = ""
    Dim _DebuggerOn As Boolean = False
    ''' <summary>
    ''' VB converts the text "0" to False and "1" to True by parsing it as a number and treating
    ''' non-zero as True. Every Boolean field here read with a "0" or "1" fallback follows this
    ''' rule. This read comes before the constructor seeds the Automation key.
    ''' </summary>
    Dim _PlaceFoldersAtTopOfJobTree As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PlaceFoldersAtTopOfJobTree", "0")
    'Comm Center Integration
    Dim _ApplicationManagerGUID As String = "d0521b0a-a509-4e80-863b-c31eabdba56c"

    ''' <summary>
    ''' Hard-coded to True; it is not read from the registry.
    ''' </summary>
    Dim _LspKillAutoCAD As Boolean = True
    Dim _AutoCADArguments As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoCADArguments", "0")
    Dim _LoadStartupDWGbyCommandLine As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LoadStartupDWGbyCommandLine", "0")
    Dim _StartupDrawing As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "StartupDrawing", "")
    Dim _BatchJobInterval As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "BatchJobInterval", "12000")
    Dim _BulkInsertBatchLimit As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "BulkInsertBatchLimit", "50000")
    Dim _FileIOSleepInterval As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FileIOSleepInterval", "-1")
    Dim _AcadNoHide As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadNoHide", "")
    Dim _ExportAllMaterialDuringJobRun As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ExportAllMaterialDuringJobRun", "")
    ''' <summary>
    ''' Declared as String, so the fallback stays the literal text "True" and is not converted to a
    ''' Boolean.
    ''' </summary>
    Dim _MaximizeAutoCAD As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadStatusMaximize", "True")
    Dim _ViewTraceWindow As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadSettingsViewTraceWindow", "0")
    Dim _MaterialDBColumnLayout As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MaterialDBColumnLayout", "")

    ''' <summary>
    ''' Read from the InstalledSecondShifts subkey, which the constructor does not create.
    ''' _SecondaryLabelPrinter and _SecondaryLabels come from the same subkey, so a missing subkey
    ''' leaves all three Nothing.
    ''' </summary>
    Dim _DorlaLixCustomLabel As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "DorlaLixCustomLabel", "0")

    Dim _SessionGUID As String = ""
    Dim _LockReported As Boolean = False
    ''' <summary>
    ''' Boolean conversion of text: a stored "1" gives True, and the "0" fallback gives False.
    ''' </summary>
    Dim _LockType As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LockType", "0")
    Dim _SecondaryLabelPrinter As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabelPrinter", "")
    Dim _SecondaryLabels As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabels", "")
    ''' <summary>
    ''' Integer; 99 when the value name is absent from an existing key.
    ''' </summary>
    Dim _SDI As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CustomerSDI", "99")
    Dim _JobRunStartDelay As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobRunStartDelay", "1000")
    Dim _JobRunRetriesForLoadDeckQuiescent As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobRunRetriesForLoadDeckQuiescent", "5")
    ''' <summary>
    ''' Converted to Single, so a stored text such as "24.1" becomes a number and 99 is used when
    ''' the value is absent.
    ''' </summary>
    Dim _AcadVersion As Single = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ACADVersion", "99")
    Dim _SkipJobConditionCheck As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipJobConditionCheck", "0")
    Dim _AutocadStartModeSetting As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutocadStartModeSetting", "1")
    Dim _OpenResultsFolderOnCompletion As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "OpenResultsFolderOnCompletion", "1")
    Dim _DynamicProxyEnabled As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DynamicProxyEnabled", "0")
    Dim _SecondShift As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SecondShift", "")
    Dim _DeveloperAccessCode As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DeveloperAccessCode", "-1")
    'These button settings were moved here back to the router area instead of under acad. Acad was the top level kernel.exe app. so it made sense for it to be in there.
    '   however, this is unnecessary because all instances of rcommVBA are going to live inside acad
    Dim _deletePRN As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DeletePRN", "99")
    ''' <summary>
    ''' My.Computer.Registry.GetValue takes the same key path, value name and fallback as
    ''' Registry.GetValue and returns the same Object. The String conversion is the same as in the
    ''' neighbouring fields.
    ''' </summary>
    Dim _LegacyTXT As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyTXT", "0")
    Dim _LegacyReporting As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyReporting", "0")
    Dim _FileAndFolderSettings As FileAndFolderSettings = New FileAndFolderSettings
    ''' <summary>
    ''' ZALRELIOWorkFolder is evaluated during field initialization. Any field declared below this line
    ''' still holds its default value at this point, so whatever ZALRELIOWorkFolder reads must be
    ''' declared above.
    ''' </summary>
    Dim _WCFSettings As WCFSettings = New WCFSettings(ZALRELIOWorkFolder)

    ''' <summary>
    ''' Declared without an As clause, so at class level the field is typed Object, and member calls
    ''' through it are late-bound.
    ''' </summary>
    Dim _AlternativeNestEngineSettings = New AlternativeNestEngineSettings
    ''' <summary>
    ''' Must be created here among the initializers, because the constructor body reads its
    ''' dataStorageLocation straight after them.
    ''' </summary>
    Dim _DatabaseSettings As DatabaseSettings = New DatabaseSettings
    Dim _CommandCenterSettings As CommandCenterSettings = New CommandCenterSettings

    Dim _ApplicationFullPath As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ApplicationFullPath", "")

    ''' <summary>
    ''' Falls back to C:\zalrelio_work when ZALRELIOWorkLoc is missing from an existing key. The
    ''' PAGImport and LastPAGImportLocation fallbacks point into that same default folder but do not
    ''' follow a custom ZALRELIOWorkLoc.
    ''' </summary>
    Dim _zalrelio_work_root As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "C:\zalrelio_work")
    ''' <summary>
    ''' Second copy of the AppFolder value, loaded independently of _RCIMROOT with the same
    ''' fallback.
    ''' </summary>
    Dim _AppRoot As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", "C:\Router-CIM")
    Dim _GarbageCleanupLevel As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "GarbageCleanupLevel", "1")
    ''' <summary>
    ''' Kept as text. The fallback is the word "off", not the "0" that most switches here use.
    ''' </summary>
    Dim _SilentRunning As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SilentRunning", "off")
    ''' <summary>
    ''' Holds a comma-separated list as one string; the default "1,2" is not split into separate
    ''' levels here.
    ''' </summary>
    Dim _EchoLevel As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "EchoLevel", "1,2")
    Dim _LettereaseLocation As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LettereaseLocation", "C:\LE16")
    Dim _CommandFormat As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CommandFormat", "0")
    Dim _NewWMF As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NewWMF", "")
    Dim _AnestAcadLocation As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AnestAcadLocation", "C:\Router-CIM\Acad")
    Dim _ApplicationGUID As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ApplicationGUID", "")
    Dim _ZALRELIOShellHandlerLocation As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOShellHandlerLocation", "")
    Dim _NCPSerial As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NCPSerial", "")
    Dim _ANESTLoc As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ANESTLoc", "")
    Dim _Os_Arc As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "Os_Arc", "")
    Dim _SQLServerInstance As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SQLServerInstance", "")
    Dim _NCVarLocation As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "NCVarLocation", "")
    Dim _LoadStartupDWGbyLine As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LoadStartupDWGbyLine", "")
    Dim _ZALRELIOSerial As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOSerial", "")
    ''' <summary>
    ''' With ZALRELIOWorkLoc set to D:\work and no PAGImport value, this still resolves to the fixed
    ''' C: path in the fallback.
    ''' </summary>
    Dim _RCIMPAGImportFolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PAGImport", "C:\zalrelio_work\PAGImport")
    Dim _TiaraSecondShiftReporting As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "TiaraSecondShiftReporting", "")
    Dim _SuppressErrorDialogs As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SuppressErrorDialogs", "0")
    Dim _CSVImportFolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CSVImport", "")
    ''' <summary>
    ''' The fallback here is a path to a text file, not a flag value.
    ''' </summary>
    Dim _JobRunFlags As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobRunFlags", "c:\Router-CIM\Automation\Job.txt")
    Dim _ScheduleFileOutput As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ScheduleFileOutput", "0")
    Dim _ScheduleFileRelativePath As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ScheduleFileRelativePath", "0")
    Dim _MultiPostActive As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiPostActive", "0")
    Dim _AcadRestartBegin As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadRestartBegin", "0")
    Dim _TreeViewDemandLoad As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "TreeViewDemandLoad", "0")
    Dim _UsePrevCSVImportLocation As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "UsePrevCSVImportLocation", "0")
    Dim _PrevCSVImportFolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PrevCSVImportFolder", "")

    ''' <summary>
    ''' Declared String, but the fallback is the Integer 0, which becomes the text "0" on
    ''' assignment.
    ''' </summary>
    Dim _IsMultiHead As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "IsMultiHead", 0)
    ''' <summary>
    ''' The Integer 0 fallback means an unconfigured machine reads a spindle count of 0.
    ''' </summary>
    Dim _MultiHeadSpindleCount As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadSpindleCount", 0)
    ''' <summary>
    ''' Converted to Decimal. Both gap limits default to 0, so with neither value stored, the
    ''' minimum and maximum are equal.
    ''' </summary>
    Dim _MultiHeadMinimumGap As Decimal = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadMinimumGap", 0)
    Dim _MultiHeadMaximumGap As Decimal = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MultiHeadMaximumGap", 0)
    ''' <summary>
    ''' Read from the WCF-Channels subkey. A missing subkey gives Nothing; a missing value in an
    ''' existing subkey gives an empty string.
    ''' </summary>
    Dim _wcf_ACADASSEM_Channel As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\WCF-Channels", "ACADASSEM", "")

    ''' <summary>
    ''' Integer fallback 99, used as is without text conversion.
    ''' </summary>
    Dim _BeforeAcadRestartPause As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "BeforeAcadRestartPause", 99)
    ''' <summary>
    ''' Stored as String even though the fallback looks numeric; no number conversion happens.
    ''' </summary>
    Dim _CurrentVersionYear As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentAppVersion", "2024")
    ''' <summary>
    ''' Converted to Single from the "5000" fallback, while the matching delay below is an Integer.
    ''' </summary>
    Dim _ToolTipMaterialDataScreenDuration As Single = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenDuration", "5000")
    Dim _ToolTipMaterialDataScreenDelay As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenDelay", "2000")
    Dim _ToolTipMaterialDataScreenStatus As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenStatus", "1")
    Dim _SkipCropAndTrim As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipCropAndTrim", "0")
    Dim _SaveCutDrawingBeforeWMFOut As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SaveCutDrawingBeforeWMFOut", "9")
    Dim _WMFBorderBufferPercent As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFBorderBufferPercent", "20")
    Dim _WMFACADScreenPercentageInX As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFACADScreenPercentageInX", "20")
    Dim _WMFACADScreenPercentageInY As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFACADScreenPercentageInY", "1")
    Dim _WMFWidth As Single = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFWidth", "600")
    Dim _WMFHeight As Single = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFHeight", "600")
    ''' <summary>
    ''' The If coalesce covers the one case where GetValue returns Nothing, a missing key. The field
    ''' is therefore "0" whether the value or the whole key is absent. ToString turns a stored DWORD
    ''' such as 1 into "1".
    ''' </summary>
    Dim _SkipAutoCADWindowSizeCheck As String = If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipAutoCADWindowSizeCheck", "0"), "0").ToString
    ''' <summary>
    ''' Same coalesce, giving 99 for a missing key or value. ToString produces text, which is
    ''' converted back to Integer on assignment, so a stored "1" and a DWORD 1 both end as 1.
    ''' </summary>
    Dim _FirstTimeStartingUp As Integer = If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FirstTimeStartingUp", 99), 99).ToString
    Dim _ACAD1 As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD1", "")
    Dim _ACAD2 As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD2", "")
    Dim _ACAD3 As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD3", "")
    ''' <summary>
    ''' Starts as an empty list. The ACAD1 to ACAD3 values read above are not added to it here.
    ''' </summary>
    Dim _AutocadFileNames As New List(Of String)
    ''' <summary>
    ''' Built from ZALRELIOWorkFolder during field initialization, so it shows the folder as it stands
    ''' at that moment. A later change to ZALRELIOWorkFolder does not update this path.
    ''' </summary>
    Dim _ShutDownFlag As String = ZALRELIOWorkFolder & "\ShutDownAcadOnStart.txt"
    ''' <summary>
    ''' From here to _DatabaseManagerMaximized, the fields hold window position, size and maximized
    ''' state for several screens, all read from the Automation subkey. If that subkey did not exist
    ''' before this object was built, each read returns Nothing. The fields then become 0 or False,
    ''' not fallbacks such as 1171 for this form's width.
    ''' </summary>
    Dim _MaterialDataFormTop As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormTop", "100")
    Dim _MaterialDataFormLeft As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormLeft", "0")
    Dim _MaterialDataFormWidth As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormWidth", "1171")
    Dim _MaterialDataFormHeight As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormHeight", "692")
    ''' <summary>
    ''' Registry value names are not case-sensitive, so the lower-case m still matches a value saved
    ''' as MaterialDataFormMaximized.
    ''' </summary>
    Dim _MaterialDataFormMaximized As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormmaximized", "0")
    Dim _PartScreenWidth As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenWidth", "1050")
    Dim _PartScreenheight As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenheight", "720")
    Dim _PartScreenTop As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenTop", "0")
    Dim _PartScreenLeft As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenLeft", "0")
    Dim _PartScreenMaximized As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenMaximized", "0")
    Dim _PartScreenLabelColumnWidth As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenLabelColumnWidth", "0")
    ''' <summary>
    ''' Boolean from text; "0" gives False, so preview does not open the part unless a non-zero
    ''' value is stored.
    ''' </summary>
    Dim _PartPreviewOpenPart As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartPreviewOpenPart", "0")
    Dim _PreviewOff As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PreviewOff", "0")
    Dim _PartPreviewBlackBackground As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartPreviewBlackBackground", "0")
    Dim _DefaultOpenPartFolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DefaultOpenPartFolder", "C:\Router-CIM\Automation\Samples\DWGS")
    Dim _DOITEditorHeight As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorHeight", "580")
    Dim _DOITEditorWidth As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorWidth", "1100")
    Dim _DOITEditorTop As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorTop", "120")
    Dim _DOITEditorLeft As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorLeft", "70")
    Dim _DOITEditorMaximized As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorMaximized", "0")
    Dim _MaterialDatabaseHeight As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseHeight", "582")
    Dim _MaterialDatabaseWidth As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseWidth", "1032")
    Dim _MaterialDatabaseTop As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseTop", "0")
    Dim _MaterialDatabaseLeft As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseLeft", "0")
    Dim _MaterialDatabaseMaximized As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseMaximized", "0")
    Dim _MainScreenHeight As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenHeight", "801")
    Dim _MainScreenWidth As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenWidth", "1522")
    Dim _MainScreenTop As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenTop", "0")
    Dim _MainScreenLeft As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenLeft", "0")
    Dim _MainScreenWindowMaximized As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenWindowMaximized", "0")
    Dim _SystemSettingsHeight As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsHeight", "582")
    Dim _SystemSettingsWidth As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsWidth", "1032")
    Dim _SystemSettingsTop As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsTop", "0")
    Dim _SystemSettingsLeft As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsLeft", "0")
    Dim _SystemSettingsMaximized As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsMaximized", "0")
    Dim _DatabaseManagerHeight As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerHeight", "582")
    Dim _DatabaseManagerWidth As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerWidth", "1032")
    Dim _DatabaseManagerTop As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerTop", "0")
    Dim _DatabaseManagerLeft As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerLeft", "0")
    Dim _DatabaseManagerMaximized As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerMaximized", "0")
    ''' <summary>
    ''' The fallback "1" converts to True, so this is on unless a 0 is stored in an existing key.
    ''' </summary>
    Dim _CheckForUpdatesOnStartup As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CheckForUpdatesOnStartup", "1")
    Dim _TempTokenDiag As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TempTokenDiag", "0")
    Dim _TokenDiag As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TokenDiag", "0")
    Dim _IsAutomation As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "IsAutomation", "0")
    Dim _StopInitialSplashScreenAtEnd As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "StopInitialSplashScreenAtEnd", "0")
    Dim _ForceTokenCheck As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ForceTokenCheck", "0")
    ''' <summary>
    ''' Kept as raw text; no date parsing happens at load time.
    ''' </summary>
    Dim _DateLastStarted As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DateLastStarted", "")
    ''' <summary>
    ''' The registry value names differ from the field names: ImportWizardAssemblyFolder and
    ''' ImportWizardFolderGUID, both read from the parent key, not Automation.
    ''' </summary>
    Dim _AssemblyImportfolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardAssemblyFolder", "")
    Dim _AssemblyImportfolderGUID As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardFolderGUID", "")
    Dim _ShowDialogAutomaticBackupWarning As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ShowDialogAutomaticBackupWarning", "0")
    Dim _VYSSDefaultFolderSet As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolderSet", "0")
    Dim _VYSSDefaultFolder As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolder", "")
    Dim _AutoDeleteANESTTaskAndParts As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoDeleteANESTTaskAndParts", "0")
    ''' <summary>
    ''' Integer, 30 when the value is absent from an existing key.
    ''' </summary>
    Dim _AutoDeleteANESTTaskAndPartsTime As Integer = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoDeleteANESTTaskAndPartsTime", "30")
    ''' <summary>
    ''' The fallback is the current time, so a missing value makes the last delete count as now. A
    ''' stored string is converted to Date on assignment, and text that is not a recognisable date
    ''' throws. A missing subkey gives Nothing, which becomes Date's default value.
    ''' </summary>
    Dim _AutoDeleteANESTTaskAndPartsTimeLastDeleted As Date = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoDeleteANESTTaskAndPartsTimeLastDeleted", Now)
    Dim _PAGForceImportToSelectDrive As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PAGForceImportToSelectDrive", "0")
    Dim _DisplayDataLoadTimes As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DisplayDataLoadTimes", "0")
    Dim _ClearBatchFolder As Boolean = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ClearBatchFolder", "0")
    Dim _CurrentVersion As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentVersion", "")
    Dim _CurrentVersionCheck As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentVersionCheck", "")
    ''' <summary>
    ''' Kept as text with a "0" fallback rather than converted to Boolean.
    ''' </summary>
    Dim _CleanInCommingPAGSchema As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CleanInCommingPAGSchema", "0")
    ''' <summary>
    ''' Not read from the registry; every new instance starts with False.
    ''' </summary>
    Dim _VersionChangeHasOccurred As Boolean = False

#End Region

#Region "Settings properties"
#End Region
#Region "DefaultMessageQueues"
#Region "UsedQueues"
#End Region
#End Region
End Class
