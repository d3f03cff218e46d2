' Exposes application settings as properties of a partial settings class. Most are stored as named
' values under a per-user registry key, or under its ToolTips and InstalledSecondShifts subkeys.
' Some getters re-read the registry on every call. Others return a cached backing field loaded
' elsewhere and only write through on set. Several treat a marker field value (empty, -1, 0, 1, 9
' or 99) as "not yet set" and write a default, and because stored formats vary between "1"/"0",
' "True"/"False" and DWORD numbers, a key's format depends on which path last wrote it. Option
' Compare Text makes every string "=" below case-insensitive.
Option Compare Text
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Xml.Serialization
Partial Public Class clsSettings
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' When this object is serialized with XmlSerializer, every public read/write property without
    ''' XmlIgnore is read. The getters that write defaults to the registry therefore run as a side
    ''' effect of serializing. Read-only properties such as SessionGUID, LspKillAutoCAD and
    ''' DorlaLixCustomLabel are not serialized.
    ''' </summary>
    Public Property LegacyTXT() As Boolean
        Get
            ' The field is refreshed from the registry on every read, so a change made outside
            ' this object shows on the next get. A missing value name yields the "0" default, and
            ' anything but "1" reads as False.
            Dim myReturn As Boolean = False
            _LegacyTXT = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyTXT", "0")
            If _LegacyTXT = "1" Then
                myReturn = True
            Else
                myReturn = False
            End If
            Return myReturn
        End Get
        Set(value As Boolean)
            If value Then
                ' The registry is written before the cache, so both end up holding the same "1" or
                ' "0".
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyTXT", "1")
                _LegacyTXT = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyTXT", "0")
                _LegacyTXT = "0"
            End If
        End Set
    End Property

    Public Property LegacyReporting() As Boolean
        Get
            Dim myReturn As Boolean = False
            ' Same read-through pattern as LegacyTXT under its own value name, again with "1" as
            ' the only True value.
            _LegacyReporting = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyReporting", "0")
            If _LegacyReporting = "1" Then
                myReturn = True
            Else
                myReturn = False
            End If
            Return myReturn
        End Get
        Set(value As Boolean)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyReporting", "1")
                _LegacyReporting = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyReporting", "0")
                _LegacyReporting = "0"
            End If
        End Set
    End Property

    Public Property TiaraSecondShiftReporting As String
        Get
            ' Re-read on every get with an empty-string default; if the whole key is missing,
            ' Registry.GetValue returns Nothing rather than the default.
            _TiaraSecondShiftReporting = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "TiaraSecondShiftReporting", "")
            Return _TiaraSecondShiftReporting
        End Get
        Set(value As String)
            ' Registry.SetValue rejects a Nothing value with ArgumentNullException, and since the
            ' write comes first, the cached field is then left unchanged.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "TiaraSecondShiftReporting", value)
            _TiaraSecondShiftReporting = value
        End Set
    End Property
    ''' <summary>
    ''' CallerMemberName makes the compiler pass the calling member's name, so a property can call
    ''' this with no argument and PropertyChanged listeners receive that name.
    ''' </summary>
    Private Sub NotifyPropertyChanged(<CallerMemberName> Optional propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    ''' <summary>
    ''' XmlIgnore keeps this nested object out of XML serialization, as it does for
    ''' CommandCenterSettings, WCFSettings and AlternativeNestEngineSettings. FileAndFolderSettings
    ''' has no XmlIgnore and is written as a nested element.
    ''' </summary>
    <XmlIgnore()>
    Public Property DatabaseSettings() As DatabaseSettings
        Get
            Return _DatabaseSettings
        End Get
        Set(ByVal value As DatabaseSettings)
            _DatabaseSettings = value
        End Set
    End Property
    <XmlIgnore()>
    Public Property CommandCenterSettings As CommandCenterSettings
        Get
            Return _CommandCenterSettings
        End Get
        Set(value As CommandCenterSettings)
            _CommandCenterSettings = value
        End Set
    End Property
    <XmlIgnore()>
    Public Property WCFSettings As WCFSettings
        Get
            Return _WCFSettings
        End Get
        Set(value As WCFSettings)
            _WCFSettings = value
        End Set
    End Property
    Public Property FileAndFolderSettings As FileAndFolderSettings
        Get
            Return _FileAndFolderSettings
        End Get
        Set(value As FileAndFolderSettings)
            _FileAndFolderSettings = value
        End Set
    End Property
    <XmlIgnore()>
    Public Property AlternativeNestEngineSettings As AlternativeNestEngineSettings
        Get
            Return _AlternativeNestEngineSettings
        End Get
        Set(value As AlternativeNestEngineSettings)
            _AlternativeNestEngineSettings = value
        End Set
    End Property
    Public Property DynamicProxyEnabled() As Boolean

        Get
            Dim myReturn As Boolean = False
            ' Unlike LegacyTXT, this getter does not touch the registry; it only tests the cached
            ' field against "1", so it relies on the field having been loaded elsewhere.
            If _DynamicProxyEnabled = "1" Then
                myReturn = True
            Else
                myReturn = False
            End If
            Return myReturn
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DynamicProxyEnabled", "1")
                _DynamicProxyEnabled = CBool("1")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DynamicProxyEnabled", "0")
                _DynamicProxyEnabled = CBool("0")
            End If

        End Set
    End Property
    Public Property ToolTipMaterialDataScreenDuration() As Single
        Get
            ' Cached only. The setter passes the Single to Registry.SetValue, which stores it as a
            ' REG_SZ string because only Int32 values become DWORDs.
            Return _ToolTipMaterialDataScreenDuration
        End Get
        Set(ByVal value As Single)
            _ToolTipMaterialDataScreenDuration = value
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenDuration", value)
        End Set
    End Property
    Public Property ToolTipMaterialDataScreenDelay() As Single
        Get
            Return _ToolTipMaterialDataScreenDelay
        End Get
        Set(ByVal value As Single)
            ' CInt rounds to the nearest integer with ties to even, so 2.5 is cached as 2 and 3.5
            ' as 4, while the registry receives the unrounded Single as a string.
            _ToolTipMaterialDataScreenDelay = CInt(value)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenDelay", value)
        End Set
    End Property
    Public Property ToolTipMaterialDataScreenStatus() As Boolean
        Get
            Dim myReturn As Boolean = False
            ' Only "1" yields True; "0", empty or any other cached text yields False.
            If _ToolTipMaterialDataScreenStatus = "0" Then
                myReturn = False
            ElseIf _ToolTipMaterialDataScreenStatus = "1" Then
                myReturn = True
            Else
                myReturn = False
            End If
            Return myReturn
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _ToolTipMaterialDataScreenStatus = 1
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenStatus", "1")
            Else
                _ToolTipMaterialDataScreenStatus = 0
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenStatus", "0")
            End If

        End Set
    End Property
    Public Property SkipCropAndTrim() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipCropAndTrim", "1")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipCropAndTrim", "0")
            End If
            _SkipCropAndTrim = value
        End Set
    End Property
    Public Property SaveCutDrawingBeforeWMFOut As Boolean

        Get
            Dim myReturn As Boolean = False
            ' 9 marks "unset": the getter writes "0" and returns False but leaves the field at 9,
            ' so every read rewrites the registry until the setter stores 0 or 1. Any value other
            ' than 1 reads as False.
            If _SaveCutDrawingBeforeWMFOut = 9 Then 'set the default
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SaveCutDrawingBeforeWMFOut", "0")
                myReturn = False
            ElseIf _SaveCutDrawingBeforeWMFOut = 0 Then
                myReturn = False
            ElseIf _SaveCutDrawingBeforeWMFOut = 1 Then
                myReturn = True
            Else
                myReturn = False
            End If
            Return myReturn
        End Get
        Set(value As Boolean)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SaveCutDrawingBeforeWMFOut", "1")
                _SaveCutDrawingBeforeWMFOut = 1
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SaveCutDrawingBeforeWMFOut", "0")
                _SaveCutDrawingBeforeWMFOut = 0
            End If
        End Set

    End Property
    Public Property WMFBorderBufferPercent() As Int32
        Get
            Return _WMFBorderBufferPercent
        End Get
        Set(ByVal value As Int32)
            ' An Int32 passed to Registry.SetValue is stored as a DWORD, so this key and the other
            ' integer settings written without ToString hold numbers rather than strings.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFBorderBufferPercent", value)
            _WMFBorderBufferPercent = value
        End Set
    End Property
    Public Property WMFACADScreenPercentageInX() As Int32
        Get
            Return _WMFACADScreenPercentageInX
        End Get
        Set(ByVal value As Int32)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFACADScreenPercentageInX", value)
            _WMFACADScreenPercentageInX = value
        End Set
    End Property
    Public Property WMFACADScreenPercentageInY() As Int32
        Get
            Return _WMFACADScreenPercentageInY
        End Get
        Set(ByVal value As Int32)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFACADScreenPercentageInY", value)
            _WMFACADScreenPercentageInY = value
        End Set
    End Property
    Public Property WMFWidth() As Single
        Get
            Return _WMFWidth
        End Get
        Set(ByVal value As Single)
            ' A Single is stored as a REG_SZ string taken from its ToString form, as with
            ' WMFHeight.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFWidth", value)
            _WMFWidth = value
        End Set
    End Property
    Public Property WMFHeight() As Single
        Get
            Return _WMFHeight
        End Get
        Set(ByVal value As Single)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFHeight", value)
            _WMFHeight = value
        End Set
    End Property
    Public Property AutocadStartModeSetting() As String
        Get
            Return _AutocadStartModeSetting
        End Get
        Set(ByVal value As String)
            ' The registry is written first, so a Nothing value throws ArgumentNullException
            ' before the cached field changes.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutocadStartModeSetting", value)
            _AutocadStartModeSetting = value
        End Set
    End Property

    Public Property SkipJobConditionCheck() As Boolean
        Get
            Dim myReturn As Boolean = False
            ' Cached only; "1" is the sole True value, and empty or unknown text reads as False.
            If _SkipJobConditionCheck = "0" Then
                myReturn = False
            ElseIf _SkipJobConditionCheck = "1" Then
                myReturn = True
            Else
                myReturn = False
            End If
            Return myReturn
        End Get
        Set(ByVal value As Boolean)
            Dim myReturn As Boolean = value
            If Not myReturn Then
                _SkipJobConditionCheck = "0"
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipJobConditionCheck", "0")
            Else
                _SkipJobConditionCheck = "1"
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipJobConditionCheck", "1")
            End If
        End Set
    End Property
    Public Property SkipAutoCADWindowSizeCheck() As Boolean
        Get
            Dim myReturn As Boolean = False
            ' Cached only, with the same "1"-only rule; the setter keeps the registry and the
            ' field in step.
            If _SkipAutoCADWindowSizeCheck = "1" Then
                myReturn = True
            Else
                myReturn = False
            End If
            Return myReturn
        End Get
        Set(ByVal value As Boolean)
            Dim myReturn As Boolean = value
            If myReturn Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipAutoCADWindowSizeCheck", "1")
                _SkipAutoCADWindowSizeCheck = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipAutoCADWindowSizeCheck", "0")
                _SkipAutoCADWindowSizeCheck = "0"
            End If
        End Set
    End Property
    ''' <summary>
    ''' XmlIgnore keeps the version out of serialized settings. The registry value name is spelled
    ''' ACADVersion, and the getter converts the cached field with CInt.
    ''' </summary>
    <XmlIgnore()>
    Public Property AcadVersion() As Integer
        Get
            Return CInt(_AcadVersion)
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ACADVersion", value)
            _AcadVersion = value
        End Set
    End Property
    Public Property AcadWidth() As Single
        Get
            ' AcadWidth and AcadHeight live only in memory: nothing here writes them to the
            ' registry, though they are still XML-serialized.
            Return _AcadWidth
        End Get
        Set(ByVal value As Single)
            _AcadWidth = value
        End Set
    End Property
    Public Property AcadHeight() As Single
        Get
            Return _AcadHeight
        End Get
        Set(ByVal value As Single)
            _AcadHeight = value
        End Set
    End Property
    Public Property JobRunStartDelay() As Integer
        Get
            Return _JobRunStartDelay
        End Get
        Set(ByVal value As Integer)
            ' Stored as a DWORD because an Integer is passed directly.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobRunStartDelay", value)
            _JobRunStartDelay = value
        End Set
    End Property
    Public Property ViewTraceWindow() As Boolean
        Get
            Dim myReturn As Boolean = False

            ' "True" and "1" give True, "False" and "0" give False, in any letter case under
            ' Option Compare Text; empty or other text falls through to False.
            If _ViewTraceWindow.ToString.ToUpper = "TRUE" Then
                myReturn = True
            ElseIf _ViewTraceWindow = "1" Then
                myReturn = True
            ElseIf _ViewTraceWindow.ToString.ToUpper = "FALSE" Then
                myReturn = False
            ElseIf _ViewTraceWindow = "0" Then
                myReturn = False
            Else
                myReturn = False
            End If
            Return myReturn
        End Get
        Set(ByVal value As Boolean)
            ' CStr of a Boolean gives "True" or "False", so both the cache and the registry value
            ' AcadSettingsViewTraceWindow use words rather than "1"/"0", unlike most flags here.
            _ViewTraceWindow = CStr(value)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadSettingsViewTraceWindow", "True")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadSettingsViewTraceWindow", "False")
            End If
        End Set
    End Property
    Public Property ExportAllMaterialDuringJobRun() As Boolean
        Get
            Dim myReturn As Boolean = False
            ' An empty field means never set: "0" is written to both the registry and the cache,
            ' so the nested test that follows always takes its "0" branch and returns False.
            If _ExportAllMaterialDuringJobRun = "" Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ExportAllMaterialDuringJobRun", "0")
                _ExportAllMaterialDuringJobRun = "0"

                If _ExportAllMaterialDuringJobRun = "0" Then
                    myReturn = False
                ElseIf _ExportAllMaterialDuringJobRun = "1" Then
                    myReturn = True
                Else
                    myReturn = False
                End If

            Else
                ' Otherwise CBool parses the string: "1" or any nonzero number and "True" give
                ' True, while "0" and "False" give False. Non-numeric text other than True/False
                ' throws InvalidCastException.
                myReturn = CBool(_ExportAllMaterialDuringJobRun)
            End If

            Return myReturn
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ExportAllMaterialDuringJobRun", "1")
                _ExportAllMaterialDuringJobRun = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ExportAllMaterialDuringJobRun", "0")
                _ExportAllMaterialDuringJobRun = "0"
            End If
        End Set
    End Property
    Public Property MaximizeAutoCAD() As Boolean
        Get
            Dim myReturn As Boolean = False
            ' Same parsing as ViewTraceWindow, except that unrecognised text, including empty,
            ' reads as True, so maximising is the default. The registry value is named
            ' AcadStatusMaximize.
            If _MaximizeAutoCAD.ToString.ToUpper = "TRUE" Then
                myReturn = True
            ElseIf _MaximizeAutoCAD = "1" Then
                myReturn = True
            ElseIf _MaximizeAutoCAD.ToString.ToUpper = "FALSE" Then
                myReturn = False
            ElseIf _MaximizeAutoCAD = "0" Then
                myReturn = False
            Else
                myReturn = True
            End If
            Return myReturn
        End Get
        Set(ByVal value As Boolean)
            _MaximizeAutoCAD = CStr(value)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadStatusMaximize", "True")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadStatusMaximize", "False")
            End If
        End Set
    End Property
    Public Property AcadNoHide() As Boolean
        Get
            Dim myReturn As Boolean = False
            ' An empty cache writes "0" to the registry and returns False without updating the
            ' field, so every read repeats that write until the setter runs.
            If _AcadNoHide = "1" Then
                myReturn = True
            ElseIf _AcadNoHide = "" Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadNoHide", "0")
                myReturn = False
            Else
                myReturn = False
            End If
            Return myReturn
        End Get
        Set(ByVal value As Boolean)

            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadNoHide", "1")
                _AcadNoHide = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadNoHide", "0")
                _AcadNoHide = "0"
            End If
        End Set
    End Property
    Public Property FileIOSleepInterval() As Integer
        Get
            ' -1 marks "unset": 250 is written as a string and cached, so the first read returns
            ' 250 and later reads return the cached 250 without touching the registry.
            If _FileIOSleepInterval = -1 Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FileIOSleepInterval", "250")
                _FileIOSleepInterval = 250
            End If
            Return _FileIOSleepInterval
        End Get
        Set(ByVal value As Integer)
            ' value.ToString stores a REG_SZ string here, whereas LspQuitDelay passes the Integer
            ' and gets a DWORD.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FileIOSleepInterval", value.ToString)
            _FileIOSleepInterval = value
        End Set
    End Property
    Public Property LspQuitDelay() As Integer
        Get
            Return _LspQuitDelay
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LspQuitDelay", value)
            _LspQuitDelay = value
        End Set
    End Property
    Public Property BatchJobInterval() As Integer
        Get
            ' Re-read on every call; the "12000" default or the stored value is converted
            ' implicitly to Integer. If the key is missing, GetValue returns Nothing, which
            ' converts to 0, and non-numeric text throws InvalidCastException.
            _BatchJobInterval = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "BatchJobInterval", "12000")
            Return _BatchJobInterval
        End Get
        Set(ByVal value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "BatchJobInterval", value)
            _BatchJobInterval = value

        End Set
    End Property
    Public Property AutoKillAutoCAD() As Boolean
        Get
            ' An empty cache triggers a registry read. A missing or empty value leaves the field
            ' empty and returns True, so the lookup repeats on later reads; only "0" means False,
            ' and "1" or any other text means True.
            If _AutoKillAutoCAD.Length = 0 Then
                _AutoKillAutoCAD = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoKillAutoCAD", "")
                If _AutoKillAutoCAD.Length = 0 Then
                    Return True
                Else

                    If _AutoKillAutoCAD = "0" Then
                        Return False
                    Else
                        Return True
                    End If
                End If

            Else
                If _AutoKillAutoCAD = "0" Then
                    Return False
                Else
                    Return True
                End If
            End If
        End Get
        Set(ByVal value As Boolean)

            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoKillAutoCAD", "1")
                _AutoKillAutoCAD = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoKillAutoCAD", "0")
                _AutoKillAutoCAD = "0"
            End If

        End Set
    End Property
    Public Property DeBuggerOn() As Boolean
        Get
            Dim myReturn As String
            ' Every get re-reads DebuggerStatus and overwrites the field. A value assigned through
            ' the setter, which only sets the field and never writes the registry, is therefore
            ' replaced on the next read.
            myReturn = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DebuggerStatus", "0")
            If myReturn = "1" Then
                Me._DebuggerOn = True
            Else
                Me._DebuggerOn = False
            End If
            Return _DebuggerOn
        End Get
        Set(ByVal value As Boolean)
            _DebuggerOn = value
        End Set
    End Property
    Public ReadOnly Property LspKillAutoCAD() As Boolean

        Get
            Dim myCommand As String
            ' Read from the registry on each get: a missing or empty value gives True, and only
            ' "0" gives False. No setter exists, so this code never changes the stored value.
            myCommand = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LspKillAutoCAD", "")
            If myCommand.Length = 0 Then
                _LspKillAutoCAD = True
            Else
                If myCommand = "0" Then
                    _LspKillAutoCAD = False
                Else
                    _LspKillAutoCAD = True
                End If
            End If

            Return _LspKillAutoCAD
        End Get

    End Property
    Public Property AutoCADWaitTillKillTimer() As Integer

        Get
            ' 0 means "not loaded": the registry value, with default "3000", is read and cached.
            ' If the registry itself holds 0, the read repeats on every get; the setter stores a
            ' string.
            If _AutoCADWaitTillKillTimer = 0 Then
                _AutoCADWaitTillKillTimer = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoCADWaitTillKillTimer", "3000")
            End If
            Return _AutoCADWaitTillKillTimer
        End Get
        Set(value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoCADWaitTillKillTimer", value.ToString)
            _AutoCADWaitTillKillTimer = value
        End Set
    End Property
    Public Property WCFAutoCADWaitTillKillTimer() As Integer

        Get
            ' 1 marks "unset": 45000 is written as a DWORD and cached, while the setter writes a
            ' string, so the key's registry type depends on which path wrote it last.
            If _WCFAutoCADWaitTillKillTimer = 1 Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WCFAutoCADWaitTillKillTimer", 45000)
                _WCFAutoCADWaitTillKillTimer = 45000
            End If
            Return _WCFAutoCADWaitTillKillTimer
        End Get
        Set(value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WCFAutoCADWaitTillKillTimer", value.ToString)
            _WCFAutoCADWaitTillKillTimer = value
        End Set
    End Property
    Public Property GetIntervalTimer() As Integer
        Get
            If _getIntervalTimer = 0 Then
                ' The registry value name is WCFHostStartDelay, not the property's name; 0 means
                ' "not loaded" and triggers a read with default "1000".
                _getIntervalTimer = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WCFHostStartDelay", "1000")
            End If
            Return _getIntervalTimer
        End Get
        Set(value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WCFHostStartDelay", value)
            _getIntervalTimer = value
        End Set
    End Property
    Public Property FirstTimeStartingUp() As Boolean
        Get
            Dim myReturn As Boolean = False
            ' 99 marks "unset": the getter returns True and writes DWORD 1 but leaves the field at
            ' 99, so every read rewrites the value until the setter stores 0 or 1. Any other
            ' number reads as False.
            If _FirstTimeStartingUp = 99 Then 'set the default
                myReturn = True
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FirstTimeStartingUp", 1)
            ElseIf _FirstTimeStartingUp = 0 Then
                myReturn = False
            ElseIf _FirstTimeStartingUp = 1 Then
                myReturn = True
            Else
                myReturn = False
            End If
            Return myReturn
        End Get
        Set(value As Boolean)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FirstTimeStartingUp", 1)
                _FirstTimeStartingUp = 1
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FirstTimeStartingUp", 0)
                _FirstTimeStartingUp = 0
            End If
        End Set
    End Property
    Public Property JobRunRetriesForLoadDeckQuiescent() As Integer
        Get
            Return _JobRunRetriesForLoadDeckQuiescent
        End Get
        Set(value As Integer)
            ' Stored as a string through ToString, unlike JobRunStartDelay's DWORD.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobRunRetriesForLoadDeckQuiescent", value.ToString)
            _JobRunRetriesForLoadDeckQuiescent = value
        End Set
    End Property
    Public Property AutoCADViewWindowWidth As Integer
        Get
            ' The AutoCAD view window size, main window state and SDI are in-memory only; nothing
            ' here writes them to the registry.
            Return _AutoCADViewWindowWidth
        End Get
        Set(value As Integer)
            _AutoCADViewWindowWidth = value
        End Set
    End Property
    Public Property AutoCADViewWindowHeight As Integer
        Get
            Return _AutoCADViewWindowHeight
        End Get
        Set(value As Integer)
            _AutoCADViewWindowHeight = value
        End Set
    End Property
    Public Property AutoCADMainWindowState As Integer
        Get
            Return _AutoCADMainWindowState
        End Get
        Set(value As Integer)
            _AutoCADMainWindowState = value
        End Set
    End Property
    Public Property SDI As Integer
        Get
            Return _SDI
        End Get
        Set(value As Integer)
            _SDI = value
        End Set
    End Property
    Public Property SecondaryLabels As Boolean
        Get

            ' This flag and SecondaryLabelPrinter live under the InstalledSecondShifts subkey.
            ' Once the field holds a value, only "1" reads as True.
            Dim myReturn As Boolean = False
            If _SecondaryLabels = "" Then 'set the default'
                ' The default is chosen from DorlaLixCustomLabel as it stands at the first read.
                ' It is then written to the registry, so that first answer becomes the stored
                ' value for later sessions.
                If Me.DorlaLixCustomLabel Then
                    _SecondaryLabels = "1"
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabels", "1")
                    myReturn = True
                Else
                    _SecondaryLabels = "0"
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabels", "0")
                    myReturn = False
                End If

            ElseIf _SecondaryLabels = "0" Then
                myReturn = False
            ElseIf _SecondaryLabels = "1" Then
                myReturn = True
            Else
                myReturn = False
            End If
            Return myReturn


        End Get
        Set(value As Boolean)
            If value Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabels", "1")
                _SecondaryLabels = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabels", "0")
                _SecondaryLabels = "0"
            End If
        End Set
    End Property
    Public Property SecondaryLabelPrinter As String
        Get
            Return _SecondaryLabelPrinter
        End Get
        Set(value As String)
            ' The cache is assigned before the registry write, so a Nothing value updates the
            ' field and then throws ArgumentNullException from SetValue; ACAD1 and ACAD2 follow
            ' the same order.
            _SecondaryLabelPrinter = value
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabelPrinter", value)
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore and no registry write, so this flag lasts only for the life of the object.
    ''' </summary>
    <XmlIgnore()>
    Public Property LockReported() As Boolean  'to turn off processing during developement and other testing times
        Get
            Return _LockReported
        End Get
        Set(value As Boolean)
            _LockReported = value
        End Set
    End Property
    Public ReadOnly Property SessionGUID As String
        Get
            'we need a ID to attempt to prevent more than one instance of Tiara51 simuntaously accessing same database tables
            If _SessionGUID = "" Then
                ' Created once per object on the first read as a braced D-format GUID: 36
                ' characters plus two braces gives 38. Later reads return the same string.
                _SessionGUID = "{" & System.Guid.NewGuid.ToString & "}"
            End If
            Return _SessionGUID
        End Get

    End Property
    Public ReadOnly Property DorlaLixCustomLabel As Boolean
        Get
            ' Compared against a fixed GUID literal, and Option Compare Text makes the match
            ' case-insensitive. The getter only reads the field, which must be set elsewhere.
            If _DorlaLixCustomLabel = "{3ca53f46-78ab-4d22-a229-7e5ea2863951}" Then
                Return True
            Else
                Return False
            End If
        End Get

    End Property
    Public Property MaterialDBColumnLayout() As String
        Get
            Return _MaterialDBColumnLayout
        End Get
        Set(value As String)
            ' Held in memory and XML-serialized, with no registry write.
            _MaterialDBColumnLayout = value
        End Set
    End Property
    ''' <summary>
    ''' XmlIgnore keeps ACAD1 and ACAD2 out of serialization, so only the registry keeps them
    ''' between sessions.
    ''' </summary>
    <XmlIgnore()>
    Public Property ACAD1() As String
        Get
            Return _ACAD1
        End Get
        Set(value As String)
            _ACAD1 = value
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD1", value)
        End Set
    End Property
    <XmlIgnore()>
    Public Property ACAD2() As String
        Get
            Return _ACAD2
        End Get
        Set(value As String)
            _ACAD2 = value
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD2", value)
        End Set
    End Property
End Class
