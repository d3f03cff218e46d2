' Shows a modal message in one of two modes: timed, where the dialog closes itself when its timer
' first ticks, or button, where the form is enlarged and the toolbar shown so the user closes it
' with OK. Each Show method sets the mode flag before ShowDialog, and the Shown handler reads it
' to decide whether to start the timer.
Partial Public Class x_frmTimedMessage

    Dim _Duration As Integer
    Private Property Duration() As Integer
        Get
            Return Me._Duration
        End Get
        Set(ByVal value As Integer)
            _Duration = value
            ' Setting the duration also sets the timer interval, so it must happen before
            ' ShowDialog, whose Shown event starts the timer.
            Me.tmDuration.Interval = value
        End Set
    End Property


    Private szOriginalForm As New Size With {.Height = 105, .Width = 588}
    Private szExpandedForm As New Size With {.Height = 300, .Width = 700}
    Private bTimedForm As Boolean = True

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub Showme(ByVal nDuration As Integer, ByVal sMessage As String)
        Me.bTimedForm = True
        Me.Size = szOriginalForm
        Me.lblMessage.Text = sMessage
        Me.Duration = nDuration
        Me.ShowDialog()
    End Sub

    Public Sub ShowmeButton(ByVal sMessage As String)
        Me.bTimedForm = False
        Me.Size = szExpandedForm
        Me.lblMessage.Text = sMessage
        Me.ToolStrip1.Visible = True
        Me.ShowDialog()
    End Sub

    Private Sub x_frmTimedMessage_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        If Me.bTimedForm Then
            ' Starts the timer when the form appears.
            tmDuration.Start()
        End If

    End Sub

    Private Sub tmDuration_Tick(sender As System.Object, e As System.EventArgs) Handles tmDuration.Tick
        ' Stopping first keeps the timer from ticking again while the form closes.
        tmDuration.Stop()
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

End Class
