Option Strict Off
Option Explicit On
Imports Inventor

Partial Friend Class ValnoTiaCmd

    ''' <summary>
    ''' Saves a 3D DWG copy of the active document as c:\zalrelio_work\&lt;name&gt;.dwg, the name formed as BOMExport
    ''' forms it (extension and trailing spaces cut), and keeps that path without extension in DwgName, which
    ''' WriteConnectFile and RunSCIMinACAD read. A copy from an earlier run is replaced.
    ''' </summary>
    Private Sub SaveCopyAsDWG3D()

        Dim sFileNameOnly As String
        Dim sDir As String = "c:\zalrelio_work"

        sFileNameOnly = System.IO.Path.GetFileName(ActiveDoc.FullFileName)
        sFileNameOnly = sFileNameOnly.Substring(0, sFileNameOnly.LastIndexOf("."))
        sFileNameOnly = sFileNameOnly.TrimEnd(" "c)

        DwgName = sDir & "\" & sFileNameOnly

        If Not System.IO.Directory.Exists(sDir) Then
            System.IO.Directory.CreateDirectory(sDir)
        End If

        If My.Computer.FileSystem.FileExists(DwgName & ".dwg") Then
            My.Computer.FileSystem.DeleteFile(DwgName & ".dwg")
        End If

        ActiveDoc.SaveAs(DwgName & ".dwg", True)

    End Sub

    ''' <summary>
    ''' True when Excel's automation object is registered. Where the runtime has no COM registry (Mono), a class
    ''' of the program carrying the ProgId Excel.Application stands for it.
    ''' </summary>
    Private Function ExcelRegistered() As Boolean
        Try
            Return Type.GetTypeFromProgID("Excel.Application") IsNot Nothing
        Catch ex As NotImplementedException
            Try
                Return CreateObject("Excel.Application") IsNot Nothing
            Catch exCreate As Exception
                Return False
            End Try
        End Try
    End Function

End Class
