' Reshapes a cabinet cut-out polyline so that the stretches lying on the current profile
' (_CurrentProfileEnt, either a polyline or a circle rebuilt as a four-arc polyline) are offset by
' Settings.CutOutExtension or replaced, while the remaining stretches are kept. A first pass walks
' the cabinet's segments, samples five points on each, and records the points where runs of
' profile-coincident segments begin and end. Those points are snapped onto a rebuilt copy of the
' cabinet, sorted by curve parameter, and used to split it. A second pass re-tests every piece,
' offsets the coinciding ones, and joins pieces with PolylineJoin2D; when a corner radius or
' chamfer width is given, it keeps the piece that is off the profile instead.
' Settings.CutOutExtension is shared state that may be negated for a mirrored normal and is made
' positive again on every later exit.
Imports System.Math
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.Runtime.InteropServices


Partial Module SupportFunctions

    ''' <summary>
    ''' IsProfile is set True only when the whole cabinet outline matches the profile and is offset
    ''' as one curve; the result is either ent itself or a new clone, with ent disposed only on that
    ''' whole-outline path.
    ''' </summary>
    Public Function ExtendCutOutUsingProfile(ByVal ent As Entity, ByVal cornerradius As Double, ByVal chamferwidth As Double, ByRef IsProfile As Boolean, Optional ByVal SideProfile As Entity = Nothing) As Entity
        IsProfile = False
        If ent.GetType().Name.ToUpper = "CIRCLE" Then Return ent
        Dim IsProfileRotCircle As Boolean = False
        Dim pln As Polyline = Nothing
        ' A circular profile is turned into a closed polyline so that the same GetClosestPointTo
        ' and vertex logic works for both profile kinds.
        If _CurrentProfileEnt.GetType().Name.ToUpper = "CIRCLE" Then
            IsProfileRotCircle = True
            Dim circ As Circle = _CurrentProfileEnt.Clone
            pln = New Polyline
            pln.SetDatabaseDefaults()
            pln.Normal = circ.Normal
            Dim plan As New Plane(New Point3d(0, 0, 0), circ.Normal)
            ' Bulge is tan(arc angle / 4), and each of the four vertices spans 90 degrees, so
            ' tan(22.5°) ≈ 0.4142 makes every segment a quarter arc and the four together trace
            ' the full circle.
            Dim nST As Double = Tan(22.5 * (PI / 180))
            Dim ppp As Point3d = New Point3d(circ.Center.X + circ.Radius, circ.Center.Y, circ.Center.Z)
            Dim ppp2d As Point2d = ppp.Convert2d(plan)
            pln.AddVertexAt(pln.NumberOfVertices, ppp2d, nST, 0, 0)
            ppp = New Point3d(circ.Center.X, circ.Center.Y + circ.Radius, circ.Center.Z)
            ppp2d = ppp.Convert2d(plan)
            pln.AddVertexAt(pln.NumberOfVertices, ppp2d, nST, 0, 0)
            ppp = New Point3d(circ.Center.X - circ.Radius, circ.Center.Y, circ.Center.Z)
            ppp2d = ppp.Convert2d(plan)
            pln.AddVertexAt(pln.NumberOfVertices, ppp2d, nST, 0, 0)
            ppp = New Point3d(circ.Center.X, circ.Center.Y - circ.Radius, circ.Center.Z)
            ppp2d = ppp.Convert2d(plan)
            pln.AddVertexAt(pln.NumberOfVertices, ppp2d, nST, 0, 0)
            ' The plane passes through the origin with the circle's normal, so the projection of
            ' the centre onto that normal is the polyline's elevation.
            pln.Elevation = circ.Center.GetAsVector().DotProduct(circ.Normal)
            pln.Thickness = circ.Thickness
            pln.Closed = True
            circ.Dispose()
        End If

        Dim TestIntersections As New Collection
        Dim newcurve As Polyline
        Dim projpoint1, projpoint2 As Point3d
        Dim projdist1 As Double
        Dim ptinters, ptinters2, ptinters2b, ptinters3, pt1, pt3b As Point3d
        Dim projdist2 As Double
        Dim projdist2b, projdist3 As Double
        Dim Inters As Boolean = False
        Dim extendedstart As Boolean = False
        Dim InvalidProfile As Boolean = False
        Dim bWhile As Boolean = False
        Dim cntInvalid As Integer = 0
        Dim newpline As Polyline = Nothing
        Dim elevationProf As Double
        Dim addPline As Boolean

        Dim StPoint As Point3d
        Dim midpt, midpt2, proj1 As Point3d
        Dim i As Integer
        Dim counter1 As Integer

        newcurve = ent
        ' VB's And binds tighter than Or, so this is Length < 0.001 Or (Closed And Area < 0.001);
        ' degenerate curves are returned untouched.
        If newcurve.Length < 0.001 Or newcurve.Closed = True And newcurve.Area < 0.001 Then
            Return ent
        End If
        Try
            If IsProfileRotCircle = False Then
                ' From here ent is used as a Polyline through newcurve; only circles are screened
                ' out above.
                pln = _CurrentProfileEnt.Clone
            End If

            elevationProf = pln.Elevation
            Dim elevation As Double
            elevation = newcurve.Elevation
            StPoint = pln.GetPoint3dAt(0)
            ' The first profile vertex's Z overrides the elevation; every sampled cabinet point is
            ' flattened to this Z before it is compared with the profile.
            elevationProf = StPoint.Z
            i = 0
            Dim polyisClosed As Boolean = newcurve.Closed

            Dim offsetval As Double = 0
            ' Corner radius wins over chamfer width; for example, radius 0 and chamfer 3 give
            ' offsetval 3, and radius 2 with chamfer 3 give 2. A nonzero offsetval switches later
            ' branches from offsetting pieces to keeping them.
            If Abs(cornerradius) > 0 Then
                offsetval = cornerradius
            ElseIf Abs(chamferwidth) > 0 Then
                offsetval = chamferwidth
            End If

            ' midpt2 keeps this midpoint so NewStartPoint can be applied again to poly after it is
            ' reversed further down.
            midpt = GetMidPointofLongestSegment(newcurve)
            midpt2 = midpt
            NewStartPoint(newcurve, midpt)
            ' Walks segment i → i+1 and stops after the closing segment of a closed curve or the
            ' last segment of an open one (addPline).
            Do Until bWhile = True
                addPline = False

                projpoint1 = newcurve.GetPoint3dAt(i) 'Cabinet
                projpoint1 = New Point3d(projpoint1.X, projpoint1.Y, elevationProf)
                projdist1 = newcurve.GetDistAtPoint(projpoint1)
                ptinters = pln.GetClosestPointTo(projpoint1, False) 'Profile

                'Map to profile pline.
                projdist2b = newcurve.GetDistAtPoint(projpoint1) + 1 * 0.01
                ' Samples a point 0.01 past the vertex; near the curve end it is clamped to 0.01
                ' before the end so that GetPointAtDist stays in range.
                If projdist2b > newcurve.Length Then
                    projdist2b = newcurve.Length - 0.01
                End If
                pt1 = newcurve.GetPointAtDist(projdist2b)
                pt1 = newcurve.GetClosestPointTo(pt1, False)
                pt1 = New Point3d(pt1.X, pt1.Y, elevationProf)
                ptinters2 = pln.GetClosestPointTo(pt1, False) 'midpoint of longer side

                ' On a closed curve the last vertex pairs with vertex 0, so the closing segment is
                ' tested too.
                If polyisClosed = True And i + 1 > newcurve.NumberOfVertices - 1 Then
                    projpoint2 = newcurve.GetPoint3dAt(0) 'Line
                    addPline = True
                Else
                    projpoint2 = newcurve.GetPoint3dAt(i + 1)
                    If polyisClosed = False And i + 1 = newcurve.NumberOfVertices - 1 Then
                        addPline = True
                    End If
                End If
                projpoint2 = New Point3d(projpoint2.X, projpoint2.Y, elevationProf)
                ' Zero-length segments (duplicate vertices) are skipped and change neither Inters
                ' nor the recorded points.
                If projpoint1.DistanceTo(projpoint2) > 0.001 Then
                    projdist2 = newcurve.GetDistAtPoint(projpoint2)
                    ' When projpoint2 is the start of a closed curve its distance reads 0, so the
                    ' full length is used; for a 40-long square with projdist1 = 30, the midpoint
                    ' lands at 35 on the closing side.
                    If projdist2 < 0.0001 Then
                        projdist2 = newcurve.Length
                    End If
                    ptinters3 = pln.GetClosestPointTo(projpoint2, False)

                    'Map to profile pline.
                    projdist3 = (projdist1 + projdist2) / 2
                    ' The midpoint is taken by arc distance, so it lies on the curve for bulged
                    ' segments as well.
                    midpt = newcurve.GetPointAtDist(projdist3)
                    midpt = New Point3d(midpt.X, midpt.Y, elevationProf)
                    proj1 = pln.GetClosestPointTo(midpt, False)

                    projdist2b = newcurve.GetDistAtPoint(projpoint2) - 1 * 0.01
                    ' A point 0.01 before the segment's end; if that end is the start (distance
                    ' 0), the value wraps to Length - 0.01, i.e. just before the end of the
                    ' closing segment.
                    If projdist2b < 0 Then
                        projdist2b = newcurve.Length - 0.01
                    End If
                    pt3b = newcurve.GetPointAtDist(projdist2b)
                    pt3b = newcurve.GetClosestPointTo(pt3b, False)
                    pt3b = New Point3d(pt3b.X, pt3b.Y, elevationProf)
                    ptinters2b = pln.GetClosestPointTo(pt3b, False) 'midpoint of longer side
                    ' A segment counts as lying on the profile only if its start, end, midpoint
                    ' and both 0.01 inner samples are within 0.0001 of the profile.
                    If projpoint1.DistanceTo(ptinters) < 0.0001 And midpt.DistanceTo(proj1) < 0.0001 And projpoint2.DistanceTo(ptinters3) < 0.0001 _
                                  And pt1.DistanceTo(ptinters2) < 0.0001 And pt3b.DistanceTo(ptinters2b) < 0.0001 Then
                        cntInvalid = cntInvalid + 1
                        ' Once coinciding segments reach the vertex count of both the profile and
                        ' the cabinet, the boundary list is emptied and the outline is handled by
                        ' the whole-match check below.
                        If cntInvalid >= pln.NumberOfVertices And cntInvalid >= newcurve.NumberOfVertices Then
                            TestIntersections.Clear()
                            extendedstart = False
                            InvalidProfile = False
                            Exit Do
                        End If

                        ' Records where a run of coinciding segments starts; consecutive
                        ' coinciding segments add nothing until the run ends.
                        If Inters = False Then
                            TestIntersections.Add(projpoint1)
                        End If
                        If addPline = True And extendedstart = False Then
                            TestIntersections.Add(projpoint2)
                        End If
                        ' extendedstart marks a run that begins at vertex 0 and may continue
                        ' across the start point.
                        If i = 0 Then
                            extendedstart = True
                        End If
                        ' The run reached the curve's end point; together with extendedstart this
                        ' means the run wraps through the start.
                        If projpoint2.DistanceTo(newcurve.EndPoint) < 0.0001 Then
                            InvalidProfile = True
                        End If
                        Inters = True
                    Else
                        ' Coming off a run, the current start vertex is where the run ended, so it
                        ' closes the pair of boundary points.
                        If Inters = True Then
                            TestIntersections.Add(projpoint1)
                        End If
                        Inters = False
                    End If
                End If
                If addPline = True Then
                    bWhile = True
                    Exit Do
                End If
                i = i + 1
            Loop


            ' With both flags set, the run that began at vertex 0 joins the one ending at the end
            ' point. Collection indexes from 1, so Remove(1) drops the earliest boundary and the
            ' wrapped run is not split at the start.
            If extendedstart = True And InvalidProfile = True Then
                TestIntersections.Remove(1) 'Remove first value which is the mid point
            End If

            'Check if Profile is CurvedProfile and Cabinet is also straight so Profile and Cabinet are same for offsetting.
            Dim CurvedProfileCabinetSame As Boolean = False
            ' Fewer than two boundaries means no run to cut out; the only remaining case handled
            ' is a cabinet that is the profile itself.
            If TestIntersections.Count < 2 Then
                ' Tolerances allow the vertex counts to differ by up to 2; for example, a four-arc
                ' circle profile can match a cabinet with five or six vertices of the same length,
                ' area and closedness.
                If Abs(newcurve.NumberOfVertices - pln.NumberOfVertices) <= 2 And Abs(newcurve.Length - pln.Length) < 0.01 And Abs(newcurve.Area - pln.Area) < 0.01 And newcurve.Closed = pln.Closed Then
                    CurvedProfileCabinetSame = True
                    IsProfile = True
                Else
                    IsProfile = False
                    pln.Dispose()
                    Return ent
                End If
            End If

            Dim pt As Point3d
            Dim Intersect As Double
            Dim counter As Integer
            Dim newpolyline As Polyline = Nothing
            Dim segments As DBObjectCollection
            Dim IntersectsList As New Collection
            Dim intersectionPoint As New Point3dCollection
            Dim projpt As New Point3dCollection

            Dim RectangularProfile3 As Polyline = Nothing
            Dim newExPline As Point3dCollection = Nothing
            Dim bulge As DoubleCollection = Nothing

            newExPline = New Point3dCollection
            bulge = New DoubleCollection
            ' Copies vertices and bulges; a closed curve gets its start point appended with bulge
            ' 0 so PlineDirection sees a closed loop.
            For counter = 0 To newcurve.NumberOfVertices - 1
                pt = newcurve.GetPoint3dAt(counter)
                newExPline.Add(New Point3d(pt.X, pt.Y, pt.Z))
                bulge.Add(newcurve.GetBulgeAt(counter))
            Next
            If newcurve.Closed = True Then
                pt = newcurve.GetPoint3dAt(0)
                newExPline.Add(New Point3d(pt.X, pt.Y, pt.Z))
                bulge.Add(0)
            End If
            Dim poly As New Polyline
            poly.SetDatabaseDefaults()
            poly.Elevation = newcurve.Elevation
            poly.Normal = newcurve.Normal
            poly.Closed = newcurve.Closed
            ' Only the original vertex count is added, so the appended closing point is used for
            ' the direction test alone; each point is transformed by the curve's Ecs and its X and
            ' Y become the 2D vertex.
            For counter = 0 To newcurve.NumberOfVertices - 1
                pt = newExPline.Item(counter)
                pt = pt.TransformBy(newcurve.Ecs)
                poly.AddVertexAt(counter, New Point2d(pt.X, pt.Y), bulge.Item(counter), 0, 0)
            Next
            Dim dbCollection As DBObjectCollection
            Dim direct As Double = PlineDirection(newExPline, bulge)
            ' Orientation is normalised against the normal's sign: with Z > 0 a clockwise
            ' (negative) outline is reversed. With Z < 0 a positive direction is left as is.
            If poly.Normal.Z > 0 Then
                If direct < 0 Then 'Clockwise
                    poly.ReverseCurve()
                    NewStartPoint(poly, midpt2)
                End If
            ElseIf direct > 0 And poly.Normal.Z < 0 Then
            ElseIf direct < 0 And poly.Normal.Z < 0 Then
                ' With Z < 0 and a clockwise outline, the curve is reversed and the shared
                ' extension is negated; every later exit flips it back to positive.
                poly.ReverseCurve()
                NewStartPoint(poly, midpt2)
                Settings.CutOutExtension = -Settings.CutOutExtension
            Else
                ' Reached when Normal.Z is 0, or when Z < 0 and the direction is exactly 0; the
                ' curve is reversed without touching the extension.
                poly.ReverseCurve()
                NewStartPoint(poly, midpt2)
            End If

            ' Whole outline matches the profile: it is offset as one curve, by the corner or
            ' chamfer size when one is given, otherwise by the extension.
            If CurvedProfileCabinetSame = True Then
                If Abs(offsetval) > 0 Then 'Plus cornerradius if present.
                    If direct > 0 And poly.Normal.Z < 0 Then
                        poly.ReverseCurve()
                    End If
                    ' The offset is minus offsetval plus a small term scaled by Units.
                    dbCollection = poly.GetOffsetCurves(-offsetval + 0.00001 * Units)
                Else
                    dbCollection = poly.GetOffsetCurves(Settings.CutOutExtension)
                End If
                If dbCollection.Count > 0 Then
                    newpline = dbCollection.Item(0).Clone
                    Dim polysegmts As Polyline
                    ' Always removes index 0, so the loop, fixed at the starting count, disposes
                    ' each result once; newpline is a clone and survives.
                    For counter1 = 0 To dbCollection.Count - 1
                        polysegmts = dbCollection.Item(0) 'Input Polyline
                        dbCollection.RemoveAt(0)
                        polysegmts.Dispose()
                    Next
                    dbCollection.Dispose()
                    ' newcurve was assigned from ent, so these two names refer to the same
                    ' polyline; the returned ent is a fresh clone of the offset curve.
                    newcurve.Dispose()
                    ent.Dispose()
                    ent = newpline.Clone
                    newpline.Dispose()
                    poly.Dispose()
                    If Settings.CutOutExtension < 0 Then
                        Settings.CutOutExtension = -Settings.CutOutExtension
                    End If
                    pln.Dispose()
                    Return ent
                Else
                    If Settings.CutOutExtension < 0 Then
                        Settings.CutOutExtension = -Settings.CutOutExtension
                    End If
                    pln.Dispose()
                    Return ent
                End If
            End If


            Dim closeval As Boolean = poly.Closed

            ' Boundary points are snapped onto poly, because orientation changes may have moved
            ' the start, and converted to curve parameters.
            For Each countr In TestIntersections
                pt = countr
                pt = poly.GetClosestPointTo(pt, False)
                projpt.Add(pt)
                Intersect = poly.GetParameterAtPoint(pt)

                'If there is value in IntersectsList, then if Intersect is 0, replace it with max value of the poly polyline.
                If IntersectsList.Count > 0 Then
                    ' After the first entry, a boundary at parameter 0 is moved to the end
                    ' parameter so that it sorts last; on a closed four-vertex outline, 0, 2.5 and
                    ' 0 become 0, 2.5 and 4.
                    If Abs(Intersect) < 0.0001 Then
                        Intersect = poly.GetParameterAtDistance(poly.Length)
                    End If
                End If
                IntersectsList.Add(Intersect)
            Next
            If IntersectsList.Count < 2 Then
                poly.Dispose()
                If Settings.CutOutExtension < 0 Then
                    Settings.CutOutExtension = -Settings.CutOutExtension
                End If
                pln.Dispose()
                Return ent
            End If

            ' IntersectsList is 1-based, hence counter + 1; MapArray carries each value's original
            ' index through the sort.
            Dim IntersectsArray(IntersectsList.Count - 1) As Double
            Dim MapArray(IntersectsList.Count - 1) As Integer
            For counter = 0 To IntersectsList.Count - 1
                IntersectsArray(counter) = IntersectsList.Item(counter + 1)
                MapArray(counter) = counter
            Next
            ' Sorts the parameters and permutes the indexes alike; for example, [0, 2.5, 1.2]
            ' gives MapArray [0, 2, 1], so projpt is read in curve order.
            Array.Sort(IntersectsArray, MapArray)

            For counter = 0 To IntersectsList.Count - 1
                pt = projpt(MapArray(counter))
                ' Points within 0.001*Units of the start are dropped, since the start is already
                ' an end of the first piece.
                If poly.StartPoint.DistanceTo(pt) > 0.001 * Units Then
                    intersectionPoint.Add(projpt(MapArray(counter)))
                End If
            Next
            If intersectionPoint.Count = 0 Then
                poly.Dispose()
                If Settings.CutOutExtension < 0 Then
                    Settings.CutOutExtension = -Settings.CutOutExtension
                End If
                pln.Dispose()
                Return ent
            End If

            ' The pieces come back in curve order and alternate between off-profile and on-profile
            ' stretches.
            segments = poly.GetSplitCurves(intersectionPoint)
            If segments.Count > 0 Then
                newpolyline = segments(0)
                ' A first piece as long as the whole curve means no cut took place, so the input
                ' is returned.
                If Abs(poly.Length - newpolyline.Length) < 0.001 Then
                    newpolyline.Dispose()
                    segments.RemoveAt(0)
                    segments.Dispose()
                    poly.Dispose()
                    If Settings.CutOutExtension < 0 Then
                        Settings.CutOutExtension = -Settings.CutOutExtension
                    End If
                    pln.Dispose()
                    Return ent
                End If
                ' A near-zero first piece is treated as a failed split and the input is returned
                ' unchanged.
                If newpolyline.Length < 0.001 Then
                    newpolyline.Dispose()
                    segments.RemoveAt(0)
                    segments.Dispose()
                    poly.Dispose()
                    If Settings.CutOutExtension < 0 Then
                        Settings.CutOutExtension = -Settings.CutOutExtension
                    End If
                    pln.Dispose()
                    Return ent
                End If
            End If
            poly.Dispose()
            Dim CntResult As Integer
            Dim tempPline As Polyline = Nothing
            Dim bProfileOK As Boolean = False
            CntResult = 0
            counter = 0
            ' Uses a manual index because a wrapped run that is joined below advances CntResult by
            ' one extra step.
            Do While CntResult <= segments.Count - 1
                newpolyline = segments(CntResult)
                If newpolyline.Length > 0.0001 Then
                    bProfileOK = True
                    ' Re-tests each vertex pair of the piece with looser 0.005 tolerances and only
                    ' the midpoint and 0.01 inner samples; the endpoints now sit on split points
                    ' and are not checked.
                    For counter1 = 0 To newpolyline.NumberOfVertices - 2
                        projpoint1 = newpolyline.GetPoint3dAt(counter1)
                        projpoint1 = New Point3d(projpoint1.X, projpoint1.Y, elevationProf)

                        'Map to profile pline.
                        projdist2b = newpolyline.GetDistAtPoint(projpoint1) + 1 * 0.01
                        If projdist2b > newpolyline.Length Then
                            projdist2b = newpolyline.Length - 0.01
                        End If
                        pt1 = newpolyline.GetPointAtDist(projdist2b)
                        pt1 = newpolyline.GetClosestPointTo(pt1, False)
                        pt1 = New Point3d(pt1.X, pt1.Y, elevationProf)
                        ptinters2 = pln.GetClosestPointTo(pt1, False) 'midpoint of longer side

                        projdist1 = newpolyline.GetDistAtPoint(projpoint1)
                        ptinters = pln.GetClosestPointTo(projpoint1, False) 'Profile

                        projpoint2 = newpolyline.GetPoint3dAt(counter1 + 1)
                        projpoint2 = New Point3d(projpoint2.X, projpoint2.Y, elevationProf)
                        projdist2 = newpolyline.GetDistAtPoint(projpoint2)
                        If projdist2 < 0.0001 Then
                            projdist2 = newpolyline.Length
                        End If
                        ptinters3 = pln.GetClosestPointTo(projpoint2, False)
                        'Map to profile pline.
                        projdist3 = (projdist1 + projdist2) / 2
                        midpt = newpolyline.GetPointAtDist(projdist3)
                        midpt = New Point3d(midpt.X, midpt.Y, elevationProf)
                        proj1 = pln.GetClosestPointTo(midpt, False)

                        projdist2b = newpolyline.GetDistAtPoint(projpoint2) - 1 * 0.01
                        If projdist2b < 0 Then
                            projdist2b = newpolyline.Length - 0.01
                        End If
                        pt3b = newpolyline.GetPointAtDist(projdist2b)
                        pt3b = newpolyline.GetClosestPointTo(pt3b, False)
                        pt3b = New Point3d(pt3b.X, pt3b.Y, elevationProf)
                        ptinters2b = pln.GetClosestPointTo(pt3b, False) 'midpoint of longer side
                        If midpt.DistanceTo(proj1) > 0.005 Or pt1.DistanceTo(ptinters2) > 0.005 Or pt3b.DistanceTo(ptinters2b) > 0.005 Then 'segment created is not a profile
                            bProfileOK = False
                            Exit For
                        End If
                    Next
                    ' A piece on the profile with no corner or chamfer is offset by the extension.
                    If bProfileOK = True And Abs(offsetval) = 0 Then 'Rotated and Moved.
                        ' On the first accepted piece of a wrapped run, the last piece is joined
                        ' on when its start meets this piece's end, so the run is offset as one
                        ' curve.
                        If counter = 0 And extendedstart = True And InvalidProfile = True Then
                            tempPline = segments(segments.Count - 1)
                            If newpolyline.EndPoint.DistanceTo(tempPline.StartPoint) < 0.001 Then
                                PolylineJoin2D(newpolyline, tempPline)
                                CntResult = CntResult + 1
                            End If
                            tempPline.Dispose()
                        End If
                        ' A zero extension leaves the piece unchanged.
                        If Abs(Settings.CutOutExtension) > 0 Then
                            dbCollection = newpolyline.GetOffsetCurves(Settings.CutOutExtension)
                            If dbCollection.Count > 0 Then
                                RectangularProfile3 = dbCollection.Item(0) 'Input Polyline
                                ' If the offset came out shorter than the piece, it is redone as
                                ' five steps of one fifth each from a clone, disposing every
                                ' intermediate; an extension of 5 gives five offsets of 1.
                                If RectangularProfile3.Length < newpolyline.Length Then
                                    RectangularProfile3.Dispose()
                                    RectangularProfile3 = newpolyline.Clone
                                    For counter1 = 1 To 5
                                        Dim prevProfile As Polyline = RectangularProfile3
                                        dbCollection = RectangularProfile3.GetOffsetCurves(Settings.CutOutExtension / 5)
                                        If dbCollection.Count > 0 Then
                                            RectangularProfile3 = dbCollection.Item(0) 'Input Polyline
                                            prevProfile.Dispose()
                                        End If
                                    Next
                                End If
                                newpolyline.Dispose()
                                newpolyline = dbCollection.Item(0)
                            Else
                                ' When no offset is produced, the piece is reversed and offset by
                                ' the negated distance, which keeps the same side, then reversed
                                ' back to its original direction.
                                newpolyline.ReverseCurve()
                                dbCollection = newpolyline.GetOffsetCurves(-Settings.CutOutExtension)
                                If dbCollection.Count > 0 Then
                                    newpolyline.Dispose()
                                    newpolyline = dbCollection.Item(0) 'Input Polyline
                                    newpolyline.ReverseCurve()
                                End If
                            End If
                            ' The collection is emptied before it is disposed, so the curve kept
                            ' in newpolyline is no longer held by it.
                            For counter1 = 0 To dbCollection.Count - 1
                                dbCollection.RemoveAt(0)
                            Next
                            dbCollection.Dispose()
                        End If
                        ' The first accepted piece starts the result and takes the cabinet's
                        ' elevation; later pieces are appended with their last-vertex bulge
                        ' cleared.
                        If counter = 0 Then
                            newpline = newpolyline.Clone
                            newpline.Elevation = elevation
                        Else
                            newpolyline.SetBulgeAt(newpolyline.NumberOfVertices - 1, 0)
                            PolylineJoin2D(newpline, newpolyline)
                        End If
                    ElseIf bProfileOK = False And Abs(offsetval) > 0 Then 'Create profiles with Equal Vertices compared to Cabinet Polyline.
                        ' Off-profile piece with a corner or chamfer: it becomes the result
                        ' outright, replacing newpline, so the last such piece is the one kept.
                        newExPline = New Point3dCollection
                        bulge = New DoubleCollection
                        ' This loop reuses counter, so after this branch counter is no longer 0
                        ' and later on-profile pieces are joined onto newpline rather than
                        ' starting it.
                        For counter = 0 To newpolyline.NumberOfVertices - 1
                            pt = newpolyline.GetPoint3dAt(counter)
                            newExPline.Add(New Point3d(pt.X, pt.Y, pt.Z))
                            bulge.Add(newpolyline.GetBulgeAt(counter))
                        Next
                        If newpolyline.Closed = True Then
                            pt = newpolyline.GetPoint3dAt(0)
                            newExPline.Add(New Point3d(pt.X, pt.Y, pt.Z))
                            bulge.Add(0)
                        End If
                        direct = PlineDirection(newExPline, bulge)
                        If Abs(direct) < 0.00001 Then
                            direct = 0
                        End If
                        ' Direction within 1e-5 of zero is treated as 0 and reversed; otherwise
                        ' the piece is reversed whenever its turning sign disagrees with its
                        ' normal's Z sign.
                        If direct = 0 Or (direct > 0 And newpolyline.Normal.Z < 0) Or (direct < 0 And newpolyline.Normal.Z > 0) Then
                            newpolyline.ReverseCurve()
                        End If
                        newpolyline.Elevation = elevation
                        newpline = newpolyline.Clone
                    Else 'Offset Value of cutout should be 0
                        ' Covers on-profile pieces when an offset is set, which leaves the result
                        ' unchanged, and off-profile pieces without one, which are joined on as
                        ' they are.
                        newpolyline.SetBulgeAt(newpolyline.NumberOfVertices - 1, 0)
                        If Abs(offsetval) = 0 Then
                            If Not IsNothing(newpline) Then
                                PolylineJoin2D(newpline, newpolyline)
                            Else
                                newpline = newpolyline.Clone
                            End If
                        End If
                    End If
                    ' counter counts accepted pieces longer than 0.0001, and a counter of 0
                    ' decides whether a piece starts the result.
                    counter = counter + 1
                End If
                newpolyline.Dispose()
                CntResult = CntResult + 1
            Loop
            ' Pieces of a closed cabinet joined without a corner or chamfer are closed again; the
            ' single piece kept when an offset is set stays open.
            If closeval = True And Abs(offsetval) = 0 Then
                newpline.Closed = True
            End If
            ' If no piece was accepted, the result is a copy of the cabinet curve.
            If newpline Is Nothing Then newpline = newcurve.Clone
            newcurve.Dispose()
            ent = newpline.Clone
            counter1 = segments.Count - 1
            ' Always removes index 0, so the count fixed in counter1 disposes each remaining piece
            ' once.
            For i = 0 To counter1
                newcurve = segments.Item(0)
                segments.RemoveAt(0)
                newcurve.Dispose()
            Next
            segments.Dispose()
            newpline.Dispose()
            newpolyline.Dispose()
            If Not pln.IsDisposed Then pln.Dispose()
            If Settings.CutOutExtension < 0 Then
                Settings.CutOutExtension = -Settings.CutOutExtension
            End If
        Catch ex As Exception
            ' On any failure the shared extension is made positive again, the working copies are
            ' disposed, and ent is returned; ent is the new clone if the failure came after it was
            ' assigned.
            If Settings.CutOutExtension < 0 Then
                Settings.CutOutExtension = -Settings.CutOutExtension
            End If
            If newpline IsNot Nothing AndAlso Not newpline.IsDisposed Then newpline.Dispose()
            If pln IsNot Nothing AndAlso Not pln.IsDisposed Then pln.Dispose()
            Return ent
        End Try
        Return ent
    End Function

End Module
