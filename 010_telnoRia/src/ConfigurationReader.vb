' Reads settings from the .config file beside the assembly that defines a given type, not from the
' running program's own config. GetConfig opens that file again on every call, and the other two
' methods each call it and then look up one entry by name.
Imports System.Configuration
Public Class ConfigurationReader
    Public Shared Function GetConfig(typ As Type) As Configuration

        ' For example, an assembly Lib.dll is paired with Lib.dll.config in the same folder, and
        ' if that file is absent an exception is thrown before anything is read.
        Dim ExeConfigName = typ.Assembly.Location + ".config"
        If Not System.IO.File.Exists(ExeConfigName) Then
            Throw New Exception("Could not find config file, add .config in DLL location")
        End If
        Dim ef As New ExeConfigurationFileMap()
        ef.ExeConfigFilename = ExeConfigName
        Return ConfigurationManager.OpenMappedExeConfiguration(ef, ConfigurationUserLevel.None)

    End Function

    Public Shared Function GetConfigProperty(key As String, typ As Type) As String

        Return GetConfig(typ).AppSettings.Settings(key).Value

    End Function

    Public Shared Function GetConnectionString(connectionName As String, typ As Type) As String

        Return GetConfig(typ).ConnectionStrings.ConnectionStrings(connectionName).ConnectionString

    End Function
End Class
