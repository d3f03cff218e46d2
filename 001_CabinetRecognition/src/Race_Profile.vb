''' <summary>
''' Recognizes a groove ("race") profile with horizontal holes in a 3D solid and draws it as 2D
''' entities through the AutoCAD context. CreateRaceProfileWHolesFeature builds a Brep and
''' AnalyzeFaces sorts its faces into horizontal faces keyed by Z and horizontal-axis cylinders
''' keyed by origin, keeping only cylinders whose axis passes through a circle edge of a two-edge
''' face. CreateGrooveFeature cuts the outlines of the highest multi-face level at edges of length
''' 10, stitches the kept pieces and draws the four sides of their bounding box on RACE_HORI and
''' RACE_VERT layers. CreateHorizontalHoles then adds one thick circle per distinct radius per
''' cylinder origin. Completed is set only when both steps create something.
''' </summary>
<AlgorithmCode("HMIPM")>
Public Class Race_Profile
    Implements IFeatureAlgorithm

    ''' <summary>
    ''' Set once by the constructor; every circle and segment the class creates is handed to it
    ''' through AddEntity.
    ''' </summary>
    Private ReadOnly _acad As AutoCADContext

    Sub New(acad As AutoCADContext)
        _acad = acad
    End Sub

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Race Profile"
        End Get
    End Property

    ''' <summary>
    ''' Completed is passed to a ByRef parameter, so a True set by the creation step is written back
    ''' to the context.
    ''' </summary>
    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        ' Feature detection/creation logic goes here
        Me.CreateRaceProfileWHolesFeature(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.PartExtents, ctx.Mat, ctx.Completed)
    End Sub

    ''' <summary>
    ''' The algorithm runs only for contexts flagged as a groove that are not yet marked completed.
    ''' </summary>
    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        ' Precondition checks go here
        Return Not ctx.Completed AndAlso ctx.IsGroove
    End Function

    Private Sub CreateRaceProfileWHolesFeature(ByRef solt As Autodesk.AutoCAD.DatabaseServices.Solid3d, topZ As Double,
                                                botZ As Double, maxPt As Autodesk.AutoCAD.Geometry.Point3d,
                                                minPt As Autodesk.AutoCAD.Geometry.Point3d, solextents As Autodesk.AutoCAD.DatabaseServices.Extents3d,
                                                mat As Autodesk.AutoCAD.Geometry.Matrix3d, ByRef completed As Boolean)
        Dim flatFaces As New Dictionary(Of Double, List(Of Integer))
        Dim curvedFaces As New Dictionary(Of Autodesk.AutoCAD.Geometry.Point3d, List(Of Integer))
        Dim holeFaceIndex As New List(Of Integer)
        ' tol becomes 10^-(Decs-1): with Decs = 3 the loop runs twice and tol = 0.01; with Decs of
        ' 1 or less it stays 1. Callers multiply it by Settings.Units.
        Dim tol As Double = 1
        For i As Integer = 1 To Settings.Decs - 1
            tol *= 0.1
        Next
        ' XY centre of the part extents at Z = 0; CreateGrooveFeature keeps, per face, the cut
        ' piece whose ends lie nearest this point.
        Dim midpt As Autodesk.AutoCAD.Geometry.Point3d = New Autodesk.AutoCAD.Geometry.Point3d(solextents.MinPoint.X + (solextents.MaxPoint.X - solextents.MinPoint.X) / 2, solextents.MinPoint.Y + (solextents.MaxPoint.Y - solextents.MinPoint.Y) / 2, 0)
        Dim maxRadius As Double
        ' Face indices stored by AnalyzeFaces refer to this Brep, so it stays alive until both
        ' groove and holes are drawn.
        Dim brep As New Autodesk.AutoCAD.BoundaryRepresentation.Brep(solt)
        Using brep
            AnalyzeFaces(brep, flatFaces, curvedFaces, tol, maxRadius)

            ' The And needs both parts: the method stops only when there is no matched hole
            ' cylinder and the number of distinct flat Z levels is not 9; either one alone lets
            ' the groove step run.
            If flatFaces.Count <> 9 And Not curvedFaces.Count > 0 Then Exit Sub
            ' Holes are tried only after the groove succeeds, and completed stays False if no hole
            ' is drawn, although the groove segments are already added.
            If CreateGrooveFeature(brep, flatFaces, tol, mat, midpt, maxRadius) Then
                If CreateHorizontalHoles(brep, curvedFaces, mat) Then
                    completed = True
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Each origin group of cylinder faces is processed in turn; radii is cleared per group, so
    ''' duplicate radii are skipped only within one origin, not across origins.
    ''' </summary>
    Private Function CreateHorizontalHoles(brp As Autodesk.AutoCAD.BoundaryRepresentation.Brep,
                                       curvedFaces As Dictionary(Of Autodesk.AutoCAD.Geometry.Point3d, List(Of Integer)),
                                       mat As Autodesk.AutoCAD.Geometry.Matrix3d) As Boolean

        Dim radii As New List(Of Double)
        Dim created As Boolean = False

        For Each entry In curvedFaces
            radii.Clear()

            For Each fcIdx As Integer In entry.Value

                Dim fc = brp.Faces(fcIdx)
                Using fc

                    ' AnalyzeFaces only keeps faces whose external surface reports IsCylinder,
                    ' which is what lets this double cast succeed.
                    Dim cyl = DirectCast(DirectCast(fc.Surface, Autodesk.AutoCAD.Geometry.ExternalBoundedSurface).BaseSurface, Autodesk.AutoCAD.Geometry.Cylinder)
                    Dim origin = cyl.Origin
                    Dim normal = cyl.AxisOfSymmetry.GetNormal()

                    ' Both bounding-box corners are measured as signed distances from the cylinder
                    ' origin along the unit axis, giving how far the face reaches on each side of
                    ' the origin.
                    Dim d1 = DepthAlongNormal(origin, fc.BoundBlock.GetMaximumPoint(), normal)
                    Dim d2 = DepthAlongNormal(origin, fc.BoundBlock.GetMinimumPoint(), normal)

                    ' The corner reaching farther wins with its sign: d1 = 5, d2 = -1 gives depth
                    ' 5; d1 = 0.5, d2 = -3 gives -3.
                    Dim depth = If(Math.Abs(d1) > Math.Abs(d2), d1, d2)

                    ' With a positive depth the normal is flipped, and the negative thickness then
                    ' extrudes against the flipped normal, back along the original axis; either
                    ' way the circle runs from the origin toward the face.
                    If depth > 0 Then
                        normal = normal.Negate()
                    End If

                    ' Avoid duplicate holes
                    If Not radii.Contains(cyl.Radius) Then
                        ' Radii are compared exactly, so values differing only by rounding count
                        ' as different holes.
                        Dim hole = New Autodesk.AutoCAD.DatabaseServices.Circle(origin, normal, cyl.Radius)
                        hole.Thickness = -Math.Abs(depth)
                        ' Depth is taken before the transform, so the layer name carries the
                        ' local-space depth while the circle itself is moved by mat.
                        hole.TransformBy(mat)
                        ' Layer reads Hole, direction, diameter and depth joined by underscores;
                        ' the direction uses the untransformed normal, and the diameter is
                        ' formatted without digit grouping.
                        Dim layer As String = "Hole" & GetDirection(normal, hole.Center) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(hole.Diameter), Settings.Decs, , , TriState.False) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(depth)), Settings.Decs)
                        _acad.AddEntity(hole, layer, False)
                        radii.Add(cyl.Radius)
                        created = True
                    End If
                End Using

            Next

        Next

        ' True when at least one circle was added in any group.
        Return created
    End Function

    Private Function CreateGrooveFeature(brp As Autodesk.AutoCAD.BoundaryRepresentation.Brep, flatFaces As Dictionary(Of Double, List(Of Integer)), tol As Double, mat As Autodesk.AutoCAD.Geometry.Matrix3d, midpt As Autodesk.AutoCAD.Geometry.Point3d, MaxRadius As Double) As Boolean
        Dim fc As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim lp As Autodesk.AutoCAD.BoundaryRepresentation.BoundaryLoop
        Dim ed As Autodesk.AutoCAD.BoundaryRepresentation.Edge

        Dim depth As Double
        Dim fcnorm As Autodesk.AutoCAD.Geometry.Vector3d
        Dim topface As Autodesk.AutoCAD.DatabaseServices.Entity = Nothing
        Dim topPoly As Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim fcplane As Autodesk.AutoCAD.Geometry.Plane = Nothing
        Dim minPt As New Autodesk.AutoCAD.Geometry.Point3d
        ' Edges of this length, within tol * Units, mark the points where each top-face outline is
        ' cut.
        Dim maxlength As Double = 10

        Dim created As Boolean = False
        Dim sortedFaces = flatFaces.OrderByDescending(Function(kvp) kvp.Key).ToList()
        ' Only Z levels holding more than two faces count; sorted descending, the first is the
        ' highest and the last the lowest. Levels 18 (four faces) and 0 (three faces) give height
        ' 18.
        Dim planlist = flatFaces.Where(Function(kvp) kvp.Value.Count > 2) _
                .OrderByDescending(Function(kvp) kvp.Key).ToList()
        ' Without any such level there is nothing to cut and no groove is created.
        If planlist.Count = 0 Then Return False
        Dim height As Double = Math.Abs(planlist.First.Key - planlist.Last.Key)
        Dim stitchedPolys As New List(Of Autodesk.AutoCAD.DatabaseServices.Polyline)
        For Each itm As Integer In planlist.First.Value

            fc = brp.Faces(itm)
            Using fc
                ' Only the first loop of each face is converted to an outline.
                lp = fc.Loops(0)

                Using lp
                    minPt = fc.BoundBlock.GetMinimumPoint
                    fcnorm = New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, 1)
                    ' A Z-normal plane through the face's minimum corner is the plane the loop
                    ' curves are converted on.
                    fcplane = New Autodesk.AutoCAD.Geometry.Plane(minPt, fcnorm)

                    Dim polyLoop = New Collection
                    Dim samelengthedges As New List(Of Autodesk.AutoCAD.Geometry.Point3d)

                    Try
                        For Each ed In lp.Edges
                            Using ed
                                ' Each edge matching maxlength adds both endpoints, so every
                                ' matched edge contributes two cut points.
                                If Math.Abs(ed.GetPerimeterLength - maxlength) < tol * Settings.Units Then
                                    samelengthedges.Add(ed.Vertex1.Point)
                                    samelengthedges.Add(ed.Vertex2.Point)
                                End If

                                ' The edge curve is disposed when its Using ends, so a clone is
                                ' kept for conversion; degenerate curves are skipped.
                                Using cv = ed.Curve
                                    If IsNothing(cv) = False Then

                                        Dim degenerate As Autodesk.AutoCAD.Geometry.Entity3d = cv
                                        If cv.IsDegenerate(degenerate) = False Then
                                            polyLoop.Add(cv.Clone)
                                        End If

                                    End If
                                End Using
                            End Using
                        Next

                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        ' A Brep exception while walking edges ends the walk; curves collected so
                        ' far are still converted.
                        Exit Try
                    End Try

                    topface = SupportFunctions.ConvertLoopToEntity(polyLoop, fcplane, False)
                    fcplane.Dispose()
                    ' The cast requires ConvertLoopToEntity to return a Polyline for this loop.
                    topPoly = DirectCast(topface, Autodesk.AutoCAD.DatabaseServices.Polyline)

                    ' The cloned curves are no longer needed once the outline exists.
                    For Each crv As Object In polyLoop
                        DirectCast(crv, Autodesk.AutoCAD.Geometry.Curve3d).Dispose()
                    Next

                    ' More than two points means at least two matched edges, since each one adds a
                    ' pair.
                    If samelengthedges.Count > 2 Then

                        ' Moves the outline's start to the point a quarter of its length along
                        ' before cutting.
                        SupportFunctions.NewStartPoint(topPoly, DirectCast(topPoly, Autodesk.AutoCAD.DatabaseServices.Curve).GetPointAtDist(topPoly.Length / 4))

                        Dim ptcol As New Autodesk.AutoCAD.Geometry.Point3dCollection
                        Dim projectedsamelengthedges As New List(Of Autodesk.AutoCAD.Geometry.Point3d)
                        ' Brep vertices are snapped onto the outline because GetParameterAtPoint
                        ' expects a point on the curve.
                        For Each pt In samelengthedges
                            projectedsamelengthedges.Add(DirectCast(topPoly, Autodesk.AutoCAD.DatabaseServices.Curve).GetClosestPointTo(pt, False))
                        Next
                        samelengthedges = projectedsamelengthedges
                        ' Points are ordered by curve parameter so the cut collection follows the
                        ' polyline's direction.
                        Dim points = samelengthedges _
                                .Select(Function(p) New With {
                                    .Pt = p,
                                    .Param = DirectCast(topPoly, Autodesk.AutoCAD.DatabaseServices.Curve).GetParameterAtPoint(p)
                                }).OrderBy(Function(x) x.Param).ToList()
                        For Each item In points
                            ptcol.Add(item.Pt)
                        Next

                        ' Splitting yields the pieces between consecutive cut points, including
                        ' the matched short edges themselves.
                        Dim cSegments = DirectCast(topPoly, Autodesk.AutoCAD.DatabaseServices.Curve).GetSplitCurves(ptcol)
                        Dim polylines = cSegments.OfType(Of Autodesk.AutoCAD.DatabaseServices.Polyline)()
                        ' Only pieces longer than maxlength by more than tol * Units survive,
                        ' which drops the length-10 edges: with tol * Units = 0.01 a 10.005 piece
                        ' is dropped and a 10.5 piece kept.
                        Dim longPolylines = polylines.Where(Function(p) p.Length - maxlength > tol * Settings.Units).ToList()
                        ' Ranks pieces by the summed distance of both ends to midpt and takes the
                        ' smallest.
                        Dim closestLongPolyline = longPolylines.OrderBy(Function(p)
                                                                            Dim startPt = DirectCast(p, Autodesk.AutoCAD.DatabaseServices.Curve).StartPoint
                                                                            Dim endPt = DirectCast(p, Autodesk.AutoCAD.DatabaseServices.Curve).EndPoint
                                                                            Return startPt.DistanceTo(midpt) + endPt.DistanceTo(midpt)
                                                                        End Function).FirstOrDefault()

                        ' The kept piece is owned by stitchedPolys; all other split pieces are
                        ' disposed right away.
                        If closestLongPolyline IsNot Nothing Then stitchedPolys.Add(closestLongPolyline)
                        For Each seg As Autodesk.AutoCAD.DatabaseServices.DBObject In cSegments
                            If seg IsNot closestLongPolyline Then seg.Dispose()
                        Next

                    End If
                    ' The pieces are separate objects, so the outline can be released here.
                    topPoly.Dispose()

                End Using

            End Using

        Next

        ' The allowed gap is the largest cylinder diameter plus tolerance, so pieces separated by
        ' a hole can still join: MaxRadius 4 and tol * Units 0.01 allow 8.01. With no cylinders
        ' only the tolerance gap is allowed.
        Dim stitched = StitchPolylinesWithBulge(stitchedPolys, (MaxRadius * 2) + (tol * Settings.Units))
        If Not stitched Is Nothing Then
            ' Depth is the distance of the stitched elevation from half the height: elevation 18
            ' with height 18 gives 9.
            depth = Math.Abs(stitched.Elevation - (height / 2))
            ' The profile is flattened to Z = 0 and closed before its extents are taken for the
            ' four segments.
            stitched.Elevation = 0
            stitched.Closed = True
            DrawRaceProfileLine(stitched, depth, mat)
            stitched.Dispose()
            created = True
        End If
        ' The stitcher works on clones, so the collected pieces are always disposed here, joined
        ' or not.
        stitchedPolys.ForEach(Sub(p) p.Dispose())

        Return created

    End Function

    ''' <summary>
    ''' Maps the direction of a vector projected on the XY plane to a side name, or to an angle
    ''' label when it is not near a quarter turn.
    ''' </summary>
    Private Function GetDirection(normal As Autodesk.AutoCAD.Geometry.Vector3d, pt As Autodesk.AutoCAD.Geometry.Point3d) As String

        ' Converted to degrees in AlmostEqual, this is a band of about 0.1 degree around each
        ' target.
        Dim Tol As Double = 0.001745 ' Tolerance in radians (~0.1°)
        Dim angleDeg As Double = normal.AngleOnPlane(New Autodesk.AutoCAD.Geometry.Plane(pt, Autodesk.AutoCAD.Geometry.Vector3d.ZAxis)) * (180.0 / Math.PI) ' Convert to degrees
        ' Folds the angle into 0 to 360; values just under 360 still match RIGHT through the
        ' second test.
        angleDeg = (angleDeg + 360) Mod 360
        Dim AlmostEqual = Function(a As Double, b As Double) Math.Abs(a - b) <= Tol * (180.0 / Math.PI)

        If AlmostEqual(angleDeg, 0) OrElse AlmostEqual(angleDeg, 360) Then
            Return "RIGHT"
        ElseIf AlmostEqual(angleDeg, 90) Then
            Return "BACK"
        ElseIf AlmostEqual(angleDeg, 180) Then
            Return "LEFT"
        ElseIf AlmostEqual(angleDeg, 270) Then
            Return "FRONT"
        Else
            ' Any other direction gets a one-decimal label: 45 degrees yields ANGLE_45.0, while
            ' 89.95 falls within the band and yields BACK.
            Return $"ANGLE_{Math.Round(angleDeg, 1):0.0}"
        End If

    End Function

    ''' <summary>
    ''' Face indices come from the enumeration order of brp.Faces, which must match the indexing
    ''' used later through brp.Faces(index).
    ''' </summary>
    Private Sub AnalyzeFaces(ByRef brp As Autodesk.AutoCAD.BoundaryRepresentation.Brep,
                         ByRef FlatFaces As Dictionary(Of Double, List(Of Integer)),
                         ByRef CurvedFaces As Dictionary(Of Autodesk.AutoCAD.Geometry.Point3d, List(Of Integer)),
                             tol As Double, ByRef MaxRadius As Double)

        ' Defining variables
        Dim i As Integer = 0
        Dim brpext As Autodesk.AutoCAD.Geometry.ExternalBoundedSurface
        Dim nsurf As Autodesk.AutoCAD.Geometry.NurbSurface = Nothing
        Dim gbb As Autodesk.AutoCAD.Geometry.BoundBlock3d = Nothing
        Dim circlefaces As New List(Of Autodesk.AutoCAD.DatabaseServices.Circle)
        Dim l As Integer = 0
        For Each fc As Autodesk.AutoCAD.BoundaryRepresentation.Face In brp.Faces
            ' Get NurbSurface for each face
            Using fc
                nsurf = fc.GetSurfaceAsNurb
                gbb = fc.BoundBlock

                Using nsurf
                    ' A face whose bounding box has almost no Z span counts as horizontal; its top
                    ' Z rounded to four decimals is the key, so faces at the same level share one
                    ' list.
                    If Math.Abs(gbb.GetMaximumPoint.Z - gbb.GetMinimumPoint.Z) < tol * Settings.Units Then ' Planar face

                        Dim flatz As Double = Math.Round(gbb.GetMaximumPoint.Z, 4)

                        If Not FlatFaces.ContainsKey(flatz) Then
                            FlatFaces(flatz) = New List(Of Integer)
                        End If
                        FlatFaces(flatz).Add(i)

                    ElseIf nsurf.DegreeInU = 2 And nsurf.DegreeInV = 1 _
                              Or nsurf.DegreeInU = 1 And nsurf.DegreeInV = 2 Then ' Curved or cylinder surface

                        brpext = fc.Surface
                        Using brpext
                            If brpext.IsCylinder Then
                                Dim basecyl As Autodesk.AutoCAD.Geometry.Cylinder = brpext.BaseSurface
                                Dim cylNormal As Autodesk.AutoCAD.Geometry.Vector3d = basecyl.AxisOfSymmetry

                                ' Only cylinders whose axis has almost no Z component, that is
                                ' horizontal holes, are kept.
                                If Math.Abs(cylNormal.Z) < tol * Settings.Units Then ' Axis parallel to XY plane

                                    ' Origins are rounded to four decimals so faces of one hole
                                    ' share a single dictionary key.
                                    Dim Sx As Double = Math.Round(basecyl.Origin.X, 4)
                                    Dim Sy As Double = Math.Round(basecyl.Origin.Y, 4)
                                    Dim Sz As Double = Math.Round(basecyl.Origin.Z, 4)
                                    Dim origin As New Autodesk.AutoCAD.Geometry.Point3d(Sx, Sy, Sz)
                                    If Not CurvedFaces.ContainsKey(origin) Then
                                        CurvedFaces(origin) = New List(Of Integer)
                                    End If

                                    CurvedFaces(origin).Add(i)
                                    ' MaxRadius tracks every horizontal cylinder seen here,
                                    ' including those later dropped for having no matching circle.
                                    If basecyl.Radius > MaxRadius Then MaxRadius = basecyl.Radius
                                End If
                            End If
                        End Using

                    ElseIf nsurf.DegreeInU = 1 And nsurf.DegreeInV = 1 And fc.Loops.Count = 1 Then

                        Dim plf = fc.Surface
                        Using plf
                            Dim eblock = plf.GetEnvelope
                            ' The normal is sampled at the middle of the surface's parameter
                            ' envelope.
                            Dim u As Double = eblock(0).LowerBound + eblock(0).Length / 2
                            Dim v As Double = eblock(1).LowerBound + eblock(1).Length / 2
                            Dim pt2d As New Autodesk.AutoCAD.Geometry.Point2d(u, v)
                            Dim pos As Autodesk.AutoCAD.Geometry.Vector3d
                            Dim pOn As New Autodesk.AutoCAD.Geometry.PointOnSurface(plf, pt2d)
                            Using pOn
                                pos = pOn.GetNormal(pt2d)
                            End Using

                            ' A face with a near-horizontal sampled normal whose single loop has
                            ' exactly two edges is treated as a vertical face, and its
                            ' circular-arc edges become candidate hole circles.
                            If pos.Z < tol * Settings.Units _
                                    And fc.Loops(0).Edges.Count = 2 Then  ' Vertical Plane

                                '         Retrieve circular faces
                                For Each ed As Autodesk.AutoCAD.BoundaryRepresentation.Edge In fc.Loops(0).Edges
                                    Dim crvext As Autodesk.AutoCAD.Geometry.ExternalCurve3d = ed.Curve
                                    If crvext.IsCircularArc = True Then
                                        Dim arc As Autodesk.AutoCAD.Geometry.CircularArc3d = crvext.NativeCurve
                                        Using arc
                                            circlefaces.Add(New Autodesk.AutoCAD.DatabaseServices.Circle(arc.Center, arc.Normal, arc.Radius))
                                        End Using
                                    End If

                                Next

                            End If

                        End Using

                    End If

                End Using

            End Using

            ' i advances for every face, recorded or not, so stored indices stay aligned with
            ' brp.Faces.
            i += 1
            l += 1

        Next

        ' Check if circles coincide with a hole centerline
        Dim matchingHolesCenters = New Dictionary(Of Autodesk.AutoCAD.Geometry.Point3d, List(Of Integer))
        ' Each circle is tested against the cylinder of the first face of each group; a matching
        ' group moves to matchingHolesCenters.
        For Each cc In circlefaces
            For Each cf In CurvedFaces

                ' Only the first face of a group is checked, since all faces in a group share a
                ' rounded origin.
                Using cfc = brp.Faces(cf.Value(0))
                    brpext = cfc.Surface
                    Dim cylinder As Autodesk.AutoCAD.Geometry.Cylinder = brpext.BaseSurface
                    If CircleAndCylinderShareCenter(cc, cylinder) Then
                        If matchingHolesCenters.ContainsKey(cf.Key) = False Then
                            matchingHolesCenters.Add(cf.Key, cf.Value)
                            CurvedFaces.Remove(cf.Key)
                        End If
                        ' Leaving the inner loop right after Remove keeps the dictionary from
                        ' being enumerated after it changed, which would throw.
                        Exit For
                    End If
                End Using
            Next
        Next
        For Each cc In circlefaces
            cc.Dispose()
        Next

        ' Check differences
        CurvedFaces.Clear()
        For Each item In matchingHolesCenters
            CurvedFaces.Add(item.Key, item.Value)
        Next

    End Sub


    ''' <summary>
    ''' Projects the circle centre onto the cylinder axis line and compares the perpendicular
    ''' distance with tol. Origin (0,0,0), axis X, centre (5, 0.0005, 0) projects to (5,0,0),
    ''' distance 0.0005, so True at the default 0.001.
    ''' </summary>
    Public Function CircleAndCylinderShareCenter(ByVal circle As Autodesk.AutoCAD.DatabaseServices.Circle, ByVal cylinder As Autodesk.AutoCAD.Geometry.Cylinder, Optional tol As Double = 0.001) As Boolean


        Dim circleCenter As Autodesk.AutoCAD.Geometry.Point3d = circle.Center
        Dim cylinderOrigin As Autodesk.AutoCAD.Geometry.Point3d = cylinder.Origin
        Dim cylinderAxis As Autodesk.AutoCAD.Geometry.Vector3d = cylinder.AxisOfSymmetry.GetNormal()
        Dim toCircle As Autodesk.AutoCAD.Geometry.Vector3d = circleCenter - cylinderOrigin
        Dim projLength As Double = toCircle.DotProduct(cylinderAxis)
        Dim projectedPoint As Autodesk.AutoCAD.Geometry.Point3d = cylinderOrigin + cylinderAxis * projLength

        Return circleCenter.DistanceTo(projectedPoint) <= tol
    End Function

    ''' <summary>
    ''' Greedily chains clones of the polylines, each time appending whichever remaining one has an
    ''' end nearest the chain's end. Returns Nothing for an empty input or when any gap exceeds
    ''' maxGap, a clone for a single input, and leaves the caller's list untouched.
    ''' </summary>
    Public Function StitchPolylinesWithBulge(polys As List(Of Autodesk.AutoCAD.DatabaseServices.Polyline), maxGap As Double) As Autodesk.AutoCAD.DatabaseServices.Polyline
        If polys Is Nothing OrElse polys.Count = 0 Then Return Nothing
        If polys.Count = 1 Then Return DirectCast(polys(0).Clone(), Autodesk.AutoCAD.DatabaseServices.Polyline)

        ' Clone the list to avoid modifying the original
        Dim allPolys = polys.Select(Function(p) DirectCast(p.Clone(), Autodesk.AutoCAD.DatabaseServices.Polyline)).ToList()

        ' Pick the first polyline to start the chain
        Dim current = allPolys(0)
        allPolys.RemoveAt(0)

        ' End point of current chain
        Dim lastPt = current.EndPoint

        ' One polyline is appended per pass, so the loop ends after Count passes or at the first
        ' gap that is too wide.
        While allPolys.Count > 0
            Dim bestIdx As Integer = -1
            Dim bestDist As Double = Double.MaxValue
            Dim reverse As Boolean = False

            ' 1. Find the closest matching start or end of any remaining polyline
            For i = 0 To allPolys.Count - 1
                Dim p = allPolys(i)

                ' Check start
                Dim d1 = lastPt.DistanceTo(p.StartPoint)
                ' Check end
                Dim d2 = lastPt.DistanceTo(p.EndPoint)

                ' Ties favour the start point, since d1 is checked first and later candidates need
                ' a strictly smaller distance.
                If d1 < bestDist Then
                    bestDist = d1
                    bestIdx = i
                    reverse = False
                End If

                If d2 < bestDist Then
                    bestDist = d2
                    bestIdx = i
                    reverse = True
                End If
            Next

            ' 2. If nothing is close enough, give up and return nothing
            If bestIdx = -1 OrElse bestDist > maxGap Then
                ' All clones are disposed before returning Nothing, so no partial chain is left
                ' behind.
                current.Dispose()
                allPolys.ForEach(Sub(p) p.Dispose())
                current = Nothing
                Exit While
            End If

            ' 3. Reverse if necessary
            Dim toAppend = allPolys(bestIdx)
            allPolys.RemoveAt(bestIdx)

            If reverse Then
                Dim original = toAppend
                ' When the nearer point is the end, the piece is reversed so its start lies next
                ' to the chain.
                toAppend = ReversePolylineWithBulge(original)
                original.Dispose()
            End If

            ' 4. Steal vertices and bulges
            Dim startIndex = current.NumberOfVertices
            ' Vertex 0 of toAppend is skipped only when it lies on current's end; otherwise it is
            ' kept and a straight segment bridges the gap of up to maxGap.
            Dim skip As Integer = If(lastPt.IsEqualTo(toAppend.StartPoint), 1, 0)
            For j = skip To toAppend.NumberOfVertices - 1
                Dim pt2d = toAppend.GetPoint2dAt(j)
                ' Vertices are added as 2D points, so appended pieces take the first polyline's
                ' elevation and their own is not kept.
                current.AddVertexAt(current.NumberOfVertices, pt2d, 0, 0, 0)
            Next

            ' 5. Fix bulges from the appended polyline
            current.SetBulgeAt(startIndex - 1, 0)
            For j = 0 To toAppend.NumberOfVertices - 2
                ' Bulges belong to the segment that starts at a vertex, so toAppend's bulge j goes
                ' on its vertex j, appended at startIndex - skip + j. Example: current has 3
                ' vertices and toAppend has 4 starting on current's end, so vertices land at 3, 4
                ' and 5 and bulges 0, 1, 2 go to indices 2, 3, 4.
                current.SetBulgeAt(startIndex - skip + j, toAppend.GetBulgeAt(j))
            Next

            toAppend.Dispose()
            ' The next pass searches from the new end of the chain.
            lastPt = current.EndPoint
        End While

        ' The chain stays open; the caller closes it.
        Return current
    End Function

    ''' <summary>
    ''' Builds a new polyline with the vertices in reverse order; elevation and normal are not
    ''' copied from src.
    ''' </summary>
    Private Function ReversePolylineWithBulge(src As Autodesk.AutoCAD.DatabaseServices.Polyline) As Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim rev As New Autodesk.AutoCAD.DatabaseServices.Polyline()

        For i = src.NumberOfVertices - 1 To 0 Step -1
            Dim bulge = src.GetBulgeAt(i)
            ' Bulges are negated because the arc is traversed in the opposite direction.
            rev.AddVertexAt(rev.NumberOfVertices, src.GetPoint2dAt(i), -bulge, 0, 0)
        Next

        ' reassign the bulge values to the next vertex
        For i = 0 To rev.NumberOfVertices - 2
            ' Each bulge is shifted one vertex back: with three vertices and bulges b0, b1, the
            ' first pass gives -b2, -b1, -b0 and the shift gives -b1, -b0, 0, so segment 0 of rev,
            ' which is src segment 1 reversed, carries -b1.
            rev.SetBulgeAt(i, rev.GetBulgeAt(i + 1))
        Next
        ' The last vertex starts no segment, so its bulge is zero.
        rev.SetBulgeAt(rev.NumberOfVertices - 1, 0)

        Return rev
    End Function

    ''' <summary>
    ''' Signed distance of p2 from p1 along the normal; normalizing first keeps the vector's length
    ''' from scaling the result. p1 (0,0,0), p2 (3,4,0), normal (0,2,0) gives 4.
    ''' </summary>
    Public Function DepthAlongNormal(p1 As Autodesk.AutoCAD.Geometry.Point3d, p2 As Autodesk.AutoCAD.Geometry.Point3d, normal As Autodesk.AutoCAD.Geometry.Vector3d) As Double
        Dim vec = p2 - p1 ' Vector3d
        Dim dir = normal.GetNormal()
        Return vec.DotProduct(dir)
    End Function

    ''' <summary>
    ''' Builds a two-vertex polyline in local XY with thickness -depth, passes it to
    ''' ExtendPolylineToOutsideProfile and only then applies mat, then adds it to the drawing on the
    ''' given layer.
    ''' </summary>
    Private Function CreateSegment(p1 As Autodesk.AutoCAD.Geometry.Point2d,
                               p2 As Autodesk.AutoCAD.Geometry.Point2d,
                               depth As Double,
                               mat As Autodesk.AutoCAD.Geometry.Matrix3d,
                               layer As String) As Autodesk.AutoCAD.DatabaseServices.Polyline

        Dim seg As New Autodesk.AutoCAD.DatabaseServices.Polyline()
        Dim plan As New Autodesk.AutoCAD.Geometry.Plane(New Autodesk.AutoCAD.Geometry.Point3d(0, 0, 0), New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, 1))
        seg.SetDatabaseDefaults()
        seg.AddVertexAt(0, p1, 0, 0, 0)
        seg.AddVertexAt(1, p2, 0, 0, 0)
        seg.Thickness = -depth
        SupportFunctions.ExtendPolylineToOutsideProfile(seg)
        seg.TransformBy(mat)
        _acad.AddEntity(seg, layer, False)
        Return seg
    End Function

    ''' <summary>
    ''' Draws the four sides of the stitched profile's bounding rectangle rather than the profile
    ''' curve itself: the sides of constant Y go on RACE_HORI and those of constant X on RACE_VERT.
    ''' </summary>
    Private Sub DrawRaceProfileLine(ByVal stitched As Autodesk.AutoCAD.DatabaseServices.Entity, ByVal depth As Double, mat As Autodesk.AutoCAD.Geometry.Matrix3d)

        ' The extents are read after the caller set the elevation to zero, so only X and Y are
        ' used.
        Dim maxPt = New Autodesk.AutoCAD.Geometry.Point2d(stitched.GeometricExtents.MaxPoint.X, stitched.GeometricExtents.MaxPoint.Y)
        Dim minPt = New Autodesk.AutoCAD.Geometry.Point2d(stitched.GeometricExtents.MinPoint.X, stitched.GeometricExtents.MinPoint.Y)

        ' Other two points
        Dim pt3 As New Autodesk.AutoCAD.Geometry.Point2d(minPt.X, maxPt.Y)
        Dim pt4 As New Autodesk.AutoCAD.Geometry.Point2d(maxPt.X, minPt.Y)

        ' Draw segments
        CreateSegment(minPt, pt4, depth, mat, "RACE_HORI")
        CreateSegment(maxPt, pt3, depth, mat, "RACE_HORI")
        CreateSegment(pt3, minPt, depth, mat, "RACE_VERT")
        CreateSegment(pt4, maxPt, depth, mat, "RACE_VERT")

    End Sub

End Class
