' Stand-in for the AutoCAD .NET API: Geometry points and vectors (Point3d, Vector3d, Point2d, Vector2d, Tolerance),
' computed in plain double arithmetic.
Namespace Autodesk.AutoCAD.Geometry

    Public Class Tolerance
        Public Sub New()
            Me.New(0.000000000001, 0.0000000001)
        End Sub
        Public Sub New(equalVector As Double, equalPoint As Double)
            Me.EqualVector = equalVector : Me.EqualPoint = equalPoint
        End Sub
        Public ReadOnly Property EqualVector As Double
        Public ReadOnly Property EqualPoint As Double
        Public Shared Property [Global] As New Tolerance()
    End Class

    Public Structure Point3d
        Private _x, _y, _z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            _x = x : _y = y : _z = z
        End Sub
        Public Sub New(xyz As Double())
            _x = xyz(0) : _y = xyz(1) : _z = If(xyz.Length > 2, xyz(2), 0)
        End Sub
        Public Sub New(pl As Plane, pt As Point2d)
            Dim cs = pl.GetCoordinateSystem()
            Dim p = cs.Origin + cs.Xaxis * pt.X + cs.Yaxis * pt.Y
            _x = p.X : _y = p.Y : _z = p.Z
        End Sub
        Public ReadOnly Property X As Double
            Get
                Return _x
            End Get
        End Property
        Public ReadOnly Property Y As Double
            Get
                Return _y
            End Get
        End Property
        Public ReadOnly Property Z As Double
            Get
                Return _z
            End Get
        End Property
        Default Public ReadOnly Property Item(i As Integer) As Double
            Get
                Return If(i = 0, _x, If(i = 1, _y, _z))
            End Get
        End Property
        Public Shared ReadOnly Property Origin As Point3d
            Get
                Return New Point3d(0, 0, 0)
            End Get
        End Property
        Public Function DistanceTo(p As Point3d) As Double
            Return Math.Sqrt((p._x - _x) ^ 2 + (p._y - _y) ^ 2 + (p._z - _z) ^ 2)
        End Function
        Public Function GetVectorTo(p As Point3d) As Vector3d
            Return New Vector3d(p._x - _x, p._y - _y, p._z - _z)
        End Function
        Public Function GetAsVector() As Vector3d
            Return New Vector3d(_x, _y, _z)
        End Function
        Public Function Add(v As Vector3d) As Point3d
            Return New Point3d(_x + v.X, _y + v.Y, _z + v.Z)
        End Function
        Public Function Subtract(v As Vector3d) As Point3d
            Return New Point3d(_x - v.X, _y - v.Y, _z - v.Z)
        End Function
        Public Shared Function Subtract(p As Point3d, v As Vector3d) As Point3d
            Return p.Subtract(v)
        End Function
        Public Function MultiplyBy(f As Double) As Point3d
            Return New Point3d(_x * f, _y * f, _z * f)
        End Function
        Public Function DivideBy(f As Double) As Point3d
            Return New Point3d(_x / f, _y / f, _z / f)
        End Function
        Public Function TransformBy(m As Matrix3d) As Point3d
            Return m.Apply(Me)
        End Function
        Public Function RotateBy(angle As Double, axis As Vector3d, center As Point3d) As Point3d
            Return TransformBy(Matrix3d.Rotation(angle, axis, center))
        End Function
        Public Function ScaleBy(f As Double, center As Point3d) As Point3d
            Return TransformBy(Matrix3d.Scaling(f, center))
        End Function
        Public Function Mirror(pl As Plane) As Point3d
            Return TransformBy(Matrix3d.Mirroring(pl))
        End Function
        Public Function Convert2d(pl As Plane) As Point2d
            Dim cs = pl.GetCoordinateSystem()
            Dim v = cs.Origin.GetVectorTo(Me)
            Return New Point2d(v.DotProduct(cs.Xaxis), v.DotProduct(cs.Yaxis))
        End Function
        Public Function OrthoProject(pl As Plane) As Point3d
            Return pl.ClosestPointTo(Me)
        End Function
        Public Function Project(pl As Plane, dir As Vector3d) As Point3d
            Dim n = pl.Normal
            Dim d = n.DotProduct(dir)
            If Math.Abs(d) < 0.000000000001 Then Return OrthoProject(pl)
            Dim t = n.DotProduct(GetVectorTo(pl.PointOnPlane)) / d
            Return Me + dir * t
        End Function
        Public Function IsEqualTo(p As Point3d) As Boolean
            Return IsEqualTo(p, Tolerance.Global)
        End Function
        Public Function IsEqualTo(p As Point3d, tol As Tolerance) As Boolean
            Return DistanceTo(p) <= tol.EqualPoint
        End Function
        Public Function ToArray() As Double()
            Return {_x, _y, _z}
        End Function
        Public Overrides Function ToString() As String
            Return "(" & _x.ToString(Globalization.CultureInfo.InvariantCulture) & "," & _y.ToString(Globalization.CultureInfo.InvariantCulture) & "," & _z.ToString(Globalization.CultureInfo.InvariantCulture) & ")"
        End Function
        Public Overrides Function Equals(o As Object) As Boolean
            Return TypeOf o Is Point3d AndAlso Me = DirectCast(o, Point3d)
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return _x.GetHashCode() Xor (_y.GetHashCode() << 1) Xor (_z.GetHashCode() << 2)
        End Function
        Public Shared Operator +(p As Point3d, v As Vector3d) As Point3d
            Return p.Add(v)
        End Operator
        Public Shared Operator -(p As Point3d, v As Vector3d) As Point3d
            Return p.Subtract(v)
        End Operator
        Public Shared Operator -(p As Point3d, q As Point3d) As Vector3d
            Return q.GetVectorTo(p)
        End Operator
        Public Shared Operator *(m As Matrix3d, p As Point3d) As Point3d
            Return m.Apply(p)
        End Operator
        Public Shared Operator *(f As Double, p As Point3d) As Point3d
            Return p.MultiplyBy(f)
        End Operator
        Public Shared Operator *(p As Point3d, f As Double) As Point3d
            Return p.MultiplyBy(f)
        End Operator
        Public Shared Operator /(p As Point3d, f As Double) As Point3d
            Return p.DivideBy(f)
        End Operator
        Public Shared Operator =(a As Point3d, b As Point3d) As Boolean
            Return a.IsEqualTo(b)
        End Operator
        Public Shared Operator <>(a As Point3d, b As Point3d) As Boolean
            Return Not a.IsEqualTo(b)
        End Operator
    End Structure

    Public Structure Vector3d
        Private _x, _y, _z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            _x = x : _y = y : _z = z
        End Sub
        Public Sub New(xyz As Double())
            _x = xyz(0) : _y = xyz(1) : _z = If(xyz.Length > 2, xyz(2), 0)
        End Sub
        Public Sub New(pl As Plane, v As Vector2d)
            Dim cs = pl.GetCoordinateSystem()
            Dim r = cs.Xaxis * v.X + cs.Yaxis * v.Y
            _x = r.X : _y = r.Y : _z = r.Z
        End Sub
        Public ReadOnly Property X As Double
            Get
                Return _x
            End Get
        End Property
        Public ReadOnly Property Y As Double
            Get
                Return _y
            End Get
        End Property
        Public ReadOnly Property Z As Double
            Get
                Return _z
            End Get
        End Property
        Default Public ReadOnly Property Item(i As Integer) As Double
            Get
                Return If(i = 0, _x, If(i = 1, _y, _z))
            End Get
        End Property
        Public Shared ReadOnly Property XAxis As Vector3d
            Get
                Return New Vector3d(1, 0, 0)
            End Get
        End Property
        Public Shared ReadOnly Property YAxis As Vector3d
            Get
                Return New Vector3d(0, 1, 0)
            End Get
        End Property
        Public Shared ReadOnly Property ZAxis As Vector3d
            Get
                Return New Vector3d(0, 0, 1)
            End Get
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt(_x * _x + _y * _y + _z * _z)
            End Get
        End Property
        Public ReadOnly Property LengthSqrd As Double
            Get
                Return _x * _x + _y * _y + _z * _z
            End Get
        End Property
        Public Function IsUnitLength() As Boolean
            ' This stub uses a fixed 1e-9 margin here rather than Tolerance.Global, while
            ' AutoCAD's parameterless overload checks against the global tolerance.
            Return Math.Abs(Length - 1) < 0.000000001
        End Function
        Public Function IsUnitLength(tol As Tolerance) As Boolean
            Return Math.Abs(Length - 1) <= tol.EqualVector
        End Function
        Public Function IsZeroLength() As Boolean
            Return Length <= Tolerance.Global.EqualVector
        End Function
        Public Function IsZeroLength(tol As Tolerance) As Boolean
            Return Length <= tol.EqualVector
        End Function
        Public Function GetNormal() As Vector3d
            Dim l = Length
            If l = 0 Then Return Me
            Return New Vector3d(_x / l, _y / l, _z / l)
        End Function
        Public Function GetNormal(tol As Tolerance) As Vector3d
            ' The tolerance argument is ignored in this stub, and a vector is treated as zero only
            ' when its length is exactly 0; AutoCAD uses the given tolerance to decide whether the
            ' vector is too short to normalize.
            Return GetNormal()
        End Function
        Public Function Normalize() As Vector3d
            Return GetNormal()
        End Function
        Public Function DotProduct(v As Vector3d) As Double
            Return _x * v._x + _y * v._y + _z * v._z
        End Function
        Public Function CrossProduct(v As Vector3d) As Vector3d
            Return New Vector3d(_y * v._z - _z * v._y, _z * v._x - _x * v._z, _x * v._y - _y * v._x)
        End Function
        Public Function GetAngleTo(v As Vector3d) As Double
            Dim l = Length * v.Length
            If l = 0 Then Return 0
            Dim c = Math.Max(-1.0, Math.Min(1.0, DotProduct(v) / l))
            Return Math.Acos(c)
        End Function
        Public Function GetAngleTo(v As Vector3d, reference As Vector3d) As Double
            Dim a = GetAngleTo(v)
            If CrossProduct(v).DotProduct(reference) < 0 Then a = 2 * Math.PI - a
            If a >= 2 * Math.PI Then a -= 2 * Math.PI
            Return a
        End Function
        Public Function IsParallelTo(v As Vector3d) As Boolean
            Return IsParallelTo(v, Tolerance.Global)
        End Function
        Public Function IsParallelTo(v As Vector3d, tol As Tolerance) As Boolean
            Dim a = GetNormal(), b = v.GetNormal()
            ' In this stub the margin never drops below 1e-9, so a tighter tolerance passed in has
            ' no effect; AutoCAD applies the tolerance as given.
            Return a.CrossProduct(b).Length <= Math.Max(tol.EqualVector, 0.000000001)
        End Function
        Public Function IsCodirectionalTo(v As Vector3d) As Boolean
            Return IsParallelTo(v) AndAlso DotProduct(v) > 0
        End Function
        Public Function IsCodirectionalTo(v As Vector3d, tol As Tolerance) As Boolean
            Return IsParallelTo(v, tol) AndAlso DotProduct(v) > 0
        End Function
        Public Function IsPerpendicularTo(v As Vector3d) As Boolean
            Return IsPerpendicularTo(v, Tolerance.Global)
        End Function
        Public Function IsPerpendicularTo(v As Vector3d, tol As Tolerance) As Boolean
            Return Math.Abs(GetNormal().DotProduct(v.GetNormal())) <= Math.Max(tol.EqualVector, 0.000000001)
        End Function
        Public Function GetPerpendicularVector() As Vector3d
            Dim n = GetNormal()
            If Math.Abs(n._x) < 1.0 / 64 AndAlso Math.Abs(n._y) < 1.0 / 64 Then Return Vector3d.YAxis.CrossProduct(n).GetNormal()
            Return Vector3d.ZAxis.CrossProduct(n).GetNormal()
        End Function
        Public Function Negate() As Vector3d
            Return New Vector3d(-_x, -_y, -_z)
        End Function
        Public Function MultiplyBy(f As Double) As Vector3d
            Return New Vector3d(_x * f, _y * f, _z * f)
        End Function
        Public Function DivideBy(f As Double) As Vector3d
            Return New Vector3d(_x / f, _y / f, _z / f)
        End Function
        Public Function Add(v As Vector3d) As Vector3d
            Return New Vector3d(_x + v._x, _y + v._y, _z + v._z)
        End Function
        Public Function Subtract(v As Vector3d) As Vector3d
            Return New Vector3d(_x - v._x, _y - v._y, _z - v._z)
        End Function
        Public Function TransformBy(m As Matrix3d) As Vector3d
            Return m.Apply(Me)
        End Function
        Public Function RotateBy(angle As Double, axis As Vector3d) As Vector3d
            Return TransformBy(Matrix3d.Rotation(angle, axis, Point3d.Origin))
        End Function
        Public Function Mirror(normalToPlane As Vector3d) As Vector3d
            Dim n = normalToPlane.GetNormal()
            Return Me - n * (2 * DotProduct(n))
        End Function
        ''' <summary>Angle of the vector projected on the plane, from the plane's X axis (0..2pi).</summary>
        Public Function AngleOnPlane(plane As Plane) As Double
            Return Convert2d(plane).Angle
        End Function
        Public Function Convert2d(pl As Plane) As Vector2d
            Dim cs = pl.GetCoordinateSystem()
            Return New Vector2d(DotProduct(cs.Xaxis), DotProduct(cs.Yaxis))
        End Function
        Public Function OrthoProject(pl As Plane) As Vector3d
            Dim n = pl.Normal
            Return Me - n * DotProduct(n)
        End Function
        Public Function ProjectTo(pl As Plane, dir As Vector3d) As Vector3d
            ' The direction argument is ignored in this stub, which always projects straight along
            ' the plane normal; AutoCAD projects the vector onto the plane along the given
            ' direction.
            Return OrthoProject(pl)
        End Function
        Public Function IsEqualTo(v As Vector3d) As Boolean
            Return IsEqualTo(v, Tolerance.Global)
        End Function
        Public Function IsEqualTo(v As Vector3d, tol As Tolerance) As Boolean
            Return Subtract(v).Length <= Math.Max(tol.EqualVector, 0.000000001)
        End Function
        Public Function ToArray() As Double()
            Return {_x, _y, _z}
        End Function
        Public Overrides Function ToString() As String
            Return New Point3d(_x, _y, _z).ToString()
        End Function
        Public Overrides Function Equals(o As Object) As Boolean
            Return TypeOf o Is Vector3d AndAlso Me = DirectCast(o, Vector3d)
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return _x.GetHashCode() Xor (_y.GetHashCode() << 1) Xor (_z.GetHashCode() << 2)
        End Function
        Public Shared Operator +(a As Vector3d, b As Vector3d) As Vector3d
            Return a.Add(b)
        End Operator
        Public Shared Operator -(a As Vector3d, b As Vector3d) As Vector3d
            Return a.Subtract(b)
        End Operator
        Public Shared Operator -(a As Vector3d) As Vector3d
            Return a.Negate()
        End Operator
        Public Shared Operator *(a As Vector3d, f As Double) As Vector3d
            Return a.MultiplyBy(f)
        End Operator
        Public Shared Operator *(f As Double, a As Vector3d) As Vector3d
            Return a.MultiplyBy(f)
        End Operator
        Public Shared Operator *(m As Matrix3d, a As Vector3d) As Vector3d
            Return m.Apply(a)
        End Operator
        Public Shared Operator /(a As Vector3d, f As Double) As Vector3d
            Return a.DivideBy(f)
        End Operator
        Public Shared Operator =(a As Vector3d, b As Vector3d) As Boolean
            Return a.IsEqualTo(b)
        End Operator
        Public Shared Operator <>(a As Vector3d, b As Vector3d) As Boolean
            Return Not a.IsEqualTo(b)
        End Operator
    End Structure

    Public Structure Point2d
        Private _x, _y As Double
        Public Sub New(x As Double, y As Double)
            _x = x : _y = y
        End Sub
        Public Sub New(xy As Double())
            _x = xy(0) : _y = xy(1)
        End Sub
        Public ReadOnly Property X As Double
            Get
                Return _x
            End Get
        End Property
        Public ReadOnly Property Y As Double
            Get
                Return _y
            End Get
        End Property
        Default Public ReadOnly Property Item(i As Integer) As Double
            Get
                Return If(i = 0, _x, _y)
            End Get
        End Property
        Public Shared ReadOnly Property Origin As Point2d
            Get
                Return New Point2d(0, 0)
            End Get
        End Property
        Public Function DistanceTo(p As Point2d) As Double
            Return Math.Sqrt((p._x - _x) ^ 2 + (p._y - _y) ^ 2)
        End Function
        Public Function GetDistanceTo(p As Point2d) As Double
            Return DistanceTo(p)
        End Function
        Public Function GetVectorTo(p As Point2d) As Vector2d
            Return New Vector2d(p._x - _x, p._y - _y)
        End Function
        Public Function GetAsVector() As Vector2d
            Return New Vector2d(_x, _y)
        End Function
        Public Function Add(v As Vector2d) As Point2d
            Return New Point2d(_x + v.X, _y + v.Y)
        End Function
        Public Function Subtract(v As Vector2d) As Point2d
            Return New Point2d(_x - v.X, _y - v.Y)
        End Function
        Public Function MultiplyBy(f As Double) As Point2d
            Return New Point2d(_x * f, _y * f)
        End Function
        Public Function DivideBy(f As Double) As Point2d
            Return New Point2d(_x / f, _y / f)
        End Function
        Public Function TransformBy(m As Matrix2d) As Point2d
            Return m.Apply(Me)
        End Function
        Public Function RotateBy(angle As Double, center As Point2d) As Point2d
            Dim c = Math.Cos(angle), s = Math.Sin(angle)
            Dim dx = _x - center._x, dy = _y - center._y
            Return New Point2d(center._x + dx * c - dy * s, center._y + dx * s + dy * c)
        End Function
        Public Function Mirror(l As Line2d) As Point2d
            Dim d = l.Direction.GetNormal()
            Dim v = l.PointOnLine.GetVectorTo(Me)
            Dim t = v.DotProduct(d)
            Dim foot = l.PointOnLine + d * t
            Return foot + foot.GetVectorTo(Me).Negate()
        End Function
        Public Function IsEqualTo(p As Point2d) As Boolean
            Return IsEqualTo(p, Tolerance.Global)
        End Function
        Public Function IsEqualTo(p As Point2d, tol As Tolerance) As Boolean
            Return DistanceTo(p) <= tol.EqualPoint
        End Function
        Public Function ToArray() As Double()
            Return {_x, _y}
        End Function
        Public Function Convert3d() As Point3d
            Return New Point3d(_x, _y, 0)
        End Function
        Public Overrides Function ToString() As String
            Return "(" & _x.ToString(Globalization.CultureInfo.InvariantCulture) & "," & _y.ToString(Globalization.CultureInfo.InvariantCulture) & ")"
        End Function
        Public Overrides Function Equals(o As Object) As Boolean
            Return TypeOf o Is Point2d AndAlso Me = DirectCast(o, Point2d)
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return _x.GetHashCode() Xor (_y.GetHashCode() << 1)
        End Function
        Public Shared Operator +(p As Point2d, v As Vector2d) As Point2d
            Return p.Add(v)
        End Operator
        Public Shared Operator -(p As Point2d, v As Vector2d) As Point2d
            Return p.Subtract(v)
        End Operator
        Public Shared Operator -(p As Point2d, q As Point2d) As Vector2d
            Return q.GetVectorTo(p)
        End Operator
        Public Shared Operator *(m As Matrix2d, p As Point2d) As Point2d
            Return m.Apply(p)
        End Operator
        Public Shared Operator *(p As Point2d, f As Double) As Point2d
            Return p.MultiplyBy(f)
        End Operator
        Public Shared Operator *(f As Double, p As Point2d) As Point2d
            Return p.MultiplyBy(f)
        End Operator
        Public Shared Operator /(p As Point2d, f As Double) As Point2d
            Return p.DivideBy(f)
        End Operator
        Public Shared Operator =(a As Point2d, b As Point2d) As Boolean
            Return a.IsEqualTo(b)
        End Operator
        Public Shared Operator <>(a As Point2d, b As Point2d) As Boolean
            Return Not a.IsEqualTo(b)
        End Operator
    End Structure

    Public Structure Vector2d
        Private _x, _y As Double
        Public Sub New(x As Double, y As Double)
            _x = x : _y = y
        End Sub
        Public ReadOnly Property X As Double
            Get
                Return _x
            End Get
        End Property
        Public ReadOnly Property Y As Double
            Get
                Return _y
            End Get
        End Property
        Default Public ReadOnly Property Item(i As Integer) As Double
            Get
                Return If(i = 0, _x, _y)
            End Get
        End Property
        Public Shared ReadOnly Property XAxis As Vector2d
            Get
                Return New Vector2d(1, 0)
            End Get
        End Property
        Public Shared ReadOnly Property YAxis As Vector2d
            Get
                Return New Vector2d(0, 1)
            End Get
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt(_x * _x + _y * _y)
            End Get
        End Property
        Public ReadOnly Property LengthSqrd As Double
            Get
                Return _x * _x + _y * _y
            End Get
        End Property
        ''' <summary>Angle of the vector from the X axis, 0..2pi.</summary>
        Public ReadOnly Property Angle As Double
            Get
                Dim a = Math.Atan2(_y, _x)
                If a < 0 Then a += 2 * Math.PI
                Return a
            End Get
        End Property
        Public Function GetNormal() As Vector2d
            Dim l = Length
            If l = 0 Then Return Me
            Return New Vector2d(_x / l, _y / l)
        End Function
        Public Function DotProduct(v As Vector2d) As Double
            Return _x * v._x + _y * v._y
        End Function
        Public Function CrossProduct(v As Vector2d) As Double
            Return _x * v._y - _y * v._x
        End Function
        Public Function GetAngleTo(v As Vector2d) As Double
            Dim l = Length * v.Length
            If l = 0 Then Return 0
            Return Math.Acos(Math.Max(-1.0, Math.Min(1.0, DotProduct(v) / l)))
        End Function
        Public Function GetPerpendicularVector() As Vector2d
            Return New Vector2d(-_y, _x)
        End Function
        Public Function IsParallelTo(v As Vector2d) As Boolean
            ' This stub uses a fixed 1e-9 margin rather than Tolerance.Global, while AutoCAD's
            ' parameterless overload checks against the global tolerance.
            Return Math.Abs(GetNormal().CrossProduct(v.GetNormal())) <= 0.000000001
        End Function
        Public Function IsParallelTo(v As Vector2d, tol As Tolerance) As Boolean
            ' The tolerance argument is ignored in this stub, which falls back to the fixed 1e-9
            ' margin; AutoCAD uses the given tolerance.
            Return IsParallelTo(v)
        End Function
        Public Function IsPerpendicularTo(v As Vector2d) As Boolean
            Return Math.Abs(GetNormal().DotProduct(v.GetNormal())) <= 0.000000001
        End Function
        Public Function IsCodirectionalTo(v As Vector2d) As Boolean
            Return IsParallelTo(v) AndAlso DotProduct(v) > 0
        End Function
        Public Function IsZeroLength() As Boolean
            Return Length <= Tolerance.Global.EqualVector
        End Function
        Public Function Negate() As Vector2d
            Return New Vector2d(-_x, -_y)
        End Function
        Public Function MultiplyBy(f As Double) As Vector2d
            Return New Vector2d(_x * f, _y * f)
        End Function
        Public Function DivideBy(f As Double) As Vector2d
            Return New Vector2d(_x / f, _y / f)
        End Function
        Public Function Add(v As Vector2d) As Vector2d
            Return New Vector2d(_x + v._x, _y + v._y)
        End Function
        Public Function Subtract(v As Vector2d) As Vector2d
            Return New Vector2d(_x - v._x, _y - v._y)
        End Function
        Public Function RotateBy(angle As Double) As Vector2d
            Dim c = Math.Cos(angle), s = Math.Sin(angle)
            Return New Vector2d(_x * c - _y * s, _x * s + _y * c)
        End Function
        Public Function TransformBy(m As Matrix2d) As Vector2d
            Return m.Apply(Me)
        End Function
        Public Function IsEqualTo(v As Vector2d) As Boolean
            ' This stub uses a fixed 1e-9 margin rather than Tolerance.Global, so a changed global
            ' tolerance has no effect here, unlike AutoCAD's parameterless overload.
            Return Subtract(v).Length <= 0.000000001
        End Function
        Public Function IsEqualTo(v As Vector2d, tol As Tolerance) As Boolean
            Return Subtract(v).Length <= Math.Max(tol.EqualVector, 0.000000001)
        End Function
        Public Function ToArray() As Double()
            Return {_x, _y}
        End Function
        Public Overrides Function ToString() As String
            Return New Point2d(_x, _y).ToString()
        End Function
        Public Shared Operator +(a As Vector2d, b As Vector2d) As Vector2d
            Return a.Add(b)
        End Operator
        Public Shared Operator -(a As Vector2d, b As Vector2d) As Vector2d
            Return a.Subtract(b)
        End Operator
        Public Shared Operator -(a As Vector2d) As Vector2d
            Return a.Negate()
        End Operator
        Public Shared Operator *(a As Vector2d, f As Double) As Vector2d
            Return a.MultiplyBy(f)
        End Operator
        Public Shared Operator *(f As Double, a As Vector2d) As Vector2d
            Return a.MultiplyBy(f)
        End Operator
        Public Shared Operator /(a As Vector2d, f As Double) As Vector2d
            Return a.DivideBy(f)
        End Operator
        Public Shared Operator =(a As Vector2d, b As Vector2d) As Boolean
            Return a.IsEqualTo(b)
        End Operator
        Public Shared Operator <>(a As Vector2d, b As Vector2d) As Boolean
            Return Not a.IsEqualTo(b)
        End Operator
        Public Overrides Function Equals(o As Object) As Boolean
            Return TypeOf o Is Vector2d AndAlso Me = DirectCast(o, Vector2d)
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return _x.GetHashCode() Xor (_y.GetHashCode() << 1)
        End Function
    End Structure

End Namespace
