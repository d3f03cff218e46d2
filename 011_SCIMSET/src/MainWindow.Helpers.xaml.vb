' Persists window choices to the current user's registry, checks and reformats numeric text boxes
' when they lose focus, and loads, converts and lists settings files. Each numeric box follows the
' same pattern: it parses the text with CDbl, rewrites it with FormatNumber to a fixed number of
' decimals, and sets a white background on success or a yellow one on failure. Settings are loaded
' with ReadSettings and pushed to the controls with LinkSettings. GetSettingsFiles also writes
' each .scim file out as XML through GenerateXML. Evaluate and EvaluateRead convert between
' Boolean flags and "Yes"/"No" text, and Convert_Units rescales lengths by 25.4 according to
' UnitConversion.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Imports WinForms = System.Windows.Forms
Imports System.Xml
Imports System.Xml.Serialization
Imports Microsoft.Win32

Namespace SCIMSET
Partial Public Class MainWindow
   Inherits Window

#Region "Variables and Global Declaration"


#End Region

#Region "Functions and Subs"

   ''' <summary>
   ''' Produces the "Yes"/"No" text that EvaluateRead parses back: True gives "Yes", and anything
   ''' else gives "No".
   ''' </summary>
   Function Evaluate(ByVal Box As Boolean)

      Dim Result As String

      If Box = True Then
         Result = "Yes"
      Else
         Result = "No"
      End If

      Return Result

   End Function

   ''' <summary>
   ''' Reverses Evaluate. Only the exact text "Yes" yields True, so "No", an empty string or any
   ''' other spelling reads as False.
   ''' </summary>
   Public Function EvaluateRead(ByVal Text As String) As Boolean

      If Text = "Yes" Then
         EvaluateRead = True
      Else
         EvaluateRead = False
      End If

   End Function

   ''' <summary>
   ''' Maps an axis direction symbol to an angle in degrees, returned as text: "Y+" gives "90.0" and
   ''' "X-" gives "180.0". An unrecognised symbol falls back to "0.0", the same result as "X+".
   ''' </summary>
   Private Function ConvertXSymbolDirection(ByVal XSymbol As String)
      Select Case XSymbol
         Case "X+"
            Return "0.0"
         Case "Y+"
            Return "90.0"
         Case "X-"
            Return "180.0"
         Case "Y-"
            Return "270.0"
         Case Else
            Return "0.0"
      End Select
   End Function

   ''' <summary>
   ''' Runs when either radio button becomes checked. It stores the choice as the LockType value
   ''' under LockRegPath: "0" for local and "1" for shared.
   ''' </summary>
   Private Sub LockLocation(sender As Object, e As RoutedEventArgs) Handles RadLocal.Checked, RadShared.Checked
      If RadLocal.IsChecked = True Then
         Registry.SetValue(LockRegPath, "LockType", "0")
      End If
      If RadShared.IsChecked = True Then
         Registry.SetValue(LockRegPath, "LockType", "1")
      End If
   End Sub

   Private Sub SaveLastTab()
      ' The canvases are tested in this order, and the first visible one wins. If none is visible,
      ' the default "Geometric" is written. A visible canvas among any of the three custom ones
      ' records the single name "Custom".
      Dim LastTab As String = "Geometric"
      If GeometricCanvas.Visibility = Visibility.Visible Then
         LastTab = "Geometric"
      ElseIf SystemCanvas.Visibility = Visibility.Visible Then
         LastTab = "System"
      ElseIf ARECCanvas.Visibility = Visibility.Visible Then
         LastTab = "AREC"
      ElseIf ColoringAndLayersCanvas.Visibility = Visibility.Visible Then
         LastTab = "ColorsAndLayers"
      ElseIf CommandCenterCanvas.Visibility = Visibility.Visible Then
         LastTab = "CommandCenter"
      ElseIf PartNumberAndHatchCanvas.Visibility = Visibility.Visible Then
         LastTab = "PartNumberAndHatch"
      ElseIf OptionsCanvas.Visibility = Visibility.Visible Then
         LastTab = "Options"
      ElseIf HMICustomCanvas.Visibility = Visibility.Visible Or HWHCustomCanvas.Visibility = Visibility.Visible Or SBCustomCanvas.Visibility = Visibility.Visible Then
         LastTab = "Custom"
      End If

      ' Registry.SetValue creates the key under HKEY_CURRENT_USER if it does not exist yet.
      Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "Settings_Tab", LastTab)
   End Sub

   Private Sub GetAutoCADVersions()
      ' Software versions appear in the XAml file
      Dim ind16 As Object = "bb19aee3-5136-42d4-857a-5610cf341489"
      ' When the ApplicationGUID value is absent, GetValue returns the "" default, which cannot
      ' equal the fixed GUID above.
      Dim App_GUID As String = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "ApplicationGUID", "")
      ' make AutoCAD 2025 as default version/path to be used
      If Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "ACAD1", "") <> "" And App_GUID = ind16 Then
         ' The 2025 entry is shown and preselected only when the ACAD1 path is non-empty and the
         ' stored GUID matches. Otherwise it is hidden and the current selection is left as it is.
         ' The 2024 and 2023 entries are hidden in every case.
         ComboVersion2025.Visibility = Visibility.Visible
         ComboAutoCAD_Version.SelectedItem = ComboVersion2025  ' pick which one in Combobox we want to be loaded each time user switches
      Else
         ComboVersion2025.Visibility = Visibility.Hidden
      End If
      ComboVersion2024.Visibility = Visibility.Hidden
      ComboVersion2023.Visibility = Visibility.Hidden

   End Sub

   ''' <summary>
   ''' Lists the settings found in the folder typed in txtSettingsFolder and converts each .scim
   ''' file there into an .xml file with the same base name. The combo ends up holding the current
   ''' settings name on a yellow background, then a separator, then the sorted file names, with the
   ''' first item selected.
   ''' </summary>
   Private Sub GetSettingsFiles()
      Dim SettingsFolder As String
      SettingsFolder = txtSettingsFolder.Text
      Dim SettingsFilesXML(), SettingsFiles() As System.IO.FileInfo
      Dim SettingFilePath As String

      Dim lstSettingsFiles As New List(Of String)
      ComboBoxSettingsFiles.Items.Clear()

      ' If the folder does not exist, the name list stays empty, and the combo shows only the
      ' current settings entry and the separator.
      If Directory.Exists(txtSettingsFolder.Text) Then
         Dim MySettingsFolder As New DirectoryInfo(txtSettingsFolder.Text)

         ' Both arrays are captured before any conversion runs. An .xml file written by
         ' GenerateXML below is therefore not listed twice in this pass; on the next call, the
         ' .xml scan picks it up.
         SettingsFilesXML = MySettingsFolder.GetFiles("*.xml", SearchOption.TopDirectoryOnly)
         SettingsFiles = MySettingsFolder.GetFiles("*.scim", SearchOption.TopDirectoryOnly)

         ' ne mi treba ovaj deo del ispod, nemam u AppData nikakav .xml fajl
         For Each MySettingsFileXML As FileInfo In SettingsFilesXML
            lstSettingsFiles.Add(Path.GetFileNameWithoutExtension(MySettingsFileXML.Name.ToUpper()))
         Next


         For Each MySettingsFile As FileInfo In SettingsFiles
            lstSettingsFiles.Add(Path.GetFileNameWithoutExtension(MySettingsFile.Name.ToUpper()))
            SettingFilePath = MySettingsFile.FullName

            ' Each .scim file is loaded into Settings and linked to the controls before
            ' GenerateXML runs, so the XML reflects that file's contents.
            ReadSettings(SettingFilePath)

            LinkSettings()

            ' Adds a trailing backslash so that the concatenation below builds a path inside the
            ' folder: "Set" plus "Cabinet.xml" becomes "Set\Cabinet.xml".
            If Not SettingsFolder.EndsWith("\") Then SettingsFolder = SettingsFolder + "\"
            Settings.SettingsFileName = System.IO.Path.GetFileNameWithoutExtension(MySettingsFile.Name).ToUpper
            GenerateXML(SettingsFolder + System.IO.Path.GetFileNameWithoutExtension(MySettingsFile.Name) + ".xml")

            ' Renaming "Cabinet.scim" to "Cabinet.scim2" takes it out of the *.scim scan. After
            ' the loop, Settings still holds the last converted file, and that file's name becomes
            ' the yellow first item below.
            My.Computer.FileSystem.RenameFile(SettingFilePath, MySettingsFile.Name + "2")
         Next

         'sort items
         lstSettingsFiles.Sort()

      End If

      Dim item = New ComboBoxItem()
      item.Content = Settings.SettingsFileName.ToUpper
      item.Background = Brushes.Yellow
      ComboBoxSettingsFiles.Items.Add(item)
      Dim CustomSettingsSeparator As New Separator
      ComboBoxSettingsFiles.Items.Add(CustomSettingsSeparator)

      For Each SettingsFile In lstSettingsFiles
         item = New ComboBoxItem()
         item.Content = SettingsFile
         ComboBoxSettingsFiles.Items.Add(item)
      Next

      ' Index 0 is the current-settings entry, never the separator or a file name.
      ComboBoxSettingsFiles.SelectedIndex = 0  ' postavlja item u listi tj postavi koji ce od node-ova prvi biti active
   End Sub

   Private Sub SaveAutoCADCurrentVersion()

      ' With nothing selected, nothing is written, and CurrentAcadPath keeps its previous value.
      If ComboAutoCAD_Version.SelectedItem Is Nothing Then Exit Sub
      Dim ItemContent = ComboAutoCAD_Version.SelectedItem.Content

      ' Each version label copies a stored path into CurrentAcadPath: "2025" reads ACAD1, "2023"
      ' reads ACAD2 and "2024" reads ACAD3. An empty stored path, or any other label, leaves
      ' CurrentAcadPath untouched.
      If ItemContent = "2025" Then
         If Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "ACAD1", "") <> "" Then
            Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "CurrentAcadPath", Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "ACAD1", ""))
         End If


      ElseIf ItemContent = "2023" Then
         If Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "ACAD2", "") <> "" Then
            Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "CurrentAcadPath", Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "ACAD2", ""))
         End If

      ElseIf ItemContent = "2024" Then
         If Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "ACAD3", "") <> "" Then
            Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "CurrentAcadPath", Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\BRAVINOR.COM\Applications\Solid-CIM3D", "ACAD3", ""))

         End If
      End If

   End Sub

   ''' <summary>
   ''' Shared LostFocus check for the length boxes. The text is parsed and rewritten with Dec_Units
   ''' decimal places, so "3.14159" with Dec_Units 2 becomes "3.14". Text that fails to parse is
   ''' left as typed, and the box stays yellow until a valid value is entered.
   ''' </summary>
   Private Sub txtBoxNumbers_LostFocus(sender As Object, e As RoutedEventArgs) Handles txtExtDistofDado.LostFocus, txtExtDistofRabbet.LostFocus, txtExtDistofSlot.LostFocus,
      txtExtendedNestOffset.LostFocus, txtLayflatSpacing.LostFocus, txtMax.LostFocus, txtMaxDiameterHole.LostFocus, txtMaxThickness.LostFocus, txtMaxWidthDado.LostFocus,
      txtMaxWidthRabbet.LostFocus, txtMaxWidthSlot.LostFocus, txtMin.LostFocus, txtMinThickness.LostFocus, txtMiterExtension.LostFocus,
      txtTextBlockHeight.LostFocus, txtTextHeight.LostFocus, txtBevelExtension.LostFocus, txtEdgebandOffset.LostFocus, txtExtofCutout.LostFocus,
      txtMaxLengthForArcOnly.LostFocus, txtSingleSideExtension.LostFocus, txtMultiSideExtension.LostFocus, txtCornerNotchMaxArea.LostFocus,
      txtPartNumberHeight.LostFocus, txtMinimumWidthIncludeInOutsideShape.LostFocus

      Dim val As String
      Dim YellowBrush As Brush = New SolidColorBrush(Color.FromRgb(255, 243, 0))
      Dim whiteBrush As Brush = New SolidColorBrush(Color.FromRgb(255, 255, 255))

      Try
         val = CDbl(sender.Text)
         val = FormatNumber(val, Dec_Units)
         sender.text = val
         sender.Background = whiteBrush
      Catch exp As Exception
         sender.Background = YellowBrush

      End Try
   End Sub

   ''' <summary>
   ''' Besides numbers, this box accepts the keyword DEFAULT or the name of a settings file.
   ''' </summary>
   Private Sub txtCubeLimit_LostFocus(sender As Object, e As RoutedEventArgs) Handles txtCubeLimit.LostFocus

      Dim Val As String
      Dim YellowBrush As Brush = New SolidColorBrush(Color.FromRgb(255, 243, 0))
      Dim WhiteBrush As Brush = New SolidColorBrush(Color.FromRgb(255, 255, 255))

      ' restore defaults
      If sender.text.ToUpper = "DEFAULT" Then
         ' DEFAULT in any letter case rebuilds the view model and Settings from scratch, with a
         ' green hatch colour and a red ignore colour, and checks inch. It then rebinds
         ' DataContext and returns, which skips the numeric and file checks below.
         ViewModel = New VM
         RadInch.IsChecked = True

         Settings = New SCIMSettings
         Settings.HatchColorRGB = {0, 255, 0}
         Settings.IgnoreColorRGB = {255, 0, 0}
         LinkSettings()
         ' UnitConversion 0 selects the no-scaling branch of Convert_Units.
         UnitConversion = 0

         RadInch_Checked()
         ' The lists are copied from the fresh Settings into the new view model before DataContext
         ' is reassigned, so the bindings see the reset data.
         ViewModel.TypeList = Settings.MaterialTypeList
         ViewModel.Mats = Settings.MaterialList
         ViewModel.Holes = Settings.Holes
         ViewModel.BevelAngles = Settings.BevelAngles

         DataContext = ViewModel
         Exit Sub
      End If

      Dim Unts As Integer

      If IsNumeric(sender.text) Then
         Try
            Val = CDbl(sender.Text)
            Val = FormatNumber(Val, Dec_Units)
            sender.text = Val
            sender.Background = WhiteBrush
         Catch exp As Exception
            sender.Background = YellowBrush
         End Try
      Else
         ' Non-numeric text is treated as a settings name. The box stays yellow unless a .scim
         ' file in AppSettingsFolder matches the text regardless of case; for example, "cabinet"
         ' matches "Cabinet.scim".
         Try
            sender.Background = YellowBrush

            Dim MySettingsFolder As New DirectoryInfo(AppSettingsFolder)
            Dim MySettingsFiles() As FileInfo
            MySettingsFiles = MySettingsFolder.GetFiles("*.scim")

            For Each SettingFile In MySettingsFiles
               If sender.Text.ToUpper = SettingFile.Name.Replace(".scim", "").ToUpper Then
                  ' The metric choice is remembered and inch is checked before ReadSettings runs.
                  ' A previous metric selection is then checked again afterwards.
                  If RadMetric.IsChecked = True Then
                     Unts = 1
                  Else
                     Unts = 0
                  End If

                  RadInch.IsChecked = True
                  ReadSettings(SettingFile.FullName)
                  sender.Background = WhiteBrush

                  If Unts = 1 Then RadMetric.IsChecked = True
               End If
            Next

         Catch exp As Exception
            sender.background = YellowBrush
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Same pattern with zero decimals, so "12.6" becomes "13". It covers the angle, row, colour and
   ''' transparency boxes.
   ''' </summary>
   Private Sub txtBoxNumbersNoDecimals_LostFocus(sender As Object, e As RoutedEventArgs) Handles txtMaximumAngle.LostFocus, txtMinimumAngle.LostFocus,
      txtRowsPerPage.LostFocus, txtHatchColor.LostFocus, txtIgnoreColor.LostFocus, txtHatchTransparency.LostFocus

      Dim Val As String
      Dim YellowBrush As Brush = New SolidColorBrush(Color.FromRgb(255, 243, 0))
      Dim whiteBrush As Brush = New SolidColorBrush(Color.FromRgb(255, 255, 255))

      Try
         Val = CDbl(sender.Text)
         Val = FormatNumber(Val, 0)
         sender.text = Val
         sender.Background = whiteBrush
      Catch exp As Exception
         sender.Background = YellowBrush

      End Try
   End Sub

   ''' <summary>
   ''' Same pattern fixed at eight decimals, so "0.5" becomes "0.50000000".
   ''' </summary>
   Private Sub txtBoxNumbersEightDecimals_LostFocus(sender As Object, e As RoutedEventArgs) Handles txtDimForMetric.LostFocus, txtDimForInch.LostFocus
      Dim val As String
      Dim YellowBrush As Brush = New SolidColorBrush(Color.FromRgb(255, 243, 0))
      Dim whiteBrush As Brush = New SolidColorBrush(Color.FromRgb(255, 255, 255))

      Try
         val = CDbl(sender.Text)
         val = FormatNumber(val, 8)
         sender.text = val
         sender.Background = whiteBrush
      Catch exp As Exception
         sender.Background = YellowBrush

      End Try
   End Sub

   ''' <summary>
   ''' Removes every occurrence of each space-separated token in the list, such as "/" or "*", from
   ''' the sender's text, one token per loop pass.
   ''' </summary>
   Private Sub ValidateLayers(sender As Object, e As RoutedEventArgs)

      Dim WrongChar() As String = "/ \ : * ? <> | , ' ; =".Split(" ")
      Dim i As Integer

      For i = 0 To UBound(WrongChar)
         sender.text = sender.text.Replace(WrongChar(i), "")
      Next

   End Sub

   ''' <summary>
   ''' Converts a length string in place. Because val is ByRef, the caller's variable receives the
   ''' same rounded, formatted result that is returned.
   ''' </summary>
   Function Convert_Units(ByRef val As String, ByVal Decimals As Integer)

      Dim ConvFactor As Double = 1
      Dim metricConv As Double = 25.4

      ' Text that CDbl cannot parse raises an error that is caught here, and val is returned
      ' exactly as it was passed in.
      Try

         ' UnitConversion 0 leaves the value, 1 multiplies by 25.4, and anything else divides. With Decimals
         ' 3, "2" under UnitConversion 1 becomes "50.800", and "50.8" under UnitConversion 2 becomes "2.000".
         If UnitConversion = 0 Then
            ' no conversion
            val = FormatNumber(Math.Round(CDbl(val) * ConvFactor, Decimals), Decimals)
         ElseIf UnitConversion = 1 Then
            ' convert from inch -> metric
            val = FormatNumber(Math.Round(CDbl(val) * metricConv, Decimals), Decimals)
         Else
            ' convert from metric -> inch
            val = FormatNumber(Math.Round(CDbl(val) / metricConv, Decimals), Decimals)
         End If

      Catch exp As Exception
      End Try

      Return val

   End Function

#End Region

End Class
End Namespace
