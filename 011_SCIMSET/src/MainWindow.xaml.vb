' Declares the state and the control references for the SCIMSET main window, which derives from
' the WPF Window class. A few private values hold an integer, two strings, a registry path and an
' integer array. Friend WithEvents references reach group boxes, canvases, labels, buttons, combo
' box items, menu items, data grids and grid columns. Friend makes each control reference visible
' across the assembly. WithEvents lets methods attach to these objects' events through Handles
' clauses. Every field starts at its type's default: 0 for the Integer, and Nothing for the
' strings, the array and each control until something assigns it.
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

    Dim Dec_Units As Integer

    ''' <summary>
    ''' A String field starts as Nothing, not as an empty string, so any code that reads it before a
    ''' value is stored must allow for Nothing.
    ''' </summary>
    Dim LineItem As String       '  Variable to read line item from Settings file
    ''' <summary>
    ''' Like the other plain Dim fields, this one belongs to each MainWindow instance, so two open
    ''' windows would each keep their own value.
    ''' </summary>
    Dim CurrentCutoutMinMax As String

    ''' <summary>
    ''' A Dim at class level is Private in Visual Basic, so only code inside MainWindow can read or
    ''' change this path.
    ''' </summary>
    Dim LockRegPath As String            ' Path to where SCIM Hardware Hasp Lock location is stored in Registry
    ''' <summary>
    ''' The empty parentheses declare an array with no bounds, so the field stays Nothing until an
    ''' array is assigned or ReDim runs; reading Length or indexing it before then throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim customColors() As Integer        '  Array containing custom colors selected by the user
    'a color button/rectangle this object is set to that color

    Friend WithEvents CutoutAndPktCutout As System.Windows.Controls.GroupBox
    ''' <summary>
    ''' Because of WithEvents, assigning a different Canvas here moves any Handles-bound handlers
    ''' from the old object to the new one, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents OtherCanvas As System.Windows.Controls.Canvas
    ''' <summary>
    ''' Label shows its Content as plain text; code that sets Content replaces what was shown
    ''' before.
    ''' </summary>
    Friend WithEvents lblMin As System.Windows.Controls.Label
    Friend WithEvents lblMax As System.Windows.Controls.Label
    Friend WithEvents lblLayerOnOff As System.Windows.Controls.Label
    Friend WithEvents lblIncludeInLayerName As System.Windows.Controls.Label
    ''' <summary>
    ''' A GroupBox holds a single child through its Content, so showing several controls inside one
    ''' needs a panel such as a Canvas as that child.
    ''' </summary>
    Friend WithEvents Slot As System.Windows.Controls.GroupBox
    ''' <summary>
    ''' A Canvas places each child at fixed Canvas.Left and Canvas.Top offsets and never reflows
    ''' them, so children keep their positions when the window is resized.
    ''' </summary>
    Friend WithEvents SlotCanvas As System.Windows.Controls.Canvas
    Friend WithEvents IgnoreCriteria As System.Windows.Controls.GroupBox
    Friend WithEvents IgnoreCriteriaCanvas As System.Windows.Controls.Canvas
    Friend WithEvents RabbetCanvas As System.Windows.Controls.Canvas
    Friend WithEvents DadoCanvas As System.Windows.Controls.Canvas
    Friend WithEvents Dimension As System.Windows.Controls.GroupBox
    Friend WithEvents DimensionCanvas As System.Windows.Controls.Canvas
    Friend WithEvents HoleCanvas As System.Windows.Controls.Canvas
    Friend WithEvents MitersAndBevels As System.Windows.Controls.GroupBox
    Friend WithEvents IgnoreCriteriaCanvas1 As System.Windows.Controls.Canvas
    Friend WithEvents PreSCIM As System.Windows.Controls.GroupBox
    Friend WithEvents PreSCIMCanvas As System.Windows.Controls.Canvas
    Friend WithEvents General As System.Windows.Controls.GroupBox
    Friend WithEvents GeneralSettingsCanvas As System.Windows.Controls.Canvas
    Friend WithEvents lblHardware_Lock_Location As System.Windows.Controls.Label
    ''' <summary>
    ''' Although its name reads like a group, this field is typed as a Canvas, not a GroupBox, so it
    ''' has no Header property.
    ''' </summary>
    Friend WithEvents GroupLockLocation As System.Windows.Controls.Canvas
    Friend WithEvents lblAutoCAD_Version As System.Windows.Controls.Label
    Friend WithEvents lblSecondShift As System.Windows.Controls.Label
    Friend WithEvents Export As System.Windows.Controls.GroupBox
    Friend WithEvents ExportCanvas As System.Windows.Controls.Canvas
    Friend WithEvents lblExportFile As System.Windows.Controls.Label
    Friend WithEvents lblExportPath As System.Windows.Controls.Label
    Friend WithEvents Backside As System.Windows.Controls.GroupBox
    Friend WithEvents BacksideCanvas As System.Windows.Controls.Canvas
    Friend WithEvents lblBacksideSuffix As System.Windows.Controls.Label
    Friend WithEvents SCIMConnect As System.Windows.Controls.GroupBox
    Friend WithEvents SCIMConnectCanvas As System.Windows.Controls.Canvas
    Friend WithEvents ARECSettings As System.Windows.Controls.GroupBox
    Friend WithEvents ARECSettingsCanvas As System.Windows.Controls.Canvas
    Friend WithEvents lblTopSymbol As System.Windows.Controls.Label
    Friend WithEvents lblX_AxisSymbol As System.Windows.Controls.Label
    Friend WithEvents lblXSymbolDirection As System.Windows.Controls.Label
    Friend WithEvents Edgeband As System.Windows.Controls.GroupBox
    Friend WithEvents EdgeBandCanvas As System.Windows.Controls.Canvas
    Friend WithEvents lblEdgebandAppearance As System.Windows.Controls.Label
    Friend WithEvents lblSymbolName As System.Windows.Controls.Label
    ''' <summary>
    ''' These fields point at individual ComboBoxItem entries, not at a ComboBox; choosing one sets
    ''' its IsSelected and raises its Selected event, which a Handles clause can catch through
    ''' WithEvents.
    ''' </summary>
    Friend WithEvents ComboEdgeband2 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboEdgeband3 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboEdgeband4 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboRoundband1 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboRoundband2 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboRoundband3 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents ComboRoundband4 As System.Windows.Controls.ComboBoxItem
    Friend WithEvents lblEdgebandDescription As System.Windows.Controls.Label
    Friend WithEvents ExtendedNested As System.Windows.Controls.GroupBox
    Friend WithEvents ExtendedNestedCanvas As System.Windows.Controls.Canvas
    Friend WithEvents lblExtendedNestLayer As System.Windows.Controls.Label
    Friend WithEvents lblExtendedNestOffset As System.Windows.Controls.Label
    Friend WithEvents ExportEdgeband As System.Windows.Controls.GroupBox
    Friend WithEvents ExportEdgeBandCanvas As System.Windows.Controls.Canvas
    Friend WithEvents lblTextStyle As System.Windows.Controls.Label
    Friend WithEvents lblTextLocation As System.Windows.Controls.Label
    Friend WithEvents lblTextAlignment As System.Windows.Controls.Label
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
    ''' <summary>
    ''' Hatch and HatchCanvas follow the same GroupBox-plus-Canvas typing as the other settings
    ''' sections declared here.
    ''' </summary>
    Friend WithEvents Hatch As System.Windows.Controls.GroupBox
    Friend WithEvents HatchCanvas As System.Windows.Controls.Canvas
    Friend WithEvents PartNumberSettings As System.Windows.Controls.GroupBox
    Friend WithEvents PartNumberCanvas As System.Windows.Controls.Canvas
    Friend WithEvents lblPartNumberPrefix As System.Windows.Controls.Label
    Friend WithEvents CCenterMonitoring As System.Windows.Controls.GroupBox
    Friend WithEvents CCenterMonitorCanvas As System.Windows.Controls.Canvas
    Friend WithEvents MonitoringParametersCanvas As System.Windows.Controls.Canvas
    Friend WithEvents lblHeartbeatInterval As System.Windows.Controls.Label
    Friend WithEvents lblMonitorInterval As System.Windows.Controls.Label
    Friend WithEvents lblMonitorThreshold As System.Windows.Controls.Label
    Friend WithEvents CCenterMonitorCanvas1 As System.Windows.Controls.Canvas
    Friend WithEvents SCIMSettingUnits As System.Windows.Controls.Canvas
    ''' <summary>
    ''' A Handles btnImport.Click clause binds a method to this button's Click event; the binding
    ''' holds only while the field refers to the button instance.
    ''' </summary>
    Friend WithEvents btnImport As System.Windows.Controls.Button
    Friend WithEvents btnExport As System.Windows.Controls.Button
    Friend WithEvents Buttons As System.Windows.Controls.GroupBox
    Friend WithEvents ButtonCanvas As System.Windows.Controls.Canvas
    Friend WithEvents btnMaterialTypes As System.Windows.Controls.Button
    Friend WithEvents FileSettings As System.Windows.Controls.GroupBox
    Friend WithEvents FileSettingsCanvas As System.Windows.Controls.Canvas
    Friend WithEvents lblSettingsFolder As System.Windows.Controls.Label
    ''' <summary>
    ''' A DataGrid shows one row per item of its ItemsSource, and when that source supports adding,
    ''' the grid can offer an extra blank row for new entries.
    ''' </summary>
    Friend WithEvents dgMaterialTypes As System.Windows.Controls.DataGrid
    Friend WithEvents dgMaterials As System.Windows.Controls.DataGrid
    ''' <summary>
    ''' DataGrid columns live in the grid's Columns collection, not in the visual tree, so they do
    ''' not inherit a DataContext; bindings set on the column itself need an explicit source.
    ''' </summary>
    Friend WithEvents Types As System.Windows.Controls.DataGridComboBoxColumn
    Friend WithEvents ZalreTorCanvas As System.Windows.Controls.Canvas
    Friend WithEvents HoleColorsCanvas As System.Windows.Controls.Canvas
    ''' <summary>
    ''' A MenuItem raises Click when chosen, and a Handles mnuAdd.Click clause is the way a method
    ''' receives it through this WithEvents field.
    ''' </summary>
    Friend WithEvents mnuAdd As System.Windows.Controls.MenuItem
    Friend WithEvents mnuDelete As System.Windows.Controls.MenuItem
    ''' <summary>
    ''' A DataGridTextColumn shows a TextBlock for reading and a TextBox while editing; an edited
    ''' value reaches the bound item only when the cell edit is committed, not on each keystroke.
    ''' </summary>
    Friend WithEvents colHoleDia As System.Windows.Controls.DataGridTextColumn
    Friend WithEvents colHoleTol As System.Windows.Controls.DataGridTextColumn
    Friend WithEvents BevelAnglesColorsCanvas As System.Windows.Controls.Canvas
    Friend WithEvents mnuAddBevel As System.Windows.Controls.MenuItem
    Friend WithEvents mnuDeleteBevel As System.Windows.Controls.MenuItem
    ''' <summary>
    ''' The three bevel columns each bind one cell per row; the order on screen comes from the
    ''' grid's Columns collection, not from the order of these declarations.
    ''' </summary>
    Friend WithEvents colBevelAng As System.Windows.Controls.DataGridTextColumn
    Friend WithEvents colBevelLayer As System.Windows.Controls.DataGridTextColumn
    Friend WithEvents colBevelTol As System.Windows.Controls.DataGridTextColumn
    Friend WithEvents ZalreTorSettings As System.Windows.Controls.GroupBox
    Friend WithEvents ZalreTorSettingsCanvas As System.Windows.Controls.Canvas
    Friend WithEvents lblMaxLengthForArcOnly As System.Windows.Controls.Label
    Friend WithEvents lblSingleSideExtension As System.Windows.Controls.Label
    Friend WithEvents lblMultiSideExtension As System.Windows.Controls.Label
    ''' <summary>
    ''' These Canvas fields follow the same WithEvents pattern as the others, so reassigning one
    ''' moves its handlers in the same way.
    ''' </summary>
    Friend WithEvents CyleRioCanvas As System.Windows.Controls.Canvas
    Friend WithEvents EvleTroCanvas As System.Windows.Controls.Canvas
    Friend WithEvents lblCornerNotchMaxArea As System.Windows.Controls.Label
    Friend WithEvents CytaVoCanvas As System.Windows.Controls.Canvas
    Friend WithEvents DalvoRixCustom As System.Windows.Controls.GroupBox
    Friend WithEvents DalvoRixCanvas As System.Windows.Controls.Canvas
    ''' <summary>
    ''' Label text is not editable by the user, so a value shown here must be set from code or from
    ''' bindings.
    ''' </summary>
    Friend WithEvents lbltxtMinimumWidthIncludeInOutsideShape As System.Windows.Controls.Label
    Friend WithEvents Text_Block_Settings As System.Windows.Controls.GroupBox
    Friend WithEvents TextBlockCanvas As System.Windows.Controls.Canvas
    Friend WithEvents lblField1 As System.Windows.Controls.Label
    Friend WithEvents lblField2 As System.Windows.Controls.Label
    Friend WithEvents lblField3 As System.Windows.Controls.Label
    Friend WithEvents lblField4 As System.Windows.Controls.Label
    Friend WithEvents lblField5 As System.Windows.Controls.Label
    Friend WithEvents lblTextBlockHeight As System.Windows.Controls.Label
    ''' <summary>
    ''' The GroupBox and its Canvas are separate fields, so hiding the GroupBox hides whatever it
    ''' contains, while hiding only the Canvas leaves the GroupBox header visible.
    ''' </summary>
    Friend WithEvents PartFiltering As System.Windows.Controls.GroupBox
    Friend WithEvents PartFilteringCanvas As System.Windows.Controls.Canvas
    ''' <summary>
    ''' Add and delete menu items for each grid are separate fields, so each Click needs its own
    ''' Handles clause or a shared handler listing both events.
    ''' </summary>
    Friend WithEvents mnuAddPartFilter As System.Windows.Controls.MenuItem
    Friend WithEvents mnuDeletePartFilter As System.Windows.Controls.MenuItem
    ''' <summary>
    ''' A DataGridComboBoxColumn takes its choices from its ItemsSource and writes the pick back
    ''' through its SelectedItemBinding, SelectedValueBinding or TextBinding; as a column outside
    ''' the visual tree, its ItemsSource cannot bind to the row's DataContext directly.
    ''' </summary>
    Friend WithEvents colIncludeExclude As System.Windows.Controls.DataGridComboBoxColumn
    Friend WithEvents colValue As System.Windows.Controls.DataGridTextColumn
    Friend WithEvents PartMapping As System.Windows.Controls.GroupBox
    Friend WithEvents PropertyMappingCanvas As System.Windows.Controls.Canvas
    ''' <summary>
    ''' Like the other menu item pairs, these raise Click independently of which grid row is
    ''' selected, so a delete handler must itself check for a current row.
    ''' </summary>
    Friend WithEvents mnuAddPartProperty As System.Windows.Controls.MenuItem
    Friend WithEvents mnuDeletePartProperty As System.Windows.Controls.MenuItem
    ''' <summary>
    ''' This column's value is committed like any other DataGrid cell, so changes reach the bound
    ''' item only after the row or cell edit ends.
    ''' </summary>
    Friend WithEvents colLabel As System.Windows.Controls.DataGridComboBoxColumn

End Class
End Namespace
