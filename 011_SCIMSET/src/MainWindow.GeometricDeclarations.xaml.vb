' Declares the named WPF controls of the main window as Friend WithEvents fields, so code in the
' same assembly can read what the user types or ticks, and handlers can attach through Handles
' clauses. The controls fall into groups for cutouts, layer inclusion, slots, ignore criteria,
' rabbets, dados, dimensions, holes, and miters and bevels, most declared as a GroupBox beside a
' Canvas with TextBox and Label pairs. The class implements IComponentConnector and
' IStyleConnector, the WPF interfaces through which parsed XAML elements are handed to these
' fields, so each field is Nothing until that connection has run.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup

Namespace SELRIVEX
Partial Public Class MainWindow
    Inherits System.Windows.Window
    Implements System.Windows.Markup.IComponentConnector, System.Windows.Markup.IStyleConnector
    
    ''' <summary>
    ''' Because the field is WithEvents, assigning a different TextBox to it moves any Handles-bound
    ''' handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents txtExtofCutout As System.Windows.Controls.TextBox
    
    Friend WithEvents lblExtofCutout As System.Windows.Controls.Label
    
    ''' <summary>
    ''' CheckBox.IsChecked is a Nullable(Of Boolean), so a reader must treat Nothing as a third
    ''' state alongside True and False.
    ''' </summary>
    Friend WithEvents OutsideClosedShapeYes As System.Windows.Controls.CheckBox
    
    Friend WithEvents OutsideOpenShapeYes As System.Windows.Controls.CheckBox
    
    Friend WithEvents OutsideSplitOpenShapeYes As System.Windows.Controls.CheckBox
    
    ''' <summary>
    ''' TextBox.Text is a String, so code that uses txtMin or txtMax as numbers must parse it and
    ''' decide what an empty or non-numeric entry means.
    ''' </summary>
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
    
    ''' <summary>
    ''' Slot, Rabbet and Dado each declare a max-width box and an extension-distance box, and Rabbet
    ''' and Dado add a Rec check box.
    ''' </summary>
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
    
    Friend WithEvents Rabbet As System.Windows.Controls.GroupBox
    
    Friend WithEvents RabbetCanvas As System.Windows.Controls.Canvas
    
    Friend WithEvents txtMaxWidthRabbet As System.Windows.Controls.TextBox
    
    Friend WithEvents lblMaxWidthRabbet As System.Windows.Controls.Label
    
    Friend WithEvents txtExtDistofRabbet As System.Windows.Controls.TextBox
    
    Friend WithEvents lblExtDistofRabbet As System.Windows.Controls.Label
    
    Friend WithEvents RabbetRecYes As System.Windows.Controls.CheckBox
    
    Friend WithEvents Dado As System.Windows.Controls.GroupBox
    
    Friend WithEvents DadoCanvas As System.Windows.Controls.Canvas
    
    Friend WithEvents txtMaxWidthDado As System.Windows.Controls.TextBox
    
    Friend WithEvents lblMaxWidthDado As System.Windows.Controls.Label
    
    Friend WithEvents txtExtDistofDado As System.Windows.Controls.TextBox
    
    Friend WithEvents lblExtDistofDado As System.Windows.Controls.Label
    
    Friend WithEvents DadoRecYes As System.Windows.Controls.CheckBox
    
    Friend WithEvents Dimension As System.Windows.Controls.GroupBox
    
    Friend WithEvents DimensionCanvas As System.Windows.Controls.Canvas
    
    ''' <summary>
    ''' Inch and metric values sit in separate text boxes, so each unit system keeps its own entry.
    ''' </summary>
    Friend WithEvents txtDimForInch As System.Windows.Controls.TextBox
    
    Friend WithEvents lblDimForInch As System.Windows.Controls.Label
    
    Friend WithEvents txtDimForMetric As System.Windows.Controls.TextBox
    
    Friend WithEvents lblDimForMetric As System.Windows.Controls.Label
    
    Friend WithEvents Hole As System.Windows.Controls.GroupBox
    
    Friend WithEvents HoleCanvas As System.Windows.Controls.Canvas
    
    ''' <summary>
    ''' HoleThruYes and HoleDepthYes are independent check boxes, so both or neither can be ticked
    ''' at once.
    ''' </summary>
    Friend WithEvents HoleThruYes As System.Windows.Controls.CheckBox
    
    Friend WithEvents HoleDepthYes As System.Windows.Controls.CheckBox
    
    Friend WithEvents txtMaxDiameterHole As System.Windows.Controls.TextBox
    
    Friend WithEvents lblMaxDiameterHole As System.Windows.Controls.Label
    
    Friend WithEvents MitersAndBevels As System.Windows.Controls.GroupBox
    
    Friend WithEvents IgnoreCriteriaCanvas1 As System.Windows.Controls.Canvas
    
    Friend WithEvents txtMiterExtension As System.Windows.Controls.TextBox
    
End Class
End Namespace
