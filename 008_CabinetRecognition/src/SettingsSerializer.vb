' Saves and loads a whole SCIMSettings object as XML through XmlSerializer, one object per file. A
' file written by SerializeConfiguration is the input DeserializeConfiguration expects, and each
' method closes its stream in Finally even when serialization throws.
Imports System.IO
Imports System.Xml.Serialization
Imports scWCFCommonIntf


Public Class SettingsSerializer

    Public Sub SerializeConfiguration(ByVal sfile As String, ByVal template As Old_CommonClasses.SCIMSettings)
        Dim serializer As XmlSerializer
        Dim WRITER As StreamWriter


        serializer = New XmlSerializer(GetType(Old_CommonClasses.SCIMSettings))
        ' StreamWriter on a path creates the file or overwrites an existing one; a failure here
        ' happens before Try, when there is nothing to close.
        WRITER = New StreamWriter(sfile)

        Try
            serializer.Serialize(WRITER, template)
        Finally
            WRITER.Close()
        End Try
    End Sub


    Public Function DeserializeConfiguration(ByVal lfile As String) As Old_CommonClasses.SCIMSettings

        Dim serializer As XmlSerializer
        Dim READER As StreamReader


        serializer = New XmlSerializer(GetType(Old_CommonClasses.SCIMSettings))
        READER = New StreamReader(lfile)
        Dim newSettings As Old_CommonClasses.SCIMSettings
        Try
            ' Deserialize returns Object, so this assignment relies on implicit conversion;
            ' malformed XML raises InvalidOperationException, and Finally still closes the reader.
            newSettings = serializer.Deserialize(READER)
        Finally
            READER.Close()
        End Try

        Return newSettings
    End Function

End Class
