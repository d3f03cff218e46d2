Imports System.Windows.Forms

''' <summary>
''' Borderless, topmost splash dialog. The update and close methods marshal to the UI thread with
''' BeginInvoke, so a worker thread can call them without waiting.
''' </summary>
Public Class ProgressDialog

    Private bProcessProgramActive As Boolean = False
    Public Enum ProgressBarMode
        blocks = 0
        continuous = 1
        marquee = 2
    End Enum
    Delegate Sub DelegateUpdate(ByVal progress As Integer)
    Delegate Sub ListBoxUpdate(ByVal text As String)
    Delegate Sub DelegateClose(ByRef dialog As Form)
    'The first thing of interest is how we change the Progress Bar:
    Public Sub UpdateProgress(ByVal progress As Integer)
        If Me.ProgressBar1.InvokeRequired = True Then
            Me.ProgressBar1.BeginInvoke(New DelegateUpdate(AddressOf UpdateDelegateImpl), progress)
        Else
            ' Value must lie between Minimum and Maximum, or the setter throws.
            Me.ProgressBar1.Value = progress
        End If
    End Sub
    'Second, when we're done, we want to close the progress dialog:
    Public Sub Close()
        ' This Close shadows Form.Close so that it can be called from any thread.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New DelegateClose(AddressOf CloseDelegateImpl), Me)
        Else
            MyBase.Close()
        End If
    End Sub
    Public Sub UpdateDelegateImpl(ByVal progress As Integer)
        ProgressBar1.Value = progress
    End Sub

    Public Sub CloseDelegateImpl(ByRef dialog As Form)
        ' dialog is typed as Form, so this calls Form.Close rather than the shadowing Close above,
        ' and does not loop.
        dialog.Close()
    End Sub
    ''' <summary>
    ''' Runs on the UI thread through BeginInvoke from AddListBoxEntry.
    ''' </summary>
    Public Sub ListBoxDelegate(ByVal labelText As String)
        ListBox1.Items.Add(labelText)
        If ListBox1.Items.Count > 3 Then
            ListBox1.SelectedIndex = ListBox1.Items.Count - 1
        End If
    End Sub
    ' Add a line to the list box. Once there are more than
    ' three lines, select the last one so it is shown.
    Sub AddListBoxEntry(ByVal labelText As String)
        If Me.ListBox1.InvokeRequired = True Then
            Me.ListBox1.BeginInvoke(New ListBoxUpdate(AddressOf ListBoxDelegate), labelText)
        Else
            ListBox1.Items.Add(labelText)
            If ListBox1.Items.Count > 3 Then
                ListBox1.SelectedIndex = ListBox1.Items.Count - 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' This is not marshalled, so call it only on the UI thread.
    ''' </summary>
    Public Sub Clear()
        ListBox1.Items.Clear()
    End Sub
    Public Sub SetProgressBarMode(ByVal ProgressBarMode As Integer)

    End Sub

    Public Sub StopProgressBar()
    End Sub
    'Code the drawing and DrawItem event handler
    Private Sub listBox1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ListBox1.DrawItem
        ' Index is -1 when the list is empty, and Items(-1) would throw. Further down, the Xor
        ' clears the Selected flag so DrawBackground paints the given back color instead of the
        ' system highlight.
        If e.Index < 0 Then
            Exit Sub
        End If
        ' This event is called once for each item in the ListBox
        Try
            'Check the State of ListBoxItem
            If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
                ' The selected item will be colored with LightSkyBlue color
                e = New DrawItemEventArgs(e.Graphics,
                e.Font,
                e.Bounds,
                e.Index,
                e.State Xor DrawItemState.Selected,
                e.ForeColor, System.Drawing.Color.LightSkyBlue)
            End If
            ' Draw the background of the ListBox control for each item.
            e.DrawBackground()

            ' Draw each line of text
            e.Graphics.DrawString(ListBox1.Items(e.Index).ToString(),
                e.Font, System.Drawing.Brushes.Black, e.Bounds, System.Drawing.StringFormat.GenericDefault)
            ' If the ListBox has focus, draw a focus rectangle around the selected item.
            e.DrawFocusRectangle()
        Catch ex As Exception

        End Try

    End Sub
End Class
