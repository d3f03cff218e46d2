' Stand-in for the AutoCAD .NET API: 2D booleans of profiles (outer loop with holes; lines and arcs), used by
' Solid3d.BooleanOperation and Slice on prisms that share their extrusion axis. The loops are cut into an arrangement
' of edges at every crossing and touching point, each edge is kept when the result lies on its left and not on its
' right, and the kept edges are traced into loops again (outer counter-clockwise, holes clockwise).
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.DatabaseServices

    ''' <summary>
    ''' Combine works in stages. ToSegs first turns each ProfileLoop into Seg2 lists, and a circle
    ''' becomes two half-turn arcs. Every segment is then cut where GeIntersect.Curves or a nearby
    ''' endpoint meets it, and close points are merged into shared vertices. Each edge is tested a
    ''' short step to either side with ray-parity point-in-profile checks, and the surviving loops
    ''' are rejoined by Simplify. Each hole goes to the smallest outer loop that contains it. All
    ''' tolerances scale with the largest side of the box around every input segment.
    ''' </summary>
    Friend Enum ProfileOp
        Difference
        Intersection
        Union
    End Enum

    ''' <summary>A line (bulge 0) or arc segment from P0 to P1.</summary>
    Friend Class Seg2
        Public P0, P1 As Point2d
        Public Bulge As Double
        Public Sub New(p0 As Point2d, p1 As Point2d, bulge As Double)
            Me.P0 = p0 : Me.P1 = p1 : Me.Bulge = bulge
        End Sub
        Public ReadOnly Property IsArc As Boolean
            Get
                Return Bulge <> 0
            End Get
        End Property
        ''' <summary>Signed sweep (positive counter-clockwise).</summary>
        Public ReadOnly Property Sweep As Double
            Get
                Return 4 * Math.Atan(Bulge)
            End Get
        End Property
        Public ReadOnly Property Center As Point2d
            Get
                Dim chord = P0.GetVectorTo(P1)
                Dim c = chord.Length
                Dim th = Sweep
                Dim r = c / (2 * Math.Sin(Math.Abs(th) / 2))
                Dim mid = P0 + chord * 0.5
                Dim h = r * Math.Cos(Math.Abs(th) / 2)
                Dim left = New Vector2d(-chord.Y, chord.X).GetNormal()
                ' a counter-clockwise arc has its centre on the left of the chord when it sweeps less than half a turn
                Return mid + left * (h * Math.Sign(th))
            End Get
        End Property
        Public ReadOnly Property Radius As Double
            Get
                Return Center.DistanceTo(P0)
            End Get
        End Property
        Public Function PointAt(t As Double) As Point2d
            If Not IsArc Then Return P0 + P0.GetVectorTo(P1) * t
            Dim c = Center
            Dim a0 = c.GetVectorTo(P0).Angle
            Dim a = a0 + Sweep * t
            Dim r = c.DistanceTo(P0)
            Return New Point2d(c.X + r * Math.Cos(a), c.Y + r * Math.Sin(a))
        End Function
        Public Function TangentAt(t As Double) As Vector2d
            If Not IsArc Then Return P0.GetVectorTo(P1).GetNormal()
            Dim c = Center
            Dim radial = c.GetVectorTo(PointAt(t)).GetNormal()
            Return If(Sweep > 0, New Vector2d(-radial.Y, radial.X), New Vector2d(radial.Y, -radial.X))
        End Function
        ''' <summary>Parameter 0..1 of a point on the segment.</summary>
        Public Function ParamOf(p As Point2d) As Double
            If Not IsArc Then
                Dim d = P0.GetVectorTo(P1)
                Return P0.GetVectorTo(p).DotProduct(d) / d.LengthSqrd
            End If
            Dim c = Center
            Dim a0 = c.GetVectorTo(P0).Angle, a = c.GetVectorTo(p).Angle
            Dim da = a - a0
            If Sweep > 0 Then
                While da < -0.000000001
                    da += 2 * Math.PI
                End While
            Else
                While da > 0.000000001
                    da -= 2 * Math.PI
                End While
            End If
            Return da / Sweep
        End Function
        Public Function DistanceTo(p As Point2d) As Double
            If Not IsArc Then
                Dim t = Math.Max(0, Math.Min(1, ParamOf(p)))
                Return PointAt(t).DistanceTo(p)
            End If
            Dim t2 = ParamOf(p)
            If t2 >= 0 AndAlso t2 <= 1 Then Return Math.Abs(Center.DistanceTo(p) - Radius)
            Return Math.Min(P0.DistanceTo(p), P1.DistanceTo(p))
        End Function
        Public Function SubSeg(t0 As Double, t1 As Double, a As Point2d, b As Point2d) As Seg2
            If Not IsArc Then Return New Seg2(a, b, 0)
            Return New Seg2(a, b, Math.Tan(Sweep * (t1 - t0) / 4))
        End Function
        Public Function Reversed() As Seg2
            Return New Seg2(P1, P0, -Bulge)
        End Function
        Public Function To3d() As Curve3d
            If Not IsArc Then Return New LineSegment3d(New Point3d(P0.X, P0.Y, 0), New Point3d(P1.X, P1.Y, 0))
            Dim c = Center
            Dim c3 = New Point3d(c.X, c.Y, 0)
            Return New CircularArc3d(c3, If(Sweep > 0, Vector3d.ZAxis, Vector3d.ZAxis.Negate()), c3.GetVectorTo(New Point3d(P0.X, P0.Y, 0)), Radius, 0, Math.Abs(Sweep))
        End Function
        ''' <summary>Number of times a ray from p in direction d crosses the segment.</summary>
        Public Function Crossings(p As Point2d, d As Vector2d) As Integer
            If Not IsArc Then
                Dim e = P0.GetVectorTo(P1)
                Dim den = d.CrossProduct(e)
                If Math.Abs(den) < 1.0E-300 Then Return 0
                Dim w = p.GetVectorTo(P0)
                Dim t = w.CrossProduct(e) / den      ' along the ray
                Dim u = w.CrossProduct(d) / den      ' along the segment
                Return If(t > 0 AndAlso u >= 0 AndAlso u < 1, 1, 0)
            End If
            Dim c = Center, r = Radius
            Dim f = c.GetVectorTo(p)
            Dim qa = d.DotProduct(d), qb = 2 * f.DotProduct(d), qc = f.DotProduct(f) - r * r
            Dim disc = qb * qb - 4 * qa * qc
            If disc <= 0 Then Return 0
            Dim n = 0
            For Each t In {(-qb - Math.Sqrt(disc)) / (2 * qa), (-qb + Math.Sqrt(disc)) / (2 * qa)}
                If t <= 0 Then Continue For
                Dim q = p + d * t
                Dim s = ParamOf(q)
                If s >= 0 AndAlso s < 1 Then n += 1
            Next
            Return n
        End Function
    End Class

    Friend Module ProfileBoolean

        Friend Function ToSegs(lp As ProfileLoop) As List(Of Seg2)
            Dim r As New List(Of Seg2)
            If lp.IsCircle Then
                Dim a = New Point2d(lp.Center.X + lp.Radius, lp.Center.Y), b = New Point2d(lp.Center.X - lp.Radius, lp.Center.Y)
                r.Add(New Seg2(a, b, 1)) : r.Add(New Seg2(b, a, 1))
                Return r
            End If
            Dim n = lp.Pts.Count
            For i = 0 To n - 1
                Dim p0 = lp.Pts(i), p1 = lp.Pts((i + 1) Mod n)
                If p0.DistanceTo(p1) < 0.000000000001 Then Continue For
                r.Add(New Seg2(p0, p1, lp.Bulges(i)))
            Next
            Return r
        End Function

        Private ReadOnly RayDir As New Vector2d(Math.Cos(0.1234567), Math.Sin(0.1234567))

        Private Function InsideLoop(segs As List(Of Seg2), p As Point2d) As Boolean
            Dim n = 0
            For Each s In segs
                n += s.Crossings(p, RayDir)
            Next
            Return (n Mod 2) = 1
        End Function
        ''' <summary>Inside the material of a profile: inside the outer loop, outside every hole.</summary>
        Private Function InsideProfile(outer As List(Of Seg2), holes As List(Of List(Of Seg2)), p As Point2d) As Boolean
            If Not InsideLoop(outer, p) Then Return False
            Return Not holes.Any(Function(h) InsideLoop(h, p))
        End Function

        Private Class HalfEdge
            Public V0, V1 As Integer
            Public Seg As Seg2
            Public Used As Boolean
        End Class

        ''' <summary>The boolean of profile A with profile B: a list of (outer, holes) pieces.</summary>
        Friend Function Combine(aOuter As ProfileLoop, aHoles As List(Of ProfileLoop), bOuter As ProfileLoop, bHoles As List(Of ProfileLoop), op As ProfileOp) As List(Of Tuple(Of ProfileLoop, List(Of ProfileLoop)))
            Dim aO = ToSegs(aOuter), bO = ToSegs(bOuter)
            Dim aH = aHoles.Select(Function(h) ToSegs(h)).ToList(), bH = bHoles.Select(Function(h) ToSegs(h)).ToList()
            Dim all As New List(Of Seg2)
            all.AddRange(aO) : all.AddRange(aH.SelectMany(Function(h) h)) : all.AddRange(bO) : all.AddRange(bH.SelectMany(Function(h) h))
            If all.Count = 0 Then Return New List(Of Tuple(Of ProfileLoop, List(Of ProfileLoop)))

            Dim minX = all.Min(Function(s) Math.Min(s.P0.X, s.P1.X)), maxX = all.Max(Function(s) Math.Max(s.P0.X, s.P1.X))
            Dim minY = all.Min(Function(s) Math.Min(s.P0.Y, s.P1.Y)), maxY = all.Max(Function(s) Math.Max(s.P0.Y, s.P1.Y))
            Dim size = Math.Max(1.0E-09, Math.Max(maxX - minX, maxY - minY))
            Dim tol = size * 0.000000001
            Dim eps = size * 0.0000001

            ' split every segment where another crosses or touches it
            Dim pieces As New List(Of Seg2)
            Dim ge = all.Select(Function(s) s.To3d()).ToList()
            For i = 0 To all.Count - 1
                Dim s = all(i)
                Dim ts As New List(Of Double)
                For j = 0 To all.Count - 1
                    If j = i Then Continue For
                    For Each p3 In GeIntersect.Curves(ge(i), ge(j))
                        ts.Add(s.ParamOf(New Point2d(p3.X, p3.Y)))
                    Next
                    For Each e In {all(j).P0, all(j).P1}
                        If s.DistanceTo(e) <= tol * 10 Then ts.Add(s.ParamOf(e))
                    Next
                Next
                Dim cuts = ts.Where(Function(t) t > 0.000000001 AndAlso t < 1 - 0.000000001).OrderBy(Function(t) t).ToList()
                Dim prevT = 0.0, prevP = s.P0
                For Each t In cuts
                    If t - prevT < 0.000000001 Then Continue For
                    Dim p = s.PointAt(t)
                    pieces.Add(s.SubSeg(prevT, t, prevP, p))
                    prevT = t : prevP = p
                Next
                pieces.Add(s.SubSeg(prevT, 1, prevP, s.P1))
            Next

            ' vertices and edges (shared boundaries only once)
            Dim verts As New List(Of Point2d)
            Dim vid = Function(p As Point2d) As Integer
                          For k = 0 To verts.Count - 1
                              If verts(k).DistanceTo(p) <= tol * 100 Then Return k
                          Next
                          verts.Add(p)
                          Return verts.Count - 1
                      End Function
            Dim edges As New List(Of HalfEdge)
            For Each s In pieces
                If s.P0.DistanceTo(s.P1) <= tol * 100 Then Continue For
                Dim v0 = vid(s.P0), v1 = vid(s.P1)
                If v0 = v1 Then Continue For
                Dim mid = s.PointAt(0.5)
                If edges.Any(Function(e) ((e.V0 = v0 AndAlso e.V1 = v1) OrElse (e.V0 = v1 AndAlso e.V1 = v0)) AndAlso e.Seg.PointAt(0.5).DistanceTo(mid) <= tol * 1000) Then Continue For
                edges.Add(New HalfEdge With {.V0 = v0, .V1 = v1, .Seg = s})
            Next

            Dim inResult = Function(p As Point2d) As Boolean
                               Dim ia = InsideProfile(aO, aH, p), ib = InsideProfile(bO, bH, p)
                               Select Case op
                                   Case ProfileOp.Difference : Return ia AndAlso Not ib
                                   Case ProfileOp.Intersection : Return ia AndAlso ib
                                   Case Else : Return ia OrElse ib
                               End Select
                           End Function
            Dim kept As New List(Of HalfEdge)
            For Each e In edges
                Dim m = e.Seg.PointAt(0.5), t = e.Seg.TangentAt(0.5)
                Dim left = New Vector2d(-t.Y, t.X) * eps
                Dim l = inResult(m + left), r = inResult(m - left)
                If l AndAlso Not r Then kept.Add(e)
                If r AndAlso Not l Then kept.Add(New HalfEdge With {.V0 = e.V1, .V1 = e.V0, .Seg = e.Seg.Reversed()})
            Next

            ' trace loops keeping the result on the left: at each vertex take the first kept edge clockwise from the way back
            Dim loops As New List(Of List(Of Seg2))
            For Each start In kept
                If start.Used Then Continue For
                Dim lp As New List(Of Seg2)
                Dim cur = start
                Dim ok = False
                For guard = 0 To kept.Count
                    cur.Used = True
                    lp.Add(cur.Seg)
                    Dim back = cur.Seg.TangentAt(1).Negate()
                    Dim ab = back.Angle
                    Dim best As HalfEdge = Nothing, bestCw = Double.MaxValue
                    For Each c In kept
                        If c.V0 <> cur.V1 Then Continue For
                        If c.Used AndAlso c IsNot start Then Continue For
                        Dim cw = ab - c.Seg.TangentAt(0).Angle
                        While cw <= 0.000000001
                            cw += 2 * Math.PI
                        End While
                        If cw < bestCw Then bestCw = cw : best = c
                    Next
                    If best Is Nothing Then Exit For
                    If best Is start Then ok = True : Exit For
                    cur = best
                Next
                If ok AndAlso lp.Count >= 1 Then loops.Add(lp)
            Next

            ' loops back to profile loops, joining pieces of the same line or circle
            Dim outers As New List(Of ProfileLoop), holes As New List(Of ProfileLoop)
            For Each l In loops
                Dim pl = Simplify(l, tol * 1000)
                If pl Is Nothing Then Continue For
                Dim a = pl.SignedArea
                If Math.Abs(a) <= size * size * 0.000000000001 Then Continue For
                If pl.IsCircle Then
                    If SegsArea(l) > 0 Then outers.Add(pl) Else holes.Add(pl)
                ElseIf a > 0 Then
                    outers.Add(pl)
                Else
                    holes.Add(pl)
                End If
            Next
            Dim result = outers.Select(Function(o) Tuple.Create(o, New List(Of ProfileLoop))).ToList()
            For Each h In holes
                Dim p = ToSegs(h)(0).PointAt(0.5)
                Dim owner = result.Where(Function(o) InsideLoop(ToSegs(o.Item1), p)).OrderBy(Function(o) Math.Abs(o.Item1.SignedArea)).FirstOrDefault()
                If owner IsNot Nothing Then owner.Item2.Add(h)
            Next
            Return result
        End Function

        Private Function SegsArea(l As List(Of Seg2)) As Double
            Dim lp As New ProfileLoop()
            For Each s In l
                lp.Pts.Add(s.P0) : lp.Bulges.Add(s.Bulge)
            Next
            Return lp.SignedArea
        End Function

        ''' <summary>Joins consecutive collinear lines and arcs of the same circle; a loop that is one whole circle becomes a circle.</summary>
        Private Function Simplify(l As List(Of Seg2), tol As Double) As ProfileLoop
            Dim segs = New List(Of Seg2)(l)
            Dim changed = True
            While changed AndAlso segs.Count > 1
                changed = False
                For i = 0 To segs.Count - 1
                    Dim a = segs(i), b = segs((i + 1) Mod segs.Count)
                    If segs.Count < 2 Then Exit For
                    Dim joined As Seg2 = Nothing
                    If Not a.IsArc AndAlso Not b.IsArc Then
                        Dim da = a.P0.GetVectorTo(a.P1), db = b.P0.GetVectorTo(b.P1)
                        If Math.Abs(da.GetNormal().CrossProduct(db.GetNormal())) < 0.000000001 AndAlso da.DotProduct(db) > 0 Then joined = New Seg2(a.P0, b.P1, 0)
                    ElseIf a.IsArc AndAlso b.IsArc AndAlso Math.Sign(a.Sweep) = Math.Sign(b.Sweep) AndAlso a.Center.DistanceTo(b.Center) <= tol AndAlso Math.Abs(a.Radius - b.Radius) <= tol Then
                        Dim total = a.Sweep + b.Sweep
                        If Math.Abs(total) < 2 * Math.PI - 0.000000001 Then joined = New Seg2(a.P0, b.P1, Math.Tan(total / 4))
                    End If
                    If joined IsNot Nothing Then
                        segs(i) = joined
                        segs.RemoveAt((i + 1) Mod segs.Count)
                        changed = True
                        Exit For
                    End If
                Next
            End While
            If segs.Count = 0 Then Return Nothing
            If segs.All(Function(s) s.IsArc) AndAlso segs.All(Function(s) s.Center.DistanceTo(segs(0).Center) <= tol AndAlso Math.Abs(s.Radius - segs(0).Radius) <= tol) Then
                If Math.Abs(segs.Sum(Function(s) s.Sweep)) > 2 * Math.PI - 0.000001 Then Return ProfileLoop.Circle(segs(0).Center, segs(0).Radius)
            End If
            Dim lp As New ProfileLoop()
            For Each s In segs
                lp.Pts.Add(s.P0) : lp.Bulges.Add(s.Bulge)
            Next
            Return lp
        End Function
    End Module

End Namespace
