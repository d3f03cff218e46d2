' Stand-in for the hardware licence key library (clsSentLib): no key can be found here, so every
' request is refused. No key, setting, date or file makes it succeed.

Public Class clsSentLib

    ''' <summary>
    ''' The answer to a key request. Result 3 means no key was found.
    ''' </summary>
    Public Structure LockReturnStatus
        Public Result As Long
        Public Serial As String
    End Structure

    ''' <summary>
    ''' Where the key is: 0 local, 1 network, 3 not found, 4 not selected. Always 3 here.
    ''' </summary>
    Public Function DetermineLockLocation() As Long
        Return 3
    End Function

    ''' <summary>
    ''' Always refuses with Result 3 (no key found).
    ''' </summary>
    Public Function GetLock(ByRef sError As String) As LockReturnStatus
        sError = "No hardware key found."
        Return New LockReturnStatus With {.Result = 3, .Serial = ""}
    End Function

End Class
