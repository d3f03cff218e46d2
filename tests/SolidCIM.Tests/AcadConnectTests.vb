Imports Microsoft.Win32

''' <summary>
''' Connect past the export: ACADConnector starts AutoCAD by the path the settings name (CurrentAcadPath) and drives it
''' over the ServiceWire pipe to SCIMCONNECT. Here that path is a script starting the AutoCAD stand-in host through a
''' copy of mono named acad (so the add-in finds and closes the process "acad"), with the plug-in listed in
''' acad.autoload beside acad.exe and the drawing of the parts, made at the host's command line first (the host reads
''' no STEP); the pipe gateway and the flag file are in the work folder.
''' </summary>
Public Class AcadConnectTests

    Private Const SCIM_KEY As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D"

    ''' <summary>
    ''' SCIMCONNECT names each solid after the .iscc's records, saves the drawing and goes into SCIM, which stops at
    ''' the licence check with USERI3 still 1; the connector waits until AutoCAD is closed, as a user would close it.
    ''' </summary>
    <Fact>
    Public Sub ConnectDrivesTheAutoCADHostToSCIMCONNECTOnTheTranslatedPart()
        Dim names = {"SCIMNamedPipeGateWay", "WCFFlagFileName", "CurrentAcadPath"}
        Dim kept = names.ToDictionary(Function(n) n, Function(n) Registry.GetValue(SCIM_KEY, n, Nothing))
        Using fx As New Fixture
            Try
                fx.Settings(True, {}, {})
                Dim p = fx.Part("Cabinet", "Maple", {"Side", "Top", "Back"}, "Label1=Shelf A")
                Dim bin = Path.GetDirectoryName(GetType(AcadConnectTests).Assembly.Location)
                Dim log = Path.Combine(fx.Folder, "acad.log")
                Dim make = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(bin, "acad.exe") & """") With {
                    .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .WorkingDirectory = fx.Folder})
                make.StandardInput.Write("BOX 0,0,0 50,600,18" & vbLf & "BOX 100,0,0 150,600,18" & vbLf & "BOX 200,0,0 250,600,18" & vbLf & "SAVEAS  parts.dwg" & vbLf & "QUIT" & vbLf)
                make.StandardInput.Close()
                make.StandardOutput.ReadToEnd()
                make.WaitForExit()
                ' Mono's File.Exists does not map the plug-in's C:\ settings path while its FileStream does: the settings
                ' folder is made and its Settings.xml is the literal "C:\Users\...\Settings.xml" in the work folder.
                Dim settings = Directory.CreateDirectory(Path.Combine(fx.Folder, "C:/Users/Public/Documents/BraviNor.Com/Solid-CIM3D")).FullName
                Process.Start("ln", "-s '" & fx.Folder & "/C:\Users\Public\Documents\BraviNor.Com\Solid-CIM3D\Settings.xml' '" & settings & "/Settings.xml'").WaitForExit()
                File.Copy(Process.GetCurrentProcess().MainModule.FileName, Path.Combine(fx.Folder, "acad"))
                File.WriteAllText(Path.Combine(fx.Folder, "acad.sh"), "#!/bin/sh" & vbLf & "cd '" & fx.Folder & "'" & vbLf & "echo $$ > acad.pid" & vbLf &
                                  "exec ./acad '" & Path.Combine(bin, "acad.exe") & "' ""$@"" parts.dwg < /dev/null > acad.log 2>&1" & vbLf)
                Process.Start("chmod", "+x """ & fx.Folder & "/acad"" """ & fx.Folder & "/acad.sh""").WaitForExit()
                Registry.SetValue(SCIM_KEY, "SCIMNamedPipeGateWay", fx.Folder)
                Registry.SetValue(SCIM_KEY, "WCFFlagFileName", Path.Combine(fx.Folder, "StartWCFServer.txt"))
                Registry.SetValue(SCIM_KEY, "CurrentAcadPath", Path.Combine(fx.Folder, "acad.sh"))
                Registry.SetValue(SCIM_KEY, "SWExportOnly", "0")
                Flush() ' Mono writes registry changes to disk later; the host reads them at once

                ' The ACIM path: TranslateAsync returns when the connector has finished.
                Dim connect = Task.Run(Sub() Call New SwModelTranslator().TranslateAsync(fx.App, p, True))
                ' SCIM stops at the licence check with USERI3 still 1: the connector waits until AutoCAD is closed, as a user would.
                Threading.SpinWait.SpinUntil(Function() File.Exists(log) AndAlso File.ReadAllText(log).Contains("SCIM Lock not found"), 120000)
                Assert.False(connect.IsCompleted)
                KillHost(fx.Folder)
                Assert.True(connect.Wait(30000), "The connector still waits for AutoCAD.")

                Dim printed = File.ReadAllText(log)
                Assert.Contains("Command: SCIMCONNECT", printed)
                Assert.Contains("SCIM Lock not found", printed)
                Dim dwg = Directory.GetFiles(fx.Folder, "*Cabinet.dwg", SearchOption.AllDirectories).Single()
                Dim solids = Xml.Linq.XDocument.Load(dwg).Descendants("solid").Select(Function(x) x.Elements("xdata").Select(Function(d) d.@value).ToList())
                Assert.Equal({"Cabinet-Back", "Cabinet-Side", "Cabinet-Top"}, solids.Select(Function(x) x(x.IndexOf("CREC_NAME") + 1)).OrderBy(Function(n) n))
                Assert.Equal(3, solids.Where(Function(x) x(x.IndexOf("CREC_LABEL1") + 1) = "Shelf A").Count)
            Finally
                KillHost(fx.Folder)
                Using k = Registry.CurrentUser.OpenSubKey(SCIM_KEY.Substring("HKEY_CURRENT_USER\".Length), True)
                    For Each n In names
                        If kept(n) IsNot Nothing Then k.SetValue(n, kept(n)) Else k.DeleteValue(n, False)
                    Next
                End Using
                Flush()
            End Try
        End Using
    End Sub

    ''' <summary>Ends the host the script started, by the process id it wrote.</summary>
    Private Shared Sub KillHost(ByVal folder As String)
        Try
            Process.GetProcessById(CInt(File.ReadAllText(Path.Combine(folder, "acad.pid")))).Kill()
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Sub Flush()
        Using k = Registry.CurrentUser.OpenSubKey(SCIM_KEY.Substring("HKEY_CURRENT_USER\".Length), True)
            k.Flush()
        End Using
    End Sub

End Class
