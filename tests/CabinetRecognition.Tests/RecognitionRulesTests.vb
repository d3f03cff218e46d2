Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports CabinetRecognition
Imports Xunit

' The rules recognition rests on: which face is the top, which cuts are which features, which parts are the same.
Public Class RecognitionRulesTests

    <Fact>
    Public Sub FeaturesAreFoundOnTheFaceTheyAreCutFrom()
        Dim grooveBelow = Cut(Box(24, 30, 0.75, 0, 0, 0), Box(24, 0.75, 0.25, 0, 10, 0))
        Dim standingSide = Cut(Box(0.75, 24, 30, 40, 0, 0), Box(0.25, 24, 0.75, 40.5, 0, 10))
        Dim cutOut = Cut(Box(24, 30, 0.75, 60, 0, 0), Box(6, 8, 0.75, 69, 11, 0))
        Dim rabbet = Cut(Box(24, 30, 0.75, 90, 0, 0), Box(0.5, 30, 0.375, 113.5, 0, 0.375))
        Dim notched = Extruded(0.75, 120, 0, 144, 0, 144, 30, 124, 30, 124, 26, 120, 26)

        Dim rec = Recognize(grooveBelow, standingSide, cutOut, rabbet, notched)

        Assert.Equal(5, rec.CabAsmbly.Count)
        Dim partOf = Function(s As Solid3d) rec.CabAsmbly.Cast(Of CabPart)().Single(Function(p) p.HCabAsmSolid = s.Handle.ToString())
        ' a part is turned so that its machined face is the top
        Assert.Equal(1, partOf(grooveBelow).TopFeatureCount)
        Assert.False(partOf(grooveBelow).HasBackSide)
        Assert.Equal(1, partOf(standingSide).TopFeatureCount)
        Dim grooves = ModelSpace(Of Polyline)("DadoRec_0.7500_0.2500")
        Assert.Equal(2, grooves.Count)
        ' the standing side's groove lies on its grooved face, x = 40.75
        Assert.Contains(grooves, Function(g) Math.Abs(g.GeometricExtents.MinPoint.X - 40.75) < 0.0001 AndAlso Math.Abs(g.GeometricExtents.MaxPoint.X - 40.75) < 0.0001)
        Dim hole = ModelSpace(Of Polyline)("CutOut_").Single()
        Assert.Equal(48, hole.Area, 4)
        Assert.Single(ModelSpace(Of Polyline)("RabbetRec_0.5000_0.3750"))
        ' the notch is in the outline, not a feature of its own
        Dim outline = ModelSpace(Of Polyline)("OutSide_").Single(Function(p) p.GeometricExtents.MinPoint.X > 119)
        Assert.Equal(6, outline.NumberOfVertices)
        Assert.Equal(720 - 16, outline.Area, 4)
    End Sub

    ''' <summary>A hole as the host's CIRCLE and EXTRUDE make it: a circle at z extruded by h.</summary>
    Private Shared Function Drill(x As Double, y As Double, z As Double, h As Double, Optional r As Double = 0.125) As Solid3d
        Dim reg = CType(Region.CreateFromCurves(New DBObjectCollection From {New Circle(New Point3d(x, y, z), Vector3d.ZAxis, r)})(0), Region)
        Dim s As New Solid3d()
        s.Extrude(reg, h, 0)
        Return s
    End Function

    <Fact>
    Public Sub BlindHolesCountOnTheFaceTheyAreDrilledFrom()
        ' two holes and a groove from the top face, one hole from the back
        Dim panel = Cut(Box(24, 30, 0.75, 0, 0, 0), Drill(2, 5, 0.25, 0.5), Drill(2, 10, 0.25, 0.5), Box(0.25, 30, 0.375, 22, 0, 0.375), Drill(12, 15, 0, 0.5))

        Dim part As CabPart = Recognize(panel).CabAsmbly(0)

        Assert.Equal(3, part.TopFeatureCount)
        Assert.Equal(1, part.BotFeatureCount)
        ' each hole's circle extrudes into the panel, down to the hole's floor
        Dim floors = ModelSpace(Of Circle)("Hole_").Select(Function(c) Math.Round(c.Center.Z + c.Normal.Z * c.Thickness, 4)).OrderBy(Function(z) z)
        Assert.Equal({0.25, 0.25, 0.5}, floors)
    End Sub

    <Fact>
    Public Sub ACounterboredHoleInAPocketFloorReachesItsOwnFloor()
        ' a pocket 0.25 deep, in its floor a counterbore 0.15 deep and below that a hole 0.2 deep
        Dim panel = Cut(Box(24, 30, 0.75, 0, 0, 0), Box(8, 8, 0.25, 8, 8, 0.5), Drill(12, 12, 0.35, 0.15, 0.5), Drill(12, 12, 0.15, 0.2))

        Recognize(panel)

        ' the hole's circle starts on the top face and extrudes down through the pocket and the
        ' counterbore to the hole's floor
        Dim hole = ModelSpace(Of Circle)("Hole_").Single()
        Assert.Equal(0.125, hole.Radius, 4)
        Assert.Equal(0.15, hole.Center.Z + hole.Normal.Z * hole.Thickness, 4)
        Assert.Single(ModelSpace(Of Circle)("CBore_"))
    End Sub

    <Fact>
    Public Sub AHoleBelowTwoCounterboresStopsAtItsOwnFloor()
        ' two counterbores 0.1 and 0.2 deep, below them a hole 0.2 deep that ends 0.25 above the back
        Dim panel = Cut(Box(24, 30, 0.75, 0, 0, 0), Drill(12, 12, 0.65, 0.1, 0.625), Drill(12, 12, 0.45, 0.2, 0.375), Drill(12, 12, 0.25, 0.2))

        Recognize(panel)

        ' the hole is blind: its circle starts on the top face and extrudes down to the hole's floor
        Dim hole = ModelSpace(Of Circle)("Hole_").Single()
        Assert.Equal("Hole_0.2500_0.5000", hole.Layer)
        Assert.Equal(0.25, hole.Center.Z + hole.Normal.Z * hole.Thickness, 4)
    End Sub

    <Fact>
    Public Sub DuplicatesAreTheSamePanelTurnedOrStoodUpButNotWithOtherFeatures()
        Dim shelf = Box(22, 12, 0.75, 0, 0, 0)
        Dim turned = Box(22, 12, 0.75, 30, 0, 0)
        turned.TransformBy(Matrix3d.Rotation(Math.PI / 2, Vector3d.ZAxis, New Point3d(30, 0, 0)))
        Dim stoodUp = Box(22, 0.75, 12, 60, 0, 0)
        Dim drilled = Cut(Box(22, 12, 0.75, 90, 0, 0), Box(0.5, 0.5, 0.75, 95, 5, 0))

        Dim rec = Recognize(shelf, turned, stoodUp, drilled)

        Dim names = {shelf, turned, stoodUp, drilled}.Select(Function(s) rec.CabAsmbly.Cast(Of CabPart)().Single(Function(p) p.HCabAsmSolid = s.Handle.ToString()).Name).ToList()
        Assert.Equal(names(0), names(1))
        Assert.Equal(names(0), names(2))
        Assert.NotEqual(names(0), names(3))
    End Sub

    ''' <summary>EXTRUDE of a closed polyline as PLINE draws it with arcs: x, y and the bulge of the edge from that point.</summary>
    Private Shared Function ExtrudedArcs(height As Double, ParamArray xyb() As Double) As Solid3d
        Dim pl As New Polyline()
        For i = 0 To xyb.Length - 1 Step 3
            pl.AddVertexAt(i \ 3, New Point2d(xyb(i), xyb(i + 1)), xyb(i + 2), 0, 0)
        Next
        Return Extruded(height, pl)
    End Function

    <Fact>
    Public Sub PanelsWithTheSameCornersButOtherArcsAreNotDuplicates()
        ' the same corners, area, length and volume: both halves of each end hollowed, or one half of each end deeper
        Dim bothHalves = ExtrudedArcs(0.75, 0, 0, -0.02, 12, 0, -0.02, 24, 0, 0, 24, 30, -0.02, 12, 30, -0.02, 0, 30, 0)
        Dim oneHalf = ExtrudedArcs(0.75, 40, 0, -0.03999, 52, 0, 0, 64, 0, 0, 64, 30, -0.03999, 52, 30, 0, 40, 30, 0)
        Dim turned = ExtrudedArcs(0.75, 80, 0, -0.02, 92, 0, -0.02, 104, 0, 0, 104, 30, -0.02, 92, 30, -0.02, 80, 30, 0)
        turned.TransformBy(Matrix3d.Rotation(Math.PI / 2, Vector3d.ZAxis, New Point3d(80, 0, 0)))
        Dim rec = Recognize(bothHalves, oneHalf, turned)

        rec.HideShowDups(False)

        ' only the turned copy is a duplicate
        Dim visible = {bothHalves, oneHalf, turned}.Select(Function(s) ModelSpace(Of Solid3d)().Single(Function(x) x.Handle = s.Handle).Visible)
        Assert.Equal({True, True, False}, visible)
    End Sub

End Class
