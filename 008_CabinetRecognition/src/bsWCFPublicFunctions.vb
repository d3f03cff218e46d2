' Helpers run inside AutoCAD to cancel pending commands, wait for a quit flag, show or hide the
' main window, and forward diagnostic text to bsWCF.objEventLogHandler. CancelCommands is the
' shared first step: ACADVisible, the wait loops and several service methods call it so that a
' running command does not hold up what follows. These methods catch their own exceptions; the
' logging helpers pass theirs to bsWCF.GetExceptionInfo and discard the returned text, so a caller
' never sees a failure from them.
Imports System.Data.Common
Imports System.Net.Sockets
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Application = Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.Runtime
Imports Microsoft.VisualBasic.ApplicationServices
Imports scWCFCommonIntf

Module bsWCFPublicFunctions

    ''' <summary>
    ''' Polled by both WaitUntilACADQuite overloads; they stop as soon as it reads True.
    ''' </summary>
    Public bTrapAutoCADQuit As Boolean
    Public Property CommandCenterCommGUID As String

    Public Sub CancelCommands()
        Try
            ' Queues two ESC characters (Chr(27)) to the active document without echo; if there is
            ' no active document the call throws and the error is ignored.
            Application.DocumentManager.MdiActiveDocument.SendStringToExecute(Chr(27) & Chr(27), True, False, False)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Polls up to tries times, sleeping first and cancelling commands each round, and returns True
    ''' once bTrapAutoCADQuit is True; for example, tries 50 with sleep 100 waits about five seconds
    ''' before returning False.
    ''' </summary>
    Public Function WaitUntilACADQuite(
        tries As Integer,
        sleep As Integer) As Boolean
        Try
            For i = 1 To tries
                System.Threading.Thread.Sleep(sleep)
                CancelCommands()
                If bTrapAutoCADQuit = True Then Return True

            Next
        Catch
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Same polling at a fixed 100 ms with no upper bound, so it returns only when bTrapAutoCADQuit
    ''' becomes True or the loop throws.
    ''' </summary>
    Public Sub WaitUntilACADQuite(bPerpetual As Boolean)
        Try
            Do While True
                System.Threading.Thread.Sleep(100)
                CancelCommands()
                If bTrapAutoCADQuit = True Then Exit Do

            Loop
        Catch
        End Try
    End Sub
    Public Sub SetDocumentMode(Mode As Boolean)
        Try
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' The window state is set before visibility, and a failure there is caught separately so that
    ''' Visible is still applied.
    ''' </summary>
    Public Sub ACADVisible(val As Boolean)
        CancelCommands()

        Try
            If val Then
                Try
                    Application.MainWindow.WindowState = Autodesk.AutoCAD.Windows.Window.State.Maximized
                Catch
                End Try
                Application.MainWindow.Visible = val
            Else
                Try
                    Application.MainWindow.WindowState = Autodesk.AutoCAD.Windows.Window.State.Minimized
                Catch
                End Try
                Application.MainWindow.Visible = val
            End If
        Catch
        End Try


    End Sub

    <CommandMethod("SetDocActive")>
    Public Sub SetDocActive()

        Dim objDoc As Document = Application.DocumentManager.MdiActiveDocument

        SetDocumentMode(True)
        Try
        Catch
        End Try

    End Sub

    Public Sub GenerateEventLogEntry(ByVal SourceName As enumLogSourceTypes,
                                     psModule As String,
                                     psProc As String,
                                     psMessage As String,
                                     psMessageType As Diagnostics.EventLogEntryType,
                                     psEntryID As enumDiagnosticRecordType.SCIM_Event_ID)

        Try

        Catch ex As Exception

            bsWCF.GetExceptionInfo(ex, "", "", True)

        End Try

    End Sub
    ''' <summary>
    ''' LogEntry and LogExit prefix the name with "Entering " or "Exiting ", so LogEntry("Init")
    ''' logs "Entering Init".
    ''' </summary>
    Public Sub LogEntry(psProcName As String)

        Try
            bsWCF.objEventLogHandler.LogDiagnosticData("Entering " & psProcName)

        Catch ex As Exception

            bsWCF.GetExceptionInfo(ex, "", "", True)

        End Try

    End Sub
    Public Sub LogExit(psProcName As String)

        Try
            bsWCF.objEventLogHandler.LogDiagnosticData("Exiting " & psProcName)

        Catch ex As Exception

            bsWCF.GetExceptionInfo(ex, "", "", True)

        End Try

    End Sub

    Public Sub LogException(psProcName As String, psErrorDescription As String)

        Try

        Catch ex As Exception

            bsWCF.GetExceptionInfo(ex, "", "", True)

        End Try

    End Sub
    Public Sub LogFuncEntry(psMethodName As String)

        Try

        Catch ex As Exception

            bsWCF.GetExceptionInfo(ex, "", "", True)

        End Try

    End Sub
    Public Sub LogFuncExit(psMethodName As String)

        Try

        Catch ex As Exception

            bsWCF.GetExceptionInfo(ex, "", "", True)

        End Try

    End Sub
    Public Sub LogErrorData(psErrorData As String)

        Try

        Catch ex As Exception

            bsWCF.GetExceptionInfo(ex, "", "", True)

        End Try

    End Sub
    Public Sub LogDiagnosticData(psDiagData As String)

        Try
            bsWCF.objEventLogHandler.LogDiagnosticData(psDiagData)

        Catch ex As Exception

            bsWCF.GetExceptionInfo(ex, "", "", True)

        End Try

    End Sub

End Module
