Imports System.Xml.Serialization
Imports SCIMSET.Helper
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports Microsoft.Win32
Imports IWshRuntimeLibrary

Namespace SCIMSET
Partial Public Class MainWindow
    Inherits System.Windows.Window

End Class
End Namespace
