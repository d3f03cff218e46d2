''' <summary>
''' On load, sets the bar to a 0 to 100 range, starting at 40 and advancing by 10 on each
''' PerformStep call.
''' </summary>
Public Class frmProgressBar

    Private Sub frmProgressBar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PrgrsBar.Minimum = 0
        PrgrsBar.Maximum = 100
        PrgrsBar.Value = 40
        PrgrsBar.Step = 10
    End Sub
End Class
