''' <summary>
''' Writes formatter output to a text file that the constructor opens; if opening fails, the
''' exception text is shown in a message box and the writer stays Nothing. Initialize only keeps the
''' clsInterface reference it is given. Dispose closes the writer and then clears it, so a second
''' Dispose call does nothing.
''' </summary>
Public Class FileFormatter
    Implements telnoRia.IFormatter, IDisposable

    Private data As clsInterface
    Private oFile As System.IO.StreamWriter

    Public Sub New(filename As String)
        Try
            oFile = New System.IO.StreamWriter(filename)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Public Sub Initialize(ByRef dbdata As clsInterface)

        data = dbdata

    End Sub

    Public Sub AddData(Of T)(data As T) Implements telnoRia.IFormatter.AddData

    End Sub

    Public Sub StartList() Implements telnoRia.IFormatter.StartList
    End Sub

    Public Sub EndList() Implements telnoRia.IFormatter.EndList
    End Sub

    ''' <summary>
    ''' Flushes and closes the output file.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If oFile IsNot Nothing Then
            oFile.Dispose()
            oFile = Nothing
        End If
    End Sub
End Class
