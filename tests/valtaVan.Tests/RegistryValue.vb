Imports Microsoft.Win32

''' <summary>
''' Keeps a registry value as it was before a test and puts it back afterwards, so the tests leave the
''' settings of this machine as they found them.
''' </summary>
Friend NotInheritable Class RegistryValue
    Implements IDisposable

    Private ReadOnly _Key As String
    Private ReadOnly _Name As String
    Private ReadOnly _Old As Object

    Public Sub New(ByVal psKey As String, ByVal psName As String)
        _Key = psKey
        _Name = psName
        _Old = Registry.GetValue(psKey, psName, Nothing)
    End Sub

    Public Shared Function Read(ByVal psKey As String, ByVal psName As String) As Object
        Return Registry.GetValue(psKey, psName, Nothing)
    End Function

    Public Sub Delete()
        Dim root As RegistryKey = If(_Key.StartsWith("HKEY_LOCAL_MACHINE"), Registry.LocalMachine, Registry.CurrentUser)
        Using k As RegistryKey = root.OpenSubKey(_Key.Substring(_Key.IndexOf("\"c) + 1), True)
            If k IsNot Nothing Then k.DeleteValue(_Name, False)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _Old Is Nothing Then
            Delete()
        Else
            Registry.SetValue(_Key, _Name, _Old)
        End If
    End Sub
End Class
