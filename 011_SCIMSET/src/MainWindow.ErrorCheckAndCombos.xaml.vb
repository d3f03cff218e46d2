' Validates and edits the main window's settings form. ErrorCheck tests the numeric text boxes and
' leaves a count and a readable list of the bad fields in shared fields. CheckSecondShift shows or
' hides buttons and canvases depending on the code typed into txtSecondShift. The symbol and
' cutout combo boxes share one set of edit boxes across several array rows. On each selection
' change, the boxes are first saved into the row recorded for the previous selection, then the new
' row is loaded, then the new index is recorded; that order keeps one row's edits from landing in
' another row. Closing the window saves the last tab and blanks a stored setting.
Imports Microsoft.Win32
Imports Microsoft.VisualBasic

Imports Microsoft.WindowsAPICodePack.Dialogs
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem
Imports System.Printing


Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.Windows.Threading

Imports System.Data.OleDb
Imports System.Data.SqlServerCe
Imports System.Xml.Serialization
Imports Infragistics.Windows.Editors
Namespace SCIMSET
Partial Public Class MainWindow
    Inherits Window


    ''' <summary>
    ''' Results are not returned; they are left in the shared Errors counter and LineItem text, so
    ''' both are reset first to keep a previous run's failures from being counted again. Each
    ''' failing box adds one line, built from its label with the final character dropped. For
    ''' example, a label reading "Text Height:" gives "Check Text Height". This means every label
    ''' must hold at least one character, or Substring gets a negative length and throws. IsNumeric
    ''' returns False for an empty box, so a blank field counts as an error.
    ''' </summary>
    Public Sub ErrorCheck()
        LineItem = ""
        Errors = 0

        ' Every check below is independent and none stops early, so a form with three bad boxes
        ' ends with Errors = 3 and three lines in LineItem, listed in the order the checks appear
        ' here.
        If IsNumeric(txtCubeLimit.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblCubeLimit.Content).Substring(0, CStr(lblCubeLimit.Content).Length - 1) & Environment.NewLine
        End If

        If IsNumeric(txtMaxThickness.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblMaxThickness.Content).Substring(0, CStr(lblMaxThickness.Content).Length - 1) & Environment.NewLine
        End If

        If IsNumeric(txtMinThickness.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblMinThickness.Content).Substring(0, CStr(lblMinThickness.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtMaxDiameterHole.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblMaxDiameterHole.Content).Substring(0, CStr(lblMaxDiameterHole.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtMaxWidthDado.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblMaxWidthDado.Content).Substring(0, CStr(lblMaxWidthDado.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtExtDistofDado.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblExtDistofDado.Content).Substring(0, CStr(lblExtDistofDado.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtMaxWidthRabbet.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblMaxWidthRabbet.Content).Substring(0, CStr(lblMaxWidthRabbet.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtExtDistofRabbet.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblExtDistofRabbet.Content).Substring(0, CStr(lblExtDistofRabbet.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtMaxWidthSlot.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblMaxWidthSlot.Content).Substring(0, CStr(lblMaxWidthSlot.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtExtDistofSlot.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblExtDistofSlot.Content).Substring(0, CStr(lblExtDistofSlot.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtExtofCutout.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblExtofCutout.Content).Substring(0, CStr(lblExtofCutout.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtLayflatSpacing.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblLayflatSpacing.Content).Substring(0, CStr(lblLayflatSpacing.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtDimForInch.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblDimForInch.Content).Substring(0, CStr(lblDimForInch.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtDimForMetric.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblDimForMetric.Content).Substring(0, CStr(lblDimForMetric.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtHatchColor.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblHatchColor.Content).Substring(0, CStr(lblHatchColor.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtIgnoreColor.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblIgnoreColor.Content).Substring(0, CStr(lblIgnoreColor.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtHatchTransparency.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblHatchTransparency.Content).Substring(0, CStr(lblHatchTransparency.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtRowsPerPage.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblRowsPerPage.Content).Substring(0, CStr(lblRowsPerPage.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtTextHeight.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblTextHeight.Content).Substring(0, CStr(lblTextHeight.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtEdgebandOffset.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblEdgebandOffset.Content).Substring(0, CStr(lblEdgebandOffset.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtPartNumberHeight.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblPartNumberHeight.Content).Substring(0, CStr(lblPartNumberHeight.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtMiterExtension.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblMiterExtension.Content).Substring(0, CStr(lblMiterExtension.Content).Length - 1) & Environment.NewLine
        End If
        If IsNumeric(txtBevelExtension.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblBevelExtension.Content).Substring(0, CStr(lblBevelExtension.Content).Length - 1) & Environment.NewLine
        End If

        ' The angle limits are only checked for being numeric; nothing here compares the maximum
        ' against the minimum.
        If IsNumeric(txtMaximumAngle.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblMaximumAngle.Content).Substring(0, CStr(lblMaximumAngle.Content).Length - 1) & Environment.NewLine
        End If

        If IsNumeric(txtMinimumAngle.Text) = False Then
            Errors += 1
            LineItem &= "Check " & CStr(lblMinimumAngle.Content).Substring(0, CStr(lblMinimumAngle.Content).Length - 1) & Environment.NewLine
        End If

    End Sub

    ''' <summary>
    ''' The min and max boxes can be edited only while the include checkbox is ticked;
    ''' ComboBoxMinMax relies on these handlers when it changes IsChecked.
    ''' </summary>
    Private Sub ChkIncludeInLayerOnOff_Unchecked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles chkIncludeInLayerOnOff.Unchecked
        txtMin.IsEnabled = False
        txtMax.IsEnabled = False

    End Sub

    Private Sub ChkIncludeInLayerOnOff_Checked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles chkIncludeInLayerOnOff.Checked
        txtMin.IsEnabled = True
        txtMax.IsEnabled = True
    End Sub


    ''' <summary>
    ''' Runs when txtSecondShift loses focus. The text is upper-cased first, so "sb" and "SB" pick
    ''' the same layout. Each branch sets the visibility of a fixed group of controls. A control a
    ''' branch does not mention keeps whatever visibility an earlier call gave it. For example, the
    ''' "SB" branch never touches SBCustomCanvas, and "ACIM" leaves EvleTroCustom and
    ''' HWHCustomCanvas as they were.
    ''' </summary>
    Private Sub CheckSecondShift() Handles txtSecondShift.LostFocus
        ' Set before the Select, so the mapping and filtering button is visible whatever code was
        ' entered.
        btnMappingAndFiltering.Visibility = Visibility.Visible

        Select Case txtSecondShift.Text.ToUpper
            Case "SB"
                btnCustom.Visibility = Visibility.Visible
                EvleTroCustom.Visibility = Visibility.Hidden
                ' Moves btnCustom to a fixed top offset on its parent Canvas; the "HWH" and "HMI"
                ' branches place btnOptions and btnCommandCenter the same way.
                Canvas.SetTop(btnCustom, 493)
                HoleColors.Visibility = Visibility.Hidden
                BevelAnglesColors.Visibility = Visibility.Hidden
                btnCommandCenter.Visibility = Visibility.Hidden
                btnOptions.Visibility = Visibility.Hidden
                ComboBoxSettingsFiles.Visibility = Visibility.Hidden
                btnClose.Visibility = Visibility.Hidden
                btnSave.Visibility = Visibility.Hidden
                btnCancel.Visibility = Visibility.Visible
                btnOk.Visibility = Visibility.Visible
                HoleColors.Visibility = Visibility.Hidden
                HWHCustomCanvas.Visibility = Visibility.Hidden
                MaterialTypeCanvas.Visibility = Visibility.Hidden
                btnMappingAndFiltering.Visibility = Visibility.Visible

            ' This is the only branch that shows the settings-file combo box and the Save and
            ' Close buttons while hiding Ok and Cancel; every other branch does the reverse.
            Case "HWH"
                btnCustom.Visibility = Visibility.Visible
                EvleTroCustom.Visibility = Visibility.Hidden
                HoleColors.Visibility = Visibility.Visible
                BevelAnglesColors.Visibility = Visibility.Visible
                btnCommandCenter.Visibility = Visibility.Hidden
                btnOptions.Visibility = Visibility.Visible
                Canvas.SetTop(btnOptions, 447)
                ComboBoxSettingsFiles.Visibility = Visibility.Visible
                btnClose.Visibility = Visibility.Visible
                btnSave.Visibility = Visibility.Visible
                btnCancel.Visibility = Visibility.Hidden
                btnOk.Visibility = Visibility.Hidden
                SBCustomCanvas.Visibility = Visibility.Hidden
                MaterialTypeCanvas.Visibility = Visibility.Hidden

            Case "HMI"
                btnCommandCenter.Visibility = Visibility.Visible
                Canvas.SetTop(btnCommandCenter, 276)
                btnCustom.Visibility = Visibility.Visible
                HoleColors.Visibility = Visibility.Hidden
                BevelAnglesColors.Visibility = Visibility.Hidden
                EvleTroCustom.Visibility = Visibility.Visible
                btnOptions.Visibility = Visibility.Hidden
                ComboBoxSettingsFiles.Visibility = Visibility.Hidden
                btnClose.Visibility = Visibility.Hidden
                btnSave.Visibility = Visibility.Hidden
                btnCancel.Visibility = Visibility.Visible
                btnOk.Visibility = Visibility.Visible
                HoleColors.Visibility = Visibility.Hidden
                SBCustomCanvas.Visibility = Visibility.Hidden
                HWHCustomCanvas.Visibility = Visibility.Hidden
                MaterialTypeCanvas.Visibility = Visibility.Hidden

            Case "ACIM"
                btnCommandCenter.Visibility = Visibility.Visible
                btnCustom.Visibility = Visibility.Hidden
                btnOptions.Visibility = Visibility.Hidden
                ComboBoxSettingsFiles.Visibility = Visibility.Hidden
                btnClose.Visibility = Visibility.Hidden
                btnSave.Visibility = Visibility.Hidden
                btnCancel.Visibility = Visibility.Visible
                btnOk.Visibility = Visibility.Visible
                HoleColors.Visibility = Visibility.Hidden
                BevelAnglesColors.Visibility = Visibility.Hidden
                SBCustomCanvas.Visibility = Visibility.Hidden
                MaterialTypeCanvas.Visibility = Visibility.Hidden

            ' Any unrecognised code, including empty text, hides all the optional panels and
            ' leaves only Ok and Cancel.
            Case Else
                btnCustom.Visibility = Visibility.Hidden
                HoleColors.Visibility = Visibility.Hidden
                BevelAnglesColors.Visibility = Visibility.Hidden
                btnCommandCenter.Visibility = Visibility.Hidden
                btnOptions.Visibility = Visibility.Hidden
                ComboBoxSettingsFiles.Visibility = Visibility.Hidden
                btnClose.Visibility = Visibility.Hidden
                btnSave.Visibility = Visibility.Hidden
                btnCancel.Visibility = Visibility.Visible
                btnOk.Visibility = Visibility.Visible
                SBCustomCanvas.Visibility = Visibility.Hidden
                HWHCustomCanvas.Visibility = Visibility.Hidden
                EvleTroCustom.Visibility = Visibility.Hidden
                HoleColors.Visibility = Visibility.Hidden
                BevelAnglesColors.Visibility = Visibility.Hidden
                MaterialTypeCanvas.Visibility = Visibility.Hidden


        End Select

    End Sub

    ''' <summary>
    ''' Copies row SelectedIndex of Symbols into the three edgeband boxes. Column 0 holds the
    ''' appearance, 1 the description and 2 the offset. Rows 0 to 3 label the selection "Single
    ''' Edge" and rows 4 to 7 "All Edges". Any other index, such as -1 when nothing is selected,
    ''' matches no case and leaves the boxes unchanged.
    ''' </summary>
    Public Sub ComboBoxSymbol()

        Select Case ComboBoxSymbolName.SelectedIndex
            Case 0
                txtEdgebandAppearance.Text = Symbols(0, 0)
                txtEdgebandDescription.Text = Symbols(0, 1)
                txtEdgebandOffset.Text = Symbols(0, 2)
                lblEdgebandSelection.Content = "Single Edge"

            Case 1
                txtEdgebandAppearance.Text = Symbols(1, 0)
                txtEdgebandDescription.Text = Symbols(1, 1)
                txtEdgebandOffset.Text = Symbols(1, 2)
                lblEdgebandSelection.Content = "Single Edge"
            Case 2
                txtEdgebandAppearance.Text = Symbols(2, 0)
                txtEdgebandDescription.Text = Symbols(2, 1)
                txtEdgebandOffset.Text = Symbols(2, 2)
                lblEdgebandSelection.Content = "Single Edge"
            Case 3
                txtEdgebandAppearance.Text = Symbols(3, 0)
                txtEdgebandDescription.Text = Symbols(3, 1)
                txtEdgebandOffset.Text = Symbols(3, 2)
                lblEdgebandSelection.Content = "Single Edge"
            Case 4
                txtEdgebandAppearance.Text = Symbols(4, 0)
                txtEdgebandDescription.Text = Symbols(4, 1)
                txtEdgebandOffset.Text = Symbols(4, 2)
                lblEdgebandSelection.Content = "All Edges"
            Case 5
                txtEdgebandAppearance.Text = Symbols(5, 0)
                txtEdgebandDescription.Text = Symbols(5, 1)
                txtEdgebandOffset.Text = Symbols(5, 2)
                lblEdgebandSelection.Content = "All Edges"
            Case 6
                txtEdgebandAppearance.Text = Symbols(6, 0)
                txtEdgebandDescription.Text = Symbols(6, 1)
                txtEdgebandOffset.Text = Symbols(6, 2)
                lblEdgebandSelection.Content = "All Edges"
            Case 7
                txtEdgebandAppearance.Text = Symbols(7, 0)
                txtEdgebandDescription.Text = Symbols(7, 1)
                txtEdgebandOffset.Text = Symbols(7, 2)
                lblEdgebandSelection.Content = "All Edges"

        End Select

    End Sub

    ''' <summary>
    ''' Loads row SelectedIndex of CutoutMinMax into the checkbox and the min and max boxes. Column
    ''' 0 is the text "True" or "False" for the checkbox, and columns 1 and 2 are the min and max as
    ''' text. Only rows 0 to 2 are handled.
    ''' </summary>
    Public Sub ComboBoxMinMax()

        Select Case cbCutoutMinMax.SelectedIndex

            Case 0
                If CutoutMinMax(0, 0) = "True" Then
                    chkIncludeInLayerOnOff.IsChecked = True
                Else
                    ' Setting IsChecked to False raises Unchecked only if the box was ticked
                    ' before. The boxes are therefore disabled directly as well, so they cannot
                    ' stay enabled when the previous row was already unticked.
                    chkIncludeInLayerOnOff.IsChecked = False
                    txtMin.IsEnabled = False
                    txtMax.IsEnabled = False
                End If
                ' The text is loaded after the checkbox state, so a disabled box still shows the
                ' stored value for its row.
                txtMin.Text = CutoutMinMax(0, 1)
                txtMax.Text = CutoutMinMax(0, 2)
            Case 1
                If CutoutMinMax(1, 0) = "True" Then
                    chkIncludeInLayerOnOff.IsChecked = True
                Else
                    chkIncludeInLayerOnOff.IsChecked = False
                    txtMin.IsEnabled = False
                    txtMax.IsEnabled = False
                End If
                txtMin.Text = CutoutMinMax(1, 1)
                txtMax.Text = CutoutMinMax(1, 2)
            Case 2
                If CutoutMinMax(2, 0) = "True" Then
                    chkIncludeInLayerOnOff.IsChecked = True
                Else
                    chkIncludeInLayerOnOff.IsChecked = False
                    txtMin.IsEnabled = False
                    txtMax.IsEnabled = False
                End If
                txtMin.Text = CutoutMinMax(2, 1)
                txtMax.Text = CutoutMinMax(2, 2)
        End Select
    End Sub
    ''' <summary>
    ''' The edits still in the boxes belong to the row selected before this change, so they are
    ''' written back first. The check skips that step while no previous index has been stored, as on
    ''' the first selection.
    ''' </summary>
    Private Sub CbCutoutMinMax_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cbCutoutMinMax.SelectionChanged
        If CurrentCutoutMinMax <> "" Then
            GetCurrentCutoutMinMax(CurrentCutoutMinMax)
        End If

        ComboBoxMinMax()
        ' Recorded only after the new row is loaded, so the next change saves into this row. If
        ' the selection is cleared, -1 is stored and the next save matches no row in
        ' GetCurrentCutoutMinMax's caller path.
        CurrentCutoutMinMax = cbCutoutMinMax.SelectedIndex

    End Sub

    ''' <summary>
    ''' Writes the current checkbox and min/max boxes into row Index of CutoutMinMax. Each value
    ''' goes through an implicit conversion from text to Double. Text that cannot convert throws and
    ''' is caught as 0, and negative values are clamped to 0. For example, "abc" becomes 0, "-2"
    ''' becomes 0 and "1.5" stays 1.5. An Index outside the array bounds throws, because the writes
    ''' are not inside the Try blocks.
    ''' </summary>
    Public Sub GetCurrentCutoutMinMax(Index As Integer)
        Dim tmpMin As Double
        Dim tmpMax As Double

        Dim TrueFalse As String
        Try
            tmpMin = txtMin.Text
            If tmpMin < 0 Then tmpMin = 0
        Catch ex As Exception
            tmpMin = 0
        End Try
        Try
            tmpMax = txtMax.Text
            If tmpMax < 0 Then tmpMax = 0
        Catch ex As Exception
            tmpMax = 0
        End Try

        ' IsChecked is a nullable Boolean, and an indeterminate (Nothing) state fails this test,
        ' so it is stored as "False".
        If chkIncludeInLayerOnOff.IsChecked Then
            TrueFalse = "True"
        Else
            TrueFalse = "False"
        End If

        CutoutMinMax(Index, 0) = TrueFalse
        ' FormatNumber rounds to Dec_Units decimal places. With Dec_Units = 3, a min of 1.5 is
        ' stored as "1.500", and that text is what ComboBoxMinMax later puts back into txtMin.
        CutoutMinMax(Index, 1) = FormatNumber(tmpMin, Dec_Units)
        CutoutMinMax(Index, 2) = FormatNumber(tmpMax, Dec_Units)

    End Sub
    ''' <summary>
    ''' Follows the same save, load, record order as the cutout selection handler, using
    ''' CurrentComboBoxSymbol as the row to save into. A stored index of "-1", from a cleared
    ''' selection, matches no case in GetCurrentSymbol, so nothing is overwritten.
    ''' </summary>
    Private Sub ComboBoxSymbolName_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs)
        If CurrentComboBoxSymbol <> "" Then
            GetCurrentSymbol(CurrentComboBoxSymbol)
        End If

        ComboBoxSymbol()
        CurrentComboBoxSymbol = ComboBoxSymbolName.SelectedIndex
    End Sub

    ''' <summary>
    ''' Writes the three edgeband boxes back into row Symbol of Symbols, a string index compared
    ''' against the numeric cases. Unlike the cutout values, the text is stored as typed, with no
    ''' numeric conversion or clamping. ErrorCheck is what flags a non-numeric offset.
    ''' </summary>
    Public Sub GetCurrentSymbol(Symbol As String)
        Select Case Symbol
            Case 0
                Symbols(0, 0) = txtEdgebandAppearance.Text
                Symbols(0, 1) = txtEdgebandDescription.Text
                Symbols(0, 2) = txtEdgebandOffset.Text

            Case 1
                Symbols(1, 0) = txtEdgebandAppearance.Text
                Symbols(1, 1) = txtEdgebandDescription.Text
                Symbols(1, 2) = txtEdgebandOffset.Text
            Case 2
                Symbols(2, 0) = txtEdgebandAppearance.Text
                Symbols(2, 1) = txtEdgebandDescription.Text
                Symbols(2, 2) = txtEdgebandOffset.Text
            Case 3
                Symbols(3, 0) = txtEdgebandAppearance.Text
                Symbols(3, 1) = txtEdgebandDescription.Text
                Symbols(3, 2) = txtEdgebandOffset.Text
            Case 4
                Symbols(4, 0) = txtEdgebandAppearance.Text
                Symbols(4, 1) = txtEdgebandDescription.Text
                Symbols(4, 2) = txtEdgebandOffset.Text
            Case 5
                Symbols(5, 0) = txtEdgebandAppearance.Text
                Symbols(5, 1) = txtEdgebandDescription.Text
                Symbols(5, 2) = txtEdgebandOffset.Text
            Case 6
                Symbols(6, 0) = txtEdgebandAppearance.Text
                Symbols(6, 1) = txtEdgebandDescription.Text
                Symbols(6, 2) = txtEdgebandOffset.Text
            Case 7
                Symbols(7, 0) = txtEdgebandAppearance.Text
                Symbols(7, 1) = txtEdgebandDescription.Text
                Symbols(7, 2) = txtEdgebandOffset.Text


        End Select

    End Sub
    ''' <summary>
    ''' Interaction.SaveSetting writes under the current user's Visual Basic program settings
    ''' registry area. Here it stores an empty string for the given application, section and key, so
    ''' that value reads back as blank after the window closes.
    ''' </summary>
    Private Sub Window_Closed(sender As Object, e As EventArgs)
        SaveLastTab()
        SaveSetting("CYDEMEX_SETTINGS", "USER_SETTINGS", "ACAD", "")
    End Sub

    Private Sub Window_StateChanged(sender As Object, e As EventArgs)

    End Sub
End Class
End Namespace
