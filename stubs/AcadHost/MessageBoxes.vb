' Stand-in for AutoCAD itself: the message boxes a plug-in shows (MsgBox, MessageBox.Show) are put on the host's
' command line. When a box is up (a display is needed, e.g. Xvfb), the host prints its caption, text and buttons; a box
' with one button is answered at once, otherwise the next input names the button (its text or first letter; Enter or
' the end of input takes the box's default button).
Imports System.Reflection
Imports System.Windows.Forms

Public Module MessageBoxes

    Private ReadOnly Answered As New List(Of Form)

    ''' <summary>Starts answering message boxes when a display is there to show them on.</summary>
    Public Sub Install()
        If Environment.OSVersion.Platform = PlatformID.Unix AndAlso String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY")) Then Return
        Try
            AddHandler System.Windows.Forms.Application.Idle, AddressOf OnIdle
        Catch ex As System.Exception
            CommandLine.WriteLine("Message boxes will not be answered: " & ex.Message)
        End Try
    End Sub

    Public Sub Uninstall()
        RemoveHandler System.Windows.Forms.Application.Idle, AddressOf OnIdle
    End Sub

    Private Sub OnIdle(sender As Object, e As EventArgs)
        For Each f In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse Not f.GetType().Name.Contains("MessageBox") OrElse Answered.Contains(f) Then Continue For
            Answered.Add(f)
            AddHandler f.FormClosed, Sub() Answered.Remove(f)
            Answer(f)
        Next
    End Sub

    Private Sub Answer(box As Form)
        Dim textField = box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim text = If(textField IsNot Nothing, CStr(textField.GetValue(box)), "")
        Dim buttons = box.Controls.OfType(Of Button)().Where(Function(b) b.Visible).OrderBy(Function(b) b.Left).ToList()
        If buttons.Count = 0 Then Return
        Dim dflt = If(TryCast(box.AcceptButton, Button), buttons(0))
        CommandLine.WriteLine("[" & box.Text & "] " & text.Replace(vbCrLf, " ").Replace(vbLf, " "))
        Dim chosen = dflt
        If buttons.Count > 1 Then
            CommandLine.Write("Answer [" & String.Join("/", buttons.Select(Function(b) b.Text.Replace("&", ""))) & "] <" & dflt.Text.Replace("&", "") & ">: ")
            Dim a = CommandLine.ReadToken(False)
            If Not String.IsNullOrEmpty(a) Then
                chosen = If(buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "").Equals(a, StringComparison.OrdinalIgnoreCase)),
                            If(buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "").StartsWith(a, StringComparison.OrdinalIgnoreCase)), dflt))
            End If
        Else
            CommandLine.WriteLine(buttons(0).Text.Replace("&", ""))
        End If
        chosen.PerformClick()
    End Sub

End Module
