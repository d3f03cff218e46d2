' Stand-in for the web update client (clsUpdater): the update server can't be reached from here, so
' a version check reports that and changes nothing.

Public Class clsUpdater

    ''' <summary>
    ''' Asks the update server for a newer version. No server is reachable here: it throws, and
    ''' callers treat that as "no update".
    ''' </summary>
    Public Sub CheckVersionStatus()
        Throw New System.Net.WebException("The update server is not reachable.")
    End Sub

End Class
