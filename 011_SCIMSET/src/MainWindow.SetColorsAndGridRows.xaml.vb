' Code-behind handlers for the settings window's editors: feature layer colours, holes, bevels,
' property mapping and part filters. Set_Colors_Layers pushes layer names and colours into paired
' text boxes and buttons, taking them either from a LayerNameAndColor collection or from fixed
' defaults. The two colour-picker handlers recolour the button that raised the event and keep the
' dialog's custom palette in the shared customColors field between openings. The row add and
' delete handlers edit the ViewModel collections directly, then move the matching DataGrid to the
' new row in edit mode; each delete acts on the first selected item after a Yes/No prompt. The
' right-click handlers select the row under the pointer so that a following delete targets it, and
' most handlers set ChangesDetected to True.
Imports System.IO
Imports SCIMSET
Imports SCIMSettings
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Collections.ObjectModel
Imports System.Windows.Markup
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports Microsoft.Win32
Imports Infragistics.Windows.DataPresenter
Imports Infragistics.Windows.Editors
Imports System.Windows.Controls.Primitives
Imports Infragistics.Windows.Editors.Events
Namespace SCIMSET
Partial Public Class MainWindow
    Inherits System.Windows.Window

#Region "Settings Folder"
    ''' <summary>
    ''' Fills the feature layer-name boxes and colour buttons. With FromCollection True each collection entry
    ''' is matched by Default_LayerName, and entries with an unlisted name are skipped. Any control
    ''' with no matching entry keeps its current value. With FromCollection False the collection is never
    ''' read, so it may be Nothing, and every feature is reset to its default name on white.
    ''' </summary>
    Private Sub Set_Colors_Layers(FromCollection As Boolean, Optional Color_Layer_Collection As ObservableCollection(Of LayerNameAndColor) = Nothing)
        Dim LayerNamecolor As LayerNameAndColor
        Dim cnt As Integer = 0
        ' Any exception stops the fill at that point and is swallowed, for example a Nothing
        ' collection passed with FromCollection True, or an entry whose Default_LayerName is
        ' Nothing. Controls set before it keep their new values and the rest keep their old ones.
        Try
            If FromCollection Then
                ' Entries are applied in order, so if two share a Default_LayerName the later one
                ' wins; an empty collection changes nothing.
                While cnt < Color_Layer_Collection.Count
                    LayerNamecolor = Color_Layer_Collection(cnt)
                    ' ToUpper makes the match case-insensitive, so an entry named "Slot_Ball" or
                    ' "slot_ball" reaches the SLOT_BALL case. In each case Custom_LayerName goes
                    ' to the text box and R, G, B become the button's brush.
                    Select Case LayerNamecolor.Default_LayerName.ToUpper
                        Case "BEVEL"
                            txtBevel.Text = LayerNamecolor.Custom_LayerName
                            ' FromRgb sets alpha to 255, so R=255, G=0, B=0 gives an opaque red
                            ' brush, #FFFF0000.
                            btnBevel.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "BEVELINSIDE"
                            txtBevelInside.Text = LayerNamecolor.Custom_LayerName
                            btnBevelInside.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "CBORE"
                            txtCBore.Text = LayerNamecolor.Custom_LayerName
                            btnCBore.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "CSINK"
                            txtCSink.Text = LayerNamecolor.Custom_LayerName
                            btnCSink.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "CUTOUT"
                            txtCutOut.Text = LayerNamecolor.Custom_LayerName
                            btnCutout.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "DADO"
                            txtDado.Text = LayerNamecolor.Custom_LayerName
                            btnDado.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "DOVETAIL"
                            txtDovetail.Text = LayerNamecolor.Custom_LayerName
                            btnDovetail.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "EMBOSSED"
                            txtEmbossed.Text = LayerNamecolor.Custom_LayerName
                            btnEmbossed.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "HOLE"
                            txtHole.Text = LayerNamecolor.Custom_LayerName
                            btnHole.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "OUTSIDE"
                            txtOutside.Text = LayerNamecolor.Custom_LayerName
                            btnOutside.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "PBORE"
                            txtPBore.Text = LayerNamecolor.Custom_LayerName
                            btnPBore.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "PKTCUTOUT"
                            txtPktCutOut.Text = LayerNamecolor.Custom_LayerName
                            btnPktCutout.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "POCKET"
                            txtPocket.Text = LayerNamecolor.Custom_LayerName
                            btnPocket.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "PROFILE"
                            txtProfile.Text = LayerNamecolor.Custom_LayerName
                            btnProfile.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "RABBET"
                            txtRabbet.Text = LayerNamecolor.Custom_LayerName
                            btnRabbet.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "SLOT_BALL"
                            txtSlotBall.Text = LayerNamecolor.Custom_LayerName
                            btnSlotBall.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "SLOT_END"
                            txtSlotEnd.Text = LayerNamecolor.Custom_LayerName
                            btnSlotEnd.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "TOEKICK"
                            txtToeKick.Text = LayerNamecolor.Custom_LayerName
                            btnToeKick.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "MITER"
                            txtMiter.Text = LayerNamecolor.Custom_LayerName
                            btnMiter.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "MITERINSIDE"
                            txtMiterInside.Text = LayerNamecolor.Custom_LayerName
                            btnMiterInside.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                        Case "SIDEHOLE"
                            txtSideHole.Text = LayerNamecolor.Custom_LayerName
                            btnSideHole.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(LayerNamecolor.R, LayerNamecolor.G, LayerNamecolor.B))
                    End Select
                    cnt += 1
                End While
            Else
                ' Each feature's default text and a white (255, 255, 255) background are written
                ' unconditionally, whatever the controls held before.
                txtBevel.Text = "Bevel"
                btnBevel.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtBevelInside.Text = "BevelInside"
                btnBevelInside.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtCBore.Text = "CBore"
                btnCBore.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtCSink.Text = "CSink"
                btnCSink.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtCutOut.Text = "CutOut"
                btnCutout.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtDado.Text = "Dado"
                btnDado.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtDovetail.Text = "Dovetail"
                btnDovetail.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtEmbossed.Text = "Embossed"
                btnEmbossed.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtHole.Text = "Hole"
                btnHole.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtOutside.Text = "Outside"
                btnOutside.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtPBore.Text = "PBore"
                btnPBore.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtPktCutOut.Text = "PktCutOut"
                btnPktCutout.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtPocket.Text = "Pocket"
                btnPocket.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtProfile.Text = "Profile"
                btnProfile.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtRabbet.Text = "Rabbet"
                btnRabbet.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtSlotBall.Text = "Slot_Ball"
                btnSlotBall.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtSlotEnd.Text = "Slot_End"
                btnSlotEnd.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtToeKick.Text = "ToeKick"
                btnToeKick.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtMiter.Text = "Miter"
                btnMiter.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtMiterInside.Text = "MiterInside"
                btnMiterInside.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
                txtSideHole.Text = "Hole"
                btnSideHole.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255))
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Opens the Windows Forms colour dialog seeded with the shared customColors palette. On OK the
    ''' sender's Background becomes the picked colour, and the palette, including any custom colours
    ''' the user added, is stored back for the next opening.
    ''' </summary>
    Private Sub btnColor_Click(sender As Object, e As RoutedEventArgs)
        Dim dlg As New Forms.ColorDialog
        dlg.CustomColors = Me.customColors
        dlg.AllowFullOpen = True

        If dlg.ShowDialog() = Forms.DialogResult.OK Then
            ' Only the R, G and B bytes are copied, so the brush is fully opaque whatever alpha
            ' the dialog colour carries.
            Dim R As Byte = dlg.Color.R
            Dim G As Byte = dlg.Color.G
            Dim B As Byte = dlg.Color.B
            ' sender is typed Object, so Background is resolved late-bound at run time on whatever
            ' control raised the event.
            sender.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(R, G, B))
            customColors = dlg.CustomColors
        End If
        ' ChangesDetected is set whether the dialog was confirmed or cancelled.
        ChangesDetected = True
    End Sub
    Private Sub BtnSettingsFolder_Click(sender As Object, e As RoutedEventArgs) Handles btnSettingsFolder.Click
        Dim folder As New CommonOpenFileDialog()
        folder.Title = "Solid-CIM 3D Export Folder"
        folder.IsFolderPicker = True
        ' The dialog starts in the typed folder only if the text is non-empty and names an
        ' existing directory; otherwise it starts in AppFolder. And does not short-circuit, but
        ' Directory.Exists returns False for an empty path rather than throwing.
        If txtSettingsFolder.Text <> "" And IO.Directory.Exists(txtSettingsFolder.Text) = True Then
            folder.InitialDirectory = txtSettingsFolder.Text
        Else
            folder.InitialDirectory = AppFolder
        End If

        If folder.ShowDialog() = CommonFileDialogResult.Ok Then
            txtSettingsFolder.Text = folder.FileName
        End If
        ' GetSettingsFiles runs whether the dialog was confirmed or cancelled, so it is called
        ' even when txtSettingsFolder was not changed.
        GetSettingsFiles()
    End Sub

#End Region

#Region "Geoemtric Colors & CutOut & PktCutout"
    ''' <summary>
    ''' Behaves the same as btnColor_Click: the same dialog, the same palette sharing through
    ''' customColors, and the same late-bound Background update.
    ''' </summary>
    Private Sub SelectColor(sender As Object, e As RoutedEventArgs)
        Dim dlg As New Forms.ColorDialog
        dlg.CustomColors = Me.customColors
        dlg.AllowFullOpen = True
        If dlg.ShowDialog() = Forms.DialogResult.OK Then
            Dim R As Byte = dlg.Color.R
            Dim G As Byte = dlg.Color.G
            Dim B As Byte = dlg.Color.B
            sender.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(R, G, B))
            customColors = dlg.CustomColors
        End If
        ChangesDetected = True
    End Sub
#End Region

#Region "Holes"
    ''' <summary>
    ''' Deletes only the first selected HoleColors item, after a Yes/No prompt that shows its
    ''' diameter. With nothing selected it returns before prompting and leaves ChangesDetected
    ''' untouched.
    ''' </summary>
    Private Sub RowDelete(sender As Object, e As RoutedEventArgs)
        If dgColors.SelectedItems.Count = 0 Then Exit Sub
        Dim value As HoleColors = CType(dgColors.SelectedItems(0), HoleColors)
        Dim result As Integer = MsgBox("Are you sure you want to delete the following: " & Environment.NewLine & Environment.NewLine & "Hole Diameter: " & value.Diameter, MsgBoxStyle.YesNo, "Delete")

        ' MsgBox returns a MsgBoxResult, held here as its Integer value; only Yes removes the
        ' item.
        If result = MsgBoxResult.Yes Then
            ViewModel.Holes.Remove(value)
        End If
        ' This line is reached after a No answer as well, so declining the prompt still flags a
        ' change.
        ChangesDetected = True
    End Sub
    ''' <summary>
    ''' Appends a HoleColors with diameter 0, tolerance 0 and a white background, then puts the
    ''' grid's last row into edit mode on its first column.
    ''' </summary>
    Private Sub RowAdd(sender As Object, e As RoutedEventArgs)
        Dim value As New HoleColors
        ' Items(0) exists only when the grid has rows, so with an empty grid this move of the
        ' current cell is skipped.
        If dgColors.Items.Count <> 0 Then
            dgColors.CurrentCell = New DataGridCellInfo(dgColors.Items(0), dgColors.Columns(0))
        End If
        ' BGColor stores the brush's text form; SolidColorBrush.ToString gives #AARRGGBB, so white
        ' becomes "#FFFFFFFF".
        value.BGColor = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255)).ToString
        value.Diameter = 0
        value.Tolerance = 0
        ViewModel.Holes.Add(value)
        dgColors.Focus()
        ' Items.Count - 1 is read after the Add. With three rows before, index 3 becomes current,
        ' which is the new row when the grid lists ViewModel.Holes in collection order, and
        ' BeginEdit opens its first column.
        dgColors.CurrentCell = New DataGridCellInfo(dgColors.Items(dgColors.Items.Count - 1), dgColors.Columns(0))
        dgColors.BeginEdit()

        ChangesDetected = True
    End Sub
#End Region

#Region "Bevels"
    ''' <summary>
    ''' Same flow as RowDelete for the bevel grid: the prompt shows the bevel angle, and the item is
    ''' removed from ViewModel.BevelAngles.
    ''' </summary>
    Private Sub BevelRowDelete(sender As Object, e As RoutedEventArgs)
        If dgBevels.SelectedItems.Count = 0 Then Exit Sub
        Dim bevel As BevelColors = CType(dgBevels.SelectedItems(0), BevelColors)
        Dim result As Integer = MsgBox("Are you sure you want to delete the following: " & Environment.NewLine & Environment.NewLine & "Bevel Angle: " & bevel.Angle, MsgBoxStyle.YesNo, "Delete")

        If result = MsgBoxResult.Yes Then
            ViewModel.BevelAngles.Remove(bevel)
        End If
        ChangesDetected = True
    End Sub
    ''' <summary>
    ''' New bevel rows start at angle 0, tolerance 0 and white, with LayerOverride "Bevel", the same
    ''' name Set_Colors_Layers gives the Bevel feature by default.
    ''' </summary>
    Private Sub BevelRowAdd(sender As Object, e As RoutedEventArgs)
        Dim bevel As New BevelColors()
        If dgBevels.Items.Count <> 0 Then
            dgBevels.CurrentCell = New DataGridCellInfo(dgBevels.Items(0), dgBevels.Columns(0))
        End If
        bevel.BGColor = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromRgb(255, 255, 255)).ToString
        bevel.Angle = 0
        bevel.AngTolerance = 0
        bevel.LayerOverride = "Bevel"
        ViewModel.BevelAngles.Add(bevel)
        dgBevels.Focus()
        ' As in RowAdd, the index is taken after the Add, so the last row is made current and
        ' edited from its first column.
        dgBevels.CurrentCell = New DataGridCellInfo(dgBevels.Items(dgBevels.Items.Count - 1), dgBevels.Columns(0))
        dgBevels.BeginEdit()

        ChangesDetected = True
    End Sub
    ''' <summary>
    ''' The Delete key routes to BevelRowDelete, so it gets the same confirmation and the same
    ''' first-selected-item rule. The KeyEventArgs can be passed where a RoutedEventArgs is expected
    ''' because it derives from it.
    ''' </summary>
    Private Sub dgBevels_KeyDown(sender As Object, e As KeyEventArgs) Handles dgBevels.KeyDown
        If e.Key = Key.Delete Then
            BevelRowDelete(sender, e)
        End If
    End Sub
#End Region

#Region "GCode Property Mapping"
    ''' <summary>
    ''' A PartPropertyMapping is added with whatever values its constructor gives; no fields are set
    ''' here.
    ''' </summary>
    Private Sub PartPropertyRowAdd(sender As Object, e As RoutedEventArgs)
        Dim part As New PartPropertyMapping()
        If dgPropertyMapping.Items.Count <> 0 Then
            dgPropertyMapping.CurrentCell = New DataGridCellInfo(dgPropertyMapping.Items(0), dgPropertyMapping.Columns(0))
        End If
        ViewModel.PropertyMapping.Add(part)
        dgPropertyMapping.Focus()
        ' The last item is made current after the Add and editing starts on its first column.
        dgPropertyMapping.CurrentCell = New DataGridCellInfo(dgPropertyMapping.Items(dgPropertyMapping.Items.Count - 1), dgPropertyMapping.Columns(0))
        dgPropertyMapping.BeginEdit()

        ChangesDetected = True
    End Sub

    ''' <summary>
    ''' With no selection, SelectedItems(0) throws and the catch ends the handler silently, so
    ''' neither the prompt nor ChangesDetected happens. The prompt shows PartProperty and
    ''' BraviNorProperty on separate lines.
    ''' </summary>
    Private Sub PartPropertyRowDelete(sender As Object, e As RoutedEventArgs)
        Try
            Dim part As PartPropertyMapping = CType(dgPropertyMapping.SelectedItems(0), PartPropertyMapping)
            Dim result As Integer = MsgBox("Are you sure you want to delete the following: " & Environment.NewLine & Environment.NewLine & part.PartProperty & Environment.NewLine & part.BraviNorProperty, MsgBoxStyle.YesNo, "Delete")

            If result = MsgBoxResult.Yes Then
                ViewModel.PropertyMapping.Remove(part)
            End If
            ChangesDetected = True
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "PartFilters"
    ''' <summary>
    ''' New filters default to Include True, an empty Value, and the first entry of
    ''' ViewModel.Filters as CBF.
    ''' </summary>
    Private Sub PartFilterRowAdd(sender As Object, e As RoutedEventArgs)
        Dim part As New PartFiltering
        If dgFilters.Items.Count <> 0 Then
            dgFilters.CurrentCell = New DataGridCellInfo(dgFilters.Items(0), dgFilters.Columns(0))
        End If
        part.Include = True
        ' ViewModel.Filters must hold at least one entry, or indexing throws. This handler has no
        ' Try, so the exception leaves it after the current cell may already have moved.
        part.CBF = ViewModel.Filters(0)
        part.Value = ""
        ViewModel.PartFilters.Add(part)
        dgFilters.Focus()
        dgFilters.CurrentCell = New DataGridCellInfo(dgFilters.Items(dgFilters.Items.Count - 1), dgFilters.Columns(0))
        dgFilters.BeginEdit()

        ChangesDetected = True
    End Sub

    ''' <summary>
    ''' As in PartPropertyRowDelete, a missing selection or a Nothing CBF throws and the handler
    ''' ends silently without setting ChangesDetected.
    ''' </summary>
    Private Sub PartFilterRowDelete(sender As Object, e As RoutedEventArgs)
        Try
            Dim part As PartFiltering = CType(dgFilters.SelectedItems(0), PartFiltering)
            Dim Include As String
            ' The prompt labels the filter "Include Part" or "Exclude Part" from the Include flag,
            ' followed by the CBF name and the value.
            If part.Include Then
                Include = "Include Part"
            Else
                Include = "Exclude Part"
            End If
            Dim result As Integer = MsgBox("Are you sure you want to delete the following: " & Environment.NewLine & Environment.NewLine & Include & Environment.NewLine & part.CBF.Name & Environment.NewLine & part.Value, MsgBoxStyle.YesNo, "Delete")

            If result = MsgBoxResult.Yes Then
                ViewModel.PartFilters.Remove(part)
            End If
            ChangesDetected = True
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "DataGrid Right-click Row Select"
    ''' <summary>
    ''' A right-click selects the row under the pointer. A following PartPropertyRowDelete, which
    ''' reads SelectedItems(0), then acts on the clicked row rather than on an earlier selection.
    ''' </summary>
    Private Sub dgPropertyMapping_MouseRightButtonUp(sender As Object, e As MouseButtonEventArgs) Handles dgPropertyMapping.MouseRightButtonUp
        '''' Get the mouse click coordinates      
        Dim mousePosition As Point = e.GetPosition(dgPropertyMapping)
        '''' Perform the hit test     
        Dim result As IInputElement = dgFilters.InputHitTest(mousePosition)
        '''' Perform the second hit test     
        Dim result2 As HitTestResult = VisualTreeHelper.HitTest(dgPropertyMapping, mousePosition)
        ' A Nothing result means the point hit no visual in the grid, so nothing is selected.
        If result2 IsNot Nothing Then
            '''' Retrieve the clicked visual             
            Dim visual As DependencyObject = result2.VisualHit
            ' Walks up from the hit element, for example a TextBlock inside a cell, through its
            ' visual parents until a DataGridRow is found. A hit on a header or on empty space
            ' climbs past the grid to the root, leaving visual Nothing.
            While visual IsNot Nothing
                If TypeOf visual Is DataGridRow Then
                    Exit While
                End If
                visual = VisualTreeHelper.GetParent(visual)
            End While

            ' TypeOf on Nothing is False, so a miss leaves the selection unchanged.
            If TypeOf visual Is DataGridRow Then
                ''''    Get a reference to the clicked row                 
                Dim clickedRow As DataGridRow = DirectCast(visual, DataGridRow)
                ' Assigning SelectedItem replaces any multi-row selection with just this row.
                dgPropertyMapping.SelectedItem = clickedRow.Item
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same row-selection logic for the filters grid, so that PartFilterRowDelete acts on the
    ''' right-clicked filter.
    ''' </summary>
    Private Sub dgFilters_MouseRightButtonUp(sender As Object, e As MouseButtonEventArgs) Handles dgFilters.MouseRightButtonUp
        '''' Get the mouse click coordinates      
        Dim mousePosition As Point = e.GetPosition(dgFilters)
        '''' Perform the hit test     
        Dim result As IInputElement = dgFilters.InputHitTest(mousePosition)
        '''' Perform the second hit test     
        Dim result2 As HitTestResult = VisualTreeHelper.HitTest(dgFilters, mousePosition)
        If result2 IsNot Nothing Then
            '''' Retrieve the clicked visual             
            Dim visual As DependencyObject = result2.VisualHit
            ' Same upward walk as in the property-mapping handler, stopping at the first
            ' DataGridRow or at the root.
            While visual IsNot Nothing
                If TypeOf visual Is DataGridRow Then
                    Exit While
                End If
                visual = VisualTreeHelper.GetParent(visual)
            End While

            If TypeOf visual Is DataGridRow Then
                ''''    Get a reference to the clicked row                 
                Dim clickedRow As DataGridRow = DirectCast(visual, DataGridRow)
                dgFilters.SelectedItem = clickedRow.Item
            End If
        End If
    End Sub


#End Region
End Class
End Namespace
