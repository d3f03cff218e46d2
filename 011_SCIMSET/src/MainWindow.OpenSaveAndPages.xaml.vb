' Runs the settings window's load, save and page switching around one SCIMSettings object and one
' VM view model, which the controls reach through DataContext. On load it lets only one instance
' run by way of a named mutex, fills Settings from the first settings source it finds, and hands
' Settings' lists to the view model. Save, OK and a change of the settings-file combo box each
' validate or prompt, switch the form to inch before passing a path to GenerateXML, and then
' restore the unit choice where the window stays open. The combo item whose background matches
' CurrentColor stands for the current settings, kept as Settings.xml in AppSettingsFolder. The
' page buttons show one canvas and hide or collapse the rest.
Imports Microsoft.Win32
Imports System
Imports System.Linq
Imports System.Xml.Serialization
Imports System.IO
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Namespace SCIMSET
Partial Public Class MainWindow
    ''' <summary>
    ''' The view model bound as DataContext; a new instance replaces it whenever another settings
    ''' file is loaded, so DataContext is reassigned after each load.
    ''' </summary>
    Public ViewModel As New VM
    Public AppFolder As String = "C:\Program Files\BraviNor.com, Inc\Solid-CIM3D\"
    ''' <summary>
    ''' Base folder for Settings.xml and Settings.scim. Open appends file names directly, so the
    ''' value must end with a backslash, while the combo handler adds one when it is missing.
    ''' </summary>
    Public AppSettingsFolder As String = "C:\Users\Public\Documents\BraviNor.Com\Solid-CIM3D\"
    ''' <summary>
    ''' Reset to 0 just before RadInch_Checked is called directly to restore inch units.
    ''' </summary>
    Private UnitConversion As Integer = 0
    ''' <summary>
    ''' Read after ErrorCheck: 0 lets the save go on, 1 gives the singular message, and any other
    ''' value gives the plural one; both non-zero cases stop before writing.
    ''' </summary>
    Private Errors As Integer = 0
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 9 by 5 strings, and CutoutMinMax holds 4 by 3.
    ''' </summary>
    Private Symbols(8, 4) As String
    Private CutoutMinMax(3, 2) As String
    Private CurrentComboBoxSymbol As String = ""
    Private SCIM2018 As Boolean = True

    ''' <summary>
    ''' The loaded settings; a whole new object replaces it on every load, and its lists are the
    ''' ones handed to the view model.
    ''' </summary>
    Private Settings As New SCIMSettings

    ''' <summary>
    ''' Opaque yellow (A=255, R=255, G=255, B=0). A combo item whose Background.ToString equals this
    ''' brush's string, "#FFFFFF00", is treated as the current settings set.
    ''' </summary>
    Private CurrentColor As SolidColorBrush = New SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 255, 255, 0))

    ''' <summary>
    ''' Takes the name of each settings file loaded through the combo box.
    ''' </summary>
    Private SelectedSettingsFile As String = ""
    ''' <summary>
    ''' Cleared after each load and save; while true, moving to another combo item asks whether to
    ''' save the item being left.
    ''' </summary>
    Public ChangesDetected As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs when the window's Loaded event fires, before the user can touch any control.
    ''' </summary>
    Sub Open() Handles MyBase.Loaded

        Dim SettingsFolder As String = AppSettingsFolder

        Dim currentDirectory As String = SettingsFolder

        Dim settingsSerializer As New SettingsSerializer

        Dim SCIMSettingsMutex As Mutex
        Const mutexName As String = "Solid-Cim Settings"
        Dim mutexAllowedAccess As Boolean = False

        ' The mutex is named, so it is seen across processes, and the window does not take
        ' ownership at creation.
        SCIMSettingsMutex = New Mutex(False, mutexName)
        ' A zero timeout makes WaitOne return at once. False means another process already owns
        ' the mutex, and End then stops this process before any settings are read.
        mutexAllowedAccess = SCIMSettingsMutex.WaitOne(0, False)

        If Not mutexAllowedAccess Then
            SCIMSettingsMutex.Close()
            SCIMSettingsMutex = Nothing
            End
        End If

        ' Starts on the Geometric page with the listed canvases Hidden.
        GeometricCanvas.Visibility = Visibility.Visible
        SystemCanvas.Visibility = Visibility.Hidden
        ARECCanvas.Visibility = Visibility.Hidden
        ColoringAndLayersCanvas.Visibility = Visibility.Hidden
        CommandCenterCanvas.Visibility = Visibility.Hidden
        PartNumberAndHatchCanvas.Visibility = Visibility.Hidden
        OptionsCanvas.Visibility = Visibility.Hidden
        HMICustomCanvas.Visibility = Visibility.Hidden
        HWHCustomCanvas.Visibility = Visibility.Hidden
        MappingAndFilteringCanvas.Visibility = Visibility.Hidden
        lblCurrentButton.Content = "Geometric"

        ' Sources are tried in a fixed order: Settings.xml in the settings folder, then the
        ' fallback folder's XML, then the .scim file in either folder, then built-in defaults.
        ' When the data did not come from XML, it is written as Settings.xml in the settings
        ' folder, so the next start takes the first branch.
        If File.Exists(currentDirectory & "Settings.xml") Then
            Settings = settingsSerializer.DeserializeConfiguration(currentDirectory & "Settings.xml")
            LinkSettings()
        ElseIf File.Exists("C:\Router-CIM\Solid-CIM3D\Settings.xml") Then
            Settings = settingsSerializer.DeserializeConfiguration("C:\Router-CIM\Solid-CIM3D\Settings.xml")
            LinkSettings()
        Else
            Dim scimSettingsFile As String
            If File.Exists(currentDirectory & "Settings.scim") Then
                scimSettingsFile = currentDirectory & "Settings.scim"

                ' ReadSettings runs before LinkSettings, and GenerateXML runs after both, in the
                ' same order as the other non-XML branches.
                ReadSettings(scimSettingsFile)
                LinkSettings()
                GenerateXML(currentDirectory & "Settings.xml")

            ElseIf File.Exists("C:\Router-CIM\Solid-CIM3D\Settings.scim") Then

                scimSettingsFile = "C:\Router-CIM\Solid-CIM3D\Settings.scim"

                ReadSettings(scimSettingsFile)
                LinkSettings()
                GenerateXML(currentDirectory & "Settings.xml")
            Else
                ' Defaults go into the same Settings instance, which is passed to its own methods
                ' as the target.
                Settings.PopulateDefaultLayersAndColors(Settings)
                Settings.PopulateDefaultSymbols(Settings)
                LinkSettings()
                GenerateXML(currentDirectory & "Settings.xml")
            End If
        End If

        ' An empty name becomes "SETTINGS"; Save later copies this name into the first combo item,
        ' so that item is never left blank.
        If Settings.SettingsFileName = "" Then Settings.SettingsFileName = "SETTINGS"
        ' The view model takes its lists from Settings here, before DataContext is set below, so
        ' the first binding sees them.
        ViewModel.TypeList = Settings.MaterialTypeList
        ViewModel.Mats = Settings.MaterialList
        ViewModel.Holes = Settings.Holes
        ViewModel.BevelAngles = Settings.BevelAngles

        ' FormatNumber with 0 decimals rounds to a whole number and applies digit grouping, e.g.
        ' "12.6" becomes "13". Each text must be numeric, or FormatNumber throws.
        txtHatchColor.Text = FormatNumber(txtHatchColor.Text, 0)
        txtIgnoreColor.Text = FormatNumber(txtIgnoreColor.Text, 0)
        txtHatchTransparency.Text = FormatNumber(txtHatchTransparency.Text, 0)
        txtRowsPerPage.Text = FormatNumber(txtRowsPerPage.Text, 0)

        ReadRegistrySettings()

        ' Set after the lists are assigned, so the bindings first read a filled view model.
        DataContext = ViewModel

        ' Cleared last so the state just loaded counts as unchanged.
        ChangesDetected = False

    End Sub

    ''' <summary>
    ''' Validates, then saves either as the current settings or into the named file chosen in the
    ''' combo box.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnSave.Click
        Dim SettingsFiles As New Collection
        Dim BackgroundMatchesCurrent As Boolean = False
        Dim CheckUnits As Integer

        Dim result As MsgBoxResult


        ' Named files go to the folder typed in txtSettingsFolder, with the selected item's text
        ' as the file name.
        Dim SettingsPath As String = txtSettingsFolder.Text

        Dim CurrentComboBoxItem As ComboBoxItem = ComboBoxSettingsFiles.SelectedValue
        Dim CurrentSettings As String = CurrentComboBoxItem.Content

        ' Gets whether RadMetric or RadInch was selected
        CheckUnits = If(RadMetric.IsChecked, 1, 0)
        ' The form is switched to inch before validation and writing. CheckUnits keeps the user's
        ' choice for the restore at the end.
        RadInch.IsChecked = True

        GetCurrentSymbol(CurrentComboBoxSymbol)
        ' CInt rounds CurrentCutoutMinMax to an Integer, so it must hold a numeric value within
        ' Integer range.
        GetCurrentCutoutMinMax(CInt(CurrentCutoutMinMax))


        ErrorCheck()

        ' DETERMINE IF ERROR CHECK DETECTED ANY ERRORS IN LAYERS AND COLORS
        ' STOPS PROGRAM IF FLAG

        If Errors = 1 Then
            ' LineItem supplies the error locations listed under the message. Both branches exit
            ' before anything is written.
            MsgBox("There is currently " & CStr(Errors) & " Error. Please see below for the location of the error:" & Environment.NewLine & Environment.NewLine & LineItem, MsgBoxStyle.Exclamation, "Errors Detected")
            Exit Sub
        ElseIf Errors <> 0 Then
            MsgBox("There are currently " & CStr(Errors) & " Errors. Please see below for the locations of the errors:" & Environment.NewLine & Environment.NewLine & LineItem, MsgBoxStyle.OkOnly, "Errors Detected")
            Exit Sub
        End If

        ' An item with the yellow background is saved as current without asking. Any other item
        ' brings a prompt: Yes also saves as current, No saves to the named file, and Cancel
        ' writes nothing but still restores the units below.
        If CurrentComboBoxItem.Background.ToString = CurrentColor.ToString Then
            BackgroundMatchesCurrent = True
        Else
            result = MsgBox("Would you like to save settings as the Current Settings?", MsgBoxStyle.YesNoCancel, "Save Settings")
        End If

        ' SAVES TO REGISTRY IF 'CURRENT SETTINGS' IS PICKED FROM COMBOBOX
        If result = MsgBoxResult.Yes Or BackgroundMatchesCurrent = True Then


            ' Units and the splash choice go through VB's SaveSetting, which stores them per user
            ' in the registry under the SCIM_SETTINGS application and USER_SETTINGS section.
            If RadMetric.IsChecked Then
                SaveSetting("SCIM_SETTINGS", "USER_SETTINGS", "UNITS", "METRIC")
            Else
                SaveSetting("SCIM_SETTINGS", "USER_SETTINGS", "UNITS", "INCH")
            End If

            If SplashScreenCheckBox.IsChecked Then
                SaveSetting("SCIM_SETTINGS", "USER_SETTINGS", "SPLASHSCREEN", "1")
            Else
                SaveSetting("SCIM_SETTINGS", "USER_SETTINGS", "SPLASHSCREEN", "0")
            End If

            ' Unlike OK, Save also records the settings folder in the registry.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "Second_shift", txtSecondShift.Text)
            Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "SettingsFolder", txtSettingsFolder.Text)
            SaveAutoCADCurrentVersion()

            ' Set again after the registry writes so the form is in inch when GenerateXML runs.
            RadInch.IsChecked = True

            GenerateXML(AppSettingsFolder & "Settings.xml")
            WriteCommandCenterSettings()

            ' ChangesDetected is cleared before item 0 is selected. If the selection changes, the
            ' combo handler runs and would otherwise offer to save again before loading that item.
            ComboBoxSettingsFiles.Items.Item(0).Content = Settings.SettingsFileName
            ChangesDetected = False
            ComboBoxSettingsFiles.SelectedIndex = 0

            MsgBox("Current Settings Saved", MsgBoxStyle.OkOnly, "Settings Saved")

            ' PROMPTS TO SAVE FILE IF SAVED SETTINGS IS SELECTED FROM COMBOBOX
        ElseIf result = MsgBoxResult.No Then
            ' The separator is added only when missing, e.g. folder "D:\Sets" and item "Shop" give
            ' "D:\Sets\Shop.xml".
            If Not SettingsPath.EndsWith("\") Then
                GenerateXML(SettingsPath & "\" & CurrentSettings & ".xml")
            Else
                GenerateXML(SettingsPath & CurrentSettings & ".xml")
            End If
            MsgBox(CurrentSettings & " Settings Saved", MsgBoxStyle.OkOnly, "Settings Saved")
        End If


        ' Setting IsChecked to True on an already checked RadInch raises no Checked event, so
        ' RadInch_Checked is called directly, with UnitConversion reset first.
        If CheckUnits = 1 Then
            RadMetric.IsChecked = True
        Else
            UnitConversion = 0
            RadInch_Checked()
        End If


        ChangesDetected = False

    End Sub

    ''' <summary>
    ''' Offers to save the item being left, then loads the newly selected item into a new Settings
    ''' object and a new view model.
    ''' </summary>
    Private Sub ComboBoxSettingsFiles_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles ComboBoxSettingsFiles.SelectionChanged

        Dim SettingsFile As String

        Dim SettingsPath As String = txtSettingsFolder.Text

        Dim mySerializer As New SettingsSerializer

        Dim CurrentComboBoxItem As ComboBoxItem
        Dim CheckUnits As Integer

        Dim Dir As String = txtSettingsFolder.Text


        ' SelectedValue is Nothing when no item is selected, and then nothing is saved or loaded.
        If ComboBoxSettingsFiles.SelectedValue IsNot Nothing Then


            ' PROMPT WHETHER TO SAVE CHANGES/Returns Serialized SCIMSettings OBJECT
            If ChangesDetected And ComboBoxSettingsFiles.SelectionBoxItem <> "" Then

                ' RemovedItems(0) is the item being left, so the save uses its name rather than
                ' the new selection's.
                CurrentComboBoxItem = e.RemovedItems(0)
                SettingsFile = CurrentComboBoxItem.Content

                If MsgBox("Would you like to save changes to " & SettingsFile & " ?", MsgBoxStyle.YesNo, "Save Changes") = MsgBoxResult.Yes Then
                    ' Same inch switch as in btnSave_Click. Only metric is restored here, because
                    ' the load below reads the radio buttons again.
                    CheckUnits = If(RadMetric.IsChecked, 1, 0)
                    RadInch.IsChecked = True
                    If Not Dir.EndsWith("\") Then
                        GenerateXML(Dir & "\" & SettingsFile & ".xml")
                    Else
                        GenerateXML(Dir & SettingsFile & ".xml")
                    End If
                    MsgBox(SettingsFile & " Settings Saved", MsgBoxStyle.OkOnly, "Settings Saved")

                    ' When the item left is the current set, the saved data is also written to
                    ' Settings.xml in AppSettingsFolder.
                    If CurrentComboBoxItem.Background.ToString = CurrentColor.ToString Then
                        SettingsFile = "Settings"
                        If Not AppSettingsFolder.EndsWith("\") Then
                            GenerateXML(AppSettingsFolder & "\" & SettingsFile & ".xml")
                        Else
                            GenerateXML(AppSettingsFolder & SettingsFile & ".xml")
                        End If

                    End If

                    If CheckUnits = 1 Then RadMetric.IsChecked = True

                End If

            End If

            ' The new item's text names the file, unless it is the yellow current item, which
            ' loads from Settings.xml in AppSettingsFolder.
            CurrentComboBoxItem = ComboBoxSettingsFiles.SelectedValue
            SettingsFile = CStr(CurrentComboBoxItem.Content)

            ' When the folder does not exist, nothing loads and ChangesDetected keeps its value.
            If Directory.Exists(SettingsPath) Then

                If Not SettingsPath.EndsWith("\") Then SettingsPath = SettingsPath & "\"


                If CurrentComboBoxItem.Background.ToString = CurrentColor.ToString Then
                    SettingsPath = AppSettingsFolder
                    SettingsFile = "Settings"
                End If

                ' Gets whether RadMetric or RadInch was selected
                CheckUnits = If(RadMetric.IsChecked, 1, 0)
                RadInch.IsChecked = True


                ' Populates the SCIMSettings Object after reading the settings XML file
                ViewModel = New VM()

                ' If the file is missing, Settings keeps the previous load, and the new view model
                ' is filled from it below.
                If File.Exists(SettingsPath & SettingsFile & ".xml") Then
                    ViewModel.Initialize(SettingsPath & SettingsFile & ".xml")
                    Settings = mySerializer.DeserializeConfiguration(SettingsPath & SettingsFile & ".xml")
                    LinkSettings()
                    If Settings.SettingsFileName = "" Then
                        ' A missing name falls back to the file name in upper case, e.g. "Shop"
                        ' becomes "SHOP".
                        Settings.SettingsFileName = System.IO.Path.GetFileNameWithoutExtension(SettingsFile).ToUpper
                    End If
                    SelectedSettingsFile = Settings.SettingsFileName
                End If

                ' Same restore pattern as in btnSave_Click, run only after the file has been read.
                If CheckUnits = 1 Then
                    RadMetric.IsChecked = True
                Else
                    UnitConversion = 0
                    RadInch_Checked()
                End If

                ' Pulls values from SCIMSettings and populates data
                lblCurrentSettingsFile.Content = ""

                ' These are assigned after Initialize, so for these four properties the lists from
                ' Settings replace anything Initialize put there.
                ViewModel.TypeList = Settings.MaterialTypeList
                ViewModel.Mats = Settings.MaterialList
                ViewModel.Holes = Settings.Holes
                ViewModel.BevelAngles = Settings.BevelAngles

                ' Populate data
                DataContext = ViewModel

                CheckSecondShift()


                ' Cleared last so the freshly loaded file counts as unchanged.
                ChangesDetected = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Validates like Save, always writes as the current settings without asking, and then closes
    ''' the window.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnOk.Click

        Dim SettingsFiles As New Collection

        GetCurrentSymbol(CurrentComboBoxSymbol)
        GetCurrentCutoutMinMax(CInt(CurrentCutoutMinMax))

        Dim SettingsFileString As String = AppSettingsFolder & "Settings.scim"

        ErrorCheck()

        ' DETERMINE IF ERROR CHECK DETECTED ANY ERRORS IN LAYERS AND COLORS
        ' STOPS PROGRAM IF FLAG
        If Errors = 1 Then
            MsgBox("There is currently " & CStr(Errors) & " Error. Please see below for the location of the error:" & Environment.NewLine & Environment.NewLine & LineItem, MsgBoxStyle.Exclamation, "Errors Detected")
            Exit Sub
        ElseIf Errors <> 0 Then
            MsgBox("There are currently " & CStr(Errors) & " Errors. Please see below for the locations of the errors:" & Environment.NewLine & Environment.NewLine & LineItem, MsgBoxStyle.OkOnly, "Errors Detected")
            Exit Sub
        End If

        ' Same registry writes as Save's current-settings branch, except that the settings folder
        ' is not recorded.
        If RadMetric.IsChecked Then
            SaveSetting("SCIM_SETTINGS", "USER_SETTINGS", "UNITS", "METRIC")
        Else
            SaveSetting("SCIM_SETTINGS", "USER_SETTINGS", "UNITS", "INCH")
        End If

        If SplashScreenCheckBox.IsChecked Then
            SaveSetting("SCIM_SETTINGS", "USER_SETTINGS", "SPLASHSCREEN", "1")
        Else
            SaveSetting("SCIM_SETTINGS", "USER_SETTINGS", "SPLASHSCREEN", "0")
        End If

        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "Second_shift", txtSecondShift.Text)
        SaveAutoCADCurrentVersion()

        ' Inch is set just before writing. The unit choice is not restored, because the window
        ' closes right after.
        RadInch.IsChecked = True
        GenerateXML(AppSettingsFolder & "Settings.xml")
        WriteCommandCenterSettings()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Handles both Close and Cancel, and neither writes anything.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnClose.Click, btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each page button shows its own canvas, keeps GroupSCIMSettingsUnits visible, sets the
    ''' caption, and collapses or hides the other pages. A Collapsed canvas gives up its layout
    ''' space, while a Hidden one keeps it.
    ''' </summary>
    Private Sub btnGeometric_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        GeometricCanvas.Visibility = Visibility.Visible
        SystemCanvas.Visibility = Visibility.Collapsed
        ARECCanvas.Visibility = Visibility.Collapsed
        CommandCenterCanvas.Visibility = Visibility.Collapsed
        GroupSCIMSettingsUnits.Visibility = Visibility.Visible
        ColoringAndLayersCanvas.Visibility = Visibility.Collapsed
        PartNumberAndHatchCanvas.Visibility = Visibility.Collapsed
        OptionsCanvas.Visibility = Visibility.Collapsed
        MaterialTypeCanvas.Visibility = Visibility.Collapsed
        lblCurrentButton.Content = "Geometric"
        HMICustomCanvas.Visibility = Visibility.Hidden
        HWHCustomCanvas.Visibility = Visibility.Hidden
        SBCustomCanvas.Visibility = Visibility.Hidden
        MappingAndFilteringCanvas.Visibility = Visibility.Hidden


    End Sub

    Private Sub btnSystem_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        GeometricCanvas.Visibility = Visibility.Collapsed
        SystemCanvas.Visibility = Visibility.Visible
        ARECCanvas.Visibility = Visibility.Collapsed
        CommandCenterCanvas.Visibility = Visibility.Collapsed
        GroupSCIMSettingsUnits.Visibility = Visibility.Visible
        ColoringAndLayersCanvas.Visibility = Visibility.Collapsed
        PartNumberAndHatchCanvas.Visibility = Visibility.Collapsed
        OptionsCanvas.Visibility = Visibility.Collapsed
        MaterialTypeCanvas.Visibility = Visibility.Collapsed
        lblCurrentButton.Content = "System"
        HMICustomCanvas.Visibility = Visibility.Hidden
        HWHCustomCanvas.Visibility = Visibility.Hidden
        SBCustomCanvas.Visibility = Visibility.Hidden
        MappingAndFilteringCanvas.Visibility = Visibility.Hidden
    End Sub

    Private Sub btnAREC_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        GeometricCanvas.Visibility = Visibility.Collapsed
        SystemCanvas.Visibility = Visibility.Collapsed
        ARECCanvas.Visibility = Visibility.Visible
        CommandCenterCanvas.Visibility = Visibility.Collapsed
        GroupSCIMSettingsUnits.Visibility = Visibility.Visible
        ColoringAndLayersCanvas.Visibility = Visibility.Collapsed
        PartNumberAndHatchCanvas.Visibility = Visibility.Collapsed
        OptionsCanvas.Visibility = Visibility.Collapsed
        MaterialTypeCanvas.Visibility = Visibility.Collapsed
        lblCurrentButton.Content = "Appearance Recognition"
        HMICustomCanvas.Visibility = Visibility.Hidden
        HWHCustomCanvas.Visibility = Visibility.Hidden
        SBCustomCanvas.Visibility = Visibility.Hidden
        MappingAndFilteringCanvas.Visibility = Visibility.Hidden
    End Sub

    Private Sub btnCommandCenter_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        GeometricCanvas.Visibility = Visibility.Collapsed
        SystemCanvas.Visibility = Visibility.Collapsed
        ARECCanvas.Visibility = Visibility.Collapsed
        CommandCenterCanvas.Visibility = Visibility.Visible
        GroupSCIMSettingsUnits.Visibility = Visibility.Visible
        ColoringAndLayersCanvas.Visibility = Visibility.Collapsed
        PartNumberAndHatchCanvas.Visibility = Visibility.Collapsed
        OptionsCanvas.Visibility = Visibility.Collapsed
        MaterialTypeCanvas.Visibility = Visibility.Collapsed
        lblCurrentButton.Content = "Command Center"
        HMICustomCanvas.Visibility = Visibility.Hidden
        HWHCustomCanvas.Visibility = Visibility.Hidden
        SBCustomCanvas.Visibility = Visibility.Hidden
        MappingAndFilteringCanvas.Visibility = Visibility.Hidden
    End Sub

    Private Sub btnMaterialType_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        GeometricCanvas.Visibility = Visibility.Collapsed
        SystemCanvas.Visibility = Visibility.Collapsed
        ARECCanvas.Visibility = Visibility.Collapsed
        CommandCenterCanvas.Visibility = Visibility.Collapsed
        GroupSCIMSettingsUnits.Visibility = Visibility.Visible
        ColoringAndLayersCanvas.Visibility = Visibility.Collapsed
        PartNumberAndHatchCanvas.Visibility = Visibility.Collapsed
        OptionsCanvas.Visibility = Visibility.Collapsed
        MaterialTypeCanvas.Visibility = Visibility.Visible
        lblCurrentButton.Content = "Material Types"
        HMICustomCanvas.Visibility = Visibility.Hidden
        HWHCustomCanvas.Visibility = Visibility.Hidden
        SBCustomCanvas.Visibility = Visibility.Hidden
        MappingAndFilteringCanvas.Visibility = Visibility.Hidden
    End Sub

    Private Sub btnColoringAndLayers_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        GeometricCanvas.Visibility = Visibility.Collapsed
        SystemCanvas.Visibility = Visibility.Collapsed
        ARECCanvas.Visibility = Visibility.Collapsed
        CommandCenterCanvas.Visibility = Visibility.Collapsed
        GroupSCIMSettingsUnits.Visibility = Visibility.Visible
        ColoringAndLayersCanvas.Visibility = Visibility.Visible
        PartNumberAndHatchCanvas.Visibility = Visibility.Collapsed
        OptionsCanvas.Visibility = Visibility.Collapsed
        MaterialTypeCanvas.Visibility = Visibility.Collapsed
        lblCurrentButton.Content = "Colors & Layers"
        HMICustomCanvas.Visibility = Visibility.Hidden
        HWHCustomCanvas.Visibility = Visibility.Hidden
        SBCustomCanvas.Visibility = Visibility.Hidden
        MappingAndFilteringCanvas.Visibility = Visibility.Hidden
    End Sub

    Private Sub btnPartNumberAndHatch_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        GeometricCanvas.Visibility = Visibility.Collapsed
        SystemCanvas.Visibility = Visibility.Collapsed
        ARECCanvas.Visibility = Visibility.Collapsed
        CommandCenterCanvas.Visibility = Visibility.Collapsed
        GroupSCIMSettingsUnits.Visibility = Visibility.Visible
        ColoringAndLayersCanvas.Visibility = Visibility.Collapsed
        PartNumberAndHatchCanvas.Visibility = Visibility.Visible
        OptionsCanvas.Visibility = Visibility.Collapsed
        MaterialTypeCanvas.Visibility = Visibility.Collapsed
        lblCurrentButton.Content = "Part Number & Hatch"
        HMICustomCanvas.Visibility = Visibility.Hidden
        HWHCustomCanvas.Visibility = Visibility.Hidden
        SBCustomCanvas.Visibility = Visibility.Hidden
        MappingAndFilteringCanvas.Visibility = Visibility.Hidden

    End Sub

    Private Sub btnOptions_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnOptions.Click
        GeometricCanvas.Visibility = Visibility.Collapsed
        SystemCanvas.Visibility = Visibility.Collapsed
        ARECCanvas.Visibility = Visibility.Collapsed
        CommandCenterCanvas.Visibility = Visibility.Collapsed
        GroupSCIMSettingsUnits.Visibility = Visibility.Visible
        ColoringAndLayersCanvas.Visibility = Visibility.Collapsed
        PartNumberAndHatchCanvas.Visibility = Visibility.Collapsed
        OptionsCanvas.Visibility = Visibility.Visible
        MaterialTypeCanvas.Visibility = Visibility.Collapsed
        lblCurrentButton.Content = "Options"
        HMICustomCanvas.Visibility = Visibility.Hidden
        HWHCustomCanvas.Visibility = Visibility.Hidden
        SBCustomCanvas.Visibility = Visibility.Hidden
        MappingAndFilteringCanvas.Visibility = Visibility.Hidden
    End Sub

    ''' <summary>
    ''' This page hides the other canvases instead of collapsing them, so they keep their layout
    ''' space.
    ''' </summary>
    Private Sub btnMappingAndFiltering_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnMappingAndFiltering.Click
        GeometricCanvas.Visibility = Visibility.Hidden
        SystemCanvas.Visibility = Visibility.Hidden
        ARECCanvas.Visibility = Visibility.Hidden
        CommandCenterCanvas.Visibility = Visibility.Hidden
        GroupSCIMSettingsUnits.Visibility = Visibility.Visible
        ColoringAndLayersCanvas.Visibility = Visibility.Hidden
        PartNumberAndHatchCanvas.Visibility = Visibility.Hidden
        OptionsCanvas.Visibility = Visibility.Hidden
        MaterialTypeCanvas.Visibility = Visibility.Hidden
        lblCurrentButton.Content = "Mapping & Filtering"
        HMICustomCanvas.Visibility = Visibility.Hidden
        HWHCustomCanvas.Visibility = Visibility.Hidden
        SBCustomCanvas.Visibility = Visibility.Hidden
        MappingAndFilteringCanvas.Visibility = Visibility.Visible


    End Sub


    ''' <summary>
    ''' The custom page depends on the txtSecondShift text, compared case-insensitively, e.g. "hmi"
    ''' shows the HMI canvas.
    ''' </summary>
    Private Sub btnCustom_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        GeometricCanvas.Visibility = Visibility.Collapsed
        SystemCanvas.Visibility = Visibility.Collapsed
        ARECCanvas.Visibility = Visibility.Collapsed
        CommandCenterCanvas.Visibility = Visibility.Collapsed
        GroupSCIMSettingsUnits.Visibility = Visibility.Visible
        ColoringAndLayersCanvas.Visibility = Visibility.Collapsed
        PartNumberAndHatchCanvas.Visibility = Visibility.Collapsed
        OptionsCanvas.Visibility = Visibility.Collapsed
        MaterialTypeCanvas.Visibility = Visibility.Collapsed
        MappingAndFilteringCanvas.Visibility = Visibility.Hidden
        lblCurrentButton.Content = "Custom"

        ' Any other value shows no custom canvas, and this handler does not hide a custom canvas
        ' that is already visible.
        Select Case txtSecondShift.Text.ToUpper

            Case "HWH"
                HWHCustomCanvas.Visibility = Visibility.Visible

            Case "HMI"
                HMICustomCanvas.Visibility = Visibility.Visible

            Case "SB"
                SBCustomCanvas.Visibility = Visibility.Visible
        End Select


    End Sub

End Class
End Namespace
