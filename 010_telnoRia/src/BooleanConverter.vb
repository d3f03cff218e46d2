''' <summary>
''' Maps a Boolean to the text flag "1" for True and "0" for False.
''' </summary>
Public Class BooleanConverter
    Public Shared Function ConvertToString(ByVal psBoolVal As Boolean) As String
        If psBoolVal = True Then
            Return "1"
        Else
            Return "0"
        End If
    End Function

End Class
