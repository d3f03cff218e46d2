' Runs the WPF application as a single instance and adds behaviour to every TextBox. App_Startup
' tries to take a named system mutex without waiting. If it fails, the app shuts down. Otherwise
' it shows MainWindow and keeps the mutex in a shared field so the process goes on owning it.
' Either way, it then registers class handlers so each TextBox selects all its text on focus or
' double-click, and a first click on an unfocused box only focuses it.
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Namespace SCIMSET
Partial Public Class Application

    Private Shared _instanceMutex As Mutex

    Private Sub App_Startup(sender As Object, e As StartupEventArgs)
        ' This mutex detects whether the program is already running
        Dim running As Boolean = False
        Dim m As New Mutex(False, "Solid-Cim Settings")
        ' WaitOne with a zero timeout returns at once; False means another process already owns
        ' the mutex.
        running = Not (m.WaitOne(0, False))
        If (running) Then
            Application.Current.Shutdown()
        Else
            Dim vw = New MainWindow
            vw.Show()
            _instanceMutex = m
            GC.KeepAlive(m)
        End If
        EventManager.RegisterClassHandler(GetType(TextBox),
                                          TextBox.GotFocusEvent, New RoutedEventHandler(AddressOf TextBox_GotFocus))
        EventManager.RegisterClassHandler(GetType(TextBox),
                                          TextBox.MouseDoubleClickEvent, New RoutedEventHandler(AddressOf TextBox_GotFocus))
        EventManager.RegisterClassHandler(GetType(TextBox),
                                          TextBox.PreviewMouseLeftButtonDownEvent, New RoutedEventHandler(AddressOf TextBox_IgnoreMouseButton))
    End Sub

    '' makes all text in a textbox selected when the textbox receives focus
    Friend Shared Sub TextBox_GotFocus(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim tb As TextBox = sender
        tb.Focus()
        tb.SelectAll()
    End Sub

    '' ignores click on a textbox if it is not focused
    Friend Shared Sub TextBox_IgnoreMouseButton(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim tb As TextBox = sender
        If (Not tb.IsKeyboardFocusWithin) Then
            ' Handling the tunnelling press stops the TextBox's own click handling, which would
            ' place the caret and clear the selection made on focus.
            e.Handled = True
            tb.Focus()
        End If
    End Sub

    Friend ReadOnly Property Info() As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
        <DebuggerHidden()>
        Get
            Return New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(System.Reflection.Assembly.GetExecutingAssembly())
        End Get
    End Property

End Class
End Namespace
