' Per-user settings are exposed as properties whose setters save each change to the Windows
' registry under HKEY_CURRENT_USER. A few values go in the root application key and the rest in an
' Automation subkey. Most getters just return a backing field and never re-read the registry, so
' they report whatever the field holds, which these setters keep in step with what they write.
' AutocadFileNames and StartupDrawing are the exceptions: they read the registry on every get.
' AutoCADArguments and DefaultOpenPartFolder fill in and cache a default when their field holds a
' marker value. Integers are written as numbers, booleans as the text "0" or "1", and only some
' flag setters raise NotifyPropertyChanged for bound views.
#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region " Imports Statements "

Imports Microsoft.Win32
Imports System.Collections.Generic

Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.IO

#End Region

Partial Public Class clsSettings
    Implements INotifyPropertyChanged


#Region " Private Members "


    'Previously, these values were being stored in app settings.  Ater conversion, WCF cannot access app settings

#End Region

#Region " Properties "
    ''' <summary>
    ''' XmlIgnore keeps this out of XmlSerializer output, so the field and the root application key
    ''' are the only places the executable name lives; the getter returns the field without touching
    ''' the registry.
    ''' </summary>
    <XmlIgnore()> _
    Public Property ACAD3() As String       'name of Autocad executable
        Get
            Return _ACAD3
        End Get
        Set(ByVal value As String)
            ' The field is assigned before the registry write, so if SetValue throws, memory
            ' already holds the new name while the stored value is unchanged.
            _ACAD3 = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ACAD3", value)
        End Set
    End Property

    ''' <summary>
    ''' The list is rebuilt from one comma-separated registry string on every read, so a change made
    ''' directly in the registry shows up on the next get without restarting.
    ''' </summary>
    Public Property AutocadFileNames() As List(Of String)
        Get
            ' GetValue returns the "0" default when the value name is absent, and that default
            ' marks the first read on this machine for this user.
            Dim sFileNames As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutocadFileNames", "0"))

            If sFileNames = "0" Then
                ' Seeds the registry with two comma-separated names and then reads them back, so
                ' the list is always built from what is actually stored rather than from the
                ' literal.
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutocadFileNames", "acad.exe,acadm.exe")
                sFileNames = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "AutocadFileNames", "0"))
            End If

            ' The same list instance is cleared and refilled on every get, so a caller keeping a
            ' reference from an earlier read sees its contents replaced by the next read.
            _AutocadFileNames.Clear()
            ' Split keeps empty and duplicate entries and does not trim spaces: a stored
            ' "a.exe,,b.exe," yields four items, two of them empty strings, and " b.exe" keeps its
            ' leading space.
            For Each item As String In sFileNames.Split(","c)
                _AutocadFileNames.Add(item)
            Next

            Return _AutocadFileNames
        End Get
        Set(ByVal value As List(Of String))
        End Set
    End Property


    '#########################################################################################
    Public Property StartupDrawing() As String
        Get
            ' Read fresh from the root application key on every get, with an empty-string default,
            ' so a missing value yields "" and the field only caches the latest read.
            _StartupDrawing = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "StartupDrawing", ""))
            Return _StartupDrawing
        End Get
        Set(ByVal value As String)
            ' The registry is written before the field here, so a failing write throws before the
            ' cached value changes and the two stay consistent.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "StartupDrawing", value)
            _StartupDrawing = value
        End Set
    End Property
    '#########################################################################################

    Public ReadOnly Property LoadStartupDWGbyCommandLine() As Boolean
        Get
            ' The field is treated as a text flag: only the exact string "0" gives False. Anything
            ' else gives True, including "1", "" and Nothing, because VB compares Nothing as "",
            ' which is not "0".
            Dim bLoadByCommandLine As Boolean = False

            If _LoadStartupDWGbyCommandLine = "0" Then
                bLoadByCommandLine = False
            Else
                bLoadByCommandLine = True
            End If

            Return bLoadByCommandLine
        End Get
    End Property

    Public ReadOnly Property AutoCADArguments() As String
        Get
            ' The "0" marker is replaced by a default argument string with a product switch and a
            ' language tag; Chr(34) puts double quotes around en-US. The result is stored back in
            ' the field, so later gets skip the check. Nothing here writes it to the registry, so
            ' the default lasts only for this instance.
            If _AutoCADArguments = "0" Then
                _AutoCADArguments = "/product ACAD /language " & Chr(34) & "en-US" & Chr(34)
            End If

            Return _AutoCADArguments
        End Get
    End Property

    ''' <summary>
    ''' Read-only and typed Object, so callers must cast the value themselves; nothing here assigns
    ''' it or writes it to the registry.
    ''' </summary>
    Public ReadOnly Property ApplicationManagerGUID() As Object
        Get
            Return _ApplicationManagerGUID
        End Get
    End Property

    ''' <summary>
    ''' Held only in memory: unlike most members, the setter neither saves to the registry nor
    ''' raises a change notification, so the value is lost when the instance goes away.
    ''' </summary>
    Public Property ShutDownFlag() As String
        Get
            Return _ShutDownFlag
        End Get
        Set(ByVal value As String)
            _ShutDownFlag = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the field as is; the setter writes to the root application key, not the
    ''' Automation subkey used by the window and preview settings.
    ''' </summary>
    Public Property OpenResultsFolderOnCompletion() As Boolean
        Get
            If _OpenResultsFolderOnCompletion = False Then
                Return False

            ElseIf _OpenResultsFolderOnCompletion = True Then
                Return True

            Else

                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Booleans are stored as the strings "0" and "1" (REG_SZ), not as numbers. The field
            ' is set first, so if the write throws, memory and registry disagree until the next
            ' successful set.
            If value = False Then
                _OpenResultsFolderOnCompletion = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "OpenResultsFolderOnCompletion", "0")
            Else
                _OpenResultsFolderOnCompletion = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "OpenResultsFolderOnCompletion", "1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Geometry setters pass an Int32, which Registry.SetValue stores as a DWORD in the Automation
    ''' subkey. The field is assigned and then that same field is written, so both hold the same
    ''' number after a successful call. Any Integer is accepted, including zero or negative values.
    ''' </summary>
    Public Property MaterialDataFormTop() As Integer
        Get
            Return _MaterialDataFormTop
        End Get
        Set(ByVal value As Integer)
            _MaterialDataFormTop = value
            ' Each assignment writes at once, so restoring a form by setting top, left, width and
            ' height separately costs four registry writes.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormTop", _MaterialDataFormTop)
        End Set
    End Property

    Public Property MaterialDataFormLeft() As Integer
        Get
            Return _MaterialDataFormLeft
        End Get
        Set(ByVal value As Integer)
            _MaterialDataFormLeft = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormLeft", _MaterialDataFormLeft)
        End Set
    End Property

    Public Property MaterialDataFormWidth() As Integer
        Get
            Return _MaterialDataFormWidth
        End Get
        Set(ByVal value As Integer)
            _MaterialDataFormWidth = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormWidth", _MaterialDataFormWidth)
        End Set
    End Property

    Public Property MaterialDataFormHeight() As Integer
        Get
            Return _MaterialDataFormHeight
        End Get
        Set(ByVal value As Integer)
            _MaterialDataFormHeight = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormHeight", _MaterialDataFormHeight)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the Boolean maximized flags elsewhere, this one is an Integer stored as a DWORD, so
    ''' code restoring the form must read a number here rather than a "0" or "1" string.
    ''' </summary>
    Public Property MaterialDataFormMaximized() As Integer
        Get
            Return _MaterialDataFormMaximized
        End Get
        Set(ByVal value As Integer)
            _MaterialDataFormMaximized = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDataFormMaximized", _MaterialDataFormMaximized)
        End Set
    End Property

    ''' <summary>
    ''' Part screen geometry follows the same field-then-DWORD order as the material data form, and
    ''' none of these setters raise a change notification.
    ''' </summary>
    Public Property PartScreenWidth() As Integer
        Get
            Return _PartScreenWidth
        End Get
        Set(ByVal value As Integer)
            _PartScreenWidth = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenWidth", _PartScreenWidth)
        End Set
    End Property

    Public Property PartScreenheight() As Integer
        Get
            Return _PartScreenheight
        End Get
        Set(ByVal value As Integer)
            _PartScreenheight = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenheight", _PartScreenheight)
        End Set
    End Property

    Public Property PartScreenTop() As Integer
        Get
            Return _PartScreenTop
        End Get
        Set(ByVal value As Integer)
            _PartScreenTop = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenTop", _PartScreenTop)
        End Set
    End Property

    Public Property PartScreenLeft() As Integer
        Get
            Return _PartScreenLeft
        End Get
        Set(ByVal value As Integer)
            _PartScreenLeft = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenLeft", _PartScreenLeft)
        End Set
    End Property

    Public Property PartScreenMaximized() As Integer
        Get
            Return _PartScreenMaximized
        End Get
        Set(ByVal value As Integer)
            _PartScreenMaximized = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenMaximized", _PartScreenMaximized)
        End Set
    End Property

    ''' <summary>
    ''' Saved as a DWORD like the window geometry; no range check is made, so a width of 0 is stored
    ''' and returned as 0.
    ''' </summary>
    Public Property PartScreenLabelColumnWidth() As Integer
        Get
            Return _PartScreenLabelColumnWidth
        End Get
        Set(ByVal value As Integer)
            _PartScreenLabelColumnWidth = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartScreenLabelColumnWidth", _PartScreenLabelColumnWidth)
        End Set
    End Property

    ''' <summary>
    ''' Stored as "0" or "1" text like the other flags, but this setter also raises
    ''' NotifyPropertyChanged so a bound preview option can refresh.
    ''' </summary>
    Public Property PartPreviewOpenPart() As Boolean
        Get
            If _PartPreviewOpenPart = False Then
                Return False

            ElseIf _PartPreviewOpenPart = True Then
                Return True

            Else

                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _PartPreviewOpenPart = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartPreviewOpenPart", "0")
            Else
                _PartPreviewOpenPart = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PartPreviewOpenPart", "1")
            End If
            ' Raised only after both the field and the registry are updated, so a handler that
            ' reads the property gets the new value. It fires on every assignment, even when the
            ' value is unchanged.
            NotifyPropertyChanged("PartPreviewOpenPart")
        End Set
    End Property

    ''' <summary>
    ''' Setting True writes "1" under the PreviewOff name in the Automation subkey and then
    ''' notifies, in the same order as PartPreviewOpenPart.
    ''' </summary>
    Public Property PreviewOff() As Boolean
        Get
            If _PreviewOff = False Then
                Return False

            ElseIf _PreviewOff = True Then
                Return True

            Else

                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _PreviewOff = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PreviewOff", "0")
            Else
                _PreviewOff = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PreviewOff", "1")
            End If
            NotifyPropertyChanged("PreviewOff")
        End Set
    End Property

    ''' <summary>
    ''' The background choice is saved as text and notifies listeners, in the same way as the other
    ''' two preview flags.
    ''' </summary>
    Public Property PartPreviewBlackBackground() As Boolean
        Get
            If _PartPreviewBlackBackground = False Then
                Return False
            ElseIf _PartPreviewBlackBackground = True Then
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
            NotifyPropertyChanged("PartPreviewBlackBackground")
        End Set
    End Property

    ''' <summary>
    ''' An empty field, or Nothing since VB compares it equal to "", makes the getter write a
    ''' default folder to the registry before caching it. The default is therefore saved on the
    ''' first read, even if no caller ever sets the property.
    ''' </summary>
    Public Property DefaultOpenPartFolder() As String
        Get
            If _DefaultOpenPartFolder = "" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DefaultOpenPartFolder", "C:\Router-CIM\Automation\Samples\DWGS")
                _DefaultOpenPartFolder = "C:\Router-CIM\Automation\Samples\DWGS"
            End If

            Return _DefaultOpenPartFolder
        End Get
        Set(ByVal value As String)
            ' Any string is stored as given, including an empty one. After setting "", the next
            ' get writes the default folder again and returns it.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DefaultOpenPartFolder", value)
            _DefaultOpenPartFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Editor geometry uses the field-then-DWORD pattern; the matching maximized flag below is a
    ''' Boolean kept as text, so the editor's settings mix two storage kinds.
    ''' </summary>
    Public Property DOITEditorHeight() As Integer
        Get
            Return _DOITEditorHeight
        End Get
        Set(ByVal value As Integer)
            _DOITEditorHeight = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorHeight", _DOITEditorHeight)
        End Set
    End Property

    Public Property DOITEditorWidth() As Integer
        Get
            Return _DOITEditorWidth
        End Get
        Set(ByVal value As Integer)
            _DOITEditorWidth = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorWidth", _DOITEditorWidth)
        End Set
    End Property

    Public Property DOITEditorTop() As Integer
        Get
            Return _DOITEditorTop
        End Get
        Set(ByVal value As Integer)
            _DOITEditorTop = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorTop", _DOITEditorTop)
        End Set
    End Property

    Public Property DOITEditorLeft() As Integer
        Get
            Return _DOITEditorLeft
        End Get
        Set(ByVal value As Integer)
            _DOITEditorLeft = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorLeft", _DOITEditorLeft)
        End Set
    End Property

    ''' <summary>
    ''' Editor maximized state is stored as "0" or "1" text and raises no notification, so bindings
    ''' are not told when it changes.
    ''' </summary>
    Public Property DOITEditorMaximized() As Boolean
        Get
            If _DOITEditorMaximized = False Then
                Return False

            ElseIf _DOITEditorMaximized = True Then
                Return True

            Else

                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _DOITEditorMaximized = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorMaximized", "0")
            Else
                _DOITEditorMaximized = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DOITEditorMaximized", "1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Material database window geometry is stored as DWORDs in the Automation subkey, under names
    ''' distinct from the MaterialDataForm values above.
    ''' </summary>
    Public Property MaterialDatabaseHeight() As Integer
        Get
            Return _MaterialDatabaseHeight
        End Get
        Set(ByVal value As Integer)
            _MaterialDatabaseHeight = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseHeight", _MaterialDatabaseHeight)
        End Set
    End Property

    Public Property MaterialDatabaseWidth() As Integer
        Get
            Return _MaterialDatabaseWidth
        End Get
        Set(ByVal value As Integer)
            _MaterialDatabaseWidth = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseWidth", _MaterialDatabaseWidth)
        End Set
    End Property

    Public Property MaterialDatabaseTop() As Integer
        Get
            Return _MaterialDatabaseTop
        End Get
        Set(ByVal value As Integer)
            _MaterialDatabaseTop = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseTop", _MaterialDatabaseTop)
        End Set
    End Property

    Public Property MaterialDatabaseLeft() As Integer
        Get
            Return _MaterialDatabaseLeft
        End Get
        Set(ByVal value As Integer)
            _MaterialDatabaseLeft = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseLeft", _MaterialDatabaseLeft)
        End Set
    End Property

    ''' <summary>
    ''' Stored as "0" or "1" text with no notification, matching the other window maximized flags.
    ''' </summary>
    Public Property MaterialDatabaseMaximized() As Boolean
        Get
            If _MaterialDatabaseMaximized = False Then
                Return False

            ElseIf _MaterialDatabaseMaximized = True Then
                Return True

            Else

                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _MaterialDatabaseMaximized = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseMaximized", "0")
            Else
                _MaterialDatabaseMaximized = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MaterialDatabaseMaximized", "1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Main screen geometry follows the same pattern: each setter writes one value name, so the
    ''' four coordinates are saved independently and a failure partway leaves a mix of old and new
    ''' values.
    ''' </summary>
    Public Property MainScreenHeight() As Integer
        Get
            Return _MainScreenHeight
        End Get
        Set(ByVal value As Integer)
            _MainScreenHeight = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenHeight", _MainScreenHeight)
        End Set
    End Property

    Public Property MainScreenWidth() As Integer
        Get
            Return _MainScreenWidth
        End Get
        Set(ByVal value As Integer)
            _MainScreenWidth = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenWidth", _MainScreenWidth)
        End Set
    End Property

    Public Property MainScreenTop() As Integer
        Get
            Return _MainScreenTop
        End Get
        Set(ByVal value As Integer)
            _MainScreenTop = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenTop", _MainScreenTop)
        End Set
    End Property

    Public Property MainScreenLeft() As Integer
        Get
            Return _MainScreenLeft
        End Get
        Set(ByVal value As Integer)
            _MainScreenLeft = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenLeft", _MainScreenLeft)
        End Set
    End Property

    ''' <summary>
    ''' The main window's maximized state is saved as text; it is separate from the geometry values,
    ''' so a restored size stays stored while the window is maximized.
    ''' </summary>
    Public Property MainScreenWindowMaximized() As Boolean
        Get
            If _MainScreenWindowMaximized = False Then
                Return False

            ElseIf _MainScreenWindowMaximized = True Then
                Return True

            Else

                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _MainScreenWindowMaximized = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenWindowMaximized", "0")
            Else
                _MainScreenWindowMaximized = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "MainScreenWindowMaximized", "1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The system settings window writes on every assignment; a caller that updates these values on
    ''' each resize or move event writes the registry on each event.
    ''' </summary>
    Public Property SystemSettingsHeight() As Integer
        Get
            Return _SystemSettingsHeight
        End Get
        Set(ByVal value As Integer)
            _SystemSettingsHeight = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsHeight", _SystemSettingsHeight)

        End Set
    End Property

    Public Property SystemSettingsWidth() As Integer
        Get
            Return _SystemSettingsWidth
        End Get
        Set(ByVal value As Integer)
            _SystemSettingsWidth = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsWidth", _SystemSettingsWidth)
        End Set
    End Property

    Public Property SystemSettingsTop() As Integer
        Get
            Return _SystemSettingsTop
        End Get
        Set(ByVal value As Integer)
            _SystemSettingsTop = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsTop", _SystemSettingsTop)
        End Set
    End Property

    Public Property SystemSettingsLeft() As Integer
        Get
            Return _SystemSettingsLeft
        End Get
        Set(ByVal value As Integer)
            _SystemSettingsLeft = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsLeft", _SystemSettingsLeft)
        End Set
    End Property

    ''' <summary>
    ''' Stored as "0" or "1" text in the Automation subkey, with no change notification.
    ''' </summary>
    Public Property SystemSettingsMaximized() As Boolean
        Get
            If _SystemSettingsMaximized = False Then
                Return False

            ElseIf _SystemSettingsMaximized = True Then
                Return True

            Else

                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _SystemSettingsMaximized = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsMaximized", "0")
            Else
                _SystemSettingsMaximized = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "SystemSettingsMaximized", "1")
            End If

        End Set
    End Property

    '#########################################################################################
    <XmlIgnore()> _
    Public Property DatabaseManagerHeight() As Integer
        Get
            ' The database manager members are marked XmlIgnore, so XML serialization of the
            ' settings leaves them out and the registry alone keeps them between runs.
            Return _DatabaseManagerHeight
        End Get
        Set(ByVal value As Integer)
            _DatabaseManagerHeight = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerHeight", _DatabaseManagerHeight)
        End Set
    End Property

    <XmlIgnore()> _
    Public Property DatabaseManagerWidth() As Integer
        Get
            Return _DatabaseManagerWidth
        End Get
        Set(ByVal value As Integer)
            _DatabaseManagerWidth = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerWidth", _DatabaseManagerWidth)
        End Set
    End Property

    <XmlIgnore()> _
    Public Property DatabaseManagerTop() As Integer
        Get
            Return _DatabaseManagerTop
        End Get
        Set(ByVal value As Integer)
            _DatabaseManagerTop = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation\", "DatabaseManagerTop", _DatabaseManagerTop)
        End Set
    End Property

    <XmlIgnore()> _
    Public Property DatabaseManagerLeft() As Integer
        Get
            Return _DatabaseManagerLeft
        End Get
        Set(ByVal value As Integer)
            _DatabaseManagerLeft = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation\", "DatabaseManagerLeft", _DatabaseManagerLeft)
        End Set
    End Property
    '#########################################################################################

    <XmlIgnore()> _
    Public Property DatabaseManagerMaximized() As Boolean
        Get
            ' The database manager's maximized state is saved as text and, like its geometry,
            ' excluded from XML serialization.
            If _DatabaseManagerMaximized = False Then
                Return False
            ElseIf _DatabaseManagerMaximized = True Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _DatabaseManagerMaximized = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerMaximized", "0")
            Else
                _DatabaseManagerMaximized = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DatabaseManagerMaximized", "1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Excluded from XML, saved as "0" or "1" text, and notifies listeners so a bound option
    ''' reflects the change at once.
    ''' </summary>
    <XmlIgnore()> _
    Public Property CheckForUpdatesOnStartup() As Boolean
        Get
            If _CheckForUpdatesOnStartup = False Then
                Return False
            ElseIf _CheckForUpdatesOnStartup = True Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _CheckForUpdatesOnStartup = False

                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CheckForUpdatesOnStartup", "0")
            Else
                _CheckForUpdatesOnStartup = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CheckForUpdatesOnStartup", "1")
            End If
            ' The notification comes after the registry write, so a listener that reacts by
            ' reading the registry sees the new value.
            NotifyPropertyChanged("CheckForUpdatesOnStartup")
        End Set
    End Property

    ''' <summary>
    ''' TempTokenDiag is saved as text in the Automation subkey but, unlike TokenDiag, raises no
    ''' change notification.
    ''' </summary>
    <XmlIgnore()> _
    Public Property TempTokenDiag() As Boolean
        Get
            If _TempTokenDiag = False Then
                Return False
            ElseIf _TempTokenDiag = True Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _TempTokenDiag = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TempTokenDiag", "0")
            Else
                _TempTokenDiag = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TempTokenDiag", "1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' TokenDiag is saved as "0" or "1" text and notifies listeners after the write, like
    ''' CheckForUpdatesOnStartup.
    ''' </summary>
    <XmlIgnore()> _
    Public Property TokenDiag() As Boolean
        Get
            If _TokenDiag = False Then
                Return False
            ElseIf _TokenDiag = True Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _TokenDiag = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TokenDiag", "0")
            Else
                _TokenDiag = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "TokenDiag", "1")
            End If
            NotifyPropertyChanged("TokenDiag")
        End Set
    End Property

    ''' <summary>
    ''' IsAutomation has no XmlIgnore; if the settings go through XmlSerializer, this member is
    ''' included, and deserializing it runs the setter, which writes the registry. It raises no
    ''' change notification.
    ''' </summary>
    Public Property IsAutomation() As Boolean
        Get
            If _IsAutomation = False Then
                Return False
            ElseIf _IsAutomation = True Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _IsAutomation = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "IsAutomation", "0")
            Else
                _IsAutomation = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "IsAutomation", "1")
            End If
        End Set
    End Property

#End Region

End Class
