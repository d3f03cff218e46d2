Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports CabinetRecognition
Imports Xunit

' The plug-in's commands (other than SCIM's options) as typed in the host on drawings made there with BOX, PLINE,
' CIRCLE, EXTRUDE and SUBTRACT. The licence stand-ins refuse, so every SCIM run ends at "SCIM Lock not found".
Public Class HostCommandTests

    ''' <summary>
    ''' Two 0.75 thick panels: a 24 x 30 box at the origin and a 24 x 12 closed polyline at x 30..54
    ''' extruded by 0.75; the empty line ends EXTRUDE's object selection, as Enter does.
    ''' </summary>
    Private Const TwoPanels As String = "BOX 0,0,0 24,30,0.75" & vbLf & "PLINE 30,0,0 54,0,0 54,12,0 30,12,0 C" & vbLf & "EXTRUDE L" & vbLf & vbLf & "0.75"
    Private Const LockRefused As String = "[Solid-CIM 3D] SCIM Lock not found. Exiting Solid-CIM 3D."

    ''' <summary>A connection file as the CAD add-ins write it: header, STEP file, time, then per part its name,
    ''' stock, grain, material and (multi-body files) eight labels.</summary>
    Private Shared Function WriteIscc(folder As String, name As String, header As String) As String
        ' Line order is fixed: header, STEP path and a time stamp, then the part records.
        Dim lines As New List(Of String) From {header, Path.Combine(folder, name & ".step"), "202612142300"}
        ' SolidWorks writes 16 labels a part (004's SwModelTranslator), the others 8
        Dim labels = If(header.StartsWith("SolidWorks"), 16, 8)
        ' Side has grain 1 and material "Maple 3/4", Bottom grain 0 and "Birch Ply"; labels S1..
        ' and B1.. let the first label be told apart after the run.
        lines.AddRange({"Side", "Maple", "1", "Maple 3/4"}) : lines.AddRange(Enumerable.Range(1, labels).Select(Function(i) "S" & i))
        lines.AddRange({"Bottom", "Birch", "0", "Birch Ply"}) : lines.AddRange(Enumerable.Range(1, labels).Select(Function(i) "B" & i))
        ' The .iscc goes beside the STEP file under the same base name; SCSW asks for it only when
        ' it is not there.
        Dim file = Path.Combine(folder, name & ".iscc")
        IO.File.WriteAllLines(file, lines)
        ' the STEP file in the stand-ins' plain form: two boxes in inches, Side then Bottom
        IO.File.WriteAllLines(Path.Combine(folder, name & ".step"), {"ISO-10303-21;", "HEADER;", "ENDSEC;", "DATA;",
            "#1=(CONVERSION_BASED_UNIT('INCH',$)LENGTH_UNIT()NAMED_UNIT(*));",
            "#2=CARTESIAN_POINT('',(0.,0.,0.));", "#3=DIRECTION('',(0.,0.,1.));", "#4=DIRECTION('',(1.,0.,0.));",
            "#5=AXIS2_PLACEMENT_3D('',#2,#3,#4);", "#6=BLOCK('Side',#5,24.,30.,0.75);", "#7=MANIFOLD_SOLID_BREP('Side',#6);",
            "#8=CARTESIAN_POINT('',(30.,0.,0.));", "#9=AXIS2_PLACEMENT_3D('',#8,#3,#4);",
            "#10=BLOCK('Bottom',#9,24.,12.,0.75);", "#11=MANIFOLD_SOLID_BREP('Bottom',#10);",
            "#12=ADVANCED_BREP_SHAPE_REPRESENTATION('',(#7,#11),#1);", "ENDSEC;", "END-ISO-10303-21;"})
        ' The path of the .iscc is returned; tests put it in USERS5 or type it at a prompt.
        Return file
    End Function

    ''' <summary>The solids of a saved drawing, in drawing order, with the name and first label of their XData.</summary>
    Private Shared Function SavedParts(file As String) As List(Of String)
        ' Read into a side database with no document, so the saved file is checked without opening
        ' it in the editor.
        Dim db As New Database(False, True)
        db.ReadDwgFile(file, FileOpenMode.OpenForReadAndAllShare, False, "")
        Using tr = db.TransactionManager.StartTransaction()
            Dim ms As BlockTableRecord = tr.GetObject(CType(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace), OpenMode.ForRead)
            ' Only Solid3d entities, in model space order, each as name/first label/material.
            Return ms.Cast(Of ObjectId).Select(Function(id) tr.GetObject(id, OpenMode.ForRead)).OfType(Of Solid3d).
                Select(Function(s) XValue(s, "CREC_NAME") & "/" & XValue(s, "CREC_LABEL1") & "/" & s.Material).ToList()
        End Using
    End Function

    Private Shared Function XValue(s As Solid3d, app As String) As String
        Dim rb = s.GetXDataForApplication(app)
        ' Item 0 of an XData chain is the application name, so item 1 is the first value; a solid
        ' without that XData gives "".
        Return If(rb Is Nothing, "", CStr(rb.AsArray()(1).Value))
    End Function

    <Fact>
    Public Sub ScimConnectNamesTheSolidsFromTheConnectionFileAndRunsScimInOneButtonMode()
        Dim dir = HostRun.NewFolder()
        Dim iscc = WriteIscc(dir, "cab", "SolidWorks-Solid-CIM 3D Connection file")
        ' USERS5 carries the connection file path to SCIMCONNECT; the two getvar lines read back
        ' what it leaves in USERI3 and USERS5.
        Dim out = HostRun.Run(dir, TwoPanels, "USERS5 " & iscc, "SCIMCONNECT", "(getvar ""USERI3"")", "(getvar ""USERS5"")")

        Assert.Contains(LockRefused, out)
        ' Carriage returns are dropped so the echoed lines match on either line ending; USERI3
        ' reads 1 after the run.
        Assert.Contains("(getvar ""USERI3"")" & vbLf & "1" & vbLf, out.Replace(vbCr, ""))
        ' USERS5 is cleared by the run: its getvar prints an empty string.
        Assert.Contains("(getvar ""USERS5"")" & vbLf & """""" & vbLf, out.Replace(vbCr, ""))
        ' the names go on from the last line of the file to the first solid; the drawing is saved under the STEP name
        Assert.Equal({"Bottom/B1/BIRCH PLY", "Side/S1/MAPLE 34"}, SavedParts(HostRun.InZalrelioWork(dir, "cab.dwg")))
    End Sub

    <Fact>
    Public Sub ScimExTakesAFusionFilesPartsInDrawingOrder()
        Dim dir = HostRun.NewFolder()
        ' WriteIscc still writes eight labels per part for this header; the assertion below shows
        ' none of them are applied.
        Dim iscc = WriteIscc(dir, "fus", "Fusion-Solid-CIM 3D Connection file#IN")
        Dim out = HostRun.Run(dir, TwoPanels, "USERS5 " & iscc, "SCIMEX")

        Assert.Contains(LockRefused, out)
        Assert.Equal({"Side//MAPLE 34", "Bottom//BIRCH PLY"}, SavedParts(HostRun.InZalrelioWork(dir, "fus.dwg")))   ' labels only from SolidWorks and Solid Edge
    End Sub

    ''' <summary>Behind the lock SCIM goes on with the connected drawing: read back from its data layer as SCIM does,
    ''' the parts take their names (the XData) and stock (the connection file).</summary>
    <Fact>
    Public Sub BehindTheLockScimNamesThePartsOfTheConnectedDrawing()
        Dim dir = HostRun.NewFolder()
        Dim iscc = WriteIscc(dir, "cab", "SolidWorks-Solid-CIM 3D Connection file")
        ' The host run saves the connected drawing; the rest of the test works in this process on
        ' that file.
        HostRun.Run(dir, TwoPanels, "USERS5 " & iscc, "SCIMCONNECT")

        ' An empty input, so any prompt in this process reads end of input rather than waiting.
        CommandLine.Input = New StringReader("")
        Settings.Decs = 4
        ' Opened from the zalrelio work folder, where the host saved it under the STEP name.
        Dim doc = Core.Application.DocumentManager.Open(HostRun.InZalrelioWork(dir, "cab.dwg"))
        Using tr As Transaction = doc.Database.TransactionManager.StartTransaction()
            Dim lt As LayerTable = tr.GetObject(doc.Database.LayerTableId, OpenMode.ForWrite)
            ' These are layers SCIM makes after the lock check; the refused lock stops the host
            ' run before that, so they are added by hand.
            For Each n In {"_CabzIgnoredParts", "_CabzzHatch", "_CabzzzTable", "_CabzzzReverseSide"}
                Dim l As New LayerTableRecord With {.Name = n}
                lt.Add(l)
                tr.AddNewlyCreatedDBObject(l, True)
            Next
            tr.Commit()
        End Using
        ' Every object becomes the implied selection, standing for the pick SCIM works on.
        doc.Editor.SetImpliedSelection(doc.Editor.SelectAll().Value)
        Dim rec As New CabRec With {.CabAsmbly = New CabAssembly, .CabMats = New CabMaterials}
        ' SCIMConnectPersist comes first, reading back the connection data kept in the drawing as
        ' SCIM does; ProcessSolids then builds the assembly from the selected solids.
        rec.SCIMConnectPersist()
        Dim asm = rec.ProcessSolids(False)

        Assert.Equal(2, asm.Count)
        ' Sorted, so the order ProcessSolids returns the parts in does not matter, and names are
        ' upper-cased so their case is not asserted.
        Dim parts = Enumerable.Range(0, asm.Count).Select(Function(i) asm(i).Name.ToUpper & "/" & asm(i).StockName).OrderBy(Function(s) s).ToList()
        Assert.Equal({"BOTTOM/Birch", "SIDE/Maple"}, parts)
    End Sub

    <Fact>
    Public Sub Scim360SetsTheUnitsOfTheFileRunsTheImportScriptAndConnects()
        Dim dir = HostRun.NewFolder()
        WriteIscc(dir, "f360", "Fusion-Solid-CIM 3D Connection file#MM")
        Dim stepFile = Path.Combine(dir, "f360.step")
        ' SCIM360 takes the STEP file as its next input; the getvar lines run after the import and
        ' the connect.
        Dim out = HostRun.Run(dir, "SCIM360", stepFile, "(getvar ""MEASUREMENT"")", "(getvar ""INSUNITS"")")

        ' The #MM header answers the units prompt with 3, millimetres.
        Assert.Contains("Drawing units: 1=Inches 2=Feet 3=Millimeters 4=Centimeters 5=Meters <1>: 3", out)
        Assert.Contains("Import of """ & stepFile & """: 2 solids.", out)
        ' The view point prompt is answered with 1,-1,1 during the import.
        Assert.Contains("Specify a view point: 1,-1,1", out)
        Assert.Contains(LockRefused, out)
        ' MEASUREMENT 1 is the metric setting, following the millimetre file.
        Assert.Contains("(getvar ""MEASUREMENT"")" & vbLf & "1" & vbLf, out.Replace(vbCr, ""))
        ' The import script is gone once it has run.
        Assert.False(File.Exists(Path.Combine(dir, "f360.scr")))
        ' Both STEP blocks came in and were saved under the STEP name.
        Assert.Equal(2, SavedParts(HostRun.InZalrelioWork(dir, "f360.dwg")).Count)
    End Sub

    <Fact>
    Public Sub ScswAsksForTheConnectionFileWhenNoneIsBesideTheStepFile()
        Dim dir = HostRun.NewFolder()
        Dim iscc = WriteIscc(dir, "cab", "SolidWorks-Solid-CIM 3D Connection file")
        ' Moving the STEP file into a subfolder leaves no .iscc beside it, so SCSW asks for one
        ' and the next input line answers.
        Directory.CreateDirectory(Path.Combine(dir, "step"))
        Dim stepFile = Path.Combine(dir, "step", "cab.step")
        File.Move(Path.Combine(dir, "cab.step"), stepFile)
        Dim out = HostRun.Run(dir, "SCSW", stepFile, iscc)

        Assert.Contains("[Import ISCC File from SolidWorks] File name: " & iscc, out)
        Assert.Contains("Import of """ & stepFile & """: 2 solids.", out)
        Assert.Contains(LockRefused, out)
        ' The parts get the same names, labels and materials as with SCIMCONNECT.
        Assert.Equal({"Bottom/B1/BIRCH PLY", "Side/S1/MAPLE 34"}, SavedParts(HostRun.InZalrelioWork(dir, "cab.dwg")))
    End Sub

    <Fact>
    Public Sub ObRunsScimOnAllPartsForExport()
        Dim out = HostRun.Run(HostRun.NewFolder(), TwoPanels, "SCIMPDF", "OB")
        ' with no PDF export of SCIM's waiting, SCIMPDF sends nothing
        Assert.Contains("Command: SCIMPDF" & vbLf & "Command: OB" & vbLf & "Command: scim" & vbLf, out.Replace(vbCr, ""))
        Assert.Contains(LockRefused, out)
    End Sub

    <Fact>
    Public Sub ScfcWritesTheFacesAndLoopsOfEachSolid()
        Dim dir = HostRun.NewFolder()
        ' A 0.25 radius cylinder is extruded at 6,6 inside the first panel and subtracted from it:
        ' the point 1,1,0.3 picks the panel, L the cylinder, each selection ended by an empty
        ' line; SCFC ALL then writes the CSVs.
        HostRun.Run(dir, TwoPanels, "CIRCLE 6,6,0 0.25", "EXTRUDE L", "", "0.75", "SUBTRACT", "1,1,0.3", "", "L", "", "SCFC ALL", "")

        ' Only files named Drawing1_ under the FeatureCheck folder are read, sorted by name; one
        ' is expected per solid.
        Dim csv = Directory.GetFiles(dir, "*.csv").Where(Function(f) f.StartsWith(HostRun.InZalrelioWork(dir, "SCIM\FeatureCheck\Drawing1_"))).OrderBy(Function(f) f).Select(Function(f) File.ReadAllLines(f)).ToList()
        Assert.Equal(2, csv.Count)
        Dim holed = csv.Single(Function(c) c.Contains("7,Cylinder,2"))  ' the hole's wall, and its circle in top and bottom
        Assert.Equal(2, holed.Where(Function(l) l = ",,,2,Interior,1,0,1,0").Count())
        ' The plain panel: 13 lines = 1 + 6 faces × 2 lines, a box having six faces with one loop
        ' each.
        Assert.Equal(1 + 6 * 2, csv.Single(Function(c) c IsNot holed).Length)
    End Sub

    <Fact>
    Public Sub ScpLeavesOnlyTheSolidsOnLayerZero()
        Dim dir = HostRun.NewFolder()
        Dim iscc = WriteIscc(dir, "cab", "SolidWorks-Solid-CIM 3D Connection file")
        Dim saved = Path.Combine(dir, "clean.dwg")
        ' After SCIMCONNECT a circle that is not a part is added; SCP then runs and the result is
        ' saved to clean.dwg for reading back.
        HostRun.Run(dir, TwoPanels, "USERS5 " & iscc, "SCIMCONNECT", "CIRCLE 100,100,0 1", "SCP", "SAVEAS  " & saved)

        Dim db As New Database(False, True)
        db.ReadDwgFile(saved, FileOpenMode.OpenForReadAndAllShare, False, "")
        Using tr = db.TransactionManager.StartTransaction()
            Dim ms As BlockTableRecord = tr.GetObject(CType(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace), OpenMode.ForRead)
            Dim ents = ms.Cast(Of ObjectId).Select(Function(id) CType(tr.GetObject(id, OpenMode.ForRead), Entity)).ToList()
            ' The circle is gone: only the two solids remain.
            Assert.Equal(2, ents.Count)
            Assert.All(ents, Sub(e) Assert.True(TypeOf e Is Solid3d AndAlso e.Layer = "0" AndAlso e.Material = "ByLayer"))
            Dim lt As LayerTable = tr.GetObject(db.LayerTableId, OpenMode.ForRead)
            ' SCP also removes the connect data layer and the MAPLE 34 material that SCIMCONNECT
            ' created.
            Assert.False(lt.Has("zzSCIMConnectData"))
            Dim mats As DBDictionary = tr.GetObject(db.MaterialDictionaryId, OpenMode.ForRead)
            Assert.False(mats.Contains("MAPLE 34"))
        End Using
    End Sub

    <Fact>
    Public Sub SvSwapsThePickVariablesAndTheAssemblyViewIsRestored()
        Dim out = HostRun.Run(HostRun.NewFolder(), TwoPanels, "SV", "(getvar ""PICKADD"")", "SV", "(getvar ""PICKADD"")", "_SCIMRESTOREASSEMBLYVIEW").Replace(vbCr, "")
        ' PICKADD reads 0 after the first SV and 2 after the second.
        Assert.Contains("(getvar ""PICKADD"")" & vbLf & "0" & vbLf & "Command: SV" & vbLf & "Command: (getvar ""PICKADD"")" & vbLf & "2" & vbLf, out)
        Assert.DoesNotContain("Unhandled", out)
        Assert.DoesNotContain("Unknown command", out)
    End Sub

    <Fact>
    Public Sub CrecWaitForFileWaitsUntilTheFileIsThere()
        Dim dir = HostRun.NewFolder()
        ' the PDF script names the file with / (BuildPDFExportCmd); the command looks for it under its \ name
        Dim file = "C:\zalrelio_work\late.txt"
        ' Started before the writer, so the elapsed time includes its 1.5 s sleep.
        Dim watch = Diagnostics.Stopwatch.StartNew()
        Dim writer = Threading.Tasks.Task.Run(Sub()
                                                  Threading.Thread.Sleep(1500)
                                                  IO.File.WriteAllText(Path.Combine(dir, file), "here")
                                              End Sub)
        ' The command is given the / form of the name and must still find the file written under
        ' the \ form.
        HostRun.Run(dir, "CRECWAITFORFILE", file.Replace("\", "/"))
        writer.Wait()
        ' At least the 1.5 s before the file appears, and at most 4.5 s, so the command did not
        ' keep waiting long after the file was there.
        Assert.InRange(watch.Elapsed.TotalSeconds, 1.5, 4.5)
    End Sub

    <Fact>
    Public Sub LispFunctionsCheckLocksPassArgumentsAndListFolders()
        Dim dir = HostRun.NewFolder()
        Directory.CreateDirectory(Path.Combine(dir, "jobs", "A"))
        Directory.CreateDirectory(Path.Combine(dir, "jobs", "B"))
        ' The last line answers the folder prompt of GetDirectoryInfo.
        Dim out = HostRun.Run(dir, "(s_CheckLocks)", "(Pass_ScimArgs ""HMI"" ""CASE"")", "(Pass_ScimArgs 1)", "(GetDirectoryInfo)", Path.Combine(dir, "jobs")).Replace(vbCr, "")
        ' s_CheckLocks reports the missing hardware key, then OK, and still returns T.
        Assert.Contains("(s_CheckLocks)" & vbLf & "[Solid-CIM 3D] A Router-CIM Hardware Lock was not found on this computer." & vbLf & "OK" & vbLf & "T" & vbLf, out)
        Assert.Contains("(Pass_ScimArgs ""HMI"" ""CASE"")" & vbLf & "T" & vbLf, out)
        ' A non-string argument makes Pass_ScimArgs return nil.
        Assert.Contains("(Pass_ScimArgs 1)" & vbLf & "nil" & vbLf, out)
        ' GetDirectoryInfo returns a list of the subfolder paths.
        Assert.Contains("[Browse For Folder] Folder: " & Path.Combine(dir, "jobs") & vbLf & "(""", out)
        Assert.Contains("""" & Path.Combine(dir, "jobs", "A") & """", out)
        Assert.Contains("""" & Path.Combine(dir, "jobs", "B") & """", out)
    End Sub

    <Fact>
    Public Sub ScimSetKeepsTheMeasurementAndLoadsTheSettings()
        Dim dir = HostRun.NewFolder()
        ' MEASUREMENT is set to 1 first; SCIMSET stores it as the ACAD user setting.
        Dim out = HostRun.Run(dir, "MEASUREMENT 1", "SCIMSET")
        Assert.Equal("1", GetSetting("SCIM_SETTINGS", "USER_SETTINGS", "ACAD"))
        ' SCIMSET writes Settings.xml with its defaults into the settings folder.
        Assert.Contains("<CubeLimit>", File.ReadAllText(Path.Combine(dir, Settings.AppSettingsFolder & "Settings.xml")))
        ' The settings program is not installed for this run, so SCIMSET reports that instead of
        ' starting it.
        Assert.Contains("[Solid-CIM Settings] Solid-CIM Settings.exe was not found", out)
    End Sub

    ''' <summary>FV turns the material layers (not the current one) off and on, SV the hatch and feature layers; in this
    ''' process, with the layers SCIM makes behind the lock.</summary>
    <Fact>
    Public Sub FvTogglesTheMaterialLayersAndSvTheHatchAndFeatureLayers()
        ' The plug-in runs in this process with an empty input so no prompt waits; its commands
        ' are registered for CommandLine.Execute.
        CommandLine.Input = New StringReader("")
        CommandLine.RegisterAssembly(GetType(CabRecFuncs).Assembly)
        Dim doc = Core.Application.DocumentManager.Add("")
        Dim names = {"_CabMat_MAPLE", "_CabMat_BIRCH", "_CabzzHatch", "Hole_0.25", "DadoRec_1", "Notes"}
        Using tr As Transaction = doc.Database.TransactionManager.StartTransaction()
            Dim lt As LayerTable = tr.GetObject(doc.Database.LayerTableId, OpenMode.ForWrite)
            For Each n In names
                Dim l As New LayerTableRecord With {.Name = n}
                lt.Add(l)
                tr.AddNewlyCreatedDBObject(l, True)
            Next
            ' The current layer is a material layer, so FV must leave BIRCH on and turn only MAPLE
            ' off.
            doc.Database.Clayer = lt("_CabMat_BIRCH")
            tr.Commit()
        End Using
        ' Lists the names that are off, in the order of names.
        Dim offNow = Function() As String
                         Using tr As Transaction = doc.Database.TransactionManager.StartTransaction()
                             Return String.Join(",", names.Where(Function(n) CType(tr.GetObject(CType(tr.GetObject(doc.Database.LayerTableId, OpenMode.ForRead), LayerTable)(n), OpenMode.ForRead), LayerTableRecord).IsOff))
                         End Using
                     End Function

        CommandLine.Execute("FV")
        Assert.Equal("_CabMat_MAPLE", offNow())
        ' The second FV turns MAPLE back on, so SV starts with all layers on.
        CommandLine.Execute("FV")
        CommandLine.Execute("SV")
        ' Notes is neither a hatch nor a feature layer and stays on.
        Assert.Equal("_CabzzHatch,Hole_0.25,DadoRec_1", offNow())
        CommandLine.Execute("SV")
        ' A second SV turns them on again.
        Assert.Equal("", offNow())
    End Sub

    ''' <summary>With the programs in the AppFolder setting, SCIMSET starts the settings program and SCIMHELP opens the
    ''' help file (here both are scripts that leave a mark: Mono starts a file only when it can run it). The plug-in is
    ''' loaded in this process as the host loads it, since only here can the setting point at the folder.</summary>
    <Fact>
    Public Sub ScimSetAndScimHelpStartTheirProgramsFromTheAppFolder()
        Dim dir = HostRun.NewFolder()
        ' Ends in /, as AppFolder and file names are joined without a separator.
        Dim app = Path.Combine(dir, "app") & "/"
        Directory.CreateDirectory(app)
        For Each f In {"Solid-Cim Settings.exe", "Solid-CIM3D.chm"}
            ' Each file is a shell script that touches a .started mark beside itself when run.
            File.WriteAllText(app & f, "#!/bin/sh" & vbLf & "touch """ & app & f & ".started""" & vbLf)
            ' Made executable, since Mono only starts a file it can run.
            Using p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("chmod", "+x """ & app & f & """") With {.UseShellExecute = False})
                p.WaitForExit()
            End Using
        Next
        ' The current folder and AppFolder are shared by every test in the process, so they are
        ' put back in Finally.
        Dim keepDir = Environment.CurrentDirectory, keepApp = Settings.AppFolder
        Try
            Environment.CurrentDirectory = dir
            Settings.AppFolder = app
            CommandLine.Input = New StringReader("")
            CommandLine.RegisterAssembly(GetType(CabRecFuncs).Assembly)
            Core.Application.DocumentManager.Add("")
            Core.Application.SetSystemVariable("MEASUREMENT", 0)
            CommandLine.Execute("SCIMSET")
            CommandLine.Execute("SCIMHELP")
        Finally
            Environment.CurrentDirectory = keepDir
            Settings.AppFolder = keepApp
        End Try
        ' The programs are started, not waited for, so the marks are polled for up to 10 s.
        Dim waited = Diagnostics.Stopwatch.StartNew()
        Do Until (File.Exists(app & "Solid-Cim Settings.exe.started") AndAlso File.Exists(app & "Solid-CIM3D.chm.started")) OrElse waited.ElapsedMilliseconds > 10000
            Threading.Thread.Sleep(100)
        Loop
        Assert.True(File.Exists(app & "Solid-Cim Settings.exe.started"))
        Assert.True(File.Exists(app & "Solid-CIM3D.chm.started"))
    End Sub

    ''' <summary>A first SCIMSET whose settings folder is missing cannot save the defaults there; the user is told.</summary>
    <Fact>
    Public Sub ScimSetReportsSettingsItCannotSave()
        Dim dir = HostRun.NewFolder()
        ' Kept, like AppFolder above, so it is restored whatever SCIMSET does.
        Dim keepDir = Environment.CurrentDirectory, fixedDir = Settings.AppSettingsFolder
        ' Collects what the plug-in writes during the run, read at the end.
        Dim out = CaptureOutput()
        ' AcadHost's message boxes are installed for the run and always uninstalled after it.
        AcadHost.MessageBoxes.Install()
        Try
            Environment.CurrentDirectory = dir
            ' A folder that does not exist, so saving the default Settings.xml there fails.
            Settings.AppSettingsFolder = Path.Combine(dir, "missing") & "/"
            CommandLine.Input = New StringReader("")
            CommandLine.RegisterAssembly(GetType(CabRecFuncs).Assembly)
            Core.Application.DocumentManager.Add("")
            CommandLine.Execute("SCIMSET")
        Finally
            AcadHost.MessageBoxes.Uninstall()
            Environment.CurrentDirectory = keepDir
            Settings.AppSettingsFolder = fixedDir
        End Try
        ' The message names the path it tried, with the error text after the colon.
        Assert.Contains("[Solid-CIM 3D] Settings were not saved to " & Path.Combine(dir, "missing") & "/Settings.xml: ", out.ToString())
    End Sub

End Class
