' Loads a dropped settings file into the window, copies a set of monitoring options between the
' current user's registry and the window's check boxes and editors, and gathers layer names and
' button colors into the settings object. A drop reads a .SCIM or .XML file into Settings,
' reapplies the unit choice that was active before the drop, then gives Settings' lists to
' ViewModel and sets it as DataContext. ReadCommandCenterSettings and WriteCommandCenterSettings
' use matching key paths and value names, so each value read at load is written back to the same
' place. CommandCenterMonitoring and PostContractTerminationOptions run on each Checked or
' Unchecked event and enable a control only when the boxes above it are checked. Get_Colors_Layers
' rebuilds Settings.LayerNamesAndColorsCol from the layer text boxes and color buttons.
Imports System.Drawing
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports Infragistics.Windows.Editors

Imports System.Runtime.InteropServices

Imports System.Xml
Imports System.Xml.Serialization

Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Xml.Schema

Imports System.IO

Imports System.Collections.ObjectModel


Namespace SCIMSET
Partial Public Class MainWindow
    Inherits System.Windows.Window

#Region "Properties"

#End Region

#Region "Drop Event"

    ''' <summary>
    ''' Handles a file dropped on the window. Only the first dropped file is used, and its extension
    ''' chooses the reader.
    ''' </summary>
    Private Sub Window_Drop(sender As Object, e As DragEventArgs)

        ' Read file
        Dim SerializerObj As SettingsSerializer = New SettingsSerializer()

        ' The unit choice is captured before any loading because the .SCIM branch sets RadInch
        ' checked. Reading RadMetric afterward could report the loaded state rather than the one
        ' the user had when dropping.
        Dim MetricCheck As Integer

        If RadMetric.IsChecked Then
            MetricCheck = 1
        Else
            MetricCheck = 0
        End If


        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' FileDrop data is an array of paths, and index 0 takes the first. Any further files
            ' in the same drop are ignored.
            Dim file As String = e.Data.GetData(DataFormats.FileDrop)(0)
            ' Upper-casing the extension makes the match case-insensitive, so "job.xml" and
            ' "JOB.XML" both reach the .XML branch.
            Dim fileExtension As String = Path.GetExtension(file).ToUpper()
            ' An extension other than .SCIM or .XML matches no case, so Settings keeps its earlier
            ' contents. The steps after the Select still run on those contents.
            Select Case fileExtension
                Case ".SCIM"
                    ' The .SCIM branch forces inch units before ReadSettings runs. The user's
                    ' earlier choice is restored further down from MetricCheck.
                    RadInch.IsChecked = True
                    ReadSettings(file)
                    LinkSettings()

                Case ".XML"
                    ' The XML branch replaces the whole Settings object with the deserialized one,
                    ' instead of filling the existing object as ReadSettings does.
                    Settings = SerializerObj.DeserializeConfiguration(file)
                    LinkSettings()

                    ' Only the XML branch passes the file to ViewModel.Initialize.
                    ViewModel.Initialize(file)

            End Select

            ' A loaded file with a blank name gets one from the dropped path. For example,
            ' "shop.xml" becomes "SHOP", without folder or extension.
            If Settings.SettingsFileName = "" Then
                Settings.SettingsFileName = System.IO.Path.GetFileNameWithoutExtension(file).ToUpper()
            End If

            ' UnitConversion is set before the unit routine runs so that the routine can read it.
            If MetricCheck = 1 Then
                ' The branch calls the unit handler directly with the captured choice. The loaded
                ' values are then shown in the units that were active before the drop.
                UnitConversion = 1
                RadMetric_Checked()
            Else
                UnitConversion = 0
                RadInch_Checked()
            End If

            ' The lists are copied from Settings after the unit routine has run, so ViewModel
            ' takes them in their final state.
            ViewModel.TypeList = Settings.MaterialTypeList
            ViewModel.Mats = Settings.MaterialList
            ViewModel.Holes = Settings.Holes
            ViewModel.BevelAngles = Settings.BevelAngles
            ' DataContext is set last, after every list has been assigned, so bindings read the
            ' lists of the newly loaded settings.
            DataContext = ViewModel

        End If


    End Sub

#End Region

#Region "Registry Entries"

    ''' <summary>
    ''' Loads the monitoring options from the current user's registry into the controls. Each
    ''' missing value falls back to the default given as the third argument.
    ''' </summary>
    Public Sub ReadCommandCenterSettings()

        ' A flag counts as on only when its stored value equals "1". Any other stored value, and
        ' the default "0", leave the box unchecked.
        If Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_PublishMessages", "0") = "1" Then
            CCMessagesYes.IsChecked = True
        Else
            CCMessagesYes.IsChecked = False
        End If

        If Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_TerminateOnAnomaly", "0") = "1" Then
            CCTermAnomalyYes.IsChecked = True
        Else
            CCTermAnomalyYes.IsChecked = False
        End If

        If Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_RestartAfterTermination", "0") = "1" Then
            CCRestartYes.IsChecked = True
        Else
            CCRestartYes.IsChecked = False
        End If

        If Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_CommandCenterMonitoringActive", "0") = "1" Then
            CCSCIMMonitorYes.IsChecked = True
        Else
            CCSCIMMonitorYes.IsChecked = False
        End If

        ' This flag lives under a different key from the flags above it.
        ' WriteCommandCenterSettings writes it to the same key.
        If Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\CommandCenter", "StartCommandCenterMonitor", "0") = "1" Then
            CCStartCommandCenter.IsChecked = True
        Else
            CCStartCommandCenter.IsChecked = False
        End If

        ' Times are stored in milliseconds and shown in seconds. With the default 180000 the
        ' editor shows 180.
        ScrollInterval.Text = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_PulseReadInterval", "180000") / 1000
        ' The no-contact threshold is shown in whole minutes. With the default 100000, 100000 /
        ' 60000 = 1.67 rounds to 2, and writing it back stores 2 * 60 * 1000 = 120000.
        ScrollThreshold.Text = Math.Round(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_NoContactThreshold", "100000") / 60000)
        ' The heartbeat uses the same milliseconds-to-seconds step. The default 3000 shows as 3.
        ScrollHearbeat.Text = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_Pulse", "3000") / 1000

        ' The three post-termination values come from a third key. The write method uses the same
        ' key for them.
        If Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D", "scim_MonitorPostContractTermination", "0") = "1" Then
            CCSCIMMonitorForExit.IsChecked = True
        Else
            CCSCIMMonitorForExit.IsChecked = False
        End If

        If Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D", "scim_TerminateIfActiveAfterContractTermination", "0") = "1" Then
            CCSCIMTerminateOnFailToExit.IsChecked = True
        Else
            CCSCIMTerminateOnFailToExit.IsChecked = False
        End If

        ' The default 30000 ms shows as a 30-second delay.
        Me.ScrollDelayBeforeTerminating.Text = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D", "scim_DelayInAppTerminationAfterContractTermination", "30000") / 1000

        ' The enabled states are set once more after loading. Setting IsChecked to a value it
        ' already holds raises no Checked or Unchecked event, so the handlers may not have run.
        CommandCenterMonitoring()

    End Sub

    ''' <summary>
    ''' Saves the controls back to the same registry values that ReadCommandCenterSettings reads.
    ''' Flags are written as "1" or "0" strings.
    ''' </summary>
    Public Sub WriteCommandCenterSettings()

        'CC Options 
        If CCMessagesYes.IsChecked = True Then
            ' Only an IsChecked of True writes "1". False and an indeterminate Nothing both write
            ' "0".
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_PublishMessages", "1")
        Else
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_PublishMessages", "0")
        End If

        If CCTermAnomalyYes.IsChecked = True Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_TerminateOnAnomaly", "1")
        Else
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_TerminateOnAnomaly", "0")
        End If

        If CCRestartYes.IsChecked = True Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_RestartAfterTermination", "1")
        Else
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_RestartAfterTermination", "0")
        End If

        If CCSCIMMonitorYes.IsChecked = True Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_CommandCenterMonitoringActive", "1")
        Else
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_CommandCenterMonitoringActive", "0")
        End If

        If CCStartCommandCenter.IsChecked = True Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\CommandCenter", "StartCommandCenterMonitor", "1")
        Else
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\CommandCenter", "StartCommandCenterMonitor", "0")
        End If

        'Monitoring Parameters
        'Pulse
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_PulseReadInterval", CDbl(ScrollInterval.Text) * 1000)
        ' The minutes shown are converted back to milliseconds, so 2 becomes 120000. CDbl throws
        ' on text that is not a number, and a throw stops the method with the later values still
        ' unwritten.
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_NoContactThreshold", CDbl(ScrollThreshold.Text) * 60 * 1000)
        ' Seconds back to milliseconds. A heartbeat of 3 is saved as 3000.
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D", "scim_Pulse", CDbl(ScrollHearbeat.Text) * 1000)

        'Post Contract Termination
        If CCSCIMMonitorForExit.IsChecked = True Then
            ' The disabled state of these boxes does not change IsChecked, so their values are
            ' saved even while their group is greyed out.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D", "scim_MonitorPostContractTermination", "1")
        Else
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D", "scim_MonitorPostContractTermination", "0")
        End If

        If CCSCIMTerminateOnFailToExit.IsChecked = True Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D", "scim_TerminateIfActiveAfterContractTermination", "1")
        Else
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D", "scim_TerminateIfActiveAfterContractTermination", "0")
        End If

        ' Seconds back to milliseconds, under the same key the read method uses for this value. A
        ' delay of 30 is saved as 30000.
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\Solid-CIM3D", "scim_DelayInAppTerminationAfterContractTermination", CDbl(ScrollDelayBeforeTerminating.Text) * 1000)

    End Sub


    ''' <summary>
    ''' Enables controls by rank. The start box gates the monitor box, and the monitor box gates
    ''' every option below it. It runs when either box changes and at the end of
    ''' ReadCommandCenterSettings.
    ''' </summary>
    Private Sub CommandCenterMonitoring() Handles CCStartCommandCenter.Checked,
                                                  CCStartCommandCenter.Unchecked, CCSCIMMonitorYes.Checked,
                                                  CCSCIMMonitorYes.Unchecked
        'Running this method after changes in the window.
        If CCStartCommandCenter.IsChecked = True Then
            ' The monitor box can be changed only while the start box is checked.
            CCSCIMMonitorYes.IsEnabled = True
            ' Disabling a control does not uncheck it, so the controls below keep their values
            ' while greyed out.
            If CCSCIMMonitorYes.IsChecked = True Then
                CCMessagesYes.IsEnabled = True
                CCTermAnomalyYes.IsEnabled = True
                CCRestartYes.IsEnabled = True
                MonitoringParameters.IsEnabled = True
                PostContractTermination.IsEnabled = True
                CCSCIMMonitorForExit.IsEnabled = True
                ' With monitoring on, the three controls outside the group follow
                ' CCSCIMMonitorForExit rather than being enabled here.
                PostContractTerminationOptions()
            Else
                ' With monitoring off, everything below the monitor box is disabled, including the
                ' three controls outside the PostContractTermination group.
                CCMessagesYes.IsEnabled = False
                CCTermAnomalyYes.IsEnabled = False
                CCRestartYes.IsEnabled = False
                PostContractTermination.IsEnabled = False
                MonitoringParameters.IsEnabled = False
                CCSCIMTerminateOnFailToExit.IsEnabled = False
                Me.lblDelayBeforeTerminating.IsEnabled = False
                Me.ScrollDelayBeforeTerminating.IsEnabled = False
            End If
        Else
            ' With the start box off, the monitor box is disabled as well, whatever its own
            ' checked state.
            CCSCIMMonitorYes.IsEnabled = False
            CCMessagesYes.IsEnabled = False
            CCTermAnomalyYes.IsEnabled = False
            CCRestartYes.IsEnabled = False
            PostContractTermination.IsEnabled = False
            MonitoringParameters.IsEnabled = False
            CCSCIMTerminateOnFailToExit.IsEnabled = False
            Me.lblDelayBeforeTerminating.IsEnabled = False
            Me.ScrollDelayBeforeTerminating.IsEnabled = False
        End If
    End Sub

    ''' <summary>
    ''' In the layout, the terminate box, the delay label and the delay editor sit outside the
    ''' PostContractTermination group. The group's IsEnabled does not reach them, so this method
    ''' and CommandCenterMonitoring set their state.
    ''' </summary>
    Private Sub PostContractTerminationOptions() Handles CCSCIMMonitorForExit.Checked, CCSCIMMonitorForExit.Unchecked
        ' This handler follows only CCSCIMMonitorForExit. The two higher levels are checked by
        ' CommandCenterMonitoring before it calls this method.
        If CCSCIMMonitorForExit.IsChecked Then
            CCSCIMTerminateOnFailToExit.IsEnabled = True
            Me.lblDelayBeforeTerminating.IsEnabled = True
            Me.ScrollDelayBeforeTerminating.IsEnabled = True
        Else
            CCSCIMTerminateOnFailToExit.IsEnabled = False
            Me.lblDelayBeforeTerminating.IsEnabled = False
            Me.ScrollDelayBeforeTerminating.IsEnabled = False
        End If
    End Sub

    '-----------------------------------------------------------------------

    Private Sub Get_Colors_Layers(ByRef Color_Layer_Collection As ObservableCollection(Of SCIMSettings.LayerNameAndColor))

        ' Rebuilds Settings.LayerNamesAndColorsCol with one entry per layer. Each entry pairs a
        ' fixed default name with the text from its text box and the color of its button.
        Dim Color_Layer_Entry As SCIMSettings.LayerNameAndColor
        ' The brush created here is replaced by each button's Background. If a button's background
        ' is not a SolidColorBrush, the assignment throws and the catch ends the fill.
        Dim background As SolidColorBrush = New SolidColorBrush
        ' The collection is cleared first, so repeated calls replace the entries instead of adding
        ' duplicates.
        Settings.LayerNamesAndColorsCol.Clear()

        ' If reading any control throws, the empty catch ends the method. The collection then
        ' holds only the entries added before the failing one.
        Try

            'Get Colors
            ' Get Layers
            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            ' The default name is a fixed string, and the custom name is whatever the matching
            ' text box holds. An empty text box gives an empty custom name.
            Color_Layer_Entry.Default_LayerName = "Bevel"
            Color_Layer_Entry.Custom_LayerName = txtBevel.Text
            background = btnBevel.Background

            ' Only the R, G and B bytes are copied, and alpha is dropped. A button colored
            ' #FF336699 gives R=51, G=102, B=153.
            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            ' Every entry gets the same color index, 7, whatever button color it has.
            Color_Layer_Entry.Custom_ColorIndex = 7
            ' The collection's order is the order of these Add calls: Bevel first and SideHole
            ' last.
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            ' A new object is created before each entry. Refilling one object and adding it again
            ' would leave every slot pointing at the last layer's values.
            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "BevelInside"
            Color_Layer_Entry.Custom_LayerName = txtBevelInside.Text
            background = btnBevelInside.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "CBore"
            Color_Layer_Entry.Custom_LayerName = txtCBore.Text
            background = btnCBore.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "CSink"
            Color_Layer_Entry.Custom_LayerName = txtCSink.Text
            background = btnCSink.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "Cutout"
            Color_Layer_Entry.Custom_LayerName = txtCutOut.Text
            background = btnCutout.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "Dado"
            Color_Layer_Entry.Custom_LayerName = txtDado.Text
            background = btnDado.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "Dovetail"
            Color_Layer_Entry.Custom_LayerName = txtDovetail.Text
            ' Each entry pairs a text box with a button of matching name. Changing either
            ' control's name in the layout means changing it here too.
            background = btnDovetail.Background


            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "Embossed"
            Color_Layer_Entry.Custom_LayerName = txtEmbossed.Text
            background = btnEmbossed.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "Hole"
            Color_Layer_Entry.Custom_LayerName = txtHole.Text
            background = btnHole.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "Outside"
            Color_Layer_Entry.Custom_LayerName = txtOutside.Text
            background = btnOutside.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "Pocket"
            Color_Layer_Entry.Custom_LayerName = txtPocket.Text
            background = btnPocket.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "PBore"
            Color_Layer_Entry.Custom_LayerName = txtPBore.Text
            background = btnPBore.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "PktCutOut"
            Color_Layer_Entry.Custom_LayerName = txtPktCutOut.Text
            ' The default names are written out and do not follow the control names. Here
            ' "PktCutOut" pairs with txtPktCutOut and btnPktCutout.
            background = btnPktCutout.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "Profile"
            Color_Layer_Entry.Custom_LayerName = txtProfile.Text
            background = btnProfile.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "Rabbet"
            Color_Layer_Entry.Custom_LayerName = txtRabbet.Text
            background = btnRabbet.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            ' "Slot_Ball" keeps its underscore as the default name, while its controls are named
            ' without one.
            Color_Layer_Entry.Default_LayerName = "Slot_Ball"
            Color_Layer_Entry.Custom_LayerName = txtSlotBall.Text
            background = btnSlotBall.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7

            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "Slot_End"
            Color_Layer_Entry.Custom_LayerName = txtSlotEnd.Text
            background = btnSlotEnd.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "ToeKick"
            Color_Layer_Entry.Custom_LayerName = txtToeKick.Text
            background = btnToeKick.Background


            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            ' The two Miter layers come after ToeKick, so the list is not alphabetical. Any code
            ' that relies on positions must follow this order.
            Color_Layer_Entry.Default_LayerName = "Miter"
            Color_Layer_Entry.Custom_LayerName = txtMiter.Text
            background = btnMiter.Background


            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            Color_Layer_Entry.Default_LayerName = "MiterInside"
            Color_Layer_Entry.Custom_LayerName = txtMiterInside.Text
            background = btnMiterInside.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

            Color_Layer_Entry = New SCIMSettings.LayerNameAndColor
            ' SideHole is the last entry. When it is added the collection holds 21 entries, one
            ' for each block in the Try.
            Color_Layer_Entry.Default_LayerName = "SideHole"
            Color_Layer_Entry.Custom_LayerName = txtSideHole.Text
            background = btnSideHole.Background

            Color_Layer_Entry.R = background.Color.R
            Color_Layer_Entry.G = background.Color.G
            Color_Layer_Entry.B = background.Color.B

            Color_Layer_Entry.Custom_ColorIndex = 7
            Settings.LayerNamesAndColorsCol.Add(Color_Layer_Entry)

        Catch ex As Exception

        End Try

    End Sub

#End Region



End Class


End Namespace
