Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Connect driving AutoCAD: the steps after the version gate, then RunSCIMinACAD, which starts AutoCAD by the path the
''' settings name (CurrentAcadPath) and drives it over the WCF ChannelFactory. Here that path is a script starting the
''' AutoCAD stand-in host through a copy of mono named acad (so the add-in finds and closes the process "acad"), with
''' the plug-in listed in acad.autoload beside acad.exe; the pipe gateway is the work folder.
''' </summary>
Public Class AcadConnectTests

    Private Const SCIM_KEY As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D"

    <Fact>
    Public Sub Connect_OnAnAssembly_DrivesTheAutoCADHostToSCIMCONNECT()
        Dim names = {"SCIMNamedPipeGateWay", "WCFFlagFileName", "CurrentAcadPath"}
        Dim kept = names.ToDictionary(Function(n) n, Function(n) Registry.GetValue(SCIM_KEY, n, Nothing))
        Using w As New Workbench
            Dim bin = Path.GetDirectoryName(GetType(AcadConnectTests).Assembly.Location)
            Dim log = Path.Combine(w.Folder, "acad.log")
            File.Copy(Process.GetCurrentProcess().MainModule.FileName, Path.Combine(w.Folder, "acad"))
            File.WriteAllText(Path.Combine(w.Folder, "acad.sh"), "#!/bin/sh" & vbLf & "exec '" & Path.Combine(w.Folder, "acad") & "' '" & Path.Combine(bin, "acad.exe") & "' ""$@"" < /dev/null > '" & log & "' 2>&1" & vbLf)
            Process.Start("chmod", "+x acad acad.sh").WaitForExit()
            Registry.SetValue(SCIM_KEY, "SCIMNamedPipeGateWay", w.Folder)
            Registry.SetValue(SCIM_KEY, "WCFFlagFileName", Path.Combine(w.Folder, "StartWCFServer.txt"))
            Registry.SetValue(SCIM_KEY, "CurrentAcadPath", Path.Combine(w.Folder, "acad.sh"))
            Try
                ConnectTests.RunConnectStepsAfterTheGate(w)
                ' Under MONO_IOMAP the add-in's C:\ files were written to C:/...; the plug-in checks the literal names.
                For Each f In {"C:\zalrelio_work\temp.iscc", "c:\zalrelio_work\Cabinet.dwg"}
                    Process.Start("ln", "-s '" & f.Replace("\", "/") & "' '" & f & "'").WaitForExit()
                Next
                Dim cmd = w.Command("m_ValnoTiaCmd")
                cmd.GetType().GetField("frmProgressBar1", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(cmd, Activator.CreateInstance(cmd.GetType().Assembly.GetType("ValnoTia.frmProgressBar")))
                Workbench.CallOn(cmd, "RunSCIMinACAD", False)

                Dim printed = File.ReadAllText(log)
                Assert.Contains("SCIM Lock not found", printed)
            Finally
                Using k = Registry.CurrentUser.OpenSubKey(SCIM_KEY.Substring("HKEY_CURRENT_USER\".Length), True)
                    For Each n In names
                        If kept(n) IsNot Nothing Then k.SetValue(n, kept(n)) Else k.DeleteValue(n, False)
                    Next
                End Using
            End Try
        End Using
    End Sub

End Class
