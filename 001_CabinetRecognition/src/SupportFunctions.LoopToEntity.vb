Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Partial Module SupportFunctions

    ''' <summary>
    ''' Joins the curves of one loop (clones of Brep edge curves, in any order and direction) into a
    ''' single entity lying on plane. A loop that is one full circle becomes a Circle, unless
    ''' ForOutside asks for an outline, which is always a Polyline. Every other loop becomes a
    ''' Polyline: lines give straight segments, circular arcs give bulges, other curves are followed
    ''' through sample points. The Polyline is closed when the chain ends where it started.
    ''' Returns Nothing for an empty collection. The curves are not disposed.
    ''' </summary>
    Public Function ConvertLoopToEntity(ByRef Curves As Collection, ByVal plane As Plane, Optional ByVal ForOutside As Boolean = False) As Entity

        If Curves Is Nothing OrElse Curves.Count = 0 Then Return Nothing

        Dim toPlane As Matrix3d = Matrix3d.WorldToPlane(plane)
        Dim toWorld As Matrix3d = toPlane.Inverse()
        Dim tol As Double = 0.0001 * Units

        ' Each piece: its points on the plane (start first, end last) and the bulge of each span.
        Dim pieces As New List(Of List(Of Point2d))
        Dim bulges As New List(Of List(Of Double))

        For Each item As Object In Curves
            Dim crv As Curve3d = TryCast(item, Curve3d)
            If crv Is Nothing Then Continue For
            If TypeOf crv Is ExternalCurve3d Then
                Dim native As Curve3d = CType(crv, ExternalCurve3d).NativeCurve
                If native IsNot Nothing Then crv = native
            End If

            Dim pts As New List(Of Point2d)
            Dim blg As New List(Of Double)
            If TypeOf crv Is CircularArc3d Then
                Dim arc As CircularArc3d = CType(crv, CircularArc3d)
                Dim c As Point2d = ToPlane2d(arc.Center, toPlane)
                Dim s As Point2d = ToPlane2d(arc.StartPoint, toPlane)
                Dim e As Point2d = ToPlane2d(arc.EndPoint, toPlane)
                Dim ccw As Boolean = arc.Normal.TransformBy(toPlane).Z >= 0
                Dim a1 As Double = Math.Atan2(s.Y - c.Y, s.X - c.X)
                Dim a2 As Double = Math.Atan2(e.Y - c.Y, e.X - c.X)
                Dim sweep As Double
                If ccw Then
                    sweep = a2 - a1
                    While sweep <= tol : sweep += 2 * Math.PI : End While
                Else
                    sweep = a2 - a1
                    While sweep >= -tol : sweep -= 2 * Math.PI : End While
                End If

                If s.GetDistanceTo(e) < tol Then
                    ' A full circle.
                    If Curves.Count = 1 AndAlso Not ForOutside Then
                        Dim ctr As Point3d = New Point3d(c.X, c.Y, 0).TransformBy(toWorld)
                        Return New Circle(ctr, plane.Normal, arc.Radius)
                    End If
                    ' Two half circles, each with bulge 1 (or -1 clockwise).
                    Dim opposite As New Point2d(2 * c.X - s.X, 2 * c.Y - s.Y)
                    Dim half As Double = If(ccw, 1.0, -1.0)
                    pts.Add(s) : blg.Add(half)
                    pts.Add(opposite) : blg.Add(half)
                    pts.Add(s)
                Else
                    pts.Add(s) : blg.Add(Math.Tan(sweep / 4))
                    pts.Add(e)
                End If
            ElseIf TypeOf crv Is LineSegment3d Then
                pts.Add(ToPlane2d(crv.StartPoint, toPlane)) : blg.Add(0)
                pts.Add(ToPlane2d(crv.EndPoint, toPlane))
            Else
                ' Splines, ellipses and other curves: straight spans through sample points.
                Dim samples() As PointOnCurve3d = crv.GetSamplePoints(24)
                For Each poc As PointOnCurve3d In samples
                    Dim p As Point2d = ToPlane2d(poc.Point, toPlane)
                    If pts.Count = 0 OrElse pts(pts.Count - 1).GetDistanceTo(p) > tol Then
                        If pts.Count > 0 Then blg.Add(0)
                        pts.Add(p)
                    End If
                Next
            End If
            If pts.Count > 1 Then
                pieces.Add(pts)
                bulges.Add(blg)
            End If
        Next

        If pieces.Count = 0 Then Return Nothing

        ' Chain the pieces: each next piece is the one with an end nearest the current end,
        ' reversed when its end point is the nearer one.
        Dim chainPts As New List(Of Point2d)(pieces(0))
        Dim chainBlg As New List(Of Double)(bulges(0))
        Dim used(pieces.Count - 1) As Boolean
        used(0) = True
        For n As Integer = 1 To pieces.Count - 1
            Dim last As Point2d = chainPts(chainPts.Count - 1)
            Dim best As Integer = -1, bestRev As Boolean = False, bestDist As Double = Double.MaxValue
            For k As Integer = 0 To pieces.Count - 1
                If used(k) Then Continue For
                Dim dStart As Double = last.GetDistanceTo(pieces(k)(0))
                Dim dEnd As Double = last.GetDistanceTo(pieces(k)(pieces(k).Count - 1))
                If dStart < bestDist Then best = k : bestRev = False : bestDist = dStart
                If dEnd < bestDist Then best = k : bestRev = True : bestDist = dEnd
            Next
            used(best) = True
            Dim pts As New List(Of Point2d)(pieces(best))
            Dim blg As New List(Of Double)(bulges(best))
            If bestRev Then
                pts.Reverse()
                blg.Reverse()
                For i As Integer = 0 To blg.Count - 1
                    blg(i) = -blg(i)
                Next
            End If
            ' The joint point is shared: drop the current end when the piece starts on it.
            If bestDist < tol Then chainPts.RemoveAt(chainPts.Count - 1) Else chainBlg.Add(0)
            chainPts.AddRange(pts)
            chainBlg.AddRange(blg)
        Next

        Dim closed As Boolean = chainPts.Count > 2 AndAlso chainPts(0).GetDistanceTo(chainPts(chainPts.Count - 1)) < tol
        If closed Then chainPts.RemoveAt(chainPts.Count - 1)

        Dim pline As New Polyline
        For i As Integer = 0 To chainPts.Count - 1
            Dim b As Double = If(i < chainBlg.Count, chainBlg(i), 0)
            pline.AddVertexAt(i, chainPts(i), b, 0, 0)
        Next
        pline.Closed = closed
        pline.TransformBy(toWorld)
        Return pline

    End Function

    Private Function ToPlane2d(ByVal pt As Point3d, ByVal toPlane As Matrix3d) As Point2d
        Dim p As Point3d = pt.TransformBy(toPlane)
        Return New Point2d(p.X, p.Y)
    End Function

    ''' <summary>
    ''' Lengthens an open polyline at both ends, along its first and last straight segments, until
    ''' each end meets the current profile outline (set through Initialize). An end already on or
    ''' beyond the outline, an arc end, a closed polyline or no profile leaves that end as it was.
    ''' </summary>
    Public Sub ExtendPolylineToOutsideProfile(ByVal poly As Polyline)

        If poly Is Nothing OrElse _CurrentProfileEnt Is Nothing OrElse poly.Closed OrElse poly.NumberOfVertices < 2 Then Exit Sub
        Dim last As Integer = poly.NumberOfVertices - 1

        If poly.GetBulgeAt(0) = 0 Then
            Dim p0 As Point3d = poly.GetPoint3dAt(0)
            Dim dir As Vector3d = poly.GetPoint3dAt(1).GetVectorTo(p0)
            Dim hit As Point3d
            If NearestProfileHit(p0, dir, hit) Then poly.SetPointAt(0, New Point2d(hit.X, hit.Y))
        End If
        If poly.GetBulgeAt(last - 1) = 0 Then
            Dim pn As Point3d = poly.GetPoint3dAt(last)
            Dim dir As Vector3d = poly.GetPoint3dAt(last - 1).GetVectorTo(pn)
            Dim hit As Point3d
            If NearestProfileHit(pn, dir, hit) Then poly.SetPointAt(last, New Point2d(hit.X, hit.Y))
        End If

    End Sub

    ''' <summary>
    ''' The nearest crossing of the current profile along a ray from basePt in direction dir.
    ''' </summary>
    Private Function NearestProfileHit(ByVal basePt As Point3d, ByVal dir As Vector3d, ByRef hit As Point3d) As Boolean
        If dir.Length = 0 Then Return False
        Dim found As Boolean = False
        Using ray As New Ray
            ray.BasePoint = basePt
            ray.UnitDir = dir.GetNormal()
            Dim pts As New Point3dCollection
            _CurrentProfileEnt.IntersectWith(ray, Intersect.OnBothOperands, pts, IntPtr.Zero, IntPtr.Zero)
            Dim best As Double = Double.MaxValue
            For Each p As Point3d In pts
                Dim d As Double = New Point3d(p.X, p.Y, basePt.Z).DistanceTo(basePt)
                If d > 0.0001 * Units AndAlso d < best Then
                    best = d
                    hit = p
                    found = True
                End If
            Next
        End Using
        Return found
    End Function

End Module
