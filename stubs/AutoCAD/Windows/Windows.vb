' Stand-in for the AutoCAD .NET API: Windows (the main window and dialogs). There is no AutoCAD window; file dialogs
' ask for the file name on the command line.
Imports Autodesk.AutoCAD.ApplicationServices

Namespace Autodesk.AutoCAD.Windows

    Public Class Window
        Public Property Text As String = "AutoCAD stand-in"
        Public Property Visible As Boolean = True
        Public Property WindowState As Window.State = Window.State.Normal
        Public ReadOnly Property Handle As IntPtr
            Get
                Return IntPtr.Zero
            End Get
        End Property
        Public ReadOnly Property UnmanagedWindow As IntPtr
            Get
                Return IntPtr.Zero
            End Get
        End Property
        Public Property Location As System.Drawing.Point
        Public Property Size As System.Drawing.Size = New System.Drawing.Size(1280, 800)
        Public Property DeviceIndependentLocation As System.Windows.Point
        Public Property DeviceIndependentSize As System.Windows.Size
        Public Sub Focus()
        End Sub
        Public Function GetWndPtr() As IntPtr
            Return IntPtr.Zero
        End Function
        Public Enum State
            Normal = 0
            Minimized = 1
            Maximized = 2
        End Enum
    End Class

    Public Class OpenFileDialog
        Public Sub New(title As String, defaultName As String, extension As String, dialogName As String, flags As OpenFileDialogFlags)
            Me.Title = title : Me.Filename = defaultName : Me.Extension = extension
        End Sub
        Public Property Title As String
        Public Property Filename As String
        Public Property Extension As String
        Public Function ShowDialog() As System.Windows.Forms.DialogResult
            CommandLine.Write(Title & ": ")
            Dim s = CommandLine.ReadToken(True)
            If String.IsNullOrEmpty(s) Then Return System.Windows.Forms.DialogResult.Cancel
            Filename = s
            Return System.Windows.Forms.DialogResult.OK
        End Function
        Public Function GetFilenames() As String()
            Return {Filename}
        End Function
        <Flags>
        Public Enum OpenFileDialogFlags
            None = 0
            DefaultIsFolder = 8
            ForceDefaultFolder = 16
            AllowMultiple = 32
            AllowFoldersOnly = 64
            NoUrls = 128
        End Enum
    End Class

    Public Class SaveFileDialog
        Public Sub New(title As String, defaultName As String, extension As String, dialogName As String, flags As SaveFileDialogFlags)
            Me.Title = title : Me.Filename = defaultName
        End Sub
        Public Property Title As String
        Public Property Filename As String
        Public Function ShowDialog() As System.Windows.Forms.DialogResult
            CommandLine.Write(Title & ": ")
            Dim s = CommandLine.ReadToken(True)
            If String.IsNullOrEmpty(s) Then Return System.Windows.Forms.DialogResult.Cancel
            Filename = s
            Return System.Windows.Forms.DialogResult.OK
        End Function
        <Flags>
        Public Enum SaveFileDialogFlags
            None = 0
            DefaultIsFolder = 8
            ForceDefaultFolder = 16
            AllowAnyExtension = 32
            NoUrls = 128
        End Enum
    End Class

    Public Class ColorDialog
        Public Property Color As Colors.Color = Colors.Color.FromColorIndex(Colors.ColorMethod.ByAci, 7)
        Public Property IncludeByBlockByLayer As Boolean
        Public Function ShowDialog() As System.Windows.Forms.DialogResult
            Return System.Windows.Forms.DialogResult.Cancel
        End Function
    End Class

    Public Class PaletteSet
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public Sub New(name As String, id As Guid)
            Me.Name = name
        End Sub
        Public Property Name As String
        Public Property Visible As Boolean
        Public Property Size As System.Drawing.Size
        Public Property MinimumSize As System.Drawing.Size
        Public Property Style As Integer
        Public Property KeepFocus As Boolean
        Public Property Dock As Integer
        Public Function Add(name As String, control As System.Windows.Forms.Control) As Object
            Return Nothing
        End Function
    End Class

End Namespace
