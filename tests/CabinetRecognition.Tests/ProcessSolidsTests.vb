Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports CabinetRecognition
Imports Xunit

' The SCIM command sits behind the licence gate; these tests start after it, at CabRec, with the
' drawing set up the way SCIM sets it up (its layers, an empty assembly, the solids selected).
Public Class ProcessSolidsTests

    ''' <summary>
    ''' CreateBox builds the box centred on the origin, and the displacement then moves that centre
    ''' to at. So Box(24, 30, 0.75, (12, 15, 0.375)) spans x 0 to 24, y 0 to 30 and z 0 to 0.75,
    ''' with one corner on the origin.
    ''' </summary>
    Private Shared Function Box(x As Double, y As Double, z As Double, at As Vector3d) As Solid3d
        Dim s As New Solid3d()
        s.CreateBox(x, y, z)
        s.TransformBy(Matrix3d.Displacement(at))
        Return s
    End Function

    ''' <summary>
    ''' Hands the solids to ScimDrawing.Recognize and returns the CabRec it gives back; the tests
    ''' then read its CabAsmbly and the entities it drew.
    ''' </summary>
    Private Shared Function RecognizeInNewDrawing(ParamArray solids() As Solid3d) As CabRec
        Return ScimDrawing.Recognize(solids)
    End Function

    <Fact>
    Public Sub PanelsBecomePartsWithThicknessAndOutline()
        ' The first two panels are 0.75 thick and lie side by side on z = 0. The third solid is a
        ' cube spanning 99 to 101 in x and y, well apart from both panels.
        Dim rec = RecognizeInNewDrawing(Box(24, 30, 0.75, New Vector3d(12, 15, 0.375)),
                                        Box(24, 12, 0.75, New Vector3d(60, 6, 0.375)),
                                        Box(2, 2, 2, New Vector3d(100, 100, 1)))
        Dim asm As CabAssembly = rec.CabAsmbly

        Assert.NotNull(asm)
        Assert.Equal(2, asm.Count)      ' the 2" cube is under CubeLimit and is ignored
        For i As Integer = 0 To asm.Count - 1
            Assert.Equal(0.75, asm(i).Thickness, 3)
        Next
        ' The recognition's results are read back from model space of the active document, inside
        ' a read-only transaction.
        Dim doc = Core.Application.DocumentManager.MdiActiveDocument
        Using tr As Transaction = doc.Database.TransactionManager.StartTransaction()
            Dim ms As BlockTableRecord = tr.GetObject(CType(tr.GetObject(doc.Database.BlockTableId, OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace), OpenMode.ForRead)
            Dim ents = ms.Cast(Of ObjectId).Select(Function(id) CType(tr.GetObject(id, OpenMode.ForRead), Entity)).ToList()
            ' Layer names are upper-cased before the prefix test, so "OutSide_…" and "OUTSIDE…"
            ' both count; each panel should yield exactly one outline polyline.
            Assert.Equal(2, ents.Where(Function(e) TypeOf e Is Polyline AndAlso e.Layer.ToUpper.StartsWith("OUTSIDE")).Count())
            Assert.Equal(1, ents.Where(Function(e) e.Layer = "_CabzIgnoredParts").Count())
        End Using
    End Sub

    <Fact>
    Public Sub ThroughHoleBecomesCircleFeature()
        Dim panel = Box(24, 30, 0.75, New Vector3d(12, 15, 0.375))
        Dim drill As New Solid3d()
        drill.CreateFrustum(2, 0.25, 0.25, 0.25)
        ' The frustum is centred on the origin, so its height of 2 spans z -1 to 1. Moved up by
        ' 0.375, it spans -0.625 to 1.375 and cuts right through the 0 to 0.75 panel at (6, 6).
        drill.TransformBy(Matrix3d.Displacement(New Vector3d(6, 6, 0.375)))
        panel.BooleanOperation(BooleanOperationType.BoolSubtract, drill)

        Dim rec = RecognizeInNewDrawing(panel)

        Assert.Equal(1, rec.CabAsmbly.Count)
        Dim doc = Core.Application.DocumentManager.MdiActiveDocument
        Using tr As Transaction = doc.Database.TransactionManager.StartTransaction()
            Dim ms As BlockTableRecord = tr.GetObject(CType(tr.GetObject(doc.Database.BlockTableId, OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace), OpenMode.ForRead)
            Dim holes = ms.Cast(Of ObjectId).Select(Function(id) tr.GetObject(id, OpenMode.ForRead)).OfType(Of Circle)().ToList()
            Assert.Equal(1, holes.Count)
            ' The circle keeps the drill's radius of 0.25, compared to 4 decimals.
            Assert.Equal(0.25, holes(0).Radius, 4)
            Assert.Contains("HOLE", holes(0).Layer.ToUpper)
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesOneDrawingPerPartAndTheJobXml()
        Dim rec = RecognizeInNewDrawing(Box(24, 30, 0.75, New Vector3d(12, 15, 0.375)),
                                        Box(24, 12, 0.75, New Vector3d(60, 6, 0.375)))
        Dim outDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "cabrec-export-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        ' ExportArgs holds the output folder first and the job name second.
        rec.ExportArgs = New Collection From {outDir, "JOB"}

        Dim result As String = rec.ExportAssembly()

        Assert.Equal(outDir & "JOB", result)
        Assert.Equal(2, IO.Directory.GetFiles(outDir, "*.dwg").Length)
        Dim xml = XDocument.Load(outDir & "JOB.xml")
        Assert.Equal(2, xml.Descendants("Part").Count())
        ' The export also records its folder in Settings.LastExportDirectory.
        Assert.Equal(outDir, Settings.LastExportDirectory)
        IO.Directory.Delete(outDir, True)
    End Sub

    <Fact>
    Public Sub MetricJobXmlWritesCoordinatesOver1000WithoutDigitGrouping()
        ' Measurement is set only around recognition and restored in Finally, so a failure here
        ' cannot leave later tests in metric mode.
        ScimDrawing.Measurement = 1
        Dim rec As CabRec
        Try
            ' ScimDrawing.Box takes the sizes and then the corner. The cut-out spans x 1050 to
            ' 1150 and y 200 to 400 through the 18-thick panel, so its top-face vertex is
            ' 1150;400;18. The third panel starts at x 1500.
            rec = RecognizeInNewDrawing(Cut(ScimDrawing.Box(1200, 600, 18, 0, 0, 0), ScimDrawing.Box(100, 200, 18, 1050, 200, 0)),
                                        ScimDrawing.Box(560, 300, 18, 1500, 0, 0))
        Finally
            ScimDrawing.Measurement = 0
        End Try
        Dim outDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "cabrec-metric-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        rec.ExportArgs = New Collection From {outDir, "JOB"}

        rec.ExportAssembly()

        Dim xml = XDocument.Load(outDir & "JOB.xml")
        ' The cut-out is the only PolylineToken in the job, and its points are separated by ';'.
        Dim cutout As String = xml.Descendants("PolylineToken").Single().Attribute("VectorLocations").Value
        Assert.Contains("1150;400;18", cutout)
        Assert.DoesNotContain(",", cutout)
        ' Val stops reading at a comma, so a grouped "1,500" would read as 1 and fail the test.
        Assert.Contains(xml.Descendants("Part"), Function(p) Val(p.Attribute("XOrigin").Value) >= 1000)   ' 1500, not 1,500
        IO.Directory.Delete(outDir, True)
    End Sub

    ''' <summary>
    ''' The frustum is centred on at, with depth as its height. With depth 1 at z 0.75 it spans 0.25
    ''' to 1.25, so it leaves a blind hole 0.5 deep in the top of a 0.75 panel. At z 0 it spans -0.5
    ''' to 0.5, which gives a hole of the same depth drilled from the back.
    ''' </summary>
    Private Shared Function Drill(radius As Double, depth As Double, at As Vector3d) As Solid3d
        Dim s As New Solid3d()
        s.CreateFrustum(depth, radius, radius, radius)
        s.TransformBy(Matrix3d.Displacement(at))
        Return s
    End Function

    Private Shared Function CirclesOf(file As String) As List(Of Circle)
        ' The exported file is read into a separate Database that is not opened as a document. The
        ' circles are gathered into a list before the transaction and the database are disposed.
        Using db As New Database(False, True)
            db.ReadDwgFile(file, IO.FileShare.Read, True, "")
            Using tr As Transaction = db.TransactionManager.StartTransaction()
                Dim ms As BlockTableRecord = tr.GetObject(CType(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                Return ms.Cast(Of ObjectId).Select(Function(id) tr.GetObject(id, OpenMode.ForRead)).OfType(Of Circle)().ToList()
            End Using
        End Using
    End Function

    ''' <summary>Twice the signed area of the triangle of the circles' centres, seen from the side their normal points to.</summary>
    Private Shared Function Turn(a As Circle, b As Circle, c As Circle) As Double
        ' For centres (0,0), (1,0) and (0,1) with normal +Z, the cross product is (0,0,1) and the
        ' result is +1: counter-clockwise gives a positive value and clockwise a negative one.
        Return (b.Center - a.Center).CrossProduct(c.Center - a.Center).DotProduct(a.Normal)
    End Function

    <Fact>
    Public Sub ExportedPartIsTurnedOverNotMirrored()
        ' three blind holes of three sizes drilled from the top, in an L that reads one way round
        Dim panel = Box(30, 24, 0.75, New Vector3d(15, 12, 0.375))
        ' The holes have radii 0.125 at (2,2), 0.1875 at (2,10) and 0.25 at (20,2). Sorted by
        ' radius, Turn gives (0,8,0)×(18,0,0)·Z = -144. A mirror image would flip the sign, while
        ' a turn over keeps it.
        panel.BooleanOperation(BooleanOperationType.BoolSubtract, Drill(0.125, 1, New Vector3d(2, 2, 0.75)))
        panel.BooleanOperation(BooleanOperationType.BoolSubtract, Drill(0.1875, 1, New Vector3d(2, 10, 0.75)))
        panel.BooleanOperation(BooleanOperationType.BoolSubtract, Drill(0.25, 1, New Vector3d(20, 2, 0.75)))
        Dim rec = RecognizeInNewDrawing(panel)
        Dim bySize = Function(cs As IEnumerable(Of Circle)) cs.OrderBy(Function(c) c.Radius).ToList()
        Dim drawn = bySize(ScimDrawing.ModelSpace(Of Circle)("Hole"))
        Dim outDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "cabrec-turn-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        rec.ExportArgs = New Collection From {outDir, "JOB"}

        rec.ExportAssembly()

        ' Each part's drawing is named after the part.
        Dim exported = bySize(CirclesOf(outDir & rec.CabAsmbly(0).Name & ".dwg"))
        Assert.Equal(3, exported.Count)
        ' laid flat, the part is only moved and turned: seen from the drilled face the holes go round the same way
        Assert.Equal(Turn(drawn(0), drawn(1), drawn(2)), Turn(exported(0), exported(1), exported(2)), 4)
        IO.Directory.Delete(outDir, True)
    End Sub

    <Fact>
    Public Sub ExportNamesAndColoursLayersAsTheUserMappedThem()
        Dim panel = Box(30, 24, 0.75, New Vector3d(15, 12, 0.375))
        panel.BooleanOperation(BooleanOperationType.BoolSubtract, Drill(0.125, 1, New Vector3d(2, 2, 0.75)))
        Dim rec = RecognizeInNewDrawing(panel)
        ' the settings' layer list: holes go to the user's layer "Drill" in red (the other layers keep their names, white)
        Dim mapping = Settings.LayerNamesAndColorsCol
        ' The mapping is a 1-based VB Collection whose items cannot be assigned in place. The
        ' edited entry is therefore inserted before position i and the old one, now at i+1, is
        ' removed. This keeps the count and order unchanged while the loop runs.
        For i = 1 To mapping.Count
            Dim m As CabRecFuncs.LayerNameAndColorStruc = mapping(i)
            If m.SCIM_LayerName = "Hole" Then
                m.USER_LayerName = "Drill" : m.USER_ColorIndex = 1
                mapping.Add(m, , i)
                mapping.Remove(i + 1)
            End If
        Next
        Dim outDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "cabrec-layers-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        rec.ExportArgs = New Collection From {outDir, "JOB"}
        Try
            rec.ExportAssembly()
        Finally
            ' The settings are reloaded even if the export throws, so the edited mapping does not
            ' carry into other tests.
            ScimDrawing.LoadSettings()
        End Try

        Using db As New Database(False, True)
            db.ReadDwgFile(outDir & rec.CabAsmbly(0).Name & ".dwg", IO.FileShare.Read, True, "")
            Using tr As Transaction = db.TransactionManager.StartTransaction()
                Dim layers = CType(tr.GetObject(db.LayerTableId, OpenMode.ForRead), LayerTable).Cast(Of ObjectId).Select(Function(id) CType(tr.GetObject(id, OpenMode.ForRead), LayerTableRecord)).ToList()
                ' The layer name is the user's name followed by the hole's diameter and depth: 2 ×
                ' 0.125 = 0.25 wide, and 1.25 - 0.75 leaves 0.5 deep (the drill spans 0.25 to
                ' 1.25).
                Assert.Equal(1, CInt(layers.Single(Function(l) l.Name = "Drill_0.2500_0.5000").Color.ColorIndex))
                ' Unmapped layers keep their own name plus the thickness, in colour 7.
                Assert.Equal(7, CInt(layers.Single(Function(l) l.Name = "OutSide_0.7500").Color.ColorIndex))
            End Using
        End Using
        IO.Directory.Delete(outDir, True)
    End Sub

    <Fact>
    Public Sub BackSideHoleGoesToItsOwnFile()
        Dim panel = Box(24, 30, 0.75, New Vector3d(12, 15, 0.375))
        panel.BooleanOperation(BooleanOperationType.BoolSubtract, Drill(0.25, 1, New Vector3d(6, 6, 0.75)))
        ' Drilled at z 0, this frustum spans -0.5 to 0.5, so the second hole opens on the back
        ' face.
        panel.BooleanOperation(BooleanOperationType.BoolSubtract, Drill(0.25, 1, New Vector3d(16, 20, 0)))
        Dim rec = RecognizeInNewDrawing(panel)
        Dim outDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "cabrec-back-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        rec.ExportArgs = New Collection From {outDir, "JOB"}
        ' Both flags are reset in Finally so that later exports write a single file per part.
        Settings.BackSideDwg = True : Settings.BackSideFileSeparate = True
        Try
            rec.ExportAssembly()
        Finally
            Settings.BackSideDwg = False : Settings.BackSideFileSeparate = False
        End Try

        Dim name As String = rec.CabAsmbly(0).Name
        Assert.Equal(1, CirclesOf(outDir & name & ".dwg").Count)
        ' The back-face hole goes to a second file, named with BackSideFileSuffix, and leaves one
        ' circle in each file.
        Assert.Equal(1, CirclesOf(outDir & name & Settings.BackSideFileSuffix & ".dwg").Count)
        IO.Directory.Delete(outDir, True)
    End Sub

    ' A SolidWorks assembly comes in as blocks drawn in metres; in a millimetre drawing (INSUNITS 4) the exploded
    ' solids are scaled by 1000 to the drawing's units.
    <Fact>
    Public Sub MetreBlocksAreScaledToAMillimetreDrawing()
        Dim doc As Document = Core.Application.DocumentManager.Add("")
        Dim db = doc.Database
        Core.Application.SetSystemVariable("INSUNITS", 4)
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForWrite)
            ' The block records its own units as metres, which differ from the drawing's
            ' millimetres.
            Dim blk As New BlockTableRecord With {.Name = "Side", .Units = UnitsValue.Meters}
            Dim blkId = bt.Add(blk)
            tr.AddNewlyCreatedDBObject(blk, True)
            ' The panel measures 0.6 by 0.4 by 0.018 m and is centred so that its corner sits on
            ' the block's origin.
            Dim panel = Box(0.6, 0.4, 0.018, New Vector3d(0.3, 0.2, 0.009))
            blk.AppendEntity(panel)
            tr.AddNewlyCreatedDBObject(panel, True)
            Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
            ' The reference sits at the origin with no scale of its own, so any scaling has to
            ' come from the unit conversion.
            Dim ref As New BlockReference(Point3d.Origin, blkId)
            ms.AppendEntity(ref)
            tr.AddNewlyCreatedDBObject(ref, True)
            tr.Commit()
        End Using

        ' SolidWorksExplodeBlocks reports through its Boolean result whether it converted
        ' anything.
        Dim converted As Boolean = New CabRec().SolidWorksExplodeBlocks()

        Assert.True(converted)
        Assert.Empty(ModelSpace(Of BlockReference)())
        Dim ext = ModelSpace(Of Solid3d)().Single().GeometricExtents
        ' 0.6 m × 1000 gives 600 mm. Likewise 0.4 gives 400 and 0.018 gives 18.
        Assert.Equal(600, ext.MaxPoint.X - ext.MinPoint.X, 3)
        Assert.Equal(400, ext.MaxPoint.Y - ext.MinPoint.Y, 3)
        Assert.Equal(18, ext.MaxPoint.Z - ext.MinPoint.Z, 3)
    End Sub

End Class
