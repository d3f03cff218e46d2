' Reads and writes SCIMSettings as XML using XmlSerializer. When the target file is missing,
' SerializeConfiguration first creates the folder named by template.AppSettingsFolder and an empty
' file, then writes the serialized object over it. DeserializeConfiguration returns Nothing for a
' missing file, for an extension other than .xml, or for any read error.
Imports System.IO
Imports System.Xml.Serialization


Namespace SCIMSET
Public Class SettingsSerializer

    Public Sub SerializeConfiguration(sfile As String, template As SCIMSettings)
        ' Errors are caught and shown in a message box here, so the method returns normally whether
        ' or not the file was written.
        Try
            If (Not File.Exists(sfile)) Then
                If (Not Directory.Exists(template.AppSettingsFolder)) Then
                    Directory.CreateDirectory(template.AppSettingsFolder)
                End If
                ' Close releases the handle opened by File.Create, so the StreamWriter below can
                ' open the same file.
                File.Create(sfile).Close()
            End If
            If File.Exists(sfile) Then
                Dim serializer As New XmlSerializer(GetType(SCIMSettings))
                ' This StreamWriter constructor overwrites any existing content, so the file holds
                ' only the new XML.
                Using writer As TextWriter = New StreamWriter(sfile)
                    serializer.Serialize(writer, template)
                End Using
            End If
        Catch ex As Exception
            MsgBox("Settings were not saved to " & sfile & ": " & ex.Message, MsgBoxStyle.Exclamation, "Settings Not Saved")
        End Try
    End Sub

    Public Function DeserializeConfiguration(lfile As String) As SCIMSettings


        Dim Settings As SCIMSettings = Nothing

        If File.Exists(lfile) Then
            Try
                ' The extension check is case-insensitive, so "Settings.Xml" is read as well.
                If Path.GetExtension(lfile).ToUpper = ".XML" Then
                    Dim deserializer As New XmlSerializer(GetType(SCIMSettings))
                    Using reader As TextReader = New StreamReader(lfile)
                        Settings = DirectCast(deserializer.Deserialize(reader), SCIMSettings)
                    End Using
                End If

            Catch ex As Exception
            End Try
        End If

        ' A parse failure yields Nothing just like a missing file, which is what VM.Initialize
        ' tests for.
        Return Settings


    End Function

End Class
End Namespace
