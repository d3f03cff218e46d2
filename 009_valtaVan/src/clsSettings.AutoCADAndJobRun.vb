' Exposes the settings for the drawing host and for job runs as properties of clsSettings. Most
' properties pair a private field with a value under the application's key in HKEY_CURRENT_USER.
' Getters use one of three strategies: some re-read the registry on every call; some load or write
' a default once, when the field holds a marker such as empty text, 0, -1, 1, 9 or 99; and the
' rest return only the field, so they report whatever last assigned it. Registry.SetValue picks
' the stored kind from the .NET type, so Integer arguments become DWORDs while String, Single and
' ToString results become text. XmlSerializer reads each public read-write property that lacks
' XmlIgnore, so serializing runs these getters with their registry writes, and deserializing runs
' the setters, which write the registry as well.
Imports System.Runtime.CompilerServices
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports rc2014.JobData
Imports rcGlobalExceptionHandler.clsExceptions


Partial Public Class clsSettings
Implements INotifyPropertyChanged


    ''' <summary>
    ''' Reads the registry on every get, using "0" when the value name is missing, and caches the
    ''' text in the field. Only "1" reads True. The setter writes "1" or "0" as text, which matches
    ''' what the getter tests, so a set is visible on the next get.
    ''' </summary>
    Public Property LegacyTXT() As Boolean

        Get
            Dim rReturn As Boolean = False

            ' Registry.GetValue returns Nothing when the key itself is absent. Compared with "1",
            ' Nothing behaves as empty text in VB, so a missing key reads False, just as a missing
            ' value name does.
            _LegacyTXT = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyTXT", "0")
            If _LegacyTXT = "1" Then
                rReturn = True
            Else
                rReturn = False
            End If

            Return rReturn

        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyTXT", "1")
                _LegacyTXT = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyTXT", "0")
                _LegacyTXT = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Works the same way as LegacyTXT, under the LegacyReporting value name: the registry is read
    ''' on each get, the default is "0", and only "1" means True.
    ''' </summary>
    Public Property LegacyReporting() As Boolean

        Get
            Dim rReturn As Boolean = False

            _LegacyReporting = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyReporting", "0")
            If _LegacyReporting = "1" Then
                rReturn = True
            Else
                rReturn = False
            End If

            Return rReturn

        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyReporting", "1")
                _LegacyReporting = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LegacyReporting", "0")
                _LegacyReporting = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Re-read from the registry on every get, with empty text as the default. The setter stores
    ''' the string unchanged, so setting empty text gives the same result as a missing value.
    ''' </summary>
    Public Property TiaraSecondShiftReporting() As String
        Get
            _TiaraSecondShiftReporting = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "TiaraSecondShiftReporting", "")

            Return _TiaraSecondShiftReporting
        End Get
        Set(value As String)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "TiaraSecondShiftReporting", value)
            _TiaraSecondShiftReporting = value
        End Set
    End Property


    ''' <summary>
    ''' CallerMemberName makes the compiler pass the caller's name when no argument is given. A call
    ''' of NotifyPropertyChanged() from inside WMFWidth's setter therefore raises PropertyChanged
    ''' with "WMFWidth".
    ''' </summary>
    Private Sub NotifyPropertyChanged(<CallerMemberName> Optional ByVal propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    'Database settings

    <XmlIgnore()>
    Public Property DatabaseSettings() As DatabaseSettings
        Get
            Return _DatabaseSettings
        End Get
        Set(value As DatabaseSettings)
            _DatabaseSettings = value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps this object, and DatabaseSettings, WCFSettings and
    ''' AlternativeNestEngineSettings as well, out of XML output. FileAndFolderSettings carries no
    ''' such attribute, so it is serialized together with its nested public members.
    ''' </summary>
    <XmlIgnore()>
    Public Property CommandCenterSettings() As CommandCenterSettings
        Get
            Return _CommandCenterSettings
        End Get
        Set(value As CommandCenterSettings)
            _CommandCenterSettings = value
        End Set
    End Property

    <XmlIgnore()>
    Public Property WCFSettings() As WCFSettings
        Get
            Return _WCFSettings
        End Get
        Set(value As WCFSettings)
            _WCFSettings = value
        End Set
    End Property


    Public Property FileAndFolderSettings() As FileAndFolderSettings
        Get
            Return _FileAndFolderSettings
        End Get
        Set(value As FileAndFolderSettings)
            _FileAndFolderSettings = value
        End Set
    End Property


    <XmlIgnore()>
    Public Property AlternativeNestEngineSettings() As AlternativeNestEngineSettings
        Get
            Return _AlternativeNestEngineSettings
        End Get
        Set(value As AlternativeNestEngineSettings)
            _AlternativeNestEngineSettings = value
        End Set
    End Property

    ''' <summary>
    ''' The getter reads only the field and never the registry, and only "1" reads True. The setter
    ''' writes the registry and the field together, so later gets in the same session reflect the
    ''' set.
    ''' </summary>
    Public Property DynamicProxyEnabled() As Boolean
        Get
            Dim rReturn As Boolean = False

            If _DynamicProxyEnabled = "1" Then
                rReturn = True
            Else
                rReturn = False
            End If

            Return rReturn
        End Get
        Set(value As Boolean)
            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DynamicProxyEnabled", "1")
                _DynamicProxyEnabled = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DynamicProxyEnabled", "0")
                _DynamicProxyEnabled = "0"
            End If

        End Set
    End Property

    ''' <summary>
    ''' A Single passed to Registry.SetValue is stored as text from ToString under the ToolTips
    ''' subkey. For example, 1.5 is stored as "1.5", with the decimal separator of the current
    ''' culture. The getter returns only the field.
    ''' </summary>
    Public Property ToolTipMaterialDataScreenDuration() As Single
        Get
            Return _ToolTipMaterialDataScreenDuration
        End Get
        Set(value As Single)
            _ToolTipMaterialDataScreenDuration = value
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenDuration", value)
        End Set
    End Property

    ''' <summary>
    ''' Stored the same way as ToolTipMaterialDataScreenDuration: a text value under the ToolTips
    ''' subkey, with the getter reading only the field.
    ''' </summary>
    Public Property ToolTipMaterialDataScreenDelay() As Single
        Get
            Return _ToolTipMaterialDataScreenDelay
        End Get
        Set(value As Single)
            _ToolTipMaterialDataScreenDelay = value
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenDelay", value)
        End Set
    End Property

    ''' <summary>
    ''' "1" reads True. "0", empty text and any other value read False. The setter writes "1" or "0"
    ''' text to the ToolTips subkey.
    ''' </summary>
    Public Property ToolTipMaterialDataScreenStatus() As Boolean
        Get
            Dim rReturn As Boolean
            If _ToolTipMaterialDataScreenStatus = "0" Then
                rReturn = False
            ElseIf _ToolTipMaterialDataScreenStatus = "1" Then
                rReturn = True
            Else
                rReturn = False
            End If
            Return rReturn
        End Get
        Set(value As Boolean)

            If value = True Then
                _ToolTipMaterialDataScreenStatus = 1
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenStatus", "1")
            Else
                _ToolTipMaterialDataScreenStatus = 0
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\ToolTips", "ToolTipMaterialDataScreenStatus", "0")
            End If
        End Set
    End Property


    ''' <summary>
    ''' The getter reports True whatever was set. The setter still records the choice in the
    ''' registry as "1" or "0" and in the field.
    ''' </summary>
    Public Property SkipCropAndTrim() As Boolean
        Get
            Return True

        End Get
        Set(value As Boolean)

            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipCropAndTrim", "1")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipCropAndTrim", "0")
            End If

            _SkipCropAndTrim = value

        End Set
    End Property

    ''' <summary>
    ''' The field is read as a number. 1 reads True, while 0, 9 and any other number read False.
    ''' </summary>
    Public Property SaveCutDrawingBeforeWMFOut() As Boolean
        Get
            Dim rReturn As Boolean = False

            ' 9 marks a value that is not yet set. The getter writes "0" to the registry but
            ' leaves the field at 9, so every get writes again until the setter moves the field to
            ' 0 or 1.
            If _SaveCutDrawingBeforeWMFOut = 9 Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SaveCutDrawingBeforeWMFOut", "0")
                rReturn = False
            ElseIf _SaveCutDrawingBeforeWMFOut = 0 Then
                rReturn = False
            ElseIf _SaveCutDrawingBeforeWMFOut = 1 Then
                rReturn = True
            Else
                rReturn = False
            End If

            Return rReturn
        End Get
        Set(value As Boolean)
            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SaveCutDrawingBeforeWMFOut", "1")
                _SaveCutDrawingBeforeWMFOut = 1
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SaveCutDrawingBeforeWMFOut", "0")
                _SaveCutDrawingBeforeWMFOut = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer argument is stored as a REG_DWORD, so 5 is stored as DWORD 5 rather than as the
    ''' text "5". The getter returns only the field.
    ''' </summary>
    Public Property WMFBorderBufferPercent() As Integer
        Get
            Return _WMFBorderBufferPercent
        End Get
        Set(value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFBorderBufferPercent", value)
            _WMFBorderBufferPercent = value
        End Set
    End Property

    'WMFACADScreenPercentage
    Public Property WMFACADScreenPercentageInX() As Integer
        Get
            Return _WMFACADScreenPercentageInX
        End Get
        Set(value As Integer)
            ' Stored as a DWORD in the same way as WMFBorderBufferPercent. The X and Y percentages
            ' are kept under separate value names and are set independently.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFACADScreenPercentageInX", value)
            _WMFACADScreenPercentageInX = value
        End Set
    End Property

    Public Property WMFACADScreenPercentageInY() As Integer
        Get
            Return _WMFACADScreenPercentageInY
        End Get
        Set(value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFACADScreenPercentageInY", value)
            _WMFACADScreenPercentageInY = value
        End Set
    End Property

    'WMFWidth
    Public Property WMFWidth() As Single
        Get
            Return _WMFWidth
        End Get
        Set(value As Single)
            ' A Single is stored as text through ToString, as are WMFHeight and the tooltip
            ' timings. The getter returns only the field.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFWidth", value)
            _WMFWidth = value
        End Set
    End Property

    'WMFHeight
    Public Property WMFHeight() As Single
        Get
            Return _WMFHeight
        End Get
        Set(value As Single)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WMFHeight", value)
            _WMFHeight = value
        End Set
    End Property

    'Startup Settings

    Public Property AutocadStartModeSetting() As String
        Get
            Return _AutocadStartModeSetting
        End Get
        Set(value As String)
            ' The string is written to the registry unchanged. The getter returns the field and
            ' never re-reads the registry.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutocadStartModeSetting", value)
            _AutocadStartModeSetting = value
        End Set
    End Property

    ''' <summary>
    ''' Only "1" reads True. "0", empty text and any other value read False. The setter updates the
    ''' field before it writes the registry.
    ''' </summary>
    Public Property SkipJobConditionCheck() As Boolean
        Get
            Dim rReturn As Boolean

            If _SkipJobConditionCheck = "0" Then
                rReturn = False
            ElseIf _SkipJobConditionCheck = "1" Then
                rReturn = True
            Else
                rReturn = False
            End If

            Return rReturn
        End Get
        Set(value As Boolean)
            If value = False Then
                _SkipJobConditionCheck = "0"
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipJobConditionCheck", "0")
            Else
                _SkipJobConditionCheck = "1"
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipJobConditionCheck", "1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only "1" reads True, and every other value reads False. The setter writes the same "1" or
    ''' "0" text to the registry that it stores in the field.
    ''' </summary>
    Public Property SkipAutoCADWindowSizeCheck() As Boolean
        Get
            Dim rReturn As Boolean

            If _SkipAutoCADWindowSizeCheck = "1" Then
                rReturn = True
            Else
                rReturn = False
            End If
            Return rReturn
        End Get
        Set(value As Boolean)
            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipAutoCADWindowSizeCheck", "1")
                _SkipAutoCADWindowSizeCheck = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SkipAutoCADWindowSizeCheck", "0")
                _SkipAutoCADWindowSizeCheck = "0"
            End If
        End Set
    End Property

    'AcadVersion
    <XmlIgnore()>
    Public Property AcadVersion() As Integer
        Get
            Return _AcadVersion
        End Get
        Set(value As Integer)
            ' Written as a DWORD under the value name "ACADVersion". XmlIgnore keeps the property
            ' out of XML, but every set still reaches the registry.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ACADVersion", value)
            _AcadVersion = value
        End Set
    End Property

    'AcadWidth
    ''' <summary>
    ''' Width and height are kept only in memory and are never written to the registry.
    ''' </summary>
    Public Property AcadWidth() As Single
        Get
            Return _AcadWidth
        End Get
        Set(value As Single)
            _AcadWidth = value
        End Set
    End Property

    'AcadHeight
    Public Property AcadHeight() As Single
        Get
            Return _AcadHeight
        End Get
        Set(value As Single)
            _AcadHeight = value
        End Set
    End Property

    'JobRunStartDelay
    Public Property JobRunStartDelay() As Integer
        Get
            Return _JobRunStartDelay
        End Get
        Set(value As Integer)
            ' Stored as a DWORD. The getter returns only the field.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobRunStartDelay", value)
            _JobRunStartDelay = value
        End Set
    End Property

    'AcadSettingsViewTraceWindow
    ''' <summary>
    ''' "True" and "1" read True; "False", "0" and any other text read False. The setter stores the
    ''' Boolean in the String field as "True" or "False". The registry value name is
    ''' AcadSettingsViewTraceWindow, not the property name.
    ''' </summary>
    Public Property ViewTraceWindow() As Boolean
        Get
            Dim rReturn As Boolean = False
            If _ViewTraceWindow.ToUpper = "TRUE" Then
                rReturn = True
            ElseIf _ViewTraceWindow = "1" Then
                rReturn = True
            ElseIf _ViewTraceWindow.ToUpper = "FALSE" Then
                rReturn = False
            ElseIf _ViewTraceWindow = "0" Then
                rReturn = False
            End If
            Return rReturn
        End Get
        Set(value As Boolean)
            _ViewTraceWindow = value
            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadSettingsViewTraceWindow", "True")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadSettingsViewTraceWindow", "False")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only empty text gets a default. Any non-empty field is returned through conversion without a
    ''' registry read.
    ''' </summary>
    Public Property ExportAllMaterialDuringJobRun() As Boolean
        Get
            Dim rReturn As Boolean

            ' On empty text the getter writes "0" to the registry and caches it, so only the first
            ' get writes. The inner test then finds "0" and returns False.
            If _ExportAllMaterialDuringJobRun = "" Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ExportAllMaterialDuringJobRun", "0")
                _ExportAllMaterialDuringJobRun = "0"
                If _ExportAllMaterialDuringJobRun = "0" Then
                    rReturn = False
                ElseIf _ExportAllMaterialDuringJobRun = "1" Then
                    rReturn = True
                Else
                    rReturn = False
                End If
            Else
                ' Uses VB's String-to-Boolean conversion: "1" and "True" give True, and "0" and
                ' "False" give False. The setter stores only "1" or "0".
                rReturn = _ExportAllMaterialDuringJobRun
            End If
            Return rReturn
        End Get
        Set(value As Boolean)
            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ExportAllMaterialDuringJobRun", "1")
                _ExportAllMaterialDuringJobRun = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ExportAllMaterialDuringJobRun", "0")
                _ExportAllMaterialDuringJobRun = "0"
            End If
        End Set
    End Property


    'AcadStatusMaximize
    ''' <summary>
    ''' An empty or unrecognised value falls to the last branch and reads as True. "True" and
    ''' "False" are matched without regard to case. The setter stores the Boolean in the String
    ''' field as "True" or "False" and writes that text to AcadStatusMaximize.
    ''' </summary>
    Public Property MaximizeAutoCAD() As Boolean
        Get
            Dim rReturn As Boolean

            If _MaximizeAutoCAD.ToUpper = "TRUE" Then
                rReturn = True
            ElseIf _MaximizeAutoCAD = "1" Then
                rReturn = True
            ElseIf _MaximizeAutoCAD.ToUpper = "FALSE" Then
                rReturn = False
            ElseIf _MaximizeAutoCAD = "0" Then
                rReturn = False
            Else
                'since it is enabled by default in the app.config we are going to need to
                'store this information into the registry, such that return values can be tested on
                rReturn = True
            End If

            Return rReturn
        End Get
        Set(value As Boolean)
            _MaximizeAutoCAD = value
            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadStatusMaximize", "True")
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadStatusMaximize", "False")
            End If
        End Set
    End Property

    'AcadNoHide
    ''' <summary>
    ''' The setter writes the registry and the field, and the getter reads only the field. An empty
    ''' field writes the "0" default again on every get, because the field itself stays empty.
    ''' </summary>
    Public Property AcadNoHide() As Boolean
        Get
            Dim rReturn As Boolean

            If _AcadNoHide = "1" Then
                rReturn = True
            ElseIf _AcadNoHide = "" Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadNoHide", "0")
                rReturn = False
            Else
                rReturn = False
            End If
            Return rReturn
        End Get
        Set(value As Boolean)
            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadNoHide", "1")
                _AcadNoHide = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AcadNoHide", "0")
                _AcadNoHide = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' -1 marks a value that was not loaded. The first get replaces it with 250, stored as text,
    ''' and caches it, so later gets do not write. The setter also stores text, so this value keeps
    ''' one registry kind.
    ''' </summary>
    Public Property FileIOSleepInterval() As Integer
        Get

            'lets go ahead and set the registry default, now
            If _FileIOSleepInterval = -1 Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FileIOSleepInterval", "250")
                _FileIOSleepInterval = 250
            End If

            Return _FileIOSleepInterval
        End Get
        Set(value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FileIOSleepInterval", value.ToString)
            _FileIOSleepInterval = value
        End Set
    End Property


    ''' <summary>
    ''' Stored as a DWORD. The getter returns only the field.
    ''' </summary>
    Public Property LspQuitDelay() As Integer
        Get
            Return _LspQuitDelay
        End Get
        Set(value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LspQuitDelay", value)
            _LspQuitDelay = value
        End Set
    End Property

    ''' <summary>
    ''' Re-read on every get, with "12000" as the default, and converted to Integer when assigned to
    ''' the field. The setter's DWORD is what the next get reads back.
    ''' </summary>
    Public Property BatchJobInterval() As Integer
        Get

            _BatchJobInterval = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "BatchJobInterval", "12000")

            Return _BatchJobInterval

        End Get
        Set(value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "BatchJobInterval", value)
            _BatchJobInterval = value
        End Set
    End Property

    ''' <summary>
    ''' An empty field makes the getter load AutoKillAutoCAD from the registry once; a missing value
    ''' reads as True. Only "0" means False; any other text means True. The setter writes both the
    ''' registry and the field, so later sets show in what the getter returns.
    ''' </summary>
    Public Property AutoKillAutoCAD() As Boolean
        Get
            Dim rReturn As Boolean

            If _AutoKillAutoCAD.Length = 0 Then
                _AutoKillAutoCAD = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoKillAutoCAD", "")

                If _AutoKillAutoCAD.Length = 0 Then
                    rReturn = True
                ElseIf _AutoKillAutoCAD = "0" Then
                    rReturn = False
                Else
                    rReturn = True
                End If
            Else
                If _AutoKillAutoCAD = "0" Then
                    rReturn = False
                Else
                    rReturn = True
                End If
            End If

            Return rReturn

        End Get
        Set(value As Boolean)
            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoKillAutoCAD", "1")
                _AutoKillAutoCAD = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutoKillAutoCAD", "0")
                _AutoKillAutoCAD = "0"
            End If

        End Set
    End Property

    'DebuggerStatus
    ''' <summary>
    ''' The getter re-reads DebuggerStatus on every call and overwrites the field. A value given to
    ''' the setter lasts only until the next get. Only "1" means on.
    ''' </summary>
    Public Property DeBuggerOn() As Boolean

        Get
            Dim s As String
            s = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "DebuggerStatus", "0")
            If s = "1" Then
                _DebuggerOn = True
            Else
                _DebuggerOn = False
            End If
            Return _DebuggerOn

        End Get
        Set(value As Boolean)
            _DebuggerOn = value
        End Set
    End Property

    ''' <summary>
    ''' Re-read on every get. A missing value reads as empty text and gives True, and only "0" gives
    ''' False. It has no setter and is read-only, so XmlSerializer skips it.
    ''' </summary>
    Public ReadOnly Property LspKillAutoCAD() As Boolean
        Get
            Dim sKill As String

            sKill = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LspKillAutoCAD", "")

            If sKill.Length = 0 Then
                _LspKillAutoCAD = True
            ElseIf sKill = "0" Then
                _LspKillAutoCAD = False
            Else
                _LspKillAutoCAD = True 'For now, default should be true
            End If


            Return Me._LspKillAutoCAD

        End Get
    End Property


    'AutoCADWaitTillKillTimer
    Public Property AutoCADWaitTillKillTimer() As Integer
        Get
            ' 0 means not loaded. The getter loads the registry value, or "3000" when the value is
            ' missing. A stored 0 leaves the field at 0, so every get reads the registry again.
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

    ''' <summary>
    ''' 1 is the marker here. The getter replaces it with 45000, written as a DWORD, and caches it.
    ''' The setter writes text, so the registry kind depends on which path wrote last.
    ''' </summary>
    Public Property WCFAutoCADWaitTillKillTimer() As Integer
        Get
            'AutoCADWaitTillKillTimer - previously this is what we had set, but this wasn't enough time when we
            'clicked exit at the wcf host
            'We would see a force quit, as the wait time was set to three seconds, we basically were waiting three seconds,
            'times how many AutoCAD windows were open - forcing the exit each time.
            'Really, when you exit the software, you want to exit all AutoCAD Windows

            If _WCFAutoCADWaitTillKillTimer = 1 Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", _
                                                  "WCFAutoCADWaitTillKillTimer", 45000)
                _WCFAutoCADWaitTillKillTimer = 45000
            End If

            Return _WCFAutoCADWaitTillKillTimer
        End Get
        Set(value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", _
                                              "WCFAutoCADWaitTillKillTimer", value.ToString)
            _WCFAutoCADWaitTillKillTimer = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the value name "WCFHostStartDelay", not the property name. A field of 0
    ''' triggers a load with "1000" as the default, and a stored 0 is re-read on every get.
    ''' </summary>
    Public Property GetIntervalTimer() As Integer
        Get
            If _getIntervalTimer = 0 Then
                _getIntervalTimer = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WCFHostStartDelay", "1000")
            End If

            Return _getIntervalTimer
        End Get
        Set(value As Integer)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "WCFHostStartDelay", value)
            _getIntervalTimer = value
        End Set
    End Property

    ''' <summary>
    ''' 99 marks a first run. The getter writes 1 to the registry, as a DWORD, and reports True, but
    ''' leaves the field at 99, so each get writes again. 1 reads True; 0 and any other number read
    ''' False. The setter writes both the registry and the field.
    ''' </summary>
    Public Property FirstTimeStartingUp() As Boolean
        Get
            Dim rValue As Boolean = False
            If _FirstTimeStartingUp = 99 Then
                rValue = True
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FirstTimeStartingUp", 1)
            ElseIf _FirstTimeStartingUp = 0 Then
                rValue = False
            ElseIf _FirstTimeStartingUp = 1 Then
                rValue = True
            Else
                rValue = False
            End If
            Return rValue
        End Get
        Set(value As Boolean)
            If value = True Then
                ' The setter writes 1 or 0 as a DWORD, so either one takes the field off the 99
                ' marker and stops the getter's repeated writes.
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FirstTimeStartingUp", 1)
                _FirstTimeStartingUp = 1
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "FirstTimeStartingUp", 0)
                _FirstTimeStartingUp = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter writes the registry and the field. The getter returns the field.
    ''' </summary>
    Public Property JobRunRetriesForLoadDeckQuiescent() As Integer
        Get
            Return _JobRunRetriesForLoadDeckQuiescent
        End Get
        Set(value As Integer)
            ' Stored as text through ToString, not as a DWORD like the other Integer settings.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "JobRunRetriesForLoadDeckQuiescent", value.ToString)
            _JobRunRetriesForLoadDeckQuiescent = value
        End Set

    End Property

    ''' <summary>
    ''' AutoCADViewWindowWidth, AutoCADViewWindowHeight, AutoCADMainWindowState and SDI live only in
    ''' their fields. They never touch the registry, and they lack XmlIgnore, so XmlSerializer
    ''' writes them.
    ''' </summary>
    Public Property AutoCADViewWindowWidth() As Integer
        Get
            Return _AutoCADViewWindowWidth
        End Get
        Set(value As Integer)
            _AutoCADViewWindowWidth = value
        End Set
    End Property

    Public Property AutoCADViewWindowHeight() As Integer
        Get
            Return _AutoCADViewWindowHeight
        End Get
        Set(value As Integer)
            _AutoCADViewWindowHeight = value
        End Set
    End Property

    Public Property AutoCADMainWindowState() As Integer
        Get
            Return _AutoCADMainWindowState
        End Get
        Set(value As Integer)
            _AutoCADMainWindowState = value
        End Set
    End Property

    Public Property SDI() As Integer
        Get
            Return _SDI
        End Get
        Set(value As Integer)
            _SDI = value
        End Set
    End Property

    'DorlaLixCustomLabel
    Public Property SecondaryLabels() As Boolean
        Get
            Dim rReturn As Boolean
            ' An empty field takes its default from DorlaLixCustomLabel. That default is written
            ' under the InstalledSecondShifts subkey and cached in the field, so only the first
            ' get writes it.
            If _SecondaryLabels = "" Then
                ' DorlaLixCustomLabel gives the default when the field is empty. For example, when
                ' it returns True, the field becomes "1", "1" is written under
                ' InstalledSecondShifts, and the get returns True.
                If DorlaLixCustomLabel Then
                    _SecondaryLabels = "1"
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabels", "1")
                    rReturn = True
                Else
                    _SecondaryLabels = "0"
                    Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabels", "0")
                    rReturn = False
                End If
            ElseIf _SecondaryLabels = "0" Then
                rReturn = False
            ElseIf _SecondaryLabels = "1" Then
                rReturn = True
            Else
                rReturn = False
            End If
            Return rReturn
        End Get
        Set(value As Boolean)
            ' Writes under the InstalledSecondShifts subkey, the same place as the getter's
            ' default, so the registry and the field hold the same "1" or "0".
            If value = True Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabels", "1")
                _SecondaryLabels = "1"
            Else
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabels", "0")
                _SecondaryLabels = "0"
            End If
        End Set
    End Property

    'DorlaLixCustomLabelPrinter
    Public Property SecondaryLabelPrinter() As String
        Get
            ' The getter returns only the field. The setter updates the field first and then
            ' writes the text under the InstalledSecondShifts subkey.
            Return _SecondaryLabelPrinter
        End Get
        Set(value As String)
            _SecondaryLabelPrinter = value
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\InstalledSecondShifts", "SecondaryLabelPrinter", value)
        End Set
    End Property

    'LockReported
    ''' <summary>
    ''' Kept in memory only and left out of XML serialization.
    ''' </summary>
    <XmlIgnore()>
    Public Property LockReported() As Boolean
        Get
            Return _LockReported
        End Get
        Set(value As Boolean)
            _LockReported = value
        End Set

    End Property

    'SessionGUID
    Public ReadOnly Property SessionGUID() As String
        Get
            ' Created lazily on the first get and then kept for the life of the object.
            ' Guid.ToString gives 36 characters with hyphens, so the result is 38 characters with
            ' braces. It is read-only, so it is never persisted or serialized.
            If _SessionGUID = "" Then
                _SessionGUID = "{" & Guid.NewGuid.ToString & "}"
            End If
            Return _SessionGUID
        End Get
    End Property

    'DorlaLixCustomLabel
    Public ReadOnly Property DorlaLixCustomLabel() As Boolean
        Get
            Dim rReturn As Boolean
            'Is this machine part of the cluster?
            If _DorlaLixCustomLabel = "{3ca53f46-78ab-4d22-a229-7e5ea2863951}" Then
                rReturn = True
            Else
                rReturn = False
            End If

            Return rReturn
        End Get

    End Property

    'MaterialDBColumnLayout
    Public Property MaterialDBColumnLayout() As String
        Get
            ' Held only in the field and never written to the registry. It lacks XmlIgnore, so it
            ' travels through XML serialization.
            Return _MaterialDBColumnLayout
        End Get
        Set(value As String)
            _MaterialDBColumnLayout = value
        End Set
    End Property

    'Desktop Test Environment
    ''' <summary>
    ''' Left out of XML serialization, but every set is still written to the registry.
    ''' </summary>
    <XmlIgnore()>
    Public Property ACAD1 As String
        Get
            Return _ACAD1
        End Get
        Set(value As String)
            _ACAD1 = value
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD1", value)
        End Set

    End Property

    ''' <summary>
    ''' Mirrors ACAD1 under the value name ACAD2: it is left out of XML, the field is updated first,
    ''' and then the string is written to the registry.
    ''' </summary>
    <XmlIgnore()>
    Public Property ACAD2 As String
        Get
            Return _ACAD2
        End Get
        Set(value As String)
            _ACAD2 = value
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD2", value)
        End Set
    End Property

End Class
