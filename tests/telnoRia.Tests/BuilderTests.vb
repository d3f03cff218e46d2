Imports System.IO
Imports System.Xml
Imports telnoRia
Imports Xunit

''' <summary>
''' Joining the "Database" collection gives every test here the one DatabaseFixture instance, and
''' xUnit does not run tests of a collection in parallel, so the current folder, registry values and
''' SysDef settings these tests change do not race.
''' </summary>
<Collection("Database")>
Public Class BuilderTests

    ''' <summary>
    ''' The shared fixture outlives each test, so database records and files made by one test stay
    ''' for the next; names built from RunTag keep them apart.
    ''' </summary>
    Private ReadOnly Db As DatabaseFixture

    Public Sub New(fixture As DatabaseFixture)
        Db = fixture
        ' xUnit builds a new instance for each test, so this drops errors left by earlier tests or
        ' by opening the database, and each AssertNone sees only the reports of its own test.
        Db.Errors.TakeAll()
    End Sub

    <Fact>
    Public Sub SchemaValidatorTypesTheElementsAfterAnEntitysProperties()
        Dim file = Path.Combine(Db.Folder, "material.xsd")
        ' Four leaf elements: MatCode is typed xs:int, DisableScrap carries no type attribute at
        ' all, and NotAProperty matches no Material property.
        System.IO.File.WriteAllText(file,
            "<xs:schema xmlns:xs=""http://www.w3.org/2001/XMLSchema""><xs:element name=""Material""><xs:complexType><xs:sequence>" &
            "<xs:element name=""MatCode"" type=""xs:int"" /><xs:element name=""MaterialID"" type=""xs:string"" />" &
            "<xs:element name=""DisableScrap"" /><xs:element name=""NotAProperty"" type=""xs:date"" />" &
            "</xs:sequence></xs:complexType></xs:element></xs:schema>")
        Dim material As New Material With {.MatCode = "PLY"}
        ' The validator rewrites the schema file in place, so the test reloads it from disk to
        ' read the types it chose.
        Call New clsSchemaValidator().ValidateSchema(file, material.ReturnPropertyList())

        Dim doc As New XmlDocument()
        doc.Load(file)
        ' Only childless elements are kept, which drops the Material element with its complexType;
        ' GetAttribute gives "" for a missing type, and a duplicate name would make ToDictionary
        ' throw.
        Dim types = doc.GetElementsByTagName("xs:element").Cast(Of XmlElement)().Where(Function(e) Not e.HasChildNodes).ToDictionary(Function(e) e.GetAttribute("name"), Function(e) e.GetAttribute("type"))
        ' The schema said xs:int, but the property's own type wins.
        Assert.Equal("xs:string", types("MatCode"))
        Assert.Equal("xs:long", types("MaterialID"))
        Assert.Equal("xs:boolean", types("DisableScrap"))
        ' A name no property has keeps its type.
        Assert.Equal("xs:date", types("NotAProperty"))
    End Sub

    ''' <summary>A nested job: one material, one layout cut twice (sheets 3 and 4), two parts on it.</summary>
    Private Function NewNestedJob(Optional repeatedLayout As Boolean = False, Optional labelsOfTop As Integer = 1) As NestedJob
        ' SheetNumberPersist is False here, so sheet numbers come from the stock's counter index
        ' rather than from stored numbers.
        Dim job As New JobRecord(Db.Data.Container_DefaultJob, True) With {.JobName = "cabinet", .RepeatedLayout = repeatedLayout, .SheetNumberPersist = False}
        Dim nestedJob As New NestedJob(Db.Data.SysDef, job)
        ' NestNameBase "N" starts each label file name: sheet 3 with passed name "7" and running
        ' total 1 gives N3007_1.png.
        Dim material As New NestedMaterial(nestedJob) With {.Material = New Material With {.MatCode = "PLY", .ScrapCutDistFromPart = "1"}, .SymFileName = "PLY", .NestNameBase = "N"}
        ' NestedQty 2 cuts the one layout twice; CNCFileCounterIndex 3 makes those sheets 3 and 4,
        ' and NCCodeFileName holds one NC file per cut.
        Dim stock As New NestedStock(material) With {.NestedQty = 2, .CNCFileCounterIndex = 3, .NCCodeFileName = New List(Of String) From {"N3.nc", "N4.nc"}}
        ' Each tuple is part number, part name and passed name; the passed name is what appears
        ' zero-padded in label names ("7" becomes "007").
        For Each p In {(1L, "Side", "7"), (2L, "Top", "12")}
            Dim record As New PartRecord With {.PartNum = p.Item1, .PartName = p.Item2, .PassedPartName = p.Item3}
            ' Only Top gets the extra label fields, and only when more than one label is asked
            ' for; with 2 the walk test sees two Top lines per sheet.
            If p.Item2 = "Top" AndAlso labelsOfTop > 1 Then record.LabelInfo2 = "label" : record.LabelInfo6 = "&$~&" & labelsOfTop
            record.VerifyNullValues()
            ' Stock is set back on each part so the formatters can reach the sheet a part sits on.
            stock.Parts.Add(New NestedPartRecord(job, record) With {.Name = p.Item2, .Stock = stock})
        Next
        material.Stocks.Add(stock)
        nestedJob.Materials.Add(material)
        Return nestedJob
    End Function

    <Fact>
    Public Sub WritesTheLabelFileAndNameListOfANestedJob()
        Dim file = Path.Combine(Db.Folder, "labels", "LabelFilenames.txt")
        Dim names As New List(Of Tuple(Of String, String))
        Dim output As New JobResultsOutputFormatter(False)
        ' Both formatters are fed by the one OutputjobResults pass, so the label file and the name
        ' list see the parts in the same order.
        output.AddFormatter(New PostProcessorLabelFormatter(file, ".png", "PartName"))
        output.AddFormatter(New LabelListFormatter(names, "PartNameNew"))
        Dim nested = NewNestedJob()
        ' Saw parts and job materials are empty lists, not Nothing, so the output pass has
        ' something to iterate.
        output.OutputjobResults(New JobResults With {.JobRecord = nested.JobRecord, .NestedJobResults = nested, .SawParts = New List(Of PartRecord), .JobMaterials = New List(Of Material)})

        ' Sheet, part number, name, label file: each sheet of the layout, running totals per part.
        Assert.Equal({"3,1,Side,N3007_1.png", "3,2,Top,N3012_1.png", "4,1,Side,N4007_2.png", "4,2,Top,N4012_2.png"}, System.IO.File.ReadAllLines(file))
        ' The name list pairs the part number with the label name stripped of nest prefix, sheet
        ' and extension, in the same sheet-by-sheet order as the file.
        Assert.Equal({"1:007_1", "2:012_1", "1:007_2", "2:012_2"}, names.Select(Function(t) t.Item1 & ":" & t.Item2).ToArray())
    End Sub

    <Fact>
    Public Sub WalksAJobDataThroughItsFormattersSheetBySheet()
        Dim file = Path.Combine(Db.Folder, "jobdata", "walk.txt")
        Dim output As New JobDataOutputFormatter(False)
        output.AddFormatter(New RecordingFormatter(file))
        ' repeatedLayout True makes the two cuts come out as separate sheets 0 and 1, and
        ' labelsOfTop 2 doubles the Top part on each.
        Dim nested = NewNestedJob(repeatedLayout:=True, labelsOfTop:=2)
        Dim sawPart As New PartRecord With {.PartName = "Shelf", .MaterialID = 5}
        ' The saw part's MaterialID 5 is matched to the job material with ID 5, which is why its
        ' line names MDF rather than the nested PLY.
        output.OutputJobData(New JobData With {.JobRecord = nested.JobRecord, .NestedJobResults = nested, .SawParts = New List(Of PartRecord) From {sawPart},
                                               .JobMaterials = New List(Of Material) From {New Material With {.MaterialID = 5, .MatCode = "MDF"}}})
        ' A repeated layout numbers its copies from the total sheet count and gives each copy sheet data;
        ' the Top part carries two labels.
        Assert.Equal({"job cabinet", "material PLY", "sheet 0", "part 0 1 Side 1", "part 0 2 Top 1", "part 0 3 Top 2",
                      "sheet 1", "part 1 1 Side 2", "part 1 2 Top 3", "part 1 3 Top 4", "saw Shelf MDF"}, System.IO.File.ReadAllLines(file))
    End Sub

    <Fact>
    Public Sub NumbersEachMaterialsScrapByItsPlaceInTheJobsScrapList()
        Dim file = Path.Combine(Db.Folder, "jobdata", "scrap.txt")
        Dim output As New JobDataOutputFormatter(False)
        output.AddFormatter(New RecordingFormatter(file))
        Dim nested = NewNestedJob()
        ' The second material has no stocks, so it only contributes scrap lines, not sheets or
        ' parts.
        nested.Materials.Add(New NestedMaterial(nested) With {.Material = New Material With {.MatCode = "MDF", .ScrapCutDistFromPart = "1"}, .SymFileName = "MDF"})
        ' The list reads PLY then MDF; counted from the end, PLY is 2 and MDF is 1.
        Dim scraps As New List(Of JobData.ScrapData) From {New JobData.ScrapData With {.OriginalMaterialCode = "PLY"}, New JobData.ScrapData With {.OriginalMaterialCode = "MDF"}}
        output.OutputJobData(New JobData With {.JobRecord = nested.JobRecord, .NestedJobResults = nested, .SawParts = New List(Of PartRecord), .JobMaterials = New List(Of Material), .ScrapList = scraps})
        ' Each material numbers its scrap by the place in the job's scrap list read last to first.
        Assert.Equal({"scrap PLY 2", "scrap MDF 1"}, System.IO.File.ReadAllLines(file).Where(Function(l) l.StartsWith("scrap")).ToArray())
    End Sub

    <Fact>
    Public Sub LabelTemplatesTakeTheConfigurationsNameAndGoWithIt()
        ' RCIMROOT\LabelTemplates by the program folder's Windows name (DatabaseFixture): its templates are the files of
        ' the current folder whose names begin so.
        Const templates As String = "C:\Router-CIM\LabelTemplates\"
        ' On this platform the Windows prefix is part of a file name in the run folder, so this
        ' lists the run folder's files that start with it, strips the prefix and sorts them,
        ' giving the template names as the code sees them.
        Dim templatesThere = Function() Directory.GetFiles(Db.Folder).Select(Function(f) Path.GetFileName(f)).Where(Function(f) f.StartsWith(templates)).Select(Function(f) f.Substring(templates.Length)).OrderBy(Function(f) f).ToArray()
        System.IO.File.WriteAllText(templates & "part.xaml", "<part/>")
        System.IO.File.WriteAllText(templates & "Friday_job.xaml", "<job/>")
        ' The part template lacks the configuration's name and the job template already has it; no
        ' scrap template is set.
        Dim config As New LabelConfiguration With {.Name = "Friday", .PartLabelTemplate = "part.xaml", .JobLabelTemplate = "Friday_job.xaml"}
        ' Copies part.xaml to Friday_part.xaml, leaves Friday_job.xaml alone and fills
        ' ScrapLabelTemplate with a Friday_scrap.xaml path.
        LabelConfigurationHelper.CheckLabelTemplatesAgainstLabelConfiguration(config)

        ' The part template is copied under the configuration's name; the job template has it already.
        Assert.Equal("<part/>", System.IO.File.ReadAllText(templates & "Friday_part.xaml"))
        Assert.Equal({"Friday_job.xaml", "Friday_part.xaml", "part.xaml"}, templatesThere())
        Assert.EndsWith("LabelTemplates\Friday_scrap.xaml", config.ScrapLabelTemplate)

        ' Deletes the named part and job templates; none.xaml does not exist and must not make the
        ' call fail, and part.xaml, not named, stays.
        LabelConfigurationHelper.DeleteConfigurationSupportingFiles(New LabelConfiguration With {.PartLabelTemplate = "Friday_part.xaml", .JobLabelTemplate = "Friday_job.xaml", .ScrapLabelTemplate = "none.xaml"})
        Assert.Equal({"part.xaml"}, templatesThere())
    End Sub

    <Fact>
    Public Sub ALabelTemplateFromAnotherFolderIsCopiedUnderTheConfigurationsName()
        Const templates As String = "C:\Router-CIM\LabelTemplates\"
        ' The chosen template lives outside the templates folder, so the helper has to copy it in
        ' rather than rename it.
        Dim chosen = Path.Combine(Db.Folder, "chosen", "sat.xaml")
        Directory.CreateDirectory(Path.GetDirectoryName(chosen))
        System.IO.File.WriteAllText(chosen, "<chosen/>")
        LabelConfigurationHelper.CheckLabelTemplatesAgainstLabelConfiguration(New LabelConfiguration With {.Name = "Saturday", .PartLabelTemplate = chosen})
        Assert.Equal("<chosen/>", System.IO.File.ReadAllText(templates & "Saturday_part.xaml"))
        ' Removed so the exact list the template-listing test asserts is not upset when both tests
        ' share this run folder.
        System.IO.File.Delete(templates & "Saturday_part.xaml")
    End Sub

    <Fact>
    Public Sub ShapeDoneStatusComesFromTheMarkerFilesOfEachPart()
        ' RunTag makes the material code unique, so the marker folder and the material lookup meet
        ' no records from earlier runs.
        Dim code = Db.RunTag & "-SD"
        Db.Data.Material_Function_Insert_Material(New Material With {.MatCode = code, .MatDesc = "shape done " & code, .Thickness = "0.75"})
        Dim materialId = Db.Data.Material_Function_Return_MaterialID_from_MatCode(code)
        Dim drawings = Path.Combine(Db.Folder, "drawings")
        ' The shape-done folder by a Windows name: the markers are files of the current folder (DatabaseFixture) named
        ' as the code builds them, <folder>\<drawing>\<material>\<part>.dwg.
        Const shapeDone As String = "C:\shapedone"
        ' The marker folder is the shape-done folder, the primary drawing's name without its
        ' extension, then the material code.
        Dim markers = shapeDone & "\kitchen\" & code & "\"
        Directory.CreateDirectory(drawings)
        Dim job As New JobRecord(Db.Data.Container_DefaultJob, True) With {.JobName = Db.RunTag & " shapes", .ShapeDone = True, .PrimaryDrawing = "kitchen.dwg"}
        Db.Data.Job_Function_InsertNewJobRecord(job)
        Dim guids As New Dictionary(Of String, String)
        For Each name In {"Side", "Top", "Back"}
            ' The "B" format gives the braced form the part records are stored with.
            guids(name) = Guid.NewGuid().ToString("B")
            Dim drawing = Path.Combine(drawings, name & ".dwg")
            System.IO.File.WriteAllText(drawing, name)
            ' The drawings are dated an hour back so the markers written below count as made after
            ' the drawings were saved.
            System.IO.File.SetLastWriteTime(drawing, Date.Now.AddHours(-1))
            Db.Data.PartRecord_Function_InsertNewRecord(New PartRecord With {.PartGUID = guids(name), .JobGUID = job.JobGUID, .PartName = drawing, .PassedPartName = name,
                .MaterialID = materialId, .ShapeDone = True, .Backside = "0", .PartType = "DWG"})
        Next
        ' Side and Top were marked after their drawings were saved; Side's marking is finished.
        System.IO.File.WriteAllText(markers & "Side.dwg", "")
        ' The code reads the .dat as GetDirectoryName(marker) & "\" & its name without extension: with no "/" in the
        ' marker's name that folder is "", so the name it reads begins with "\".
        System.IO.File.WriteAllText("\" & markers & "Side.dat", "True")
        ' Top gets a marker but no .dat, so it is marked without being finished.
        System.IO.File.WriteAllText(markers & "Top.dwg", "")
        Db.Errors.AssertNone()

        Dim sysDef = Db.Data.SysDef
        ' SysDef is shared by the whole collection, so its shape-done settings are saved here and
        ' put back in Finally even if an assertion fails.
        Dim before = (sysDef.ShapeDone, sysDef.ShapeDoneFolder)
        Try
            sysDef.ShapeDone = True
            sysDef.ShapeDoneFolder = shapeDone
            ' The job and its child records must be loaded before the helper walks the shape-done
            ' layers.
            Assert.True(Db.Data.Job_Function_GetJobRecordAndAllChildRecords(job.JobGUID, False).ReturnStatus)
            Dim helper As New ShapeDoneListHelper(Db.Data)
            helper.ProcessShapeDoneLayers(job.JobGUID)
            ' Side has a marker and a .dat saying True, giving 2; Top only a marker, giving 1;
            ' Back nothing, giving 0.
            Assert.Equal({2S, 1S, 0S}, {"Side", "Top", "Back"}.Select(Function(n) helper.GetShapeDoneStatus(guids(n), code)).ToArray())
            ' Another material's list has no entry for the part.
            Assert.Equal(0S, helper.GetShapeDoneStatus(guids("Side"), "OTHER"))
        Finally
            sysDef.ShapeDone = before.Item1
            sysDef.ShapeDoneFolder = before.Item2
        End Try
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub ShapeDoneLooksUpAPartsOwnMaterialAfterAnAssemblyChildOfAnother()
        Dim codes = {Db.RunTag & "-SA", Db.RunTag & "-SB"}
        Dim ids As New List(Of Long)
        For Each code In codes
            Db.Data.Material_Function_Insert_Material(New Material With {.MatCode = code, .MatDesc = "shape done " & code, .Thickness = "0.75"})
            ids.Add(Db.Data.Material_Function_Return_MaterialID_from_MatCode(code))
        Next
        Const shapeDone As String = "C:\shapedone"
        Dim job As New JobRecord(Db.Data.Container_DefaultJob, True) With {.JobName = Db.RunTag & " assembly", .ShapeDone = True, .PrimaryDrawing = "hall.dwg"}
        Db.Data.Job_Function_InsertNewJobRecord(job)
        ' Part 1 is an assembly of material A whose one child is of material B; part 2, of material A, follows it.
        Dim assemblyGuid = Guid.NewGuid().ToString("B"), shelfGuid = Guid.NewGuid().ToString("B")
        Dim drawing = Path.Combine(Db.Folder, "Shelf.dwg")
        System.IO.File.WriteAllText(drawing, "Shelf")
        System.IO.File.SetLastWriteTime(drawing, Date.Now.AddHours(-1))
        ' The assembly part's AssemblyGUID is what the child record below uses as its JobGUID,
        ' tying the Door to it.
        Db.Data.PartRecord_Function_InsertNewRecord(New PartRecord With {.PartGUID = Guid.NewGuid().ToString("B"), .JobGUID = job.JobGUID, .PartName = "Carcass.dwg", .PassedPartName = "Carcass",
            .PartNum = 1, .MaterialID = ids(0), .ShapeDone = True, .Backside = "0", .PartType = "DWG", .IsAssembly = True, .AssemblyGUID = assemblyGuid})
        ' The child is of material B, so a walk that kept the child's material would look for the
        ' next part under B's folder.
        Db.Data.PartRecord_Function_InsertNewRecord(New PartRecord With {.PartGUID = Guid.NewGuid().ToString("B"), .JobGUID = assemblyGuid, .PartName = "Door.dwg", .PassedPartName = "Door",
            .PartNum = 1, .MaterialID = ids(1), .ShapeDone = True, .Backside = "0", .PartType = "DWG"})
        Db.Data.PartRecord_Function_InsertNewRecord(New PartRecord With {.PartGUID = shelfGuid, .JobGUID = job.JobGUID, .PartName = drawing, .PassedPartName = "Shelf",
            .PartNum = 2, .MaterialID = ids(0), .ShapeDone = True, .Backside = "0", .PartType = "DWG"})
        ' The only marker is for Shelf, in material A's folder under the primary drawing's name.
        System.IO.File.WriteAllText(shapeDone & "\hall\" & codes(0) & "\Shelf.dwg", "")
        Db.Errors.AssertNone()

        Dim sysDef = Db.Data.SysDef
        Dim before = (sysDef.ShapeDone, sysDef.ShapeDoneFolder)
        Try
            sysDef.ShapeDone = True
            sysDef.ShapeDoneFolder = shapeDone
            Assert.True(Db.Data.Job_Function_GetJobRecordAndAllChildRecords(job.JobGUID, False).ReturnStatus)
            Dim helper As New ShapeDoneListHelper(Db.Data)
            helper.ProcessShapeDoneLayers(job.JobGUID)
            ' The shelf's marker is found in its own material's folder.
            Assert.Equal(1S, helper.GetShapeDoneStatus(shelfGuid, codes(0)))
        Finally
            sysDef.ShapeDone = before.Item1
            sysDef.ShapeDoneFolder = before.Item2
        End Try
        Db.Errors.AssertNone()
    End Sub

    <Fact>
    Public Sub JobFileLeavesAnestSysWholeWhenALineCannotBeEdited()
        ' The program folder by a Windows name: Anest.sys is a file of the current folder (DatabaseFixture).
        Const root As String = "C:\Router-CIM"
        ' The third line has no "#", which is the line the job file cannot edit.
        Dim sys = {"@TEXT_DISPLAY_CONTROL", "30  # tolerance angle", "1.0 without a comment", "1.0   # length scale", "0.5   # auto text"}
        System.IO.File.WriteAllLines(root & "\Anest.sys", sys)
        System.IO.File.WriteAllLines(root & "\Anest.set", {"@LAYOUT", "1 1      #", "36         #", "1        #", "4          #", "0          #"})
        ' These job values equal the ones already in Anest.sys (tolerance 30, scale 1.0, auto text
        ' 0.5).
        Dim job As New JobRecord(Db.Data.Container_DefaultJob, True) With {.JobName = Db.RunTag & " anest", .JobDescription = "", .SecondShiftName = "", .NestingStart = "1",
            .ToleranceAngle = 30, .WidthScaleFactor = 1, .LengthScaleFactor = 1, .AutoScaleFactor = 0.5, .SPCSmallPartZone = 2, .SPCPercentExtension = 10, .SKMinimumX = 2, .SKMinimumY = 2, .MeasurementSystem = 0, .RenameInsideLayers = False}
        ' Using closes the formatter before Anest.sys is read back.
        Using fields As New FileFormatter(Path.Combine(Db.Folder, "job.kno"))
            Call New KNOParams(root) With {.JobRecord = job}.Format(fields)
        End Using
        ' With one line not editable, the whole Anest.sys must come back exactly as it was
        ' written, not partly changed.
        Assert.Equal(sys, System.IO.File.ReadAllLines(root & "\Anest.sys"))
    End Sub

    <Fact>
    Public Sub ResultsBuilderGathersTheJobsMaterialsAndReadsTheSheetList()
        Dim codes = {Db.RunTag & "-RB1", Db.RunTag & "-RB2"}
        Dim job As New JobRecord(Db.Data.Container_DefaultJob, True) With {.JobName = Db.RunTag & " results"}
        Db.Data.Job_Function_InsertNewJobRecord(job)
        For Each code In codes
            Db.Data.Material_Function_Insert_Material(New Material With {.MatCode = code, .MatDesc = "results " & code, .Thickness = "0.75"})
            Db.Data.PartRecord_Function_InsertNewRecord(New PartRecord With {.PartGUID = Guid.NewGuid().ToString("B"), .JobGUID = job.JobGUID, .PartName = code,
                .MaterialID = Db.Data.Material_Function_Return_MaterialID_from_MatCode(code)})
        Next
        ' The job's output folder by a Windows name, as LabelManager builds it from GCodeFileDir; its files are files of
        ' the current folder (DatabaseFixture).
        Const output As String = "C:\ncfiles\results"
        ' Each full line is sheet number, material name, cut time, two sizes, a signed value,
        ' material code, NC file, two dimensions, a count and a flag; the third line is cut short.
        System.IO.File.WriteAllLines(output & "\MATERIAL-DPS.dat", {
            "1,Plywood,12.5,90,40,-2," & codes(0) & ",N1.nc,48,96,1,Y",
            "2,MDF,8,60,30,1," & codes(1) & ",N2.nc,49,97,2,N",
            "3,cut short"})

        Dim builder As New JobResultsBuilder(0, output, job, Db.Data)
        ' Reading stops at the short line, keeping the two full ones before it.
        Dim sheets = builder.ReadCodeFileData()
        ' The short third line ends the reading; the lines before it stay.
        Assert.Equal({"N1.nc", "N2.nc"}, sheets.Select(Function(c) c.NCCodeFileName).ToArray())
        Assert.Equal(2, sheets(0).Quantity)
        ' 12.5 is the first line's third field.
        Assert.Equal(12.5F, sheets(0).CutTimePerSheet)
        Assert.Equal(codes(1), sheets(1).MaterialCode)

        ' Only the first code is passed, yet the job materials come from the parts, so both
        ' materials are expected.
        Dim data = builder.BuildLabelData(codes(0), job, Db.Data.PartRecord_Function_GetAllPartsByJobGUID(job.JobGUID))
        ' Sorted because the order the builder gathers materials in is not asserted.
        Assert.Equal(codes, data.JobMaterials.Select(Function(m) m.MatCode).OrderBy(Function(c) c).ToArray())
        Db.Errors.AssertNone()
    End Sub

    ''' <summary>A formatter that writes one line for each call it gets.</summary>
    Private Class RecordingFormatter
        Inherits JobDataFormatterBase

        Public Sub New(file As String)
            ' The base class owns the output file; WriteLine appends to it.
            MyBase.New(file)
        End Sub
        Public Overrides Sub AddJobData(ByRef jobdata As JobRecord)
            WriteLine("job " & jobdata.JobName)
        End Sub
        Public Overrides Sub AddMaterialData(ByRef jobRecord As JobRecord, ByRef material As NestedMaterial)
            WriteLine("material " & material.Material.MatCode)
        End Sub
        Public Overrides Sub AddSheetData(ByRef jobRecord As JobRecord, ByRef data As NestedStock, repeatedIndex As Integer)
            ' repeatedIndex is the copy number of a repeated layout, 0 and 1 in the walk test.
            WriteLine("sheet " & repeatedIndex)
        End Sub
        Public Overrides Sub AddPartData(ByRef jobRecord As JobRecord, ByRef partdata As NestedPartRecord, ncCodeFileName As String, sheetCntr As Integer, partsOnSheetCount As Integer)
            ' sheetCntr, the line count on the sheet, the part name and its running total; the Top
            ' part's second label takes count 3 on each sheet.
            WriteLine("part " & sheetCntr & " " & partsOnSheetCount & " " & partdata.Name & " " & partdata.RunningTotal)
        End Sub
        Public Overrides Sub AddSawPartData(ByRef jobRecord As JobRecord, ByRef material As Material, ByRef partdata As PartRecord)
            WriteLine("saw " & partdata.PartName & " " & material.MatCode)
        End Sub
        Public Overrides Sub AddScrapData(ByRef jobRecord As JobRecord, ByRef objScrap As JobData.ScrapData, ByRef material As Material, counter As Integer)
            ' counter is the scrap's place in the job's scrap list, read from the end.
            WriteLine("scrap " & material.MatCode & " " & counter)
        End Sub
        ''' <summary>
        ''' Left empty, so single-part code data writes no line and does not show in the recorded
        ''' files.
        ''' </summary>
        Public Overrides Sub AddCodeSingleData(ByRef jobRecord As JobRecord, ByRef codeSingleData As CodeSinglePartRecord)
        End Sub
    End Class

End Class
