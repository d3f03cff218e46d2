Imports System.Diagnostics
Imports System.IO
Imports CabinetRecognition

' Runs the AutoCAD stand-in host (stubs/AcadHost, acad.exe) as README starts it, with the plug-in as this test
' project built it, in a fresh folder: commands are typed on its standard input and its command line is returned.
' The folder holds what the plug-in's fixed C:\ paths reach under MONO_IOMAP (C:/zalrelio_work, ...). Mono's
' File.Exists does not map those paths while its FileStream does, so the settings file is the literal
' "C:\Users\...\Settings.xml" in the folder, reached from the mapped path too.
Public Module HostRun

    Public ReadOnly Property RepoRoot As String
        Get
            Dim d = New DirectoryInfo(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location))
            Do Until d Is Nothing OrElse Directory.Exists(Path.Combine(d.FullName, "stubs", "AcadHost"))
                d = d.Parent
            Loop
            Return d.FullName
        End Get
    End Property

    Public Function NewFolder() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "cabrec-host-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(Path.Combine(dir, "C:", "zalrelio_work", "SCIM", "FeatureCheck"))
        Dim settingsDir = Path.Combine(dir, "C:", "Users", "Public", "Documents", "BraviNor.Com", "Solid-CIM3D")
        Directory.CreateDirectory(settingsDir)
        Dim literal = Path.Combine(dir, Settings.AppSettingsFolder & "Settings.xml")
        Using p = Process.Start(New ProcessStartInfo("ln", "-s """ & literal & """ """ & Path.Combine(settingsDir, "Settings.xml") & """") With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
        Return dir
    End Function

    ''' <summary>Runs acad.exe with CabinetRecognition.dll in the folder on the input lines; returns what it printed.</summary>
    Public Function Run(folder As String, ParamArray lines() As String) As String
        Dim host = Path.Combine(RepoRoot, "stubs", "AcadHost", "bin", "Debug", "acad.exe")
        Dim psi As New ProcessStartInfo("mono", """" & host & """ """ & GetType(CabRecFuncs).Assembly.Location & """") With {
            .WorkingDirectory = folder, .UseShellExecute = False,
            .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        If String.IsNullOrEmpty(psi.EnvironmentVariables("DISPLAY")) Then psi.EnvironmentVariables("DISPLAY") = ":99"
        Using p = Process.Start(psi)
            Dim err = p.StandardError.ReadToEndAsync()
            Dim out = p.StandardOutput.ReadToEndAsync()
            p.StandardInput.Write(String.Join(vbLf, lines) & vbLf & "QUIT" & vbLf)
            p.StandardInput.Close()
            If Not p.WaitForExit(60000) Then p.Kill()
            Return out.Result & err.Result
        End Using
    End Function

    Public Function InZalrelioWork(folder As String, name As String) As String
        Return Path.Combine(folder, "C:", "zalrelio_work", name)
    End Function

End Module
