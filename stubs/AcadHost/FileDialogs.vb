' Stand-in for AutoCAD itself: the file and folder dialogs a plug-in opens (OpenFileDialog, SaveFileDialog,
' FolderBrowserDialog) are put on the host's command line, as the message boxes are. When a dialog is up (a display is
' needed, e.g. Xvfb), the host prints its title and takes the next input line as the file or folder chosen; an empty
' line or the end of input cancels the dialog.
Imports System.Reflection
Imports System.Windows.Forms

Public Module FileDialogs

    Private ReadOnly Answered As New List(Of Form)
    Private Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ''' <summary>Starts answering file and folder dialogs when a display is there to show them on.</summary>
    Public Sub Install()
        If Environment.OSVersion.Platform = PlatformID.Unix AndAlso String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY")) Then Return
        Try
            AddHandler System.Windows.Forms.Application.Idle, AddressOf OnIdle
        Catch ex As System.Exception
            CommandLine.WriteLine("File dialogs will not be answered: " & ex.Message)
        End Try
    End Sub

    Private Sub OnIdle(sender As Object, e As EventArgs)
        For Each f In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse Answered.Contains(f) Then Continue For
            Dim ownerField = f.GetType().GetField("owner", Hidden)
            Dim dialog = If(ownerField Is Nothing, Nothing, TryCast(ownerField.GetValue(f), CommonDialog))
            If Not (TypeOf dialog Is FileDialog OrElse TypeOf dialog Is FolderBrowserDialog) Then Continue For
            Answered.Add(f)
            AddHandler f.FormClosed, Sub() Answered.Remove(f)
            Answer(f, dialog)
        Next
    End Sub

    Private Sub Answer(form As Form, dialog As CommonDialog)
        CommandLine.Write("[" & form.Text & "] " & If(TypeOf dialog Is FolderBrowserDialog, "Folder: ", "File name: "))
        Dim a = CommandLine.ReadToken(True)
        a = If(a, "").Trim().Trim(""""c)
        Dim fd = TryCast(dialog, FileDialog)
        If a = "" Then
            form.DialogResult = DialogResult.Cancel
        ElseIf fd IsNot Nothing Then
            ' typed into the dialog's file name box and confirmed with its Open/Save button
            DirectCast(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(fd), ComboBox).Text = a
            DirectCast(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(fd), Button).PerformClick()
        Else
            GetType(FolderBrowserDialog).GetField("selectedPath", Hidden).SetValue(dialog, a)
            form.DialogResult = DialogResult.OK
        End If
    End Sub

End Module
