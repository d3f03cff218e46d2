' Stand-in for the AutoCAD .NET API: Solid3d and Region. A solid is kept as lumps: a closed profile (outer loop of
' lines/arcs, inner loops as through-holes) in a local frame, extruded between two heights. Boxes, extrusions, moves
' and rotations are exact; faces, edges, extents and mass properties are derived from that (see BoundaryRepresentation).
' Booleans and slices handle the cases a panel needs (through-holes, cuts across the extrusion, whole pieces) and
' throw GeneralModelingFailure otherwise, as a modeller does when it cannot do the job.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors

Namespace Autodesk.AutoCAD.DatabaseServices

    ''' <summary>A closed planar loop of points with bulges (or a circle), in a lump's local XY.</summary>
    Friend Class ProfileLoop
        Public Pts As New List(Of Point2d)
        Public Bulges As New List(Of Double)
        Public IsCircle As Boolean
        Public Center As Point2d
        Public Radius As Double
        Public Function Clone() As ProfileLoop
            Return New ProfileLoop With {.Pts = New List(Of Point2d)(Pts), .Bulges = New List(Of Double)(Bulges), .IsCircle = IsCircle, .Center = Center, .Radius = Radius}
        End Function
        Public Shared Function Circle(c As Point2d, r As Double) As ProfileLoop
            Return New ProfileLoop With {.IsCircle = True, .Center = c, .Radius = r}
        End Function
        Public ReadOnly Property SignedArea As Double
            Get
                If IsCircle Then Return Math.PI * Radius * Radius
                Dim s = 0.0, n = Pts.Count
                For i = 0 To n - 1
                    Dim a = Pts(i), b = Pts((i + 1) Mod n)
                    s += a.X * b.Y - b.X * a.Y
                Next
                s /= 2
                For i = 0 To n - 1
                    Dim bl = Bulges(i)
                    If bl = 0 Then Continue For
                    Dim c = Pts(i).DistanceTo(Pts((i + 1) Mod n))
                    Dim th = 4 * Math.Atan(Math.Abs(bl))
                    Dim r = c / (2 * Math.Sin(th / 2))
                    s += Math.Sign(bl) * r * r * (th - Math.Sin(th)) / 2
                Next
                Return s
            End Get
        End Property
        Public Sub Reverse()
            If IsCircle Then Return
            Dim n = Pts.Count
            Dim np As New List(Of Point2d), nb As New List(Of Double)
            For k = 0 To n - 1
                Dim oi = (n - k) Mod n
                np.Add(Pts(oi)) : nb.Add(-Bulges((oi - 1 + n) Mod n))
            Next
            Pts = np : Bulges = nb
        End Sub
        ''' <summary>Points along the loop, arcs split in steps (for moments, containment and extents).</summary>
        Public Function Sample(Optional perArc As Integer = 24) As List(Of Point2d)
            Dim r As New List(Of Point2d)
            If IsCircle Then
                For i = 0 To 4 * perArc - 1
                    Dim a = 2 * Math.PI * i / (4 * perArc)
                    r.Add(New Point2d(Center.X + Radius * Math.Cos(a), Center.Y + Radius * Math.Sin(a)))
                Next
                Return r
            End If
            Dim n = Pts.Count
            For i = 0 To n - 1
                r.Add(Pts(i))
                If Bulges(i) <> 0 Then
                    Dim arc = New CircularArc2d(Pts(i), Pts((i + 1) Mod n), Bulges(i), False)
                    Dim sa = arc.Center.GetVectorTo(Pts(i)).Angle
                    Dim sweep = 4 * Math.Atan(Bulges(i))
                    For k = 1 To perArc - 1
                        Dim a = sa + sweep * k / perArc
                        r.Add(New Point2d(arc.Center.X + arc.Radius * Math.Cos(a), arc.Center.Y + arc.Radius * Math.Sin(a)))
                    Next
                End If
            Next
            Return r
        End Function
        Public Function Contains(p As Point2d) As Boolean
            If IsCircle Then Return p.DistanceTo(Center) < Radius
            Dim poly = Sample()
            Dim inside = False
            Dim j = poly.Count - 1
            For i = 0 To poly.Count - 1
                If ((poly(i).Y > p.Y) <> (poly(j).Y > p.Y)) AndAlso p.X < (poly(j).X - poly(i).X) * (p.Y - poly(i).Y) / (poly(j).Y - poly(i).Y) + poly(i).X Then inside = Not inside
                j = i
            Next
            Return inside
        End Function
        Public Sub Transform2d(f As Func(Of Point2d, Point2d), mirror As Boolean)
            If IsCircle Then
                Dim edge = f(New Point2d(Center.X + Radius, Center.Y))
                Center = f(Center) : Radius = Center.DistanceTo(edge)
                Return
            End If
            Pts = Pts.Select(f).ToList()
            If mirror Then Bulges = Bulges.Select(Function(b) -b).ToList()
        End Sub
    End Class

    ''' <summary>A prism: profile (outer CCW, holes CW) in the frame's XY, from Z0 to Z1 along the frame's Z.</summary>
    Friend Class Lump
        Public Frame As Matrix3d = Matrix3d.Identity
        Public Outer As ProfileLoop
        Public Holes As New List(Of ProfileLoop)
        Public Z0, Z1 As Double
        Public Function Clone() As Lump
            Return New Lump With {.Frame = Frame, .Outer = Outer.Clone(), .Holes = Holes.Select(Function(h) h.Clone()).ToList(), .Z0 = Z0, .Z1 = Z1}
        End Function
        Public Sub Normalize()
            If Z1 < Z0 Then
                Dim t = Z0 : Z0 = Z1 : Z1 = t
            End If
            If Outer.SignedArea < 0 Then Outer.Reverse()
            For Each h In Holes
                If Not h.IsCircle AndAlso h.SignedArea > 0 Then h.Reverse()
            Next
        End Sub
        Public ReadOnly Property Area2d As Double
            Get
                Return Math.Abs(Outer.SignedArea) - Holes.Sum(Function(h) Math.Abs(h.SignedArea))
            End Get
        End Property
        Public ReadOnly Property Volume As Double
            Get
                Return Area2d * (Z1 - Z0) * Math.Abs(Frame.Determinant)
            End Get
        End Property
        Public Function ToWorld(p As Point2d, z As Double) As Point3d
            Return New Point3d(p.X, p.Y, z).TransformBy(Frame)
        End Function
        Public ReadOnly Property Axis As Vector3d
            Get
                Return Vector3d.ZAxis.TransformBy(Frame)
            End Get
        End Property
        ''' <summary>Points whose box is the lump's world extents: vertices plus the extreme points of arcs and circles.</summary>
        Public Function WorldPoints() As List(Of Point3d)
            Dim r As New List(Of Point3d)
            For Each lp In {Outer}.Concat(Holes)
                For Each z In {Z0, Z1}
                    If lp.IsCircle Then
                        AddArcExtremes(r, lp.Center, New Point2d(lp.Center.X + lp.Radius, lp.Center.Y), 2 * Math.PI, z)
                        Continue For
                    End If
                    Dim n = lp.Pts.Count
                    For i = 0 To n - 1
                        r.Add(ToWorld(lp.Pts(i), z))
                        If lp.Bulges(i) <> 0 Then
                            Dim s = New Seg2(lp.Pts(i), lp.Pts((i + 1) Mod n), lp.Bulges(i))
                            AddArcExtremes(r, s.Center, lp.Pts(i), s.Sweep, z)
                        End If
                    Next
                Next
            Next
            Return r
        End Function
        Private Sub AddArcExtremes(r As List(Of Point3d), c2 As Point2d, start2 As Point2d, sweep As Double, z As Double)
            Dim c = ToWorld(c2, z)
            Dim u = c.GetVectorTo(ToWorld(start2, z))
            Dim rad = New Vector2d(start2.X - c2.X, start2.Y - c2.Y)
            Dim v = c.GetVectorTo(ToWorld(c2 + New Vector2d(-rad.Y, rad.X), z))
            If sweep < 0 Then v = v.Negate()
            Dim total = Math.Abs(sweep)
            r.Add(c + u * Math.Cos(total) + v * Math.Sin(total))
            For k = 0 To 2
                Dim th = Math.Atan2(v(k), u(k))
                For Each t In {th, th + Math.PI}
                    Dim a = t
                    While a < 0
                        a += 2 * Math.PI
                    End While
                    While a >= 2 * Math.PI
                        a -= 2 * Math.PI
                    End While
                    If a <= total + 0.000000001 Then r.Add(c + u * Math.Cos(a) + v * Math.Sin(a))
                Next
            Next
        End Sub
        ''' <summary>Area moments about the 2D centroid: A, cx, cy, Sxx=∫x², Syy=∫y², Sxy=∫xy (holes subtracted).</summary>
        Public Function AreaMoments() As Double()
            Dim A = 0.0, Mx = 0.0, My = 0.0, Ixx = 0.0, Iyy = 0.0, Ixy = 0.0
            For Each lp In {Outer}.Concat(Holes)
                Dim poly = lp.Sample(180)
                If lp.IsCircle AndAlso lp IsNot Outer Then poly.Reverse()
                Dim n = poly.Count
                For i = 0 To n - 1
                    Dim p = poly(i), q = poly((i + 1) Mod n)
                    Dim c = p.X * q.Y - q.X * p.Y
                    A += c / 2
                    Mx += (p.X + q.X) * c / 6 : My += (p.Y + q.Y) * c / 6
                    Ixx += (p.X * p.X + p.X * q.X + q.X * q.X) * c / 12
                    Iyy += (p.Y * p.Y + p.Y * q.Y + q.Y * q.Y) * c / 12
                    Ixy += (p.X * q.Y + 2 * p.X * p.Y + 2 * q.X * q.Y + q.X * p.Y) * c / 24
                Next
            Next
            If Math.Abs(A) < 1.0E-300 Then Return {0, 0, 0, 0, 0, 0}
            Dim cx = Mx / A, cy = My / A
            Return {A, cx, cy, Ixx - A * cx * cx, Iyy - A * cy * cy, Ixy - A * cx * cy}
        End Function
    End Class

    Public Enum BooleanOperationType
        BoolUnite = 0
        BoolIntersect = 1
        BoolSubtract = 2
    End Enum

    Public Class MassProperties
        Public Property Volume As Double
        Public Property Centroid As Point3d
        Public Property MomentsOfInertia As Vector3d
        Public Property ProductsOfInertia As Vector3d
        Public Property PrincipalMoments As Vector3d
        Public Property PrincipalAxes As Vector3d()
        Public Property RadiiOfGyration As Vector3d
        Public Property Extents As Extents3d
    End Class
    Public Class Solid3dMassProperties
        Inherits MassProperties
    End Class

    Public Class SweepOptions
        ''' <summary>Checks that the entity is a closed planar curve or region (what can be extruded).</summary>
        Public Function CheckSweepCurve(sweepEntity As Entity, displayErrorMessages As Boolean) As Boolean
            Try
                Region.FromEntity(sweepEntity)
                Return True
            Catch ex As Runtime.Exception
                Return False
            End Try
        End Function
        Public Function CheckSweepCurve(sweepEntity As Entity, ByRef planarity As Integer, ByRef pnt As Point3d, ByRef vec As Vector3d, ByRef closed As Boolean, ByRef approxArcLen As Double, displayErrorMessages As Boolean) As Boolean
            Dim ok = CheckSweepCurve(sweepEntity, displayErrorMessages)
            closed = ok : planarity = If(ok, 1, 0)
            If ok Then
                Dim r = Region.FromEntity(sweepEntity)
                vec = r.Normal : pnt = Point3d.Origin.TransformBy(r.Frame)
            End If
            Return ok
        End Function
        Public Property TaperAngle As Double
        Public Property DraftAngle As Double
        Public Property Align As SweepOptionsAlignOption
        Public Property BasePoint As Point3d
        Public Property Bank As Boolean
        Public Property CheckIntersections As Boolean
        Public Property ScaleFactor As Double = 1
        Public Property TwistAngle As Double
    End Class
    Public Class SweepOptionsBuilder
        Public Sub New()
        End Sub
        Public Property TaperAngle As Double
        Public Property DraftAngle As Double
        Public Property Align As SweepOptionsAlignOption
        Public Property BasePoint As Point3d
        Public Property Bank As Boolean
        Public Property CheckIntersections As Boolean
        Public Property ScaleFactor As Double = 1
        Public Property TwistAngle As Double
        Public Function ToSweepOptions() As SweepOptions
            Return New SweepOptions() With {.TaperAngle = TaperAngle, .DraftAngle = DraftAngle, .Align = Align, .BasePoint = BasePoint, .Bank = Bank, .ScaleFactor = ScaleFactor, .TwistAngle = TwistAngle}
        End Function
    End Class
    Public Enum SweepOptionsAlignOption
        NoAlignment = 0
        AlignSweepEntityToPath = 1
        TranslateSweepEntityToPath = 2
        TranslatePathToSweepEntity = 3
    End Enum
    Public Class RevolveOptions
        Public Property DraftAngle As Double
        Public Property TwistAngle As Double
    End Class

    Public Class Solid3d
        Inherits Entity
        Friend Lumps As New List(Of Lump)
        Friend FaceMaterials As New Dictionary(Of Integer, ObjectId)
        Friend FaceColors As New Dictionary(Of Integer, Color)
        Public Property RecordHistory As Boolean
        Public Property ShowHistory As Boolean
        Public Sub New()
        End Sub
        Protected Friend Overrides Sub CopyStateFrom(src As DBObject)
            Lumps = Lumps.Select(Function(l) l.Clone()).ToList()
            FaceMaterials = New Dictionary(Of Integer, ObjectId)(FaceMaterials)
            FaceColors = New Dictionary(Of Integer, Color)(FaceColors)
        End Sub
        Public ReadOnly Property IsNull As Boolean
            Get
                Return Lumps.Count = 0
            End Get
        End Property
        Public ReadOnly Property SolidType As String
            Get
                ' Always "Extrusion" in this stub, whatever created the solid; AutoCAD reports the
                ' kind of primitive or operation, such as "Box".
                Return "Extrusion"
            End Get
        End Property
        Friend Shared Function Rect(x0 As Double, y0 As Double, x1 As Double, y1 As Double) As ProfileLoop
            Return New ProfileLoop With {.Pts = New List(Of Point2d) From {New Point2d(x0, y0), New Point2d(x1, y0), New Point2d(x1, y1), New Point2d(x0, y1)}, .Bulges = New List(Of Double) From {0, 0, 0, 0}}
        End Function
        ''' <summary>Box centred on the origin.</summary>
        Public Sub CreateBox(xLen As Double, yLen As Double, zLen As Double)
            If xLen <= 0 OrElse yLen <= 0 OrElse zLen <= 0 Then Throw New Runtime.Exception(ErrorStatus.InvalidInput)
            Lumps.Clear() : FaceMaterials.Clear()
            Lumps.Add(New Lump With {.Outer = Rect(-xLen / 2, -yLen / 2, xLen / 2, yLen / 2), .Z0 = -zLen / 2, .Z1 = zLen / 2})
        End Sub
        ''' <summary>Extrudes a region along its normal (negative height goes the other way); taper must be 0.</summary>
        Public Sub Extrude(region As Region, height As Double, taperAngle As Double)
            If region Is Nothing OrElse region.Outer Is Nothing Then Throw New Runtime.Exception(ErrorStatus.InvalidInput)
            If Math.Abs(height) < 0.000000001 Then Throw New Runtime.Exception(ErrorStatus.InvalidInput)
            Lumps.Clear() : FaceMaterials.Clear()
            ' The taperAngle argument is ignored, so every extrusion has straight walls; AutoCAD's
            ' Extrude applies the taper angle to the side faces.
            Dim l = New Lump With {.Frame = region.Frame, .Outer = region.Outer.Clone(), .Holes = region.Holes.Select(Function(h) h.Clone()).ToList(), .Z0 = 0, .Z1 = height}
            l.Normalize()
            Lumps.Add(l)
        End Sub
        Public Sub ExtrudeAlongPath(region As Region, path As Curve, taperAngle As Double)
            ' Only the chord from the path's start to its end point counts, and only its component
            ' along the region normal. AutoCAD sweeps the region along the whole path, so a curved
            ' or oblique path gives a different solid there.
            Dim v = path.StartPoint.GetVectorTo(path.EndPoint)
            Extrude(region, v.DotProduct(region.Normal), taperAngle)
        End Sub
        ''' <summary>Extrudes a closed curve or region along a direction (its component along the profile normal).</summary>
        Public Sub CreateExtrudedSolid(profile As Entity, direction As Vector3d, options As SweepOptions)
            ' The SweepOptions argument is ignored, so taper, draft, twist, scale and alignment
            ' settings have no effect here, unlike AutoCAD.
            Dim reg = Region.FromEntity(profile)
            Extrude(reg, direction.DotProduct(reg.Normal), 0)
            Dim along = direction - reg.Normal * direction.DotProduct(reg.Normal)
            If along.Length > 0.000000001 Then
                ' an oblique direction shears the prism: kept as the perpendicular prism moved half way (plain approximation)
                TransformBy(Matrix3d.Displacement(along * 0.5))
            End If
        End Sub
        Public Sub CreateSweptSolid(sweepEntity As Entity, pathEntity As Entity, options As SweepOptions)
            ' The sweep follows only the straight chord between the path's end points, while
            ' AutoCAD sweeps the profile along the full path curve. A path that is not a Curve
            ' leaves c as Nothing.
            Dim c = TryCast(pathEntity, Curve)
            CreateExtrudedSolid(sweepEntity, c.StartPoint.GetVectorTo(c.EndPoint), options)
        End Sub
        Public Sub CreateRevolvedSolid(revEntity As Entity, axisPoint As Point3d, axisDir As Vector3d, revAngle As Double, startAngle As Double, options As RevolveOptions)
            ' AutoCAD builds a revolved solid here; this stub always throws NotImplementedYet.
            Throw New Runtime.Exception(ErrorStatus.NotImplementedYet, "Revolved solids are not kept by this stand-in.")
        End Sub
        Public Sub CreateFrustum(height As Double, xRadius As Double, yRadius As Double, topXRadius As Double)
            ' yRadius and topXRadius are ignored, so the result is always a circular cylinder of
            ' radius xRadius centred on the origin. AutoCAD builds an elliptical cone or frustum
            ' from all three radii.
            Lumps.Clear()
            Lumps.Add(New Lump With {.Outer = ProfileLoop.Circle(Point2d.Origin, xRadius), .Z0 = -height / 2, .Z1 = height / 2})
        End Sub
        Public Sub CreateWedge(xLen As Double, yLen As Double, zLen As Double)
            Lumps.Clear()
            Dim p = New ProfileLoop With {.Pts = New List(Of Point2d) From {New Point2d(-xLen / 2, -zLen / 2), New Point2d(xLen / 2, -zLen / 2), New Point2d(-xLen / 2, zLen / 2)}, .Bulges = New List(Of Double) From {0, 0, 0}}
            Dim frame = Matrix3d.AlignCoordinateSystem(Point3d.Origin, Vector3d.XAxis, Vector3d.YAxis, Vector3d.ZAxis, Point3d.Origin, Vector3d.XAxis, Vector3d.ZAxis, Vector3d.YAxis.Negate())
            Dim l = New Lump With {.Frame = frame, .Outer = p, .Z0 = -yLen / 2, .Z1 = yLen / 2}
            l.Normalize() : Lumps.Add(l)
        End Sub
        Public Sub CreateSphere(radius As Double)
            ' AutoCAD creates a sphere here; this stub always throws NotImplementedYet.
            Throw New Runtime.Exception(ErrorStatus.NotImplementedYet, "Spheres are not kept by this stand-in.")
        End Sub

        Public Overrides Sub TransformBy(m As Matrix3d)
            For Each l In Lumps
                l.Frame = m * l.Frame
            Next
        End Sub
        Friend Overrides Function ExtentPoints() As List(Of Point3d)
            Return Lumps.SelectMany(Function(l) l.WorldPoints()).ToList()
        End Function
        Public Overrides ReadOnly Property GeometricExtents As Extents3d
            Get
                If Lumps.Count = 0 Then Throw New Runtime.Exception(ErrorStatus.InvalidExtents, "Empty solid.")
                Return MyBase.GeometricExtents
            End Get
        End Property
        Friend Overrides Function GeSegments() As List(Of Curve3d)
            Dim r As New List(Of Curve3d)
            Using b As New BoundaryRepresentation.Brep(Me)
                For Each e In b.Edges
                    r.Add(DirectCast(e.Curve, ExternalCurve3d).NativeCurve)
                Next
            End Using
            Return r
        End Function

        Public ReadOnly Property Area As Double
            Get
                Using b As New BoundaryRepresentation.Brep(Me)
                    Return b.Faces.Sum(Function(f) f.GetArea())
                End Using
            End Get
        End Property

        Public ReadOnly Property MassProperties As Solid3dMassProperties
            Get
                Dim mp As New Solid3dMassProperties()
                Dim vol = 0.0
                Dim cen = New Vector3d(0, 0, 0)
                Dim T(2, 2) As Double  ' second moments ∫ r_i r_j dV about the world origin
                For Each l In Lumps
                    Dim am = l.AreaMoments()
                    Dim Ar = l.Area2d, H = l.Z1 - l.Z0
                    If Ar = 0 OrElse H = 0 Then Continue For
                    Dim det = Math.Abs(l.Frame.Determinant)
                    Dim v = Ar * H * det
                    Dim cLocal = New Point3d(am(1), am(2), (l.Z0 + l.Z1) / 2)
                    Dim cw = cLocal.TransformBy(l.Frame)
                    vol += v : cen += cw.GetAsVector() * v
                    ' local central second moments (per unit density) mapped by the frame's linear part: M = F S F^T
                    Dim S(,) As Double = {{am(3) * H, am(5) * H, 0}, {am(5) * H, am(4) * H, 0}, {0, 0, Ar * H * H * H / 12}}
                    Dim F(2, 2) As Double
                    For i = 0 To 2
                        For j = 0 To 2
                            F(i, j) = l.Frame(i, j)
                        Next
                    Next
                    For i = 0 To 2
                        For j = 0 To 2
                            Dim s2 = 0.0
                            For p1 = 0 To 2
                                For q1 = 0 To 2
                                    s2 += F(i, p1) * S(p1, q1) * F(j, q1)
                                Next
                            Next
                            T(i, j) += s2 * det + v * cw(i) * cw(j)
                        Next
                    Next
                Next
                mp.Volume = vol
                If vol > 0 Then cen = cen / vol
                mp.Centroid = Point3d.Origin + cen
                mp.MomentsOfInertia = New Vector3d(T(1, 1) + T(2, 2), T(0, 0) + T(2, 2), T(0, 0) + T(1, 1))
                mp.ProductsOfInertia = New Vector3d(T(0, 1), T(1, 2), T(0, 2))
                Dim mi = mp.MomentsOfInertia
                mp.RadiiOfGyration = If(vol > 0, New Vector3d(Math.Sqrt(Math.Abs(mi.X) / vol), Math.Sqrt(Math.Abs(mi.Y) / vol), Math.Sqrt(Math.Abs(mi.Z) / vol)), New Vector3d(0, 0, 0))
                ' principal moments and axes about the centroid
                Dim C(2, 2) As Double
                For i = 0 To 2
                    For j = 0 To 2
                        C(i, j) = T(i, j) - vol * cen(i) * cen(j)
                    Next
                Next
                Dim Inertia(2, 2) As Double
                Dim tr = C(0, 0) + C(1, 1) + C(2, 2)
                For p1 = 0 To 2
                    For q1 = 0 To 2
                        Inertia(p1, q1) = If(p1 = q1, tr, 0) - C(p1, q1)
                    Next
                Next
                Dim vals(2) As Double, vecs(2) As Vector3d
                Jacobi(Inertia, vals, vecs)
                mp.PrincipalMoments = New Vector3d(vals) : mp.PrincipalAxes = vecs
                If Lumps.Count > 0 Then mp.Extents = GeometricExtents
                Return mp
            End Get
        End Property
        Private Shared Sub Jacobi(a(,) As Double, ByRef vals() As Double, ByRef vecs() As Vector3d)
            Dim m(2, 2) As Double, v(2, 2) As Double
            For i = 0 To 2
                For j = 0 To 2
                    m(i, j) = a(i, j) : v(i, j) = If(i = j, 1, 0)
                Next
            Next
            For sweep = 0 To 50
                Dim off = Math.Abs(m(0, 1)) + Math.Abs(m(0, 2)) + Math.Abs(m(1, 2))
                If off < 1.0E-15 * (Math.Abs(m(0, 0)) + Math.Abs(m(1, 1)) + Math.Abs(m(2, 2)) + 1.0E-300) Then Exit For
                For p = 0 To 1
                    For q = p + 1 To 2
                        If Math.Abs(m(p, q)) < 1.0E-300 Then Continue For
                        Dim theta = (m(q, q) - m(p, p)) / (2 * m(p, q))
                        Dim t = Math.Sign(theta) / (Math.Abs(theta) + Math.Sqrt(theta * theta + 1))
                        If theta = 0 Then t = 1
                        Dim c = 1 / Math.Sqrt(t * t + 1), s = t * c
                        For k = 0 To 2
                            Dim mkp = m(k, p), mkq = m(k, q)
                            m(k, p) = c * mkp - s * mkq : m(k, q) = s * mkp + c * mkq
                        Next
                        For k = 0 To 2
                            Dim mpk = m(p, k), mqk = m(q, k)
                            m(p, k) = c * mpk - s * mqk : m(q, k) = s * mpk + c * mqk
                        Next
                        For k = 0 To 2
                            Dim vkp = v(k, p), vkq = v(k, q)
                            v(k, p) = c * vkp - s * vkq : v(k, q) = s * vkp + c * vkq
                        Next
                    Next
                Next
            Next
            Dim order = {0, 1, 2}.OrderBy(Function(k) m(k, k)).ToArray()
            vals = order.Select(Function(k) m(k, k)).ToArray()
            vecs = order.Select(Function(k) New Vector3d(v(0, k), v(1, k), v(2, k)).GetNormal()).ToArray()
        End Sub

        ' ---------------- booleans and slices ----------------

        ''' <summary>Lumps of other in this lump's frame: same axis, with their Z range; Nothing if the axes differ.</summary>
        Friend Shared Function InFrameOf(target As Lump, other As Lump) As Lump
            If Not target.Axis.IsParallelTo(other.Axis, New Tolerance(0.000001, 0.000001)) Then Return BoxInFrame(other, target.Frame)
            Dim toLocal = target.Frame.Inverse() * other.Frame
            Dim r = other.Clone()
            r.Frame = target.Frame
            Dim mirror = toLocal.Determinant < 0
            Dim zA = New Point3d(0, 0, other.Z0).TransformBy(toLocal).Z, zB = New Point3d(0, 0, other.Z1).TransformBy(toLocal).Z
            Dim f As Func(Of Point2d, Point2d) = Function(p)
                                                     Dim q = New Point3d(p.X, p.Y, other.Z0).TransformBy(toLocal)
                                                     Return New Point2d(q.X, q.Y)
                                                 End Function
            r.Outer.Transform2d(f, mirror)
            For Each h In r.Holes
                h.Transform2d(f, mirror)
            Next
            r.Z0 = Math.Min(zA, zB) : r.Z1 = Math.Max(zA, zB)
            r.Normalize()
            Return r
        End Function
        ''' <summary>A box-shaped lump (rectangle, no holes) whose edges lie along the frame's axes, as a prism in that
        ''' frame (a box is a prism along each of its edges); Nothing for any other lump.</summary>
        Private Shared Function BoxInFrame(b As Lump, frame As Matrix3d) As Lump
            If b.Outer.IsCircle OrElse b.Holes.Count > 0 OrElse b.Outer.Pts.Count <> 4 OrElse b.Outer.Bulges.Any(Function(x) Math.Abs(x) > 0.000000001) Then Return Nothing
            Dim toLocal = frame.Inverse()
            Dim cs As New List(Of Point3d)
            For Each z In {b.Z0, b.Z1}
                For Each p In b.Outer.Pts
                    cs.Add(b.ToWorld(p, z).TransformBy(toLocal))
                Next
            Next
            Dim mn = New Point3d(cs.Min(Function(q) q.X), cs.Min(Function(q) q.Y), cs.Min(Function(q) q.Z))
            Dim mx = New Point3d(cs.Max(Function(q) q.X), cs.Max(Function(q) q.Y), cs.Max(Function(q) q.Z))
            Dim tol = 0.000001 * (1 + mn.DistanceTo(mx))
            For Each q In cs
                If Math.Min(Math.Abs(q.X - mn.X), Math.Abs(q.X - mx.X)) > tol OrElse Math.Min(Math.Abs(q.Y - mn.Y), Math.Abs(q.Y - mx.Y)) > tol OrElse
                   Math.Min(Math.Abs(q.Z - mn.Z), Math.Abs(q.Z - mx.Z)) > tol Then Return Nothing
            Next
            Dim r = New Lump With {.Frame = frame, .Z0 = mn.Z, .Z1 = mx.Z,
                                   .Outer = New ProfileLoop With {.Pts = New List(Of Point2d) From {New Point2d(mn.X, mn.Y), New Point2d(mx.X, mn.Y), New Point2d(mx.X, mx.Y), New Point2d(mn.X, mx.Y)},
                                                                  .Bulges = New List(Of Double) From {0, 0, 0, 0}}}
            r.Normalize()
            Return r
        End Function
        Private Shared Function Disjoint(a As Lump, b As Lump) As Boolean
            Dim ea As New Extents3d(), eb As New Extents3d()
            For Each p In a.WorldPoints()
                ea.AddPoint(p)
            Next
            For Each p In b.WorldPoints()
                eb.AddPoint(p)
            Next
            Dim tol = 0.000001
            Return ea.MaxPoint.X <= eb.MinPoint.X + tol OrElse eb.MaxPoint.X <= ea.MinPoint.X + tol OrElse
                   ea.MaxPoint.Y <= eb.MinPoint.Y + tol OrElse eb.MaxPoint.Y <= ea.MinPoint.Y + tol OrElse
                   ea.MaxPoint.Z <= eb.MinPoint.Z + tol OrElse eb.MaxPoint.Z <= ea.MinPoint.Z + tol
        End Function
        Private Shared Function Touching(a As Lump, b As Lump) As Boolean
            Dim ea As New Extents3d(), eb As New Extents3d()
            For Each p In a.WorldPoints()
                ea.AddPoint(p)
            Next
            For Each p In b.WorldPoints()
                eb.AddPoint(p)
            Next
            Dim tol = 0.000001
            Return Not (ea.MaxPoint.X < eb.MinPoint.X - tol OrElse eb.MaxPoint.X < ea.MinPoint.X - tol OrElse
                        ea.MaxPoint.Y < eb.MinPoint.Y - tol OrElse eb.MaxPoint.Y < ea.MinPoint.Y - tol OrElse
                        ea.MaxPoint.Z < eb.MinPoint.Z - tol OrElse eb.MaxPoint.Z < ea.MinPoint.Z - tol)
        End Function

        Public Sub BooleanOperation(operation As BooleanOperationType, solid As Solid3d)
            If solid Is Nothing Then Throw New Runtime.Exception(ErrorStatus.InvalidInput)
            Select Case operation
                Case BooleanOperationType.BoolUnite
                    For Each o In solid.Lumps
                        Dim merged = False
                        For i = 0 To Lumps.Count - 1
                            Dim l = Lumps(i)
                            If Disjoint(l, o) AndAlso Not Touching(l, o) Then Continue For
                            Dim ol = InFrameOf(l, o)
                            If ol Is Nothing OrElse Math.Abs(ol.Z0 - l.Z0) > 0.000001 OrElse Math.Abs(ol.Z1 - l.Z1) > 0.000001 Then Continue For
                            Dim pcs = ProfileBoolean.Combine(l.Outer, l.Holes, ol.Outer, ol.Holes, ProfileOp.Union)
                            If pcs.Count <> 1 Then Continue For
                            Dim m = New Lump With {.Frame = l.Frame, .Outer = pcs(0).Item1, .Holes = pcs(0).Item2, .Z0 = l.Z0, .Z1 = l.Z1}
                            m.Normalize()
                            Lumps(i) = m : merged = True
                            Exit For
                        Next
                        If Not merged Then Lumps.Add(o.Clone())
                    Next
                Case BooleanOperationType.BoolSubtract
                    Dim result As New List(Of Lump)
                    For Each l In Lumps
                        Dim pieces = New List(Of Lump) From {l}
                        For Each o In solid.Lumps
                            Dim nextPieces As New List(Of Lump)
                            For Each p In pieces
                                nextPieces.AddRange(SubtractLump(p, o))
                            Next
                            pieces = nextPieces
                        Next
                        result.AddRange(pieces)
                    Next
                    Lumps = result
                Case BooleanOperationType.BoolIntersect
                    Dim result As New List(Of Lump)
                    For Each l In Lumps
                        For Each o In solid.Lumps
                            result.AddRange(CombineLump(l, o, ProfileOp.Intersection))
                        Next
                    Next
                    Lumps = result
            End Select
            Coalesce()
            solid.Lumps.Clear()
        End Sub
        Private Shared Function SubtractLump(l As Lump, o As Lump) As List(Of Lump)
            Return CombineLump(l, o, ProfileOp.Difference)
        End Function
        ''' <summary>l minus / and o for prisms on the same axis: the profile boolean over the common heights,
        ''' l unchanged above and below (difference) or nothing there (intersection).</summary>
        Private Shared Function CombineLump(l As Lump, o As Lump, op As ProfileOp) As List(Of Lump)
            If Disjoint(l, o) Then Return If(op = ProfileOp.Difference, New List(Of Lump) From {l}, New List(Of Lump))
            Dim ol = InFrameOf(l, o)
            If ol Is Nothing Then
                ' l a box: taken as a prism on o's axis
                Dim lb = BoxInFrame(l, o.Frame)
                ' AutoCAD's modeller combines solids in any relative orientation. Here a pair
                ' whose extrusion axes are not parallel works only when this lump is an
                ' axis-aligned box; any other case throws.
                If lb Is Nothing Then Throw New Runtime.Exception(ErrorStatus.GeneralModelingFailure, "Booleans of solids on different axes are not supported by this stand-in.")
                l = lb : ol = InFrameOf(l, o)
            End If
            Dim tz = Math.Max(1.0E-09, (l.Z1 - l.Z0) * 0.000000001)
            Dim zc0 = Math.Max(l.Z0, ol.Z0), zc1 = Math.Min(l.Z1, ol.Z1)
            If zc1 <= zc0 + tz Then Return If(op = ProfileOp.Difference, New List(Of Lump) From {l}, New List(Of Lump))
            Dim r As New List(Of Lump)
            If op = ProfileOp.Difference AndAlso zc0 > l.Z0 + tz Then
                Dim a = l.Clone() : a.Z1 = zc0 : r.Add(a)
            End If
            For Each pc In ProfileBoolean.Combine(l.Outer, l.Holes, ol.Outer, ol.Holes, op)
                Dim m = New Lump With {.Frame = l.Frame, .Outer = pc.Item1, .Holes = pc.Item2, .Z0 = zc0, .Z1 = zc1}
                m.Normalize()
                r.Add(m)
            Next
            If op = ProfileOp.Difference AndAlso zc1 < l.Z1 - tz Then
                Dim b = l.Clone() : b.Z0 = zc1 : r.Add(b)
            End If
            Return r
        End Function

        ''' <summary>Keeps the part on the side the plane normal points to; cuts across the extrusion axis are exact.</summary>
        Public Function Slice(pl As Plane, getNegHalfToo As Boolean) As Solid3d
            Dim keep As New List(Of Lump), neg As New List(Of Lump)
            For Each l In Lumps
                Dim pts = l.WorldPoints()
                Dim ds = pts.Select(Function(p) pl.SignedDistanceTo(p)).ToList()
                If ds.All(Function(d) d >= -0.000001) Then keep.Add(l) : Continue For
                If ds.All(Function(d) d <= 0.000001) Then neg.Add(l) : Continue For
                If l.Axis.IsParallelTo(pl.Normal, New Tolerance(0.000001, 0.000001)) Then
                    Dim toLocal = l.Frame.Inverse()
                    Dim z = pl.PointOnPlane.TransformBy(toLocal).Z
                    Dim up = pl.Normal.TransformBy(toLocal).Z > 0
                    Dim a = l.Clone(), b = l.Clone()
                    a.Z0 = z : b.Z1 = z   ' a above, b below
                    If up Then
                        keep.Add(a) : neg.Add(b)
                    Else
                        keep.Add(b) : neg.Add(a)
                    End If
                    Continue For
                End If
                If l.Axis.IsPerpendicularTo(pl.Normal, New Tolerance(0.000001, 0.000001)) Then
                    ' a cut along the extrusion: the profile is split by the plane's trace line
                    Dim toLocal = l.Frame.Inverse()
                    Dim cs = pl.GetCoordinateSystem()
                    Dim p0 = pl.PointOnPlane.TransformBy(toLocal)
                    Dim pu = (pl.PointOnPlane + cs.Xaxis).TransformBy(toLocal), pv = (pl.PointOnPlane + cs.Yaxis).TransformBy(toLocal)
                    Dim nl = p0.GetVectorTo(pu).CrossProduct(p0.GetVectorTo(pv))
                    Dim n2 = New Vector2d(nl.X, nl.Y)
                    Dim pos = (pl.PointOnPlane + pl.Normal).TransformBy(toLocal)
                    If n2.DotProduct(New Vector2d(pos.X - p0.X, pos.Y - p0.Y)) < 0 Then n2 = n2.Negate()
                    n2 = n2.GetNormal()
                    Dim along = New Vector2d(-n2.Y, n2.X)
                    Dim sample = l.Outer.Sample(8)
                    Dim big = 4 * (sample.Max(Function(q) Math.Abs(q.X - p0.X) + Math.Abs(q.Y - p0.Y)) + 1)
                    Dim o2 = New Point2d(p0.X, p0.Y)
                    Dim half = New ProfileLoop With {.Pts = New List(Of Point2d) From {o2 - along * big, o2 + along * big, o2 + along * big + n2 * big, o2 - along * big + n2 * big}, .Bulges = New List(Of Double) From {0, 0, 0, 0}}
                    If half.SignedArea < 0 Then half.Reverse()
                    For Each pc In ProfileBoolean.Combine(l.Outer, l.Holes, half, New List(Of ProfileLoop), ProfileOp.Intersection)
                        Dim m = New Lump With {.Frame = l.Frame, .Outer = pc.Item1, .Holes = pc.Item2, .Z0 = l.Z0, .Z1 = l.Z1}
                        m.Normalize() : keep.Add(m)
                    Next
                    For Each pc In ProfileBoolean.Combine(l.Outer, l.Holes, half, New List(Of ProfileLoop), ProfileOp.Difference)
                        Dim m = New Lump With {.Frame = l.Frame, .Outer = pc.Item1, .Holes = pc.Item2, .Z0 = l.Z0, .Z1 = l.Z1}
                        m.Normalize() : neg.Add(m)
                    Next
                    Continue For
                End If
                ' AutoCAD slices by any plane. Here a plane that is neither perpendicular nor
                ' parallel to a crossing lump's extrusion axis makes the whole call throw, and
                ' Lumps is left unchanged.
                Throw New Runtime.Exception(ErrorStatus.GeneralModelingFailure, "Slice not supported by this stand-in.")
            Next
            Lumps = keep
            Coalesce()
            If Not getNegHalfToo Then Return Nothing
            Dim r = New Solid3d() With {.LayerId = LayerId, .Color = Color}
            r.Lumps = neg
            r.Coalesce()
            Return r
        End Function
        Public Sub Slice(pl As Plane)
            Slice(pl, False)
        End Sub
        Public Function Slice(surface As Entity, getNegHalfToo As Boolean) As Solid3d
            ' AutoCAD slices a solid by a surface; this overload always throws.
            Throw New Runtime.Exception(ErrorStatus.GeneralModelingFailure, "Slice by a surface is not supported by this stand-in.")
        End Function
        ''' <summary>Stacked lumps (one on the other, profiles overlapping) belong to one body.</summary>
        Friend Shared Function Connected(a As Lump, b As Lump) As Boolean
            Dim ob = InFrameOf(a, b)
            If ob Is Nothing Then Return Not Disjoint(a, b)
            Dim tz = Math.Max(0.000000001, Math.Max(a.Z1 - a.Z0, ob.Z1 - ob.Z0) * 0.000000001)
            If Math.Abs(a.Z1 - ob.Z0) < tz OrElse Math.Abs(ob.Z1 - a.Z0) < tz Then
                Return ProfileBoolean.Combine(a.Outer, a.Holes, ob.Outer, ob.Holes, ProfileOp.Intersection).Count > 0
            End If
            If a.Z1 <= ob.Z0 + tz OrElse ob.Z1 <= a.Z0 + tz Then Return False
            Return ProfileBoolean.Combine(a.Outer, a.Holes, ob.Outer, ob.Holes, ProfileOp.Intersection).Count > 0
        End Function
        Friend Shared Function Bodies(lumps As List(Of Lump)) As List(Of List(Of Lump))
            Dim comp = Enumerable.Range(0, lumps.Count).ToArray()
            Dim find As Func(Of Integer, Integer) = Nothing
            find = Function(i) If(comp(i) = i, i, find(comp(i)))
            For i = 0 To lumps.Count - 1
                For j = i + 1 To lumps.Count - 1
                    If find(i) <> find(j) AndAlso Connected(lumps(i), lumps(j)) Then comp(find(i)) = find(j)
                Next
            Next
            Return Enumerable.Range(0, lumps.Count).GroupBy(Function(i) find(i)).Select(Function(grp) grp.Select(Function(i) lumps(i)).ToList()).ToList()
        End Function
        ''' <summary>Joins stacked lumps that have the same profile into one.</summary>
        Private Sub Coalesce()
            Dim changed = True
            While changed
                changed = False
                For i = 0 To Lumps.Count - 1
                    For j = 0 To Lumps.Count - 1
                        If i = j Then Continue For
                        Dim a = Lumps(i)
                        Dim b = InFrameOf(a, Lumps(j))
                        If b Is Nothing Then Continue For
                        Dim tz = Math.Max(0.000000001, (a.Z1 - a.Z0) * 0.000000001)
                        If Math.Abs(a.Z1 - b.Z0) >= tz Then Continue For
                        If ProfileBoolean.Combine(a.Outer, a.Holes, b.Outer, b.Holes, ProfileOp.Difference).Count > 0 Then Continue For
                        If ProfileBoolean.Combine(b.Outer, b.Holes, a.Outer, a.Holes, ProfileOp.Difference).Count > 0 Then Continue For
                        Dim m = a.Clone() : m.Z1 = b.Z1
                        Lumps(i) = m
                        Lumps.RemoveAt(j)
                        changed = True
                        Exit For
                    Next
                    If changed Then Exit For
                Next
            End While
        End Sub
        ''' <summary>Each separate body becomes its own solid.</summary>
        Public Function SeparateBody() As Solid3d()
            Dim bodies = Solid3d.Bodies(Lumps)
            If bodies.Count <= 1 Then Return New Solid3d() {}
            Dim rest = bodies.Skip(1).Select(Function(b) New Solid3d() With {.Lumps = b, .LayerId = LayerId, .Color = Color}).ToArray()
            Lumps = bodies(0)
            Return rest
        End Function
        ''' <summary>
        ''' An empty body: AutoCAD's CleanBody removes redundant edges and vertices, while here the
        ''' lumps stay as they are.
        ''' </summary>
        Public Sub CleanBody()
        End Sub
        Public Function CheckInterference(other As Solid3d, createNewSolid As Boolean, ByRef newSolid As Solid3d) As Boolean
            newSolid = Nothing
            ' Overlap of the lumps' world bounding boxes counts as interference, so solids whose
            ' boxes overlap but whose volumes do not still return True. newSolid is always
            ' Nothing, even when createNewSolid is True, whereas AutoCAD tests the actual volumes
            ' and can build the interference solid.
            Return Lumps.Any(Function(a) other.Lumps.Any(Function(b) Not Disjoint(a, b)))
        End Function
        Public Function CheckInterference(other As Solid3d) As Boolean
            Dim s As Solid3d = Nothing
            Return CheckInterference(other, False, s)
        End Function
        Public Sub RemoveFaces(faceSubentIds As SubentityId())
            ' AutoCAD removes the given faces and heals the body; this stub always throws.
            Throw New Runtime.Exception(ErrorStatus.GeneralModelingFailure, "Removing faces is not supported by this stand-in.")
        End Sub
        Public Sub ExtrudeFaces(faceSubentIds As SubentityId(), height As Double, taper As Double)
            ' AutoCAD extrudes the given faces; this stub always throws.
            Throw New Runtime.Exception(ErrorStatus.GeneralModelingFailure, "Face extrusion is not supported by this stand-in.")
        End Sub
        Public Sub OffsetBody(offsetDistance As Double)
            ' AutoCAD offsets every face of the body; this stub always throws.
            Throw New Runtime.Exception(ErrorStatus.GeneralModelingFailure, "Offset is not supported by this stand-in.")
        End Sub
        Public Function GetSection(pl As Plane) As Region
            ' a section across the extrusion axis is the profile itself
            For Each l In Lumps
                ' Only planes perpendicular to a lump's extrusion axis, lying within its height,
                ' give a section. The first matching lump's profile is returned, so other lumps
                ' cut by the same plane are left out. Any other plane returns Nothing, while
                ' AutoCAD gives the section region for any cutting plane.
                If l.Axis.IsParallelTo(pl.Normal, New Tolerance(0.000001, 0.000001)) Then
                    Dim z = pl.PointOnPlane.TransformBy(l.Frame.Inverse()).Z
                    If z < l.Z0 - 0.000001 OrElse z > l.Z1 + 0.000001 Then Continue For
                    Return New Region() With {.Frame = l.Frame * Matrix3d.Displacement(New Vector3d(0, 0, z)), .Outer = l.Outer.Clone(), .Holes = l.Holes.Select(Function(h) h.Clone()).ToList()}
                End If
            Next
            Return Nothing
        End Function
        ''' <summary>Explodes into one region per flat face (curved faces are left out).</summary>
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            ' AutoCAD explodes a solid into regions for flat faces and surfaces for curved ones.
            ' Here curved faces produce nothing.
            Using b As New BoundaryRepresentation.Brep(Me)
                For Each f In b.Faces
                    Dim r = f.ToRegion()
                    If r IsNot Nothing Then r.LayerId = LayerId : r.Color = Color : entitySet.Add(r)
                Next
            End Using
        End Sub

        ' ---------------- subentities ----------------
        Public Sub SetSubentityMaterial(subentId As SubentityId, materialId As ObjectId)
            FaceMaterials(subentId.Index) = materialId
        End Sub
        Public Function GetSubentityMaterial(subentId As SubentityId) As ObjectId
            Dim m As ObjectId
            If FaceMaterials.TryGetValue(subentId.Index, m) Then Return m
            Return MaterialId
        End Function
        Public Sub SetSubentityColor(subentId As SubentityId, c As Color)
            FaceColors(subentId.Index) = c
        End Sub
        Public Function GetSubentityColor(subentId As SubentityId) As Color
            Dim c As Color = Nothing
            If FaceColors.TryGetValue(subentId.Index, c) Then Return c
            Return Color
        End Function
        ''' <summary>
        ''' An empty body: the mapper is not stored, unlike AutoCAD, which applies it to the face.
        ''' </summary>
        Public Sub SetSubentityMaterialMapper(subentId As SubentityId, mapper As Object)
        End Sub
        ''' <summary>
        ''' An empty body: region is left as passed in, whereas AutoCAD returns a copy of the face
        ''' through it. The overload returning an Entity does build the copy.
        ''' </summary>
        Public Sub CopyFace(subentId As SubentityId, ByRef region As Entity)
        End Sub
        Public Function CopyFace(subentId As SubentityId) As Entity
            Using b As New BoundaryRepresentation.Brep(Me)
                Dim f = b.Faces.FirstOrDefault(Function(x) x.Index = subentId.Index)
                If f Is Nothing Then Return Nothing
                Return f.ToRegion()
            End Using
        End Function
        Public Function CopyEdge(subentId As SubentityId) As Entity
            Using b As New BoundaryRepresentation.Brep(Me)
                Dim e = b.Edges.FirstOrDefault(Function(x) x.Index = subentId.Index)
                If e Is Nothing Then Return Nothing
                Return Curve.CreateFromGeCurve(DirectCast(e.Curve, ExternalCurve3d).NativeCurve)
            End Using
        End Function
        Public Overrides Function GetSubentity(path As FullSubentityPath) As Entity
            If path.SubentId.Type = SubentityType.Face Then Return CopyFace(path.SubentId)
            If path.SubentId.Type = SubentityType.Edge Then Return CopyEdge(path.SubentId)
            Return Nothing
        End Function
        Public ReadOnly Property NumChanges As Integer
            Get
                ' Always 0 here; AutoCAD increments this count as the solid is modified.
                Return 0
            End Get
        End Property
        ''' <summary>
        ''' An empty body: no file is written, while AutoCAD writes the solid as an STL file.
        ''' </summary>
        Public Sub StlOut(fileName As String, asciiFormat As Boolean)
        End Sub
    End Class

    ''' <summary>A planar region: outer loop and holes in a frame's XY plane.</summary>
    Public Class Region
        Inherits Entity
        Friend Frame As Matrix3d = Matrix3d.Identity
        Friend Outer As ProfileLoop
        Friend Holes As New List(Of ProfileLoop)
        Public Sub New()
        End Sub
        Protected Friend Overrides Sub CopyStateFrom(src As DBObject)
            If Outer IsNot Nothing Then Outer = Outer.Clone()
            Holes = Holes.Select(Function(h) h.Clone()).ToList()
        End Sub
        Public ReadOnly Property IsNull As Boolean
            Get
                Return Outer Is Nothing
            End Get
        End Property
        Public ReadOnly Property Normal As Vector3d
            Get
                Return Vector3d.ZAxis.TransformBy(Frame).GetNormal()
            End Get
        End Property
        Public ReadOnly Property Area As Double
            Get
                If Outer Is Nothing Then Return 0
                Dim sc = Vector3d.XAxis.TransformBy(Frame).CrossProduct(Vector3d.YAxis.TransformBy(Frame)).Length
                Return (Math.Abs(Outer.SignedArea) - Holes.Sum(Function(h) Math.Abs(h.SignedArea))) * sc
            End Get
        End Property
        Public ReadOnly Property Perimeter As Double
            Get
                Dim s = 0.0
                For Each c In LoopCurves()
                    s += DirectCast(c, Curve).GetDistanceAtParameter(DirectCast(c, Curve).EndParam)
                Next
                Return s
            End Get
        End Property
        Public ReadOnly Property NumChanges As Integer
            Get
                ' Always 0 here, whatever operations the region has been through.
                Return 0
            End Get
        End Property
        ''' <summary>Each loop as a polyline (or circle) in world space.</summary>
        Friend Function LoopCurves() As List(Of Entity)
            Dim r As New List(Of Entity)
            If Outer Is Nothing Then Return r
            For Each lp In {Outer}.Concat(Holes)
                r.Add(LoopToCurve(lp, Frame, 0))
            Next
            Return r
        End Function
        Friend Shared Function LoopToCurve(lp As ProfileLoop, frame As Matrix3d, z As Double) As Entity
            If lp.IsCircle Then
                Dim c = New Point3d(lp.Center.X, lp.Center.Y, z).TransformBy(frame)
                Dim e = New Point3d(lp.Center.X + lp.Radius, lp.Center.Y, z).TransformBy(frame)
                Return New Circle(c, Vector3d.ZAxis.TransformBy(frame).GetNormal(), c.DistanceTo(e))
            End If
            Dim pl = New Polyline()
            For i = 0 To lp.Pts.Count - 1
                pl.AddVertexAt(i, lp.Pts(i), lp.Bulges(i), 0, 0)
            Next
            pl.Closed = True
            pl.Elevation = z
            pl.TransformBy(frame)
            Return pl
        End Function
        Friend Shared Function FromEntity(e As Entity) As Region
            Dim r = TryCast(e, Region)
            If r IsNot Nothing Then Return r
            Dim c = New DBObjectCollection() From {e}
            Dim regs = CreateFromCurves(c)
            If regs.Count = 0 Then Throw New Runtime.Exception(ErrorStatus.InvalidInput, "The profile is not closed.")
            Return DirectCast(regs(0), Region)
        End Function
        ''' <summary>One region per closed loop found among the curves (curves are joined end to end).</summary>
        Public Shared Function CreateFromCurves(curveSegments As DBObjectCollection) As DBObjectCollection
            Dim result As New DBObjectCollection()
            Dim open As New List(Of Curve3d)
            For Each o As DBObject In curveSegments
                Dim ci = TryCast(o, Circle)
                If ci IsNot Nothing Then
                    Dim fr = Matrix3d.PlaneToWorld(New Plane(ci.Center, ci.Normal))
                    result.Add(New Region() With {.Frame = fr, .Outer = ProfileLoop.Circle(Point2d.Origin, ci.Radius), .LayerId = ci.LayerId, .Color = ci.Color})
                    Continue For
                End If
                Dim pl = TryCast(o, Polyline)
                If pl IsNot Nothing AndAlso (pl.Closed OrElse (pl.NumberOfVertices > 2 AndAlso pl.StartPoint.IsEqualTo(pl.EndPoint, New Tolerance(0.000001, 0.000001)))) Then
                    result.Add(FromPolyline(pl))
                    Continue For
                End If
                Dim cu = TryCast(o, Curve)
                If cu IsNot Nothing Then open.AddRange(cu.GeSegments())
                Dim rg = TryCast(o, Region)
                If rg IsNot Nothing Then result.Add(DirectCast(rg.Clone(), Region))
            Next
            ' chain the open pieces into closed loops
            While open.Count > 0
                Dim chain As New List(Of Curve3d) From {open(0)}
                open.RemoveAt(0)
                Dim progressed = True
                While progressed AndAlso Not chain.Last().EndPoint.IsEqualTo(chain(0).StartPoint, New Tolerance(0.00001, 0.00001))
                    progressed = False
                    For i = 0 To open.Count - 1
                        Dim s = open(i)
                        If s.StartPoint.IsEqualTo(chain.Last().EndPoint, New Tolerance(0.00001, 0.00001)) Then
                            chain.Add(s) : open.RemoveAt(i) : progressed = True : Exit For
                        ElseIf s.EndPoint.IsEqualTo(chain.Last().EndPoint, New Tolerance(0.00001, 0.00001)) Then
                            chain.Add(s.GetReverseParameterCurve()) : open.RemoveAt(i) : progressed = True : Exit For
                        End If
                    Next
                End While
                If chain.Last().EndPoint.IsEqualTo(chain(0).StartPoint, New Tolerance(0.00001, 0.00001)) AndAlso chain.Count >= 2 Then
                    Dim ply = Polyline.FromSegments(chain)
                    ply.Closed = True
                    result.Add(FromPolyline(ply))
                End If
            End While
            Return result
        End Function
        Friend Shared Function FromPolyline(pl As Polyline) As Region
            Dim lp As New ProfileLoop()
            Dim n = pl.NumberOfVertices
            If Not pl.Closed AndAlso pl.GetPoint2dAt(0).IsEqualTo(pl.GetPoint2dAt(n - 1), New Tolerance(0.000001, 0.000001)) Then n -= 1
            For i = 0 To n - 1
                lp.Pts.Add(pl.GetPoint2dAt(i)) : lp.Bulges.Add(pl.GetBulgeAt(i))
            Next
            Dim fr = Matrix3d.PlaneToWorld(pl.Normal) * Matrix3d.Displacement(New Vector3d(0, 0, pl.Elevation))
            If lp.SignedArea < 0 Then lp.Reverse()
            Return New Region() With {.Frame = fr, .Outer = lp, .LayerId = pl.LayerId, .Color = pl.Color}
        End Function
        Public Sub BooleanOperation(operation As BooleanOperationType, otherRegion As Region)
            If otherRegion Is Nothing OrElse otherRegion.Outer Is Nothing Then Return
            Dim toLocal = Frame.Inverse() * otherRegion.Frame
            Dim o = otherRegion.Outer.Clone()
            o.Transform2d(Function(p)
                              Dim q = New Point3d(p.X, p.Y, 0).TransformBy(toLocal)
                              Return New Point2d(q.X, q.Y)
                          End Function, toLocal.Determinant < 0)
            If o.SignedArea < 0 Then o.Reverse()
            Select Case operation
                Case BooleanOperationType.BoolSubtract, BooleanOperationType.BoolIntersect, BooleanOperationType.BoolUnite
                    Dim op = If(operation = BooleanOperationType.BoolSubtract, ProfileOp.Difference, If(operation = BooleanOperationType.BoolIntersect, ProfileOp.Intersection, ProfileOp.Union))
                    Dim oh = otherRegion.Holes.Select(Function(h)
                                                          Dim c = h.Clone()
                                                          c.Transform2d(Function(p)
                                                                            Dim q = New Point3d(p.X, p.Y, 0).TransformBy(toLocal)
                                                                            Return New Point2d(q.X, q.Y)
                                                                        End Function, toLocal.Determinant < 0)
                                                          Return c
                                                      End Function).ToList()
                    Dim pcs = ProfileBoolean.Combine(Outer, Holes, o, oh, op)
                    ' a region here holds one piece: the largest
                    Dim best = pcs.OrderByDescending(Function(pc) Math.Abs(pc.Item1.SignedArea)).FirstOrDefault()
                    If best Is Nothing Then
                        Outer = Nothing : Holes.Clear()
                    Else
                        Outer = best.Item1 : Holes = best.Item2
                    End If
            End Select
            otherRegion.Outer = Nothing
        End Sub
        Public Overrides Sub TransformBy(m As Matrix3d)
            Frame = m * Frame
        End Sub
        Friend Overrides Function ExtentPoints() As List(Of Point3d)
            Dim r As New List(Of Point3d)
            If Outer Is Nothing Then Return r
            For Each p In Outer.Sample()
                r.Add(New Point3d(p.X, p.Y, 0).TransformBy(Frame))
            Next
            Return r
        End Function
        Friend Overrides Function GeSegments() As List(Of Curve3d)
            Return LoopCurves().SelectMany(Function(c) c.GeSegments()).ToList()
        End Function
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            For Each c In LoopCurves()
                c.Explode(entitySet)
            Next
        End Sub
        Public Function AreaProperties(ByRef origin As Point3d, ByRef xAxis As Vector3d, ByRef yAxis As Vector3d) As RegionAreaProperties
            Dim l = New Lump With {.Outer = Outer, .Holes = Holes}
            Dim am = l.AreaMoments()
            Dim c3 = New Point3d(am(1), am(2), 0).TransformBy(Frame)
            Dim pl = New Plane(origin, xAxis, yAxis)
            Dim c2 = c3.Convert2d(pl)
            Dim e As New Extents3d()
            For Each p In ExtentPoints()
                e.AddPoint(p)
            Next
            ' Principal axes are fixed to the 2D X and Y axes, and radii of gyration are always
            ' zero. The moments come from the region's own frame rather than the plane given by
            ' origin, xAxis and yAxis. AutoCAD computes principal moments, axes and radii of
            ' gyration relative to the given plane.
            Return New RegionAreaProperties() With {.Area = Area, .Centroid = c2, .Perimeter = Perimeter,
                .MomentsOfInertia = {am(4), am(3)}, .ProductOfInertia = am(5), .PrincipalMoments = {am(3), am(4)},
                .PrincipalAxes = {Vector2d.XAxis, Vector2d.YAxis}, .RadiiOfGyration = {0, 0},
                .MinPoint = e.MinPoint.Convert2d(pl), .MaxPoint = e.MaxPoint.Convert2d(pl)}
        End Function
    End Class

    ''' <summary>Surface entities: an extruded surface keeps its profile and direction.</summary>
    Public Class Surface
        Inherits Entity
        Public Property UIsolineDensity As Short
        Public Property VIsolineDensity As Short
        Public Overridable Function GetArea() As Double
            ' Always 0 in this base class; AutoCAD's Surface.GetArea returns the surface's actual
            ' area.
            Return 0
        End Function
    End Class
    Public Class ExtrudedSurface
        Inherits Surface
        Friend Profile As Entity
        Public Property SweepVector As Vector3d
        Public Sub CreateExtrudedSurface(sweepEntity As Entity, directionVec As Vector3d, sweepOptions As SweepOptions)
            Profile = DirectCast(sweepEntity.Clone(), Entity) : SweepVector = directionVec
        End Sub
        Public ReadOnly Property Height As Double
            Get
                Return SweepVector.Length
            End Get
        End Property
        Public Overrides Sub TransformBy(m As Matrix3d)
            If Profile IsNot Nothing Then Profile.TransformBy(m)
            SweepVector = SweepVector.TransformBy(m)
        End Sub
        Friend Overrides Function ExtentPoints() As List(Of Point3d)
            If Profile Is Nothing Then Return New List(Of Point3d)
            Dim p = Profile.ExtentPoints()
            Return p.Concat(p.Select(Function(q) q + SweepVector)).ToList()
        End Function
        Public Overrides Function GetArea() As Double
            Dim c = TryCast(Profile, Curve)
            If c Is Nothing Then Return 0
            Return c.GetDistanceAtParameter(c.EndParam) * SweepVector.Length
        End Function
    End Class

    Public Structure RegionAreaProperties
        Public Property Area As Double
        Public Property Centroid As Point2d
        Public Property Perimeter As Double
        Public Property MomentsOfInertia As Double()
        Public Property ProductOfInertia As Double
        Public Property PrincipalMoments As Double()
        Public Property PrincipalAxes As Vector2d()
        Public Property RadiiOfGyration As Double()
        Public Property MinPoint As Point2d
        Public Property MaxPoint As Point2d
    End Structure

    Public Enum SubentityType
        Null = 0
        Face = 1
        Edge = 2
        Vertex = 3
        Mline = 4
        Class_ = 5
    End Enum

    Public Structure SubentityId
        Public Sub New(type As SubentityType, index As IntPtr)
            Me.Type = type : Me.Index = index.ToInt32()
        End Sub
        Public Sub New(type As SubentityType, index As Integer)
            Me.Type = type : Me.Index = index
        End Sub
        Public Sub New(type As SubentityType, index As Long)
            Me.Type = type : Me.Index = CInt(index)
        End Sub
        Public ReadOnly Property Type As SubentityType
        Public ReadOnly Property Index As Integer
        Public ReadOnly Property IndexPtr As IntPtr
            Get
                Return New IntPtr(Index)
            End Get
        End Property
        Public Shared ReadOnly Property Null As SubentityId
            Get
                Return New SubentityId(SubentityType.Null, 0)
            End Get
        End Property
        Public Shared Operator =(a As SubentityId, b As SubentityId) As Boolean
            Return a.Type = b.Type AndAlso a.Index = b.Index
        End Operator
        Public Shared Operator <>(a As SubentityId, b As SubentityId) As Boolean
            Return Not a = b
        End Operator
    End Structure

    Public Structure FullSubentityPath
        Public Sub New(objectIds As ObjectId(), subentId As SubentityId)
            Me.ObjectIds = objectIds : Me.SubentId = subentId
        End Sub
        Public ReadOnly Property ObjectIds As ObjectId()
        Public ReadOnly Property SubentId As SubentityId
        Public Function GetObjectIds() As ObjectId()
            Return ObjectIds
        End Function
        Public Function GetSubentId() As SubentityId
            Return SubentId
        End Function
        Public Shared ReadOnly Property Null As FullSubentityPath
            Get
                Return New FullSubentityPath(New ObjectId() {}, SubentityId.Null)
            End Get
        End Property
    End Structure

End Namespace
