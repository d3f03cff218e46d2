Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports CabinetRecognition
Imports Xunit

Public Class ConvertLoopToEntityTests

    ''' <summary>
    ''' The drawing plane for the loops: the XY plane through the origin, normal along Z.
    ''' </summary>
    Private Shared ReadOnly XY As New Plane(Point3d.Origin, Vector3d.ZAxis)

    ' Brep loops hand their edges over in any order and direction.
    <Fact>
    Public Sub ScrambledLinesAndArcBecomeOneClosedPolyline()
        ' A VB Collection, the type ConvertLoopToEntity takes; the edges are neither chained nor
        ' in one direction: the top line runs left to right, the left line upwards.
        Dim loopCurves As New Collection
        loopCurves.Add(New LineSegment3d(New Point3d(0, 5, 0), New Point3d(10, 5, 0)))
        loopCurves.Add(New LineSegment3d(New Point3d(0, 0, 0), New Point3d(10, 0, 0)))
        ' Three-point arc from (10,0) through (12.5,2.5) to (10,5): centre (10,2.5), radius 2.5, a
        ' half circle bulging towards +X.
        loopCurves.Add(New CircularArc3d(New Point3d(10, 0, 0), New Point3d(12.5, 2.5, 0), New Point3d(10, 5, 0)))
        loopCurves.Add(New LineSegment3d(New Point3d(0, 0, 0), New Point3d(0, 5, 0)))

        Dim ent As Entity = SupportFunctions.ConvertLoopToEntity(loopCurves, XY, False)

        Dim pline As Polyline = Assert.IsType(Of Polyline)(ent)
        Assert.True(pline.Closed)
        ' The three lines and the arc each give one vertex of the closed polyline.
        Assert.Equal(4, pline.NumberOfVertices)
        ' 10 x 5 rectangle plus a half disc of radius 2.5 on the right.
        Assert.Equal(50 + Math.PI * 2.5 * 2.5 / 2, pline.Area, 6)
        ' A half circle has bulge tan(180°/4) = 1; its sign depends on the direction the polyline
        ' was built in, hence Abs.
        Dim bulges = Enumerable.Range(0, 4).Select(Function(i) Math.Abs(pline.GetBulgeAt(i))).ToList()
        Assert.Equal(1, bulges.Where(Function(b) Math.Abs(b - 1) < 0.000001).Count())
    End Sub

    <Fact>
    Public Sub FullCircleLoopBecomesCircleOnThePlaneUnlessOutside()
        Dim loopCurves As New Collection
        loopCurves.Add(New CircularArc3d(New Point3d(3, 4, 2), Vector3d.ZAxis, 1.5))
        Dim onTop As New Plane(New Point3d(0, 0, 2), Vector3d.ZAxis)

        ' With the third argument False a full-circle loop stays a Circle; with True, below, it
        ' comes back as a closed polyline.
        Dim circ As Circle = Assert.IsType(Of Circle)(SupportFunctions.ConvertLoopToEntity(loopCurves, onTop, False))
        Assert.Equal(1.5, circ.Radius, 9)
        Assert.True(circ.Center.IsEqualTo(New Point3d(3, 4, 2)))

        Dim outline As Polyline = Assert.IsType(Of Polyline)(SupportFunctions.ConvertLoopToEntity(loopCurves, onTop, True))
        Assert.True(outline.Closed)
        ' π × 1.5² ≈ 7.0686, so the polyline follows the whole circle.
        Assert.Equal(Math.PI * 1.5 * 1.5, outline.Area, 6)
    End Sub

    <Fact>
    Public Sub CircleBelowZeroBecomesAPolylineAtItsOwnHeight()
        Dim pline = SupportFunctions.ConvertCircleToPline(New Circle(New Point3d(3, 4, -2), Vector3d.ZAxis, 1.5))

        ' The vertex keeps Z = -2, the circle's own height, rather than 0.
        Assert.Equal(-2, pline.GetPoint3dAt(0).Z, 9)
    End Sub

    ' Groove pieces between holes are joined across the hole; a piece that begins with an arc keeps it.
    <Fact>
    Public Sub GroovePiecesJoinAcrossAGapKeepingTheirFirstArc()
        Dim before As New Polyline()
        before.AddVertexAt(0, New Point2d(0, 0), 0, 0, 0)
        before.AddVertexAt(1, New Point2d(10, 0), 0, 0, 0)
        Dim after As New Polyline()
        ' Bulge 1 on the first vertex makes 12 to 16 a half circle of diameter 4, length 2π.
        after.AddVertexAt(0, New Point2d(12, 0), 1, 0, 0)
        after.AddVertexAt(1, New Point2d(16, 0), 0, 0, 0)
        after.AddVertexAt(2, New Point2d(20, 0), 0, 0, 0)

        Dim joined = New Saw_Groove_With_Holes(Nothing).StitchPolylinesWithBulge(New List(Of Polyline) From {before, after}, 3)

        ' 10, the gap of 2, a half circle of radius 2, then 4
        Assert.Equal(16 + 2 * Math.PI, joined.Length, 6)
    End Sub

End Class
