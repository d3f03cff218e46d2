' Declares an AutoCAD-facing controller whose public members cover window state, system variables,
' commands sent to the active document, document mode and waiting for AutoCAD to quit. It imports
' user32 entry points for window placement and registers one AutoCAD command. Its only state is
' the public bTrapAutoCADQuit flag, which callers set directly.
Imports scSupportFunctions
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.Runtime

Public Class AcadWCFController
    ''' <summary>
    ''' Public field with no initializer, so it starts False and any holder of the instance may
    ''' change it.
    ''' </summary>
    Public bTrapAutoCADQuit As Boolean

    ''' <summary>
    ''' Platform invoke into user32; the second argument takes one of the SW_ codes declared below.
    ''' </summary>
    <DllImport("User32.dll")> _
    Private Shared Function ShowWindow(ByVal hwnd As Integer, ByVal sw As Integer) As Integer

    End Function

    ''' <summary>
    ''' These are the standard Win32 show-window codes ShowWindow accepts: 1 normal, 2 minimized, 3
    ''' maximized, 5 show at current size, 9 restore from minimized or maximized.
    ''' </summary>
    Private Const SW_SHOWMINIMIZED As Integer = 2
    Private Const SW_MAXIMIZE As Integer = 3
    Private Const SW_SHOWNORMAL As Integer = 1
    Private Const SW_SHOW As Integer = 5
    Private Const SW_RESTORE As Integer = 9

    ''' <summary>
    ''' SetLastError lets the caller read Marshal.GetLastWin32Error when this returns False.
    ''' </summary>
    <DllImport("user32.dll", SetLastError:=True)> _
    Private Shared Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Int32, ByVal Y As Int32, ByVal cx As Int32, ByVal cy As Int32, ByVal uFlags As UInteger) As Boolean
    End Function

    ''' <summary>
    ''' Also records the Win32 error code; nIndex selects which window value is read.
    ''' </summary>
    <DllImport("user32.dll", SetLastError:=True)> _
    Private Shared Function GetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Int32) As UInt32
    End Function

   
    Public Sub CancelCommands()

    End Sub

    Public Sub Visible(ByVal val As Boolean)

    End Sub

    Public Sub MinimizeWindow()
        
    End Sub

    Public Sub MaximizeWindow()
       
    End Sub

    Public Sub TerminateACAD()

    End Sub

    Public Function GetVariable(ByVal var As String) As String

    End Function

    Public Sub SetVariable(ByVal var As String, ByVal val As String)

    End Sub

    Public Sub ZoomExtents()

    End Sub

    Public Sub ActiveDocSendCommand(ByVal val As String)
      
    End Sub

   

    Public Function GetSingleDocumentMode() As Boolean

    End Function

    Public Sub SetDocumentMode(ByVal Mode As Boolean)

    End Sub

    Public Function ReturnString(ByVal psInputString As String) As String

    End Function


    Public Sub VPoint()

    End Sub

    Public Sub ACADVisible(ByVal val As Boolean)

    End Sub

    ''' <summary>
    ''' Two overloads share this name; the second one adds a Boolean argument.
    ''' </summary>
    Public Sub WaitUntilACADQuite()

    End Sub
    Public Sub WaitUntilACADQuite(ByVal bPerpetual As Boolean)

    End Sub

    ''' <summary>
    ''' CommandMethod registers SetDocActive as a command typed at the AutoCAD prompt; because the
    ''' method is not Shared, AutoCAD creates an instance of this class for each document in which
    ''' the command runs.
    ''' </summary>
    <CommandMethod("SetDocActive")> _
    Public Sub SetDocActive()

    End Sub

End Class
