' Loads the values held in the shared Settings object into the main window's textboxes, checkboxes
' and combo boxes, so the form shows the stored configuration. Only Option Explicit is set, so
' numbers and flags reach the Text properties through implicit conversion. A few settings are
' decoded rather than copied: a two-flag hole code, the three-row cutout limit table, the band
' symbol rows, and RGB colours that swap a textbox for a coloured button. The method also writes
' back to two area settings in one case and clears a per-user registry value at the end.
Option Explicit On
Imports System.IO
Imports System.Windows.Media
Imports Microsoft.Win32

Namespace SCIMSET
Partial Public Class MainWindow
    Inherits System.Windows.Window

    ''' <summary>
    ''' Settings must already be loaded, since every step reads from it. Besides the controls, this
    ''' fills the CutoutMinMax and Symbols arrays before the combo helpers run. Any Select Case
    ''' value with no matching Case leaves that control as it was.
    ''' </summary>
    Public Sub LinkSettings()

        txtCubeLimit.Text = Settings.CubeLimit
        txtMaxThickness.Text = Settings.MaxThickness
        txtMinThickness.Text = Settings.MinThickness

        DadoRecYes.IsChecked = Settings.DadoRectangle
        txtMaxWidthDado.Text = Settings.DadoMaxWidth
        txtExtDistofDado.Text = Settings.DadoExtension

        RabbetRecYes.IsChecked = Settings.RabbetRectangle
        txtMaxWidthRabbet.Text = Settings.RabbetMaxWidth
        txtExtDistofRabbet.Text = Settings.RabbetExtension

        txtMaxWidthSlot.Text = Settings.SlotMaxWidth
        txtExtDistofSlot.Text = Settings.SlotExtension

        'Holes
        txtMaxDiameterHole.Text = Settings.MaxHoleDiameter
        ' The hole code packs two flags. Bit 1 means through holes and bit 2 means depth holes, so
        ' 3 checks both boxes and 0 clears both. A value outside 0 to 3 leaves both checkboxes
        ' unchanged.
        Select Case Settings.HoleLayer
            Case 0
                HoleThruYes.IsChecked = False
                HoleDepthYes.IsChecked = False
            Case 1
                HoleThruYes.IsChecked = True
                HoleDepthYes.IsChecked = False
            Case 2
                HoleThruYes.IsChecked = False
                HoleDepthYes.IsChecked = True
            Case 3
                HoleThruYes.IsChecked = True
                HoleDepthYes.IsChecked = True
        End Select
        txtDimForInch.Text = Settings.DimIncrementInch
        txtDimForMetric.Text = Settings.DimIncrementMetric

        ToeKickYes.IsChecked = Settings.TrimToeKick
        PartRecognitionYes.IsChecked = Settings.PartRecognition
        PanelizationYes.IsChecked = Settings.Panelization
        AddPocketGeoYes.IsChecked = Settings.CreateAdditionalPocketGeo

        'cutout section
        txtExtofCutout.Text = Settings.CutOutExtension
        OutsideClosedShapeYes.IsChecked = Settings.OutSideClosedShape
        OutsideOpenShapeYes.IsChecked = Settings.OutSideOpenShape
        OutsideSplitOpenShapeYes.IsChecked = Settings.OutSideSplitOpenShape
        ' Both limits equal to -1 marks the older layout. A file with only one of them at -1 takes
        ' the Else branch and keeps that -1.
        If Settings.MinArea = -1 And Settings.MaxArea = -1 Then
            ' Settings file from earlier version
            Settings.MinArea = 0
            Settings.MaxArea = 0
            ' Rows are radius (0), width (1) and area (2). Column 0 holds a flag as text, and
            ' columns 1 and 2 hold the minimum and maximum. Because of the reset just above, row 2
            ' always gets 0 and 0 in this branch.
            CutoutMinMax(0, 0) = Settings.CutoutWidth.ToString
            CutoutMinMax(0, 1) = Settings.MinRadius
            CutoutMinMax(0, 2) = Settings.MaxRadius
            CutoutMinMax(1, 0) = Settings.CutoutWidth.ToString
            CutoutMinMax(1, 1) = Settings.MinWidth
            CutoutMinMax(1, 2) = Settings.MaxWidth
            CutoutMinMax(2, 0) = Settings.IncludeAreaInLayer.ToString
            CutoutMinMax(2, 1) = Settings.MinArea
            CutoutMinMax(2, 2) = Settings.MaxArea
        Else
            ' new settings file has everyting exept Radius does not have a level of approval, only a require value
            CutoutMinMax(0, 0) = Settings.IncludeRadiusInLayer.ToString
            CutoutMinMax(0, 1) = Settings.MinRadius
            CutoutMinMax(0, 2) = Settings.MaxRadius
            CutoutMinMax(1, 0) = Settings.CutoutWidth.ToString
            CutoutMinMax(1, 1) = Settings.MinWidth
            CutoutMinMax(1, 2) = Settings.MaxWidth
            CutoutMinMax(2, 0) = Settings.IncludeAreaInLayer.ToString
            CutoutMinMax(2, 1) = Settings.MinArea
            CutoutMinMax(2, 2) = Settings.MaxArea
        End If

        'Symbols
        ComboBoxSymbol()
        ' The band symbol combo is built here before the Symbols array is filled further down. It
        ' is built again after that loop.
        ComboBoxSymbolName.SelectedItem = ComboEdgeband1
        ' CutoutMinMax is complete by this point. The first cutout row is then selected.
        ComboBoxMinMax()
        cbCutoutMinMax.SelectedIndex = 0

        'BacksideCuts
        txtBacksideSuffix.Text = Settings.BackSideFileSuffix
        SeparateBackCSVYes.IsChecked = Settings.CreateBackSideCSV
        DrawBacksideCuttingYes.IsChecked = Settings.CreateBackSideDwg
        IncludeOutSideWithBackSideYes.IsChecked = Settings.IncludeOutSideWithBackSide
        IncludeSideFeaturesWithBacksideYes.IsChecked = Settings.IncludeSideFeaturesWithBackSide
        'Export
        ShowExportResultsYes.IsChecked = Settings.ShowResultFolder
        AllGeometryYes.IsChecked = Settings.ExportAllGeos
        ExportSettingsYes.IsChecked = Settings.UseExportSettings
        SuppressSolidYes.IsChecked = Settings.SuppressSolidOnExport
        txtRowsPerPage.Text = Settings.PDFCutlistRows

        ' The stored export type is matched exactly and case-sensitively. For example, "dxf"
        ' matches no Case and keeps the current selection.
        Select Case Settings.ExportType
            Case "DXF"
                ComboBoxFileType.SelectedItem = ComboFileTypeDXF
            Case "DWG"
                ComboBoxFileType.SelectedItem = ComboFileTypeDWG
            Case "Both"
                ComboBoxFileType.SelectedItem = ComboFileTypeBoth
        End Select
        txtExportFolder.Text = Settings.ExportFolder
        'Hatch and Ignore Colors
        txtHatchColor.Text = Settings.HatchColorIndex
        txtIgnoreColor.Text = Settings.IgnoreColorIndex
        ' When RGB values are stored, a coloured button replaces the index textbox. The array
        ' needs at least three elements, read as red, green and blue. Without RGB values, the
        ' index textbox stays visible and the button is hidden.
        If Settings.HatchColorRGB IsNot Nothing Then
            txtHatchColor.Visibility = Windows.Visibility.Hidden
            btnHatch.Visibility = Windows.Visibility.Visible
            btnHatch.Background = New Windows.Media.SolidColorBrush _
                (Windows.Media.Color.FromRgb(Settings.HatchColorRGB(0), Settings.HatchColorRGB(1), Settings.HatchColorRGB(2)))
            lblHatchColor.Content = "Hatch Color:"
        Else
            txtHatchColor.Visibility = Windows.Visibility.Visible
            btnHatch.Visibility = Windows.Visibility.Hidden
        End If
        ' This follows the same swap as the hatch colour: stored RGB values show the ignore
        ' button, otherwise the index textbox is shown.
        If Settings.IgnoreColorRGB IsNot Nothing Then
            txtIgnoreColor.Visibility = Windows.Visibility.Hidden
            btnIgnore.Visibility = Windows.Visibility.Visible
            btnIgnore.Background = New Windows.Media.SolidColorBrush _
                (Windows.Media.Color.FromRgb(Settings.IgnoreColorRGB(0), Settings.IgnoreColorRGB(1), Settings.IgnoreColorRGB(2)))
            lblIgnoreColor.Content = "Ignore Color:"
        Else
            txtIgnoreColor.Visibility = Windows.Visibility.Visible
            btnIgnore.Visibility = Windows.Visibility.Hidden
        End If
        ' The stored value is divided by 2.54 and rounded by CInt to the nearest integer. For
        ' example, 254 shows as 100 and 90 shows as 35.
        txtHatchTransparency.Text = CInt(Settings.Transparency / 2.54)
        'Layflat
        LegacyCSVYes.IsChecked = Settings.LegacyCSV
        txtLayflatSpacing.Text = Settings.LayOutSpacing
        ThumbNailYes.IsChecked = Settings.CreateThumbNail
        txtSecondShift.Text = Settings.SecondShift
        BindXREFYes.IsChecked = Settings.BindXREF
        'AutoCAD
        MBNamesYes.IsChecked = Settings.MultiBodyNames
        MBMaterialsYes.IsChecked = Settings.MultiBodyMaterials
        PersistAutoCadYes.IsChecked = Settings.PersistSCIMConnect
        PDFCutlistYes.IsChecked = Settings.CreatePDFCutlist
        ARECYes.IsChecked = Settings.AppearanceRec
        ' Only the four right angles are recognised: 0 maps to +X, 90 to +Y, 180 to -X and 270 to
        ' -Y. An angle such as 45 leaves the selection unchanged.
        Select Case Settings.XSymbolDirection
            Case 0
                ComboBoxXSymbolDirection.SelectedItem = ComboXPos
            Case 90
                ComboBoxXSymbolDirection.SelectedItem = ComboYPos
            Case 180
                ComboBoxXSymbolDirection.SelectedItem = ComboXNeg
            Case 270
                ComboBoxXSymbolDirection.SelectedItem = ComboYNeg
        End Select
        TextureAngleYes.IsChecked = Settings.TextureOption
        ShiftOutsideToZeroYes.IsChecked = Settings.ShiftOutSideToZero
        ExtendedNestedShapeYes.IsChecked = Settings.ExtendedNestOption
        txtExtendedNestLayer.Text = Settings.ExtendedNestLayer
        SideDetectionYes.IsChecked = Settings.SideDetection

        ' AndAlso skips the Count check when the collection is Nothing. An empty collection takes
        ' the same path as Nothing.
        If Not Settings.LayerNamesAndColorsCol Is Nothing AndAlso Settings.LayerNamesAndColorsCol.Count > 0 Then
            Set_Colors_Layers(True, Settings.LayerNamesAndColorsCol)
        Else
            Set_Colors_Layers(False, Nothing)
        End If

        ' bandRow counts only BAND symbols, so it is also the next free row in Symbols.
        Dim bandRow As Integer = 0
        ' Each symbol is placed by substring tests on its type. Band symbols fill Symbols rows in
        ' collection order, starting at row 0. The array must have a row for every band symbol, or
        ' the assignment throws. A TOP, X-AXIS or EXTENDEDNEST entry that appears more than once
        ' overwrites the earlier value, so the last one wins.
        For Each Sym As SCIMSettings.Symbol In Settings.SymbolCol
            ' The tests run in this order, so a type containing both BAND and TOP is treated as a
            ' band. A type matching none of the four is ignored.
            If Sym.Type.Contains("BAND") Then
                Symbols(bandRow, 0) = Sym.Appearance
                Symbols(bandRow, 1) = Sym.Description
                Symbols(bandRow, 2) = Sym.Offset
                bandRow += 1
            ElseIf Sym.Type.Contains("TOP") Then
                txtTopSymbol.Text = Sym.Appearance
            ElseIf Sym.Type.Contains("X-AXIS") Then
                txtX_AxisSymbol.Text = Sym.Appearance
            ElseIf Sym.Type.Contains("EXTENDEDNEST") Then
                txtExtendedNestOffset.Text = Sym.Offset
            End If
        Next
        'Edgeband Symbols
        ComboBoxSymbol()
        ' This is called again now that the band rows are filled, and the first band entry is
        ' reselected.
        ComboBoxSymbolName.SelectedItem = ComboEdgeband1
        'Text
        Select Case Settings.TextStyle
            Case "Standard"
                ComboBoxTextStyle.SelectedItem = ComboStandardStyle
            Case "Annotative"
                ComboBoxTextStyle.SelectedItem = ComboAnnotativeStyle
        End Select
        ' As with the text style, an unrecognised location or alignment string leaves the current
        ' combo selection.
        Select Case Settings.TextLocation
            Case "Inside"
                ComboBoxTextLocation.SelectedItem = ComboTextInside
            Case "Outside"
                ComboBoxTextLocation.SelectedItem = ComboTextOutside
        End Select
        Select Case Settings.TextAlignment
            Case "Align"
                ComboBoxTextAlignment.SelectedItem = ComboAlign
            Case "Horizontal"
                ComboBoxTextAlignment.SelectedItem = ComboHorizontal
            Case "Vertical"
                ComboBoxTextAlignment.SelectedItem = ComboVertical
        End Select
        EdgebandDescriptionYes.IsChecked = Settings.DisplayText
        txtTextHeight.Text = Settings.TextHeight
        PartNumberTopFaceOnlyYes.IsChecked = Settings.PartNumberOnTopOnly
        txtPartNumberPrefix.Text = Settings.PartNumberPrefix
        txtPartNumberHeight.Text = Settings.PartNumberTextHeight
        CutListPartNumberYes.IsChecked = Settings.UsePartNumbers
        'Nesting
        txtMiterExtension.Text = Settings.MiterExtension
        txtBevelExtension.Text = Settings.BevelExtension
        txtMaximumAngle.Text = Settings.MaximumAngle
        txtMinimumAngle.Text = Settings.MinimumAngle
        txtCornerNotchMaxArea.Text = Settings.CornerNotchMaxArea
        ForceBacksideToBottomYes.IsChecked = Settings.ForceBacksideToBottom
        txtSingleSideExtension.Text = Settings.SingleSideExtension
        txtMultiSideExtension.Text = Settings.MultiSideExtension
        RoundFeatureCornersYes.IsChecked = Settings.RoundFeatureCorners
        txtMaxLengthForArcOnly.Text = Settings.MaxLengthForArcOnly
        txtMinimumWidthIncludeInOutsideShape.Text = Settings.MinimumWidthToIncludeInOutsideShape
        'TextBlock
        txtTextBlockHeight.Text = Settings.TextBlockTextHeight
        txtField1.Text = Settings.TextBlockField1
        txtField2.Text = Settings.TextBlockField2
        txtField3.Text = Settings.TextBlockField3
        txtField4.Text = Settings.TextBlockField4
        txtField5.Text = Settings.TextBlockField5
        ' The registry value is checked on every load. Only a non-empty value triggers removal.
        If Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-SELTEVIA3D", "Second_shift", "") <> "" Then
            Try
                ' The key is opened writable because a value is deleted from it.
                Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\BRAVINOR.COM\Applications\Solid-SELTEVIA3D", True)
                    ' If OpenSubKey returns Nothing, this call throws, and the Catch below handles
                    ' it.
                    key.DeleteValue("Second_shift")
                End Using
            Catch err As Exception
                ' When deletion fails for any reason, the value is overwritten with an empty
                ' string instead. Either way, the next load skips this block.
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-SELTEVIA3D", "Second_shift", "")
            End Try
        End If

    End Sub

End Class
End Namespace
