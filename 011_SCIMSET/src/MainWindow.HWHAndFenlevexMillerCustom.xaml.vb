Imports System.Windows.Controls

Namespace SCIMSET
Partial Public Class MainWindow
    Inherits System.Windows.Window

    '## Hole ID Symbol Colors

    '## Bevel Angle Symbol Colors

    '## Hole Series
    Friend WithEvents HWHCustomSettings As GroupBox
    Friend WithEvents HWHCustomSettingsCanvas As Canvas

    '## Button OK and Cancel

    '## Custom Settings
    Friend WithEvents FenlevexMillerCustom As GroupBox
    Friend WithEvents FenlevexMillerCanvas As Canvas

    '## Custom Settings

    '## Text Blocks

    'Mapping and Filtering of Part Information

End Class
End Namespace
