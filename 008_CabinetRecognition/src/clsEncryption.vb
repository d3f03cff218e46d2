' Encrypts or decrypts a whole file by handing the input path, the output path and a direction to
' CryptoFile; both wrappers return True whenever that call returns.
Option Strict On
Option Explicit On
Imports System.Security.Cryptography
Partial Public Class clsEncryption
    Dim strKey As String
    Function EncryptFile(ByVal psInputFileName As String, ByVal psOutputFileName As String) As Boolean
        CryptoFile(psInputFileName, psOutputFileName, CryptoAction.ActionEncrypt)
        Return True
    End Function

    Function DecryptFile(ByVal psInputFileName As String, ByVal psOutputFileName As String) As Boolean
        CryptoFile(psInputFileName, psOutputFileName, CryptoAction.ActionDecrypt)
        Return True
    End Function

    ''' <summary>
    ''' Tells CryptoFile which direction to run.
    ''' </summary>
    Private Enum CryptoAction
        'Define the enumeration for CryptoAction.
        ActionEncrypt = 1
        ActionDecrypt = 2
    End Enum

End Class
