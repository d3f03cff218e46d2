' Progress window with a bar and a scrolling list. Progress updates and closing may be called from
' worker threads and are marshalled onto the window's own thread.
Option Explicit On

Namespace Solid_CIM
Public Class ProgressDialog

    Public Enum ProgressBarMode
        marquee = 2
        continuous = 1
        blocks = 0
    End Enum

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Delegate Sub DelegateUpdate(ByVal progress As Integer)
    ''' <summary>
    ''' BeginInvoke queues the update on the UI thread and returns at once, so a worker thread is
    ''' not blocked.
    ''' </summary>
    Public Sub UpdateProgress(ByVal progress As Integer)
        If prgBar.InvokeRequired Then
            prgBar.BeginInvoke(New DelegateUpdate(AddressOf UpdateDelegateImpl), progress)
        Else
            prgBar.Value = progress
        End If
    End Sub
    Public Delegate Sub DelegateClose(ByRef dialog As Form)
    ''' <summary>
    ''' Overloads hides Form.Close, and calls from other threads are queued to the UI thread in the
    ''' same way.
    ''' </summary>
    Public Overloads Sub Close()
        If Me.InvokeRequired Then
            Me.BeginInvoke(New DelegateClose(AddressOf CloseDelegateImpl), Me)
        Else
            MyBase.Close()
        End If
    End Sub

    Public Sub UpdateDelegateImpl(ByVal progress As Integer)
        prgBar.Value = progress
    End Sub

    Public Sub CloseDelegateImpl(ByRef dialog As Form)
        dialog.Close()
    End Sub

    Public Sub AddListBoxEntry(labelText As String)

        ListBox1.Items.Add(labelText)
        ' Scrolls so the last four entries stay visible: with 6 items, TopIndex becomes 2.
        If ListBox1.Items.Count > 4 Then
            ListBox1.TopIndex() = ListBox1.Items.Count - 4
        End If
    End Sub

    Public Sub SetProgressBarMode(ProgressBarMode As Integer)
    End Sub

    ''' <summary>
    ''' Adds a delta instead of setting the value, and the call is not marshalled to the UI thread.
    ''' </summary>
    Public Sub UpdateProgressBar(Value As Integer)

        prgBar.Value += Value

    End Sub

    Public Sub StopProgressBar()
    End Sub

End Class
End Namespace
