Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.BoundaryRepresentation

Partial Public Class CabRec

    ''' <summary>
    ''' Reports whether the solid has a rounded edge and records slice heights in _ZSliceLevels.
    ''' Levels are added even when the result is False, and a failure part way through keeps the
    ''' levels already added. MaxZ and MinZ are used only by the second pass.
    ''' </summary>
    Private Function IsRounded(ByVal solt As Solid3d, ByVal MaxZ As Double, ByVal MinZ As Double) As Boolean
        ' found holds the value returned at the end. It starts False, so a solid whose edges never
        ' reach a roundness test reports False unless the panel-suppression rule after the first
        ' pass sets it True.
        Dim found As Boolean = False
        ' MinPt and MaxPt are declared outside the Try so that both passes can reuse them. Only
        ' their Z values are read, each time right after GetMinMaxOfLoop has been called for the
        ' current loop.
        Dim MinPt As Point3d
        Dim MaxPt As Point3d
        ' The Try covers the whole first pass. An exception from any face or edge stops the walk
        ' at that point instead of skipping just that item. The loop-bounds call is the exception,
        ' since it has its own Try.
        Try
            ' The solid's Z extents bound every level the first pass adds, so no slice lands on
            ' the part's top or bottom face.
            Dim extents As Extents3d = solt.GeometricExtents
            ' Only the Z values of these two points are read below, in the range check that runs
            ' before each level is added in the first pass.
            Dim MaxPoint As Point3d = extents.MaxPoint
            Dim MinPoint As Point3d = extents.MinPoint
            ' Brep faces, loops and edges wrap native objects, so each one is disposed through
            ' Using as soon as it has been visited.
            Dim solidBrep As Brep = New Brep(solt)
            ' The Brep is disposed after every face has been walked. The faces, loops and edges
            ' taken from it are disposed earlier by their own Using blocks.
            Using solidBrep

                ' Faces are visited in the Brep's own order. Heights are proposed in that order
                ' too, so the first height seen near a level is the one stored, and later heights
                ' within 0.01 Units of it are dropped.
                For Each fac As Autodesk.AutoCAD.BoundaryRepresentation.Face In solidBrep.Faces
                    ' The face is disposed only after all of its loops and their edges have been
                    ' processed.
                    Using fac
                        Using faceNurb As Autodesk.AutoCAD.Geometry.NurbSurface = fac.GetSurfaceAsNurb()
                            ' Exterior and interior loops are treated alike, so both outer
                            ' outlines and holes can supply levels.
                            For Each loop_ As BoundaryLoop In fac.Loops

                                Using loop_

                                    ' MinPt and MaxPt are shared by all loops. A loop whose bounds
                                    ' cannot be read is skipped, so the values left from an
                                    ' earlier loop are never used.
                                    Dim Success As Boolean = True
                                    Try
                                        ' A failure here is absorbed locally, so a loop whose
                                        ' bounds cannot be read is skipped and the walk moves on
                                        ' to the next loop of the same face.
                                        SupportFunctions.GetMinMaxOfLoop(loop_, MinPt, MaxPt)
                                    Catch ex As Exception
                                        Success = False
                                    End Try

                                    ' Loops spanning no more than 0.01 Units in Z are horizontal
                                    ' outlines and cannot hold a rounded or sloped edge.
                                    If Success = True And (Math.Abs(MaxPt.Z - MinPt.Z) > (0.01 * Units)) Then
                                        ' An edge shared by two faces lies in a loop of each, so
                                        ' it can be visited twice. The tolerance check before each
                                        ' Add stops its heights from being recorded twice.
                                        For Each brepEdge As Edge In loop_.Edges
                                            ' The edge is disposed when its Using ends. Its
                                            ' bounding box is read first and used by every test in
                                            ' the body.
                                            Using brepEdge
                                                ' The edge's own bounding box. Its Z span filters
                                                ' the edge here and sets the limit for the arc
                                                ' radius tests. Its low or high Z also gives the
                                                ' level for a sloped straight edge.
                                                Dim BoundBlock As BoundBlock3d = brepEdge.BoundBlock
                                                ' Edges rising less than 0.03 Units are treated as
                                                ' flat and skipped. This Z span is also the measure
                                                ' used in the radius tests below.
                                                If Math.Abs(BoundBlock.GetMaximumPoint.Z - BoundBlock.GetMinimumPoint.Z) > (0.03 * Units) Then
                                                    ' The NURBS form gives a degree for every kind of
                                                    ' edge. A single test on that degree therefore
                                                    ' splits all edges into straight and curved ones,
                                                    ' whatever their native curve type.
                                                    Dim curveAsNurb As NurbCurve3d = brepEdge.GetCurveAsNurb()
                                                    Using curveAsNurb

                                                        ' In NURBS form, circular and elliptical arcs are
                                                        ' rational curves of degree 2 and a line has degree
                                                        ' 1. So arcs go to the curved branch below, and
                                                        ' lines go to the straight-edge branch further down.
                                                        Dim Degree As Integer = curveAsNurb.Degree
                                                        ' Curved edges are tested for roundness here.
                                                        ' Straight edges (degree 1) are handled further down
                                                        ' through the slope of the faces they bound.
                                                        If Degree <> 1 Then
                                                            ' curve2 is the same NURBS curve, viewed as a
                                                            ' Curve3d. Its end points feed the closure test, and
                                                            ' for spline edges they also give the lower height
                                                            ' that is recorded.
                                                            Using curve2 As Curve3d = curveAsNurb
                                                                ' Edges whose ends meet within 0.01 are skipped, as
                                                                ' are edges in loops of two edges or fewer.
                                                                If curve2.StartPoint.DistanceTo(curve2.EndPoint) > 0.01 And loop_.Edges.Count > 2 Then
                                                                    ' extcurve wraps the edge's exact geometry. Its type
                                                                    ' queries decide whether the circular-arc,
                                                                    ' elliptical-arc or spline test applies.
                                                                    Using extcurve As ExternalCurve3d = brepEdge.Curve
                                                                        ' Each qualifying edge sets found again, so the
                                                                        ' value left after the loops comes from the last
                                                                        ' edge that reached a test.
                                                                        If extcurve.IsCircularArc Then
                                                                            ' The native curve is read as a CircularArc3d only
                                                                            ' in this branch, after IsCircularArc has confirmed
                                                                            ' the type.
                                                                            Using ark As CircularArc3d = extcurve.NativeCurve
                                                                                ' A closed arc is a full circle and has no open ends
                                                                                ' to test. found keeps whatever value an earlier
                                                                                ' edge left.
                                                                                If ark.IsClosed = False Then
                                                                                    ' An arc counts as rounded only if its radius is at
                                                                                    ' most twice its rise in Z. For example, a rise of
                                                                                    ' 10 accepts a radius of 18 (18 <= 20) but not 25.
                                                                                    If ark.Radius > (Math.Abs(BoundBlock.GetMaximumPoint.Z - BoundBlock.GetMinimumPoint.Z) * 2) Then
                                                                                        ' The arc is too wide for its rise, as with a
                                                                                        ' shallow curve across a large face, so this edge is
                                                                                        ' not taken as rounded.
                                                                                        found = False
                                                                                    Else
                                                                                        found = True
                                                                                        ' LoopZLevel first records whether the arc produced
                                                                                        ' a level. It is then reset and reused to record
                                                                                        ' whether a matching level is already stored.
                                                                                        Dim LoopZLevel As Boolean = False
                                                                                        Dim Elevation As Double
                                                                                        ' A level is taken at the arc centre's Z when an
                                                                                        ' endpoint lies within 0.1 Units of that height or
                                                                                        ' when the arc crosses it. For a centre at Z 50,
                                                                                        ' endpoints at 70 and 30 give level 50, while
                                                                                        ' endpoints at 60 and 80 give none.
                                                                                        If Math.Abs(ark.Center.Z - ark.StartPoint.Z) < (0.1 * Units) Or Math.Abs(ark.Center.Z - ark.EndPoint.Z) < (0.1 * Units) Then
                                                                                            ' One end sits at the centre's height, as with a
                                                                                            ' quarter-round that starts level with its centre,
                                                                                            ' so the level is the centre's Z.
                                                                                            Elevation = ark.Center.Z
                                                                                            LoopZLevel = True
                                                                                        ElseIf ark.StartPoint.Z > ark.Center.Z And ark.EndPoint.Z < ark.Center.Z Then
                                                                                            ' The start is above the centre and the end is below
                                                                                            ' it, so the arc passes through the centre's height.
                                                                                            Elevation = ark.Center.Z
                                                                                            LoopZLevel = True
                                                                                        ElseIf ark.EndPoint.Z > ark.Center.Z And ark.StartPoint.Z < ark.Center.Z Then
                                                                                            ' The mirror case: the end is above the centre and
                                                                                            ' the start is below it.
                                                                                            Elevation = ark.Center.Z
                                                                                            LoopZLevel = True
                                                                                        End If
                                                                                        If LoopZLevel = True Then
                                                                                            ' The flag is reset so that, from here on, True
                                                                                            ' means a level within 0.01 Units is already stored.
                                                                                            LoopZLevel = False
                                                                                            ' The same de-duplication pattern appears for every
                                                                                            ' kind of edge. A new level is skipped if one
                                                                                            ' already lies within 0.01 Units of it, so with
                                                                                            ' Units 1, 350.005 is dropped when 350 exists.
                                                                                            If Not IsNothing(_ZSliceLevels) Then
                                                                                                ' The scan is linear over all stored levels and
                                                                                                ' stops at the first level within tolerance.
                                                                                                For Each Level As Double In _ZSliceLevels
                                                                                                    If Math.Abs(Level - Elevation) < (0.01 * Units) Then
                                                                                                        LoopZLevel = True
                                                                                                        Exit For
                                                                                                    End If
                                                                                                Next
                                                                                            Else
                                                                                                ' The field stays Nothing until the first level is
                                                                                                ' proposed. With a new empty collection the
                                                                                                ' duplicate check finds nothing, and the level goes
                                                                                                ' straight to the range check.
                                                                                                _ZSliceLevels = New Collection
                                                                                            End If
                                                                                            If LoopZLevel = False Then
                                                                                                ' Only levels strictly inside the solid are kept.
                                                                                                ' With Z extents 0 to 720 and Units 1, a level must
                                                                                                ' lie between 0.01 and 719.99.
                                                                                                If Elevation > MinPoint.Z + (0.01 * Units) And Elevation < MaxPoint.Z - (0.01 * Units) Then
                                                                                                    ' Levels are added without a key. The collection
                                                                                                    ' keeps them in insertion order and, like any VB
                                                                                                    ' Collection, is indexed from 1.
                                                                                                    _ZSliceLevels.Add(Elevation)
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End Using
                                                                        ElseIf extcurve.IsEllipticalArc Then
                                                                            ' Reached when the edge is not a circular arc but
                                                                            ' IsEllipticalArc is true, so its native curve is
                                                                            ' read as an EllipticalArc3d.
                                                                            Using ark As EllipticalArc3d = extcurve.NativeCurve
                                                                                ' A closed ellipse is skipped, and found keeps its
                                                                                ' earlier value.
                                                                                If ark.IsClosed() = False Then
                                                                                    ' Elliptical arcs use the same rule as circular
                                                                                    ' arcs, tested on the minor radius.
                                                                                    If ark.MinorRadius > (Math.Abs(BoundBlock.GetMaximumPoint.Z - BoundBlock.GetMinimumPoint.Z) * 2) Then
                                                                                        found = False
                                                                                    Else
                                                                                        ' Passing the minor-radius test marks the edge as
                                                                                        ' rounded. The level rules below match the
                                                                                        ' circular-arc case, using the ellipse's centre.
                                                                                        found = True
                                                                                        Dim LoopZLevel As Boolean = False
                                                                                        Dim Elevation As Double
                                                                                        ' The same centre-height and crossing tests as for
                                                                                        ' circular arcs. Only the ellipse's centre Z and its
                                                                                        ' end points are read.
                                                                                        If Math.Abs(ark.Center.Z - ark.StartPoint.Z) < (0.1 * Units) Or Math.Abs(ark.Center.Z - ark.EndPoint.Z) < (0.1 * Units) Then
                                                                                            Elevation = ark.Center.Z
                                                                                            LoopZLevel = True
                                                                                        ElseIf ark.StartPoint.Z > ark.Center.Z And ark.EndPoint.Z < ark.Center.Z Then
                                                                                            Elevation = ark.Center.Z
                                                                                            LoopZLevel = True
                                                                                        ElseIf ark.EndPoint.Z > ark.Center.Z And ark.StartPoint.Z < ark.Center.Z Then
                                                                                            Elevation = ark.Center.Z
                                                                                            LoopZLevel = True
                                                                                        End If
                                                                                        If LoopZLevel = True Then
                                                                                            LoopZLevel = False
                                                                                            If Not IsNothing(_ZSliceLevels) Then
                                                                                                For Each Level As Double In _ZSliceLevels
                                                                                                    If Math.Abs(Level - Elevation) < (0.01 * Units) Then
                                                                                                        LoopZLevel = True
                                                                                                        Exit For
                                                                                                    End If
                                                                                                Next
                                                                                            Else
                                                                                                _ZSliceLevels = New Collection
                                                                                            End If
                                                                                            If LoopZLevel = False Then
                                                                                                ' The same strict-inside range test, against the
                                                                                                ' extents read at the start of the pass.
                                                                                                If Elevation > MinPoint.Z + (0.01 * Units) And Elevation < MaxPoint.Z - (0.01 * Units) Then
                                                                                                    _ZSliceLevels.Add(Elevation)
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End Using

                                                                        Else
                                                                            ' An edge that is neither a circular nor an
                                                                            ' elliptical arc is tested for roundness only if it
                                                                            ' is a NURBS curve. Any other curve sets found to
                                                                            ' False, but its end heights are still recorded
                                                                            ' below.
                                                                            If extcurve.IsNurbCurve Then
                                                                                Dim diff As Double = Math.Abs(curve2.StartPoint.Z - curve2.EndPoint.Z)
                                                                                ' The definition data below is read from the edge's
                                                                                ' native spline, not from the NURBS conversion made
                                                                                ' earlier.
                                                                                curveAsNurb = extcurve.NativeCurve
                                                                                Dim spl As Spline
                                                                                Dim nurbData1 As NurbCurve3dData
                                                                                Dim colKnots As KnotCollection
                                                                                Dim doubleCol As New Autodesk.AutoCAD.Geometry.DoubleCollection
                                                                                ' DefinitionData supplies the degree, the rational
                                                                                ' and periodic flags, the control points, the knots
                                                                                ' and the weights. All of them are passed to the
                                                                                ' Spline constructor.
                                                                                nurbData1 = curveAsNurb.DefinitionData
                                                                                ' The knots arrive as a KnotCollection. They are
                                                                                ' copied value by value into a DoubleCollection,
                                                                                ' which is the knot argument type the Spline
                                                                                ' constructor takes.
                                                                                colKnots = nurbData1.Knots
                                                                                doubleCol.Clear()
                                                                                Using colKnots
                                                                                    For Each knot As Object In colKnots
                                                                                        doubleCol.Add(CDbl(knot))
                                                                                    Next
                                                                                End Using
                                                                                ' The spline is rebuilt from the edge's degree,
                                                                                ' control points, knots and weights so that it can be
                                                                                ' turned into a polyline and measured.
                                                                                spl = New Spline(nurbData1.Degree, nurbData1.Rational, curveAsNurb.IsClosed(), nurbData1.Periodic, nurbData1.ControlPoints, doubleCol, nurbData1.Weights, 0.0, 0.0)
                                                                                Using spl
                                                                                Dim Poly3d As Polyline3d = Nothing
                                                                                ' If the conversion throws, or its result is not a
                                                                                ' Polyline3d, Poly3d stays Nothing and the edge
                                                                                ' counts as not rounded.
                                                                                Try
                                                                                    Poly3d = Nothing
                                                                                    ' The spline is converted to a polyline entity. The
                                                                                    ' kind of polyline returned depends on the spline,
                                                                                    ' so the cast that follows can yield Nothing.
                                                                                    Dim TempPoly As Curve = spl.ToPolylineWithPrecision(0)
                                                                                    TempPoly.ColorIndex = 2
                                                                                    Poly3d = TryCast(TempPoly, Polyline3d)
                                                                                    ' A result that is not a Polyline3d is not kept
                                                                                    ' anywhere, so it is disposed here. A Polyline3d
                                                                                    ' result is disposed by the Using block below.
                                                                                    If Poly3d Is Nothing Then TempPoly.Dispose()
                                                                                Catch ex As Exception

                                                                                End Try
                                                                                ' A VB Using block accepts Nothing and then disposes
                                                                                ' nothing, so this block also runs when the
                                                                                ' conversion failed.
                                                                                Using Poly3d
                                                                                If Poly3d IsNot Nothing Then
                                                                                    Dim StartPt As Point3d = Poly3d.StartPoint
                                                                                    ' The middle point is measured by length along the
                                                                                    ' polyline, not by parameter. For a polyline 40 long
                                                                                    ' it is the point 20 along the path.
                                                                                    Dim MidPt As Point3d = Poly3d.GetPointAtDist(Poly3d.Length / 2)
                                                                                    Dim EndPt As Point3d = Poly3d.EndPoint
                                                                                    ' An arc is fitted through the start point, the
                                                                                    ' point at half the length, and the end point. The
                                                                                    ' spline counts as rounded only if the polyline
                                                                                    ' stays close to this arc.
                                                                                    Dim ark As New CircularArc3d(StartPt, MidPt, EndPt)
                                                                                    ' The sample points are spread along the fitted arc,
                                                                                    ' and each one is checked against the polyline
                                                                                    ' below.
                                                                                    Dim SampledPts As PointOnCurve3d() = ark.GetSamplePoints(20)

                                                                                    Dim AllPointsOn As Boolean = True
                                                                                    ' found is set True before sampling and cleared by
                                                                                    ' the first sample that strays too far. A spline
                                                                                    ' that fits therefore leaves found True.
                                                                                    found = True
                                                                                    Dim ClosePt As Point3d
                                                                                    ' Each sample is compared with its nearest point on
                                                                                    ' the polyline, and the loop stops at the first
                                                                                    ' miss.
                                                                                    For Each PtOnCurve2 As PointOnCurve3d In SampledPts
                                                                                        ' The closest point is taken on the polyline itself,
                                                                                        ' without extending it, so samples beyond its ends
                                                                                        ' are measured to the endpoints.
                                                                                        ClosePt = Poly3d.GetClosestPointTo(PtOnCurve2.Point, False)
                                                                                        ' A single sample more than 0.01 Units from the
                                                                                        ' polyline rejects the whole curve.
                                                                                        If PtOnCurve2.Point.DistanceTo(ClosePt) > (0.01 * Units) Then
                                                                                            found = False
                                                                                            AllPointsOn = False
                                                                                            Exit For
                                                                                        End If
                                                                                    Next
                                                                                    ' Only a spline that fits the arc proposes its lower
                                                                                    ' end as a level here. Both of its end heights are
                                                                                    ' still recorded after this branch, whatever the
                                                                                    ' outcome.
                                                                                    If AllPointsOn = True Then
                                                                                        Dim Elevation As Double
                                                                                        ' A curve that matches the arc records the height of
                                                                                        ' its lower endpoint.
                                                                                        If curve2.StartPoint.Z < curve2.EndPoint.Z Then
                                                                                            Elevation = curve2.StartPoint.Z
                                                                                        Else
                                                                                            Elevation = curve2.EndPoint.Z
                                                                                        End If
                                                                                        ' The flag starts True only so that the block below
                                                                                        ' is entered. It is then reset and reused as the
                                                                                        ' duplicate marker, as in the arc cases.
                                                                                        Dim LoopZLevel As Boolean = True
                                                                                        If LoopZLevel = True Then
                                                                                            LoopZLevel = False
                                                                                            If Not IsNothing(_ZSliceLevels) Then
                                                                                                For Each Level As Double In _ZSliceLevels
                                                                                                    If Math.Abs(Level - Elevation) < (0.01 * Units) Then
                                                                                                        LoopZLevel = True
                                                                                                        Exit For
                                                                                                    End If
                                                                                                Next
                                                                                            Else
                                                                                                _ZSliceLevels = New Collection
                                                                                            End If
                                                                                            If LoopZLevel = False Then
                                                                                                ' The same strict-inside range test as for the arc
                                                                                                ' levels.
                                                                                                If Elevation > MinPoint.Z + (0.01 * Units) And Elevation < MaxPoint.Z - (0.01 * Units) Then
                                                                                                    _ZSliceLevels.Add(Elevation)
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                Else
                                                                                    ' A spline that could not be turned into a
                                                                                    ' Polyline3d counts as not rounded. Its end heights
                                                                                    ' are still recorded below.
                                                                                    found = False
                                                                                End If
                                                                                End Using
                                                                                End Using
                                                                            Else
                                                                                found = False
                                                                            End If
                                                                            ' Every edge that reaches this point adds both end
                                                                            ' heights, whether or not it passed the roundness
                                                                            ' test. For a NURBS edge these come from its native
                                                                            ' curve.
                                                                            Dim LoopZLevel13 As Boolean = False
                                                                            ' Each end height gets its own duplicate and range
                                                                            ' check. With Units 1 and extents 0 to 720, an edge
                                                                            ' rising from 100 to 140 adds both 100 and 140 if no
                                                                            ' stored level lies within 0.01 of either.
                                                                            Dim Elevation3 As Double = curveAsNurb.StartPoint.Z
                                                                            If Not IsNothing(_ZSliceLevels) Then
                                                                                For Each Level9 As Double In _ZSliceLevels
                                                                                    If Math.Abs(Level9 - Elevation3) < (0.01 * Units) Then
                                                                                        LoopZLevel13 = True
                                                                                        Exit For
                                                                                    End If
                                                                                Next
                                                                            Else
                                                                                _ZSliceLevels = New Collection
                                                                            End If
                                                                            If LoopZLevel13 = False Then
                                                                                If Elevation3 > MinPoint.Z + (0.01 * Units) And Elevation3 < MaxPoint.Z - (0.01 * Units) Then
                                                                                    _ZSliceLevels.Add(Elevation3)
                                                                                End If
                                                                            End If


                                                                            Dim LoopZLevel14 As Boolean = False
                                                                            ' The end height goes through the same check. The
                                                                            ' start height just added can block it when the two
                                                                            ' ends lie within 0.01 Units of each other.
                                                                            Dim Elevation4 As Double = curveAsNurb.EndPoint.Z
                                                                            If Not IsNothing(_ZSliceLevels) Then
                                                                                For Each Level11 As Double In _ZSliceLevels
                                                                                    If Math.Abs(Level11 - Elevation4) < (0.01 * Units) Then
                                                                                        LoopZLevel14 = True
                                                                                        Exit For
                                                                                    End If
                                                                                Next
                                                                            Else
                                                                                _ZSliceLevels = New Collection
                                                                            End If
                                                                            If LoopZLevel14 = False Then
                                                                                If Elevation4 > MinPoint.Z + (0.01 * Units) And Elevation4 < MaxPoint.Z - (0.01 * Units) Then
                                                                                    _ZSliceLevels.Add(Elevation4)
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End Using
                                                                End If
                                                            End Using
                                                        End If
                                                        ' Straight edges are handled here. A curved edge
                                                        ' never enters, because this check and the earlier
                                                        ' one split on the same Degree value.
                                                        If Degree = 1 Then
                                                            Using curve2 As Curve3d = curveAsNurb
                                                                ' Here the end-point distance is scaled by Units,
                                                                ' while the curved-edge branch compares against a
                                                                ' plain 0.01.
                                                                If curve2.StartPoint.DistanceTo(curve2.EndPoint) > (0.01 * Units) And loop_.Edges.Count > 2 Then
                                                                    ' A straight edge is judged by the faces on either
                                                                    ' side of it, reached through the loops that share
                                                                    ' the edge.
                                                                    For Each topLoop As BoundaryLoop In brepEdge.Loops
                                                                        Using topLoop
                                                                            ' topLoop.Face is the face that owns the loop. For
                                                                            ' an edge between two faces, both faces are tested,
                                                                            ' including the face the outer walk is currently on.
                                                                            Using fac2 As Autodesk.AutoCAD.BoundaryRepresentation.Face = topLoop.Face
                                                                                ' Surf is the face's surface, used to evaluate the
                                                                                ' normal. The clone below serves only to ask whether
                                                                                ' that surface is planar.
                                                                                Dim Surf As Autodesk.AutoCAD.Geometry.Surface = fac2.Surface
                                                                                Dim FaceNormal As Vector3d
                                                                                Using clonedSurface As ExternalBoundedSurface = fac2.Surface.Clone()
                                                                                    ' Only curved surfaces are evaluated. A cylinder
                                                                                    ' with a vertical axis has a horizontal normal with
                                                                                    ' Z of 0, so it fails the slope band below, while a
                                                                                    ' cone's tilted normal can pass.
                                                                                    If clonedSurface.IsPlane = False Then
                                                                                        Using Surf
                                                                                            ' GetEnvelope returns the parameter intervals, U
                                                                                            ' first and then V.
                                                                                            Dim envelope As Interval() = Surf.GetEnvelope()
                                                                                            ' The normal is taken once, at the middle of the
                                                                                            ' surface's parameter range. For example, U from 0
                                                                                            ' to 10 and V from -2 to 2 give the sample point (5,
                                                                                            ' 0).
                                                                                            Dim MeanU As Double = envelope(0).LowerBound + (envelope(0).Length / 2)
                                                                                            Dim MeanV As Double = envelope(1).LowerBound + (envelope(1).Length / 2)
                                                                                            Dim pt3d As New Point2d(MeanU, MeanV)
                                                                                            ' PointOnSurface evaluates the surface at the
                                                                                            ' mid-parameter point. GetNormal returns the surface
                                                                                            ' normal there, before the face's orientation is
                                                                                            ' taken into account.
                                                                                            Using pts As New PointOnSurface(Surf, pt3d)
                                                                                                FaceNormal = pts.GetNormal(pt3d)
                                                                                            End Using
                                                                                        End Using
                                                                                    Else
                                                                                        ' Planar faces get a vertical normal here, so they
                                                                                        ' never pass the slope test below. In this pass only
                                                                                        ' curved faces can mark a straight edge as sloped.
                                                                                        FaceNormal = New Vector3d(0, 0, 1)
                                                                                    End If
                                                                                End Using
                                                                                ' When the face is not oriented to its surface, its
                                                                                ' outward normal points opposite the surface normal,
                                                                                ' so the vector is flipped before its Z sign is
                                                                                ' read.
                                                                                If fac2.IsOrientToSurface = False Then
                                                                                    FaceNormal = FaceNormal.Negate
                                                                                End If
                                                                                ' A Z component between 0.1 and 0.9 means the face
                                                                                ' is tilted roughly 26 to 84 degrees from
                                                                                ' horizontal.
                                                                                If Math.Abs(FaceNormal.Z) > 0.1 And Math.Abs(FaceNormal.Z) < 0.9 Then
                                                                                    ' A sloped straight edge records a level but does
                                                                                    ' not count as rounded.
                                                                                    found = False
                                                                                    ' Elevation comes from the edge's bounding box, not
                                                                                    ' from the face.
                                                                                    Dim Elevation As Double
                                                                                    ' If the face points upward, the level is taken at
                                                                                    ' the bottom of the edge. If it points downward, the
                                                                                    ' level is taken at the top.
                                                                                    If FaceNormal.Z > 0 Then
                                                                                        ' For an edge spanning Z 100 to 300, an
                                                                                        ' upward-facing face gives the level 100 and a
                                                                                        ' downward-facing face gives 300.
                                                                                        Elevation = BoundBlock.GetMinimumPoint.Z
                                                                                    Else
                                                                                        Elevation = BoundBlock.GetMaximumPoint.Z
                                                                                    End If
                                                                                    ' The same duplicate and strict-range checks as for
                                                                                    ' curved edges, applied to the edge's low or high Z.
                                                                                    Dim LoopZLevel9 As Boolean = False
                                                                                    If Not IsNothing(_ZSliceLevels) Then
                                                                                        For Each Level6 As Double In _ZSliceLevels
                                                                                            If Math.Abs(Level6 - Elevation) < (0.01 * Units) Then
                                                                                                LoopZLevel9 = True
                                                                                                Exit For
                                                                                            End If
                                                                                        Next
                                                                                    Else
                                                                                        _ZSliceLevels = New Collection
                                                                                    End If
                                                                                    If LoopZLevel9 = False Then
                                                                                        If Elevation > MinPoint.Z + (0.01 * Units) And Elevation < MaxPoint.Z - (0.01 * Units) Then
                                                                                            _ZSliceLevels.Add(Elevation)
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End Using
                                                                        End Using
                                                                    Next
                                                                End If
                                                            End Using

                                                        End If
                                                    End Using
                                                End If
                                            End Using
                                        Next
                                    End If
                                End Using
                            Next
                        End Using
                    End Using
                Next
            End Using
        Catch ex As Exception
            ' Any exception ends the walk with False. Levels added before the exception are kept.
            found = False
        End Try
        ' This point is also reached after an exception in the first pass, so levels recorded
        ' before the exception can still make the result True.
        If found = False Then
            ' The field is still Nothing if no level has been proposed in this call or in any
            ' earlier one.
            If Not IsNothing(_ZSliceLevels) Then
                ' With panel suppression on, any recorded slice level is enough to report the part
                ' as rounded.
                If _ZSliceLevels.Count > 0 And Settings.SuppressPanels = True Then
                    ' With SuppressPanels on, a single sloped straight edge that recorded a level
                    ' turns found True here, even though that edge set found to False.
                    found = True
                End If
            End If
        End If

        ' The second pass runs only when the first pass found nothing. It can add a level but
        ' never changes the return value.
        If found = False Then
            ' LoopMid holds the level proposed by each matching face. Its value is the same for
            ' every face, because it depends only on MaxZ and MinZ.
            Dim LoopMid As Double
            ' A fresh Brep is built for the second pass, since the first one was disposed at the
            ' end of its Using block.
            Dim solidBrep As Brep = New Brep(solt)
            Using solidBrep
                For Each fac As Autodesk.AutoCAD.BoundaryRepresentation.Face In solidBrep.Faces
                    Using fac
                        Using faceNurb As Autodesk.AutoCAD.Geometry.NurbSurface = fac.GetSurfaceAsNurb()
                            ' Same loop walk and Z-span filter as the first pass. Here only the
                            ' face's slope is examined, not its edges.
                            For Each loop_ As BoundaryLoop In fac.Loops

                                Using loop_

                                    Dim Success As Boolean = True
                                    Try
                                        SupportFunctions.GetMinMaxOfLoop(loop_, MinPt, MaxPt)
                                    Catch ex As Exception
                                        ' A loop whose bounds cannot be read is skipped, as in the
                                        ' first pass.
                                        Success = False
                                    End Try
                                    If Success = True And (Math.Abs(MaxPt.Z - MinPt.Z) > (0.01 * Units)) Then
                                        ' The surface is used twice: read directly to evaluate the
                                        ' normal, and cloned to ask whether it is planar.
                                        Dim surf As Autodesk.AutoCAD.Geometry.Surface = fac.Surface
                                        Using clonedSurface As ExternalBoundedSurface = fac.Surface.Clone()
                                            ' Only planar faces whose loop rises between 0.01 and
                                            ' 0.1 Units in Z qualify, meaning sloped faces that
                                            ' are very narrow in height.
                                            If clonedSurface.IsPlane = True AndAlso Math.Abs(MaxPt.Z - MinPt.Z) < (0.1 * Units) Then
                                                Dim FaceNormal As Vector3d
                                                Using surf
                                                    ' The same mid-parameter normal as in the first
                                                    ' pass. For a plane the normal is the same
                                                    ' everywhere, so the chosen point does not affect
                                                    ' the result.
                                                    Dim envelope As Interval() = surf.GetEnvelope()
                                                    Dim MeanU As Double = envelope(0).LowerBound + (envelope(0).Length / 2)
                                                    Dim MeanV As Double = envelope(1).LowerBound + (envelope(1).Length / 2)
                                                    Dim pt3d As New Point2d(MeanU, MeanV)
                                                    Using pts As New PointOnSurface(surf, pt3d)
                                                        FaceNormal = pts.GetNormal(pt3d)
                                                    End Using
                                                End Using
                                                ' The normal is flipped when the face is not
                                                ' oriented to its surface, just as in the first
                                                ' pass.
                                                If fac.IsOrientToSurface = False Then
                                                    FaceNormal = FaceNormal.Negate
                                                End If
                                                ' The same 0.1 to 0.9 band on the normal's Z value
                                                ' that the first pass applies to straight edges.
                                                If Math.Abs(FaceNormal.Z) > 0.1 And Math.Abs(FaceNormal.Z) < 0.9 Then
                                                    ' The level depends only on MaxZ and MinZ, not on
                                                    ' the face, so every matching face proposes the same
                                                    ' height. For example, MaxZ 720 and MinZ 20 give
                                                    ' 710.
                                                    LoopMid = MaxZ - System.Math.Abs(MinZ / 2)
                                                    Dim LoopZLevel8 As Boolean = False
                                                    If Not IsNothing(_ZSliceLevels) Then
                                                        For Each Level5 As Double In _ZSliceLevels
                                                            ' Every stored level is compared against the new
                                                            ' one; a single match is enough to skip it.
                                                            If Math.Abs(Level5 - LoopMid) < (0.01 * Units) Then
                                                                LoopZLevel8 = True
                                                            End If
                                                        Next
                                                    Else
                                                        ' The collection is created here if no level has
                                                        ' been stored yet, so the check below adds LoopMid.
                                                        _ZSliceLevels = New Collection
                                                    End If
                                                    If LoopZLevel8 = False Then
                                                        ' Unlike in the first pass, this level is not
                                                        ' limited to the solid's extents before it is added.
                                                        _ZSliceLevels.Add(LoopMid)
                                                    End If
                                                End If
                                            End If
                                        End Using
                                    End If
                                End Using
                            Next
                        End Using
                    End Using
                Next
            End Using
        End If
        ' Any levels recorded in _ZSliceLevels stay there, whichever value is returned.
        Return found
    End Function
End Class
