Imports System.IO
Imports System.Xml.Serialization
Namespace Solid_CIM
Public Class SettingsSerializer
            ''' <summary>
            '''  Dump Current Configuration to Disk.
            ''' </summary>
            Public Sub SerializeConfiguration(ByVal sfile As String, ByVal template As SCIMSettings)

                ' A failure is shown in a message box and not passed on to the caller.
                Try

                    'Ensure that the target exists.
                    If Not File.Exists(sfile) Then
                        ' The folder comes from template.AppSettingsFolder, not from sfile's path.
                        ' It is only checked when sfile does not exist yet.
                        If Not Directory.Exists(template.AppSettingsFolder) Then
                            Directory.CreateDirectory(template.AppSettingsFolder)
                        End If
                        Dim newfile As IO.FileStream
                        ' Creating and closing leaves an empty file, so the File.Exists check
                        ' below passes.
                        newfile = File.Create(sfile)
                        newfile.Close()
                    End If

                    If File.Exists(sfile) Then
                        Dim xs As New XmlSerializer(GetType(SCIMSettings))

                        ' StreamWriter replaces the whole existing content of the file.
                        Using writer As TextWriter = New StreamWriter(sfile)

                        xs.Serialize(writer, template)

                        End Using

                    End If

                Catch ex As System.Exception
                    MsgBox("Settings were not saved to " & sfile & ": " & ex.Message, vbExclamation, "Solid-Seltevia Settings")
                End Try

            End Sub

            '
            'Load Persisted Configuration Settings.
            '
            Public Function DeserializeConfiguration(ByVal lfile As String) As SCIMSettings

                Dim ARDConfig As SCIMSettings
                ' Stays Nothing when the file is missing, its extension is not .xml, or reading
                ' fails. Callers must handle Nothing.
                ARDConfig = Nothing

                If File.Exists(lfile) Then

                    Try

                        ' ToUpper makes the extension check case-insensitive, so ".xml" and ".XML"
                        ' both load.
                        If IO.Path.GetExtension(lfile).ToUpper = ".XML" Then

                            ' Construct an instance of the XmlSerializer with the type
                            ' of object that is being deserialized.
                            Dim xs As New XmlSerializer(GetType(SCIMSettings))
                            ' To read the file, create a reader.
                            Using myFileStream As TextReader = New StreamReader(lfile)
                            ' Call the Deserialize method and cast to the object type.
                            ARDConfig = CType(xs.Deserialize(myFileStream), SCIMSettings)
                            End Using

                        End If

                    Catch ex As Exception
                    End Try

                End If

                Return ARDConfig

            End Function
        End Class
        End Namespace
