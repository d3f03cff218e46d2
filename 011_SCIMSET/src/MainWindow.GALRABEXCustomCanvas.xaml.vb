Namespace SCIMSET
Partial Public Class MainWindow
    Inherits System.Windows.Window

#Region "Controls"

    ''' <summary>
    ''' WithEvents lets methods with a Handles clause on this canvas receive its events.
    ''' </summary>
    Friend WithEvents GALRABEXCustomCanvas As System.Windows.Controls.Canvas

#End Region

End Class
End Namespace
