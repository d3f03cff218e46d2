Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports CabinetRecognition
Imports Xunit

' SCIM's options, each called as SCIM's option loop calls it, on an assembly recognised from BOX and EXTRUDE solids.
Public Class ScimOptionsTests

    ''' <summary>
    ''' Reads the solid back from model space by its handle, so the check sees the drawing's state;
    ''' Single throws if the handle is gone.
    ''' </summary>
    Private Shared Function Visible(s As Solid3d) As Boolean
        Return ModelSpace(Of Solid3d)().Single(Function(x) x.Handle = s.Handle).Visible
    End Function

    <Fact>
    Public Sub CutListGivesOneRowPerPartWithItsDuplicatesCounted()
        ' Two of the three boxes are 22 x 12 x 0.75, so they share a part code: the shelf row
        ' counts 2, the panel 1, the total 3.
        Dim rec = Recognize(Box(24, 30, 0.75, 0, 0, 0), Box(22, 12, 0.75, 30, 0, 0), Box(22, 12, 0.75, 60, 0, 0))

        rec.CreateBlocksForAsmbly()
        rec.BeforeTableShow()
        ' This is the order the cut-list option follows: blocks first, then BeforeTableShow, then
        ' the table.
        rec.CreateCutListTable(New Collection, New Collection, Nothing)

        Dim t As Table = rec.CurrentTable
        ' Copies every cell's text into a row-by-column list, so rows can be found by their
        ' contents.
        Dim rows = Enumerable.Range(0, t.NumRows).Select(Function(r) Enumerable.Range(0, t.NumColumns).Select(Function(c) t.Cells(r, c).TextString).ToList()).ToList()
        ' Column 2 holds the sizes written with Settings.Decs = 4 decimals; the 24 x 30 panel
        ' reads "30.0000 x 24.0000", with the larger size first. Column 5 holds the quantity.
        Dim shelf = rows.Single(Function(r) r(2) = "22.0000 x 12.0000 x 0.7500")
        Assert.Equal("2", shelf(5))
        Assert.Equal("1", rows.Single(Function(r) r(2) = "30.0000 x 24.0000 x 0.7500")(5))
        Assert.Equal("3", rows.Single(Function(r) r(0).StartsWith("Total Parts"))(5))
    End Sub

    <Fact>
    Public Sub CutListBlockOfACutPartHoldsTheCutOut()
        ' A 2 x 2 x 0.75 box goes through the full 0.75 thickness at (5,5). It removes 2 * 2 *
        ' 0.75 = 3 of the panel's 24 * 30 * 0.75 = 540.
        Dim panel = Cut(Box(24, 30, 0.75, 0, 0, 0), Box(2, 2, 0.75, 5, 5, 0))
        Dim rec = Recognize(panel, Box(22, 12, 0.75, 30, 0, 0))
        ' The part is matched to its solid by the handle text stored in HCabAsmSolid.
        Dim name = rec.CabAsmbly.Cast(Of CabPart)().Single(Function(p) p.HCabAsmSolid = panel.Handle.ToString()).Name

        rec.CreateBlocksForAsmbly()

        Dim db = panel.Database
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            Dim block As BlockTableRecord = tr.GetObject(bt("_CABRECPART_" & name), OpenMode.ForRead)
            Dim volumes = block.Cast(Of ObjectId)().Select(Function(id) CType(tr.GetObject(id, OpenMode.ForRead), Solid3d).MassProperties.Volume).OrderBy(Function(v) v).ToList()
            ' the panel, and the cut-out drawn as its own solid in the image
            Assert.Equal(2, volumes.Count)
            ' After sorting, the cut-out's volume of 3 comes first and the panel's 537 second,
            ' each to 4 decimals.
            Assert.Equal(3, volumes(0), 4)
            Assert.Equal(24 * 30 * 0.75 - 3, volumes(1), 4)
        End Using
    End Sub

    <Fact>
    Public Sub LeavingTheCutListTakesItsEditedPartName()
        Dim rec = Recognize(Box(24, 30, 0.75, 0, 0, 0), Box(22, 12, 0.75, 30, 0, 0))
        rec.CreateBlocksForAsmbly()
        rec.BeforeTableShow()
        rec.CreateCutListTable(New Collection, New Collection, Nothing)
        Dim t As Table = rec.CurrentTable
        ' Part rows start after CabMats.Count + 4 leading rows and leave out the last row. With
        ' one material they run from row 5 to row NumRows - 2.
        Dim partRows = Enumerable.Range(rec.CabMats.Count + 4, t.NumRows - rec.CabMats.Count - 5).ToList()
        ' Column 1 holds the part name.
        Dim old = t.Cells(partRows(0), 1).TextString

        t.Cells(partRows(0), 1).TextString = "Top Shelf"   ' typed into the table
        ' The table must validate before UpdateAsmbyFromCutList reads it back, the same order used
        ' when leaving the cut list.
        Assert.True(rec.ValidateCutListTable())
        rec.UpdateAsmbyFromCutList()
        Assert.Contains(rec.CabAsmbly.Cast(Of CabPart)(), Function(p) p.Name = "Top Shelf")
        Assert.DoesNotContain(rec.CabAsmbly.Cast(Of CabPart)(), Function(p) p.Name = old)

    End Sub

    <Fact>
    Public Sub LeavingTheCutListWithAPartNameClearedKeepsThePartsName()
        Dim rec = Recognize(Box(24, 30, 0.75, 0, 0, 0), Box(22, 12, 0.75, 30, 0, 0))
        rec.CreateBlocksForAsmbly()
        rec.BeforeTableShow()
        rec.CreateCutListTable(New Collection, New Collection, Nothing)
        Dim t As Table = rec.CurrentTable
        Dim partRows = Enumerable.Range(rec.CabMats.Count + 4, t.NumRows - rec.CabMats.Count - 5).ToList()
        Dim names = rec.CabAsmbly.Cast(Of CabPart)().Select(Function(p) p.Name).ToList()

        t.Cells(partRows(0), 1).TextString = ""   ' the name deleted in the table
        Assert.True(rec.ValidateCutListTable())
        rec.UpdateAsmbyFromCutList()
        ' An empty name is ignored: every part keeps its name, in the same order.
        Assert.Equal(names, rec.CabAsmbly.Cast(Of CabPart)().Select(Function(p) p.Name).ToList())
    End Sub

    <Fact>
    Public Sub FeatureListNamesThePickedPartsFeatures()
        ' The cutting box spans the full 24 width at y 10 and z 0.5 to 0.75. This leaves a groove
        ' 0.75 wide and 0.25 deep in the top face, which the feature name below encodes as width
        ' then depth.
        Dim panel = Cut(Box(24, 30, 0.75, 0, 0, 0), Box(24, 0.75, 0.25, 0, 10, 0.5))
        Dim rec = Recognize(panel, Box(22, 12, 0.75, 30, 0, 0))
        Dim out = CaptureOutput()

        ' Answers the part-pick prompt with the panel's handle, written with a leading #.
        Answer("#" & panel.Handle.ToString())
        rec.BuildFeatureList()

        Assert.Contains("DadoRec_0.7500_0.2500", out.ToString())
        Assert.Contains("Total Features:  2", out.ToString())
    End Sub

    ' FEXP asks for the folder of the feature files with "[X to Exit]": X leaves without writing any file.
    <Fact>
    Public Sub FeatureListExportAnsweredXWritesNoFile()
        Dim panel = Cut(Box(24, 30, 0.75, 0, 0, 0), Box(24, 0.75, 0.25, 0, 10, 0.5))
        Dim rec = Recognize(panel)
        Dim dir = HostRun.NewFolder()
        Dim cwd = IO.Directory.GetCurrentDirectory()
        ' The current directory is switched to an empty folder, so any file the export wrote by a
        ' relative path would land there. Finally restores it for the later tests.
        IO.Directory.SetCurrentDirectory(dir)
        Try
            Answer("X")
            rec.BuildFeatureListForExport()
        Finally
            IO.Directory.SetCurrentDirectory(cwd)
        End Try

        ' An empty folder shows that answering X wrote nothing.
        Assert.Empty(IO.Directory.GetFileSystemEntries(dir))
    End Sub

    <Fact>
    Public Sub ReverseCutSideTurnsTheTopFeaturesToTheBack()
        Dim panel = Cut(Box(24, 30, 0.75, 0, 0, 0), Box(24, 0.75, 0.25, 0, 10, 0.5))
        Dim rec = Recognize(panel)
        ' The groove is cut into the top face at z 0.5 to 0.75, so it counts as a top feature
        ' before the reversal.
        Assert.Equal(1, rec.CabAsmbly(0).TopFeatureCount)

        ' The handle picks the panel, and the empty line ends the selection.
        Answer("#" & panel.Handle.ToString(), "")
        ' Settings is shared state, so reversals left over from earlier tests are cleared first.
        Settings.ReverseSolids.Clear()
        rec.CabAsmbly = rec.ReversePartSideReRun()

        Assert.Equal(0, rec.CabAsmbly(0).TopFeatureCount)
        ' Reversing moves the one dado from the top count to the bottom count and marks the part
        ' as having a back side.
        Assert.Equal(1, rec.CabAsmbly(0).BotFeatureCount)
        Assert.True(rec.CabAsmbly(0).HasBackSide)
    End Sub

    <Fact>
    Public Sub HideDuplicatesLeavesOneOfEachAndShowBringsThemBack()
        ' Three identical shelves share one part code, and the 24 x 30 panel is unique.
        Dim shelves = {Box(22, 12, 0.75, 0, 0, 0), Box(22, 12, 0.75, 30, 0, 0), Box(22, 12, 0.75, 60, 0, 0)}
        Dim rec = Recognize(shelves(0), shelves(1), shelves(2), Box(24, 30, 0.75, 90, 0, 0))

        rec.HideShowDups(False)
        Assert.Equal(1, shelves.Where(AddressOf Visible).Count())
        ' Exactly 2 solids are hidden in the whole drawing: the two spare shelves. So the unique
        ' panel stays shown.
        Assert.Equal(2, ModelSpace(Of Solid3d)().Where(Function(s) Not s.Visible).Count())

        rec.HideShowDups(True)
        Assert.All(ModelSpace(Of Solid3d)(), Sub(s) Assert.True(s.Visible))
    End Sub

    <Fact>
    Public Sub MaterialOffHidesThatMaterialsPartsAndAllOnShowsThem()
        Dim thin = Box(24, 12, 0.5, 0, 0, 0)
        Dim thick = Box(24, 12, 0.75, 30, 0, 0)
        Dim rec = Recognize(thin, thick)
        ' Material indexes are 1-based, as the option keywords use them. The thin material is
        ' found by its 0.5 thickness, within 0.0001.
        Dim thinIndex = Enumerable.Range(1, rec.CabMats.Count).Single(Function(i) Math.Abs(rec.CabMats(i - 1).Thickness - 0.5) < 0.0001)

        rec.SetMaterialOnOff(CStr(thinIndex))
        Assert.False(Visible(thin))
        Assert.True(Visible(thick))
        ' Each keyword names the toggle it would apply next: "ON" once the material is hidden, and
        ' "OFF" again after ALL shows everything.
        Assert.Contains(thinIndex & "_" & rec.CabMats(thinIndex - 1).Name & " ON", rec.GetMaterialSizesOptions())

        rec.SetMaterialOnOff("ALL")
        Assert.True(Visible(thin))
        Assert.Contains(thinIndex & "_" & rec.CabMats(thinIndex - 1).Name & " OFF", rec.GetMaterialSizesOptions())
    End Sub

    <Fact>
    Public Sub RemovedPartLeavesTheAssemblyAndAddBringsItBack()
        Dim shelf = Box(22, 12, 0.75, 30, 0, 0)
        Dim rec = Recognize(Box(24, 30, 0.75, 0, 0, 0), shelf)

        Answer("#" & shelf.Handle.ToString(), "")
        ' RemoveParts moves the shelf to _CabzIgnoredParts and drops it from the assembly, so 2
        ' parts become 1.
        rec.CabAsmbly = rec.RemoveParts(False)
        Assert.Equal(1, rec.CabAsmbly.Count)
        Assert.Equal("_CabzIgnoredParts", ModelSpace(Of Solid3d)().Single(Function(s) s.Handle = shelf.Handle).Layer)

        Answer("#" & shelf.Handle.ToString(), "")
        ' ProcessSolids(True) takes the picked shelf back in, which brings the count back to 2.
        rec.CabAsmbly = rec.ProcessSolids(True)
        Assert.Equal(2, rec.CabAsmbly.Count)
    End Sub

    <Fact>
    Public Sub ExpandMovesThePartsApartAndAssemblePutsThemBack()
        ' The shelf sits on top of the panel, at z 0.75.
        Dim rec = Recognize(Box(24, 30, 0.75, 0, 0, 0), Box(22, 12, 0.75, 0, 0, 0.75))
        Dim before = ModelSpace(Of Solid3d)().Select(Function(s) s.GeometricExtents.MinPoint).ToList()

        Answer("M", "10")
        rec.ExpandParts()
        Dim apart = ModelSpace(Of Solid3d)().Select(Function(s) s.GeometricExtents.MinPoint).ToList()
        ' At least one part's lowest corner must have moved after the expand.
        Assert.True(Enumerable.Range(0, 2).Any(Function(i) Not apart(i).IsEqualTo(before(i))))

        Answer("A")
        rec.ExpandParts()
        Dim back = ModelSpace(Of Solid3d)().Select(Function(s) s.GeometricExtents.MinPoint).ToList()
        ' "A" puts every lowest corner back where it was, within 0.0001.
        Assert.All(Enumerable.Range(0, 2), Sub(i) Assert.True(back(i).IsEqualTo(before(i), New Tolerance(0.0001, 0.0001))))
    End Sub

    <Fact>
    Public Sub LayDownPutsEveryPartFlatWithoutOverlap()
        ' a cabinet side standing on its edge, a bottom and a back
        Dim rec = Recognize(Box(0.75, 24, 30, 0, 0, 0), Box(22.5, 24, 0.75, 0.75, 0, 0), Box(22.5, 0.5, 29.25, 0.75, 23.5, 0.75))

        ' Each part is laid flat, so its thickness becomes its height: 0.75, 0.75 and 0.5.
        rec.LayDownParts()

        Dim ext = ModelSpace(Of Solid3d)().Select(Function(s) s.GeometricExtents).ToList()
        Assert.Equal({0.5, 0.75, 0.75}, ext.Select(Function(e) Math.Round(e.MaxPoint.Z - e.MinPoint.Z, 4)).OrderBy(Function(z) z))
        For i = 0 To 2
            For j = i + 1 To 2
                Dim a = ext(i), b = ext(j)
                ' For each of the three pairs, the footprints must be apart in X or in Y, allowing
                ' 0.0001 of touching.
                Assert.True(a.MaxPoint.X <= b.MinPoint.X + 0.0001 OrElse b.MaxPoint.X <= a.MinPoint.X + 0.0001 OrElse
                            a.MaxPoint.Y <= b.MinPoint.Y + 0.0001 OrElse b.MaxPoint.Y <= a.MinPoint.Y + 0.0001)
            Next
        Next
    End Sub

    <Fact>
    Public Sub HighlightAsksForTheNameByDefaultAndMarksThatPart()
        Dim side = Box(24, 30, 0.75, 0, 0, 0)
        Dim shelf = Box(22, 12, 0.75, 30, 0, 0)
        Dim rec = Recognize(side, shelf)
        ' Maps a solid to its part through the handle text in HCabAsmSolid.
        Dim partOf = Function(s As Solid3d) rec.CabAsmbly.Cast(Of CabPart)().Single(Function(p) p.HCabAsmSolid = s.Handle.ToString())
        ' Colour indexes of the part's top and bottom hatches, found by the handles stored on the
        ' part.
        Dim hatchColours = Function(p As CabPart) ModelSpace(Of Hatch)().Where(Function(h) h.Handle.ToString() = p.HTopHatch OrElse h.Handle.ToString() = p.HBottomHatch).Select(Function(h) h.ColorIndex).ToList()

        Answer("", partOf(shelf).Name)   ' Enter takes the default, Name
        rec.HighLightPart()

        ' Both hatches of the picked shelf take colour 6, and none of the side's hatches do.
        Assert.Equal({6, 6}, hatchColours(partOf(shelf)))
        Assert.DoesNotContain(6, hatchColours(partOf(side)))
    End Sub

    <Fact>
    Public Sub ModifyPartNumberGivesThePartANewPrefix()
        Dim shelf = Box(22, 12, 0.75, 30, 0, 0)
        Dim rec = Recognize(Box(24, 30, 0.75, 0, 0, 0), shelf)
        Dim part = rec.CabAsmbly.Cast(Of CabPart)().Single(Function(p) p.HCabAsmSolid = shelf.Handle.ToString())

        ' Four answers, in prompt order: the shelf's handle, "Yes", the prefix "SH" and "No".
        Answer("#" & shelf.Handle.ToString(), "Yes", "SH", "No")
        rec.ModifyPartNumber()

        Assert.Equal("SH", part.PartPrefixOverride)
        Dim db = shelf.Database
        Using tr = db.TransactionManager.StartTransaction()
            ' ModelSpace filters by layer prefix without regard to case; the attribute texts are
            ' read inside this transaction.
            Dim texts = ModelSpace(Of BlockReference)("_ScimPartNumbers").SelectMany(Function(b) b.AttributeCollection.Cast(Of ObjectId)()).
                Select(Function(id) CType(tr.GetObject(id, OpenMode.ForRead), AttributeReference).TextString).ToList()
            ' The drawn part number is the new prefix followed by the assigned number.
            Assert.Contains("SH" & part.AssignedPartNumber, texts)
        End Using
    End Sub

End Class
