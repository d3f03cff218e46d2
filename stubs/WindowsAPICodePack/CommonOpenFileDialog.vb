' Stand-in for the Windows API Code Pack (Microsoft.WindowsAPICodePack.Dialogs): CommonOpenFileDialog shown as a
' WinForms FolderBrowserDialog when IsFolderPicker is set, else as an OpenFileDialog.
Imports System.Windows.Forms

Namespace Microsoft.WindowsAPICodePack.Dialogs

    Public Enum CommonFileDialogResult
        None = 0
        Ok = 1
        Cancel = 2
    End Enum

    Public Class CommonOpenFileDialog

        Public Property Title As String
        Public Property IsFolderPicker As Boolean
        Public Property InitialDirectory As String
        Public Property FileName As String

        Public Function ShowDialog() As CommonFileDialogResult
            Dim r As DialogResult
            If IsFolderPicker Then
                ' The real library picks folders with the Windows common item dialog; this stub
                ' shows the WinForms folder browser instead.
                Using dlg As New FolderBrowserDialog With {.Description = Title, .SelectedPath = InitialDirectory}
                    r = dlg.ShowDialog()
                    If r = DialogResult.OK Then FileName = dlg.SelectedPath
                End Using
            Else
                Using dlg As New OpenFileDialog With {.Title = Title, .InitialDirectory = InitialDirectory}
                    r = dlg.ShowDialog()
                    If r = DialogResult.OK Then FileName = dlg.FileName
                End Using
            End If
            Return If(r = DialogResult.OK, CommonFileDialogResult.Ok, CommonFileDialogResult.Cancel)
        End Function

    End Class

End Namespace
