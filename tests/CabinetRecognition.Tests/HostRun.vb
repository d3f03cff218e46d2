Imports System.Diagnostics
Imports System.IO
Imports CabinetRecognition

' Runs the AutoCAD stand-in host (stubs/AcadHost, acad.exe) as README starts it, with the plug-in as this test
' project built it, in a fresh folder: commands are typed on its standard input and its command line is returned.
' The plug-in's fixed C:\ names are files of that folder as the code names them (no MONO_IOMAP).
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
        Directory.CreateDirectory(dir)
        ' Mono's file dialogs open on the desktop folder and refuse a choice while it is missing
        Directory.CreateDirectory(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Desktop"))
        Return dir
    End Function

    ''' <summary>Runs acad.exe with CabinetRecognition.dll in the folder on the input lines; returns what it printed.</summary>
    Public Function Run(folder As String, ParamArray lines() As String) As String
        Dim host = Path.Combine(RepoRoot, "stubs", "AcadHost", "bin", "Debug", "acad.exe")
        Dim psi As New ProcessStartInfo("mono", """" & host & """ """ & GetType(CabRecFuncs).Assembly.Location & """") With {
            .WorkingDirectory = folder, .UseShellExecute = False,
            .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True}
        psi.EnvironmentVariables.Remove("MONO_IOMAP")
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
        Return Path.Combine(folder, "C:\zalrelio_work\" & name)
    End Function

End Module
