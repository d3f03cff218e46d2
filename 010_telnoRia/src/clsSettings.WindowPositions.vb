' Keeps user preferences in two places at once: private backing fields and values under
' HKEY_CURRENT_USER, split between the application key and its Automation subkey. Most setters
' update the field and then write the registry at once, while most getters return only the cached
' field and never reread the registry, so a read reflects whatever was last assigned to that
' field. AutocadFileNames and StartupDrawing instead read the registry on every get. On/off flags
' are kept as the strings "0" and "1", and window geometry as integers. Only some setters raise
' PropertyChanged through NotifyPropertyChanged for data binding.
Option Compare Text
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Microsoft.Win32

Partial Public Class clsSettings
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' XmlIgnore keeps this value out of XmlSerializer output. The setter writes the string to the
    ''' application key rather than the Automation subkey, and the getter returns only the cached
    ''' field.
    ''' </summary>
    <XmlIgnore>
    Public Property ACAD3 As String
        Get
            Return _ACAD3
        End Get
        Set(ByVal value As String)
            _ACAD3 = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD3", value)
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds the list of AutoCAD executable names from one comma-separated registry string each
    ''' time it is read, seeding a two-name default when nothing usable is stored.
    ''' </summary>
    Public Property AutocadFileNames As List(Of String)
        Get
            ' The "0" default covers a missing value name, because GetValue returns the supplied
            ' default in that case. When the whole key is missing GetValue returns Nothing
            ' instead, so the test below checks for both cases.
            Dim tempList As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutocadFileNames", "0")
            If tempList Is Nothing OrElse tempList = "0" Then
                ' Writes the default list and then reads it back, so tempList always comes from
                ' the registry path. On a fresh profile, for example, the value becomes
                ' "acad.exe,acadm.exe" and the split below yields two entries.
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutocadFileNames", "acad.exe,acadm.exe")
                tempList = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutocadFileNames", "0")
            End If
            ' Clears and refills the same list instance instead of creating a new one. A reference
            ' a caller kept from an earlier read is therefore rewritten in place by every later
            ' read.
            _AutocadFileNames.Clear()
            ' Empty entries are kept and nothing is trimmed. "acad.exe,,acadm.exe" gives three
            ' entries with an empty middle one, and "acad.exe, acadm.exe" keeps the leading space
            ' on the second name.
            For Each itm In tempList.Split(",", StringSplitOptions.None)
                _AutocadFileNames.Add(itm)
            Next
            Return _AutocadFileNames
        End Get
        Set(ByVal value As List(Of String))
        End Set
    End Property
    Public Property StartupDrawing As String
        Get
            ' Reads the registry on every get, so a change made outside the program shows up on
            ' the next read. When the value name is absent the result is "".
            _StartupDrawing = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "StartupDrawing", "")
            Return _StartupDrawing
        End Get
        Set(ByVal value As String)
            ' The registry is written before the field. If SetValue throws, the cached field keeps
            ' its previous value.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "StartupDrawing", value)
            _StartupDrawing = value
        End Set
    End Property
    ''' <summary>
    ''' Any value other than "0" counts as true here, including an empty one. The flag getters
    ''' further down are stricter and need exactly "1".
    ''' </summary>
    Public ReadOnly Property LoadStartupDWGbyCommandLine As Boolean
        Get
            Dim _temploadstartup As Boolean = False
            If _LoadStartupDWGbyCommandLine = "0" Then
                _temploadstartup = False
            Else
                _temploadstartup = True
            End If
            Return _temploadstartup
        End Get
    End Property
    Public ReadOnly Property AutoCADArguments As String
        Get
            ' "0" marks an unset value. It is replaced by the default argument string, and that
            ' string stays in the field so later reads skip this branch. Nothing is written to the
            ' registry, so the default is not persisted.
            If _AutoCADArguments = "0" Then
                _AutoCADArguments = "/product ACAD /language ""en-US"""
            End If

            Return _AutoCADArguments
        End Get
    End Property

    ''' <summary>
    ''' Declared without an As clause, so the property is typed Object. It returns the cached field
    ''' unchanged.
    ''' </summary>
    Public ReadOnly Property ApplicationManagerGUID
        Get
            Return _ApplicationManagerGUID
        End Get
    End Property
    ''' <summary>
    ''' Held only in memory. Unlike its neighbours, the setter writes nothing to the registry.
    ''' </summary>
    Public Property ShutDownFlag As String
        Get
            Return _ShutDownFlag
        End Get
        Set(ByVal value As String)
            _ShutDownFlag = value
        End Set
    End Property
    ''' <summary>
    ''' Flag convention used by every Boolean property below: the getter returns True only for "1",
    ''' and "0", empty or any other text gives False. This flag is stored under the application key,
    ''' not the Automation subkey.
    ''' </summary>
    Public Property OpenResultsFolderOnCompletion As Boolean
        Get
            If _OpenResultsFolderOnCompletion = "0" Then
                Return False
            ElseIf _OpenResultsFolderOnCompletion = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Field and registry receive the same "0" or "1", so the cached field and the stored
            ' value stay in step after each assignment.
            If value = False Then
                _OpenResultsFolderOnCompletion = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "OpenResultsFolderOnCompletion", "0")
            Else
                _OpenResultsFolderOnCompletion = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "OpenResultsFolderOnCompletion", "1")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Geometry convention used by every Integer property below: the field is set first, then the
    ''' Integer is written to the Automation subkey, where SetValue stores an Int32 as a DWORD.
    ''' Values are not range-checked, so a negative Left or Top, such as a window on a monitor left
    ''' of the primary one, is stored as given.
    ''' </summary>
    Public Property MaterialDataFormTop As Integer
        Get
            Return _MaterialDataFormTop
        End Get
        Set(ByVal value As Integer)
            _MaterialDataFormTop = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormTop", _MaterialDataFormTop)
        End Set
    End Property
    Public Property MaterialDataFormLeft As Integer
        Get
            Return _MaterialDataFormLeft
        End Get
        Set(ByVal value As Integer)
            _MaterialDataFormLeft = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormLeft", _MaterialDataFormLeft)
        End Set
    End Property
    Public Property MaterialDataFormWidth As Integer
        Get
            Return _MaterialDataFormWidth
        End Get
        Set(ByVal value As Integer)
            _MaterialDataFormWidth = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormWidth", _MaterialDataFormWidth)
        End Set
    End Property
    Public Property MaterialDataFormHeight As Integer
        Get
            Return _MaterialDataFormHeight
        End Get
        Set(ByVal value As Integer)
            _MaterialDataFormHeight = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormHeight", _MaterialDataFormHeight)
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other Maximized properties, this one is a plain Integer rather than a Boolean
    ''' over "0"/"1". Whatever number the caller passes is stored as a DWORD without being mapped.
    ''' </summary>
    Public Property MaterialDataFormMaximized As Integer
        Get
            Return _MaterialDataFormMaximized
        End Get
        Set(ByVal value As Integer)
            _MaterialDataFormMaximized = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormMaximized", _MaterialDataFormMaximized)
        End Set
    End Property
    ''' <summary>
    ''' The part screen geometry follows the same write-through pattern; the getters never consult
    ''' the registry.
    ''' </summary>
    Public Property PartScreenWidth As Integer
        Get
            Return _PartScreenWidth
        End Get
        Set(ByVal value As Integer)
            _PartScreenWidth = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenWidth", _PartScreenWidth)
        End Set
    End Property
    ''' <summary>
    ''' The lower-case h in the name is repeated in the registry value name. Windows registry value
    ''' names are case-insensitive, so the casing does not change which value is written.
    ''' </summary>
    Public Property PartScreenheight As Integer
        Get
            Return _PartScreenheight
        End Get
        Set(ByVal value As Integer)
            _PartScreenheight = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenheight", _PartScreenheight)
        End Set
    End Property
    Public Property PartScreenTop As Integer
        Get
            Return _PartScreenTop
        End Get
        Set(ByVal value As Integer)
            _PartScreenTop = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenTop", _PartScreenTop)
        End Set
    End Property
    Public Property PartScreenLeft As Integer
        Get
            Return _PartScreenLeft
        End Get
        Set(ByVal value As Integer)
            _PartScreenLeft = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenLeft", _PartScreenLeft)
        End Set
    End Property
    Public Property PartScreenMaximized As Integer
        Get
            Return _PartScreenMaximized
        End Get
        Set(ByVal value As Integer)
            _PartScreenMaximized = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenMaximized", _PartScreenMaximized)
        End Set
    End Property
    ''' <summary>
    ''' The label column width is persisted like the window geometry: it is written on every
    ''' assignment, so setting it repeatedly during a resize produces one registry write per change.
    ''' </summary>
    Public Property PartScreenLabelColumnWidth As Integer
        Get
            Return _PartScreenLabelColumnWidth
        End Get
        Set(ByVal value As Integer)
            _PartScreenLabelColumnWidth = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenLabelColumnWidth", _PartScreenLabelColumnWidth)
        End Set
    End Property
    ''' <summary>
    ''' Unlike the geometry properties, this setter ends by raising PropertyChanged, so controls
    ''' bound to it refresh.
    ''' </summary>
    Public Property PartPreviewOpenPart As Boolean
        Get
            If _PartPreviewOpenPart = "0" Then
                Return False
            ElseIf _PartPreviewOpenPart = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _PartPreviewOpenPart = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartPreviewOpenPart", "0")
            Else
                _PartPreviewOpenPart = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartPreviewOpenPart", "1")
            End If
            ' The notification comes after both the field and the registry are updated, so a
            ' handler that reads the property back sees the new value.
            NotifyPropertyChanged("PartPreviewOpenPart")
        End Set
    End Property
    ''' <summary>
    ''' Same "0"/"1" flag handling as above, also followed by a change notification for binding.
    ''' </summary>
    Public Property PreviewOff As Boolean
        Get
            If _PreviewOff = "0" Then
                Return False
            ElseIf _PreviewOff = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _PreviewOff = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PreviewOff", "0")
            Else
                _PreviewOff = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PreviewOff", "1")
            End If
            NotifyPropertyChanged("PreviewOff")
        End Set
    End Property
    ''' <summary>
    ''' The getter returns True only when the field equals "1".
    ''' </summary>
    Public Property PartPreviewBlackBackground As Boolean
        Get
            If _PartPreviewBlackBackground = "0" Then
                Return False
            ElseIf _PartPreviewBlackBackground = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _PartPreviewBlackBackground = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartPreviewBlackBackground", "0")
            Else
                _PartPreviewBlackBackground = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartPreviewBlackBackground", "1")
            End If
            ' Raises PropertyChanged after the registry write, like the other preview flags.
            NotifyPropertyChanged("PartPreviewBlackBackground")
        End Set
    End Property
    ''' <summary>
    ''' Supplies a sample drawings folder when no folder is set.
    ''' </summary>
    Public Property DefaultOpenPartFolder As String
        Get
            ' In Visual Basic a String holding Nothing compares equal to "", so an unset field is
            ' seeded here as well. The default is written to the registry before the field, so it
            ' persists from the first read.
            If _DefaultOpenPartFolder = "" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DefaultOpenPartFolder", "C:\Router-CIM\Automation\Samples\DWGS")
                _DefaultOpenPartFolder = "C:\Router-CIM\Automation\Samples\DWGS"
            End If
            Return _DefaultOpenPartFolder
        End Get
        Set(ByVal value As String)
            ' Any string is accepted, including "". Storing "" makes the next read reseed the
            ' sample folder path into both the registry and the field.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DefaultOpenPartFolder", value)
            _DefaultOpenPartFolder = value
        End Set
    End Property
    ''' <summary>
    ''' The DOIT editor window position and size use the same write-through pattern, with no change
    ''' notification.
    ''' </summary>
    Public Property DOITEditorHeight As Integer
        Get
            Return _DOITEditorHeight
        End Get
        Set(ByVal value As Integer)
            _DOITEditorHeight = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorHeight", _DOITEditorHeight)
        End Set
    End Property
    Public Property DOITEditorWidth As Integer
        Get
            Return _DOITEditorWidth
        End Get
        Set(ByVal value As Integer)
            _DOITEditorWidth = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorWidth", _DOITEditorWidth)
        End Set
    End Property
    Public Property DOITEditorTop As Integer
        Get
            Return _DOITEditorTop
        End Get
        Set(ByVal value As Integer)
            _DOITEditorTop = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorTop", _DOITEditorTop)
        End Set
    End Property
    Public Property DOITEditorLeft As Integer
        Get
            Return _DOITEditorLeft
        End Get
        Set(ByVal value As Integer)
            _DOITEditorLeft = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorLeft", _DOITEditorLeft)
        End Set
    End Property
    ''' <summary>
    ''' Stored as a "0"/"1" string rather than an integer, unlike the geometry values. Text other
    ''' than "1" reads as not maximized.
    ''' </summary>
    Public Property DOITEditorMaximized As Boolean
        Get
            If _DOITEditorMaximized = "0" Then
                Return False
            ElseIf _DOITEditorMaximized = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _DOITEditorMaximized = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorMaximized", "0")
            Else
                _DOITEditorMaximized = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorMaximized", "1")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The material database window geometry follows the same pattern: the field is updated, then a
    ''' DWORD is written under the Automation subkey.
    ''' </summary>
    Public Property MaterialDatabaseHeight As Integer
        Get
            Return _MaterialDatabaseHeight
        End Get
        Set(ByVal value As Integer)
            _MaterialDatabaseHeight = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseHeight", _MaterialDatabaseHeight)
        End Set
    End Property
    Public Property MaterialDatabaseWidth As Integer
        Get
            Return _MaterialDatabaseWidth
        End Get
        Set(ByVal value As Integer)
            _MaterialDatabaseWidth = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseWidth", _MaterialDatabaseWidth)
        End Set
    End Property
    Public Property MaterialDatabaseTop As Integer
        Get
            Return _MaterialDatabaseTop
        End Get
        Set(ByVal value As Integer)
            _MaterialDatabaseTop = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseTop", _MaterialDatabaseTop)
        End Set
    End Property
    Public Property MaterialDatabaseLeft As Integer
        Get
            Return _MaterialDatabaseLeft
        End Get
        Set(ByVal value As Integer)
            _MaterialDatabaseLeft = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseLeft", _MaterialDatabaseLeft)
        End Set
    End Property
    ''' <summary>
    ''' The maximized flag uses the string convention and raises no notification, so bound views are
    ''' not told when it changes.
    ''' </summary>
    Public Property MaterialDatabaseMaximized As Boolean
        Get
            If _MaterialDatabaseMaximized = "0" Then
                Return False
            ElseIf _MaterialDatabaseMaximized = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _MaterialDatabaseMaximized = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseMaximized", "0")
            Else
                _MaterialDatabaseMaximized = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseMaximized", "1")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The main screen geometry is persisted the same way. The getters only echo the fields, so the
    ''' registry matters only to whatever loads the fields.
    ''' </summary>
    Public Property MainScreenHeight As Integer
        Get
            Return _MainScreenHeight
        End Get
        Set(ByVal value As Integer)
            _MainScreenHeight = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenHeight", _MainScreenHeight)
        End Set
    End Property
    Public Property MainScreenWidth As Integer
        Get
            Return _MainScreenWidth
        End Get
        Set(ByVal value As Integer)
            _MainScreenWidth = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenWidth", _MainScreenWidth)
        End Set
    End Property
    Public Property MainScreenTop As Integer
        Get
            Return _MainScreenTop
        End Get
        Set(ByVal value As Integer)
            _MainScreenTop = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenTop", _MainScreenTop)
        End Set
    End Property
    Public Property MainScreenLeft As Integer
        Get
            Return _MainScreenLeft
        End Get
        Set(ByVal value As Integer)
            _MainScreenLeft = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenLeft", _MainScreenLeft)
        End Set
    End Property
    ''' <summary>
    ''' Same "0"/"1" flag mapping: any text other than "1" restores the main window as not
    ''' maximized.
    ''' </summary>
    Public Property MainScreenWindowMaximized As Boolean
        Get
            If _MainScreenWindowMaximized = "0" Then
                Return False
            ElseIf _MainScreenWindowMaximized = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _MainScreenWindowMaximized = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenWindowMaximized", "0")
            Else
                _MainScreenWindowMaximized = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenWindowMaximized", "1")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The system settings window geometry uses the same field-then-registry sequence.
    ''' </summary>
    Public Property SystemSettingsHeight As Integer
        Get
            Return _SystemSettingsHeight
        End Get
        Set(ByVal value As Integer)
            _SystemSettingsHeight = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsHeight", _SystemSettingsHeight)
        End Set
    End Property
    Public Property SystemSettingsWidth As Integer
        Get
            Return _SystemSettingsWidth
        End Get
        Set(ByVal value As Integer)
            _SystemSettingsWidth = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsWidth", _SystemSettingsWidth)
        End Set
    End Property
    Public Property SystemSettingsTop As Integer
        Get
            Return _SystemSettingsTop
        End Get
        Set(ByVal value As Integer)
            _SystemSettingsTop = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsTop", _SystemSettingsTop)
        End Set
    End Property
    Public Property SystemSettingsLeft As Integer
        Get
            Return _SystemSettingsLeft
        End Get
        Set(ByVal value As Integer)
            _SystemSettingsLeft = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsLeft", _SystemSettingsLeft)
        End Set
    End Property
    ''' <summary>
    ''' A string-backed flag without change notification, like the other maximized flags.
    ''' </summary>
    Public Property SystemSettingsMaximized As Boolean
        Get
            If _SystemSettingsMaximized = "0" Then
                Return False
            ElseIf _SystemSettingsMaximized = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _SystemSettingsMaximized = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsMaximized", "0")
            Else
                _SystemSettingsMaximized = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsMaximized", "1")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The database manager properties carry XmlIgnore, so XmlSerializer skips them and their only
    ''' persistence here is the registry write in each setter.
    ''' </summary>
    <XmlIgnore>
    Public Property DatabaseManagerHeight As Integer
        Get
            Return _DatabaseManagerHeight
        End Get
        Set(ByVal value As Integer)
            _DatabaseManagerHeight = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerHeight", _DatabaseManagerHeight)
        End Set
    End Property
    <XmlIgnore>
    Public Property DatabaseManagerWidth As Integer
        Get
            Return _DatabaseManagerWidth
        End Get
        Set(ByVal value As Integer)
            _DatabaseManagerWidth = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerWidth", _DatabaseManagerWidth)
        End Set
    End Property
    <XmlIgnore>
    Public Property DatabaseManagerTop As Integer
        Get
            Return _DatabaseManagerTop
        End Get
        Set(ByVal value As Integer)
            _DatabaseManagerTop = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation\", "DatabaseManagerTop", _DatabaseManagerTop)
        End Set
    End Property
    <XmlIgnore>
    Public Property DatabaseManagerLeft As Integer
        Get
            Return _DatabaseManagerLeft
        End Get
        Set(ByVal value As Integer)
            _DatabaseManagerLeft = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation\", "DatabaseManagerLeft", _DatabaseManagerLeft)
        End Set
    End Property
    ''' <summary>
    ''' Follows the same "0"/"1" mapping as the other flags and is excluded from XML serialization.
    ''' </summary>
    <XmlIgnore>
    Public Property DatabaseManagerMaximized As Boolean
        Get
            If _DatabaseManagerMaximized = "0" Then
                Return False
            ElseIf _DatabaseManagerMaximized = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _DatabaseManagerMaximized = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerMaximized", "0")
            Else
                _DatabaseManagerMaximized = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerMaximized", "1")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Raises PropertyChanged after storing, so a bound check box reflects changes made in code.
    ''' </summary>
    <XmlIgnore>
    Public Property CheckForUpdatesOnStartup As Boolean
        Get
            If _CheckForUpdatesOnStartup = "0" Then
                Return False
            ElseIf _CheckForUpdatesOnStartup = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _CheckForUpdatesOnStartup = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CheckForUpdatesOnStartup", "0")
            Else
                _CheckForUpdatesOnStartup = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CheckForUpdatesOnStartup", "1")
            End If
            NotifyPropertyChanged("CheckForUpdatesOnStartup")
        End Set
    End Property
    ''' <summary>
    ''' Unlike TokenDiag below, this flag raises no PropertyChanged, so a control bound to it does
    ''' not refresh when it is set in code.
    ''' </summary>
    <XmlIgnore>
    Public Property TempTokenDiag As Boolean
        Get
            If _TempTokenDiag = "0" Then
                Return False
            ElseIf _TempTokenDiag = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _TempTokenDiag = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TempTokenDiag", "0")
            Else
                _TempTokenDiag = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TempTokenDiag", "1")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same flag mapping as TempTokenDiag, but the setter notifies listeners after writing the
    ''' registry.
    ''' </summary>
    <XmlIgnore>
    Public Property TokenDiag As Boolean
        Get
            If _TokenDiag = "0" Then
                Return False
            ElseIf _TokenDiag = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _TokenDiag = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TokenDiag", "0")
            Else
                _TokenDiag = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TokenDiag", "1")
            End If
            NotifyPropertyChanged("TokenDiag")
        End Set
    End Property
    ''' <summary>
    ''' Carries no XmlIgnore, so XmlSerializer includes it. The getter reads only the cached "0"/"1"
    ''' field, and the setter writes both the field and the registry without raising a notification.
    ''' </summary>
    Public Property IsAutomation As Boolean
        Get
            If _IsAutomation = "0" Then
                Return False
            ElseIf _IsAutomation = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _IsAutomation = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "IsAutomation", "0")
            Else
                _IsAutomation = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "IsAutomation", "1")
            End If
        End Set
    End Property
End Class
