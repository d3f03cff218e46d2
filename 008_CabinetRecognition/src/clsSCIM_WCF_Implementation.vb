' Implements the interSCIM__AutoCad_WCF_API contract that clsWCFServiceHost exposes over both
' ServiceWire and WCF named pipes, so each remote call lands in one of these methods. Many methods
' first call bsWCFPublicFunctions.CancelCommands so that a running command does not block the
' request, then act on the AutoCAD Application or its active document. Several members answer with
' fixed values: AttemptContact and SCIMConnect always return True, Insert returns False and
' ReturnString returns Nothing. SetVariable relies on ConvertToVariableType to turn the incoming
' text into the system variable's current type.
Imports Autodesk
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports System.Linq
Imports Application = Autodesk.AutoCAD.ApplicationServices.Application
Imports drareDex
Imports scWCFCommonIntf
 
Public Class clsSCIM_WCF_Implementation
    Implements interSCIM__AutoCad_WCF_API


    Public Sub Visible(val As Boolean) Implements interSCIM__AutoCad_WCF_API.Visible

        bsWCFPublicFunctions.ACADVisible(val)
    End Sub
    ''' <summary>
    ''' Each call builds a fresh AcadWCFController rather than using the shared
    ''' bsWCF.AutoCADController.
    ''' </summary>
    Public Sub MinimizeWindow() Implements interSCIM__AutoCad_WCF_API.MinimizeWindow
        Call New AcadWCFController().MinimizeWindow()
    End Sub
    Public Sub MaximizeWindow() Implements interSCIM__AutoCad_WCF_API.MaximizeWindow
        Call New AcadWCFController().MaximizeWindow()
    End Sub
    Public Sub TerminateACAD() Implements interSCIM__AutoCad_WCF_API.TerminateACAD

        ' An exception ends the sequence, so later steps, including Quit, are skipped; the
        ' exception is passed on to the caller.
        Try

            Dim Docs As DocumentCollection = Application.DocumentManager
            ' Set before anything else so PreLoaded is already True if a later step throws.
            bsWCF.PreLoaded = True
            Try
                Docs.MdiActiveDocument = Nothing
            Catch
            End Try
            bsWCF.PreLoaded = True
            ' ToList takes a snapshot first, because closing a document removes it from the
            ' collection being enumerated.
            For Each doc As Document In Docs.Cast(Of Document)().ToList()
                doc.CloseAndDiscard()
            Next
            bsWCF.PreLoaded = True
            Application.Quit()
            bsWCF.PreLoaded = True
        Catch ex As Exception

            Throw

        End Try

    End Sub
    ''' <summary>
    ''' CType from Object uses VB conversion, so a numeric system variable comes back as text; a
    ''' value of 1 returns "1". Nothing is returned only when AutoCAD reports Nothing.
    ''' </summary>
    Public Function GetVariable(var As String) As String Implements interSCIM__AutoCad_WCF_API.GetVariable

        Dim objReturn As Object = Application.GetSystemVariable(var)

        If objReturn IsNot Nothing Then
            Return CType(objReturn, String)
        End If

        Return Nothing

    End Function
    Public Sub SetVariable(var As String, val As String) Implements interSCIM__AutoCad_WCF_API.SetVariable
        bsWCFPublicFunctions.CancelCommands()
        Try
            ' Failures are swallowed, including a value that cannot be converted to the variable's
            ' type, so the caller gets no error and the variable keeps its old value.
            Application.SetSystemVariable(var, ConvertToVariableType(var, val))
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Reads the variable's current value only to learn its type. If that value is Nothing or a
    ''' String, the text is passed through; otherwise Convert.ChangeType parses it, so an Int16
    ''' variable with "1" gives Int16 1 and "abc" throws FormatException.
    ''' </summary>
    Friend Shared Function ConvertToVariableType(var As String, val As String) As Object
        Dim current As Object = Application.GetSystemVariable(var)
        If current Is Nothing OrElse TypeOf current Is String Then Return val
        Return Convert.ChangeType(val, current.GetType())
    End Function
    Public Function Insert(vals As List(Of String)) As Boolean Implements interSCIM__AutoCad_WCF_API.Insert
        Return False
    End Function
    Private Function SCIMConnect() As Boolean Implements interSCIM__AutoCad_WCF_API.SCIMConnect
        Return True
    End Function
    Public Sub ZoomExtents() Implements interSCIM__AutoCad_WCF_API.ZoomExtents
        bsWCFPublicFunctions.CancelCommands()
    End Sub

    Public Sub ActiveDocSendCommand(val As String) Implements interSCIM__AutoCad_WCF_API.ActiveDocSendCommand
        bsWCFPublicFunctions.CancelCommands()
        Try
            Application.DocumentManager.MdiActiveDocument.SendStringToExecute(val, True, False, False)
        Catch
        End Try
    End Sub

    Public Function GetSingleDocumentMode() As Boolean Implements interSCIM__AutoCad_WCF_API.GetSingleDocumentMode
        Return True
    End Function

    Public Sub SetDocumentMode(Mode As Boolean) Implements interSCIM__AutoCad_WCF_API.SetDocumentMode
        bsWCFPublicFunctions.SetDocumentMode(Mode)
    End Sub

    Public Function ReturnString(psInputString As String) As String Implements interSCIM__AutoCad_WCF_API.ReturnString
        Return Nothing
    End Function

    Public Function AttemptContact() As Boolean Implements interSCIM__AutoCad_WCF_API.AttemptContact
        Return True

    End Function

    ''' <summary>
    ''' Async with no Await, so it runs synchronously on the calling thread; the leading underscore
    ''' selects the English command name, and each empty string answers one prompt with Enter.
    ''' </summary>
    Public Async Sub VPoint() Implements interSCIM__AutoCad_WCF_API.VPoint

        bsWCFPublicFunctions.CancelCommands()
        Dim Document As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        If Document IsNot Nothing Then
            Dim Editor As Autodesk.AutoCAD.EditorInput.Editor = Document.Editor
            If Editor IsNot Nothing Then
                Dim Result As Integer
                Editor.Command("_vpoint", "", "")
            End If
        End If

    End Sub

    Public Async Sub Rotate() Implements interSCIM__AutoCad_WCF_API.Rotate

        bsWCFPublicFunctions.CancelCommands()
        Dim Document As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        If Document IsNot Nothing Then
            Dim Editor As Autodesk.AutoCAD.EditorInput.Editor = Document.Editor
            If Editor IsNot Nothing Then
                Dim Result As Integer

                ' Only the command name is passed, so no prompts are answered here.
                Editor.Command("_rotate")
            End If
        End If
    End Sub

    Public Sub Zoom(pMin As Autodesk.AutoCAD.Geometry.Point3d, pMax As Autodesk.AutoCAD.Geometry.Point3d, pCenter As Autodesk.AutoCAD.Geometry.Point3d, dFactor As Double) ' not in the shared contract (it would carry AutoCAD types)


    End Sub

End Class
