' Stand-in for the AutoCAD .NET API: Geometry transforms and frames (Matrix3d, Matrix2d, Plane, CoordinateSystem3d),
' computed as real 4x4 / 3x3 affine matrices.
Namespace Autodesk.AutoCAD.Geometry

    Public Structure Matrix3d
        Private _m As Double()   ' row-major 4x4; Nothing means identity

        Public Sub New(values As Double())
            _m = CType(values.Clone(), Double())
        End Sub

        Private ReadOnly Property M As Double()
            Get
                If _m Is Nothing Then Return {1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1}
                Return _m
            End Get
        End Property

        Default Public ReadOnly Property Item(row As Integer, col As Integer) As Double
            Get
                Return M(row * 4 + col)
            End Get
        End Property
        Public Function ElementAt(row As Integer, col As Integer) As Double
            Return M(row * 4 + col)
        End Function
        Public Function ToArray() As Double()
            Return CType(M.Clone(), Double())
        End Function

        Public Shared ReadOnly Property Identity As Matrix3d
            Get
                Return New Matrix3d({1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1})
            End Get
        End Property

        Friend Function Apply(p As Point3d) As Point3d
            Dim a = M
            Return New Point3d(a(0) * p.X + a(1) * p.Y + a(2) * p.Z + a(3),
                               a(4) * p.X + a(5) * p.Y + a(6) * p.Z + a(7),
                               a(8) * p.X + a(9) * p.Y + a(10) * p.Z + a(11))
        End Function
        Friend Function Apply(v As Vector3d) As Vector3d
            Dim a = M
            Return New Vector3d(a(0) * v.X + a(1) * v.Y + a(2) * v.Z,
                                a(4) * v.X + a(5) * v.Y + a(6) * v.Z,
                                a(8) * v.X + a(9) * v.Y + a(10) * v.Z)
        End Function

        Public Shared Function Displacement(v As Vector3d) As Matrix3d
            Return New Matrix3d({1, 0, 0, v.X, 0, 1, 0, v.Y, 0, 0, 1, v.Z, 0, 0, 0, 1})
        End Function
        Public Shared Function Rotation(angle As Double, axis As Vector3d, center As Point3d) As Matrix3d
            Dim u = axis.GetNormal()
            Dim c = Math.Cos(angle), s = Math.Sin(angle), t = 1 - c
            Dim x = u.X, y = u.Y, z = u.Z
            Dim r As Double() = {t * x * x + c, t * x * y - s * z, t * x * z + s * y, 0,
                                 t * x * y + s * z, t * y * y + c, t * y * z - s * x, 0,
                                 t * x * z - s * y, t * y * z + s * x, t * z * z + c, 0,
                                 0, 0, 0, 1}
            Dim rot = New Matrix3d(r)
            Dim cv = center.GetAsVector()
            Return Displacement(cv) * rot * Displacement(cv.Negate())
        End Function
        Public Shared Function Scaling(f As Double, center As Point3d) As Matrix3d
            Dim cv = center.GetAsVector()
            Return Displacement(cv) * New Matrix3d({f, 0, 0, 0, 0, f, 0, 0, 0, 0, f, 0, 0, 0, 0, 1}) * Displacement(cv.Negate())
        End Function
        Public Shared Function Mirroring(pl As Plane) As Matrix3d
            Dim n = pl.Normal
            Dim r As Double() = {1 - 2 * n.X * n.X, -2 * n.X * n.Y, -2 * n.X * n.Z, 0,
                                 -2 * n.Y * n.X, 1 - 2 * n.Y * n.Y, -2 * n.Y * n.Z, 0,
                                 -2 * n.Z * n.X, -2 * n.Z * n.Y, 1 - 2 * n.Z * n.Z, 0,
                                 0, 0, 0, 1}
            Dim cv = pl.PointOnPlane.GetAsVector()
            Return Displacement(cv) * New Matrix3d(r) * Displacement(cv.Negate())
        End Function
        Public Shared Function Mirroring(p As Point3d) As Matrix3d
            Return Scaling(-1, p)
        End Function
        Public Shared Function Mirroring(l As Line3d) As Matrix3d
            Return Rotation(Math.PI, l.Direction, l.PointOnLine)
        End Function
        ''' <summary>Frame matrix whose columns are the given axes and origin.</summary>
        Private Shared Function Frame(o As Point3d, x As Vector3d, y As Vector3d, z As Vector3d) As Matrix3d
            Return New Matrix3d({x.X, y.X, z.X, o.X, x.Y, y.Y, z.Y, o.Y, x.Z, y.Z, z.Z, o.Z, 0, 0, 0, 1})
        End Function
        Public Shared Function AlignCoordinateSystem(fromOrigin As Point3d, fromX As Vector3d, fromY As Vector3d, fromZ As Vector3d,
                                                     toOrigin As Point3d, toX As Vector3d, toY As Vector3d, toZ As Vector3d) As Matrix3d
            Return Frame(toOrigin, toX, toY, toZ) * Frame(fromOrigin, fromX, fromY, fromZ).Inverse()
        End Function
        Public Shared Function PlaneToWorld(normal As Vector3d) As Matrix3d
            Return PlaneToWorld(New Plane(Point3d.Origin, normal))
        End Function
        Public Shared Function PlaneToWorld(pl As Plane) As Matrix3d
            Dim cs = pl.GetCoordinateSystem()
            Return Frame(cs.Origin, cs.Xaxis, cs.Yaxis, cs.Zaxis)
        End Function
        Public Shared Function WorldToPlane(normal As Vector3d) As Matrix3d
            Return PlaneToWorld(normal).Inverse()
        End Function
        Public Shared Function WorldToPlane(pl As Plane) As Matrix3d
            Return PlaneToWorld(pl).Inverse()
        End Function
        Public Shared Function Projection(pl As Plane, dir As Vector3d) As Matrix3d
            Dim n = pl.Normal, d = dir.GetNormal()
            Dim nd = n.DotProduct(d)
            Dim p0 = pl.PointOnPlane.GetAsVector()
            Dim k = n.DotProduct(p0)
            Dim r(15) As Double
            For i = 0 To 2
                For j = 0 To 2
                    r(i * 4 + j) = If(i = j, 1, 0) - d(i) * n(j) / nd
                Next
                r(i * 4 + 3) = d(i) * k / nd
            Next
            r(15) = 1
            Return New Matrix3d(r)
        End Function

        Public ReadOnly Property CoordinateSystem3d As CoordinateSystem3d
            Get
                Dim a = M
                Return New CoordinateSystem3d(New Point3d(a(3), a(7), a(11)), New Vector3d(a(0), a(4), a(8)), New Vector3d(a(1), a(5), a(9)))
            End Get
        End Property
        Public ReadOnly Property Translation As Vector3d
            Get
                Dim a = M
                Return New Vector3d(a(3), a(7), a(11))
            End Get
        End Property
        Public ReadOnly Property Normal As Vector3d
            Get
                Dim a = M
                Return New Vector3d(a(2), a(6), a(10))
            End Get
        End Property
        ''' <summary>
        ''' IsScaledOrtho returns True for every matrix in this stub. AutoCAD instead checks that
        ''' the axes are orthogonal and uniformly scaled. Here shears and non-uniform scalings pass
        ''' as well.
        ''' </summary>
        Public ReadOnly Property IsScaledOrtho As Boolean
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' This check only tests that the absolute determinant is 1 within 1e-9. AutoCAD also
        ''' requires orthogonal axes. So here a shear passes as uniscaled orthogonal: rows
        ''' (1,1,0),(0,1,0),(0,0,1) give determinant 1·1 − 1·0 + 0 = 1 and return True.
        ''' </summary>
        Public ReadOnly Property IsUniscaledOrtho As Boolean
            Get
                Return Math.Abs(Math.Abs(Determinant) - 1) < 0.000000001
            End Get
        End Property
        Public Function GetScale() As Double
            Return Math.Pow(Math.Abs(Determinant), 1.0 / 3)
        End Function
        Public ReadOnly Property Determinant As Double
            Get
                Dim a = M
                Return a(0) * (a(5) * a(10) - a(6) * a(9)) - a(1) * (a(4) * a(10) - a(6) * a(8)) + a(2) * (a(4) * a(9) - a(5) * a(8))
            End Get
        End Property
        Public Function Inverse() As Matrix3d
            Dim a = M
            Dim det = Determinant
            If Math.Abs(det) < 1.0E-300 Then Return Identity
            Dim r(15) As Double
            r(0) = (a(5) * a(10) - a(6) * a(9)) / det
            r(1) = (a(2) * a(9) - a(1) * a(10)) / det
            r(2) = (a(1) * a(6) - a(2) * a(5)) / det
            r(4) = (a(6) * a(8) - a(4) * a(10)) / det
            r(5) = (a(0) * a(10) - a(2) * a(8)) / det
            r(6) = (a(2) * a(4) - a(0) * a(6)) / det
            r(8) = (a(4) * a(9) - a(5) * a(8)) / det
            r(9) = (a(1) * a(8) - a(0) * a(9)) / det
            r(10) = (a(0) * a(5) - a(1) * a(4)) / det
            r(3) = -(r(0) * a(3) + r(1) * a(7) + r(2) * a(11))
            r(7) = -(r(4) * a(3) + r(5) * a(7) + r(6) * a(11))
            r(11) = -(r(8) * a(3) + r(9) * a(7) + r(10) * a(11))
            r(15) = 1
            Return New Matrix3d(r)
        End Function
        Public Function Transpose() As Matrix3d
            Dim a = M
            Dim r(15) As Double
            For i = 0 To 3
                For j = 0 To 3
                    r(i * 4 + j) = a(j * 4 + i)
                Next
            Next
            Return New Matrix3d(r)
        End Function
        Public Function PostMultiplyBy(rhs As Matrix3d) As Matrix3d
            Return Me * rhs
        End Function
        Public Function PreMultiplyBy(lhs As Matrix3d) As Matrix3d
            Return lhs * Me
        End Function
        Public Function IsEqualTo(o As Matrix3d) As Boolean
            Return IsEqualTo(o, Tolerance.Global)
        End Function
        Public Function IsEqualTo(o As Matrix3d, tol As Tolerance) As Boolean
            Dim a = M, b = o.M
            For i = 0 To 15
                If Math.Abs(a(i) - b(i)) > Math.Max(tol.EqualPoint, 0.000000001) Then Return False
            Next
            Return True
        End Function
        Public Shared Operator *(a As Matrix3d, b As Matrix3d) As Matrix3d
            Dim x = a.M, y = b.M
            Dim r(15) As Double
            For i = 0 To 3
                For j = 0 To 3
                    Dim s = 0.0
                    For k = 0 To 3
                        s += x(i * 4 + k) * y(k * 4 + j)
                    Next
                    r(i * 4 + j) = s
                Next
            Next
            Return New Matrix3d(r)
        End Operator
        Public Shared Operator =(a As Matrix3d, b As Matrix3d) As Boolean
            Return a.IsEqualTo(b)
        End Operator
        Public Shared Operator <>(a As Matrix3d, b As Matrix3d) As Boolean
            Return Not a.IsEqualTo(b)
        End Operator
        Public Overrides Function Equals(o As Object) As Boolean
            Return TypeOf o Is Matrix3d AndAlso Me = DirectCast(o, Matrix3d)
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return M(3).GetHashCode() Xor M(7).GetHashCode()
        End Function
        Public Overrides Function ToString() As String
            Return "(" & String.Join(",", M.Select(Function(d) d.ToString(Globalization.CultureInfo.InvariantCulture))) & ")"
        End Function
    End Structure

    Public Structure Matrix2d
        Private _m As Double()   ' row-major 3x3; Nothing means identity
        Public Sub New(values As Double())
            _m = CType(values.Clone(), Double())
        End Sub
        Private ReadOnly Property M As Double()
            Get
                If _m Is Nothing Then Return {1, 0, 0, 0, 1, 0, 0, 0, 1}
                Return _m
            End Get
        End Property
        Public Shared ReadOnly Property Identity As Matrix2d
            Get
                Return New Matrix2d({1, 0, 0, 0, 1, 0, 0, 0, 1})
            End Get
        End Property
        Friend Function Apply(p As Point2d) As Point2d
            Dim a = M
            Return New Point2d(a(0) * p.X + a(1) * p.Y + a(2), a(3) * p.X + a(4) * p.Y + a(5))
        End Function
        Friend Function Apply(v As Vector2d) As Vector2d
            Dim a = M
            Return New Vector2d(a(0) * v.X + a(1) * v.Y, a(3) * v.X + a(4) * v.Y)
        End Function
        Public Shared Function Displacement(v As Vector2d) As Matrix2d
            Return New Matrix2d({1, 0, v.X, 0, 1, v.Y, 0, 0, 1})
        End Function
        Public Shared Function Rotation(angle As Double, center As Point2d) As Matrix2d
            Dim c = Math.Cos(angle), s = Math.Sin(angle)
            Return New Matrix2d({c, -s, center.X - c * center.X + s * center.Y, s, c, center.Y - s * center.X - c * center.Y, 0, 0, 1})
        End Function
        Public Shared Function Scaling(f As Double, center As Point2d) As Matrix2d
            Return New Matrix2d({f, 0, center.X * (1 - f), 0, f, center.Y * (1 - f), 0, 0, 1})
        End Function
        Public Shared Operator *(a As Matrix2d, b As Matrix2d) As Matrix2d
            Dim x = a.M, y = b.M
            Dim r(8) As Double
            For i = 0 To 2
                For j = 0 To 2
                    Dim s = 0.0
                    For k = 0 To 2
                        s += x(i * 3 + k) * y(k * 3 + j)
                    Next
                    r(i * 3 + j) = s
                Next
            Next
            Return New Matrix2d(r)
        End Operator
    End Structure

    Public Structure CoordinateSystem3d
        Public Sub New(origin As Point3d, xAxis As Vector3d, yAxis As Vector3d)
            Me.Origin = origin : Me.Xaxis = xAxis : Me.Yaxis = yAxis
        End Sub
        Public ReadOnly Property Origin As Point3d
        Public ReadOnly Property Xaxis As Vector3d
        Public ReadOnly Property Yaxis As Vector3d
        Public ReadOnly Property Zaxis As Vector3d
            Get
                Return Xaxis.CrossProduct(Yaxis)
            End Get
        End Property
    End Structure

    ''' <summary>An infinite plane through a point with a unit normal; its 2D frame follows the arbitrary-axis rule.</summary>
    Public Class Plane
        Inherits PlanarEntity
        Private _origin As Point3d
        Private _normal As Vector3d
        Private _u As Vector3d
        Public Sub New()
            Me.New(Point3d.Origin, Vector3d.ZAxis)
        End Sub
        Public Sub New(origin As Point3d, normal As Vector3d)
            _origin = origin : _normal = normal.GetNormal()
            _u = ArbitraryX(_normal)
        End Sub
        Public Sub New(origin As Point3d, uAxis As Vector3d, vAxis As Vector3d)
            _origin = origin : _normal = uAxis.CrossProduct(vAxis).GetNormal()
            _u = uAxis.GetNormal()
        End Sub
        Public Sub New(p1 As Point3d, p2 As Point3d, p3 As Point3d)
            Me.New(p1, p1.GetVectorTo(p2), p1.GetVectorTo(p3))
        End Sub
        Public Sub New(a As Double, b As Double, c As Double, d As Double)
            Dim n = New Vector3d(a, b, c)
            Dim l = n.Length
            _normal = n.GetNormal()
            _origin = Point3d.Origin + _normal * (-d / l)
            _u = ArbitraryX(_normal)
        End Sub
        Friend Shared Function ArbitraryX(n As Vector3d) As Vector3d
            If Math.Abs(n.X) < 1.0 / 64 AndAlso Math.Abs(n.Y) < 1.0 / 64 Then Return Vector3d.YAxis.CrossProduct(n).GetNormal()
            Return Vector3d.ZAxis.CrossProduct(n).GetNormal()
        End Function
        Public ReadOnly Property Normal As Vector3d
            Get
                Return _normal
            End Get
        End Property
        Public ReadOnly Property PointOnPlane As Point3d
            Get
                Return _origin
            End Get
        End Property
        Public Function GetCoordinateSystem() As CoordinateSystem3d
            Return New CoordinateSystem3d(_origin, _u, _normal.CrossProduct(_u).GetNormal())
        End Function
        Public Function DistanceTo(p As Point3d) As Double
            Return Math.Abs(SignedDistanceTo(p))
        End Function
        Public Function SignedDistanceTo(p As Point3d) As Double
            Return _origin.GetVectorTo(p).DotProduct(_normal)
        End Function
        Public Function ClosestPointTo(p As Point3d) As Point3d
            Return p - _normal * SignedDistanceTo(p)
        End Function
        Public Overrides Function IsOn(p As Point3d) As Boolean
            Return DistanceTo(p) <= 0.0000001
        End Function
        Public Overrides Function IsOn(p As Point3d, tol As Tolerance) As Boolean
            Return DistanceTo(p) <= Math.Max(tol.EqualPoint, 0.0000001)
        End Function
        Public Overrides Function EvaluatePoint(uv As Point2d) As Point3d
            Return New Point3d(Me, uv)
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Point2d
            Return p.Convert2d(Me)
        End Function
        Public Overrides Function NormalAt(uv As Point2d) As Vector3d
            Return _normal
        End Function
        Public Overrides Function GetEnvelope() As Interval()
            Return {New Interval(-1.0E+100, 1.0E+100, 0.000000001), New Interval(-1.0E+100, 1.0E+100, 0.000000001)}
        End Function
        Public Function IsParallelTo(pl As Plane) As Boolean
            Return _normal.IsParallelTo(pl.Normal)
        End Function
        Public Function IsParallelTo(l As LinearEntity3d) As Boolean
            Return l.Direction.IsPerpendicularTo(_normal)
        End Function
        Public Function IsPerpendicularTo(pl As Plane) As Boolean
            Return _normal.IsPerpendicularTo(pl.Normal)
        End Function
        Public Function IsCoplanarTo(pl As Plane) As Boolean
            Return IsParallelTo(pl) AndAlso IsOn(pl.PointOnPlane)
        End Function
        Public Function IsCoplanarTo(pl As Plane, tol As Tolerance) As Boolean
            Return IsParallelTo(pl) AndAlso IsOn(pl.PointOnPlane, tol)
        End Function
        Public Function IntersectWith(l As LinearEntity3d) As Point3d()
            Dim d = l.Direction
            Dim nd = _normal.DotProduct(d)
            If Math.Abs(nd) < 0.000000000001 Then Return New Point3d() {}
            Dim t = _normal.DotProduct(l.PointOnLine.GetVectorTo(_origin)) / nd
            Dim p = l.PointOnLine + d * t
            If Not l.IsOn(p) Then Return New Point3d() {}
            Return {p}
        End Function
        Public Function IntersectWith(pl As Plane) As Line3d
            Dim dir = _normal.CrossProduct(pl.Normal)
            If dir.Length < 0.000000000001 Then Return Nothing
            Dim d1 = _normal.DotProduct(_origin.GetAsVector()), d2 = pl.Normal.DotProduct(pl.PointOnPlane.GetAsVector())
            Dim n1 = _normal, n2 = pl.Normal
            Dim p = ((n2.CrossProduct(dir)) * d1 + (dir.CrossProduct(n1)) * d2) / dir.LengthSqrd
            Return New Line3d(Point3d.Origin + p, dir.GetNormal())
        End Function
        Public Sub [Set](origin As Point3d, normal As Vector3d)
            _origin = origin : _normal = normal.GetNormal() : _u = ArbitraryX(_normal)
        End Sub
        Public Function GetCoefficients() As PlaneCoefficients
            Return New PlaneCoefficients(_normal.X, _normal.Y, _normal.Z, -_normal.DotProduct(_origin.GetAsVector()))
        End Function
        Public ReadOnly Property Coefficients As PlaneCoefficients
            Get
                Return GetCoefficients()
            End Get
        End Property
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            Dim o = _origin.TransformBy(m)
            Dim u = _u.TransformBy(m)
            Dim v = _normal.CrossProduct(_u).TransformBy(m)
            _origin = o : _normal = u.CrossProduct(v).GetNormal() : _u = u.GetNormal()
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Dim p = New Plane(_origin, _normal) : p._u = _u
            Return p
        End Function
    End Class

    Public Structure PlaneCoefficients
        Public Sub New(a As Double, b As Double, c As Double, d As Double)
            Me.A = a : Me.B = b : Me.C = c : Me.D = d
        End Sub
        Public ReadOnly Property A As Double
        Public ReadOnly Property B As Double
        Public ReadOnly Property C As Double
        Public ReadOnly Property D As Double
    End Structure

End Namespace
