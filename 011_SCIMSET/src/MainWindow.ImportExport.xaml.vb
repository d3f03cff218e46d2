' Loads and saves the editor's settings files and restores window state from the registry at
' start-up. Import asks for a .scim or .xml file, builds Settings from it, then rebuilds the view
' model and rebinds the window. Export checks the entered values for errors and writes them to
' XML. Both handlers park the unit radio buttons on inch while they work and put metric back
' before leaving, and both keep the last used folder in the FILEDIR user setting so the next
' dialog opens there. ReadRegistrySettings fills the unit, lock-type, splash-screen and tab
' controls from user and machine registry values.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.Win32
Imports Infragistics
Imports Infragistics.Windows
Imports Infragistics.Windows.Editors
Imports Infragistics.Windows.Controls
Imports Infragistics.Windows.DataPresenter
Imports Infragistics.Windows.Persistence
Imports Infragistics.Windows.Ribbon
Imports Microsoft.WindowsAPICodePack
Imports SCIMSET

Namespace SCIMSET
Partial Public Class MainWindow
    Inherits System.Windows.Window

    ''' <summary>
    ''' Replaces the loaded settings with those read from a chosen file and rebinds the window to a
    ''' new view model. Every exit path, whether cancel, failed load or success, leaves the metric
    ''' button checked again if it was checked on entry.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As RoutedEventArgs)

        Dim Serializer As SettingsSerializer = New SettingsSerializer()
        Dim FileDirectory As String
        Dim ofd As Microsoft.Win32.OpenFileDialog = New Microsoft.Win32.OpenFileDialog()
        Dim FileName As String
        Dim ReturnResult As Boolean
        ' Records whether metric was checked on entry (1) or not (0), because the radio buttons
        ' are forced to inch below and must be restored from this flag.
        Dim UnitFlag As Integer

        'Temporarily turn off inch/metric checked changed to prevent extra run through (slow)
        If RadMetric.IsChecked = True Then
            UnitFlag = 1
            RadInch.IsChecked = True
        Else
            UnitFlag = 0
            RadInch.IsChecked = True
        End If

        ' GetSetting reads the VB per-user program settings in the registry and returns the
        ' application folder when FILEDIR has never been saved.
        FileDirectory = GetSetting("SCIM_SETTINGS", "USER_SETTINGS", "FILEDIR", AppSettingsFolder)
        ' The trailing backslash is added before the existence check, so a stored value such as
        ' C:\Data is tested as C:\Data\.
        If FileDirectory.EndsWith("\") = False Then FileDirectory = FileDirectory & "\"
        ' A remembered folder that has since been removed falls back to the application settings
        ' folder, so the dialog never starts in a missing directory.
        If Directory.Exists(FileDirectory) = False Then FileDirectory = AppSettingsFolder
        ofd.InitialDirectory = FileDirectory
        ofd.Filter = "Solid-CIM 3D Settings|*.scim;*.xml"
        ofd.Title = "Import Solid-CIM 3D Settings"
        ofd.DefaultExt = "scim"

        'Get the file name returned from the dialog
        ofd.FileName = ""
        Try
            ' If the dialog throws with the remembered folder, it is shown once more from the
            ' application settings folder. A cancelled dialog yields False.
            ReturnResult = ofd.ShowDialog()
        Catch ex As Exception
            ofd.InitialDirectory = AppSettingsFolder
            ReturnResult = ofd.ShowDialog()
        End Try

        If ReturnResult = True Then
            FileName = ofd.FileName
            ' Only the folder part is stored, so a file picked at C:\Data\shop.xml saves C:\Data
            ' as the next starting folder.
            SaveSetting("SCIM_SETTINGS", "USER_SETTINGS", "FILEDIR", Path.GetDirectoryName(FileName))

            'Read in New Settings Config
            If ofd.FileName.ToUpper.EndsWith(".SCIM") = True Then
                ReadSettings(FileName)
                Settings = New SCIMSettings
            Else
                Settings = Serializer.DeserializeConfiguration(FileName)
            End If


            'Link the new Settings Config to the ViewModel
            If Settings IsNot Nothing Then
                LinkSettings()
                If Settings.SettingsFileName = "" Then
                    Settings.SettingsFileName = Path.GetFileNameWithoutExtension(FileName).ToUpper
                End If
                SelectedSettingsFile = Settings.SettingsFileName
            Else
                MsgBox("Unable to load Solid-CIM Settings file. Please check your settings file and try again." + vbCrLf + vbCrLf +
                       "Please Contact Technical Support if this issue continues.", MsgBoxStyle.Exclamation, "Unable To Load Settings")
                If UnitFlag = 1 Then RadMetric.IsChecked = True
                Exit Sub
            End If

            'Update the ViewModel to reflect the changes
            ViewModel = New VM()
            ' The view model is rebuilt from scratch for the new file rather than updated in
            ' place.
            ViewModel.Initialize(FileName)
            'Update the Radio Buttons
            If UnitFlag = 1 Then
                RadMetric.IsChecked = True
            Else
                'Set UnitConversion to zero to prevent change processing of the UnitSystemCode
                UnitConversion = 0
                ' With UnitConversion at zero, calling the inch handler directly refreshes the
                ' inch display without converting values.
                RadInch_Checked()

            End If
            ' The settings lists are copied onto the new view model before it becomes the
            ' DataContext, so bindings see the loaded data when they attach.
            ViewModel.TypeList = Settings.MaterialTypeList
            ViewModel.Mats = Settings.MaterialList
            ViewModel.Holes = Settings.Holes
            ViewModel.BevelAngles = Settings.BevelAngles
            DataContext = ViewModel

            'Finally, mark the project as not containing unsaved changes
            ChangesDetected = False
        Else
            If UnitFlag = 1 Then RadMetric.IsChecked = True
        End If

    End Sub

    ''' <summary>
    ''' Validates the current entries and, only if no errors are found, asks for a file name and
    ''' writes the settings as XML.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As RoutedEventArgs)
        Dim sfd As Microsoft.Win32.SaveFileDialog = New Microsoft.Win32.SaveFileDialog()

        Dim UnitFlag As Integer
        Dim FileName As String
        Dim ParentFolder As String
        Dim ReturnResult As Boolean
        Dim MaterialsArray As New Collection

        'Temporarily turn off inch/metric checked changed to prevent extra run through (slow)
        If RadMetric.IsChecked = True Then
            UnitFlag = 1
            RadInch.IsChecked = True
        Else
            UnitFlag = 0
            RadInch.IsChecked = True
        End If

        'Run error checking on entered values and if there are errors, yell at the user
        GetCurrentSymbol(CurrentComboBoxSymbol)
        GetCurrentCutoutMinMax(CurrentCutoutMinMax)
        ErrorCheck()
        ' A count of exactly one gets the singular wording; any other non-zero count gets the
        ' plural message. Both paths restore the units and stop before any dialog opens.
        If Errors = 1 Then
            MsgBox(Prompt:="There is currently " & Errors & " Error. Please see below for the location of the error:" + Environment.NewLine + Environment.NewLine + LineItem,
                       Buttons:=MsgBoxStyle.Exclamation, Title:="Errors Detected")
            If UnitFlag = 1 Then RadMetric.IsChecked = True
            Exit Sub
        ElseIf Errors <> 0 Then
            MsgBox(Prompt:="There are currently " & Errors & " Errors. Please see below for the locations of the errors:" + Environment.NewLine + Environment.NewLine + LineItem,
                       Buttons:=MsgBoxStyle.OkOnly, Title:="Errors Detected")
            If UnitFlag = 1 Then RadMetric.IsChecked = True
            Exit Sub
        End If

        ParentFolder = GetSetting("SCIM_SETTINGS", "USER_SETTINGS", "FILEDIR", AppSettingsFolder)
        If ParentFolder.EndsWith("\") = False Then
            ParentFolder = ParentFolder & "\"
        End If
        ' Unlike import, the remembered folder is only used when it still exists, and no retry is
        ' made if the dialog fails.
        If Directory.Exists(ParentFolder) = True Then
            sfd.InitialDirectory = ParentFolder
        Else
            sfd.InitialDirectory = AppSettingsFolder
        End If
        sfd.Filter = "Solid-CIM 3D Settings|*.xml"
        sfd.Title = "Export Solid-CIM 3D Settings"
        sfd.DefaultExt = "xml"

        'Get the file name returned from the dialog
        sfd.FileName = ""
        ReturnResult = sfd.ShowDialog
        If ReturnResult = True Then
            FileName = sfd.FileName
            SaveSetting("SCIM_SETTINGS", "USER_SETTINGS", "FILEDIR", Path.GetDirectoryName(FileName))

            ' The selected settings name is cleared because the data now belongs to the exported
            ' file.
            SelectedSettingsFile = ""
            'Write out the settings to the file
            GenerateXML(FileName)
        End If
        ' Runs for both a saved and a cancelled export, so the unit buttons always end as they
        ' began.
        If UnitFlag = 1 Then
            RadMetric.IsChecked = True
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a folder and puts its path into the export folder box. Cancelling leaves
    ''' the box unchanged.
    ''' </summary>
    Private Sub btnExportFolder_Click(sender As Object, e As RoutedEventArgs) Handles btnExportFolder.Click
        Dim Dialog As Microsoft.WindowsAPICodePack.Dialogs.CommonOpenFileDialog = New Microsoft.WindowsAPICodePack.Dialogs.CommonOpenFileDialog()

        Dialog.Title = "Solid-CIM 3D Export Folder"
        Dialog.IsFolderPicker = True
        ' The current box text is used as the starting folder only when it is non-empty and exists
        ' on disk.
        If txtExportFolder.Text <> "" And Directory.Exists(txtExportFolder.Text) Then
            Dialog.InitialDirectory = txtExportFolder.Text
        Else
            Dialog.InitialDirectory = "C:\zalrelio_work\SCIM"
        End If
        If Dialog.ShowDialog() = Microsoft.WindowsAPICodePack.Dialogs.CommonFileDialogResult.Ok Then
            txtExportFolder.Text = Dialog.FileName
        End If
    End Sub

    ''' <summary>
    ''' Fills the window's controls from registry and user settings at start-up. Each value is read
    ''' from the current user first and, where a second read follows, from the local machine when
    ''' the user value comes back empty.
    ''' </summary>
    Private Sub ReadRegistrySettings()

        Dim ShellernFolder As String
        Dim ShellernVersion As String
        Dim TempString As String
        Dim objLockType As Object


        Dim Tab As Object

        'Read the AutoCAD Path Setting
        ShellernFolder = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\CIM-TECH.COM\Applications\Solid-CIM3D", "CurrentAcadPath", "")
        ' Registry.GetValue returns Nothing when the key is missing and VB treats Nothing as equal
        ' to "", so this fallback covers both a missing key and an empty value.
        If ShellernFolder = "" Then
            ShellernFolder = Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\CIM-TECH.COM\Applications\Solid-CIM3D", "CurrentAcadPath", "")
        End If

        'Read the Shellern GUID
        ShellernVersion = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\CIM-TECH.COM\Applications\Solid-CIM3D", "ApplicationGUID", "")
        If ShellernVersion = "" Then
            ShellernVersion = Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\CIM-TECH.COM\Applications\Solid-CIM3D", "ApplicationGUID", "")
        End If

        'Read the Shellern Settings Folder
        TempString = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "SettingsFolder", "")
        btnMappingAndFiltering.Visibility = Visibility.Visible

        'Get the Shellern Version, if not there get it from the other key
        Settings.Version = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\CIM-TECH.COM\Applications\Solid-CIM3D", "VERSION", "")
        Dim AcadUnits As String
        If Settings.Version = "" Then Settings.Version = Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\CIM-TECH.COM\Applications\Solid-CIM3D", "VERSION", "")
        lblVersion.Content = "Version: " + Settings.Version

        'Determine the units and toggle the radio button
        AcadUnits = GetSetting("SCIM_SETTINGS", "USER_SETTINGS", "ACAD", "")

        ' An ACAD value of "0" or "1" fixes the units and disables the unit group. Any other
        ' value, including the empty default, enables the group and uses the user's UNITS choice,
        ' which is inch unless it is exactly METRIC.
        Select Case AcadUnits
            Case "0"
                RadInch.IsChecked = True
                GroupSCIMSettingsUnits.IsEnabled = False

            Case "1"
                ' UnitConversion is set before IsChecked because checking the button raises its Checked
                ' handler straight away.
                UnitConversion = 1
                RadMetric.IsChecked = True
                GroupSCIMSettingsUnits.IsEnabled = False

            Case Else
                If GetSetting("SCIM_SETTINGS", "USER_SETTINGS", "UNITS", "INCH") = "METRIC" Then
                    UnitConversion = 1
                    RadMetric.IsChecked = True
                    GroupSCIMSettingsUnits.IsEnabled = True
                Else
                    ' The inch path leaves UnitConversion as it is.
                    RadInch.IsChecked = True
                    GroupSCIMSettingsUnits.IsEnabled = True
                End If

        End Select

        'Read the Lock Type
        If Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\CIM-TECH.COM\Applications", "Router-Cim", "") Is Nothing Then LockRegPath = "HKEY_CURRENT_USER\SOFTWARE\Bravinor" Else LockRegPath = "HKEY_CURRENT_USER\SOFTWARE\CIM-TECH.COM\Applications\Router-Cim"
        ' The lock type is read from whichever registry path was chosen on the line above. A value
        ' other than "0" or "1" leaves both lock radio buttons as they were.
        objLockType = Registry.GetValue(LockRegPath, "LockType", "0")

        If objLockType = "0" Then
            RadLocal.IsChecked = True
        ElseIf objLockType = "1" Then
            RadShared.IsChecked = True
        End If

        'Read the Splash Screen Setting
        If GetSetting("SCIM_SETTINGS", "USER_SETTINGS", "SPLASHSCREEN", "0") = "1" Then
            SplashScreenCheckBox.IsChecked = True
        Else
            SplashScreenCheckBox.IsChecked = False
        End If

        'Check if second shift is set and if yes, set that for the View Model
        CheckSecondShift()

        'Read the CommandCenter settings
        ReadCommandCenterSettings()


        'Determine the last Tab that was clicked on and select it
        Tab = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "Settings_Tab", "Geometric")
        ' The user value defaults to Geometric, so the machine key is consulted only when the
        ' stored user value is empty.
        If Tab = "" Then Tab = Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\CIM-TECH.COM\Applications\Solid-CIM3D", "Settings_Tab", "")

        ' The saved tab is reopened by raising its button's Click event, so it goes through the
        ' same handler as a real click. A name that matches no case opens no tab.
        Select Case Tab
            Case "Geometric"
                btnGeometric.RaiseEvent(New RoutedEventArgs(Primitives.ButtonBase.ClickEvent))

            Case "System"
                btnSystem.RaiseEvent(New RoutedEventArgs(Primitives.ButtonBase.ClickEvent))

            Case "AREC"
                btnAREC.RaiseEvent(New RoutedEventArgs(Primitives.ButtonBase.ClickEvent))

            Case "ColorsAndLayers"
                btnColoringAndLayers.RaiseEvent(New RoutedEventArgs(Primitives.ButtonBase.ClickEvent))

            Case "PartNumberAndHatch"
                btnPartNumberAndHatch.RaiseEvent(New RoutedEventArgs(Primitives.ButtonBase.ClickEvent))

            Case "CommandCenter"
                btnCommandCenter.RaiseEvent(New RoutedEventArgs(Primitives.ButtonBase.ClickEvent))

            Case "Options"
                ' Options and Custom are reopened only while their buttons are visible; otherwise
                ' Geometric is shown instead.
                If btnOptions.Visibility = Visibility.Visible Then
                    btnOptions.RaiseEvent(New RoutedEventArgs(Primitives.ButtonBase.ClickEvent))
                Else
                    btnGeometric.RaiseEvent(New RoutedEventArgs(Primitives.ButtonBase.ClickEvent))
                End If

            Case "Custom"
                If btnCustom.Visibility = Visibility.Visible Then
                    btnCustom.RaiseEvent(New RoutedEventArgs(Primitives.ButtonBase.ClickEvent))
                Else
                    btnGeometric.RaiseEvent(New RoutedEventArgs(Primitives.ButtonBase.ClickEvent))
                End If

        End Select

        ' The version list is filled first so the default version item can then be selected.
        GetAutoCADVersions()
        'Select the 2025 version as default
        ComboAutoCAD_Version.SelectedItem = ComboVersion2025
        ' The settings folder shown here is the one read earlier from the separate user key, not a
        ' unit or tab value.
        txtSettingsFolder.Text = TempString
        GetSettingsFiles()

    End Sub

End Class
End Namespace
