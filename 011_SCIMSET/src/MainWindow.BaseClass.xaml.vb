Namespace SCIMSET
Partial Public Class MainWindow
    Inherits System.Windows.Window

End Class
End Namespace
