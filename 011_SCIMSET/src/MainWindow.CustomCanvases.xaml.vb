Imports System.Windows
Imports System.Windows.Controls
Imports Infragistics.Windows.Editors

Namespace SCIMSET
Partial Public Class MainWindow
    Inherits Window

    ''' <summary>
    ''' Declared WithEvents so that methods in this partial class can handle its events through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents GALRABEXCustomSettings As GroupBox
    Friend WithEvents GALRABEXCustomSettingsCanvas As Canvas
    Friend WithEvents ZALVEBEXCustomCanvas As Canvas

End Class
End Namespace
