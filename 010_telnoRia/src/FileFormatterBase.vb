' Wraps one StreamWriter for an output file whose path, append flag and manual-creation flag are
' fixed by the constructor. Callers open with OpenStream, write with WriteLine, then finish with
' CloseStream. WriteLine relies on OpenStream having set the writer, and OpenStream skips that
' when manual creation is on or the path is empty.
Option Compare Text

Imports System.IO

Public Class FileFormatterBase
    Protected oFile As StreamWriter
    Protected AppendToFile As Boolean = False
    Protected ManualCreation As Boolean = False
    Protected FileStr As String = ""

    Public Sub New(ByVal filename As String, Optional ByVal append As Boolean = False, Optional ByVal manualFileCreation As Boolean = False)
        AppendToFile = append
        FileStr = filename
        ManualCreation = manualFileCreation
    End Sub

    ''' <summary>
    ''' Creates a missing parent folder before opening the file; on any exception it shows the
    ''' message in a box and returns Nothing.
    ''' </summary>
    Protected Function InitializeFile(ByVal filename As String) As StreamWriter
        Try
            Dim dir
            dir = Path.GetDirectoryName(filename)
            If dir <> "" AndAlso Not Directory.Exists(dir) Then
                Directory.CreateDirectory(dir)
            End If

            If dir = "" OrElse Directory.Exists(dir) Then
                Return New StreamWriter(filename, AppendToFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try

    End Function

    Public Sub WriteLine(ByVal line As String)
        oFile.WriteLine(line)
    End Sub
    Public Overridable Sub OpenStream()
        If Not ManualCreation And FileStr <> "" Then
            oFile = InitializeFile(FileStr)
        End If
    End Sub

    Public Overridable Sub CloseStream()
        If oFile IsNot Nothing Then
            oFile.Close()
        End If
    End Sub


End Class
