Namespace SCIMSET
Partial Public Class MainWindow
    Inherits System.Windows.Window

#Region "REGION = Controls"

#End Region

End Class
End Namespace
