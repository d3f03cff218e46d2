Imports System.Windows.Forms
Imports Microsoft.Win32

''' <summary>
''' Connect past the export: ACADConnector starts AutoCAD by the path the settings name (CurrentAcadPath) and drives it
''' over the ServiceWire pipe to SCIMCONNECT. Here that path is a script starting the AutoCAD stand-in host, in the work
''' folder, through a copy of mono named acad (so the add-in finds and closes the process "acad"), with the plug-in
''' listed in acad.autoload beside acad.exe; the host imports the STEP file the export wrote. The pipe gateway and the
''' flag file are in the work folder.
''' </summary>
Public Class AcadConnectTests

    Private Const SCIM_KEY As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Solid-CIM3D"
    Private Shared ReadOnly Names As String() = {"SCIMNamedPipeGateWay", "WCFFlagFileName", "CurrentAcadPath"}

    ''' <summary>
    ''' The ACIM path: SCIMCONNECT names each imported solid after the .iscc's records, saves the drawing and goes into
    ''' SCIM, which stops at the licence check with USERI3 still 1; TranslateAsync returns once AutoCAD is closed, as a
    ''' user would close it.
    ''' </summary>
    <Fact>
    Public Sub AcimConnectDrivesTheAutoCADHostToSCIMCONNECTOnTheTranslatedPart()
        Using fx As New Fixture
            Dim kept As Dictionary(Of String, Object) = Nothing
            Dim p = StartAcadSettings(fx, kept)
            Try
                Dim connect = Task.Run(Sub() Call New SwModelTranslator().TranslateAsync(fx.App, p, True))
                Assert.True(WaitForLog(fx, "SCIM Lock not found"))
                Assert.False(connect.IsCompleted)
                KillHost(fx.Folder)
                Assert.True(connect.Wait(30000), "The connector still waits for AutoCAD.")
                AssertNamed(fx)
            Finally
                Restore(fx, kept)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The toolbar path: TranslateAsync shows the progress dialog and returns while the connector drives AutoCAD in the
    ''' background; once the import is done the dialog is disposed on the UI thread, then SCIMCONNECT runs.
    ''' </summary>
    <Fact>
    Public Sub ToolbarConnectShowsTheProgressDialogUntilTheImportIsDone()
        Using fx As New Fixture
            Dim kept As Dictionary(Of String, Object) = Nothing
            Dim p = StartAcadSettings(fx, kept)
            Try
                Call New SwModelTranslator().TranslateAsync(fx.App, p, False)
                Dim dialog = Application.OpenForms.OfType(Of ProgressDialog)().Single()
                Assert.True(dialog.Visible)
                Assert.True(Threading.SpinWait.SpinUntil(Function()
                                                             Application.DoEvents()
                                                             Return dialog.IsDisposed
                                                         End Function, 120000), "The progress dialog stays.")
                Assert.True(WaitForLog(fx, "SCIM Lock not found"))
                KillHost(fx.Folder)
                AssertNamed(fx)
            Finally
                Restore(fx, kept)
            End Try
        End Using
    End Sub

    ''' <summary>UpdateProgress sets the value of the bar the dialog shows.</summary>
    <Fact>
    Public Sub TheProgressDialogShowsTheProgressOnItsBar()
        Using dialog As New ProgressDialog
            dialog.UpdateProgress(40)
            Assert.Equal(40, dialog.Controls(0).Controls.OfType(Of ProgressBar).Single.Value)
        End Using
    End Sub

    ''' <summary>A part of three bodies, and AutoCAD's settings pointing at the host started in the work folder.</summary>
    Private Shared Function StartAcadSettings(fx As Fixture, ByRef kept As Dictionary(Of String, Object)) As PartDocClass
        fx.Settings(True, {}, {})
        Dim p = fx.Part("Cabinet", "Maple", {"Side", "Top", "Back"}, "Label1=Shelf A")
        Dim bin = Path.GetDirectoryName(GetType(AcadConnectTests).Assembly.Location)
        kept = Names.ToDictionary(Function(n) n, Function(n) Registry.GetValue(SCIM_KEY, n, Nothing))
        File.Copy(Process.GetCurrentProcess().MainModule.FileName, Path.Combine(fx.Folder, "acad"))
        File.WriteAllText(Path.Combine(fx.Folder, "acad.sh"), "#!/bin/sh" & vbLf & "echo $$ > acad.pid" & vbLf &
                          "exec ./acad '" & Path.Combine(bin, "acad.exe") & "' ""$@"" < /dev/null > acad.log 2>&1" & vbLf)
        Process.Start("chmod", "+x """ & fx.Folder & "/acad"" """ & fx.Folder & "/acad.sh""").WaitForExit()
        Registry.SetValue(SCIM_KEY, "SCIMNamedPipeGateWay", fx.Folder)
        Registry.SetValue(SCIM_KEY, "WCFFlagFileName", Path.Combine(fx.Folder, "StartWCFServer.txt"))
        Registry.SetValue(SCIM_KEY, "CurrentAcadPath", Path.Combine(fx.Folder, "acad.sh"))
        Registry.SetValue(SCIM_KEY, "SWExportOnly", "0")
        Flush() ' Mono writes registry changes to disk later; the host reads them at once
        Return p
    End Function

    Private Shared Function WaitForLog(fx As Fixture, text As String) As Boolean
        Dim log = Path.Combine(fx.Folder, "acad.log")
        Return Threading.SpinWait.SpinUntil(Function() File.Exists(log) AndAlso File.ReadAllText(log).Contains(text), 120000)
    End Function

    ''' <summary>
    ''' The drawing SCIMCONNECT saved: the three imported solids, each named after the body at its place (0.1 m apart
    ''' along x), with the part's label.
    ''' </summary>
    Private Shared Sub AssertNamed(fx As Fixture)
        Dim printed = File.ReadAllText(Path.Combine(fx.Folder, "acad.log"))
        Assert.Contains("Command: SCIMCONNECT", printed)
        Dim solids = Xml.Linq.XDocument.Load(File.OpenRead(Directory.GetFiles(fx.Folder, "*Cabinet.dwg").Single())).Descendants("solid").
            OrderBy(Function(x) Double.Parse(x.Element("lump").@frame.Split(" "c)(3), Globalization.CultureInfo.InvariantCulture)).
            Select(Function(x) x.Elements("xdata").Select(Function(d) d.@value).ToList()).ToList()
        Assert.Equal({"Cabinet-Side", "Cabinet-Top", "Cabinet-Back"}, solids.Select(Function(x) x(x.IndexOf("CREC_NAME") + 1)))
        Assert.Equal(3, solids.Where(Function(x) x(x.IndexOf("CREC_LABEL1") + 1) = "Shelf A").Count)
    End Sub

    Private Shared Sub Restore(fx As Fixture, kept As Dictionary(Of String, Object))
        KillHost(fx.Folder)
        Using k = Registry.CurrentUser.OpenSubKey(SCIM_KEY.Substring("HKEY_CURRENT_USER\".Length), True)
            For Each n In Names
                If kept(n) IsNot Nothing Then k.SetValue(n, kept(n)) Else k.DeleteValue(n, False)
            Next
        End Using
        Flush()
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
