' Measures the depths of boundary loops on a B-rep solid, and it also includes a helper that
' removes near-duplicate polyline vertices. DepthAtVertex is the core routine: it starts at a
' vertex and recursively follows edges that climb or fall in Z, adding up the vertical drop.
' GetNumberOfDepthsForLoop runs it at every loop vertex and counts the distinct results.
' GetDepthCornerRadiusChamferAngleWidth runs it at every loop vertex to find the smallest common
' depth. When the shared _Rounded flag is set, it also measures corner rounds and chamfer angles
' on the faces next to the loop. Every distance tolerance is a multiple of the shared Units value.
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Linq
Imports System.Math
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.DatabaseServices.Filters
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports CabinetRecognition.CustomClasses
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports scWCFCommonIntf
Imports Vertex = Autodesk.AutoCAD.BoundaryRepresentation.Vertex
Imports Face = Autodesk.AutoCAD.BoundaryRepresentation.Face
Imports Surface = Autodesk.AutoCAD.Geometry.Surface


Partial Public Class CabRec

    ''' <summary>
    ''' Merges consecutive vertices that lie closer than 0.001*Units. When points A, A', B have A'
    ''' near A, A takes A' bulge and A' is removed. A is then compared with B. The pair formed by
    ''' the last and first vertex of a closed polyline is never compared.
    ''' </summary>
    Private Sub ScrubPlineForDuplicatePoints(ByRef pline As Polyline)
        Dim index As Integer = 0
        Dim index2 As Integer = index + 1

        ' NumberOfVertices is read again on each pass, so the bound shrinks as vertices are
        ' removed.
        While index <= pline.NumberOfVertices - 2
            Dim pt1 As Point3d = pline.GetPoint3dAt(index)
            Dim pt2 As Point3d = pline.GetPoint3dAt(index2)
            If (pt1.DistanceTo(pt2) < 0.001 * Units) Then
                ' The bulge of the removed vertex governs the segment that follows it, so moving
                ' it to the kept vertex keeps that segment's shape.
                pline.SetBulgeAt(index, pline.GetBulgeAt(index2))
                pline.RemoveVertexAt(index2)
            Else
                ' The index only advances when no vertex was removed, so a run of several
                ' coincident points collapses into one.
                index += 1
                index2 = index + 1
            End If
        End While

    End Sub

    ''' <summary>
    ''' Adds to depth the total vertical travel from vrtx along a chain of non-horizontal edges, and
    ''' leaves endpt at the last vertex reached. Without UseNormal, or when normal.Z is not
    ''' positive, the chain only falls. With UseNormal and a positive normal.Z, it only rises.
    ''' Because each step must move more than 0.001*Units in the one allowed direction, the
    ''' recursion cannot loop back. Example: vertex Z 0, edge to Z -0.75, then edge to Z -1 gives
    ''' depth 1. When several qualifying edges leave one vertex, all their drops are added and endpt
    ''' keeps the last branch visited. The strpt argument is passed through unchanged.
    ''' </summary>
    Private Sub DepthAtVertex(ByRef depth As Double, ByRef vrtx As Vertex, ByVal normal As Vector3d, UseNormal As Boolean, ByRef strpt As Point3d, ByRef endpt As Point3d)
        Dim nextpt As New Point3d
        Dim vrtpt As Point3d = vrtx.Point
        Dim nextedg As Edge
        Dim nextvrt As Vertex
        Dim pt1 As New Point3d
        Dim pt2 As New Point3d

        For Each nextedg In vrtx.Edges
            Using ned As Edge = nextedg
                'accounts for circlular references  
                pt1 = nextedg.Vertex1.Point
                pt2 = nextedg.Vertex2.Point

                ' Horizontal edges are skipped, so only walls contribute depth.
                If Abs(pt1.Z - pt2.Z) > 0.001 * Units Then
                    ' The far end of the edge is whichever endpoint is not at the current vertex.
                    If vrtpt.DistanceTo(pt1) > 0.001 * Units Then
                        nextpt = pt1
                        nextvrt = nextedg.Vertex1
                    Else
                        nextpt = pt2
                        nextvrt = nextedg.Vertex2
                    End If

                    ' The neighbour vertex is disposed once its branch of the recursion finishes.
                    Using nextvrt
                        'if normal.Z < 0 Then polyline is clockwise and vice versa. 
                        If UseNormal Then
                            If normal.Z > 0 Then 'normal points down same as Z if ok
                                ' Given the earlier edge filter, the tolerance test here always
                                ' holds for a non-horizontal edge, so the direction test is what
                                ' decides.
                                If Abs(nextpt.Z - vrtpt.Z) > 0.001 * Units And nextpt.Z < vrtpt.Z Then
                                    depth += Abs(vrtpt.Z - nextpt.Z)
                                    endpt = nextpt
                                    DepthAtVertex(depth, nextvrt, normal, UseNormal, strpt, endpt)
                                End If
                            Else
                                ' A non-positive normal.Z reverses the walk so that it climbs
                                ' instead.
                                If Abs(nextpt.Z - vrtpt.Z) > 0.001 * Units And nextpt.Z > vrtpt.Z Then
                                    depth += Abs(vrtpt.Z - nextpt.Z)
                                    endpt = nextpt
                                    DepthAtVertex(depth, nextvrt, normal, UseNormal, strpt, endpt)
                                End If
                            End If
                        Else
                            ' With UseNormal False, the normal argument is ignored and the walk
                            ' always falls.
                            If (Abs(nextpt.Z - vrtpt.Z) > 0.001 * Units) And (nextpt.Z < vrtpt.Z) Then
                                depth += Abs(vrtpt.Z - nextpt.Z)
                                endpt = nextpt
                                DepthAtVertex(depth, nextvrt, normal, UseNormal, strpt, endpt)
                            End If
                        End If
                    End Using

                End If
            End Using
        Next

    End Sub

    ''' <summary>
    ''' Counts how many distinct falling depths occur across the vertices of the loop. Depths within
    ''' 0.001*Units of each other count once. A vertex with no falling edge yields depth 0, which
    ''' also counts as a depth. Example: vertex depths 0.5, 0.5, 0.75 and 0 give a count of 3.
    ''' </summary>
    Private Function GetNumberOfDepthsForLoop(ByRef lp As BoundaryLoop) As Integer
        Dim vrt As Vertex
        Dim nextedg As Edge
        Dim i As Integer
        ' The normal only matters when UseNormal is True, so this upward vector has no effect
        ' here.
        Dim normal As New Vector3d(0, 0, 1)
        Dim depth As Double
        ' A VB Collection is used as a simple list of distinct depth values.
        Dim depths As New Collection
        Dim found As Boolean

        ' Any exception ends the walk silently, and the count gathered so far is returned.
        Try
            For Each nextedg In lp.Edges
                'one loop for each vertex
                Using ned As Edge = nextedg
                    ' Each edge is visited from both ends, so a shared vertex is measured twice.
                    ' The duplicate test below absorbs the repeat.
                    For i = 1 To 2
                        vrt = nextedg.Vertex1
                        If i = 2 Then vrt = nextedg.Vertex2

                        Using vrt
                            depth = 0
                            ' The vertex point is passed as both start and end; the end point
                            ' result is not used here.
                            DepthAtVertex(depth, vrt, normal, False, vrt.Point, vrt.Point)
                            ' Despite its name, found means the depth is new and should be added.
                            found = True

                            For Each d As Double In depths
                                If Abs(d - depth) < 0.001 * Units Then
                                    found = False
                                    Exit For
                                End If
                            Next

                            If found Then depths.Add(depth)
                        End Using
                    Next
                End Using
            Next
        Catch ex As System.Exception
        End Try

        Return depths.Count

    End Function

    ''' <summary>
    ''' Returns through depth the smallest common depth measured at the loop vertices. The incoming
    ''' depth is the starting upper bound, and 0 is returned when no depth is found. With _Rounded
    ''' set, it also returns the largest corner round radius and its direction (RndNormal). For a
    ''' straight edge leading off the loop, it returns the steepest tilted face next to the loop as
    ''' chamferangle in degrees, with chamferwidth measured from the incoming depth. When offDist is
    ''' supplied, it receives a plan distance from the point where the winning descent ends to the
    ''' loop edge's circle or line.
    ''' </summary>
    Private Sub GetDepthCornerRadiusChamferAngleWidth(ByRef lp As BoundaryLoop, ByRef depth As Double, ByRef cornerradius As Double, ByRef RndNormal As Vector3d, ByRef chamferangle As Double, ByRef chamferwidth As Double, normalin As Vector3d, UseNormal As Boolean, Optional ByRef offDist As Object = Nothing)
        Dim depth2, cdepth As Double
        Dim vpt, endpt As New Point3d
        Dim nextvrt As Vertex
        Dim nextedg As Edge
        Dim cedge As Edge
        Dim nxtedg As Edge = Nothing
        Dim pt1, pt2 As Point3d
        Dim nurb As NurbCurve3d
        Dim crv As Curve3d
        Dim crv2d As Curve2d
        Dim xarc As ExternalCurve3d
        Dim arc As CircularArc3d
        Dim ln As LineSegment3d
        Dim ellipse As EllipticalArc3d
        Dim clp As BoundaryLoop
        Dim cface As Face
        Dim csrf As Surface
        Dim env() As Interval
        Dim umid, vmid As Double
        Dim pt2d As Point2d
        Dim psrf As PointOnSurface
        Dim vec As Vector3d
        Dim ang1, ang2 As Double
        Dim i As Integer
        Dim check1, foundcedge, infreeedgeloop As Boolean

        ' depth2 is the running minimum; starting at the incoming depth means only equal or
        ' shallower vertex depths replace it.
        depth2 = depth
        cornerradius = 0
        chamferangle = 0
        chamferwidth = 0
        ' didapply records that a straight edge next to the loop sits on a flat or vertical face
        ' while a depth exists; it drives the clean-up after the loop.
        Dim didapply As Boolean = False
        Dim pt3 As Point3d
        Dim depthcommonfound As Boolean = False

        ' An exception, including a failed cast of an edge curve, ends the scan silently, and the
        ' values gathered so far go through the final clean-up.
        Try
            For Each nextedg In lp.Edges
                'one loop for each vertex
                Using ned As Edge = nextedg
                    For i = 1 To 2
                        If i = 2 Then
                            nextvrt = nextedg.Vertex2
                        Else
                            nextvrt = nextedg.Vertex1
                        End If

                        cdepth = 0
                        ' endpt receives the vertex where the descent ends and is used by the
                        ' offDist measurement below.
                        DepthAtVertex(cdepth, nextvrt, normalin, UseNormal, nextvrt.Point, endpt)

                        ' If the walk disposed this vertex, it is fetched again from the edge so
                        ' the rounded checks below can read it.
                        If nextvrt.IsDisposed Then
                            If i = 2 Then
                                nextvrt = nextedg.Vertex2
                            Else
                                nextvrt = nextedg.Vertex1
                            End If
                        End If

                        ' A depth under 0.0001*Units counts as no wall at this vertex.
                        If Abs(cdepth) > 0.0001 * Units Then
                            depthcommonfound = True

                            ' Ties within 0.001*Units also pass, so offDist is refreshed by the
                            ' last vertex at the minimum depth.
                            If cdepth < depth2 Or Abs(cdepth - depth2) < 0.001 * Units Then
                                depth2 = cdepth
                                If Not IsNothing(offDist) Then
                                    Dim pt2d1 As New Point2d(endpt.X, endpt.Y)
                                    ' A loop edge that is neither a circular arc nor a line leaves
                                    ' offDist unchanged.
                                    xarc = DirectCast(nextedg.Curve, ExternalCurve3d)
                                    Using xarc
                                        If xarc.IsCircularArc Then
                                            arc = xarc.NativeCurve
                                            Using arc
                                                ' Only the center and radius are kept, giving a full
                                                ' 2D circle, so the distance is measured to the
                                                ' whole circle in plan view.
                                                crv2d = New CircularArc2d(New Point2d(arc.Center.X, arc.Center.Y), arc.Radius)
                                            End Using
                                            offDist = crv2d.GetDistanceTo(pt2d1)
                                        ElseIf (xarc.IsLine Or xarc.IsLineSegment) Then
                                            ln = xarc.NativeCurve
                                            Using ln
                                                ' Line2d is unbounded, so the distance is
                                                ' perpendicular to the edge's infinite line rather
                                                ' than to the segment.
                                                crv2d = New Line2d(New Point2d(ln.StartPoint.X, ln.StartPoint.Y), New Point2d(ln.EndPoint.X, ln.EndPoint.Y))
                                            End Using
                                            offDist = crv2d.GetDistanceTo(pt2d1)
                                        End If
                                    End Using
                                End If
                            End If
                        Else
                            ' A loop made of a single elliptical edge with no wall at its first
                            ' vertex keeps the incoming depth as its depth instead of reporting
                            ' none.
                            If i = 1 And depthcommonfound = False And lp.Edges.Count = 1 Then
                                xarc = DirectCast(nextedg.Curve, ExternalCurve3d)
                                Using xarc
                                    If xarc.IsEllipticalArc Then
                                        ' Since depth2 still equals the incoming depth at this
                                        ' point, the comparison below leaves it unchanged; only
                                        ' the found flag has an effect.
                                        cdepth = depth
                                        depthcommonfound = True
                                        If cdepth < depth2 Then
                                            depth2 = cdepth
                                        End If
                                    End If
                                End Using
                            End If
                        End If

                        ' The rounded checks inspect every edge that leaves the loop vertex, not
                        ' only the loop's own edges.
                        If _Rounded Then
                            vpt = nextvrt.Point

                            For Each cedge In nextvrt.Edges
                                Using ced As Edge = cedge
                                    'accounts for circular references  
                                    pt1 = cedge.Vertex1.Point
                                    pt2 = cedge.Vertex2.Point
                                    ' An edge counts if either endpoint differs in Z from the
                                    ' vertex, so it runs up or down away from the loop.
                                    If Abs(vpt.Z - pt1.Z) > 0.001 * Units Or Abs(vpt.Z - pt2.Z) > 0.001 * Units Then

                                        nurb = cedge.GetCurveAsNurb()
                                        Using nrb As NurbCurve3d = nurb
                                            ' Degree 1 marks a straight edge and goes to the
                                            ' chamfer branch; any other degree is treated as a
                                            ' round.
                                            If nrb.Degree <> 1 Then
                                                crv = nurb
                                                'does not handle rounds at ends of arc or nurb
                                                Using crvreference As Curve3d = crv
                                                    ' The chord test ignores tiny or closed curves, and
                                                    ' loops with two or fewer edges are skipped.
                                                    If crv.StartPoint.DistanceTo(crv.EndPoint) > 0.01 * Units And lp.Edges.Count > 2 Then
                                                        xarc = DirectCast(cedge.Curve, ExternalCurve3d)
                                                        Using xarc
                                                            If xarc.IsCircularArc Then
                                                                arc = xarc.NativeCurve
                                                                Using arc
                                                                    If Not arc.IsClosed Then
                                                                        ' The test uses the arc radius, but the stored value
                                                                        ' is the plan-view chord between the arc ends. For a
                                                                        ' quarter-round from floor to wall of radius r, that
                                                                        ' chord equals r.
                                                                        If arc.Radius > cornerradius Then
                                                                            cornerradius = arc.EndPoint.DistanceTo(New Point3d(arc.StartPoint.X, arc.StartPoint.Y, arc.EndPoint.Z))
                                                                            ' The middle of three sample points is the arc
                                                                            ' midpoint; the vector from the center to it gives
                                                                            ' the outward direction of the round.
                                                                            pt3 = arc.GetSamplePoints(3)(1).Point
                                                                            RndNormal = New Vector3d(pt3.X - arc.Center.X, pt3.Y - arc.Center.Y, pt3.Z - arc.Center.Z)
                                                                            ' Where no wall depth was found, the round itself
                                                                            ' supplies the depth.
                                                                            If cdepth = 0 Then
                                                                                depthcommonfound = True
                                                                                depth2 = cornerradius
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End Using
                                                            ElseIf xarc.IsEllipticalArc Then
                                                                ellipse = xarc.NativeCurve
                                                                Using ellipse
                                                                    If Not ellipse.IsClosed Then
                                                                        ' For an elliptical round the minor radius is tried
                                                                        ' first, and the major radius is tried only when it
                                                                        ' is the smaller of the two.
                                                                        If ellipse.MinorRadius > cornerradius Then
                                                                            cornerradius = ellipse.MinorRadius
                                                                            pt3 = ellipse.GetSamplePoints(3)(1).Point
                                                                            RndNormal = New Vector3d(pt3.X - ellipse.Center.X, pt3.Y - ellipse.Center.Y, pt3.Z - ellipse.Center.Z)
                                                                            If cdepth = 0 Then
                                                                                depthcommonfound = True
                                                                                depth2 = cornerradius
                                                                            End If
                                                                        End If
                                                                        If ellipse.MinorRadius > ellipse.MajorRadius Then
                                                                            If ellipse.MajorRadius > cornerradius Then
                                                                                cornerradius = ellipse.MajorRadius
                                                                                pt3 = ellipse.GetSamplePoints(3)(1).Point
                                                                                RndNormal = New Vector3d(pt3.X - ellipse.Center.X, pt3.Y - ellipse.Center.Y, pt3.Z - ellipse.Center.Z)
                                                                                If cdepth = 0 Then
                                                                                    depthcommonfound = True
                                                                                    depth2 = cornerradius
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End Using
                                                            ElseIf xarc.IsNurbCurve Then
                                                                ' For a NURBS edge the round size is its vertical
                                                                ' rise from start to end, with no direction
                                                                ' recorded.
                                                                cornerradius = Abs(crv.StartPoint.Z - crv.EndPoint.Z)
                                                                If cdepth = 0 Then
                                                                    depthcommonfound = True
                                                                    depth2 = cornerradius
                                                                End If
                                                            End If
                                                        End Using
                                                    End If
                                                End Using
                                            Else
                                                crv = nurb
                                                Using crvreference As Curve3d = crv
                                                    ' Same size and edge count filter as the round
                                                    ' branch.
                                                    If crv.StartPoint.DistanceTo(crv.EndPoint) > 0.01 * Units And lp.Edges.Count > 2 Then
                                                        'assume smooth coplanar faces rise from connecting bordering planes to form chamfer 
                                                        'smooth so normal between line segment direction all have same normal direction
                                                        foundcedge = False
                                                        ' Of the loops on this side edge, only one that also
                                                        ' contains the current loop edge is examined, which
                                                        ' ties the side edge to a face bordering the loop.
                                                        For Each clp In cedge.Loops
                                                            infreeedgeloop = False
                                                            check1 = False

                                                            For Each nxtedg In clp.Edges
                                                                Using ked As Edge = nxtedg
                                                                    ' Edges are matched with Equals, not by reference,
                                                                    ' because each enumeration yields new wrapper
                                                                    ' objects.
                                                                    If ked.Equals(nextedg) Then
                                                                        infreeedgeloop = True
                                                                        check1 = True
                                                                    End If
                                                                End Using
                                                                If check1 Then Exit For
                                                            Next

                                                            If infreeedgeloop Then
                                                                'flat chamfer on free running loops from flat to vertical
                                                                Using clp
                                                                    cface = clp.Face
                                                                    Using cface
                                                                        csrf = cface.Surface
                                                                        Using csrf
                                                                            ' The normal is sampled at the middle of the surface
                                                                            ' parameter envelope, which for a planar face gives
                                                                            ' its single normal.
                                                                            env = csrf.GetEnvelope()
                                                                            umid = env(0).LowerBound + (env(0).Length / 2.0)
                                                                            vmid = env(1).LowerBound + (env(1).Length / 2.0)
                                                                            pt2d = New Point2d(umid, vmid)
                                                                            psrf = New PointOnSurface(csrf, pt2d)
                                                                            Using psrf
                                                                                vec = psrf.GetNormal(pt2d)
                                                                            End Using
                                                                        End Using
                                                                        ' Without this flip, a face running against its
                                                                        ' surface would report the opposite normal and a
                                                                        ' mirrored angle.
                                                                        If Not cface.IsOrientToSurface Then vec = vec.Negate()
                                                                        ' A normal Z outside 0.1 to 0.9 marks a face as
                                                                        ' nearly flat or nearly vertical, about 84 or 26
                                                                        ' degrees or more from the Z axis, and it is not
                                                                        ' treated as a chamfer.
                                                                        If Abs(vec.Z) > 0.1 And Abs(vec.Z) < 0.9 Then
                                                                            'if face is horizontal or vertical don't bother
                                                                            ang1 = Abs(Acos(vec.Z)) 'in radians
                                                                            ' A downward-facing normal gives an angle above 90
                                                                            ' degrees; it is taken from 180, so Z -0.7071 (135) also
                                                                            ' yields 45.
                                                                            If ang1 > PI / 2 Then ang1 = PI - ang1
                                                                            ' The width uses the incoming depth, not depth2.
                                                                            ' Example: normal Z 0.5 gives 60 degrees, and with
                                                                            ' depth 0.5 the width is 0.5*tan 60, about 0.866.
                                                                            ang2 = Abs(depth * Tan(ang1))
                                                                            ang1 = ang1 * (180.0 / PI)
                                                                            ' The steepest chamfer angle wins, and its width is
                                                                            ' kept with it.
                                                                            If ang1 > chamferangle Then
                                                                                chamferangle = ang1
                                                                                chamferwidth = ang2
                                                                            End If
                                                                        Else
                                                                            ' Finding such a face also ends the search over this
                                                                            ' side edge's remaining loops.
                                                                            If depthcommonfound = True Then didapply = True
                                                                            foundcedge = True
                                                                        End If
                                                                    End Using
                                                                End Using
                                                            End If
                                                            If foundcedge = True Then Exit For  ' take only first loop of face
                                                        Next
                                                    End If
                                                End Using
                                            End If
                                        End Using

                                    End If
                                End Using
                            Next
                        End If
                        ' The vertex is disposed explicitly because it was not wrapped in a Using
                        ' block.
                        nextvrt.Dispose()
                    Next

                End Using
            Next
        Catch ex As System.Exception
        End Try

        'Old code to handle possible ill-formed depth setting
        If didapply And chamferwidth > 0.0 Then
            ' When a flat or vertical neighbour face was found, a chamfer measured elsewhere is
            ' discarded.
            chamferangle = 0
            chamferwidth = 0
        Else
            If didapply = True Then
                ' On a rounded loop with no chamfer or round, the depth is kept. If none was
                ' recorded, it falls back to cdepth, which is the value from the last vertex
                ' processed.
                If _Rounded And chamferangle = 0 And cornerradius = 0 Then
                    'fixes reeding failure
                    If depth2 = 0 And cdepth > 0 Then depth2 = cdepth
                    depthcommonfound = True
                ElseIf Not (depthcommonfound And cornerradius > 0) Then
                    depthcommonfound = False
                    cornerradius = 0
                End If
            End If
        End If

        ' A loop with no depth evidence reports 0 rather than the incoming bound.
        If depthcommonfound Then
            depth = depth2
        Else
            depth = 0
        End If

    End Sub


End Class
