Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Decrypts the SMTP password kept in the registry: TripleDES whose key is the SHA1 hash of the
''' given key (padded to 24 bytes) and whose IV is that hash's first 8 bytes; the stored text is
''' the Base64 of the encrypted Unicode bytes.
''' </summary>
Public Class PassEncrypt

    Private ReadOnly TripleDes As New TripleDESCryptoServiceProvider

    Public Sub New(ByVal key As String)
        Dim keyHash() As Byte = New SHA1CryptoServiceProvider().ComputeHash(Encoding.Unicode.GetBytes(key))
        ReDim Preserve keyHash(23)
        TripleDes.Key = keyHash
        TripleDes.IV = keyHash.Take(8).ToArray()
    End Sub

    Public Function DecryptData(ByVal encryptedtext As String) As String
        Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)
        Using ms As New System.IO.MemoryStream
            Using decStream As New CryptoStream(ms, TripleDes.CreateDecryptor(), CryptoStreamMode.Write)
                decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
                decStream.FlushFinalBlock()
                Return Encoding.Unicode.GetString(ms.ToArray())
            End Using
        End Using
    End Function

End Class
