Imports System.ComponentModel
Imports rcGlobalExceptionHandler.clsExceptionHandler
Imports System.Runtime.CompilerServices
Imports System.Xml.Serialization

''' <summary>
''' Settings object filled from the registry when an instance is created. Field initializers run in
''' declaration order, and the empty constructor body runs after them. A stored value that its
''' field's conversion cannot handle makes construction throw, for example "abc" read through CInt.
''' Registry.GetValue returns the given default only when the value name is missing; when the whole
''' key is missing it returns Nothing. Some getters return the value cached at construction and
''' others reread on every call. Most setters write straight to HKEY_LOCAL_MACHINE, so two instances
''' can disagree until one is recreated. In a 32-bit process on 64-bit Windows these HKLM\Software
''' paths resolve to the WOW6432Node view.
''' </summary>
Public Class clsSettingsLM
    Implements INotifyPropertyChanged ' Databinding Interface

#Region "SetUpLockOptions" ''8/19/2011
    ''' <summary>
    ''' Only setters that call NotifyPropertyChanged raise this event. Bindings to any other
    ''' property are not refreshed when the value changes.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Built as each settings instance is constructed, before any registry field below, because
    ''' field initializers run top to bottom in declaration order.
    ''' </summary>
    Private objExceptHandle As rcGlobalExceptionHandler.clsExceptionHandler = New rcGlobalExceptionHandler.clsExceptionHandler(True)
#End Region


#Region "Fields_MaterialFileDatabaseLabels" '' 5/25/07
    Private sPartName As String
    Private sPartNum As String
    Private sMaterial As String
    Private sXDim As String
    Private sYDim As String
    Private sZDim As String
    Private sQty As String
    Private sJobName As String

    Private sLabel1 As String
    Private sLabel2 As String
    Private sLabel3 As String
    Private sLabel4 As String
    Private sLabel5 As String

    ''' <summary>
    ''' An empty string means not yet built. Code in the same assembly can set these back to "" to
    ''' make the next get rebuild them from the registry.
    ''' </summary>
    Friend _sDefaultInQueue As String = ""
    Friend _sDefaultOutQueue As String = ""
    Friend _sDefaultStaticQueue As String = ""
    ''' <summary>
    ''' Keep this declared above _WCFSettings and _ShutDownFlag. Their initializers call
    ''' ZALRELIOWorkFolder, which reads this field, and initializers run in declaration order, so moving
    ''' it lower would hand them Nothing.
    ''' </summary>
    Private _sZALRELIOWorkFolder As String = (Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments) & "\BraviNor.Com\Router-CIM")
    ''' <summary>
    ''' Cache for AUTOROOT. It stays empty until that getter first runs, then holds the RCIMROOT
    ''' text plus the Automation suffix for the rest of this instance's life.
    ''' </summary>
    Private _AUTOROOT As String = ""
    ''' <summary>
    ''' Filled at construction from AppFolder, so RCIMROOT normally returns this text untouched. A
    ''' stored "C:/X" keeps its forward slash here, because the getter's slash conversion runs only
    ''' while this field is empty.
    ''' </summary>
    Private _RCIMROOT As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", "C:\Router-CIM"), String)
    ''' <summary>
    ''' Cache for RCIMROOT_Slash. It is Friend, so code in the same assembly can clear it to "" and
    ''' force the next get to read AppFolder again.
    ''' </summary>
    Friend _RCIMROOT_Slash As String = ""
    ''' <summary>
    ''' Cache shared by ZALRELIOWork and ZALRELIOWorkDerived, but only ZALRELIOWork fills it. That
    ''' first fill is also the only moment the Queues folders are checked.
    ''' </summary>
    Private _ZALRELIOWork As String = ""

    ''' <summary>
    ''' Read once from the FileDiagLocations subkey. The getter never rereads, so a location saved
    ''' by another instance reaches this object only after it is recreated.
    ''' </summary>
    Private _LastPAGImportLocation As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\FileDiagLocations", "LastPAGImportLocation", "c:\zalrelio_work"), String)
    ''' <summary>
    ''' 0 means not yet read; GetIntervalTimer fills it from WCFHostStartDelay.
    ''' </summary>
    Private _getIntervalTimer As Integer = 0
    ''' <summary>
    ''' CInt accepts either a DWORD or numeric text such as "5000". If the whole application key is
    ''' missing, GetValue returns Nothing and CInt turns that into 0 rather than the 5000 default.
    ''' </summary>
    Private _LspQuitDelay As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LspQuitDelay", "5000"))
    ''' <summary>
    ''' 0 means not yet read; AutoCADWaitTillKillTimer fills it on the first get.
    ''' </summary>
    Private _AutoCADWaitTillKillTimer As Integer = 0
    ''' <summary>
    ''' The default 1 is a sentinel; WCFAutoCADWaitTillKillTimer replaces it with 45000.
    ''' </summary>
    Private _WCFAutoCADWaitTillKillTimer As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "WCFAutoCADWaitTillKillTimer", 1))
    ''' <summary>
    ''' An empty string means not yet read; AutoKillAutoCAD fills it once per instance.
    ''' </summary>
    Private _AutoKillAutoCAD As String = ""
    ''' <summary>
    ''' Every DeBuggerOn get overwrites this field, so its starting False matters only to code that
    ''' reads the field before that getter has run.
    ''' </summary>
    Private _DebuggerOn As Boolean = False
    ''' <summary>
    ''' Stored under the Automation subkey. "1", "True" or any non-zero number gives True. A missing
    ''' key gives False, because CBool of Nothing is False.
    ''' </summary>
    Private _PlaceFoldersAtTopOfJobTree As Boolean = CBool(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PlaceFoldersAtTopOfJobTree", "0"))
    ''' <summary>
    ''' Fixed text held only in memory. ApplicationManagerGUID returns it typed as Object.
    ''' </summary>
    Private _ApplicationManagerGUID As String = "d0521b0a-a509-4e80-863b-c31eabdba56c"
    ''' <summary>
    ''' Every LspKillAutoCAD read overwrites this field, so this True is only the value seen before
    ''' the first read.
    ''' </summary>
    Private _LspKillAutoCAD As Boolean = True
    ''' <summary>
    ''' "0" means not set; AutoCADArguments substitutes its built-in argument string.
    ''' </summary>
    Private _AutoCADArguments As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoCADArguments", "0"))
    ''' <summary>
    ''' Read once, and "0" is the off value. The property has no setter, so a change in the registry
    ''' reaches this object only after it is recreated.
    ''' </summary>
    Private _LoadStartupDWGbyCommandLine As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LoadStartupDWGbyCommandLine", "0"))
    ''' <summary>
    ''' Only a starting value. StartupDrawing rereads the registry on every get and overwrites this
    ''' field.
    ''' </summary>
    Private _StartupDrawing As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "StartupDrawing", ""))
    ''' <summary>
    ''' BatchJobInterval rereads on each get, so this initial read mostly acts as a check at
    ''' construction: a non-numeric stored value already throws here.
    ''' </summary>
    Private _BatchJobInterval As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "BatchJobInterval", "12000"))
    ''' <summary>
    ''' Cached for the instance. The setter stores the Integer as a DWORD, which CInt reads back
    ''' unchanged at the next construction.
    ''' </summary>
    Private _BulkInsertBatchLimit As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "BulkInsertBatchLimit", "50000"))
    ''' <summary>
    ''' -1 means never set; FileIOSleepInterval substitutes 250.
    ''' </summary>
    Private _FileIOSleepInterval As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "FileIOSleepInterval", "-1"))
    ''' <summary>
    ''' An empty string means never set; AcadNoHide writes "0" when it sees it.
    ''' </summary>
    Private _AcadNoHide As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadNoHide", ""))
    ''' <summary>
    ''' Kept as raw text. An empty value means never set, and ExportAllMaterialDuringJobRun persists
    ''' "0" the first time it finds one.
    ''' </summary>
    Private _ExportAllMaterialDuringJobRun As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ExportAllMaterialDuringJobRun", ""))
    ''' <summary>
    ''' The registry value is named AcadStatusMaximize, not after the property. With that value name
    ''' missing, the default "True" makes MaximizeAutoCAD return True.
    ''' </summary>
    Private _MaximizeAutoCAD As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadStatusMaximize", "True"))
    ''' <summary>
    ''' Read from AcadSettingsViewTraceWindow, a name that differs from the property. The default
    ''' "0" makes ViewTraceWindow return False.
    ''' </summary>
    Private _ViewTraceWindow As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadSettingsViewTraceWindow", "0"))
    ''' <summary>
    ''' Read once here. This class never writes this registry value, because the
    ''' MaterialDBColumnLayout setter changes only the field.
    ''' </summary>
    Private _MaterialDBColumnLayout As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "MaterialDBColumnLayout", ""))
    ''' <summary>
    ''' The default "0" never equals the GUID that DorlaLixCustomLabel compares against.
    ''' </summary>
    Private _DorlaLixCustomLabel As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "DorlaLixCustomLabel", "0"))
    ''' <summary>
    ''' Stays empty until SessionGUID is first read.
    ''' </summary>
    Private _SessionGUID As String = ""
    ''' <summary>
    ''' Starts False in every new instance and is never loaded from or saved to the registry.
    ''' </summary>
    Private _LockReported As Boolean = False
    ''' <summary>
    ''' CBool accepts "0", "1", "True", "False" or other numbers; "2" gives True, and other text
    ''' throws at construction.
    ''' </summary>
    Private _LockType As Boolean = CBool(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LockType", "0")) ''CIM-31709
    ''' <summary>
    ''' Read from the InstalledSecondShifts subkey and returned exactly as stored. An empty string
    ''' means no printer has been saved.
    ''' </summary>
    Private _SecondaryLabelPrinter As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabelPrinter", ""))
    ''' <summary>
    ''' An empty string means never set; SecondaryLabels derives and persists a value.
    ''' </summary>
    Private _SecondaryLabels As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabels", ""))
    ''' <summary>
    ''' Neither this nor _AcadWidth has an initializer, so both start at 0 and are never persisted.
    ''' </summary>
    Private _AcadHeight As Single
    Private _AcadWidth As Single
    ''' <summary>
    ''' Backed by the value name CustomerSDI. The default 99 comes back whenever that value name is
    ''' missing, and SDI never writes it back.
    ''' </summary>
    Private _SDI As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "CustomerSDI", "99"))
    ''' <summary>
    ''' Cached for the instance. The JobRunStartDelay setter stores the Integer as a DWORD, so the
    ''' next construction reads the same number.
    ''' </summary>
    Private _JobRunStartDelay As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "JobRunStartDelay", "1000"))
    ''' <summary>
    ''' This field and the next two start at 0 and live only in memory. No member reads them from,
    ''' or writes them to, the registry.
    ''' </summary>
    Private _AutoCADViewWindowWidth As Integer
    Private _AutoCADViewWindowHeight As Integer
    Private _AutoCADMainWindowState As Integer
    ''' <summary>
    ''' The setter writes this count as text, for example "7", and CInt turns that text back into 7
    ''' at the next construction.
    ''' </summary>
    Private _JobRunRetriesForLoadDeckQuiescent As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "JobRunRetriesForLoadDeckQuiescent", "5"))
    ''' <summary>
    ''' Held as Single even though AcadVersion exposes an Integer. A stored "24.1" survives here and
    ''' is rounded only when it is read through the property.
    ''' </summary>
    Private _AcadVersion As Single = CSng(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ACADVersion", "99"))
    ''' <summary>
    ''' Kept as text. SkipJobConditionCheck treats only "1" as True, so a stored "True" reads as
    ''' False.
    ''' </summary>
    Private _SkipJobConditionCheck As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipJobConditionCheck", "0"), String)
    ''' <summary>
    ''' Passed through AutocadStartModeSetting untouched. Nothing in this class interprets the text.
    ''' </summary>
    Private _AutocadStartModeSetting As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AutocadStartModeSetting", "1"), String)
    ''' <summary>
    ''' With the value name missing, the default "1" gives True. With the whole key missing,
    ''' GetValue returns Nothing, which CType converts to False.
    ''' </summary>
    Private _OpenResultsFolderOnCompletion As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "OpenResultsFolderOnCompletion", "1"), Boolean)
    ''' <summary>
    ''' Converted to Boolean at construction: "0" gives False, "1" gives True, and non-numeric text
    ''' other than True or False throws.
    ''' </summary>
    Private _DynamicProxyEnabled As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "DynamicProxyEnabled", "0"), Boolean)
    ''' <summary>
    ''' "-1" means never set; DeveloperAccessCode replaces it with "0".
    ''' </summary>
    Private _DeveloperAccessCode As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "DeveloperAccessCode", "-1"), String)
    ''' <summary>
    ''' "99" means never set; DeletePRN treats it as True.
    ''' </summary>
    Private _deletePRN As String = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "DeletePRN", "99")) '3-29-19
    ''' <summary>
    ''' Only a starting value. LegacyTXT rereads the registry on every get and overwrites it.
    ''' </summary>
    Private _LegacyTXT As String = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyTXT", "0"))
    ''' <summary>
    ''' Only a starting value. LegacyReporting rereads on every get, and a missing value name gives
    ''' "1", which means True.
    ''' </summary>
    Private _LegacyReporting As String = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyReporting", "1"))
    ''' <summary>
    ''' Each instance gets its own sub-object here. When XmlSerializer deserializes this class it
    ''' can replace the object through FileAndFolderSettings.
    ''' </summary>
    Private _FileAndFolderSettings As New FileAndFolderSettingsLM
    ''' <summary>
    ''' Calls ZALRELIOWorkFolder during construction, which creates that folder if it is missing.
    ''' </summary>
    Private _WCFSettings As New WCFSettingsLM(ZALRELIOWorkFolder) ' Replaces _Acadsettings
    ''' <summary>
    ''' Each instance builds its own sub-object during construction. DatabaseSettings is XmlIgnore,
    ''' so deserialization never replaces it.
    ''' </summary>
    Private _DatabaseSettings As New DatabaseSettingsLM
#End Region

#Region "ApplicationSettings" '11/15/2007
    ''' <summary>
    ''' Read once. ApplicationFullPath returns this cached text and never rereads it.
    ''' </summary>
    Private _ApplicationFullPath As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ApplicationFullPath", ""), String)
    ''' <summary>
    ''' Backed by the value name ZALRELIOWorkLoc. The queue paths and ZALRELIOWork read the same
    ''' value but with an empty default, so a missing value name gives them a different root from
    ''' this one.
    ''' </summary>
    Private _zalrelio_work_root As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "C:\zalrelio_work"), String)
    ''' <summary>
    ''' Only a starting value. AppRoot rereads AppFolder on every get and overwrites it.
    ''' </summary>
    Private _AppRoot As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", "C:\Router-CIM"), String)
    ''' <summary>
    ''' This field and the string fields after it, down to the serial, are starting values only.
    ''' Each matching getter rereads its own value name and overwrites the field.
    ''' </summary>
    Private _GarbageCleanupLevel As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "GarbageCleanupLevel", "1"), String)
    Private _SilentRunning As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SilentRunning", "off"), String)
    Private _EchoLevel As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "EchoLevel", "1,2"), String)
    Private _LettereaseLocation As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LettereaseLocation", "C:\LE16"), String)
    ''' <summary>
    ''' Starts from a "0" default, while CommandFormat rereads with an empty default. With the value
    ''' name missing, the field holds "0" before the first get and "" after it.
    ''' </summary>
    Private _CommandFormat As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "CommandFormat", "0"), String)
    Private _NewWMF As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "NewWMF", ""), String)
    Private _AnestAcadLocation As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AnestAcadLocation", "C:\Router-CIM\Acad"), String)
    Private _ApplicationGUID As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ApplicationGUID", ""), String)
    Private _ZALRELIOShellHandlerLocation As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOShellHandlerLocation", ""), String)
    Private _NCPSerial As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "NCPSerial", ""), String)
    Private _ANESTLoc As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ANESTLoc", ""), String)
    Private _Os_Arc As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "Os_Arc", ""), String)
    Private _SQLServerInstance As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SQLServerInstance", ""), String)
    Private _NCVarLocation As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "NCVarLocation", ""), String)
    Private _LoadStartupDWGbyLine As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LoadStartupDWGbyLine", ""), String)
    Private _ZALRELIOSerial As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOSerial", ""), String)
    ''' <summary>
    ''' Neither field has an initializer. RemoteLockHost and SpecifyRemoteLockHost fill them on
    ''' every get.
    ''' </summary>
    Private _RemoteLockHost As String
    Private _SpecifyRemoteLockHost As String
    ''' <summary>
    ''' Read through My.Computer.Registry, which reaches the same HKEY_LOCAL_MACHINE path that the
    ''' Microsoft.Win32.Registry calls use elsewhere.
    ''' </summary>
    Private _TiaraSecondShiftReporting As String = CType(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "TiaraSecondShiftReporting", ""), String)
    ''' <summary>
    ''' SuppressErrorDialogs treats any text but "0" as True, so only this default or a stored "0"
    ''' reads as False.
    ''' </summary>
    Private _SuppressErrorDialogs As String = CType(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SuppressErrorDialogs", "0"), String)

#Region "New properties"
    ''' <summary>
    ''' Read from CurrentAppVersion, a name that differs from the property. The getter never
    ''' rereads, so it shows the value as it was at construction.
    ''' </summary>
    Private _CurrentVersionYear As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentAppVersion", "2023"), String)

#Region "ToolTips"
    ''' <summary>
    ''' Parsed with CSng, so text such as "5000.5" keeps its fraction in memory.
    ''' </summary>
    Private _ToolTipMaterialDataScreenDuration As Single = CSng(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenDuration", "5000"))
    ''' <summary>
    ''' Held as Integer even though the property is typed Single. A fraction passed to the setter is
    ''' lost in memory but kept in the registry.
    ''' </summary>
    Private _ToolTipMaterialDataScreenDelay As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenDelay", "2000"))
    ''' <summary>
    ''' Kept as text. ToolTipMaterialDataScreenStatus turns only "1" into True.
    ''' </summary>
    Private _ToolTipMaterialDataScreenStatus As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenStatus", "1"), String)
    ''' <summary>
    ''' XmlSerializer needs this public parameterless constructor. All registry reads have already
    ''' happened in the field initializers by the time this body runs.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' SetValue with a Single stores it as a string value through ToString, for example "5000.5".
    ''' CSng reads that text back at the next construction.
    ''' </summary>
    Public Property ToolTipMaterialDataScreenDuration() As Single
        Get
            ' Returns the cached value. A value written by another instance's setter is not seen
            ' until this object is recreated.
            Return _ToolTipMaterialDataScreenDuration
        End Get
        Set(ByVal value As Single)
            ' The field is updated before the registry write. If SetValue throws, for example
            ' because the process cannot write to HKEY_LOCAL_MACHINE, this instance keeps the new
            ' value while the registry keeps the old one.
            _ToolTipMaterialDataScreenDuration = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenDuration", value)
        End Set
    End Property
    ''' <summary>
    ''' The registry receives the Single exactly as passed, written as text. The in-memory field
    ''' goes through CInt, which rounds half to even: 2000.5 becomes 2000 and 2001.5 becomes 2002.
    ''' </summary>
    Public Property ToolTipMaterialDataScreenDelay() As Single
        Get
            ' The Integer field widens to Single on return, so a stored 2000 comes back as 2000.0.
            Return _ToolTipMaterialDataScreenDelay
        End Get
        Set(ByVal value As Single)
            _ToolTipMaterialDataScreenDelay = CInt(value)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenDelay", value)
        End Set
    End Property
    ''' <summary>
    ''' Only "1" gives True; "0" and any other text give False.
    ''' </summary>
    Public Property ToolTipMaterialDataScreenStatus() As Boolean
        Get
            Dim bReturnValue As Boolean
            ' When the ToolTips key is missing the field is Nothing. VB string equality treats
            ' Nothing as "", which matches neither test, so the result falls through to False.
            If _ToolTipMaterialDataScreenStatus = "0" Then
                bReturnValue = False
            ElseIf _ToolTipMaterialDataScreenStatus = "1" Then
                bReturnValue = True
            Else
                bReturnValue = False
            End If
            Return bReturnValue
        End Get
        Set(ByVal value As Boolean)
            If value Then
                ' The same "1" goes to both the field and the registry, so after either branch the
                ' cached text and the stored value agree.
                _ToolTipMaterialDataScreenStatus = CStr(1)
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenStatus", "1")
            Else
                _ToolTipMaterialDataScreenStatus = CStr(0)
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenStatus", "0")
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Read at construction and updated by the setter, but the SkipCropAndTrim getter never returns
    ''' it.
    ''' </summary>
    Private _SkipCropAndTrim As Boolean = CBool(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipCropAndTrim", "0"))

    Public Property SkipCropAndTrim() As Boolean
        Get
            ' Returns True whatever the field or the registry holds. Only the setter deals with
            ' the stored flag.
            Return True ''31394 - always returns True until 31592 is fixed 7/27/22
        End Get
        Set(ByVal NewValue As Boolean)
            ' The stored flag still follows each assigned value, so the registry can hold "0"
            ' while the getter reports True.
            If NewValue = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipCropAndTrim", "1")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipCropAndTrim", "0")
            End If
            _SkipCropAndTrim = NewValue
        End Set
    End Property

    ''' <summary>
    ''' 9 means never set; SaveCutDrawingBeforeWMFOut treats it as False.
    ''' </summary>
    Private _SaveCutDrawingBeforeWMFOut As Int32 = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SaveCutDrawingBeforeWMFOut", "9"))
    ''' <summary>
    ''' Cached for the instance. The setter stores the Integer as a DWORD.
    ''' </summary>
    Private _WMFBorderBufferPercent As Int32 = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFBorderBufferPercent", "20"))
    ''' <summary>
    ''' Read once. The X and Y percentages have different defaults, 20 and 1, so a missing Y value
    ''' does not mirror X.
    ''' </summary>
    Private _WMFACADScreenPercentageInX As Int32 = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFACADScreenPercentageInX", "20"))
    Private _WMFACADScreenPercentageInY As Int32 = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFACADScreenPercentageInY", "1"))
    ''' <summary>
    ''' Parsed with CSng, together with the height below. Their setters pass a Single, which
    ''' SetValue stores as text.
    ''' </summary>
    Private _WMFWidth As Single = CSng(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFWidth", "600"))
    Private _WMFHeight As Single = CSng(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFHeight", "600"))

#Region "SkipAutoCADWindowSizeCheck"
    ''' <summary>
    ''' If() with two arguments returns the registry object unless it is Nothing, so a missing key
    ''' yields "0". ToString then turns a DWORD 1 into "1", which SkipAutoCADWindowSizeCheck treats
    ''' as True.
    ''' </summary>
    Private _SkipAutoCADWindowSizeCheck As String = CType(If(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipAutoCADWindowSizeCheck", "0"), "0").ToString, String)
#End Region
    ''' <summary>
    ''' The default 99 means never recorded. The value goes through ToString before the Integer
    ''' conversion, so a DWORD and a string are read alike.
    ''' </summary>
    Private _FirstTimeStartingUp As Integer = CType(If(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "FirstTimeStartingUp", 99), 99).ToString(), Integer)
#End Region

#Region "ACAD.exe Fields"
    ''' <summary>
    ''' ACAD1 to ACAD3 are read once. Their getters return these cached strings, and only the
    ''' setters touch the registry again.
    ''' </summary>
    Private _ACAD1 As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD1", ""), String)
    Private _ACAD2 As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD2", ""), String)
    Private _ACAD3 As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD3", ""), String)
    ''' <summary>
    ''' One List per instance. AutocadFileNames clears and refills this same object on every get
    ''' instead of creating a new one.
    ''' </summary>
    Private _AutocadFileNames As New List(Of String)
    ''' <summary>
    ''' Calls ZALRELIOWorkFolder during construction, so the folder is created before the flag path is
    ''' built.
    ''' </summary>
    Private _ShutDownFlag As String = ZALRELIOWorkFolder & "\ShutDownAcadOnStart.txt"
#End Region

    ''' <summary>
    ''' The form geometry values live under the Automation subkey. If that key is missing, CInt of
    ''' Nothing gives 0 for each of them instead of the defaults.
    ''' </summary>
    Private _MaterialDataFormTop As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormTop", "100"))
    Private _MaterialDataFormLeft As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormLeft", "0"))
    Private _MaterialDataFormWidth As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormWidth", "1171"))
    Private _MaterialDataFormHeight As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormHeight", "692"))
    ''' <summary>
    ''' Read as "MaterialDataFormmaximized" and written as "MaterialDataFormMaximized". Registry
    ''' value names are case-insensitive, so both refer to the same value.
    ''' </summary>
    Private _MaterialDataFormMaximized As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormmaximized", "0"))
    ''' <summary>
    ''' Part screen geometry. Each matching setter stores its Integer back as a DWORD under the same
    ''' subkey.
    ''' </summary>
    Private _PartScreenWidth As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenWidth", "1050"))
    Private _PartScreenheight As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenheight", "720"))
    Private _PartScreenTop As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenTop", "0"))
    Private _PartScreenLeft As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenLeft", "0"))
    ''' <summary>
    ''' Kept as Integer rather than Boolean, so PartScreenMaximized passes through whatever number
    ''' is stored, including values other than 0 and 1.
    ''' </summary>
    Private _PartScreenMaximized As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenMaximized", "0"))
    Private _PartScreenLabelColumnWidth As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenLabelColumnWidth", "0"))
    ''' <summary>
    ''' Converted to Boolean at construction: "1" or "True" gives True, and "0" or "False" gives
    ''' False.
    ''' </summary>
    Private _PartPreviewOpenPart As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartPreviewOpenPart", "0"), Boolean)
    Private _PreviewOff As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PreviewOff", "0"), Boolean)
    ''' <summary>
    ''' A missing value name gives the sample folder path. An empty stored string is replaced with
    ''' the same path by DefaultOpenPartFolder on its first get.
    ''' </summary>
    Private _DefaultOpenPartFolder As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DefaultOpenPartFolder", "C:\Router-CIM\Automation\Samples\DWGS"), String)
    ''' <summary>
    ''' Editor window geometry, read once. The setters keep these fields and the registry in step.
    ''' </summary>
    Private _DOITEditorHeight As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorHeight", "580"))
    Private _DOITEditorWidth As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorWidth", "1100"))
    Private _DOITEditorTop As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorTop", "120"))
    Private _DOITEditorLeft As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorLeft", "70"))
    ''' <summary>
    ''' CType to Boolean accepts "0", "1", "True" and "False". Any other text throws while the
    ''' object is being built.
    ''' </summary>
    Private _DOITEditorMaximized As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorMaximized", "0"), Boolean)
    ''' <summary>
    ''' Geometry of the material database window, read once and cached. Its setters write DWORDs.
    ''' </summary>
    Private _MaterialDatabaseHeight As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseHeight", "582"))
    Private _MaterialDatabaseWidth As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseWidth", "1032"))
    Private _MaterialDatabaseTop As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseTop", "0"))
    Private _MaterialDatabaseLeft As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseLeft", "0"))
    Private _MaterialDatabaseMaximized As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseMaximized", "0"), Boolean)
    ''' <summary>
    ''' Main window geometry, read once and cached. A missing Automation key gives 0 for each value.
    ''' </summary>
    Private _MainScreenHeight As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenHeight", "801"))
    Private _MainScreenWidth As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenWidth", "1522"))
    Private _MainScreenTop As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenTop", "0"))
    Private _MainScreenLeft As Integer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenLeft", "0"))
    Private _MainScreenWindowMaximized As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenWindowMaximized", "0"), Boolean)
    ''' <summary>
    ''' With the value name missing, the default "1" gives True. The property is XmlIgnore, so
    ''' serialization neither reads nor sets it.
    ''' </summary>
    Private _CheckForUpdatesOnStartup As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CheckForUpdatesOnStartup", "1"), Boolean)
    ''' <summary>
    ''' This flag and the next four default to "0", which means False. Of them, only TokenDiag,
    ''' StopInitialSplashScreenAtEnd and ForceTokenCheck raise PropertyChanged when set.
    ''' </summary>
    Private _TempTokenDiag As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TempTokenDiag", "0"), Boolean)
    Private _TokenDiag As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TokenDiag", "0"), Boolean)
    Private _IsAutomation As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "IsAutomation", "0"), Boolean)
    Private _StopInitialSplashScreenAtEnd As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "StopInitialSplashScreenAtEnd", "0"), Boolean)
    Private _ForceTokenCheck As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ForceTokenCheck", "0"), Boolean)
    ''' <summary>
    ''' An empty default means no start has been recorded. DateLastStarted leaves the text empty
    ''' rather than filling in a value.
    ''' </summary>
    Private _DateLastStarted As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DateLastStarted", ""), String)
    ''' <summary>
    ''' Stored under ImportWizardAssemblyFolder, and the next field under ImportWizardFolderGUID.
    ''' Both names differ from their properties and sit under the main application key, not
    ''' Automation.
    ''' </summary>
    Private _AssemblyImportfolder As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardAssemblyFolder", ""), String)
    Private _AssemblyImportfolderGUID As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardFolderGUID", ""), String)
    ''' <summary>
    ''' Defaults to "0". Its setter persists the change first and then raises PropertyChanged.
    ''' </summary>
    Private _ShowDialogAutomaticBackupWarning As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ShowDialogAutomaticBackupWarning", "0"), Boolean)
    ''' <summary>
    ''' Holds only the flag. The folder text is the next field and is saved separately, so the two
    ''' can disagree.
    ''' </summary>
    Private _VYSSDefaultFolderSet As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolderSet", "0"), Boolean)
    Private _VYSSDefaultFolder As String = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolder", ""), String)
    ''' <summary>
    ''' Defaults to "1", so BetaLabelingEnabled returns True when the value name is missing.
    ''' </summary>
    Private _BetaLabelingEnabled As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "BetaLabelingEnabled", "1"), Boolean)
    Private _DisplayDataLoadTimes As Boolean = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DisplayDataLoadTimes", "0"), Boolean)
    ''' <summary>
    ''' Both version strings are read once. Their setters write the registry, but their getters
    ''' never reread it.
    ''' </summary>
    Private _CurrentVersion As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentVersion", ""))
    Private _CurrentVersionCheck As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentVersionCheck", ""))
    ''' <summary>
    ''' Kept as text. Only "1" makes CleanInCommingPAGSchema True.
    ''' </summary>
    Private _CleanInCommingPAGSchema As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "CleanInCommingPAGSchema", "0"))
    ''' <summary>
    ''' Not read from the registry; each instance starts at False.
    ''' </summary>
    Private _VersionChangeHasOccurred As Boolean = False
#End Region

#Region "Myfixtorepharamstonoty"
    ''' <summary>
    ''' The stored code is read first and compared as text with the "-1" read default, which is
    ''' replaced by "0" in both registry and field.
    ''' </summary>
    Public Property DeveloperAccessCode() As String
        Get
            ' Rereads on every get, so a code written by another process replaces the one cached
            ' in this instance.
            _DeveloperAccessCode = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "DeveloperAccessCode", "-1"), String)
            ' The comparison is on text. A stored DWORD -1 converts to "-1" as well, so it is
            ' replaced in the same way.
            If _DeveloperAccessCode = "-1" Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "DeveloperAccessCode", "0")
                _DeveloperAccessCode = "0"
            End If
            Return _DeveloperAccessCode
        End Get
        Set(ByVal value As String)
            ' The explicit String kind keeps the code as text even when it looks numeric, such as
            ' "1234", so the text comparison in the getter still works.
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "DeveloperAccessCode", value, Microsoft.Win32.RegistryValueKind.String)
            _DeveloperAccessCode = value
        End Set
    End Property

    ''' <summary>
    ''' The getter rereads on every call, so the setter writes only the registry. Only "1" gives
    ''' True; any other text gives False.
    ''' </summary>
    <XmlIgnore()>
    Public Property SpecifyRemoteLockHost() As Boolean
        Get
            ' Starts False, so any unrecognised text falls through to False.
            Dim bReturn As Boolean = False
            ' A missing value name gives "0", which reads as False.
            _SpecifyRemoteLockHost = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SpecifyRemoteLockHost", "0"))
            If _SpecifyRemoteLockHost = "0" Then
                bReturn = False
            ElseIf _SpecifyRemoteLockHost = "1" Then
                bReturn = True
            Else
                bReturn = False
            End If
            Return bReturn
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                ' The field is not updated here. The next get picks up the new "1" from the
                ' registry instead.
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SpecifyRemoteLockHost", "1")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SpecifyRemoteLockHost", "0")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter rereads RemoteLockHost on every call, and the setter writes only the registry.
    ''' The field just mirrors the last read.
    ''' </summary>
    <XmlIgnore()>
    Public Property RemoteLockHost() As String
        Get
            _RemoteLockHost = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RemoteLockHost", ""), String)

            Return _RemoteLockHost
        End Get
        Set(ByVal value As String)
            ' The written text becomes visible on the next get, because the getter rereads instead
            ' of trusting the field.
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "RemoteLockHost", value)
        End Set
    End Property

    ''' <summary>
    ''' CStr on an enum yields its number as text, for example "2". Enum.Parse accepts numeric text,
    ''' so the registry receives the underlying integer as a DWORD. On read, any stored integer is
    ''' cast, including one with no matching member.
    ''' </summary>
    Public Property PartCutOrder() As clsGlobalEnums.PartCutOrderEnum
        Get
            ' A missing value name gives 0, and a missing key gives Nothing, which CInt also turns
            ' into 0. Either way the result is the enum value 0.
            Return CType(CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "PartCutOrder", 0)), clsGlobalEnums.PartCutOrderEnum)
        End Get
        Set(ByVal value As clsGlobalEnums.PartCutOrderEnum)
            Dim PartCutOrderEnumValue As Integer
            PartCutOrderEnumValue = CInt([Enum].Parse(GetType(clsGlobalEnums.PartCutOrderEnum), CStr(value)))
            ' An Integer argument makes SetValue store a DWORD, which the getter's CInt reads back
            ' directly.
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "PartCutOrder", PartCutOrderEnumValue)
        End Set
    End Property

    ''' <summary>
    ''' Rereads the registry on every get, so a change made by another process shows immediately.
    ''' The field only mirrors the last read. The simple string properties below follow the same
    ''' pattern.
    ''' </summary>
    <XmlIgnore()>
    Public Property ZALRELIOSerial() As String
        Get
            _ZALRELIOSerial = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOSerial", ""), String)
            Return _ZALRELIOSerial
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOSerial", NewValue)
            _ZALRELIOSerial = NewValue
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps this property out of serialization. The getter rereads on every call and
    ''' returns "" when the value name is missing.
    ''' </summary>
    <XmlIgnore()>
    Public Property ApplicationGUID() As String
        Get
            _ApplicationGUID = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ApplicationGUID", ""), String)
            Return _ApplicationGUID
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ApplicationGUID", NewValue)
            _ApplicationGUID = NewValue
        End Set
    End Property

    ''' <summary>
    ''' This property is not XmlIgnore, so XmlSerializer calls the getter when serializing and the
    ''' setter when deserializing. A deserialized value is written straight to HKEY_LOCAL_MACHINE.
    ''' </summary>
    Public Property SQLServerInstance() As String
        Get
            _SQLServerInstance = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SQLServerInstance", ""), String)
            Return _SQLServerInstance
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SQLServerInstance", NewValue)
            _SQLServerInstance = NewValue
        End Set
    End Property

    ''' <summary>
    ''' Returned as stored text, with no check of its contents. Like SQLServerInstance, it is
    ''' serialized, so deserialization writes it back to the registry.
    ''' </summary>
    Public Property Os_Arc() As String
        Get
            _Os_Arc = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "Os_Arc", ""), String)
            Return _Os_Arc
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "Os_Arc", NewValue)
            _Os_Arc = NewValue
        End Set
    End Property

    ''' <summary>
    ''' Empty when the value name is missing. The setter writes both registry and field, but the
    ''' next get rereads anyway.
    ''' </summary>
    Public Property ANESTLoc() As String
        Get
            _ANESTLoc = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ANESTLoc", ""), String)
            Return _ANESTLoc
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ANESTLoc", NewValue)
            _ANESTLoc = NewValue
        End Set
    End Property

    ''' <summary>
    ''' The setter passes a String, so SetValue stores text even when the serial is all digits. The
    ''' getter therefore always sees a string.
    ''' </summary>
    Public Property NCPSerial() As String
        Get
            _NCPSerial = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "NCPSerial", ""), String)
            Return _NCPSerial
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "NCPSerial", NewValue)
            _NCPSerial = NewValue
        End Set
    End Property

    ''' <summary>
    ''' Empty when the value name is missing. No path check happens here, so a folder that does not
    ''' exist is returned as is.
    ''' </summary>
    Public Property ZALRELIOShellHandlerLocation() As String
        Get
            _ZALRELIOShellHandlerLocation = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOShellHandlerLocation", ""), String)
            Return _ZALRELIOShellHandlerLocation
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOShellHandlerLocation", NewValue)
            _ZALRELIOShellHandlerLocation = NewValue
        End Set
    End Property

    ''' <summary>
    ''' A separate value from LoadStartupDWGbyCommandLine. This one is returned as raw text and has
    ''' no default beyond "".
    ''' </summary>
    Public Property LoadStartupDWGbyLine() As String
        Get
            _LoadStartupDWGbyLine = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LoadStartupDWGbyLine", ""), String)
            Return _LoadStartupDWGbyLine
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LoadStartupDWGbyLine", NewValue)
            _LoadStartupDWGbyLine = NewValue
        End Set
    End Property

    ''' <summary>
    ''' Rereads on every get and returns "" when the value name is missing.
    ''' </summary>
    Public Property NCVarLocation() As String
        Get
            _NCVarLocation = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "NCVarLocation", ""), String)
            Return _NCVarLocation
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "NCVarLocation", NewValue)
            _NCVarLocation = NewValue
        End Set
    End Property

    ''' <summary>
    ''' The getter and the field initializer share the same default path, so a missing value name
    ''' gives the same text before and after the first get.
    ''' </summary>
    Public Property AnestAcadLocation() As String
        Get
            _AnestAcadLocation = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AnestAcadLocation", "C:\Router-CIM\Acad"), String)
            Return _AnestAcadLocation
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AnestAcadLocation", NewValue)
            _AnestAcadLocation = NewValue
        End Set
    End Property

    ''' <summary>
    ''' Rereads on every get. An empty default means nothing has been stored.
    ''' </summary>
    Public Property NewWMF() As String
        Get
            _NewWMF = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "NewWMF", ""), String)
            Return _NewWMF
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "NewWMF", NewValue)
            _NewWMF = NewValue
        End Set
    End Property

    ''' <summary>
    ''' Rereads with an empty default, unlike the "0" default the field starts with.
    ''' </summary>
    Public Property CommandFormat() As String
        Get
            _CommandFormat = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "CommandFormat", ""), String)
            Return _CommandFormat
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "CommandFormat", NewValue)
            _CommandFormat = NewValue
        End Set
    End Property

#Region "LettereaseSetting"
    ''' <summary>
    ''' Rereads on every get. The built-in default path applies only while the value name is
    ''' missing.
    ''' </summary>
    Public Property LettereaseLocation() As String
        Get
            _LettereaseLocation = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LettereaseLocation", "C:\LE16"), String)
            Return _LettereaseLocation
        End Get
        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LettereaseLocation", value)
            _LettereaseLocation = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' The default "1,2" is returned as one string. Nothing here splits it into levels.
    ''' </summary>
    Public Property EchoLevel() As String
        Get
            _EchoLevel = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "EchoLevel", "1,2"), String)
            Return _EchoLevel
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "EchoLevel", NewValue)
            _EchoLevel = NewValue
        End Set
    End Property

#Region "garbageCleanup"
    ''' <summary>
    ''' Kept as text with no numeric conversion, so a stored "abc" is returned instead of throwing.
    ''' </summary>
    Public Property GarbageCleanupLevel() As String
        Get
            _GarbageCleanupLevel = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "GarbageCleanupLevel", "1"), String)
            Return _GarbageCleanupLevel
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "GarbageCleanupLevel", NewValue)
            _GarbageCleanupLevel = NewValue
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The default is "off". The text is passed through unchanged, so its case is whatever was
    ''' stored.
    ''' </summary>
    Public Property SilentRunning() As String
        Get
            _SilentRunning = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SilentRunning", "off"), String)
            Return _SilentRunning
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SilentRunning", NewValue)
            _SilentRunning = NewValue
        End Set
    End Property
    ''' <summary>
    ''' Rereads on each get. ZALRELIOWork and the queue paths keep their cached values, so a new value
    ''' here does not reach them in this instance.
    ''' </summary>
    Public Property zalrelio_work_root() As String
        Get
            _zalrelio_work_root = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "C:\zalrelio_work"), String)
            Return _zalrelio_work_root
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", NewValue)
            _zalrelio_work_root = NewValue
        End Set
    End Property

    ''' <summary>
    ''' AppRoot and RCIMROOT use the same AppFolder value. AppRoot rereads on every get, while
    ''' RCIMROOT keeps its first value.
    ''' </summary>
    Public Property AppRoot() As String
        Get
            _AppRoot = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", "C:\Router-CIM"), String)
            Return _AppRoot
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", NewValue)
            _AppRoot = NewValue
        End Set
    End Property
    ''' <summary>
    ''' XmlIgnore keeps this out of serialization. The setter updates the field before writing
    ''' CurrentAppVersion, and the getter never rereads.
    ''' </summary>
    <XmlIgnore()>
    Public Property CurrentVersionYear() As String
        Get
            Return _CurrentVersionYear
        End Get
        Set(ByVal NewValue As String)
            _CurrentVersionYear = NewValue
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentAppVersion", NewValue)
        End Set
    End Property
    ''' <summary>
    ''' The setter assigns the field first and then writes that same field value under the
    ''' FileDiagLocations subkey.
    ''' </summary>
    <XmlIgnore()>
    Public Property LastPAGImportLocation() As String
        Get
            Return _LastPAGImportLocation
        End Get
        Set(ByVal NewValue As String)
            _LastPAGImportLocation = NewValue
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\FileDiagLocations", "LastPAGImportLocation", _LastPAGImportLocation)
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore. The getter returns the construction-time value until this setter, not the
    ''' registry, changes it.
    ''' </summary>
    <XmlIgnore()>
    Public Property ApplicationFullPath() As String
        Get
            Return _ApplicationFullPath
        End Get
        Set(ByVal NewValue As String)

            _ApplicationFullPath = NewValue
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ApplicationFullPath", NewValue)
        End Set
    End Property

#Region "Queues" ''11/15/2007
    ''' <summary>
    ''' The built path is cached, so changes to ZALRELIOWorkLoc after the first read are not seen. For
    ''' example, ZALRELIOWorkLoc "D:/work" gives "D:\work\queues\in". A missing value gives
    ''' "\queues\in". The folder itself is not created here.
    ''' </summary>
    ReadOnly Property sDefaultInQueue() As String
        Get
            ' The ZALRELIOWorkLoc read uses an empty default. With the value name missing, the
            ' cache becomes the non-empty "\queues\in", and that value is kept rather than
            ' retried.
            If _sDefaultInQueue.Length = 0 Then
                _sDefaultInQueue = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "") & "\queues\in")
                ' Slashes are converted after the suffix is appended. The suffix already uses
                ' backslashes, so only the registry part changes.
                _sDefaultInQueue = _sDefaultInQueue.Replace("/", "\")
            End If
            Return _sDefaultInQueue
        End Get
    End Property

    ReadOnly Property sDefaultOutQueue() As String
        Get
            ' Same steps as the in queue, with an "out" suffix. The lower-case "queues" names the
            ' same folder that ZALRELIOWork creates as "Queues", because Windows file names ignore
            ' case.
            If _sDefaultOutQueue.Length = 0 Then
                _sDefaultOutQueue = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "") & "\queues\out")
                _sDefaultOutQueue = _sDefaultOutQueue.Replace("/", "\")
            End If
            Return _sDefaultOutQueue
        End Get
    End Property

    ReadOnly Property sDefaultStaticQueue() As String
        Get
            ' Same steps again, with a "static" suffix. It is cached separately from the other
            ' two, so clearing one Friend field rebuilds only that path.
            If _sDefaultStaticQueue.Length = 0 Then
                _sDefaultStaticQueue = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "") & "\queues\static")
                _sDefaultStaticQueue = _sDefaultStaticQueue.Replace("/", "\")
            End If
            Return _sDefaultStaticQueue
        End Get
    End Property

    ''' <summary>
    ''' Creates the folder whenever it is missing, on every call, including during construction.
    ''' </summary>
    ReadOnly Property ZALRELIOWorkFolder() As String
        Get
            ' My.Computer.FileSystem.CreateDirectory also creates any missing parent folders, so a
            ' missing common documents subfolder chain is built in one call.
            If My.Computer.FileSystem.DirectoryExists(_sZALRELIOWorkFolder) = False Then
                My.Computer.FileSystem.CreateDirectory(_sZALRELIOWorkFolder)
            End If
            Return _sZALRELIOWorkFolder
        End Get
    End Property

    ''' <summary>
    ''' Joined with a forward slash: "C:\X" gives "C:\X/Automation". The result is cached after the
    ''' first read.
    ''' </summary>
    ReadOnly Property AUTOROOT() As String
        Get
            ' RCIMROOT is read here, so the root's slash handling comes from that getter. Only the
            ' joining slash added here is always forward.
            If _AUTOROOT.Length = 0 Then
                _AUTOROOT = RCIMROOT & "/Automation"
            End If
            Return _AUTOROOT
        End Get
    End Property

#Region "RCIMROOT" '11/15/2007
    ''' <summary>
    ''' The field initializer already reads AppFolder, so this branch, and the slash conversion in
    ''' it, runs only when that value is empty.
    ''' </summary>
    ReadOnly Property RCIMROOT() As String
        Get
            If _RCIMROOT.Length = 0 Then
                _RCIMROOT = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", "C:\Router-CIM"))
                _RCIMROOT = _RCIMROOT.Replace("/", "\")
            End If
            Return _RCIMROOT
        End Get
    End Property

    ''' <summary>
    ''' Converts backslashes: "C:\X\Y" becomes "C:/X/Y". The default is empty, and an empty result
    ''' is not cached, so it is reread on every call.
    ''' </summary>
    ReadOnly Property RCIMROOT_Slash() As String
        Get
            If _RCIMROOT_Slash.Length = 0 Then
                _RCIMROOT_Slash = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AppFolder", ""))
                _RCIMROOT_Slash = _RCIMROOT_Slash.Replace("\", "/")
            End If
            Return _RCIMROOT_Slash
        End Get
    End Property
#End Region '11/15/2007

    ''' <summary>
    ''' Reads the _ZALRELIOWork cache of ZALRELIOWork without filling it, so ZALRELIOWork still runs its
    ''' Queues folder creation on its first read.
    ''' </summary>
    ReadOnly Property ZALRELIOWorkDerived() As String
        Get
            If _ZALRELIOWork.Length = 0 Then
                Return CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", "")).Replace("/", "\")
            End If
            Return _ZALRELIOWork
        End Get
    End Property

    ''' <summary>
    ''' The folder check runs only while the cache is empty, that is once per instance. In, Out and
    ''' Static are created only together with a missing Queues folder. An existing Queues folder
    ''' that lacks them is left as it is.
    ''' </summary>
    ReadOnly Property ZALRELIOWork() As String
        Get
            ' Only the first get reads the registry. Later gets return the cached path even if
            ' ZALRELIOWorkLoc changes.
            If _ZALRELIOWork.Length = 0 Then
                _ZALRELIOWork = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ZALRELIOWorkLoc", ""))
                ' Converting slashes before building folder paths makes "D:/w" and "D:\w" both
                ' lead to "D:\w\Queues".
                _ZALRELIOWork = _ZALRELIOWork.Replace("/", "\")

                ' An empty ZALRELIOWorkLoc makes this test "\Queues", which Windows resolves at
                ' the root of the current drive.
                If My.Computer.FileSystem.DirectoryExists(_ZALRELIOWork & "\Queues") = False Then
                    My.Computer.FileSystem.CreateDirectory(_ZALRELIOWork & "\Queues")
                    '' fix for missing in and out queue folders 11/20/2007
                    My.Computer.FileSystem.CreateDirectory(_ZALRELIOWork & "\Queues\In")
                    My.Computer.FileSystem.CreateDirectory(_ZALRELIOWork & "\Queues\Out")
                    My.Computer.FileSystem.CreateDirectory(_ZALRELIOWork & "\Queues\Static")
                End If
            End If
            Return _ZALRELIOWork
        End Get
    End Property
    ''' <summary>
    ''' "99" means never set and counts as True. The setter passes a Boolean, which SetValue stores
    ''' as the text "True" or "False"; the getter accepts that form alongside "1". "0" or any other
    ''' text gives False.
    ''' </summary>
    Public Property DeletePRN() As Boolean '3-29-19
        Get
            ' Starts True, but every branch below assigns the result.
            Dim bValue As Boolean = True
            If _deletePRN = "99" Then
                bValue = True
            ElseIf _deletePRN = "1" OrElse _deletePRN = "True" Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal bNewValue As Boolean)
            ' Passing a Boolean makes SetValue store its ToString text, "True" or "False".
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "DeletePRN", bNewValue)
            ' CStr of a Boolean gives the same "True" or "False", so the field matches what was
            ' just written.
            _deletePRN = CStr(bNewValue)
        End Set
    End Property
    ''' <summary>
    ''' Rereads on every get. Only "1" gives True, and a missing value name reads as "0".
    ''' </summary>
    Public Property LegacyTXT() As Boolean ' control creation of text files
        Get
            Dim bValue As Boolean = False
            _LegacyTXT = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyTXT", "0"), String)
            If _LegacyTXT = "1" Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get

        Set(ByVal Value As Boolean)
            ' The setter writes "1" or "0", never "True". A "True" entered by hand would read as
            ' False in this getter.
            If Value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyTXT", "1")
                _LegacyTXT = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyTXT", "0")
                _LegacyTXT = "0"
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same shape as LegacyTXT but with a default of "1", so a missing value name gives True.
    ''' </summary>
    Public Property LegacyReporting() As Boolean
        Get
            Dim bValue As Boolean = False
            _LegacyReporting = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyReporting", "1"), String)
            If _LegacyReporting = "1" Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyReporting", "1")
                _LegacyReporting = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyReporting", "0")
                _LegacyReporting = "0"
            End If
        End Set
    End Property
    ''' <summary>
    ''' Rereads on every get with an empty default. The text is not interpreted here.
    ''' </summary>
    Public Property TiaraSecondShiftReporting() As String
        Get
            _TiaraSecondShiftReporting = CType(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "TiaraSecondShiftReporting", ""), String)
            Return _TiaraSecondShiftReporting
        End Get
        Set(ByVal NewValue As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "TiaraSecondShiftReporting", NewValue)
            _TiaraSecondShiftReporting = NewValue
        End Set
    End Property

    ''' <summary>
    ''' Callers pass the name explicitly, so CallerMemberName is not relied on. The string must
    ''' equal the property name for bindings to react, and a property rename must update it.
    ''' </summary>
    Private Sub NotifyPropertyChanged(<CallerMemberName()> Optional ByVal propertyName As String = Nothing)
        ' RaiseEvent does nothing when no handler is attached, so setters can call this whether or
        ' not anything is bound.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region

    ''' <summary>
    ''' Marked XmlIgnore and not persisted. Each instance builds its own sub-settings objects during
    ''' construction.
    ''' </summary>
    <XmlIgnore()>
    Public Property DatabaseSettings() As DatabaseSettingsLM
        Get
            ' Returns the same object on every call, so changes made through it stay with this
            ' instance.
            Return _DatabaseSettings
        End Get
        Set(ByVal newvalue As DatabaseSettingsLM)
            _DatabaseSettings = newvalue
        End Set
    End Property
    <XmlIgnore()>
    Public Property WCFSettings() As WCFSettingsLM
        Get
            Return _WCFSettings
        End Get
        Set(ByVal newvalue As WCFSettingsLM)
            ' Replacing the object changes only this instance. Nothing is written to the registry.
            _WCFSettings = newvalue
        End Set
    End Property
    ''' <summary>
    ''' No XmlIgnore, so XmlSerializer writes this object out. Deserializing replaces it through the
    ''' setter.
    ''' </summary>
    Public Property FileAndFolderSettings() As FileAndFolderSettingsLM
        Get
            ' Returns the live sub-object, so XmlSerializer reads its properties from here when
            ' serializing.
            Return _FileAndFolderSettings
        End Get
        Set(ByVal newValue As FileAndFolderSettingsLM)
            _FileAndFolderSettings = newValue
        End Set
    End Property
    ''' <summary>
    ''' The field is already Boolean, so this returns the flag as CBool parsed it at construction.
    ''' Numeric text other than "0" counts as True, for example "2".
    ''' </summary>
    Public Property DynamicProxyEnabled() As Boolean
        Get
            ' CBool("1") is True, so this test just checks whether the field is True.
            Dim bValue As Boolean = False
            If _DynamicProxyEnabled = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                ' Writes "1" or "0" as text, which the field initializer's CType reads back as
                ' True or False at the next construction.
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "DynamicProxyEnabled", "1")
                _DynamicProxyEnabled = CBool("1")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "DynamicProxyEnabled", "0")
                _DynamicProxyEnabled = CBool("0")
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' 9 means never set. Each get then writes "0" and returns False, but the field stays 9 until
    ''' the setter runs, so the write repeats on every call. Only 1 gives True.
    ''' </summary>
    Public Property SaveCutDrawingBeforeWMFOut() As Boolean
        Get
            Dim bValue As Boolean = False
            If _SaveCutDrawingBeforeWMFOut = 9 Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SaveCutDrawingBeforeWMFOut", "0")
                bValue = False
            ElseIf _SaveCutDrawingBeforeWMFOut = 0 Then
                bValue = False
            ElseIf _SaveCutDrawingBeforeWMFOut = 1 Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            ' After either branch the field is 0 or 1, so the getter's sentinel write stops for
            ' this instance.
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SaveCutDrawingBeforeWMFOut", "1")
                _SaveCutDrawingBeforeWMFOut = 1
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SaveCutDrawingBeforeWMFOut", "0")
                _SaveCutDrawingBeforeWMFOut = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' No range is enforced. Any Integer, including a negative one or one over 100, is stored as a
    ''' DWORD and cached.
    ''' </summary>
    Public Property WMFBorderBufferPercent() As Integer
        Get
            Return _WMFBorderBufferPercent
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFBorderBufferPercent", value)
            _WMFBorderBufferPercent = value
        End Set
    End Property

    ''' <summary>
    ''' Cached for the instance. The setter writes a DWORD before updating the field.
    ''' </summary>
    Public Property WMFACADScreenPercentageInX() As Integer
        Get
            Return _WMFACADScreenPercentageInX
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFACADScreenPercentageInX", value)
            _WMFACADScreenPercentageInX = value
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as the X percentage. Its construction default is 1 rather than 20.
    ''' </summary>
    Public Property WMFACADScreenPercentageInY() As Integer
        Get
            Return _WMFACADScreenPercentageInY
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFACADScreenPercentageInY", value)
            _WMFACADScreenPercentageInY = value
        End Set
    End Property

    ''' <summary>
    ''' A Single is stored as text through ToString, not as a DWORD.
    ''' </summary>
    Public Property WMFWidth() As Single
        Get
            ' Returns the value cached at construction or last assigned. It never rereads.
            Return _WMFWidth
        End Get
        Set(ByVal value As Single)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFWidth", value)
            _WMFWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as text like WMFWidth. CSng reads that text back at the next construction.
    ''' </summary>
    Public Property WMFHeight() As Single
        Get
            Return _WMFHeight
        End Get
        Set(ByVal value As Single)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFHeight", value)
            _WMFHeight = value
        End Set
    End Property

    ''' <summary>
    ''' The cached text is returned unchanged. The setter writes a string value, then updates the
    ''' field.
    ''' </summary>
    Public Property AutocadStartModeSetting() As String
        Get
            Return _AutocadStartModeSetting
        End Get
        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AutocadStartModeSetting", value)
            _AutocadStartModeSetting = value
        End Set
    End Property

    Public Property SkipJobConditionCheck() As Boolean
        Get
            Dim bValue As Boolean
            ' Only the exact text "1" gives True. Missing, "0" and anything else give False.
            If _SkipJobConditionCheck = "0" Then
                bValue = False
            ElseIf _SkipJobConditionCheck = "1" Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            ' Field first, then registry, so both end as "0" or "1", the forms the getter
            ' recognises.
            If value = False Then
                _SkipJobConditionCheck = "0"
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipJobConditionCheck", "0")
            Else
                _SkipJobConditionCheck = "1"
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipJobConditionCheck", "1")
            End If
        End Set
    End Property

    Public Property SkipAutoCADWindowSizeCheck() As Boolean
        Get
            Dim bValue As Boolean
            ' Only "1" gives True. A missing key was already mapped to "0" by the field
            ' initializer.
            If _SkipAutoCADWindowSizeCheck = "1" Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipAutoCADWindowSizeCheck", "1")
                _SkipAutoCADWindowSizeCheck = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipAutoCADWindowSizeCheck", "0")
                _SkipAutoCADWindowSizeCheck = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' CInt rounds the stored Single half to even: 24.5 gives 24 and 24.6 gives 25. The setter
    ''' stores a DWORD.
    ''' </summary>
    <XmlIgnore()>
    Public Property AcadVersion() As Integer
        Get
            Return CInt(_AcadVersion)
        End Get
        Set(ByVal value As Integer)
            ' An Integer is stored as a DWORD. A fractional version held before, such as 24.1, is
            ' replaced by a whole number.
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ACADVersion", value)
            ' The Integer widens into the Single field, so the getter's rounding has nothing left
            ' to round.
            _AcadVersion = value
        End Set
    End Property

    ''' <summary>
    ''' In-memory only; nothing is read from or written to the registry.
    ''' </summary>
    Public Property AcadWidth() As Single
        Get
            Return _AcadWidth
        End Get
        Set(ByVal value As Single)
            _AcadWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Like AcadWidth, this exists only in memory and starts at 0.
    ''' </summary>
    Public Property AcadHeight() As Single
        Get
            Return _AcadHeight
        End Get
        Set(ByVal value As Single)
            _AcadHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Cached for the instance. The setter stores a DWORD, and the getter never rereads.
    ''' </summary>
    Public Property JobRunStartDelay() As Integer
        Get
            Return _JobRunStartDelay
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "JobRunStartDelay", value)
            _JobRunStartDelay = value
        End Set
    End Property

    ''' <summary>
    ''' Accepts "True" in any case or "1" as on; anything else is off. The setter always stores
    ''' "True" or "False", never "1" or "0".
    ''' </summary>
    Public Property ViewTraceWindow() As Boolean
        Get
            Dim bValue As Boolean
            ' ToUpper makes "true", "True" and "TRUE" all match. "1" is checked separately because
            ' it has no case.
            If _ViewTraceWindow.ToUpper = "TRUE" Then
                bValue = True
            ElseIf _ViewTraceWindow = "1" Then
                bValue = True
            ElseIf _ViewTraceWindow.ToUpper = "FALSE" Then
                bValue = False
            ElseIf _ViewTraceWindow = "0" Then
                bValue = False
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            ' CStr of a Boolean gives "True" or "False", the same text written to the registry
            ' below.
            _ViewTraceWindow = CStr(value)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadSettingsViewTraceWindow", "True")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadSettingsViewTraceWindow", "False")
            End If
        End Set
    End Property

    ''' <summary>
    ''' An empty value is persisted as "0" and returns False. Otherwise CBool decides: "1" and
    ''' "True" give True, "0" and "False" give False, and text such as "yes" throws
    ''' InvalidCastException.
    ''' </summary>
    Public Property ExportAllMaterialDuringJobRun() As Boolean
        Get
            Dim bValue As Boolean
            ' First-time path. An empty field means the value name was missing, so "0" is
            ' persisted before deciding.
            If _ExportAllMaterialDuringJobRun = "" Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ExportAllMaterialDuringJobRun", "0")
                _ExportAllMaterialDuringJobRun = "0"
                ' The field was just set to "0", so the first test matches and the result is
                ' False.
                If _ExportAllMaterialDuringJobRun = "0" Then
                    bValue = False
                ElseIf _ExportAllMaterialDuringJobRun = "1" Then
                    bValue = True
                Else
                    bValue = False
                End If
            Else
                ' CBool of the stored text: "1" or "True" gives True, "0" or "False" gives False.
                bValue = CBool(_ExportAllMaterialDuringJobRun)
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value Then
                ' Writes "1" or "0", never "True", though the getter's CBool would accept either
                ' form.
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ExportAllMaterialDuringJobRun", "1")
                _ExportAllMaterialDuringJobRun = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ExportAllMaterialDuringJobRun", "0")
                _ExportAllMaterialDuringJobRun = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unrecognised text gives True here, whereas ViewTraceWindow gives False. "TRUE", "True" and
    ''' "1" are all treated alike, because the text comparison is upper-cased.
    ''' </summary>
    Public Property MaximizeAutoCAD() As Boolean
        Get
            Dim bValue As Boolean
            If _MaximizeAutoCAD.ToUpper = "TRUE" Then
                bValue = True
            ElseIf _MaximizeAutoCAD = "1" Then
                bValue = True
            ElseIf _MaximizeAutoCAD.ToUpper = "FALSE" Then
                bValue = False
            ElseIf _MaximizeAutoCAD = "0" Then
                bValue = False
            Else
                bValue = True
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            ' CStr(value) yields "True" or "False", which the first or third getter test matches.
            _MaximizeAutoCAD = CStr(value)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadStatusMaximize", "True")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadStatusMaximize", "False")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter reflects the field. The setter writes the registry and the field. An empty value
    ''' is rewritten as "0" on every get until a value is set.
    ''' </summary>
    Public Property AcadNoHide() As Boolean
        Get
            Dim bValue As Boolean
            ' Only "1" gives True. "True" or any other non-empty text gives False without a write.
            If _AcadNoHide = "1" Then
                bValue = True
            ElseIf _AcadNoHide = "" Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadNoHide", "0")
                bValue = False
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadNoHide", "1")
                _AcadNoHide = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadNoHide", "0")
                _AcadNoHide = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' -1 means never set; the first get stores 250 and returns it. The setter changes only the
    ''' in-memory value, so assigning -1 makes the next get reset it to 250 and persist that.
    ''' </summary>
    Public Property FileIOSleepInterval() As Integer
        Get
            If _FileIOSleepInterval = -1 Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "FileIOSleepInterval", "250")
                _FileIOSleepInterval = 250
            End If
            Return _FileIOSleepInterval
        End Get
        Set(ByVal value As Integer)
            ' Stores the value as text, for example "500". CInt reads that text back at the next
            ' construction.
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "FileIOSleepInterval", value.ToString)
            _FileIOSleepInterval = value
        End Set
    End Property

    ''' <summary>
    ''' Cached from construction. The setter stores a DWORD, and the getter never rereads.
    ''' </summary>
    Public Property LspQuitDelay() As Integer
        Get
            Return _LspQuitDelay
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LspQuitDelay", value)
            _LspQuitDelay = value
        End Set
    End Property

    Public Property BatchJobInterval() As Integer
        Get
            ' Rereads on every get. A non-numeric stored value makes CInt throw here as well as at
            ' construction.
            _BatchJobInterval = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "BatchJobInterval", "12000"))
            Return _BatchJobInterval
        End Get
        Set(ByVal value As Integer)
            ' An Integer argument is stored as a DWORD, which the getter's CInt reads back
            ' directly.
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "BatchJobInterval", value)
            _BatchJobInterval = value
        End Set
    End Property

    ''' <summary>
    ''' The registry is read only on the first get, then cached for the instance. The setter writes
    ''' the registry and the cache. An empty or missing value gives True, only "0" gives False, and
    ''' any other text gives True.
    ''' </summary>
    Public Property AutoKillAutoCAD() As Boolean
        Get
            Dim bValue As Boolean
            ' An empty cache means the registry has not been read yet, or was read and found
            ' empty.
            If _AutoKillAutoCAD.Length = 0 Then
                _AutoKillAutoCAD = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoKillAutoCAD", ""))
                ' A missing value name returns "", so the cache stays empty and the next get reads
                ' the registry again.
                If _AutoKillAutoCAD.Length = 0 Then
                    bValue = True
                ElseIf _AutoKillAutoCAD = "0" Then
                    bValue = False
                Else
                    bValue = True
                End If
            ElseIf _AutoKillAutoCAD = "0" Then
                bValue = False
            Else
                bValue = True
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value Then
                ' Writes "1" or "0", so after a set the cache is non-empty and the registry is not
                ' read again.
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoKillAutoCAD", "1")
                _AutoKillAutoCAD = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoKillAutoCAD", "0")
                _AutoKillAutoCAD = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each get rereads DebuggerStatus and overwrites _DebuggerOn, so a value assigned through the
    ''' setter is lost on the next read. The setter does not persist.
    ''' </summary>
    Public Property DeBuggerOn() As Boolean
        Get
            ' Compares text. A DWORD 1 converts through CStr to "1" and also counts as on.
            If CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "DebuggerStatus", "0")) = "1" Then
                _DebuggerOn = True
            Else
                _DebuggerOn = False
            End If
            Return _DebuggerOn
        End Get
        Set(ByVal value As Boolean)
            ' Only the field changes. The next get discards this value.
            _DebuggerOn = value
        End Set
    End Property

    ''' <summary>
    ''' Rereads on each call. A missing or empty value gives True, and only "0" gives False.
    ''' </summary>
    Public ReadOnly Property LspKillAutoCAD() As Boolean
        Get
            ' A missing value name returns the "" default, which leads to True below.
            Dim sKill As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LspKillAutoCAD", ""))
            If sKill.Length = 0 Then
                _LspKillAutoCAD = True
            ElseIf sKill = "0" Then
                _LspKillAutoCAD = False
            Else
                _LspKillAutoCAD = True
            End If
            Return _LspKillAutoCAD
        End Get
    End Property

    ''' <summary>
    ''' 0 means not yet loaded. A stored 0 therefore triggers a registry read on every call, and a
    ''' missing value gives 3000.
    ''' </summary>
    Public Property AutoCADWaitTillKillTimer() As Integer
        Get
            ' Checks the 0 sentinel. A missing value name gives 3000, and a stored 0 makes every
            ' call read again.
            If _AutoCADWaitTillKillTimer = 0 Then
                _AutoCADWaitTillKillTimer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoCADWaitTillKillTimer", "3000"))
            End If
            Return _AutoCADWaitTillKillTimer
        End Get
        Set(ByVal value As Integer)
            ' Writes text. CInt still reads it back at the next get or construction.
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoCADWaitTillKillTimer", value.ToString)
            _AutoCADWaitTillKillTimer = value
        End Set
    End Property

    ''' <summary>
    ''' 1 is the sentinel from the field initializer; it is replaced by 45000 and persisted as a
    ''' DWORD. A genuinely stored 1 is replaced the same way. The setter writes text, which CInt
    ''' still reads at the next construction.
    ''' </summary>
    Public Property WCFAutoCADWaitTillKillTimer() As Integer
        Get
            If _WCFAutoCADWaitTillKillTimer = 1 Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "WCFAutoCADWaitTillKillTimer", 45000)
                _WCFAutoCADWaitTillKillTimer = 45000
            End If
            Return _WCFAutoCADWaitTillKillTimer
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "WCFAutoCADWaitTillKillTimer", value.ToString)
            _WCFAutoCADWaitTillKillTimer = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by the registry value WCFHostStartDelay, not by a value named after the property. 0
    ''' means not yet loaded, and the default is 1000.
    ''' </summary>
    Public Property GetIntervalTimer() As Integer
        Get
            ' Checks the 0 sentinel. A stored 0 makes every call read the registry again.
            If _getIntervalTimer = 0 Then
                _getIntervalTimer = CInt(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "WCFHostStartDelay", "1000"))
            End If
            Return _getIntervalTimer
        End Get
        Set(ByVal value As Integer)
            ' An Integer argument stores a DWORD under WCFHostStartDelay, not under a name like
            ' the property's.
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "WCFHostStartDelay", value)
            _getIntervalTimer = value
        End Set
    End Property

    ''' <summary>
    ''' 99 means the value was never recorded. The first get then stores 1 but leaves the field at
    ''' 99, so this instance keeps returning True. The next instance reads 1 and returns True until
    ''' False is set. The setter writes the registry and the field.
    ''' </summary>
    Public Property FirstTimeStartingUp() As Boolean
        Get
            Dim bValue As Boolean = False
            If _FirstTimeStartingUp = 99 Then
                bValue = True
                ' An Integer argument stores a DWORD 1. At the next construction ToString and
                ' CType turn it into the Integer 1.
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "FirstTimeStartingUp", 1)
            ElseIf _FirstTimeStartingUp = 0 Then
                bValue = False
            ElseIf _FirstTimeStartingUp = 1 Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "FirstTimeStartingUp", 1)
                _FirstTimeStartingUp = 1
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "FirstTimeStartingUp", 0)
                _FirstTimeStartingUp = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter writes the registry and the field; the getter returns the field.
    ''' </summary>
    Public Property JobRunRetriesForLoadDeckQuiescent() As Integer
        Get
            Return _JobRunRetriesForLoadDeckQuiescent
        End Get
        Set(ByVal value As Integer)
            ' Stores the count as text. CInt converts it at the next construction.
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "JobRunRetriesForLoadDeckQuiescent", value.ToString)
            _JobRunRetriesForLoadDeckQuiescent = value
        End Set
    End Property

    ''' <summary>
    ''' In memory only. It starts at 0 and nothing persists it.
    ''' </summary>
    Public Property AutoCADViewWindowWidth() As Integer
        Get
            Return _AutoCADViewWindowWidth
        End Get
        Set(ByVal value As Integer)
            _AutoCADViewWindowWidth = value
        End Set
    End Property

    ''' <summary>
    ''' In memory only. It starts at 0 and nothing persists it.
    ''' </summary>
    Public Property AutoCADViewWindowHeight() As Integer
        Get
            Return _AutoCADViewWindowHeight
        End Get
        Set(ByVal value As Integer)
            _AutoCADViewWindowHeight = value
        End Set
    End Property

    ''' <summary>
    ''' In memory only. Any Integer is accepted without a range check.
    ''' </summary>
    Public Property AutoCADMainWindowState() As Integer
        Get
            Return _AutoCADMainWindowState
        End Get
        Set(ByVal value As Integer)
            _AutoCADMainWindowState = value
        End Set
    End Property

    ''' <summary>
    ''' The setter keeps the value in memory only; the registry is read once at construction.
    ''' </summary>
    Public Property SDI() As Integer
        Get
            Return _SDI
        End Get
        Set(ByVal value As Integer)
            _SDI = value
        End Set
    End Property

    ''' <summary>
    ''' An empty value means never set. It is derived from DorlaLixCustomLabel and persisted, so
    ''' later reads use only the stored "0" or "1"; any other text gives False.
    ''' </summary>
    Public Property SecondaryLabels() As Boolean
        Get
            ' The first-time path calls DorlaLixCustomLabel, which compares a field that was read
            ' at construction.
            Dim bValue As Boolean
            If _SecondaryLabels = "" Then
                If DorlaLixCustomLabel Then
                    _SecondaryLabels = "1"
                    Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabels", "1")
                    bValue = True
                Else
                    _SecondaryLabels = "0"
                    Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabels", "0")
                    bValue = False
                End If
            ElseIf _SecondaryLabels = "0" Then
                bValue = False
            ElseIf _SecondaryLabels = "1" Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value Then
                ' Persists "1" or "0", so the getter never takes the first-time path again in
                ' later instances.
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabels", "1")
                _SecondaryLabels = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabels", "0")
                _SecondaryLabels = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cached from the InstalledSecondShifts subkey. The setter updates the field and then the
    ''' registry.
    ''' </summary>
    Public Property SecondaryLabelPrinter() As String
        Get
            Return _SecondaryLabelPrinter
        End Get
        Set(ByVal value As String)
            _SecondaryLabelPrinter = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabelPrinter", value)
        End Set
    End Property

    ''' <summary>
    ''' In-memory only; it resets to False for each new instance.
    ''' </summary>
    <XmlIgnore()>
    Public Property LockReported() As Boolean
        Get
            Return _LockReported
        End Get
        Set(ByVal value As Boolean)
            _LockReported = value
        End Set
    End Property

    ''' <summary>
    ''' Created on the first read and kept for this instance only; it is never persisted. Two
    ''' instances get different values. The braces around the 36-character GUID text make 38
    ''' characters.
    ''' </summary>
    Public ReadOnly Property SessionGUID() As String
        Get
            ' An empty field means no value yet. Guid.NewGuid gives a fresh random value on the
            ' first read.
            If _SessionGUID = "" Then
                _SessionGUID = "{" & Guid.NewGuid().ToString() & "}"
            End If
            Return _SessionGUID
        End Get
    End Property

    ''' <summary>
    ''' Exact, case-sensitive comparison against a fixed string, braces included. The same GUID in
    ''' upper case does not match, and the default "0" never does.
    ''' </summary>
    Public ReadOnly Property DorlaLixCustomLabel() As Boolean
        Get
            Dim bValue As Boolean
            If _DorlaLixCustomLabel = "{3ca53f46-78ab-4d22-a229-7e5ea2863951}" Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
    End Property

    ''' <summary>
    ''' In-memory only; the setter does not persist.
    ''' </summary>
    Public Property MaterialDBColumnLayout() As String
        Get
            Return _MaterialDBColumnLayout
        End Get
        Set(ByVal value As String)
            _MaterialDBColumnLayout = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the value read at construction; the setter updates both the field and the registry.
    ''' </summary>
    <XmlIgnore()>
    Public Property ACAD1() As String
        Get
            Return _ACAD1
        End Get
        Set(ByVal value As String)
            _ACAD1 = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD1", value)
        End Set
    End Property

    ''' <summary>
    ''' Same as ACAD1, backed by ACAD2. The getter returns the cached text, and the setter writes
    ''' both field and registry.
    ''' </summary>
    <XmlIgnore()>
    Public Property ACAD2() As String
        Get
            Return _ACAD2
        End Get
        Set(ByVal value As String)
            _ACAD2 = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD2", value)
        End Set
    End Property

    ''' <summary>
    ''' Same as ACAD1, backed by ACAD3. The getter returns the cached text, and the setter writes
    ''' both field and registry.
    ''' </summary>
    <XmlIgnore()>
    Public Property ACAD3() As String
        Get
            Return _ACAD3
        End Get
        Set(ByVal value As String)
            _ACAD3 = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD3", value)
        End Set
    End Property

    ''' <summary>
    ''' Returns the same List instance every time, cleared and refilled. A caller still holding an
    ''' earlier result sees it change. Names are split on commas without trimming, so "a.exe, b.exe"
    ''' yields " b.exe" with a leading space. The setter discards its value.
    ''' </summary>
    Public Property AutocadFileNames() As List(Of String)
        Get
            ' The "0" default marks a missing value name. A missing key returns Nothing, and CStr
            ' keeps it as Nothing.
            Dim sFileNames As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AutocadFileNames", "0"))
            ' "0" means the value name was missing. The two default executable names are
            ' persisted, then read back so the list always comes from the registry.
            If sFileNames Is Nothing OrElse sFileNames = "0" Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AutocadFileNames", "acad.exe,acadm.exe")
                sFileNames = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "AutocadFileNames", "0"))
            End If
            _AutocadFileNames.Clear()
            ' Splits on commas alone. "a.exe,,b.exe" yields an empty middle entry, and an empty
            ' stored string yields one empty entry.
            For Each sFileName As String In sFileNames.Split(","c)
                _AutocadFileNames.Add(sFileName)
            Next
            Return _AutocadFileNames
        End Get
        Set(ByVal value As List(Of String))
        End Set
    End Property

    ''' <summary>
    ''' Rereads on every get, so a path changed by another process is seen at once.
    ''' </summary>
    Public Property StartupDrawing() As String
        Get
            _StartupDrawing = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "StartupDrawing", ""))
            Return _StartupDrawing
        End Get
        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "StartupDrawing", value)
            _StartupDrawing = value
        End Set
    End Property

    ''' <summary>
    ''' Anything other than "0" gives True, including the empty string.
    ''' </summary>
    Public ReadOnly Property LoadStartupDWGbyCommandLine() As Boolean
        Get
            Dim bValue As Boolean = False
            If _LoadStartupDWGbyCommandLine = "0" Then
                bValue = False
            Else
                bValue = True
            End If
            Return bValue
        End Get
    End Property

    ''' <summary>
    ''' "0" means no arguments were stored; a built-in argument string is substituted. Nothing is
    ''' written back.
    ''' </summary>
    Public ReadOnly Property AutoCADArguments() As String
        Get
            If _AutoCADArguments = "0" Then
                ' The doubled quote marks put literal quotes around the language tag in the
                ' returned text.
                _AutoCADArguments = "/product ACAD /language ""en-US"""
            End If
            Return _AutoCADArguments
        End Get
    End Property

    ''' <summary>
    ''' Returns a fixed value that is never read from the registry. Its type is Object, so callers
    ''' must cast it.
    ''' </summary>
    Public ReadOnly Property ApplicationManagerGUID() As Object
        Get
            Return _ApplicationManagerGUID
        End Get
    End Property

    ''' <summary>
    ''' In-memory only; the initial path is built from ZALRELIOWorkFolder at construction.
    ''' </summary>
    Public Property ShutDownFlag() As String
        Get
            Return _ShutDownFlag
        End Get
        Set(ByVal value As String)
            ' Only the path text changes. No file or folder is created here.
            _ShutDownFlag = value
        End Set
    End Property

    Public Property OpenResultsFolderOnCompletion() As Boolean
        Get
            Dim bValue As Boolean
            ' The field is Boolean, so these tests return the field's value as it is.
            If _OpenResultsFolderOnCompletion = CBool("0") Then
                bValue = False
            ElseIf _OpenResultsFolderOnCompletion = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            ' Field first, then registry. Both end as False/"0" or True/"1".
            If value = False Then
                _OpenResultsFolderOnCompletion = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "OpenResultsFolderOnCompletion", "0")
            Else
                _OpenResultsFolderOnCompletion = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "OpenResultsFolderOnCompletion", "1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer passed to SetValue is stored as a DWORD. CInt reads either a DWORD or a string at
    ''' construction.
    ''' </summary>
    Public Property MaterialDataFormTop() As Integer
        Get
            Return _MaterialDataFormTop
        End Get
        Set(ByVal value As Integer)
            _MaterialDataFormTop = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormTop", _MaterialDataFormTop)
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write under the Automation subkey.
    ''' </summary>
    Public Property MaterialDataFormLeft() As Integer
        Get
            Return _MaterialDataFormLeft
        End Get
        Set(ByVal value As Integer)
            _MaterialDataFormLeft = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormLeft", _MaterialDataFormLeft)
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write. No minimum width is enforced.
    ''' </summary>
    Public Property MaterialDataFormWidth() As Integer
        Get
            Return _MaterialDataFormWidth
        End Get
        Set(ByVal value As Integer)
            _MaterialDataFormWidth = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormWidth", _MaterialDataFormWidth)
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write. No minimum height is enforced.
    ''' </summary>
    Public Property MaterialDataFormHeight() As Integer
        Get
            Return _MaterialDataFormHeight
        End Get
        Set(ByVal value As Integer)
            _MaterialDataFormHeight = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormHeight", _MaterialDataFormHeight)
        End Set
    End Property

    ''' <summary>
    ''' An Integer flag rather than a Boolean. Any number is stored as a DWORD and returned
    ''' unchanged.
    ''' </summary>
    Public Property MaterialDataFormMaximized() As Integer
        Get
            Return _MaterialDataFormMaximized
        End Get
        Set(ByVal value As Integer)
            _MaterialDataFormMaximized = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormMaximized", _MaterialDataFormMaximized)
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write under the Automation subkey.
    ''' </summary>
    Public Property PartScreenWidth() As Integer
        Get
            Return _PartScreenWidth
        End Get
        Set(ByVal value As Integer)
            _PartScreenWidth = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenWidth", _PartScreenWidth)
        End Set
    End Property

    ''' <summary>
    ''' The registry name PartScreenheight matches the field's spelling. Registry names ignore case,
    ''' so it reads back fine.
    ''' </summary>
    Public Property PartScreenheight() As Integer
        Get
            Return _PartScreenheight
        End Get
        Set(ByVal value As Integer)
            _PartScreenheight = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenheight", _PartScreenheight)
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write. Negative positions are stored as given.
    ''' </summary>
    Public Property PartScreenTop() As Integer
        Get
            Return _PartScreenTop
        End Get
        Set(ByVal value As Integer)
            _PartScreenTop = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenTop", _PartScreenTop)
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write. Negative positions are stored as given.
    ''' </summary>
    Public Property PartScreenLeft() As Integer
        Get
            Return _PartScreenLeft
        End Get
        Set(ByVal value As Integer)
            _PartScreenLeft = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenLeft", _PartScreenLeft)
        End Set
    End Property

    ''' <summary>
    ''' An Integer flag stored as a DWORD. Values other than 0 and 1 pass through.
    ''' </summary>
    Public Property PartScreenMaximized() As Integer
        Get
            Return _PartScreenMaximized
        End Get
        Set(ByVal value As Integer)
            _PartScreenMaximized = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenMaximized", _PartScreenMaximized)
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write. The default width read at construction is 0.
    ''' </summary>
    Public Property PartScreenLabelColumnWidth() As Integer
        Get
            Return _PartScreenLabelColumnWidth
        End Get
        Set(ByVal value As Integer)
            _PartScreenLabelColumnWidth = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenLabelColumnWidth", _PartScreenLabelColumnWidth)
        End Set
    End Property

    ''' <summary>
    ''' The change is persisted before notifying, so a handler that reads the registry sees the new
    ''' value.
    ''' </summary>
    Public Property PartPreviewOpenPart() As Boolean
        Get
            Dim bValue As Boolean
            ' The field is Boolean, so these tests return the field's value as it is.
            If _PartPreviewOpenPart = CBool("0") Then
                bValue = False
            ElseIf _PartPreviewOpenPart = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _PartPreviewOpenPart = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartPreviewOpenPart", "0")
            Else
                _PartPreviewOpenPart = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartPreviewOpenPart", "1")
            End If
            ' Called with the literal property name after the registry write, so bound controls
            ' refresh to the persisted value.
            NotifyPropertyChanged("PartPreviewOpenPart")
        End Set
    End Property

    ''' <summary>
    ''' Same shape as PartPreviewOpenPart, and it also raises PropertyChanged after persisting.
    ''' </summary>
    Public Property PreviewOff() As Boolean
        Get
            Dim bValue As Boolean
            If _PreviewOff = CBool("0") Then
                bValue = False
            ElseIf _PreviewOff = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _PreviewOff = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PreviewOff", "0")
            Else
                _PreviewOff = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PreviewOff", "1")
            End If
            ' The literal name must match the property for bindings to refresh.
            NotifyPropertyChanged("PreviewOff")
        End Set
    End Property

    ''' <summary>
    ''' An empty value is replaced by the sample folder path and persisted.
    ''' </summary>
    Public Property DefaultOpenPartFolder() As String
        Get
            ' An empty field triggers a one-time repair: the sample path is written to the
            ' registry and cached.
            If _DefaultOpenPartFolder = "" Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DefaultOpenPartFolder", "C:\Router-CIM\Automation\Samples\DWGS")
                _DefaultOpenPartFolder = "C:\Router-CIM\Automation\Samples\DWGS"
            End If
            Return _DefaultOpenPartFolder
        End Get
        Set(ByVal value As String)
            ' An empty string is accepted and stored. The next get then replaces it with the
            ' sample path.
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DefaultOpenPartFolder", value)
            _DefaultOpenPartFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write under the Automation subkey.
    ''' </summary>
    Public Property DOITEditorHeight() As Integer
        Get
            Return _DOITEditorHeight
        End Get
        Set(ByVal value As Integer)
            _DOITEditorHeight = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorHeight", _DOITEditorHeight)
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write under the Automation subkey.
    ''' </summary>
    Public Property DOITEditorWidth() As Integer
        Get
            Return _DOITEditorWidth
        End Get
        Set(ByVal value As Integer)
            _DOITEditorWidth = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorWidth", _DOITEditorWidth)
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write. Negative positions are stored as given.
    ''' </summary>
    Public Property DOITEditorTop() As Integer
        Get
            Return _DOITEditorTop
        End Get
        Set(ByVal value As Integer)
            _DOITEditorTop = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorTop", _DOITEditorTop)
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write. Negative positions are stored as given.
    ''' </summary>
    Public Property DOITEditorLeft() As Integer
        Get
            Return _DOITEditorLeft
        End Get
        Set(ByVal value As Integer)
            _DOITEditorLeft = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorLeft", _DOITEditorLeft)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the preview flags, this setter raises no PropertyChanged, so bindings are not
    ''' refreshed.
    ''' </summary>
    Public Property DOITEditorMaximized() As Boolean
        Get
            Dim bValue As Boolean
            If _DOITEditorMaximized = CBool("0") Then
                bValue = False
            ElseIf _DOITEditorMaximized = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _DOITEditorMaximized = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorMaximized", "0")
            Else
                _DOITEditorMaximized = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorMaximized", "1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write under the Automation subkey.
    ''' </summary>
    Public Property MaterialDatabaseHeight() As Integer
        Get
            Return _MaterialDatabaseHeight
        End Get
        Set(ByVal value As Integer)
            _MaterialDatabaseHeight = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseHeight", _MaterialDatabaseHeight)
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write under the Automation subkey.
    ''' </summary>
    Public Property MaterialDatabaseWidth() As Integer
        Get
            Return _MaterialDatabaseWidth
        End Get
        Set(ByVal value As Integer)
            _MaterialDatabaseWidth = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseWidth", _MaterialDatabaseWidth)
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write. Negative positions are stored as given.
    ''' </summary>
    Public Property MaterialDatabaseTop() As Integer
        Get
            Return _MaterialDatabaseTop
        End Get
        Set(ByVal value As Integer)
            _MaterialDatabaseTop = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseTop", _MaterialDatabaseTop)
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write. Negative positions are stored as given.
    ''' </summary>
    Public Property MaterialDatabaseLeft() As Integer
        Get
            Return _MaterialDatabaseLeft
        End Get
        Set(ByVal value As Integer)
            _MaterialDatabaseLeft = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseLeft", _MaterialDatabaseLeft)
        End Set
    End Property

    ''' <summary>
    ''' Persists "0" or "1" but raises no PropertyChanged.
    ''' </summary>
    Public Property MaterialDatabaseMaximized() As Boolean
        Get
            Dim bValue As Boolean
            If _MaterialDatabaseMaximized = CBool("0") Then
                bValue = False
            ElseIf _MaterialDatabaseMaximized = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _MaterialDatabaseMaximized = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseMaximized", "0")
            Else
                _MaterialDatabaseMaximized = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseMaximized", "1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write under the Automation subkey.
    ''' </summary>
    Public Property MainScreenHeight() As Integer
        Get
            Return _MainScreenHeight
        End Get
        Set(ByVal value As Integer)
            _MainScreenHeight = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenHeight", _MainScreenHeight)
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write under the Automation subkey.
    ''' </summary>
    Public Property MainScreenWidth() As Integer
        Get
            Return _MainScreenWidth
        End Get
        Set(ByVal value As Integer)
            _MainScreenWidth = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenWidth", _MainScreenWidth)
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write. Negative positions are stored as given.
    ''' </summary>
    Public Property MainScreenTop() As Integer
        Get
            Return _MainScreenTop
        End Get
        Set(ByVal value As Integer)
            _MainScreenTop = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenTop", _MainScreenTop)
        End Set
    End Property

    ''' <summary>
    ''' Field first, then a DWORD write. Negative positions are stored as given.
    ''' </summary>
    Public Property MainScreenLeft() As Integer
        Get
            Return _MainScreenLeft
        End Get
        Set(ByVal value As Integer)
            _MainScreenLeft = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenLeft", _MainScreenLeft)
        End Set
    End Property

    ''' <summary>
    ''' Persists "0" or "1" but raises no PropertyChanged.
    ''' </summary>
    Public Property MainScreenWindowMaximized() As Boolean
        Get
            Dim bValue As Boolean
            If _MainScreenWindowMaximized = CBool("0") Then
                bValue = False
            ElseIf _MainScreenWindowMaximized = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _MainScreenWindowMaximized = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenWindowMaximized", "0")
            Else
                _MainScreenWindowMaximized = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenWindowMaximized", "1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore, but the setter still raises PropertyChanged after persisting.
    ''' </summary>
    <XmlIgnore()>
    Public Property CheckForUpdatesOnStartup() As Boolean
        Get
            Dim bValue As Boolean
            If _CheckForUpdatesOnStartup = CBool("0") Then
                bValue = False
            ElseIf _CheckForUpdatesOnStartup = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _CheckForUpdatesOnStartup = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CheckForUpdatesOnStartup", "0")
            Else
                _CheckForUpdatesOnStartup = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CheckForUpdatesOnStartup", "1")
            End If
            NotifyPropertyChanged("CheckForUpdatesOnStartup")
        End Set
    End Property

    ''' <summary>
    ''' Persists the flag but raises no PropertyChanged, unlike TokenDiag below.
    ''' </summary>
    <XmlIgnore()>
    Public Property TempTokenDiag() As Boolean
        Get
            Dim bValue As Boolean
            If _TempTokenDiag = CBool("0") Then
                bValue = False
            ElseIf _TempTokenDiag = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _TempTokenDiag = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TempTokenDiag", "0")
            Else
                _TempTokenDiag = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TempTokenDiag", "1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raises PropertyChanged after persisting, unlike TempTokenDiag.
    ''' </summary>
    <XmlIgnore()>
    Public Property TokenDiag() As Boolean
        Get
            Dim bValue As Boolean
            If _TokenDiag = CBool("0") Then
                bValue = False
            ElseIf _TokenDiag = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _TokenDiag = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TokenDiag", "0")
            Else
                _TokenDiag = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TokenDiag", "1")
            End If
            NotifyPropertyChanged("TokenDiag")
        End Set
    End Property

    ''' <summary>
    ''' Persists "0" or "1". It is not XmlIgnore, so deserialization writes it to the registry.
    ''' </summary>
    Public Property IsAutomation() As Boolean
        Get
            Dim bValue As Boolean
            If _IsAutomation = CBool("0") Then
                bValue = False
            ElseIf _IsAutomation = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _IsAutomation = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "IsAutomation", "0")
            Else
                _IsAutomation = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "IsAutomation", "1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raises PropertyChanged after persisting the flag.
    ''' </summary>
    Public Property StopInitialSplashScreenAtEnd() As Boolean
        Get
            Dim bValue As Boolean
            If _StopInitialSplashScreenAtEnd = CBool("0") Then
                bValue = False
            ElseIf _StopInitialSplashScreenAtEnd = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _StopInitialSplashScreenAtEnd = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "StopInitialSplashScreenAtEnd", "0")
            Else
                _StopInitialSplashScreenAtEnd = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "StopInitialSplashScreenAtEnd", "1")
            End If
            NotifyPropertyChanged("StopInitialSplashScreenAtEnd")
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore. The setter persists the flag and then raises PropertyChanged.
    ''' </summary>
    <XmlIgnore()>
    Public Property ForceTokenCheck() As Boolean
        Get
            Dim bValue As Boolean
            If _ForceTokenCheck = CBool("0") Then
                bValue = False
            ElseIf _ForceTokenCheck = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _ForceTokenCheck = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ForceTokenCheck", "0")
            Else
                _ForceTokenCheck = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ForceTokenCheck", "1")
            End If
            NotifyPropertyChanged("ForceTokenCheck")
        End Set
    End Property

    ''' <summary>
    ''' An empty value is written back as "", which creates the value name if it was missing. These
    ''' empty-string getters never substitute a default.
    ''' </summary>
    Public Property DateLastStarted() As String
        Get
            If _DateLastStarted = "" Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DateLastStarted", "")
                _DateLastStarted = ""
            End If
            Return _DateLastStarted
        End Get
        Set(ByVal value As String)
            ' Writes whatever text is given, including "", and then updates the field.
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DateLastStarted", value)
            _DateLastStarted = value
        End Set
    End Property

    Public Property AssemblyImportfolder() As String
        Get
            ' Same empty-value write-back as DateLastStarted, but under the main application key
            ' and the ImportWizardAssemblyFolder name.
            If _AssemblyImportfolder = "" Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardAssemblyFolder", "")
                _AssemblyImportfolder = ""
            End If
            Return _AssemblyImportfolder
        End Get
        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardAssemblyFolder", value)
            _AssemblyImportfolder = value
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as AssemblyImportfolder, backed by ImportWizardFolderGUID.
    ''' </summary>
    Public Property AssemblyImportfolderGUID() As String
        Get
            If _AssemblyImportfolderGUID = "" Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardFolderGUID", "")
                _AssemblyImportfolderGUID = ""
            End If
            Return _AssemblyImportfolderGUID
        End Get
        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardFolderGUID", value)
            _AssemblyImportfolderGUID = value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore. The setter persists and then raises PropertyChanged.
    ''' </summary>
    <XmlIgnore()>
    Public Property ShowDialogAutomaticBackupWarning() As Boolean
        Get
            Dim bValue As Boolean
            If _ShowDialogAutomaticBackupWarning = CBool("0") Then
                bValue = False
            ElseIf _ShowDialogAutomaticBackupWarning = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _ShowDialogAutomaticBackupWarning = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ShowDialogAutomaticBackupWarning", "0")
            Else
                _ShowDialogAutomaticBackupWarning = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ShowDialogAutomaticBackupWarning", "1")
            End If
            NotifyPropertyChanged("ShowDialogAutomaticBackupWarning")
        End Set
    End Property

    ''' <summary>
    ''' Raises PropertyChanged after persisting. It does not check or change VYSSDefaultFolder.
    ''' </summary>
    Public Property VYSSDefaultFolderSet() As Boolean
        Get
            Dim bValue As Boolean
            If _VYSSDefaultFolderSet = CBool("0") Then
                bValue = False
            ElseIf _VYSSDefaultFolderSet = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _VYSSDefaultFolderSet = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolderSet", "0")
            Else
                _VYSSDefaultFolderSet = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolderSet", "1")
            End If
            NotifyPropertyChanged("VYSSDefaultFolderSet")
        End Set
    End Property

    ''' <summary>
    ''' Same empty-value write-back as DateLastStarted. An empty folder is returned as "", never
    ''' replaced by a default.
    ''' </summary>
    Public Property VYSSDefaultFolder() As String
        Get
            If _VYSSDefaultFolder = "" Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolder", "")
                _VYSSDefaultFolder = ""
            End If
            Return _VYSSDefaultFolder
        End Get
        Set(ByVal value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolder", value)
            _VYSSDefaultFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Comparing an Object with a String is late bound and depends on Option Strict being off. When
    ''' the stored text is the sentinel, the default 128 is written back and returned.
    ''' </summary>
    Public Property AutoCADCommandLineBufferLength() As Integer
        Get
            ' Rereads on every call. The "-1" text default marks a missing value name.
            Dim oLength As Object = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoCADCommandLineBufferLength", "-1")
            ' A stored DWORD such as 128 is compared numerically with "-1" by late binding and
            ' does not match.
            If oLength = "-1" Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoCADCommandLineBufferLength", "128")
                oLength = "128"
            End If
            ' CInt converts either the "128" text or a stored DWORD.
            Return CInt(oLength)
        End Get
        Set(ByVal value As Integer)
            ' Stores text, which the getter's CInt still converts.
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoCADCommandLineBufferLength", value.ToString)
        End Set
    End Property

    Public ReadOnly Property SystemName() As String
        Get
            ' Comes from Environment.MachineName and never from the registry.
            Return Environment.MachineName
        End Get
    End Property

    ''' <summary>
    ''' Defaults to True when the value name is missing. The setter persists and then raises
    ''' PropertyChanged.
    ''' </summary>
    Public Property BetaLabelingEnabled() As Boolean
        Get
            Dim bValue As Boolean
            If _BetaLabelingEnabled = CBool("0") Then
                bValue = False
            ElseIf _BetaLabelingEnabled = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _BetaLabelingEnabled = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "BetaLabelingEnabled", "0")
            Else
                _BetaLabelingEnabled = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "BetaLabelingEnabled", "1")
            End If
            NotifyPropertyChanged("BetaLabelingEnabled")
        End Set
    End Property

    ''' <summary>
    ''' Cached. The setter updates the field first and then stores a DWORD.
    ''' </summary>
    Public Property BulkInsertBatchLimit() As Integer
        Get
            Return _BulkInsertBatchLimit
        End Get
        Set(ByVal value As Integer)
            _BulkInsertBatchLimit = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "BulkInsertBatchLimit", value)
        End Set
    End Property

    ''' <summary>
    ''' Persists "0" or "1" and then raises PropertyChanged.
    ''' </summary>
    Public Property PlaceFoldersAtTopOfJobTree() As Boolean
        Get
            Dim bValue As Boolean
            If _PlaceFoldersAtTopOfJobTree = CBool("0") Then
                bValue = False
            ElseIf _PlaceFoldersAtTopOfJobTree = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _PlaceFoldersAtTopOfJobTree = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PlaceFoldersAtTopOfJobTree", "0")
            Else
                _PlaceFoldersAtTopOfJobTree = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PlaceFoldersAtTopOfJobTree", "1")
            End If
            NotifyPropertyChanged("PlaceFoldersAtTopOfJobTree")
        End Set
    End Property

    ''' <summary>
    ''' Backed by the LockType registry value, not by a value named NetworkLock.
    ''' </summary>
    <XmlIgnore()>
    Public Property NetworkLock() As Boolean ''CIM-31709
        Get
            Dim bValue As Boolean
            ' The field was converted by CBool at construction, so a stored "2" also counts as
            ' True.
            If _LockType = CBool("1") Then
                bValue = True
            ElseIf _LockType = CBool("0") Then
                bValue = False
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _LockType = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LockType", "1")
            Else
                _LockType = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "LockType", "0")
            End If
            ' Raised with NetworkLock, the property name, although the registry value is LockType.
            NotifyPropertyChanged("NetworkLock")
        End Set
    End Property

    ''' <summary>
    ''' Persists the flag and then raises PropertyChanged.
    ''' </summary>
    Public Property DisplayDataLoadTimes() As Boolean
        Get
            Dim bValue As Boolean
            If _DisplayDataLoadTimes = CBool("0") Then
                bValue = False
            ElseIf _DisplayDataLoadTimes = CBool("1") Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _DisplayDataLoadTimes = CBool("0")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DisplayDataLoadTimes", "0")
            Else
                _DisplayDataLoadTimes = CBool("1")
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DisplayDataLoadTimes", "1")
            End If
            NotifyPropertyChanged("DisplayDataLoadTimes")
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore. The getter returns the construction-time value or the last assigned one.
    ''' </summary>
    <XmlIgnore()>
    Public Property CurrentVersion() As String
        Get
            Return _CurrentVersion
        End Get
        Set(ByVal value As String)
            _CurrentVersion = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentVersion", value)
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore. Same caching as CurrentVersion, with its own value name.
    ''' </summary>
    <XmlIgnore()>
    Public Property CurrentVersionCheck() As String
        Get
            Return _CurrentVersionCheck
        End Get
        Set(ByVal value As String)
            _CurrentVersionCheck = value
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentVersionCheck", value)
        End Set
    End Property

    ''' <summary>
    ''' Only "1" gives True. The setter writes "0" or "1" text.
    ''' </summary>
    Public Property CleanInCommingPAGSchema() As Boolean
        Get
            Dim bValue As Boolean
            If _CleanInCommingPAGSchema = "0" Then
                bValue = False
            ElseIf _CleanInCommingPAGSchema = "1" Then
                bValue = True
            Else
                bValue = False
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _CleanInCommingPAGSchema = "0"
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "CleanInCommingPAGSchema", "0")
            Else
                _CleanInCommingPAGSchema = "1"
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "CleanInCommingPAGSchema", "1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DirectCast to Integer? works only for a value stored as DWORD. A string value such as "300"
    ''' throws InvalidCastException. A stored 0, or a missing value name, becomes 300 and is
    ''' persisted as DWORD.
    ''' </summary>
    Public Property MaterialDropdownWidth() As Integer
        Get
            Dim iWidth As Integer? = DirectCast(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "MaterialComboDropDownWidth", 0), Integer?)
            ' A lifted comparison on Integer?: a stored 0 matches, while Nothing gives no match
            ' and skips the replacement.
            If iWidth = 0 Then
                iWidth = 300
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "MaterialComboDropDownWidth", iWidth)
            End If
            Return iWidth.Value
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "MaterialComboDropDownWidth", value)
        End Set
    End Property

    ''' <summary>
    ''' Same logic as MaterialDropdownWidth, backed by PartGridMaterialDropdownWidth.
    ''' </summary>
    Public Property PartGridMaterialDropdownWidth() As Integer
        Get
            Dim iWidth As Integer? = DirectCast(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "PartGridMaterialDropdownWidth", 0), Integer?)
            If iWidth = 0 Then
                iWidth = 300
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "PartGridMaterialDropdownWidth", iWidth)
            End If
            Return iWidth.Value
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "PartGridMaterialDropdownWidth", value)
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes under the DBManager key, not the main application key. Every get writes
    ''' back: 99 (never set) and 1 both store 1 and return True, and any other number stores 0. The
    ''' value must be a DWORD for the DirectCast to succeed.
    ''' </summary>
    Public Property ResetTreeviewSavedConfigurations() As Boolean
        Get
            Dim bValue As Boolean = False
            Dim iReset As Integer? = DirectCast(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 99), Integer?)
            ' If the DBManager key is missing, GetValue returns Nothing, neither test matches, and
            ' the Else branch writes 0, which creates the key, and returns False.
            If iReset = 99 Then
                bValue = True
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 1)
            ElseIf iReset = 1 Then
                bValue = True
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 1)
            Else
                bValue = False
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 0)
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 1)
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only True is acted on, so once set it cannot return to False within this instance. Setting
    ''' True also stores the tree view reset flag in the registry.
    ''' </summary>
    <XmlIgnore()>
    Public Property VersionChangeHasOccurred() As Boolean
        Get
            Return _VersionChangeHasOccurred
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _VersionChangeHasOccurred = True
                ' The assignment runs the ResetTreeviewSavedConfigurations setter, which writes 1
                ' under the DBManager key.
                ResetTreeviewSavedConfigurations = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as ResetTreeviewSavedConfigurations: 99 means never set and turns the contrast
    ''' on, and every get rewrites the value as 1 or 0. The value must be a DWORD.
    ''' </summary>
    Public Property TreeViewColorContrastOn() As Boolean
        Get
            Dim bValue As Boolean = False
            Dim iContrast As Integer? = DirectCast(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 99), Integer?)
            ' If the DBManager key is missing, Nothing matches neither test, so the Else branch
            ' stores 0 and returns False.
            If iContrast = 99 Then
                bValue = True
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 1)
            ElseIf iContrast = 1 Then
                bValue = True
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 1)
            Else
                bValue = False
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 0)
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 1)
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' -1 means no distance has been saved yet. The value must be a DWORD, because a string value
    ''' makes DirectCast throw.
    ''' </summary>
    Public Property SplitContainer1Distance() As Integer
        Get
            ' The default is a boxed Integer -1, so a missing value name unboxes cleanly to -1.
            Return DirectCast(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer1_Distance", -1), Integer?).Value
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer1_Distance", value)
        End Set
    End Property

    ''' <summary>
    ''' Same as SplitContainer1Distance, with its own value name and the same -1 default.
    ''' </summary>
    Public Property SplitContainer2Distance() As Integer
        Get
            Return DirectCast(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer2_Distance", -1), Integer?).Value
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer2_Distance", value)
        End Set
    End Property

    ''' <summary>
    ''' Same as SplitContainer1Distance, backed by SplitContainer3_Distance.
    ''' </summary>
    Public Property SplitContainer3Distance() As Integer
        Get
            Return DirectCast(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer3_Distance", -1), Integer?).Value
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer3_Distance", value)
        End Set
    End Property

    ''' <summary>
    ''' Width values follow the distance pattern: -1 when unset, and the setter stores a DWORD.
    ''' </summary>
    Public Property SplitContainer3Width() As Integer
        Get
            Return DirectCast(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer3_Width", -1), Integer?).Value
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer3_Width", value)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as SplitContainer3Width, backed by SplitContainer1_Width.
    ''' </summary>
    Public Property SplitContainer1Width() As Integer
        Get
            Return DirectCast(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer1_Width", -1), Integer?).Value
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer1_Width", value)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as SplitContainer3Width, backed by SplitContainer2_Width.
    ''' </summary>
    Public Property SplitContainer2Width() As Integer
        Get
            Return DirectCast(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer2_Width", -1), Integer?).Value
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer2_Width", value)
        End Set
    End Property

    ''' <summary>
    ''' Same as SplitContainer1Distance, backed by SplitContainer4_Distance.
    ''' </summary>
    Public Property SplitContainer4Distance() As Integer
        Get
            Return DirectCast(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer4_Distance", -1), Integer?).Value
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer4_Distance", value)
        End Set
    End Property

    ''' <summary>
    ''' Same as SplitContainer3Width, backed by SplitContainer4_Width.
    ''' </summary>
    Public Property SplitContainer4Width() As Integer
        Get
            Return DirectCast(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer4_Width", -1), Integer?).Value
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer4_Width", value)
        End Set
    End Property

    ''' <summary>
    ''' Any value other than "0" gives True, including an empty string. The setter writes the
    ''' registry and the field.
    ''' </summary>
    Public Property SuppressErrorDialogs() As Boolean
        Get
            Dim bValue As Boolean
            ' Only "0" gives False. "1", "True" or any other text suppresses.
            If _SuppressErrorDialogs = "0" Then
                bValue = False
            Else
                bValue = True
            End If
            Return bValue
        End Get
        Set(ByVal value As Boolean)
            If value Then
                ' Written through My.Computer.Registry to the same HKEY_LOCAL_MACHINE path, then
                ' the field is updated.
                My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SuppressErrorDialogs", "1")
                _SuppressErrorDialogs = "1"
            Else
                My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\BRAVINOR.COM\Applications\Router-CIM", "SuppressErrorDialogs", "0")
                _SuppressErrorDialogs = "0"
            End If
        End Set
    End Property
End Class
