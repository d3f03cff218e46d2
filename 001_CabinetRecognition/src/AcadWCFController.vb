' Exposes control of the running AutoCAD session as public methods on one controller: window state
' and visibility, system variables, view and zoom, command dispatch and quitting. Nearly every
' method first calls the parameterless WaitUntilACADQuite, which spins until bIsQuiescent is true.
' It then does its work inside a Try whose exceptions are discarded, so failures show up only as
' empty or default results. Commands for the active document go through SetDocActive and then
' through the COM AcadApplication interface. The Boolean overload of WaitUntilACADQuite pumps
' messages instead, and calls CancelCommands once it has waited long enough.
Imports drareDex
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.ServiceModel
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports acadTrees.CryptoHelper
Imports System.ServiceModel.Description
Imports Autodesk.AutoCAD.Windows

Public Class AcadWCFController
    ''' <summary>
    ''' Read from the application's document manager when the controller is constructed;
    ''' CancelCommands and SetDocActive both iterate it.
    ''' </summary>
    Friend docs As Autodesk.AutoCAD.ApplicationServices.DocumentCollection = Core.Application.DocumentManager
    ''' <summary>
    ''' Iteration count for the message-pumping wait: reset to 0 on each call of
    ''' WaitUntilACADQuite(Boolean), escapes are sent at 500 and the wait is abandoned at 5000.
    ''' </summary>
    Friend nNotQuiescent As Integer = 0
    Public bTrapAutoCADQuit As Boolean = False
    Public TerminateEvent As New System.Threading.ManualResetEvent(False) ' set by clsWCFServiceHost.TerminateACAD
    Private _CommunicationWithCommandCenterHasOccurred As Boolean = False

    ''' <summary>
    ''' Queues Esc Esc three times to every open document, six escapes each. SendStringToExecute
    ''' only queues the string, so running commands end when AutoCAD next processes input, not
    ''' before this method returns.
    ''' </summary>
    Public Sub CancelCommands()
        ' This method attempts to escape any running commands if there are any
        Dim CurMethod = MethodBase.GetCurrentMethod().Name.ToString()

        Try
            If Not docs Is Nothing Then
                For Each curdoc As Document In docs
                    If Not curdoc Is Nothing Then
                        ' Arguments: activate the document, do not wrap up an inactive document,
                        ' and echo the string.
                        If Not curdoc Is Nothing Then curdoc.SendStringToExecute(Chr(27) & Chr(27), True, False, True)
                        If Not curdoc Is Nothing Then curdoc.SendStringToExecute(Chr(27) & Chr(27), True, False, True)
                        If Not curdoc Is Nothing Then curdoc.SendStringToExecute(Chr(27) & Chr(27), True, False, True)
                    End If
                    If Not curdoc Is Nothing Then curdoc = Nothing
                    If Not curdoc Is Nothing Then curdoc.Dispose()
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Visible(ByVal val As Boolean)

        ACADVisible(val)
    End Sub

    Public Sub MinimizeWindow()

        Try
            Me.WaitUntilACADQuite()
            Core.Application.MainWindow.WindowState = Autodesk.AutoCAD.Windows.Window.State.Minimized
        Catch ex As Exception

        End Try
    End Sub

    Public Sub MaximizeWindow()

        Try
            Me.WaitUntilACADQuite()
            Core.Application.MainWindow.WindowState = Autodesk.AutoCAD.Windows.Window.State.Maximized
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The flag is cleared before Quit is called, so it already reads False while the application
    ''' shuts down.
    ''' </summary>
    Public Sub TerminateACAD()

        Try
            Me.WaitUntilACADQuite()
            Me.bTrapAutoCADQuit = False
            Core.Application.Quit()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns the system variable's value as text, or an empty string if the wait or the lookup
    ''' throws.
    ''' </summary>
    Public Function GetVariable(ByVal [var] As [String]) As [String]
        Dim ret_val As String = ""
        Try
            WaitUntilACADQuite()
            ret_val = Core.Application.GetSystemVariable([var]).ToString()
        Catch ex As Exception
        End Try
        Return ret_val
    End Function

    Public Sub SetVariable(ByVal [var] As [String], ByVal val As [String])
        Try
            WaitUntilACADQuite()
            ' The text value is converted by ConvertToVariableType, keyed on the variable name,
            ' before it is set; a conversion or set failure is silently ignored.
            Core.Application.SetSystemVariable([var], clsSCIM_WCF_Implementation.ConvertToVariableType([var], val))
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ZoomExtents()
        Try
            Me.WaitUntilACADQuite()
            ' Uses the COM interop AcadApplication's ZoomExtents, which acts on the current
            ' viewport of the active document.
            CType(Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication, Autodesk.AutoCAD.Interop.AcadApplication).ZoomExtents()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ActiveDocSendCommand(ByVal val As String)

        '--------------------------------------------
        Me.WaitUntilACADQuite()
        ' The COM application is fetched before SetDocActive runs, but ActiveDocument is read
        ' afterwards, so the command goes to whichever document SetDocActive left active.
        Dim acadAPP As Autodesk.AutoCAD.Interop.AcadApplication = CType(Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication, Autodesk.AutoCAD.Interop.AcadApplication)
        ' A hack to work around the problem that in SDM, after a Combine Command
        ' MDI active document gets set incorrectly
        SetDocActive()

        '---------------------------------------------
        Try
            ' SendCommand runs the string synchronously in the document; the caller must include
            ' the vbCr that ends each input, as VPoint does.
            acadAPP.ActiveDocument.SendCommand(val)

        Catch ex As Exception
        End Try

    End Sub
    Public Function GetSingleDocumentMode() As Boolean

        Dim Result As Boolean

        Try
            Me.WaitUntilACADQuite()
            ' If reading the preference throws, Result is never assigned and the method returns
            ' False.
            Result = CType(Autodesk.AutoCAD.ApplicationServices.Application.Preferences, Autodesk.AutoCAD.Interop.AcadPreferences).System.SingleDocumentMode
        Catch ex As Exception
        End Try

        Return Result

    End Function

    Public Sub SetDocumentMode(ByVal Mode As Boolean)

        Try
            Me.WaitUntilACADQuite()
            CType(Autodesk.AutoCAD.ApplicationServices.Application.Preferences, Autodesk.AutoCAD.Interop.AcadPreferences).System.SingleDocumentMode = Mode
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Inverts the case of each character: upper case goes through ToLower, everything else through
    ''' ToUpper. Example: "AbC1" traces to "a", "B", "c", "1", giving "aBc1". An empty input skips
    ''' the loop and returns "".
    ''' </summary>
    Public Function ReturnString(ByVal psInputString As String) As String

        Dim Result As String = ""
        Dim nStringLength As Integer = psInputString.Length
        Dim nCount As Integer = 0


        Try
            Me.WaitUntilACADQuite()
            While nCount < nStringLength
                If Char.IsUpper(CChar(psInputString.Substring(nCount, 1))) = True Then
                    Result = Result & psInputString.Substring(nCount, 1).ToLower()
                Else
                    Result = Result & psInputString.Substring(nCount, 1).ToUpper()
                End If
                nCount += 1
            End While
        Catch ex As Exception
        End Try

        Return Result

    End Function

    Public Sub VPoint()
        '--------------------------------------------
        Me.WaitUntilACADQuite()
        Dim acadAPP As Autodesk.AutoCAD.Interop.AcadApplication = CType(Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication, Autodesk.AutoCAD.Interop.AcadApplication)

        ' A hack to work around the problem that in SDM, after a Combine Command
        ' MDI active document gets set incorrectly
        SetDocActive()

        '--------------------------------------
        Try
            ' Looks from (1,-1,1) toward the origin, the south-east isometric view; each vbCr
            ' answers one prompt of the command-line -VPOINT.
            acadAPP.ActiveDocument.SendCommand("-Vpoint" & vbCr & "1,-1,1" & vbCr)
        Catch ex As Exception
        End Try

    End Sub


    ' *********************************************
    ' Internal Variables and functions
    ' *********************************************
    Public Sub ACADVisible(ByVal val As Boolean)

        Dim CurMethod = MethodBase.GetCurrentMethod().Name.ToString()

        Try
            Me.WaitUntilACADQuite()
            Core.Application.MainWindow.Visible = val
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The loop body is empty: no messages are pumped and there is no timeout, so this returns only
    ''' once something else sets bIsQuiescent.
    ''' </summary>
    Public Sub WaitUntilACADQuite()

        Dim CurMethod = MethodBase.GetCurrentMethod().Name.ToString()

        While Not bIsQuiescent
        End While

    End Sub
    Public Sub WaitUntilACADQuite(ByVal bPerpetual As Boolean)
        Dim CurMethod = MethodBase.GetCurrentMethod().Name.ToString()

        ' Pumps messages until AutoCAD is quiescent or the counter reaches 5000. The counter is a
        ' field that is reset at the start of each call, so each call gets the full cap.
        nNotQuiescent = 0
        While Not (bIsQuiescent Or (nNotQuiescent = 5000))
            Try
                System.Windows.Forms.Application.DoEvents()
                nNotQuiescent += 1
                ' At 500 iterations, escapes are sent once to every document and messages are
                ' pumped again so the queued escapes can be processed; the loop then goes on up to
                ' 5000.
                If nNotQuiescent = 500 Then
                    CancelCommands()
                    System.Windows.Forms.Application.DoEvents()
                End If
            Catch ex As Exception
            End Try
        End While

    End Sub

    ''' <summary>
    ''' Registered as the AutoCAD command SetDocActive with the Session flag, so it runs in
    ''' application context, where the MDI active document may be changed.
    ''' </summary>
    <CommandMethod("SetDocActive", CommandFlags.Session)> Public Sub SetDocActive()
        Me.WaitUntilACADQuite()
        Try
            ' The following five lines fixes top viewport mode in a banner problem 527
            Dim d As Document
            ' Only the first document in the collection is examined, because both branches exit
            ' the loop. If that document is not active it is made the MDI active document;
            ' otherwise nothing changes.
            For Each d In docs
                If d.IsActive Then
                    Exit For
                Else
                    docs.MdiActiveDocument = d
                    Exit For
                End If
            Next
            Dim b As Boolean = docs.MdiActiveDocument.IsActive
        Catch ex As Exception
        End Try
    End Sub

End Class
