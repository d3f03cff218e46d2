Imports System.Threading

''' <summary>Polls a condition the channels fulfil on their own threads.</summary>
Friend Module Wait
    Friend Function Until(ByVal condition As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 15000) As Boolean
        Dim sw = Stopwatch.StartNew()
        While sw.ElapsedMilliseconds < timeoutMs
            If condition() Then Return True
            Thread.Sleep(50)
        End While
        Return condition()
    End Function
End Module
