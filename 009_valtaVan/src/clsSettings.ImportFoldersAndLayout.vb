' Exposes user preferences as properties that persist to the current user's registry hive, across
' the application key, its Automation subkey and a sibling key under the same Applications node.
' Most Boolean flags keep a cached "0"/"1" string field. Their getters read only that cache, and
' their setters update both the cache and the registry, with most also raising a change
' notification. Width and layout properties have no cache: they read the registry on every get and
' substitute a default when the value is missing. XmlSerializer calls the getters of public
' read/write properties that are not marked XmlIgnore, so serializing the object can itself write
' those defaults into the registry.
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Drawing.Text
Imports System.Xml.Serialization

Partial Public Class clsSettings
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Only a cached "1" reads as True. "0", an unset field and any other text all read as False.
    ''' The setter stores the same text in the cache and in the Automation subkey, so the two stay
    ''' in step as long as changes go through this property.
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
        Set(ByVal value As Boolean)
            If value = False Then
                _StopInitialSplashScreenAtEnd = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "StopInitialSplashScreenAtEnd", "0")
            Else
                _StopInitialSplashScreenAtEnd = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "StopInitialSplashScreenAtEnd", "1")
            End If
            ' Raised only after both the cache and the registry hold the new text, so a handler
            ' that reads the property back sees the updated value.
            NotifyPropertyChanged("StopInitialSplashScreenAtEnd")
        End Set
    End Property

    ''' <summary>
    ''' Uses the same "1"-only-is-True mapping. XmlIgnore keeps it out of XML serialization, so its
    ''' only persistent copy is the Automation subkey value.
    ''' </summary>
    <XmlIgnore> Public Property ForceTokenCheck As Boolean
        Get
            If _ForceTokenCheck = "0" Then
                Return False
            ElseIf _ForceTokenCheck = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _ForceTokenCheck = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ForceTokenCheck", "0")
            Else
                _ForceTokenCheck = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ForceTokenCheck", "1")
            End If
            NotifyPropertyChanged("ForceTokenCheck")
        End Set
    End Property
    ''' <summary>
    ''' Held as plain text and never parsed as a date here. The setter raises no change
    ''' notification.
    ''' </summary>
    Public Property DateLastStarted As String
        Get
            ' In VB an unset (Nothing) string compares equal to "", so this branch also runs when
            ' the cache was never filled. It creates an empty registry value and normalizes the
            ' cache to "", so callers never receive Nothing.
            If _DateLastStarted = "" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DateLastStarted", "")
                _DateLastStarted = ""
            End If
            Return _DateLastStarted
        End Get
        Set(ByVal value As String)
            ' The registry is written before the cache, so if SetValue throws, the cached value is
            ' left as it was.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DateLastStarted", value)
            _DateLastStarted = value
        End Set
    End Property
    ''' <summary>
    ''' Persisted under the application key rather than the Automation subkey, and under the value
    ''' name ImportWizardAssemblyFolder, not the property's own name. Empty handling matches
    ''' DateLastStarted.
    ''' </summary>
    Public Property AssemblyImportfolder As String
        Get
            If _AssemblyImportfolder = "" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardAssemblyFolder", "")
                _AssemblyImportfolder = ""
            End If
            Return _AssemblyImportfolder
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardAssemblyFolder", value)
            _AssemblyImportfolder = value
        End Set
    End Property

    ''' <summary>
    ''' Paired with AssemblyImportfolder under the application key as ImportWizardFolderGUID. The
    ''' text is stored and returned without any check of its format.
    ''' </summary>
    Public Property AssemblyImportfolderGUID As String
        Get
            If _AssemblyImportfolderGUID = "" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardFolderGUID", "")
                _AssemblyImportfolderGUID = ""
            End If
            Return _AssemblyImportfolderGUID
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ImportWizardFolderGUID", value)
            _AssemblyImportfolderGUID = value
        End Set
    End Property
    ''STOP GETTING APPLICATION EVENT LOG DAILY WARNING UNLESS TRUE
    <XmlIgnore> Public Property ShowDialogAutomaticBackupWarning As Boolean
        Get
            ' Only "1" turns the warning on, so an unset cache counts as off until the setter
            ' stores "1".
            If _ShowDialogAutomaticBackupWarning = "0" Then
                Return False
            ElseIf _ShowDialogAutomaticBackupWarning = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _ShowDialogAutomaticBackupWarning = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ShowDialogAutomaticBackupWarning", "0")
            Else
                _ShowDialogAutomaticBackupWarning = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ShowDialogAutomaticBackupWarning", "1")
            End If
            NotifyPropertyChanged("ShowDialogAutomaticBackupWarning")
        End Set
    End Property
    ''' <summary>
    ''' Stored separately from VYSSDefaultFolder. Neither setter touches the other property, so
    ''' changing the flag leaves the stored folder as it is, and the reverse.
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
        Set(ByVal value As Boolean)
            If value = False Then
                _VYSSDefaultFolderSet = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolderSet", "0")
            Else
                _VYSSDefaultFolderSet = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolderSet", "1")
            End If
            NotifyPropertyChanged("VYSSDefaultFolderSet")
        End Set
    End Property
    ''DEFAULT FOLDER THE USER WISHES TO ALWAYS SAVE TO
    Public Property VYSSDefaultFolder As String
        Get
            ' Uses the same empty handling as DateLastStarted: an unset folder is written back as
            ' an empty Automation value and returned as "".
            If _VYSSDefaultFolder = "" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolder", "")
                _VYSSDefaultFolder = ""
            End If
            Return _VYSSDefaultFolder
        End Get
        Set(ByVal value As String)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "VYSSDefaultFolder", value)
            _VYSSDefaultFolder = value
        End Set
    End Property

    ''SIZE OF LINES ENTERED INTO AUTOCAD BUFFER
    Public Property AutoCADCommandLineBufferLength As Integer
        Get
            ' GetValue returns the "-1" default only when the value name is absent from an
            ' existing key. Both a missing value and a stored "-1" are written back as "128" and
            ' read as 128. Example: a stored "256" reads as 256, and nothing stored reads as 128.
            Dim oLength = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoCADCommandLineBufferLength", "-1")
            If oLength = "-1" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoCADCommandLineBufferLength", "128")
                oLength = "128"
            End If
            Return CInt(oLength)
        End Get
        Set(ByVal value As Integer)
            ' Stored as text, the form the getter compares against. A -1 written here is treated
            ' by the next read as missing and replaced with 128.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoCADCommandLineBufferLength", value.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Not stored anywhere. Each read asks the runtime for the local computer name, and because the
    ''' property is read-only, XmlSerializer does not write it.
    ''' </summary>
    Public ReadOnly Property SystemName As String
        ''get the systems current name
        Get
            Return Environment.MachineName
        End Get
    End Property

    ''' <summary>
    ''' The getter returns only the cached field and never reads the registry, so a value changed
    ''' directly in the registry is not seen through this property.
    ''' </summary>
    Public Property BulkInsertBatchLimit As Integer
        Get
            Return _BulkInsertBatchLimit
        End Get
        Set(ByVal value As Integer)
            _BulkInsertBatchLimit = value
            ' The cache is updated first. Because the value is an Integer, SetValue stores it as a
            ' DWORD under the application key.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "BulkInsertBatchLimit", value)
        End Set
    End Property

    ''If Folders are to be permitted to be placed at the top of the tree when
    '' being added to the job
    Public Property PlaceFoldersAtTopOfJobTree As Boolean
        Get
            ' Same "0"/"1" cache-and-registry pattern, with a change notification after both
            ' writes.
            If _PlaceFoldersAtTopOfJobTree = "0" Then
                Return False
            ElseIf _PlaceFoldersAtTopOfJobTree = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _PlaceFoldersAtTopOfJobTree = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PlaceFoldersAtTopOfJobTree", "0")
            Else
                _PlaceFoldersAtTopOfJobTree = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PlaceFoldersAtTopOfJobTree", "1")
            End If
            NotifyPropertyChanged("PlaceFoldersAtTopOfJobTree")
        End Set
    End Property
    ''' <summary>
    ''' The two properties below share this name prefix and the Automation subkey. Each is stored
    ''' independently, so turning this flag off leaves their values unchanged.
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
        Set(ByVal value As Boolean)
            If value = False Then
                _AutoDeleteANESTTaskAndParts = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoDeleteANESTTaskAndParts", "0")
            Else
                _AutoDeleteANESTTaskAndParts = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoDeleteANESTTaskAndParts", "1")
            End If
            NotifyPropertyChanged("AutoDeleteANESTTaskAndParts")
        End Set
    End Property
    Public Property AutoDeleteANESTTaskAndPartsTime As Integer
        Get
            Return _AutoDeleteANESTTaskAndPartsTime
        End Get
        Set(ByVal value As Integer)
            _AutoDeleteANESTTaskAndPartsTime = value
            ' Stored as a DWORD because the value is an Integer. No unit or range is enforced
            ' here.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoDeleteANESTTaskAndPartsTime", value)
        End Set
    End Property
    Public Property AutoDeleteANESTTaskAndPartsTimeLastDeleted As Date
        Get
            Return _AutoDeleteANESTTaskAndPartsTimeLastDeleted
        End Get
        Set(ByVal value As Date)
            _AutoDeleteANESTTaskAndPartsTimeLastDeleted = value
            ' A Date is not one of the types SetValue maps to a numeric or binary kind, so it is
            ' stored as its string form, which follows the current culture's date format.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "AutoDeleteANESTTaskAndPartsTimeLastDeleted", value)
        End Set
    End Property
    ''' <summary>
    ''' Same "1"-only-is-True flag, kept in the cache and the Automation subkey.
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
        Set(ByVal value As Boolean)
            If value = False Then
                _PAGForceImportToSelectDrive = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PAGForceImportToSelectDrive", "0")
            Else
                _PAGForceImportToSelectDrive = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "PAGForceImportToSelectDrive", "1")
            End If
            NotifyPropertyChanged("PAGForceImportToSelectDrive")
        End Set
    End Property

    ''LOCK TYPE
    <XmlIgnore> Public Property NetworkLock As Boolean
        Get
            ' Reads the cached LockType text: "1" gives True and "0" gives False. Any other value,
            ' including an unset cache, reaches End Get and yields the Boolean default, False.
            If _LockType = "1" Then
                Return True
            ElseIf _LockType = "0" Then
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Persisted under the application key as LockType, not under the property name. The
            ' notification still uses NetworkLock, the name bindings listen for.
            If value = True Then
                _LockType = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LockType", "1")
            Else
                _LockType = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "LockType", "0")
            End If
            NotifyPropertyChanged("NetworkLock")
        End Set
    End Property
    ''DISPLAY DATA LOAD TIMES
    Public Property DisplayDataLoadTimes As Boolean
        Get
            ' Same flag pattern. The blank line before the notification does not change the order:
            ' both writes happen before it is raised.
            If _DisplayDataLoadTimes = "0" Then
                Return False
            ElseIf _DisplayDataLoadTimes = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                _DisplayDataLoadTimes = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DisplayDataLoadTimes", "0")
            Else
                _DisplayDataLoadTimes = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "DisplayDataLoadTimes", "1")
            End If

            NotifyPropertyChanged("DisplayDataLoadTimes")
        End Set
    End Property

    ''' <summary>
    ''' Same flag pattern, stored in the Automation subkey as ClearBatchFolder.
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
        Set(ByVal value As Boolean)
            If value = False Then
                _ClearBatchFolder = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ClearBatchFolder", "0")
            Else
                _ClearBatchFolder = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "ClearBatchFolder", "1")
            End If
            NotifyPropertyChanged("ClearBatchFolder")
        End Set
    End Property

    ''' <summary>
    ''' The getter reads only the cache. The setter updates the cache and then the application key,
    ''' with no change notification. XmlIgnore leaves the registry as the only persistent copy.
    ''' </summary>
    <XmlIgnore> Public Property CurrentVersion As String
        Get
            Return _CurrentVersion
        End Get
        Set(ByVal value As String)
            _CurrentVersion = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentVersion", value)
        End Set
    End Property

    ''' <summary>
    ''' Stored beside CurrentVersion under its own value name. Nothing here compares the two values.
    ''' </summary>
    <XmlIgnore> Public Property CurrentVersionCheck As String
        Get
            Return _CurrentVersionCheck
        End Get
        Set(ByVal value As String)
            _CurrentVersionCheck = value
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "CurrentVersionCheck", value)
        End Set
    End Property

    ''' <summary>
    ''' Like SuppressErrorDialogs, and unlike the other cached "0"/"1" flags, this setter raises no
    ''' change notification, so bound controls are not told when it changes.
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
        Set(ByVal value As Boolean)
            If value = False Then
                _CleanInCommingPAGSchema = "0"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CleanInCommingPAGSchema", "0")
            Else
                _CleanInCommingPAGSchema = "1"
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Automation", "CleanInCommingPAGSchema", "1")
            End If
        End Set
    End Property

    Public Property MaterialDropdownWidth As Integer
        Get
            ' Read fresh from the application key on every get, under the value name
            ' MaterialComboDropDownWidth. A missing value returns the default 0. That 0, like a
            ' stored 0, is replaced with 300 and written back as a DWORD, while a stored 450 reads
            ' as 450.
            Dim width As Integer? = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MaterialComboDropDownWidth", 0), Integer?)
            If width = 0 Then
                width = 300
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MaterialComboDropDownWidth", width)

            End If
            Return width
        End Get
        Set(ByVal value As Integer)
            ' No range check is made. A 0 written here reads back as 300 on the next get.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "MaterialComboDropDownWidth", value)
        End Set
    End Property
    Public Property PartGridMaterialDropdownWidth As Integer
        Get
            ' Follows the same rule as MaterialDropdownWidth but under its own value name, so each
            ' width falls back to 300 independently.
            Dim width As Integer? = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PartGridMaterialDropdownWidth", 0), Integer?)
            If width = 0 Then
                width = 300
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PartGridMaterialDropdownWidth", width)

            End If
            Return width
        End Get
        Set(ByVal value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "PartGridMaterialDropdownWidth", value)
        End Set
    End Property
    Public Property ResetTreeviewSavedConfigurations As Boolean
        Get
            Dim bResult = False
            ' Read from the sibling key under Applications. The default 99 marks a missing value,
            ' which counts as True. Every branch writes back 1 or 0, so the getter normalizes the
            ' stored value: a stored 5 reads as False and is rewritten as 0.
            Select Case CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 99), Integer?)
                Case 99
                    bResult = True
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 1)

                Case 1
                    bResult = True
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 1)
                Case Else
                    bResult = False
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 0)
            End Select
            Return bResult
        End Get
        Set(ByVal value As Boolean)
            ' Writes 1 or 0 as DWORDs, the forms the getter recognizes. There is no cache, so the
            ' next get sees the change directly.
            If value = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 1)
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "ResetTreeviewSavedConfigurations", 0)
            End If
        End Set
    End Property
    <XmlIgnore> Public Property VersionChangeHasOccurred As Boolean
        Get
            Return _VersionChangeHasOccurred
        End Get
        Set(ByVal value As Boolean)

            ' Only True is acted on. It latches the cached flag and also writes 1 to
            ' ResetTreeviewSavedConfigurations. Setting False does nothing, so once raised, the
            ' flag stays True for this instance.
            If value = True Then
                _VersionChangeHasOccurred = True
                ResetTreeviewSavedConfigurations = True
            End If

        End Set
    End Property

    Public Property TreeViewColorContrastOn As Boolean
        Get
            Dim bResult = False
            ' Uses the same 99/1/other mapping as ResetTreeviewSavedConfigurations. Contrast is
            ' therefore on when nothing has been stored, and any unexpected number is normalized
            ' to 0.
            Select Case CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 99), Integer?)
                Case 99
                    bResult = True
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 1)

                Case 1
                    bResult = True
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 1)
                Case Else
                    bResult = False
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 0)
            End Select
            Return bResult
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 1)
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager", "TreeViewColorContrastOn", 0)
            End If
        End Set
    End Property
    Public Property SplitContainer1Distance As Integer
        Get
            ' No cache: each get reads the application key. A missing value name returns -1, which
            ' signals that no position has been saved, and the Integer? result is converted to
            ' Integer on return.
            Return CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer1_Distance", -1), Integer?)
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer1_Distance", value)
        End Set
    End Property
    Public Property SplitContainer2Distance As Integer
        Get
            Return CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer2_Distance", -1), Integer?)
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer2_Distance", value)
        End Set
    End Property
    Public Property SplitContainer3Distance As Integer
        Get
            Return CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer3_Distance", -1), Integer?)
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer3_Distance", value)
        End Set
    End Property
    ''' <summary>
    ''' Widths follow the same -1-when-missing rule as the distances. Each container's distance and
    ''' width are separate value names, and each is written only by its own setter.
    ''' </summary>
    Public Property SplitContainer3Width As Integer
        Get
            Return CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer3_Width", -1), Integer?)
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer3_Width", value)
        End Set
    End Property
    Public Property SplitContainer1Width As Integer
        Get
            Return CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer1_Width", -1), Integer?)
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer1_Width", value)
        End Set
    End Property
    Public Property SplitContainer2Width As Integer
        Get
            Return CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer2_Width", -1), Integer?)
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer2_Width", value)
        End Set
    End Property

    ''' <summary>
    ''' The fourth container uses the same read-through pattern, with -1 returned when nothing is
    ''' stored.
    ''' </summary>
    Public Property SplitContainer4Distance As Integer
        Get
            Return CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer4_Distance", -1), Integer?)
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer4_Distance", value)
        End Set
    End Property
    Public Property SplitContainer4Width As Integer
        Get
            Return CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer4_Width", -1), Integer?)
        End Get
        Set(value As Integer)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "SplitContainer4_Width", value)
        End Set
    End Property

    Public Property SuppressErrorDialogs As Boolean
        Get
            ' The default is the reverse of the other flags. Only "0" reads as False, so an unset
            ' cache or any text other than "0" suppresses error dialogs.
            If _SuppressErrorDialogs = "0" Then
                Return False
            Else
                Return True
            End If

        End Get
        Set(ByVal value As Boolean)
            ' Stored as "0" or "1" under the Router-CIM key. The setter writes the registry, then
            ' the cached field, and raises no notification.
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
