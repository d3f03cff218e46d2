''' <summary>
''' A progress window whose bar runs from 0 to 100 and starts at 40 when loaded.
''' </summary>
Public Class frmProgressBar


    Private Sub frmProgressBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.PrgrsBar.Minimum = 0
        Me.PrgrsBar.Maximum = 100
        Me.PrgrsBar.Value = 40
        Me.PrgrsBar.Step = 10
    End Sub

End Class
