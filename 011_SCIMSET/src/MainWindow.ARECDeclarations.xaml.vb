Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup


Namespace SELRIVEX
Partial Public Class MainWindow
    Inherits System.Windows.Window

#Region "MainWindow Declarations"

    ''' <summary>
    ''' These fields are WithEvents, so a Handles clause naming one binds to whichever control the
    ''' field holds at the time. Assigning a different control moves those handlers to it, and
    ''' renaming a field breaks every Handles clause that names it.
    ''' </summary>
    Friend WithEvents ARECCanvas As Canvas
    ''' <summary>
    ''' Like every field here, this CheckBox is Nothing until a control is assigned to it, so
    ''' reading IsChecked before then throws a NullReferenceException. IsChecked is a Nullable(Of
    ''' Boolean), so a test such as "= True" also treats an indeterminate box as unchecked.
    ''' </summary>
    Friend WithEvents SideDetectionYes As CheckBox
    Friend WithEvents ARECSettings As GroupBox
    Friend WithEvents ARECSettingsCanvas As Canvas
    ''' <summary>
    ''' A TextBox exposes only its Text string, so any number taken from these boxes has to be
    ''' parsed by the code that reads it, and that code must handle empty or non-numeric text.
    ''' </summary>
    Friend WithEvents txtTopSymbol As TextBox
    Friend WithEvents lblTopSymbol As Label
    Friend WithEvents txtX_AxisSymbol As TextBox
    Friend WithEvents lblX_AxisSymbol As Label
    Friend WithEvents ARECYes As CheckBox
    Friend WithEvents TextureAngleYes As CheckBox
    Friend WithEvents lblXSymbolDirection As Label
    ''' <summary>
    ''' When no entry is chosen, SelectedIndex is -1 and SelectedItem is Nothing, so code that reads
    ''' a selection from this ComboBox must allow for both.
    ''' </summary>
    Friend WithEvents ComboBoxXSymbolDirection As ComboBox
    ''' <summary>
    ''' Each ComboBoxItem has its own Friend field, so code anywhere in the assembly can reach a
    ''' single entry directly rather than through its ComboBox's Items collection.
    ''' </summary>
    Friend WithEvents ComboXPos As ComboBoxItem
    Friend WithEvents ComboXNeg As ComboBoxItem
    Friend WithEvents ComboYPos As ComboBoxItem
    Friend WithEvents ComboYNeg As ComboBoxItem
    Friend WithEvents Edgeband As GroupBox
    Friend WithEvents EdgeBandCanvas As Canvas
    Friend WithEvents txtEdgebandAppearance As TextBox
    Friend WithEvents lblEdgebandAppearance As Label
    Friend WithEvents lblSymbolName As Label
    Friend WithEvents lblEdgebandSelection As Label
    Friend WithEvents ComboBoxSymbolName As ComboBox
    ''' <summary>
    ''' These eight ComboBoxItem fields are declared together after ComboBoxSymbolName. Each item's
    ''' IsSelected can be read or set directly through its field.
    ''' </summary>
    Friend WithEvents ComboEdgeband1 As ComboBoxItem
    Friend WithEvents ComboEdgeband2 As ComboBoxItem
    Friend WithEvents ComboEdgeband3 As ComboBoxItem
    Friend WithEvents ComboEdgeband4 As ComboBoxItem
    Friend WithEvents ComboRoundband1 As ComboBoxItem
    Friend WithEvents ComboRoundband2 As ComboBoxItem
    Friend WithEvents ComboRoundband3 As ComboBoxItem
    Friend WithEvents ComboRoundband4 As ComboBoxItem
    Friend WithEvents txtEdgebandDescription As TextBox
    Friend WithEvents lblEdgebandDescription As Label
    Friend WithEvents txtEdgebandOffset As TextBox
    Friend WithEvents lblEdgebandOffset As Label

    ''' <summary>
    ''' Friend access lets any code in the assembly read or replace these controls, not only
    ''' MainWindow. Because MainWindow is Partial, every other part of the class shares the same
    ''' fields.
    ''' </summary>
    Friend WithEvents ExtendedNested As GroupBox
    Friend WithEvents ExtendedNestedCanvas As Canvas
    Friend WithEvents txtExtendedNestLayer As TextBox
    Friend WithEvents lblExtendedNestLayer As Label
    Friend WithEvents ExtendedNestedShapeYes As CheckBox
    Friend WithEvents txtExtendedNestOffset As TextBox
    Friend WithEvents lblExtendedNestOffset As Label
    Friend WithEvents ExportEdgeband As GroupBox
    Friend WithEvents ExportEdgeBandCanvas As Canvas
    Friend WithEvents EdgebandDescriptionYes As CheckBox
    Friend WithEvents txtTextHeight As TextBox
    Friend WithEvents lblTextHeight As Label
    Friend WithEvents lblTextStyle As Label
    Friend WithEvents ComboBoxTextStyle As ComboBox
    Friend WithEvents ComboStandardStyle As ComboBoxItem
    Friend WithEvents ComboAnnotativeStyle As ComboBoxItem
    Friend WithEvents lblTextLocation As Label
    Friend WithEvents ComboBoxTextLocation As ComboBox
    Friend WithEvents ComboTextInside As ComboBoxItem
    Friend WithEvents ComboTextOutside As ComboBoxItem
    Friend WithEvents lblTextAlignment As Label
    Friend WithEvents ComboBoxTextAlignment As ComboBox
    Friend WithEvents ComboAlign As ComboBoxItem
    Friend WithEvents ComboHorizontal As ComboBoxItem
    Friend WithEvents ComboVertical As ComboBoxItem
    ''' <summary>
    ''' This CheckBox is declared with the text combo boxes above it, and its IsChecked value can be
    ''' Nothing as well as True or False.
    ''' </summary>
    Friend WithEvents ShiftOutsideToZeroYes As CheckBox
    Friend WithEvents ColoringAndLayersCanvas As Canvas
    Friend WithEvents ColorsAndLayers As GroupBox
    Friend WithEvents lblBevel As Label
    Friend WithEvents txtBevel As TextBox
    ''' <summary>
    ''' Each Button below is declared after a Label and TextBox with the same suffix. A "Handles
    ''' btnBevel.Click" clause binds to whichever Button this field holds at the time.
    ''' </summary>
    Friend WithEvents btnBevel As Button
    Friend WithEvents lblCBore As Label
    Friend WithEvents txtCBore As TextBox
    Friend WithEvents btnCBore As Button

#End Region

End Class
End Namespace
