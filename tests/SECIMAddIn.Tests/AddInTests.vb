Imports System.IO
Imports System.Reflection
Imports Xunit
Imports SolidEdgeCommunity.AddIn
Imports SolidEdgeFramework
Imports SolidEdgeAssembly
Imports SolidEdgePart
Imports scWCFCommonIntf.Old_CommonClasses

''' <summary>
''' Tests drive the add-in the way the host application would: Load builds an application holding a
''' generated cabinet assembly and loads the add-in's entry class into a RibbonController, and the
''' tests then press ribbon buttons by their labels. Private ribbon members are reached by
''' reflection through Invoke and SetField. The settings folder and application are pointed at the
''' test's own folder before ReadSCIMSettings runs, because that call reads the Settings.xml the
''' test has just serialized there. Messages must be open around any press that can show a message
''' box, so that its watcher closes the box and records the text. TempDir gives each test a fresh
''' folder, so no files are shared between tests.
''' </summary>
Public Class AddInTests

    ''' <summary>Solid Edge's part: an application with a cabinet open, the add-in loaded through its entry class.</summary>
    Private Function Load(dir As String, ByRef controller As RibbonController) As SolidEdgeFramework.Application
        Dim app As New SolidEdgeFramework.Application
        app.Documents.Add(Cabinet(dir))
        controller = New RibbonController
        ' The controller collects the ribbons the add-in creates, and it comes back to the caller
        ' through the ByRef argument.
        SolidEdgeAddIn.Load(GetType(SECIMAddIn.SolidCIMAddIn), app, controller)
        Return app
    End Function

    ''' <summary>
    ''' The sides are 0.75 thick, placed at x 0 and 35.25, so the outer width is 36. The 34.5 top
    ''' fits between them (0.75 + 34.5 = 35.25) and sits at z 29.25, so it ends at the sides' height
    ''' of 30. The back sits at y 23.25, behind the sides' depth. Only the side carries Label1 and
    ''' Grain, and only the back is Birch.
    ''' </summary>
    Private Function Cabinet(dir As String) As AssemblyDocument
        Dim side As New PartDocument(Path.Combine(dir, "Side.par"), "Maple 3/4")
        side.AddBody("Side", 0, 0, 0, 0.75, 23.25, 30)
        side.Properties("Custom").Add("Label1", "Left/Right")
        side.Properties("Custom").Add("Grain", "Vertical")
        Dim top As New PartDocument(Path.Combine(dir, "Top.par"), "Maple 3/4")
        top.AddBody("Top", 0, 0, 0, 34.5, 23.25, 0.75)
        Dim back As New PartDocument(Path.Combine(dir, "Back.par"), "Birch 1/4")
        back.AddBody("Back", 0, 0, 0, 34.5, 0.25, 30)
        Dim shelf As New PartDocument(Path.Combine(dir, "Shelf.par"), "Maple 3/4")
        shelf.AddBody("Shelf", 0, 0, 0, 34.5, 22, 0.75)
        Dim asm As New AssemblyDocument(Path.Combine(dir, "Cabinet.asm"))
        asm.AddOccurrence(side)
        asm.AddOccurrence(side, 35.25)
        asm.AddOccurrence(top, 0.75, 0, 29.25)
        asm.AddOccurrence(back, 0.75, 23.25)
        ' Hiding the shelf is what the export tests check against: it must not appear in the .iscc
        ' or the STEP file.
        asm.AddOccurrence(shelf, 0.75, 0, 15).Visible = False
        Return asm
    End Function

    Private Function TempDir() As String
        Dim d = Path.Combine(Path.GetTempPath(), "secim-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>
    ''' Only non-public instance methods are searched; a wrong name leaves GetMethod returning
    ''' Nothing, so the call fails with a NullReferenceException.
    ''' </summary>
    Private Shared Function Invoke(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Public fields are included here as well, unlike in Invoke.
    ''' </summary>
    Private Shared Sub SetField(target As Object, name As String, value As Object)
        target.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(target, value)
    End Sub

    <Fact>
    Public Sub ConnectWithoutALicensedApplicationGuidEndsAtTheVersionMessage()
        Dim controller As RibbonController = Nothing
        Load(TempDir(), controller)
        Assert.Equal({"Solid-CIM Connect", "Output Folder", "Add Labels", "Edit Properties", "Settings"}, controller.Ribbons.Single.Controls.Select(Function(c) c.Label).ToArray)
        Using m As New Messages
            ' The Messages watcher must be running before the press so that the box is closed and
            ' this call can return; Assert.Single then proves that exactly one message was shown.
            controller.Press("Solid-CIM Connect")
            Assert.Contains("not compatible with this version of Solid Edge", m.All)
            Assert.Single(m.Texts)
        End Using
    End Sub

    ''' <summary>
    ''' Behind the gate: the visible parts that pass Settings.xml's filters go into the .iscc with their
    ''' material and mapped labels, and the STEP file holds the displayed bodies.
    ''' </summary>
    <Fact>
    Public Sub ExportWritesTheVisibleFilteredPartsToTheIsccAndTheBodiesToStep()
        Dim dir = TempDir()
        Dim controller As RibbonController = Nothing
        Dim app = Load(dir, controller)
        Dim ribbon = controller.Ribbons.Single
        Dim settings As New SCIMSettings
        Dim cbfMat As New ComboBoxField With {.Name = "MATERIAL"}
        ' With Include False and the pattern Birch*, parts whose MATERIAL matches are left out, so
        ' the Birch back drops out of the .iscc.
        settings.PartFilters = New ObjectModel.ObservableCollection(Of PartFiltering) From {New PartFiltering With {.Filter = "MATERIAL", .CBF = cbfMat, .Value = "Birch*", .Include = False}}
        ' The asserts below show the record layout this mapping produces: the name is at offset 0,
        ' the material at 3, Label 1 at 4 and Label 3 at 6.
        settings.PropertyMapping = New ObjectModel.ObservableCollection(Of PartPropertyMapping) From {
            New PartPropertyMapping With {.BraviNorProperty = "Label 3", .PartProperty = "Grain"},
            New PartPropertyMapping With {.BraviNorProperty = "Label 1", .PartProperty = "Label1"}}
        Call New SECIMAddIn.SettingsSerializer().SerializeConfiguration(Path.Combine(dir, "Settings.xml"), settings)
        ' Both fields must be set before ReadSCIMSettings, which reads the Settings.xml written
        ' just above.
        SetField(ribbon, "AppSettingsFolder", dir & "/")
        SetField(ribbon, "objApp", app)
        Invoke(ribbon, "ReadSCIMSettings")

        Dim asm = CType(app.ActiveDocument, AssemblyDocument)
        Dim iscc = Path.Combine(dir, "Cabinet.iscc")
        Invoke(ribbon, "GetPartInfo", asm, iscc, False)
        asm.SaveAs(Path.Combine(dir, "Cabinet.stp"))

        Dim lines = File.ReadAllLines(iscc)
        ' Two sides and the top; the back is filtered out by material, the shelf is hidden.
        Assert.Equal(3 * 20, lines.Length)
        Assert.Equal({"Side", "Side", "Top"}, {lines(0), lines(20), lines(40)})
        Assert.Equal("Maple 3/4", lines(3))
        Assert.Equal("Left/Right", lines(4))
        Assert.Equal("Vertical", lines(6))
        Assert.Equal("", lines(44))
        Dim breps = File.ReadAllLines(Path.Combine(dir, "Cabinet.stp")).Where(Function(l) l.Contains("MANIFOLD_SOLID_BREP")).ToArray
        ' The four solids are the two sides, the top and the back. The filter only limits the
        ' .iscc, so the back is still here, while the hidden shelf is not. The back comes last, at
        ' index 3.
        Assert.Equal(4, breps.Length)
        Assert.Contains("'Back'", breps(3))
    End Sub

    ''' <summary>UpdateProgress sets the value of the bar the dialog shows.</summary>
    <Fact>
    Public Sub TheProgressDialogShowsTheProgressOnItsBar()
        Using dialog As New SECIMAddIn.ProgressDialog
            dialog.UpdateProgress(40)
            ' The bar is not a direct child of the dialog; it is found inside the dialog's first
            ' control.
            Assert.Equal(40, dialog.Controls(0).Controls.OfType(Of Windows.Forms.ProgressBar).Single.Value)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsListsTheDocumentsPropertiesAndStartsTheSettingsProgram()
        Dim dir = TempDir()
        Dim controller As RibbonController = Nothing
        Load(dir, controller)
        Dim ribbon = controller.Ribbons.Single
        Call New SECIMAddIn.SettingsSerializer().SerializeConfiguration(Path.Combine(dir, "Settings.xml"), New SCIMSettings)
        Dim marker = Path.Combine(dir, "started.txt")
        Dim exe = Path.Combine(dir, "Solid-Cim Settings.exe")
        ' A shell script stands in for the settings program and proves it was started by writing
        ' the marker file; chmod makes the script executable.
        File.WriteAllText(exe, "#!/bin/sh" & vbLf & "echo started > '" & marker & "'" & vbLf)
        Process.Start("chmod", "+x """ & exe & """").WaitForExit()
        SetField(ribbon, "AppSettingsFolder", dir & "/")
        SetField(ribbon, "SolidCIMSettingsEXE", exe)
        Using m As New Messages
            controller.Press("Settings")
            ' The program starts asynchronously, so this polls for up to 50 × 100 ms = 5 s.
            For i = 1 To 50
                If File.Exists(marker) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            ' Any message box text becomes the failure message, which shows why the program did
            ' not start.
            Assert.True(File.Exists(marker), m.All)
        End Using
        ' The Settings.xml saved with empty settings now lists properties read from the open
        ' document, so pressing Settings is what filled them in.
        Dim names = New SECIMAddIn.SettingsSerializer().DeserializeConfiguration(Path.Combine(dir, "Settings.xml")).Properties.Select(Function(p) p.Name).ToList
        Assert.Contains("PART NAME", names)
        Assert.Contains("MATERIAL", names)
    End Sub

    <Fact>
    Public Sub SettingsWithoutTheSettingsProgramSaysSo()
        Dim dir = TempDir()
        Dim controller As RibbonController = Nothing
        Load(dir, controller)
        ' Nothing is written at this path, so the press finds no program and shows one message.
        SetField(controller.Ribbons.Single, "SolidCIMSettingsEXE", Path.Combine(dir, "Solid-Cim Settings.exe"))
        Using m As New Messages
            controller.Press("Settings")
            Assert.Single(m.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub AddLabelsAndEditPropertiesWorkOnTheActiveDocument()
        ' Load is not used here because these commands need a part document, not the cabinet
        ' assembly.
        Dim app As New SolidEdgeFramework.Application
        Dim part As New PartDocument(Path.Combine(TempDir(), "Side.par"), "Maple 3/4")
        app.Documents.Add(part)
        Dim controller As New RibbonController
        SolidEdgeAddIn.Load(GetType(SECIMAddIn.SolidCIMAddIn), app, controller)
        Using m As New Messages
            controller.Press("Add Labels")
            Assert.Equal("Addition Of Custom Labels Complete", m.All)
        End Using
        ' The part starts with no custom properties, so all 8 are added by Add Labels. The file
        ' text shows the document was saved with Label8 and an empty value.
        Assert.Equal(8, part.Properties("Custom").Count)
        Assert.Contains("PROPERTY Custom|Label8|", File.ReadAllText(part.FullName))
        controller.Press("Edit Properties")
        Assert.True(part.PropertiesEdited)
    End Sub

    ''' <summary>
    ''' Behind the gate: ACADConnector starts the AutoCAD host by the settings' path and drives it over the
    ''' pipe; the host imports the STEP file and SCIMCONNECT names its solids from the .iscc the export
    ''' wrote, then SCIM stops at the licence check.
    ''' </summary>
    <Fact>
    Public Sub ACADConnectorStartsAutoCADWhoseSCIMConnectReadsTheIscc()
        Dim dir = TempDir()
        Dim controller As RibbonController = Nothing
        Dim app = Load(dir, controller)
        Dim ribbon = controller.Ribbons.Single
        ' An empty filter list lets every visible part through, and only Label 1 is mapped.
        Dim settings As New SCIMSettings With {.PartFilters = New ObjectModel.ObservableCollection(Of PartFiltering)}
        settings.PropertyMapping = New ObjectModel.ObservableCollection(Of PartPropertyMapping) From {New PartPropertyMapping With {.BraviNorProperty = "Label 1", .PartProperty = "Label1"}}
        Call New SECIMAddIn.SettingsSerializer().SerializeConfiguration(Path.Combine(dir, "Settings.xml"), settings)
        SetField(ribbon, "AppSettingsFolder", dir & "/")
        SetField(ribbon, "objApp", app)
        Invoke(ribbon, "ReadSCIMSettings")
        Dim asm = CType(app.ActiveDocument, AssemblyDocument)
        ' The job folder's files as Connect names them, in the work folder where AutoCAD starts too.
        Dim keep = Environment.CurrentDirectory
        Environment.CurrentDirectory = dir
        Try
            Dim stp = "C:\zalrelio_work\SE_SCIM\Cabinet\Cabinet.stp"
            ' The header Connect writes before GetPartInfo adds the parts.
            File.WriteAllLines("C:\zalrelio_work\SE_SCIM\Cabinet\Cabinet.iscc", {"Solid Edge-Solid-CIM 3D Connection file", stp, "0"})
            Invoke(ribbon, "GetPartInfo", asm, "C:\zalrelio_work\SE_SCIM\Cabinet\Cabinet.iscc", False)
            asm.SaveAs(stp)
            Using acad As New AcadHost(dir)
                ' The watcher thread must start before RunSCIMinACAD, because that call blocks
                ' this thread while the host runs.
                acad.FinishAfterLicenceCheck()
                Assert.True(New SECIMAddIn.ACADConnector().RunSCIMinACAD(stp, "", SECIMAddIn.ACADConnector.UnitType_e.Imperial))
                Assert.Contains("SCIM Lock not found", acad.Output)
            End Using
        Finally
            ' Restoring the directory in Finally keeps a failed assert from changing the working
            ' folder of later tests.
            Environment.CurrentDirectory = keep
        End Try
        ' The drawing SCIMCONNECT saved under the .iscc's name: the imported solids, in the STEP file's order,
        ' each named after its body, with its label.
        Dim dwg = Directory.GetFiles(dir, "*Cabinet.dwg").Single()
        ' Zip pairs names and labels by position and stops at the shorter list, so this relies on
        ' every solid carrying both XData entries; the top's entry holds an empty label.
        Dim named = AcadHost.XDataOfSolids(dwg, "CREC_NAME").Zip(AcadHost.XDataOfSolids(dwg, "CREC_LABEL1"), Function(n, l) n & "|" & l).ToList
        Assert.Equal({"Side|Left/Right", "Side|Left/Right", "Top|", "Back|"}, named.ToArray)
    End Sub

End Class
