' Stand-in for SolidWorksTools.File.BitmapHandler: writes an embedded bitmap resource to a temporary file and
' returns its path, as the command manager wants file names for its icon strips.
Imports System.IO
Imports System.Reflection

Namespace SolidWorksTools.File

    Public Class BitmapHandler
        Implements IDisposable

        Private ReadOnly m_Files As New List(Of String)

        ''' <summary>
        ''' Returns "" when the assembly holds no resource of that name.
        ''' </summary>
        Public Function CreateFileFromResourceBitmap(ByVal resourceName As String, ByVal asm As Assembly) As String
            Using s As Stream = asm.GetManifestResourceStream(resourceName)
                If s Is Nothing Then Return ""
                Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & "_" & resourceName)
                Using f As FileStream = IO.File.Create(path)
                    s.CopyTo(f)
                End Using
                m_Files.Add(path)
                Return path
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            For Each f In m_Files
                Try
                    IO.File.Delete(f)
                Catch ex As Exception
                End Try
            Next
            m_Files.Clear()
        End Sub
    End Class

End Namespace
