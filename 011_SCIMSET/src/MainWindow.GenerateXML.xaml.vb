' Builds a complete settings object from the current state of the window's controls and writes it
' to a file. Text boxes are parsed into numbers, radio buttons become flags, and grid arrays and
' view-model collections fill the list members. All symbol entries are rebuilt in a fixed order.
' The single method fills in every field first and hands the object to SettingsSerializer only at
' the very end, so a parse error part-way through leaves the file untouched.
Imports System.Windows
Imports SCIMSET.SettingTypeChooser
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.IO
Imports System.Drawing
Imports SCIMSET.SCIMSettings

Namespace SCIMSET
Partial Public Class MainWindow
    Inherits System.Windows.Window


    ''' <summary>
    ''' Writes every setting shown in the window to File. It also replaces the window's shared
    ''' Settings field, so other code sees the values that were just saved.
    ''' </summary>
    Public Sub GenerateXML(ByVal File As String)
        Dim serialize As SettingsSerializer = New SettingsSerializer
        ' Gives a Type to each of the eight rows of Symbols. Rows 0 to 3 become EDGEBAND1 to
        ' EDGEBAND4 and rows 4 to 7 become ROUNDBAND1 to ROUNDBAND4.
        Dim edges As String() = {"EDGEBAND1", "EDGEBAND2", "EDGEBAND3", "EDGEBAND4", "ROUNDBAND1", "ROUNDBAND2", "ROUNDBAND3", "ROUNDBAND4"}
        Dim j As Integer = 0
        Dim Symbol As New SCIMSettings.Symbol
        Dim scolor As System.Windows.Media.SolidColorBrush = New System.Windows.Media.SolidColorBrush
        ' Starts from a new instance, so nothing from the previously loaded settings carries over
        ' unless a control sets it again below.
        Settings = New SCIMSettings
        ' CDbl throws InvalidCastException on empty or non-numeric text. Nothing here validates
        ' the boxes, so one bad entry stops the save before anything is serialized.
        Settings.CubeLimit = CDbl(Me.txtCubeLimit.Text)
        Settings.MaxThickness = CDbl(Me.txtMaxThickness.Text)
        Settings.MinThickness = CDbl(Me.txtMinThickness.Text)
        ' Nullable.Value throws if a radio button's IsChecked is Nothing. The hole options below
        ' use GetValueOrDefault, which treats Nothing as False.
        Settings.DadoRectangle = DadoRecYes.IsChecked.Value
        Settings.DadoMaxWidth = CDbl(Me.txtMaxWidthDado.Text)
        Settings.DadoExtension = CDbl(Me.txtExtDistofDado.Text)
        Settings.RabbetRectangle = RabbetRecYes.IsChecked.Value
        Settings.RabbetMaxWidth = CDbl(Me.txtMaxWidthRabbet.Text)
        Settings.RabbetExtension = CDbl(Me.txtExtDistofRabbet.Text)
        Settings.SlotMaxWidth = CDbl(Me.txtMaxWidthSlot.Text)
        Settings.SlotExtension = CDbl(Me.txtExtDistofSlot.Text)
        Settings.MaxHoleDiameter = CDbl(Me.txtMaxDiameterHole.Text)
        ' HoleLayer is built as a sum: through only gives 1, depth only gives 2, and both give 3.
        If HoleThruYes.IsChecked.GetValueOrDefault Then
            Settings.HoleLayer += 1
        End If
        If HoleDepthYes.IsChecked.GetValueOrDefault Then
            Settings.HoleLayer += 2
        End If
        ' If neither option added anything and HoleLayer is still 0, it falls back to 1, the same
        ' result as choosing through only.
        If Settings.HoleLayer = 0 Then
            Settings.HoleLayer = 1
        End If
        Settings.DimIncrementInch = CDbl(Me.txtDimForInch.Text)
        Settings.DimIncrementMetric = CDbl(Me.txtDimForMetric.Text)
        Settings.TrimToeKick = ToeKickYes.IsChecked.Value
        Settings.PartRecognition = PartRecognitionYes.IsChecked.Value
        Settings.Panelization = PanelizationYes.IsChecked.Value
        Settings.CreateAdditionalPocketGeo = AddPocketGeoYes.IsChecked.Value
        Settings.CutOutExtension = CDbl(Me.txtExtofCutout.Text)
        Settings.OutSideClosedShape = OutsideClosedShapeYes.IsChecked.Value
        Settings.OutSideOpenShape = OutsideOpenShapeYes.IsChecked.Value
        Settings.OutSideSplitOpenShape = OutsideSplitOpenShapeYes.IsChecked.Value
        ' CutoutMinMax is read row by row: row 0 is radius, row 1 is width and row 2 is area. In
        ' each row, column 0 is the include flag, column 1 the minimum and column 2 the maximum.
        Settings.IncludeRadiusInLayer = CBool(Me.CutoutMinMax(0, 0))
        Settings.MinRadius = CDbl(Me.CutoutMinMax(0, 1))
        Settings.MaxRadius = CDbl(Me.CutoutMinMax(0, 2))
        Settings.CutoutWidth = CBool(Me.CutoutMinMax(1, 0))
        Settings.MinWidth = CDbl(Me.CutoutMinMax(1, 1))
        Settings.MaxWidth = CDbl(Me.CutoutMinMax(1, 2))
        Settings.IncludeAreaInLayer = CBool(Me.CutoutMinMax(2, 0))
        Settings.MinArea = CDbl(Me.CutoutMinMax(2, 1))
        Settings.MaxArea = CDbl(Me.CutoutMinMax(2, 2))
        Settings.BackSideFileSuffix = Me.txtBacksideSuffix.Text
        Settings.CreateBackSideCSV = SeparateBackCSVYes.IsChecked.Value
        Settings.CreateBackSideDwg = DrawBacksideCuttingYes.IsChecked.Value
        Settings.IncludeOutSideWithBackSide = IncludeOutSideWithBackSideYes.IsChecked.Value
        Settings.IncludeSideFeaturesWithBackSide = IncludeSideFeaturesWithBacksideYes.IsChecked.Value
        Settings.ShowResultFolder = ShowExportResultsYes.IsChecked.Value
        Settings.ExportAllGeos = AllGeometryYes.IsChecked.Value
        Settings.UseExportSettings = ExportSettingsYes.IsChecked.Value
        Settings.SuppressSolidOnExport = SuppressSolidYes.IsChecked.Value
        Settings.PDFCutlistRows = CInt(txtRowsPerPage.Text)
        Settings.ExportType = CStr(Me.ComboBoxFileType.SelectionBoxItem)
        Settings.ExportFolder = Me.txtExportFolder.Text
        ' Both color indexes are always parsed, even when their text boxes are hidden, so the
        ' hidden boxes must still hold integers.
        Settings.HatchColorIndex = CInt(Me.txtHatchColor.Text)
        Settings.IgnoreColorIndex = CInt(Me.txtIgnoreColor.Text)
        ' When the index box is hidden, the color comes from the button's brush and is stored as
        ' an R, G, B byte array. The CType cast fails if the background is not a SolidColorBrush.
        If Me.txtHatchColor.Visibility = Windows.Visibility.Hidden Then
            scolor = CType(btnHatch.Background, System.Windows.Media.SolidColorBrush)
            Settings.HatchColorRGB = {scolor.Color.R, scolor.Color.G, scolor.Color.B}
        End If
        If Me.txtIgnoreColor.Visibility = Windows.Visibility.Hidden Then
            scolor = CType(btnIgnore.Background, System.Windows.Media.SolidColorBrush)
            Settings.IgnoreColorRGB = {scolor.Color.R, scolor.Color.G, scolor.Color.B}
        End If
        ' Scales a 0 to 100 percentage to a byte. For example, 50 × 2.54 = 127, and 25 × 2.54 =
        ' 63.5, which CByte rounds to the even value 64. Inputs above about 100.39 pass 255 and
        ' throw OverflowException.
        Settings.Transparency = CByte(CDbl(Me.txtHatchTransparency.Text) * 2.54)
        Settings.LegacyCSV = LegacyCSVYes.IsChecked.Value
        Settings.LayOutSpacing = CDbl(txtLayflatSpacing.Text)
        Settings.CreateThumbNail = ThumbNailYes.IsChecked.Value
        Settings.SecondShift = txtSecondShift.Text
        Settings.BindXREF = BindXREFYes.IsChecked.Value
        Settings.MultiBodyNames = MBNamesYes.IsChecked.Value
        Settings.MultiBodyMaterials = MBMaterialsYes.IsChecked.Value
        Settings.PersistSCIMConnect = PersistAutoCadYes.IsChecked.Value
        Settings.CreatePDFCutlist = PDFCutlistYes.IsChecked.Value
        Settings.AppearanceRec = ARECYes.IsChecked.Value
        Settings.XSymbolDirection = CDbl(ConvertXSymbolDirection(CStr(Me.ComboBoxXSymbolDirection.SelectionBoxItem)))
        Settings.TextureOption = TextureAngleYes.IsChecked.Value
        Settings.ShiftOutSideToZero = ShiftOutsideToZeroYes.IsChecked.Value
        Settings.ExtendedNestOption = ExtendedNestedShapeYes.IsChecked.Value
        Settings.ExtendedNestLayer = txtExtendedNestLayer.Text
        Settings.SideDetection = SideDetectionYes.IsChecked.Value
        Settings.ExtendedNestOffset = CDbl(txtExtendedNestOffset.Text)
        ' Hands the new object's layer collection to Get_Colors_Layers to fill, after the scalar
        ' fields are set.
        Get_Colors_Layers(Settings.LayerNamesAndColorsCol)
        ' The symbol list is rebuilt in a fixed order: Top, X-Axis, ExtendedNest, then the eight
        ' edge rows.
        Settings.SymbolCol.Clear()
        Symbol = New SCIMSettings.Symbol
        Symbol.Appearance = Me.txtTopSymbol.Text
        Symbol.Description = "Top"
        Symbol.Offset = 0
        Symbol.Type = "TOP"
        Settings.SymbolCol.Add(Symbol)
        Symbol = New SCIMSettings.Symbol
        Symbol.Appearance = Me.txtX_AxisSymbol.Text
        Symbol.Description = "X-Axis"
        Symbol.Offset = 0
        Symbol.Type = "X-AXIS"
        Settings.SymbolCol.Add(Symbol)
        Symbol = New SCIMSettings.Symbol
        Symbol.Appearance = "ExtendedNest"
        Symbol.Description = "ExtendedNest"
        ' The offset is parsed again from the same box used for ExtendedNestOffset, so the two
        ' always match.
        Symbol.Offset = CDbl(txtExtendedNestOffset.Text)
        Symbol.Type = "EXTENDEDNEST"
        Settings.SymbolCol.Add(Symbol)
        ' Each row j of Symbols supplies three columns: appearance, description and an offset that
        ' must parse as Double.
        For j = 0 To 7
            Symbol = New SCIMSettings.Symbol
            Symbol.Appearance = Symbols(j, 0)
            Symbol.Description = Symbols(j, 1)
            Symbol.Offset = CDbl(Symbols(j, 2))
            Symbol.Type = edges(j)
            Settings.SymbolCol.Add(Symbol)
        Next
        Settings.TextStyle = CStr(ComboBoxTextStyle.SelectionBoxItem)
        Settings.TextLocation = CStr(ComboBoxTextLocation.SelectionBoxItem)
        Settings.TextAlignment = CStr(ComboBoxTextAlignment.SelectionBoxItem)
        Settings.DisplayText = EdgebandDescriptionYes.IsChecked.Value
        Settings.TextHeight = CDbl(txtTextHeight.Text)
        Settings.PartNumberOnTopOnly = PartNumberTopFaceOnlyYes.IsChecked.Value
        Settings.PartNumberPrefix = txtPartNumberPrefix.Text
        Settings.PartNumberTextHeight = CDbl(txtPartNumberHeight.Text)
        Settings.UsePartNumbers = CutListPartNumberYes.IsChecked.Value
        Settings.MiterExtension = CDbl(txtMiterExtension.Text)
        Settings.BevelExtension = CDbl(txtBevelExtension.Text)
        Settings.MaximumAngle = CDbl(txtMaximumAngle.Text)
        Settings.MinimumAngle = CDbl(Me.txtMinimumAngle.Text)
        ' These lists are taken from the view model as they stand, with no conversion.
        Settings.MaterialList = Me.ViewModel.Mats
        Settings.MaterialTypeList = Me.ViewModel.TypeList
        Settings.Holes = Me.ViewModel.Holes
        Settings.BevelAngles = Me.ViewModel.BevelAngles
        Settings.ForceBacksideToBottom = ForceBacksideToBottomYes.IsChecked.Value
        Settings.SingleSideExtension = CDbl(Me.txtSingleSideExtension.Text)
        Settings.MultiSideExtension = CDbl(Me.txtMultiSideExtension.Text)
        Settings.RoundFeatureCorners = RoundFeatureCornersYes.IsChecked.Value
        Settings.MaxLengthForArcOnly = CDbl(Me.txtMaxLengthForArcOnly.Text)
        Settings.CornerNotchMaxArea = CDbl(Me.txtCornerNotchMaxArea.Text)
        Settings.MinimumWidthToIncludeInOutsideShape = CDbl(Me.txtMinimumWidthIncludeInOutsideShape.Text)
        Settings.TextBlockTextHeight = CDbl(Me.txtTextBlockHeight.Text)
        Settings.TextBlockField1 = Me.txtField1.Text
        Settings.TextBlockField2 = Me.txtField2.Text
        Settings.TextBlockField3 = Me.txtField3.Text
        Settings.TextBlockField4 = Me.txtField4.Text
        Settings.TextBlockField5 = Me.txtField5.Text
        ' With no settings file selected, the name comes from the target path, so "shop.xml"
        ' becomes "SHOP". Otherwise the selected name is used, upper-cased.
        If SelectedSettingsFile = "" Then
            Settings.SettingsFileName = Path.GetFileNameWithoutExtension(File).ToUpper
        Else
            Settings.SettingsFileName = SelectedSettingsFile.ToUpper
        End If
        Settings.PropertyMapping = ViewModel.PropertyMapping
        Settings.PartFilters = ViewModel.PartFilters
        ' Serialization comes last, so the file only ever receives a fully populated object.
        serialize.SerializeConfiguration(File, Settings)
    End Sub

End Class
End Namespace
