' Stand-in for the AutoCAD .NET API: Internal helpers (Utils, ViewUtil) the project calls; with no views the
' viewport number is the model viewport's and view changes do nothing.
Imports Autodesk.AutoCAD.ApplicationServices

Namespace Autodesk.AutoCAD.Internal

    Public NotInheritable Class ViewUtil
        Private Sub New()
        End Sub
        Public Shared Function GetCurrentViewportNumber() As Integer
            Return 2
        End Function
    End Class

    Public NotInheritable Class Utils
        Private Sub New()
        End Sub
        Public Shared Sub PostCommandPrompt()
        End Sub
        Public Shared Sub FlushGraphics()
        End Sub
        Public Shared Sub SetFocusToDwgView()
        End Sub
        Public Shared Sub ZoomExtents()
        End Sub
        Public Shared Function IsCommandActive(name As String) As Boolean
            Return False
        End Function
        Public Shared Function GetCommandAtLevelForDocument(level As Integer) As String
            Return ""
        End Function
        Public Shared Function ResetRecentFiles() As Boolean
            Return True
        End Function
        Public Shared Sub WriteToCommandLine(text As String)
            CommandLine.Write(text)
        End Sub
    End Class

End Namespace
