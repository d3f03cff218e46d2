' Stores per-user application options in the Windows registry under HKEY_CURRENT_USER and exposes
' them as properties of the shared settings class. Two storage styles are mixed. Most flags and
' text values keep a backing field: the getter reads the field, and the setter updates both the
' field and the registry. The dropdown widths, tree-view flags, splitter sizes and the
' command-line buffer length keep no field and read the registry on every get. Flags are saved as
' the strings "0" and "1" (the tree-view flags as the numbers 0 and 1), several getters write a
' default back when the value is missing, and members marked XmlIgnore are left out when the class
' is XML-serialized. Option Compare Text makes the "0"/"1" string tests case-insensitive.
Option Compare Text
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Microsoft.VisualBasic.Devices
Imports Microsoft.Win32

Partial Public Class clsSettings
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' The getter maps the backing field: "1" reads as True, while "0" and any other content,
    ''' including an empty or unset field, read as False. The setter updates the field, writes "0"
    ''' or "1" under the Automation subkey, then raises the change notification so listeners
    ''' refresh.
    ''' </summary>
    Public Property StopInitialSplashScreenAtEnd As Boolean
        Get
            If _StopInitialSplashScreenAtEnd = "0" Then
                Return False
            ElseIf _StopInitialSplashScreenAtEnd = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value = False Then
                _StopInitialSplashScreenAtEnd = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "StopInitialSplashScreenAtEnd", "0")
            Else
                _StopInitialSplashScreenAtEnd = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "StopInitialSplashScreenAtEnd", "1")
            End If
            NotifyPropertyChanged(NameOf(StopInitialSplashScreenAtEnd))
        End Set
    End Property

    ''' <summary>
    ''' Same "0"/"1" mapping and notifying setter as StopInitialSplashScreenAtEnd. XmlIgnore keeps
    ''' it out of XML serialization, so the Automation registry value is the copy the setter
    ''' persists.
    ''' </summary>
    <XmlIgnore>
    Public Property ForceTokenCheck As Boolean
        Get
            If _ForceTokenCheck = "0" Then
                Return False
            ElseIf _ForceTokenCheck = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value = False Then
                _ForceTokenCheck = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ForceTokenCheck", "0")
            Else
                _ForceTokenCheck = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ForceTokenCheck", "1")
            End If
            NotifyPropertyChanged(NameOf(ForceTokenCheck))
        End Set
    End Property

    Public Property DateLastStarted As String
        Get
            ' A Nothing field also passes this test, because VB compares Nothing as equal to "".
            ' The getter then creates an empty DateLastStarted entry, so the registry value exists
            ' after the first read, and returns "".
            If _DateLastStarted = "" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DateLastStarted", "")
                _DateLastStarted = ""
            End If
            Return _DateLastStarted
        End Get
        Set(value As String)
            ' The registry is written before the field, and no change notification is raised for
            ' this value.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DateLastStarted", value)
            _DateLastStarted = value
        End Set
    End Property

    ''' <summary>
    ''' Stored under the Router-CIM root key, not Automation, and under the value name
    ''' ImportWizardAssemblyFolder rather than the property name.
    ''' </summary>
    Public Property AssemblyImportfolder As String
        Get
            ' Same empty-value handling as DateLastStarted: an empty entry is created and "" is
            ' returned.
            If _AssemblyImportfolder = "" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardAssemblyFolder", "")
                _AssemblyImportfolder = ""
            End If
            Return _AssemblyImportfolder
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardAssemblyFolder", value)
            _AssemblyImportfolder = value
        End Set
    End Property

    ''' <summary>
    ''' Root-key value ImportWizardFolderGUID. The setter checks no format and writes whatever
    ''' string it is given.
    ''' </summary>
    Public Property AssemblyImportfolderGUID As String
        Get
            If _AssemblyImportfolderGUID = "" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardFolderGUID", "")
                _AssemblyImportfolderGUID = ""
            End If
            Return _AssemblyImportfolderGUID
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardFolderGUID", value)
            _AssemblyImportfolderGUID = value
        End Set
    End Property

    ''' <summary>
    ''' Same "0"/"1" mapping and notifying setter as the other Automation flags, and excluded from
    ''' XML serialization.
    ''' </summary>
    <XmlIgnore>
    Public Property ShowDialogAutomaticBackupWarning As Boolean
        Get
            If _ShowDialogAutomaticBackupWarning = "0" Then
                Return False
            ElseIf _ShowDialogAutomaticBackupWarning = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value = False Then
                _ShowDialogAutomaticBackupWarning = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ShowDialogAutomaticBackupWarning", "0")
            Else
                _ShowDialogAutomaticBackupWarning = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ShowDialogAutomaticBackupWarning", "1")
            End If
            NotifyPropertyChanged(NameOf(ShowDialogAutomaticBackupWarning))
        End Set
    End Property

    ''' <summary>
    ''' Flag kept apart from VYSSDefaultFolder below. The two are written independently, so setting
    ''' the folder does not set this flag.
    ''' </summary>
    Public Property VYSSDefaultFolderSet As Boolean
        Get
            If _VYSSDefaultFolderSet = "0" Then
                Return False
            ElseIf _VYSSDefaultFolderSet = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value = False Then
                _VYSSDefaultFolderSet = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolderSet", "0")
            Else
                _VYSSDefaultFolderSet = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolderSet", "1")
            End If
            NotifyPropertyChanged(NameOf(VYSSDefaultFolderSet))
        End Set
    End Property

    ''' <summary>
    ''' Same empty-value handling as DateLastStarted, under the Automation subkey.
    ''' </summary>
    Public Property VYSSDefaultFolder As String
        Get
            If _VYSSDefaultFolder = "" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolder", "")
                _VYSSDefaultFolder = ""
            End If
            Return _VYSSDefaultFolder
        End Get
        Set(value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolder", value)
            _VYSSDefaultFolder = value
        End Set
    End Property

    Public Property AutoCADCommandLineBufferLength As Integer
        Get
            Dim value As Object
            value = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoCADCommandLineBufferLength", "-1")
            ' A missing value writes "128" back and reads as 128. For example, a fresh profile
            ' returns 128, and after setting 256 the getter returns 256.
            If value = "-1" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoCADCommandLineBufferLength", "128")
                value = "128"
            End If
            ' CInt accepts either a numeric string or a number read from the registry. A stored
            ' value that is not numeric makes CInt throw.
            Return CInt(value)
        End Get
        Set(value As Integer)
            ' The setter keeps no field and stores the number as a string, the form that the
            ' getter's "-1" test and CInt expect.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoCADCommandLineBufferLength", value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Not persisted. The current machine name is returned on each read.
    ''' </summary>
    Public ReadOnly Property SystemName As String
        Get
            Return System.Environment.MachineName
        End Get
    End Property

    ''' <summary>
    ''' The getter returns only the backing field. The setter also writes the value under the root
    ''' key, where Registry.SetValue stores an Integer as a DWORD.
    ''' </summary>
    Public Property BulkInsertBatchLimit As Integer
        Get
            Return _BulkInsertBatchLimit
        End Get
        Set
            _BulkInsertBatchLimit = Value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "BulkInsertBatchLimit", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same "0"/"1" mapping and notifying setter as StopInitialSplashScreenAtEnd, under the
    ''' Automation subkey.
    ''' </summary>
    Public Property PlaceFoldersAtTopOfJobTree As Boolean
        Get
            If _PlaceFoldersAtTopOfJobTree = "0" Then
                Return False
            ElseIf _PlaceFoldersAtTopOfJobTree = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value = False Then
                _PlaceFoldersAtTopOfJobTree = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PlaceFoldersAtTopOfJobTree", "0")
            Else
                _PlaceFoldersAtTopOfJobTree = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PlaceFoldersAtTopOfJobTree", "1")
            End If
            NotifyPropertyChanged(NameOf(PlaceFoldersAtTopOfJobTree))
        End Set
    End Property

    ''' <summary>
    ''' Same "0"/"1" flag pattern. Its time and last-deleted companions below are stored in separate
    ''' Automation values.
    ''' </summary>
    Public Property AutoDeleteANESTTaskAndParts As Boolean
        Get
            If _AutoDeleteANESTTaskAndParts = "0" Then
                Return False
            ElseIf _AutoDeleteANESTTaskAndParts = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value = False Then
                _AutoDeleteANESTTaskAndParts = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoDeleteANESTTaskAndParts", "0")
            Else
                _AutoDeleteANESTTaskAndParts = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoDeleteANESTTaskAndParts", "1")
            End If
            NotifyPropertyChanged(NameOf(AutoDeleteANESTTaskAndParts))
        End Set
    End Property

    ''' <summary>
    ''' The getter returns only the backing field. The DWORD written to the registry is not reread
    ''' by this property.
    ''' </summary>
    Public Property AutoDeleteANESTTaskAndPartsTime As Integer
        Get
            Return _AutoDeleteANESTTaskAndPartsTime
        End Get
        Set
            _AutoDeleteANESTTaskAndPartsTime = Value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoDeleteANESTTaskAndPartsTime", Value)
        End Set
    End Property

    ''' <summary>
    ''' A DateTime has no matching registry value kind, so Registry.SetValue saves its string form.
    ''' The getter returns the backing field and never parses that string back.
    ''' </summary>
    Public Property AutoDeleteANESTTaskAndPartsTimeLastDeleted As System.DateTime
        Get
            Return _AutoDeleteANESTTaskAndPartsTimeLastDeleted
        End Get
        Set
            _AutoDeleteANESTTaskAndPartsTimeLastDeleted = Value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoDeleteANESTTaskAndPartsTimeLastDeleted", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same "0"/"1" flag pattern with change notification, under the Automation subkey.
    ''' </summary>
    Public Property PAGForceImportToSelectDrive As Boolean
        Get
            If _PAGForceImportToSelectDrive = "0" Then
                Return False
            ElseIf _PAGForceImportToSelectDrive = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value = False Then
                _PAGForceImportToSelectDrive = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PAGForceImportToSelectDrive", "0")
            Else
                _PAGForceImportToSelectDrive = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PAGForceImportToSelectDrive", "1")
            End If
            NotifyPropertyChanged(NameOf(PAGForceImportToSelectDrive))
        End Set
    End Property

    ''' <summary>
    ''' Backed by the field _LockType and saved as LockType under the root key. "1" reads as True,
    ''' and "0" or anything else reads as False.
    ''' </summary>
    <XmlIgnore>
    Public Property NetworkLock As Boolean
        Get
            If _LockType = "1" Then
                Return True
            ElseIf _LockType = "0" Then
                Return False
            End If
            Return False
        End Get
        Set(value As Boolean)
            If value = True Then
                _LockType = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LockType", "1")
            Else
                _LockType = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LockType", "0")
            End If
            NotifyPropertyChanged(NameOf(NetworkLock))
        End Set
    End Property

    ''' <summary>
    ''' Same "0"/"1" flag pattern with change notification, under the Automation subkey.
    ''' </summary>
    Public Property DisplayDataLoadTimes As Boolean
        Get
            If _DisplayDataLoadTimes = "0" Then
                Return False
            ElseIf _DisplayDataLoadTimes = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value = False Then
                _DisplayDataLoadTimes = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DisplayDataLoadTimes", "0")
            Else
                _DisplayDataLoadTimes = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DisplayDataLoadTimes", "1")
            End If
            NotifyPropertyChanged(NameOf(DisplayDataLoadTimes))
        End Set
    End Property

    ''' <summary>
    ''' Same "0"/"1" flag pattern with change notification, under the Automation subkey.
    ''' </summary>
    Public Property ClearBatchFolder As Boolean
        Get
            If _ClearBatchFolder = "0" Then
                Return False
            ElseIf _ClearBatchFolder = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value = False Then
                _ClearBatchFolder = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ClearBatchFolder", "0")
            Else
                _ClearBatchFolder = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ClearBatchFolder", "1")
            End If
            NotifyPropertyChanged(NameOf(ClearBatchFolder))
        End Set
    End Property

    ''' <summary>
    ''' The getter returns only the backing field, and the setter also writes it under the root key.
    ''' XmlIgnore keeps it out of serialized XML.
    ''' </summary>
    <XmlIgnore>
    Public Property CurrentVersion As String
        Get
            Return _CurrentVersion
        End Get
        Set
            _CurrentVersion = Value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentVersion", Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from CurrentVersion in its own root-key value. Nothing here compares the
    ''' two values.
    ''' </summary>
    <XmlIgnore>
    Public Property CurrentVersionCheck As String
        Get
            Return _CurrentVersionCheck
        End Get
        Set
            _CurrentVersionCheck = Value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentVersionCheck", Value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other flags, the setter puts the strings "0" and "1" into the field and raises no
    ''' change notification, so listeners are not told of the change.
    ''' </summary>
    Public Property CleanInCommingPAGSchema As Boolean
        Get
            If _CleanInCommingPAGSchema = "0" Then
                Return False
            ElseIf _CleanInCommingPAGSchema = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value = False Then
                _CleanInCommingPAGSchema = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CleanInCommingPAGSchema", "0")
            Else
                _CleanInCommingPAGSchema = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CleanInCommingPAGSchema", "1")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Read from the root-key value MaterialComboDropDownWidth on every get. A missing value
    ''' arrives as the default 0, and a stored 0 is treated the same way, so both become 300 and 300
    ''' is written back. Example: a fresh profile returns 300; after setting 450 the getter returns
    ''' 450; setting 0 makes the next get return 300 again.
    ''' </summary>
    Public Property MaterialDropdownWidth As Integer
        Get
            Dim value As Integer? = 0
            value = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MaterialComboDropDownWidth", 0)
            If value = 0 Then
                value = 300
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MaterialComboDropDownWidth", value)
            End If
            Return value
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MaterialComboDropDownWidth", value)
        End Set
    End Property
    ''' <summary>
    ''' Same 0-to-300 defaulting and write-back as MaterialDropdownWidth, kept in its own value so
    ''' this width changes independently.
    ''' </summary>
    Public Property PartGridMaterialDropdownWidth As Integer
        Get
            Dim value As Integer? = 0
            value = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PartGridMaterialDropdownWidth", 0)
            If value = 0 Then
                value = 300
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PartGridMaterialDropdownWidth", value)
            End If
            Return value
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PartGridMaterialDropdownWidth", value)
        End Set
    End Property
    ''' <summary>
    ''' Lives under the DBManager key rather than Router-CIM. 99 is the default for a missing value.
    ''' Missing or 1 reads as True and anything else reads as False. Every read rewrites the value
    ''' as 1 or 0, so a stray value such as 5 becomes 0 after the first get.
    ''' </summary>
    Public Property ResetTreeviewSavedConfigurations As Boolean
        Get
            Dim blnvalue As Boolean = False
            Dim value As Integer? = 99
            value = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 99)
            If value = 99 Then
                blnvalue = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 1)
            ElseIf value = 1 Then
                blnvalue = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 1)
            Else
                blnvalue = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 0)
            End If
            Return blnvalue
        End Get
        Set(value As Boolean)
            ' Writes the integer 1 or 0, the only values that the getter's normalization leaves in
            ' place.
            If value Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 1)
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 0)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting True latches the field and writes 1 to the DBManager reset flag through
    ''' ResetTreeviewSavedConfigurations. Setting False does nothing, so once True the field stays
    ''' True for this instance.
    ''' </summary>
    <XmlIgnore>
    Public Property VersionChangeHasOccurred As Boolean
        Get
            Return _VersionChangeHasOccurred
        End Get
        Set
            If Value = True Then
                _VersionChangeHasOccurred = True
                'RESETTREEVIEWSAVEDCONFIGURATIONS 
                ResetTreeviewSavedConfigurations = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same 99-default, read-and-normalize pattern as ResetTreeviewSavedConfigurations under
    ''' DBManager, so contrast reads as on for a profile with no value.
    ''' </summary>
    Public Property TreeViewColorContrastOn As Boolean
        Get
            Dim blnvalue As Boolean = False
            Dim value As Integer? = 99
            value = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 99)
            If value = 99 Then
                blnvalue = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 1)
            ElseIf value = 1 Then
                blnvalue = True
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 1)
            Else
                blnvalue = False
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 0)
            End If
            Return blnvalue
        End Get
        Set(value As Boolean)
            If value Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 1)
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Splitter values are read from the root key on each get, with -1 as the default for a missing
    ''' value. Unlike the dropdown widths, nothing is written back, so a profile that never saved a
    ''' position keeps reading -1 until the setter runs.
    ''' </summary>
    Public Property SplitContainer1Distance As Integer
        Get
            Dim value As Integer? = -1
            value = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer1_Distance", -1)
            Return value
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer1_Distance", value)
        End Set
    End Property
    ''' <summary>
    ''' Same -1 default and no write-back as SplitContainer1Distance, in its own root-key value.
    ''' </summary>
    Public Property SplitContainer2Distance As Integer
        Get
            Dim value As Integer? = -1
            value = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer2_Distance", -1)
            Return value
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer2_Distance", value)
        End Set
    End Property
    ''' <summary>
    ''' Same -1 default and no write-back as SplitContainer1Distance, in its own root-key value.
    ''' </summary>
    Public Property SplitContainer3Distance As Integer
        Get
            Dim value As Integer? = -1
            value = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer3_Distance", -1)
            Return value
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer3_Distance", value)
        End Set
    End Property

    ''' <summary>
    ''' Widths follow the same pattern as the distances: -1 when missing, nothing written on read,
    ''' one root-key value each.
    ''' </summary>
    Public Property SplitContainer3Width As Integer
        Get
            Dim value As Integer? = -1
            value = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer3_Width", -1)
            Return value
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer3_Width", value)
        End Set
    End Property

    Public Property SplitContainer1Width As Integer
        Get
            Dim value As Integer? = -1
            value = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer1_Width", -1)
            Return value
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer1_Width", value)
        End Set
    End Property

    Public Property SplitContainer2Width As Integer
        Get
            Dim value As Integer? = -1
            value = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer2_Width", -1)
            Return value
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer2_Width", value)
        End Set
    End Property
    ''' <summary>
    ''' Same -1 default and no write-back as the other splitter values.
    ''' </summary>
    Public Property SplitContainer4Distance As Integer
        Get
            Dim value As Integer? = -1
            value = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer4_Distance", -1)
            Return value
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer4_Distance", value)
        End Set
    End Property

    Public Property SplitContainer4Width As Integer
        Get
            Dim value As Integer? = -1
            value = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer4_Width", -1)
            Return value
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer4_Width", value)
        End Set
    End Property

    ''' <summary>
    ''' Defaults the opposite way from the other flags. Only "0" reads as False, and any other field
    ''' content, including an empty string, reads as True.
    ''' </summary>
    Public Property SuppressErrorDialogs As Boolean
        Get
            If CStr(_SuppressErrorDialogs) = "0" Then
                Return False
            Else
                Return True
            End If
        End Get

        Set(value As Boolean)
            ' The setter writes the registry, through My.Computer.Registry, to the same
            ' HKEY_CURRENT_USER path, then the field the getter reads, and raises no notification.
            If value = True Then
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SuppressErrorDialogs", "1")
                _SuppressErrorDialogs = "1"
            Else
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SuppressErrorDialogs", "0")
                _SuppressErrorDialogs = "0"
            End If
        End Set
    End Property

End Class
