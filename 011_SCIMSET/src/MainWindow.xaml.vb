Imports System.IO
Imports System.Windows.Controls
Imports Infragistics.Windows.Editors
Imports System.Windows.Media
Imports System.Windows.Threading
Imports Microsoft.Win32
Imports System.Windows.Shell


Namespace SCIMSET


Partial Public Class MainWindow
    Inherits System.Windows.Window

    ' ViewModel Declaration -- This contains the data

    'Application Folder

    'Application Settings Folder

    ''' <summary>
    ''' Dim at class level declares Private fields. These start at 0 until assigned, so a 0 here
    ''' cannot tell "not yet read" apart from a read value of 0.
    ''' </summary>
    Dim Dec_Units As Integer

    ''' <summary>
    ''' This is a field, not a local, so every method that reads a settings line overwrites the same
    ''' value. A method that calls another reader while still using LineItem will see its value
    ''' changed.
    ''' </summary>
    Dim LineItem As String       '  Variable to read line item from Settings file
    ''' <summary>
    ''' These string fields start as Nothing, not as an empty string. In Visual Basic, comparing
    ''' with = treats Nothing and "" as equal, but calling a method on the value, such as Trim or
    ''' Split, throws NullReferenceException until something is assigned.
    ''' </summary>
    Dim CurrentCutoutMinMax As String

    Dim LockRegPath As String            ' Path to where SCIM Hardware Hasp Lock location is stored in Registry
    ''' <summary>
    ''' Nothing until allocated. Check for Nothing before reading Length or passing it on.
    ''' </summary>
    Dim customColors() As Integer        '  Array containing custom colors selected by the user
    'a color button/rectangle this object is set to that color

    ''' <summary>
    ''' Each WithEvents field lets methods in this class handle the control's events through Handles
    ''' clauses. Assigning a different control to the field moves those handlers to the new control,
    ''' and assigning Nothing detaches them. Friend makes every field in this list reachable from
    ''' anywhere in the assembly, not only from this window.
    ''' </summary>
    Friend WithEvents GeometricCanvas As System.Windows.Controls.Canvas
    Friend WithEvents CutoutAndPktCutout As System.Windows.Controls.GroupBox
    Friend WithEvents OtherCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtExtofCutout As System.Windows.Controls.TextBox
    Friend WithEvents lblExtofCutout As System.Windows.Controls.Label
    Friend WithEvents OutsideClosedShapeYes As System.Windows.Controls.CheckBox
    Friend WithEvents OutsideOpenShapeYes As System.Windows.Controls.CheckBox
    Friend WithEvents OutsideSplitOpenShapeYes As System.Windows.Controls.CheckBox
    Friend WithEvents txtMin As System.Windows.Controls.TextBox
    Friend WithEvents txtMax As System.Windows.Controls.TextBox
    Friend WithEvents lblMin As System.Windows.Controls.Label
    Friend WithEvents lblMax As System.Windows.Controls.Label
    Friend WithEvents cbCutoutMinMax As System.Windows.Controls.ComboBox
    Friend WithEvents lblLayerOnOff As System.Windows.Controls.Label
    Friend WithEvents chkIncludeInLayerOnOff As System.Windows.Controls.CheckBox
    Friend WithEvents lblIncludeInLayerName As System.Windows.Controls.Label
    Friend WithEvents Slot As System.Windows.Controls.GroupBox
    Friend WithEvents SlotCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtMaxWidthSlot As System.Windows.Controls.TextBox
    Friend WithEvents lblMaxWidthSlot As System.Windows.Controls.Label
    Friend WithEvents txtExtDistofSlot As System.Windows.Controls.TextBox
    Friend WithEvents lblExtDistofSlot As System.Windows.Controls.Label
    Friend WithEvents IgnoreCriteria As System.Windows.Controls.GroupBox
    Friend WithEvents IgnoreCriteriaCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtCubeLimit As System.Windows.Controls.TextBox
    Friend WithEvents lblCubeLimit As System.Windows.Controls.Label
    Friend WithEvents txtMaxThickness As System.Windows.Controls.TextBox
    Friend WithEvents lblMaxThickness As System.Windows.Controls.Label
    Friend WithEvents txtMinThickness As System.Windows.Controls.TextBox
    Friend WithEvents lblMinThickness As System.Windows.Controls.Label
    Friend WithEvents RabbetCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtMaxWidthRabbet As System.Windows.Controls.TextBox
    Friend WithEvents lblMaxWidthRabbet As System.Windows.Controls.Label
    Friend WithEvents txtExtDistofRabbet As System.Windows.Controls.TextBox
    Friend WithEvents lblExtDistofRabbet As System.Windows.Controls.Label
    Friend WithEvents RabbetRecYes As System.Windows.Controls.CheckBox
    Friend WithEvents DadoCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtMaxWidthDado As System.Windows.Controls.TextBox
    Friend WithEvents lblMaxWidthDado As System.Windows.Controls.Label
    Friend WithEvents txtExtDistofDado As System.Windows.Controls.TextBox
    Friend WithEvents lblExtDistofDado As System.Windows.Controls.Label
    Friend WithEvents DadoRecYes As System.Windows.Controls.CheckBox
    Friend WithEvents Dimension As System.Windows.Controls.GroupBox
    Friend WithEvents DimensionCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtDimForInch As System.Windows.Controls.TextBox
    Friend WithEvents lblDimForInch As System.Windows.Controls.Label
    Friend WithEvents txtDimForMetric As System.Windows.Controls.TextBox
    Friend WithEvents lblDimForMetric As System.Windows.Controls.Label
    Friend WithEvents HoleCanvas As System.Windows.Controls.Canvas
    Friend WithEvents HoleThruYes As System.Windows.Controls.CheckBox
    Friend WithEvents HoleDepthYes As System.Windows.Controls.CheckBox
    Friend WithEvents txtMaxDiameterHole As System.Windows.Controls.TextBox
    Friend WithEvents lblMaxDiameterHole As System.Windows.Controls.Label
    Friend WithEvents MitersAndBevels As System.Windows.Controls.GroupBox
    Friend WithEvents IgnoreCriteriaCanvas1 As System.Windows.Controls.Canvas
    Friend WithEvents txtMiterExtension As System.Windows.Controls.TextBox
    Friend WithEvents lblMiterExtension As System.Windows.Controls.Label
    Friend WithEvents txtBevelExtension As System.Windows.Controls.TextBox
    Friend WithEvents lblBevelExtension As System.Windows.Controls.Label
    Friend WithEvents txtMaximumAngle As System.Windows.Controls.TextBox
    Friend WithEvents lblMaximumAngle As System.Windows.Controls.Label
    Friend WithEvents txtMinimumAngle As System.Windows.Controls.TextBox
    Friend WithEvents lblMinimumAngle As System.Windows.Controls.Label
    Friend WithEvents SystemCanvas As System.Windows.Controls.Canvas
    Friend WithEvents PreSCIM As System.Windows.Controls.GroupBox
    Friend WithEvents PreSCIMCanvas As System.Windows.Controls.Canvas
    Friend WithEvents PanelizationYes As System.Windows.Controls.CheckBox
    Friend WithEvents PartRecognitionYes As System.Windows.Controls.CheckBox
    Friend WithEvents ToeKickYes As System.Windows.Controls.CheckBox
    Friend WithEvents AddPocketGeoYes As System.Windows.Controls.CheckBox
    Friend WithEvents General As System.Windows.Controls.GroupBox
    Friend WithEvents GeneralSettingsCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtLayflatSpacing As System.Windows.Controls.TextBox
    Friend WithEvents lblLayflatSpacing As System.Windows.Controls.Label
    Friend WithEvents updateCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents SplashScreenCheckBox As System.Windows.Controls.CheckBox
    Friend WithEvents ThumbNailYes As System.Windows.Controls.CheckBox
    Friend WithEvents LegacyCSVYes As System.Windows.Controls.CheckBox
    Friend WithEvents lblHardware_Lock_Location As System.Windows.Controls.Label
    Friend WithEvents GroupLockLocation As System.Windows.Controls.Canvas
    Friend WithEvents RadLocal As System.Windows.Controls.RadioButton
    Friend WithEvents RadShared As System.Windows.Controls.RadioButton
    Friend WithEvents lblAutoCAD_Version As System.Windows.Controls.Label
    Friend WithEvents ComboAutoCAD_Version As System.Windows.Controls.ComboBox
    Friend WithEvents ComboVersion2025 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboVersion2024 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboVersion2023 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents txtSecondShift As System.Windows.Controls.TextBox
    Friend WithEvents lblSecondShift As System.Windows.Controls.Label
    Friend WithEvents BindXREFYes As System.Windows.Controls.CheckBox
    Friend WithEvents Export As System.Windows.Controls.GroupBox
    Friend WithEvents ExportCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtExportFolder As System.Windows.Controls.TextBox
    Friend WithEvents txtRowsPerPage As System.Windows.Controls.TextBox
    Friend WithEvents lblRowsPerPage As System.Windows.Controls.Label
    Friend WithEvents lblExportFile As System.Windows.Controls.Label
    Friend WithEvents lblExportPath As System.Windows.Controls.Label
    Friend WithEvents ComboBoxFileType As System.Windows.Controls.ComboBox
    Friend WithEvents ComboFileTypeDWG As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboFileTypeDXF As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboFileTypeBoth As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ExportSettingsYes As System.Windows.Controls.CheckBox
    Friend WithEvents ShowExportResultsYes As System.Windows.Controls.CheckBox
    Friend WithEvents AllGeometryYes As System.Windows.Controls.CheckBox
    Friend WithEvents btnExportFolder As System.Windows.Controls.Button
    Friend WithEvents SuppressSolidYes As System.Windows.Controls.CheckBox
    Friend WithEvents Backside As System.Windows.Controls.GroupBox
    Friend WithEvents BacksideCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtBacksideSuffix As System.Windows.Controls.TextBox
    Friend WithEvents lblBacksideSuffix As System.Windows.Controls.Label
    Friend WithEvents DrawBacksideCuttingYes As System.Windows.Controls.CheckBox
    Friend WithEvents SeparateBackCSVYes As System.Windows.Controls.CheckBox
    Friend WithEvents IncludeOutSideWithBackSideYes As System.Windows.Controls.CheckBox
    Friend WithEvents IncludeSideFeaturesWithBacksideYes As System.Windows.Controls.CheckBox
    Friend WithEvents SCIMConnect As System.Windows.Controls.GroupBox
    Friend WithEvents SCIMConnectCanvas As System.Windows.Controls.Canvas
    Friend WithEvents MBNamesYes As System.Windows.Controls.CheckBox
    Friend WithEvents MBMaterialsYes As System.Windows.Controls.CheckBox
    Friend WithEvents PersistAutoCadYes As System.Windows.Controls.CheckBox
    Friend WithEvents PDFCutlistYes As System.Windows.Controls.CheckBox
    Friend WithEvents ARECCanvas As System.Windows.Controls.Canvas
    Friend WithEvents SideDetectionYes As System.Windows.Controls.CheckBox
    Friend WithEvents ARECSettings As System.Windows.Controls.GroupBox
    Friend WithEvents ARECSettingsCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtTopSymbol As System.Windows.Controls.TextBox
    Friend WithEvents lblTopSymbol As System.Windows.Controls.Label
    Friend WithEvents txtX_AxisSymbol As System.Windows.Controls.TextBox
    Friend WithEvents lblX_AxisSymbol As System.Windows.Controls.Label
    Friend WithEvents ARECYes As System.Windows.Controls.CheckBox
    Friend WithEvents TextureAngleYes As System.Windows.Controls.CheckBox
    Friend WithEvents lblXSymbolDirection As System.Windows.Controls.Label
    Friend WithEvents ComboBoxXSymbolDirection As System.Windows.Controls.ComboBox
    Friend WithEvents ComboXPos As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboXNeg As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboYPos As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboYNeg As System.Windows.Controls.ComboBoxItem
    Friend WithEvents Edgeband As System.Windows.Controls.GroupBox
    Friend WithEvents EdgeBandCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtEdgebandAppearance As System.Windows.Controls.TextBox
    Friend WithEvents lblEdgebandAppearance As System.Windows.Controls.Label
    Friend WithEvents lblSymbolName As System.Windows.Controls.Label
    Friend WithEvents lblEdgebandSelection As System.Windows.Controls.Label
    Friend WithEvents ComboBoxSymbolName As System.Windows.Controls.ComboBox
    Friend WithEvents ComboEdgeband1 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboEdgeband2 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboEdgeband3 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboEdgeband4 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboRoundband1 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboRoundband2 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboRoundband3 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboRoundband4 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents txtEdgebandDescription As System.Windows.Controls.TextBox
    Friend WithEvents lblEdgebandDescription As System.Windows.Controls.Label
    Friend WithEvents txtEdgebandOffset As System.Windows.Controls.TextBox
    Friend WithEvents lblEdgebandOffset As System.Windows.Controls.Label
    Friend WithEvents ExtendedNested As System.Windows.Controls.GroupBox
    Friend WithEvents ExtendedNestedCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtExtendedNestLayer As System.Windows.Controls.TextBox
    Friend WithEvents lblExtendedNestLayer As System.Windows.Controls.Label
    Friend WithEvents ExtendedNestedShapeYes As System.Windows.Controls.CheckBox
    Friend WithEvents txtExtendedNestOffset As System.Windows.Controls.TextBox
    Friend WithEvents lblExtendedNestOffset As System.Windows.Controls.Label
    Friend WithEvents ExportEdgeband As System.Windows.Controls.GroupBox
    Friend WithEvents ExportEdgeBandCanvas As System.Windows.Controls.Canvas
    Friend WithEvents EdgebandDescriptionYes As System.Windows.Controls.CheckBox
    Friend WithEvents txtTextHeight As System.Windows.Controls.TextBox
    Friend WithEvents lblTextHeight As System.Windows.Controls.Label
    Friend WithEvents lblTextStyle As System.Windows.Controls.Label
    Friend WithEvents ComboBoxTextStyle As System.Windows.Controls.ComboBox
    Friend WithEvents ComboStandardStyle As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboAnnotativeStyle As System.Windows.Controls.ComboBoxItem
    Friend WithEvents lblTextLocation As System.Windows.Controls.Label
    Friend WithEvents ComboBoxTextLocation As System.Windows.Controls.ComboBox
    Friend WithEvents ComboTextInside As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboTextOutside As System.Windows.Controls.ComboBoxItem
    Friend WithEvents lblTextAlignment As System.Windows.Controls.Label
    Friend WithEvents ComboBoxTextAlignment As System.Windows.Controls.ComboBox
    Friend WithEvents ComboAlign As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboHorizontal As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboVertical As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ShiftOutsideToZeroYes As System.Windows.Controls.CheckBox
    Friend WithEvents ColoringAndLayersCanvas As System.Windows.Controls.Canvas
    Friend WithEvents ColorsAndLayers As System.Windows.Controls.GroupBox
    Friend WithEvents lblBevel As System.Windows.Controls.Label
    Friend WithEvents lblCBore As System.Windows.Controls.Label
    Friend WithEvents lblCSink As System.Windows.Controls.Label
    Friend WithEvents lblCutOut As System.Windows.Controls.Label
    Friend WithEvents lblDado As System.Windows.Controls.Label
    Friend WithEvents lblDovetail As System.Windows.Controls.Label
    Friend WithEvents lblEmbossed As System.Windows.Controls.Label
    Friend WithEvents lblHole As System.Windows.Controls.Label
    Friend WithEvents lblBevelInside As System.Windows.Controls.Label
    Friend WithEvents lblMiterInside As System.Windows.Controls.Label
    Friend WithEvents lblMiter As System.Windows.Controls.Label
    Friend WithEvents lblOutside As System.Windows.Controls.Label
    Friend WithEvents lblPktCutOut As System.Windows.Controls.Label
    Friend WithEvents lblPocket As System.Windows.Controls.Label
    Friend WithEvents lblPBore As System.Windows.Controls.Label
    Friend WithEvents lblProfile As System.Windows.Controls.Label
    Friend WithEvents lblRabbet As System.Windows.Controls.Label
    Friend WithEvents lblSideHole As System.Windows.Controls.Label
    Friend WithEvents lblSlotBall As System.Windows.Controls.Label
    Friend WithEvents lblSlotEnd As System.Windows.Controls.Label
    Friend WithEvents lblToeKick As System.Windows.Controls.Label
    Friend WithEvents PartNumberAndHatchCanvas As System.Windows.Controls.Canvas
    Friend WithEvents Hatch As System.Windows.Controls.GroupBox
    Friend WithEvents HatchCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtHatchColor As System.Windows.Controls.TextBox
    Friend WithEvents lblHatchColor As System.Windows.Controls.Label
    Friend WithEvents txtIgnoreColor As System.Windows.Controls.TextBox
    Friend WithEvents lblIgnoreColor As System.Windows.Controls.Label
    Friend WithEvents txtHatchTransparency As System.Windows.Controls.TextBox
    Friend WithEvents lblHatchTransparency As System.Windows.Controls.Label
    Friend WithEvents btnHatch As System.Windows.Controls.Button
    Friend WithEvents btnIgnore As System.Windows.Controls.Button
    Friend WithEvents PartNumberSettings As System.Windows.Controls.GroupBox
    Friend WithEvents PartNumberCanvas As System.Windows.Controls.Canvas
    Friend WithEvents PartNumberTopFaceOnlyYes As System.Windows.Controls.CheckBox
    Friend WithEvents txtPartNumberPrefix As System.Windows.Controls.TextBox
    Friend WithEvents lblPartNumberPrefix As System.Windows.Controls.Label
    Friend WithEvents CutListPartNumberYes As System.Windows.Controls.CheckBox
    Friend WithEvents txtPartNumberHeight As System.Windows.Controls.TextBox
    Friend WithEvents lblPartNumberHeight As System.Windows.Controls.Label
    Friend WithEvents CommandCenterCanvas As System.Windows.Controls.Canvas
    Friend WithEvents CCenterMonitoring As System.Windows.Controls.GroupBox
    Friend WithEvents CCenterMonitorCanvas As System.Windows.Controls.Canvas
    Friend WithEvents MonitoringParametersCanvas As System.Windows.Controls.Canvas
    Friend WithEvents lblHeartbeatInterval As System.Windows.Controls.Label
    Friend WithEvents lblMonitorInterval As System.Windows.Controls.Label
    Friend WithEvents lblMonitorThreshold As System.Windows.Controls.Label
    ''' <summary>
    ''' The XamNumericEditor Value property is typed Object, so reading it as a number needs an
    ''' explicit conversion. This applies to all four numeric editors, including
    ''' ScrollDelayBeforeTerminating.
    ''' </summary>
    Friend WithEvents CCenterMonitorCanvas1 As System.Windows.Controls.Canvas
    Friend WithEvents GroupSCIMSettingsUnits As System.Windows.Controls.GroupBox
    Friend WithEvents SCIMSettingUnits As System.Windows.Controls.Canvas
    Friend WithEvents ComboBoxSettingsFiles As System.Windows.Controls.ComboBox
    Friend WithEvents btnSave As System.Windows.Controls.Button
    Friend WithEvents btnClose As System.Windows.Controls.Button
    Friend WithEvents btnImport As System.Windows.Controls.Button
    Friend WithEvents btnExport As System.Windows.Controls.Button
    Friend WithEvents lblCurrentButton As System.Windows.Controls.Label
    Friend WithEvents lblVersion As System.Windows.Controls.Label
    Friend WithEvents Buttons As System.Windows.Controls.GroupBox
    Friend WithEvents ButtonCanvas As System.Windows.Controls.Canvas
    Friend WithEvents btnGeometric As System.Windows.Controls.Button
    Friend WithEvents btnSystem As System.Windows.Controls.Button
    Friend WithEvents btnAREC As System.Windows.Controls.Button
    Friend WithEvents btnColoringAndLayers As System.Windows.Controls.Button
    Friend WithEvents btnPartNumberAndHatch As System.Windows.Controls.Button
    Friend WithEvents btnCommandCenter As System.Windows.Controls.Button
    Friend WithEvents btnOptions As System.Windows.Controls.Button
    Friend WithEvents btnMaterialTypes As System.Windows.Controls.Button
    Friend WithEvents btnCustom As System.Windows.Controls.Button
    Friend WithEvents btnMappingAndFiltering As System.Windows.Controls.Button
    Friend WithEvents OptionsCanvas As System.Windows.Controls.Canvas
    Friend WithEvents FileSettings As System.Windows.Controls.GroupBox
    Friend WithEvents FileSettingsCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtSettingsFolder As System.Windows.Controls.TextBox
    Friend WithEvents lblSettingsFolder As System.Windows.Controls.Label
    Friend WithEvents btnSettingsFolder As System.Windows.Controls.Button
    Friend WithEvents MaterialTypeCanvas As System.Windows.Controls.Canvas
    Friend WithEvents dgMaterialTypes As System.Windows.Controls.DataGrid
    Friend WithEvents dgMaterials As System.Windows.Controls.DataGrid
    ''' <summary>
    ''' DataGrid columns are not part of the visual tree, so this column does not inherit the grid's
    ''' DataContext. Its ItemsSource has to be set directly or bound through a source that does not
    ''' depend on DataContext, such as a static resource.
    ''' </summary>
    Friend WithEvents Types As System.Windows.Controls.DataGridComboBoxColumn
    Friend WithEvents ZalreTorCanvas As System.Windows.Controls.Canvas
    Friend WithEvents HoleColors As System.Windows.Controls.GroupBox
    Friend WithEvents HoleColorsCanvas As System.Windows.Controls.Canvas
    Friend WithEvents dgColors As System.Windows.Controls.DataGrid
    Friend WithEvents mnuAdd As System.Windows.Controls.MenuItem
    Friend WithEvents mnuDelete As System.Windows.Controls.MenuItem
    Friend WithEvents colHoleDia As System.Windows.Controls.DataGridTextColumn
    Friend WithEvents colHoleTol As System.Windows.Controls.DataGridTextColumn
    Friend WithEvents BevelAnglesColors As System.Windows.Controls.GroupBox
    Friend WithEvents BevelAnglesColorsCanvas As System.Windows.Controls.Canvas
    Friend WithEvents dgBevels As System.Windows.Controls.DataGrid
    Friend WithEvents mnuAddBevel As System.Windows.Controls.MenuItem
    Friend WithEvents mnuDeleteBevel As System.Windows.Controls.MenuItem
    Friend WithEvents colBevelAng As System.Windows.Controls.DataGridTextColumn
    Friend WithEvents colBevelLayer As System.Windows.Controls.DataGridTextColumn
    Friend WithEvents colBevelTol As System.Windows.Controls.DataGridTextColumn
    Friend WithEvents ZalreTorSettings As System.Windows.Controls.GroupBox
    Friend WithEvents ZalreTorSettingsCanvas As System.Windows.Controls.Canvas
    Friend WithEvents ForceBacksideToBottomYes As System.Windows.Controls.CheckBox
    Friend WithEvents RoundFeatureCornersYes As System.Windows.Controls.CheckBox
    Friend WithEvents txtMaxLengthForArcOnly As System.Windows.Controls.TextBox
    Friend WithEvents lblMaxLengthForArcOnly As System.Windows.Controls.Label
    Friend WithEvents txtSingleSideExtension As System.Windows.Controls.TextBox
    Friend WithEvents lblSingleSideExtension As System.Windows.Controls.Label
    Friend WithEvents txtMultiSideExtension As System.Windows.Controls.TextBox
    Friend WithEvents lblMultiSideExtension As System.Windows.Controls.Label
    Friend WithEvents lblCurrentSettingsFile As System.Windows.Controls.Label
    Friend WithEvents btnOk As System.Windows.Controls.Button
    Friend WithEvents btnCancel As System.Windows.Controls.Button
    Friend WithEvents CyleRioCanvas As System.Windows.Controls.Canvas
    Friend WithEvents EvleTroCustom As System.Windows.Controls.GroupBox
    Friend WithEvents EvleTroCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtCornerNotchMaxArea As System.Windows.Controls.TextBox
    Friend WithEvents lblCornerNotchMaxArea As System.Windows.Controls.Label
    Friend WithEvents CytaVoCanvas As System.Windows.Controls.Canvas
    Friend WithEvents DalvoRixCustom As System.Windows.Controls.GroupBox
    Friend WithEvents DalvoRixCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtMinimumWidthIncludeInOutsideShape As System.Windows.Controls.TextBox
    Friend WithEvents lbltxtMinimumWidthIncludeInOutsideShape As System.Windows.Controls.Label
    Friend WithEvents Text_Block_Settings As System.Windows.Controls.GroupBox
    Friend WithEvents TextBlockCanvas As System.Windows.Controls.Canvas
    Friend WithEvents txtField1 As System.Windows.Controls.TextBox
    Friend WithEvents lblField1 As System.Windows.Controls.Label
    Friend WithEvents txtField2 As System.Windows.Controls.TextBox
    Friend WithEvents lblField2 As System.Windows.Controls.Label
    Friend WithEvents txtField3 As System.Windows.Controls.TextBox
    Friend WithEvents lblField3 As System.Windows.Controls.Label
    Friend WithEvents txtField4 As System.Windows.Controls.TextBox
    Friend WithEvents lblField4 As System.Windows.Controls.Label
    Friend WithEvents txtField5 As System.Windows.Controls.TextBox
    Friend WithEvents lblField5 As System.Windows.Controls.Label
    Friend WithEvents txtTextBlockHeight As System.Windows.Controls.TextBox
    Friend WithEvents lblTextBlockHeight As System.Windows.Controls.Label
    Friend WithEvents MappingAndFilteringCanvas As System.Windows.Controls.Canvas
    Friend WithEvents PartFiltering As System.Windows.Controls.GroupBox
    Friend WithEvents PartFilteringCanvas As System.Windows.Controls.Canvas
    Friend WithEvents dgFilters As System.Windows.Controls.DataGrid
    Friend WithEvents mnuAddPartFilter As System.Windows.Controls.MenuItem
    Friend WithEvents mnuDeletePartFilter As System.Windows.Controls.MenuItem
    ''' <summary>
    ''' Like Types, this column sits outside the visual tree and gets no DataContext from dgFilters.
    ''' </summary>
    Friend WithEvents colIncludeExclude As System.Windows.Controls.DataGridComboBoxColumn
    Friend WithEvents colValue As System.Windows.Controls.DataGridTextColumn
    Friend WithEvents PartMapping As System.Windows.Controls.GroupBox
    Friend WithEvents PropertyMappingCanvas As System.Windows.Controls.Canvas
    Friend WithEvents dgPropertyMapping As System.Windows.Controls.DataGrid
    Friend WithEvents mnuAddPartProperty As System.Windows.Controls.MenuItem
    Friend WithEvents mnuDeletePartProperty As System.Windows.Controls.MenuItem
    ''' <summary>
    ''' Like Types, this column sits outside the visual tree and gets no DataContext from
    ''' dgPropertyMapping.
    ''' </summary>
    Friend WithEvents colLabel As System.Windows.Controls.DataGridComboBoxColumn

End Class
End Namespace
