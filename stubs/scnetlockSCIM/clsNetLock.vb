' Stand-in for the network licence lock client (clsNetLock): no lock server can be reached here, so
' every request is refused. No key, setting, date or file makes it succeed.

Public Class clsNetLock

    ''' <summary>
    ''' The answer to a lock request. ErrorStatus 10 means no lock is available on the server.
    ''' </summary>
    Public Class LockRequestStatus
        Public ErrorStatus As Integer
        Public Success As Boolean
        Public hLockSerial As String = ""
    End Class

    ''' <summary>
    ''' Always refuses: no lock is available.
    ''' </summary>
    Public Function LocateZALRELIOLock() As LockRequestStatus
        Return New LockRequestStatus With {.ErrorStatus = 10, .Success = False, .hLockSerial = ""}
    End Function

End Class
