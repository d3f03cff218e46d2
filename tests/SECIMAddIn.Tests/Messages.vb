Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Answers the message boxes the add-in shows while a test runs: records each text and closes it.
''' </summary>
Public Class Messages
    Implements IDisposable
    ''' <summary>
    ''' The watcher thread adds to this list while tests read it, so both sides lock on the list
    ''' itself.
    ''' </summary>
    Public ReadOnly Texts As New List(Of String)
    Private _stop As Boolean
    Private ReadOnly _thread As Thread

    Public Sub New()
        _thread = New Thread(AddressOf Watch) With {.IsBackground = True}
        _thread.Start()
    End Sub

    Private Sub Watch()
        ' Remembering the forms already handled stops a box that is still closing from being
        ' recorded twice on the next 100 ms pass.
        Dim seen As New HashSet(Of Form)
        Do Until _stop
            Try
                ' The open forms are copied into a list before the loop, and errors are ignored,
                ' because forms can open or close while they are being inspected.
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                    If f.GetType.Name = "MessageBoxForm" AndAlso f.IsHandleCreated AndAlso Not seen.Contains(f) Then
                        seen.Add(f)
                        Dim t = CStr(f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f))
                        SyncLock Texts
                            Texts.Add(t)
                        End SyncLock
                        ' BeginInvoke runs the assignment on the form's own thread; setting
                        ' DialogResult on a modal form closes it.
                        f.BeginInvoke(New MethodInvoker(Sub() f.DialogResult = DialogResult.OK))
                    End If
                Next
            Catch ex As Exception
            End Try
            Thread.Sleep(100)
        Loop
    End Sub

    Public ReadOnly Property All As String
        Get
            SyncLock Texts
                Return String.Join(vbLf, Texts)
            End SyncLock
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        _stop = True
        ' Join waits for the loop to finish, so no text is added to the list once Dispose returns.
        _thread.Join()
    End Sub
End Class
