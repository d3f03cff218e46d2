' Stand-in for the AutoCAD .NET API: Geometry entities and curves (Entity3d, Curve3d, lines, segments, circular arcs,
' their 2D counterparts, Interval), computed analytically.
Namespace Autodesk.AutoCAD.Geometry

    Public MustInherit Class Entity3d
        Implements IDisposable, ICloneable
        Public MustOverride Function TransformBy(m As Matrix3d) As Entity3d
        Public MustOverride Function Clone() As Object Implements ICloneable.Clone
        ''' <summary>
        ''' The base IsOn in this stub always returns false for any point unless a subclass
        ''' overrides it, while the AutoCAD Entity3d.IsOn tests whether the point lies on the
        ''' entity.
        ''' </summary>
        Public Overridable Function IsOn(p As Point3d) As Boolean
            Return False
        End Function
        Public Overridable Function IsOn(p As Point3d, tol As Tolerance) As Boolean
            Return IsOn(p)
        End Function
        ''' <summary>
        ''' Dispose does nothing here, and IsDisposed always stays false; the AutoCAD class releases
        ''' the underlying native object on Dispose.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
        Public ReadOnly Property IsDisposed As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

    Public Structure Interval
        Public Sub New(lower As Double, upper As Double, tol As Double)
            LowerBound = lower : UpperBound = upper : Me.Tolerance = tol
        End Sub
        Public ReadOnly Property LowerBound As Double
        Public ReadOnly Property UpperBound As Double
        Public ReadOnly Property Tolerance As Double
        Public ReadOnly Property Length As Double
            Get
                Return UpperBound - LowerBound
            End Get
        End Property
        Public ReadOnly Property Element As Double
            Get
                Return LowerBound
            End Get
        End Property
        Public Function Contains(v As Double) As Boolean
            Return v >= LowerBound - Tolerance AndAlso v <= UpperBound + Tolerance
        End Function
    End Structure

    ''' <summary>A parametric 3D curve; subclasses give the point at a parameter, the rest is derived.</summary>
    Public MustInherit Class Curve3d
        Inherits Entity3d
        Public MustOverride ReadOnly Property StartPoint As Point3d
        Public MustOverride ReadOnly Property EndPoint As Point3d
        Public MustOverride Function EvaluatePoint(param As Double) As Point3d
        Public MustOverride Function GetInterval() As Interval
        Public MustOverride Function GetParameterOf(p As Point3d) As Double
        Public Overridable Function IsClosed() As Boolean
            Return StartPoint.IsEqualTo(EndPoint)
        End Function
        Public Function IsClosed(tol As Tolerance) As Boolean
            Return StartPoint.IsEqualTo(EndPoint, tol)
        End Function
        Public Function GetClosestPointTo(p As Point3d) As PointOnCurve3d
            Return New PointOnCurve3d(Me, GetParameterOf(ClosestPointTo(p)))
        End Function
        ''' <summary>
        ''' The closest point is only approximated here: 201 evenly spaced parameter samples, then
        ''' 41 halving refinement passes around the best sample. A curve with several nearby local
        ''' minima can therefore give a point other than the true closest one. AutoCAD computes the
        ''' closest point within tolerance.
        ''' </summary>
        Public Overridable Function ClosestPointTo(p As Point3d) As Point3d
            ' sample, then refine
            Dim iv = GetInterval()
            Dim best = iv.LowerBound, bd = Double.MaxValue
            Dim n = 200
            For i = 0 To n
                Dim t = iv.LowerBound + iv.Length * i / n
                Dim d = EvaluatePoint(t).DistanceTo(p)
                If d < bd Then bd = d : best = t
            Next
            Dim h = iv.Length / n
            For k = 0 To 40
                Dim a = Math.Max(iv.LowerBound, best - h), b = Math.Min(iv.UpperBound, best + h)
                For Each t In {a, (a + best) / 2, (best + b) / 2, b}
                    Dim d = EvaluatePoint(t).DistanceTo(p)
                    If d < bd Then bd = d : best = t
                Next
                h /= 2
            Next
            Return EvaluatePoint(best)
        End Function
        Public Overridable Function GetLength(fromParam As Double, toParam As Double) As Double
            Return GetLength(fromParam, toParam, 0.000001)
        End Function
        ''' <summary>
        ''' The tol argument is ignored here. The length is always the sum of 256 chords between
        ''' evenly spaced parameters, so curved spans come out slightly short. AutoCAD uses tol to
        ''' control the accuracy of its length computation.
        ''' </summary>
        Public Overridable Function GetLength(fromParam As Double, toParam As Double, tol As Double) As Double
            Dim n = 256, s = 0.0
            Dim prev = EvaluatePoint(fromParam)
            For i = 1 To n
                Dim q = EvaluatePoint(fromParam + (toParam - fromParam) * i / n)
                s += prev.DistanceTo(q) : prev = q
            Next
            Return s
        End Function
        Public Function GetDistanceAtParameter(p As Double) As Double
            Return GetLength(GetInterval().LowerBound, p)
        End Function
        Public Overridable Function GetParameterAtLength(fromParam As Double, length As Double, isForward As Boolean, tol As Double) As Double
            Dim iv = GetInterval()
            Dim lo = fromParam, hi = If(isForward, iv.UpperBound, iv.LowerBound)
            For k = 0 To 60
                Dim mid = (lo + hi) / 2
                If Math.Abs(GetLength(Math.Min(fromParam, mid), Math.Max(fromParam, mid))) < length Then lo = mid Else hi = mid
            Next
            Return (lo + hi) / 2
        End Function
        Public Function GetSamplePoints(numSample As Integer) As PointOnCurve3d()
            Dim iv = GetInterval()
            Dim r As New List(Of PointOnCurve3d)
            For i = 0 To numSample - 1
                r.Add(New PointOnCurve3d(Me, iv.LowerBound + iv.Length * i / Math.Max(1, numSample - 1)))
            Next
            Return r.ToArray()
        End Function
        ''' <summary>
        ''' The approxEps argument is ignored, and the method always returns true. It always yields
        ''' exactly 33 evenly spaced parameters and points. AutoCAD picks the sample density from
        ''' approxEps.
        ''' </summary>
        Public Function GetSamplePoints(fromParam As Double, toParam As Double, approxEps As Double, ByRef pointArray As Point3dCollection, ByRef paramArr As DoubleCollection) As Boolean
            pointArray = New Point3dCollection() : paramArr = New DoubleCollection()
            For i = 0 To 32
                Dim t = fromParam + (toParam - fromParam) * i / 32
                pointArray.Add(EvaluatePoint(t)) : paramArr.Add(t)
            Next
            Return True
        End Function
        ''' <summary>Evenly spaced points along the parameter range.</summary>
        Friend Overridable Function SamplePts(numSample As Integer) As Point3d()
            Dim iv = GetInterval()
            Dim r As New List(Of Point3d)
            For i = 0 To numSample - 1
                r.Add(EvaluatePoint(iv.LowerBound + iv.Length * i / Math.Max(1, numSample - 1)))
            Next
            Return r.ToArray()
        End Function
        ''' <summary>True for a curve of (almost) no length; then degenerateEntity is the point it shrinks to.</summary>
        Public Function IsDegenerate(ByRef degenerateEntity As Entity3d) As Boolean
            Dim iv = GetInterval()
            If Math.Abs(iv.Length) < 1.0E+99 AndAlso GetLength(iv.LowerBound, iv.UpperBound) <= Tolerance.Global.EqualPoint Then
                degenerateEntity = New PointEntity3d(StartPoint)
                Return True
            End If
            Return False
        End Function
        Public Overrides Function IsOn(p As Point3d) As Boolean
            Return ClosestPointTo(p).DistanceTo(p) <= 0.000001
        End Function
        Public Overloads Function IsOn(param As Double) As Boolean
            Return GetInterval().Contains(param)
        End Function
        ''' <summary>
        ''' The default reversal returns a 33-point PolylineCurve3d approximation rather than a
        ''' curve of the same kind. In AutoCAD, the reversed curve keeps its geometry exactly.
        ''' LineSegment3d and CircularArc3d override this method with exact versions.
        ''' </summary>
        Public Overridable Function GetReverseParameterCurve() As Curve3d
            Return New PolylineCurve3d(New Point3dCollection(SamplePts(33).Reverse()))
        End Function
        ''' <summary>
        ''' The box comes from 65 parameter samples, so it can miss extremes that fall between
        ''' samples. BoundBlock and OrthoBoundBlock below both return this same box, whereas in
        ''' AutoCAD only OrthoBoundBlock is guaranteed to be axis-aligned.
        ''' </summary>
        Public Overridable Function GetBoundingBox() As BoundBlock3d
            Dim b As BoundBlock3d = Nothing
            For Each p In SamplePts(65)
                If b Is Nothing Then b = New BoundBlock3d(p, p) Else b.Extend(p)
            Next
            Return b
        End Function
        Public ReadOnly Property BoundBlock As BoundBlock3d
            Get
                Return GetBoundingBox()
            End Get
        End Property
        Public ReadOnly Property OrthoBoundBlock As BoundBlock3d
            Get
                Return GetBoundingBox()
            End Get
        End Property
        Public Overridable Function IsPlanar(ByRef pl As Plane) As Boolean
            Dim pts = SamplePts(17)
            Dim n As Vector3d
            For i = 1 To pts.Length - 2
                n = pts(0).GetVectorTo(pts(i)).CrossProduct(pts(0).GetVectorTo(pts(i + 1)))
                If n.Length > 0.0000001 Then Exit For
            Next
            If n.Length <= 0.0000001 Then
                pl = New Plane(pts(0), pts(0).GetVectorTo(pts(pts.Length - 1)).GetPerpendicularVector())
                Return True
            End If
            pl = New Plane(pts(0), n)
            For Each p In pts
                If Not pl.IsOn(p) Then Return False
            Next
            Return True
        End Function
        Public Overridable Function IsLinear(ByRef ln As Line3d) As Boolean
            Dim pts = SamplePts(9)
            Dim d = pts(0).GetVectorTo(pts(pts.Length - 1))
            If d.Length < 0.0000001 Then Return False
            ln = New Line3d(pts(0), d)
            For Each p In pts
                If Not ln.IsOn(p) Then Return False
            Next
            Return True
        End Function
        ''' <summary>
        ''' The default split returns two 33-point polylines that approximate the pieces rather than
        ''' curves of the original type. LineSegment3d and CircularArc3d override this method with
        ''' exact splits.
        ''' </summary>
        Public Overridable Function GetSplitCurves(param As Double) As Curve3d()
            Dim iv = GetInterval()
            Return {New PolylineCurve3d(SampleRange(iv.LowerBound, param)), New PolylineCurve3d(SampleRange(param, iv.UpperBound))}
        End Function
        Protected Function SampleRange(a As Double, b As Double) As Point3dCollection
            Dim r As New Point3dCollection
            For i = 0 To 32
                r.Add(EvaluatePoint(a + (b - a) * i / 32))
            Next
            Return r
        End Function
    End Class

    Public Class PointOnCurve3d
        Public Sub New(c As Curve3d, param As Double)
            Curve = c : Parameter = param
        End Sub
        Public ReadOnly Property Curve As Curve3d
        Public Property Parameter As Double
        Public ReadOnly Property Point As Point3d
            Get
                Return Curve.EvaluatePoint(Parameter)
            End Get
        End Property
        Public Function GetPoint() As Point3d
            Return Point
        End Function
        Public Function GetParameter() As Double
            Return Parameter
        End Function
    End Class

    Public MustInherit Class LinearEntity3d
        Inherits Curve3d
        Protected _p As Point3d
        Protected _d As Vector3d
        Public ReadOnly Property PointOnLine As Point3d
            Get
                Return _p
            End Get
        End Property
        Public ReadOnly Property Direction As Vector3d
            Get
                Return _d
            End Get
        End Property
        Public Overrides Function EvaluatePoint(param As Double) As Point3d
            Return _p + _d * param
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Double
            Return _p.GetVectorTo(p).DotProduct(_d) / _d.LengthSqrd
        End Function
        Public Overrides Function ClosestPointTo(p As Point3d) As Point3d
            Dim iv = GetInterval()
            Dim t = Math.Max(iv.LowerBound, Math.Min(iv.UpperBound, GetParameterOf(p)))
            Return EvaluatePoint(t)
        End Function
        Public Function IsParallelTo(l As LinearEntity3d) As Boolean
            Return _d.IsParallelTo(l.Direction)
        End Function
        Public Function IsParallelTo(l As LinearEntity3d, tol As Tolerance) As Boolean
            Return _d.IsParallelTo(l.Direction, tol)
        End Function
        Public Function IsPerpendicularTo(l As LinearEntity3d) As Boolean
            Return _d.IsPerpendicularTo(l.Direction)
        End Function
        Public Function IsColinearTo(l As LinearEntity3d) As Boolean
            Return IsParallelTo(l) AndAlso New Line3d(_p, _d).IsOn(l.PointOnLine)
        End Function
        ''' <summary>
        ''' The tol argument is ignored, so the fixed checks of the untoleranced overload apply.
        ''' </summary>
        Public Function IsColinearTo(l As LinearEntity3d, tol As Tolerance) As Boolean
            Return IsColinearTo(l)
        End Function
        Public Function GetPerpendicularPlane(p As Point3d) As Plane
            Return New Plane(p, _d)
        End Function
        Public Function IntersectWith(l As LinearEntity3d) As Point3d()
            Return IntersectWith(l, Tolerance.Global)
        End Function
        ''' <summary>
        ''' The tol argument is ignored. Intersection acceptance uses a fixed 1e-6 distance between
        ''' the two closest points and each interval's own 1e-9 slack.
        ''' </summary>
        Public Function IntersectWith(l As LinearEntity3d, tol As Tolerance) As Point3d()
            Dim w = l.PointOnLine.GetVectorTo(_p)
            Dim a = _d.DotProduct(_d), b = _d.DotProduct(l.Direction), c = l.Direction.DotProduct(l.Direction)
            Dim d = _d.DotProduct(w), e = l.Direction.DotProduct(w)
            Dim den = a * c - b * b
            If Math.Abs(den) < 0.000000000001 * a * c Then Return New Point3d() {}
            Dim s = (b * e - c * d) / den, t = (a * e - b * d) / den
            Dim p1 = EvaluatePoint(s), p2 = l.EvaluatePoint(t)
            If p1.DistanceTo(p2) > 0.000001 Then Return New Point3d() {}
            If Not GetInterval().Contains(s) OrElse Not l.GetInterval().Contains(t) Then Return New Point3d() {}
            Return {p1}
        End Function
        Public Function IntersectWith(pl As Plane) As Point3d()
            Return pl.IntersectWith(Me)
        End Function
        Public Overrides Function IsOn(p As Point3d) As Boolean
            Return ClosestPointTo(p).DistanceTo(p) <= 0.000001
        End Function
    End Class

    Public Class Line3d
        Inherits LinearEntity3d
        Public Sub New()
            _d = Vector3d.XAxis
        End Sub
        Public Sub New(p As Point3d, d As Vector3d)
            _p = p : _d = d
        End Sub
        Public Sub New(p1 As Point3d, p2 As Point3d)
            _p = p1 : _d = p1.GetVectorTo(p2)
        End Sub
        Public Sub [Set](p As Point3d, d As Vector3d)
            _p = p : _d = d
        End Sub
        Public Overrides ReadOnly Property StartPoint As Point3d
            Get
                Return _p
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point3d
            Get
                Return _p + _d
            End Get
        End Property
        Public Overrides Function GetInterval() As Interval
            Return New Interval(-1.0E+100, 1.0E+100, 0.000000001)
        End Function
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            _p = _p.TransformBy(m) : _d = _d.TransformBy(m)
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New Line3d(_p, _d)
        End Function
    End Class

    Public Class Ray3d
        Inherits LinearEntity3d
        Public Sub New(p As Point3d, d As Vector3d)
            _p = p : _d = d
        End Sub
        Public Overrides ReadOnly Property StartPoint As Point3d
            Get
                Return _p
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point3d
            Get
                Return _p + _d * 1.0E+100
            End Get
        End Property
        Public Overrides Function GetInterval() As Interval
            Return New Interval(0, 1.0E+100, 0.000000001)
        End Function
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            _p = _p.TransformBy(m) : _d = _d.TransformBy(m)
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New Ray3d(_p, _d)
        End Function
    End Class

    Public Class LineSegment3d
        Inherits LinearEntity3d
        Public Sub New()
            _d = Vector3d.XAxis
        End Sub
        Public Sub New(p1 As Point3d, p2 As Point3d)
            _p = p1 : _d = p1.GetVectorTo(p2)
        End Sub
        Public Sub New(p As Point3d, d As Vector3d)
            _p = p : _d = d
        End Sub
        Public Sub [Set](p1 As Point3d, p2 As Point3d)
            _p = p1 : _d = p1.GetVectorTo(p2)
        End Sub
        Public Overrides ReadOnly Property StartPoint As Point3d
            Get
                Return _p
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point3d
            Get
                Return _p + _d
            End Get
        End Property
        Public ReadOnly Property MidPoint As Point3d
            Get
                Return _p + _d * 0.5
            End Get
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return _d.Length
            End Get
        End Property
        Public Overrides Function GetLength(fromParam As Double, toParam As Double) As Double
            Return Math.Abs(toParam - fromParam) * _d.Length
        End Function
        Public Overrides Function GetLength(fromParam As Double, toParam As Double, tol As Double) As Double
            Return Math.Abs(toParam - fromParam) * _d.Length
        End Function
        Public Overrides Function GetInterval() As Interval
            Return New Interval(0, 1, 0.000000001)
        End Function
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            Dim a = StartPoint.TransformBy(m), b = EndPoint.TransformBy(m)
            _p = a : _d = a.GetVectorTo(b)
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New LineSegment3d(StartPoint, EndPoint)
        End Function
        Public Overrides Function GetReverseParameterCurve() As Curve3d
            Return New LineSegment3d(EndPoint, StartPoint)
        End Function
        Public Overrides Function GetSplitCurves(param As Double) As Curve3d()
            Dim m = EvaluatePoint(param)
            Return {New LineSegment3d(StartPoint, m), New LineSegment3d(m, EndPoint)}
        End Function
    End Class

    ''' <summary>A circle or arc: center, normal, reference vector, radius, start/end angle (counter-clockwise about normal).</summary>
    Public Class CircularArc3d
        Inherits Curve3d
        Private _c As Point3d
        Private _n As Vector3d
        Private _ref As Vector3d
        Private _r, _sa, _ea As Double
        Public Sub New()
            Me.New(Point3d.Origin, Vector3d.ZAxis, 1)
        End Sub
        Public Sub New(center As Point3d, normal As Vector3d, radius As Double)
            Me.New(center, normal, Plane.ArbitraryX(normal.GetNormal()), radius, 0, 2 * Math.PI)
        End Sub
        Public Sub New(center As Point3d, normal As Vector3d, refVec As Vector3d, radius As Double, startAngle As Double, endAngle As Double)
            _c = center : _n = normal.GetNormal() : _ref = refVec.OrthoProject(New Plane(center, _n)).GetNormal()
            _r = radius : _sa = startAngle : _ea = endAngle
            If _ea < _sa Then _ea += 2 * Math.PI * Math.Ceiling((_sa - _ea) / (2 * Math.PI))
        End Sub
        ''' <summary>Arc through three points.</summary>
        Public Sub New(p1 As Point3d, p2 As Point3d, p3 As Point3d)
            Dim a = p1.GetVectorTo(p2), b = p1.GetVectorTo(p3)
            Dim n = a.CrossProduct(b)
            Dim c = p1 + (n.CrossProduct(a) * b.LengthSqrd + b.CrossProduct(n) * a.LengthSqrd) / (2 * n.LengthSqrd)
            _c = c : _n = n.GetNormal() : _r = c.DistanceTo(p1)
            _ref = c.GetVectorTo(p1).GetNormal() : _sa = 0
            _ea = _ref.GetAngleTo(c.GetVectorTo(p3), _n)
        End Sub
        Public ReadOnly Property Center As Point3d
            Get
                Return _c
            End Get
        End Property
        Public ReadOnly Property Normal As Vector3d
            Get
                Return _n
            End Get
        End Property
        Public ReadOnly Property ReferenceVector As Vector3d
            Get
                Return _ref
            End Get
        End Property
        Public ReadOnly Property Radius As Double
            Get
                Return _r
            End Get
        End Property
        Public ReadOnly Property StartAngle As Double
            Get
                Return _sa
            End Get
        End Property
        Public ReadOnly Property EndAngle As Double
            Get
                Return _ea
            End Get
        End Property
        Public Sub SetRadius(r As Double)
            _r = r
        End Sub
        Public Sub SetCenter(c As Point3d)
            _c = c
        End Sub
        Public Overrides ReadOnly Property StartPoint As Point3d
            Get
                Return EvaluatePoint(_sa)
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point3d
            Get
                Return EvaluatePoint(_ea)
            End Get
        End Property
        Public Overrides Function EvaluatePoint(param As Double) As Point3d
            Dim y = _n.CrossProduct(_ref)
            Return _c + _ref * (_r * Math.Cos(param)) + y * (_r * Math.Sin(param))
        End Function
        Public Overrides Function GetInterval() As Interval
            Return New Interval(_sa, _ea, 0.000000001)
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Double
            Dim a = _ref.GetAngleTo(_c.GetVectorTo(p).OrthoProject(New Plane(_c, _n)), _n)
            While a < _sa - 0.000000001
                a += 2 * Math.PI
            End While
            Return a
        End Function
        Public Overrides Function ClosestPointTo(p As Point3d) As Point3d
            Dim v = _c.GetVectorTo(p).OrthoProject(New Plane(_c, _n))
            If v.Length < 0.000000000001 Then Return StartPoint
            Dim a = GetParameterOf(p)
            If a <= _ea + 0.000000001 Then Return _c + v.GetNormal() * _r
            Return If(StartPoint.DistanceTo(p) < EndPoint.DistanceTo(p), StartPoint, EndPoint)
        End Function
        Public Overrides Function GetLength(fromParam As Double, toParam As Double) As Double
            Return Math.Abs(toParam - fromParam) * _r
        End Function
        Public Overrides Function GetLength(fromParam As Double, toParam As Double, tol As Double) As Double
            Return Math.Abs(toParam - fromParam) * _r
        End Function
        Public Overrides Function IsClosed() As Boolean
            Return _ea - _sa >= 2 * Math.PI - 0.000000001
        End Function
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            Dim y = _n.CrossProduct(_ref).TransformBy(m)
            _c = _c.TransformBy(m)
            Dim rv = _ref.TransformBy(m)
            _r *= rv.Length
            _ref = rv.GetNormal() : _n = rv.CrossProduct(y).GetNormal()
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New CircularArc3d(_c, _n, _ref, _r, _sa, _ea)
        End Function
        Public Overrides Function GetReverseParameterCurve() As Curve3d
            Return New CircularArc3d(_c, _n.Negate(), EvaluatePoint(_ea) - _c, _r, 0, _ea - _sa)
        End Function
        Public Overrides Function GetSplitCurves(param As Double) As Curve3d()
            Return {New CircularArc3d(_c, _n, _ref, _r, _sa, param), New CircularArc3d(_c, _n, _ref, _r, param, _ea)}
        End Function
        Public Overrides Function IsPlanar(ByRef pl As Plane) As Boolean
            pl = New Plane(_c, _n)
            Return True
        End Function
    End Class

    ''' <summary>A 3D polyline through points, parameter = vertex index.</summary>
    Public Class PolylineCurve3d
        Inherits Curve3d
        Private _pts As List(Of Point3d)
        Public Sub New(pts As Point3dCollection)
            _pts = pts.ToList()
        End Sub
        Public ReadOnly Property NumberOfControlPoints As Integer
            Get
                Return _pts.Count
            End Get
        End Property
        Public Function ControlPointAt(i As Integer) As Point3d
            Return _pts(i)
        End Function
        Public Overrides ReadOnly Property StartPoint As Point3d
            Get
                Return _pts(0)
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point3d
            Get
                Return _pts(_pts.Count - 1)
            End Get
        End Property
        Public Overrides Function EvaluatePoint(param As Double) As Point3d
            Dim i = CInt(Math.Floor(param))
            If i < 0 Then i = 0
            If i >= _pts.Count - 1 Then Return _pts(_pts.Count - 1)
            Dim f = param - i
            Return _pts(i) + _pts(i).GetVectorTo(_pts(i + 1)) * f
        End Function
        Public Overrides Function GetInterval() As Interval
            Return New Interval(0, _pts.Count - 1, 0.000000001)
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Double
            Dim best = 0.0, bd = Double.MaxValue
            For i = 0 To _pts.Count - 2
                Dim s = New LineSegment3d(_pts(i), _pts(i + 1))
                Dim t = Math.Max(0, Math.Min(1, s.GetParameterOf(p)))
                Dim d = s.EvaluatePoint(t).DistanceTo(p)
                If d < bd Then bd = d : best = i + t
            Next
            Return best
        End Function
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            _pts = _pts.Select(Function(p) p.TransformBy(m)).ToList()
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New PolylineCurve3d(New Point3dCollection(_pts))
        End Function
    End Class

    ' ---------------- 2D ----------------

    Public MustInherit Class Entity2d
        Implements IDisposable, ICloneable
        Public MustOverride Function Clone() As Object Implements ICloneable.Clone
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Enum OffsetCurveExtensionType
        Fillet = 0
        Chamfer = 1
        Extend = 2
    End Enum

    Public MustInherit Class Curve2d
        Inherits Entity2d
        Public MustOverride ReadOnly Property StartPoint As Point2d
        Public MustOverride ReadOnly Property EndPoint As Point2d
        Public MustOverride Function EvaluatePoint(param As Double) As Point2d
        Public MustOverride Function GetInterval() As Interval
        ''' <summary>
        ''' Only a coarse approximation is used here: the best of 401 evenly spaced samples, with no
        ''' refinement. On an arc spanning a full turn, samples are about 0.0157 rad apart, so the
        ''' nearest point can be off by up to half that angle times the radius. LinearEntity2d and
        ''' CircularArc2d override this with exact formulas.
        ''' </summary>
        Public Overridable Function GetParameterOf(p As Point2d) As Double
            Dim iv = GetInterval()
            Dim best = iv.LowerBound, bd = Double.MaxValue
            For i = 0 To 400
                Dim t = iv.LowerBound + iv.Length * i / 400
                Dim d = EvaluatePoint(t).DistanceTo(p)
                If d < bd Then bd = d : best = t
            Next
            Return best
        End Function
        Public Function GetDistanceTo(p As Point2d) As Double
            Return EvaluatePoint(GetParameterOf(p)).DistanceTo(p)
        End Function
        ''' <summary>
        ''' The tol argument is ignored here.
        ''' </summary>
        Public Function GetDistanceTo(p As Point2d, tol As Tolerance) As Double
            Return GetDistanceTo(p)
        End Function
        Public ReadOnly Property BoundBlock As BoundBlock2d
            Get
                Dim b As BoundBlock2d = Nothing
                For Each p In GetSamplePoints(65)
                    If b Is Nothing Then b = New BoundBlock2d(p, p) Else b.Extend(p)
                Next
                Return b
            End Get
        End Property
        ''' <summary>Offset to the right of the direction for positive distances (lines and arcs).</summary>
        Public Function GetTrimmedOffset(distance As Double, extensionType As OffsetCurveExtensionType) As Curve2d()
            Return GetTrimmedOffset(distance, extensionType, Tolerance.Global)
        End Function
        ''' <summary>
        ''' Only lines, segments and circular arcs are handled, and tol is ignored. Every other
        ''' curve type yields an empty array, and extensionType has no effect on any result. AutoCAD
        ''' offsets general 2D curves and uses extensionType to join offset pieces.
        ''' </summary>
        Public Overridable Function GetTrimmedOffset(distance As Double, extensionType As OffsetCurveExtensionType, tol As Tolerance) As Curve2d()
            Dim l = TryCast(Me, LinearEntity2d)
            If l IsNot Nothing Then
                Dim d = l.Direction.GetNormal()
                Dim off = New Vector2d(d.Y, -d.X) * distance
                If TypeOf Me Is LineSegment2d Then Return {New LineSegment2d(StartPoint + off, EndPoint + off)}
                Return {New Line2d(l.PointOnLine + off, l.Direction)}
            End If
            Dim a = TryCast(Me, CircularArc2d)
            If a IsNot Nothing Then
                Dim r = If(a.IsClockWise, a.Radius - distance, a.Radius + distance)
                If r <= 0 Then Return New Curve2d() {}
                Return {a.WithRadius(r)}
            End If
            Return New Curve2d() {}
        End Function
        Public Function GetSamplePoints(n As Integer) As Point2d()
            Dim iv = GetInterval()
            Return Enumerable.Range(0, n).Select(Function(i) EvaluatePoint(iv.LowerBound + iv.Length * i / Math.Max(1, n - 1))).ToArray()
        End Function
        Public Overridable Function GetLength(fromParam As Double, toParam As Double) As Double
            Dim s = 0.0, prev = EvaluatePoint(fromParam)
            For i = 1 To 256
                Dim q = EvaluatePoint(fromParam + (toParam - fromParam) * i / 256)
                s += prev.DistanceTo(q) : prev = q
            Next
            Return s
        End Function
    End Class

    Public MustInherit Class LinearEntity2d
        Inherits Curve2d
        Protected _p As Point2d
        Protected _d As Vector2d
        Public ReadOnly Property PointOnLine As Point2d
            Get
                Return _p
            End Get
        End Property
        Public ReadOnly Property Direction As Vector2d
            Get
                Return _d
            End Get
        End Property
        Public Overrides Function EvaluatePoint(param As Double) As Point2d
            Return _p + _d * param
        End Function
        Public Overrides Function GetParameterOf(p As Point2d) As Double
            Return _p.GetVectorTo(p).DotProduct(_d) / _d.LengthSqrd
        End Function
        ''' <summary>
        ''' The tol argument is ignored. Parallel detection uses a fixed 1e-12 threshold on the
        ''' cross product of the two directions.
        ''' </summary>
        Public Function IntersectWith(l As LinearEntity2d, tol As Tolerance) As Point2d()
            Return IntersectWith(l)
        End Function
        Public Function IntersectWith(a As CircularArc2d) As Point2d()
            Return a.IntersectWith(Me)
        End Function
        Public Function IntersectWith(a As CircularArc2d, tol As Tolerance) As Point2d()
            Return a.IntersectWith(Me)
        End Function
        Public Function IntersectWith(l As LinearEntity2d) As Point2d()
            Dim den = _d.CrossProduct(l.Direction)
            If Math.Abs(den) < 0.000000000001 Then Return New Point2d() {}
            Dim w = _p.GetVectorTo(l.PointOnLine)
            Dim s = w.CrossProduct(l.Direction) / den, t = w.CrossProduct(_d) / den
            If Not GetInterval().Contains(s) OrElse Not l.GetInterval().Contains(t) Then Return New Point2d() {}
            Return {EvaluatePoint(s)}
        End Function
        Public Function IsParallelTo(l As LinearEntity2d) As Boolean
            Return _d.IsParallelTo(l.Direction)
        End Function
        Public Function IsOn(p As Point2d) As Boolean
            Dim iv = GetInterval()
            Dim t = Math.Max(iv.LowerBound, Math.Min(iv.UpperBound, GetParameterOf(p)))
            Return EvaluatePoint(t).DistanceTo(p) <= 0.000001
        End Function
    End Class

    Public Class Line2d
        Inherits LinearEntity2d
        Public Sub New(p As Point2d, d As Vector2d)
            _p = p : _d = d
        End Sub
        Public Sub New(p1 As Point2d, p2 As Point2d)
            _p = p1 : _d = p1.GetVectorTo(p2)
        End Sub
        Public Overrides ReadOnly Property StartPoint As Point2d
            Get
                Return _p
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point2d
            Get
                Return _p + _d
            End Get
        End Property
        Public Overrides Function GetInterval() As Interval
            Return New Interval(-1.0E+100, 1.0E+100, 0.000000001)
        End Function
        Public Overrides Function Clone() As Object
            Return New Line2d(_p, _d)
        End Function
    End Class

    Public Class LineSegment2d
        Inherits LinearEntity2d
        Public Sub New()
            _d = Vector2d.XAxis
        End Sub
        Public Sub New(p1 As Point2d, p2 As Point2d)
            _p = p1 : _d = p1.GetVectorTo(p2)
        End Sub
        Public Overrides ReadOnly Property StartPoint As Point2d
            Get
                Return _p
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point2d
            Get
                Return _p + _d
            End Get
        End Property
        Public ReadOnly Property MidPoint As Point2d
            Get
                Return _p + _d * 0.5
            End Get
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return _d.Length
            End Get
        End Property
        Public Overrides Function GetInterval() As Interval
            Return New Interval(0, 1, 0.000000001)
        End Function
        Public Overrides Function Clone() As Object
            Return New LineSegment2d(StartPoint, EndPoint)
        End Function
    End Class

    Public Class CircularArc2d
        Inherits Curve2d
        Private _c As Point2d
        Private _r, _sa, _ea As Double
        Private _cw As Boolean
        Public Sub New(center As Point2d, radius As Double)
            Me.New(center, radius, 0, 2 * Math.PI, Vector2d.XAxis, False)
        End Sub
        Public Sub New(center As Point2d, radius As Double, startAngle As Double, endAngle As Double, refVec As Vector2d, isClockWise As Boolean)
            _c = center : _r = radius : _cw = isClockWise
            Dim ra = refVec.Angle
            _sa = startAngle + ra : _ea = endAngle + ra
            If _ea < _sa Then _ea += 2 * Math.PI
        End Sub
        Public Sub New(p1 As Point2d, p2 As Point2d, p3 As Point2d)
            Dim a3 = New CircularArc3d(New Point3d(p1.X, p1.Y, 0), New Point3d(p2.X, p2.Y, 0), New Point3d(p3.X, p3.Y, 0))
            _c = New Point2d(a3.Center.X, a3.Center.Y) : _r = a3.Radius
            Dim s = _c.GetVectorTo(p1).Angle, e = _c.GetVectorTo(p3).Angle
            _cw = a3.Normal.Z < 0
            If _cw Then
                _sa = e : _ea = s
            Else
                _sa = s : _ea = e
            End If
            If _ea < _sa Then _ea += 2 * Math.PI
        End Sub
        ''' <summary>Arc from start to end point with the polyline bulge.</summary>
        Public Sub New(p1 As Point2d, p2 As Point2d, bulge As Double, bulgeFlag As Boolean)
            Dim theta = 4 * Math.Atan(Math.Abs(bulge))
            Dim chord = p1.DistanceTo(p2)
            _r = chord / (2 * Math.Sin(theta / 2))
            Dim mid = New Point2d((p1.X + p2.X) / 2, (p1.Y + p2.Y) / 2)
            Dim d = p1.GetVectorTo(p2).GetNormal()
            Dim h = _r * Math.Cos(theta / 2)
            Dim perp = If(bulge > 0, d.GetPerpendicularVector(), d.GetPerpendicularVector().Negate())
            _c = mid + perp * h * If(theta > Math.PI, -1, 1)
            _cw = bulge < 0
            Dim s = _c.GetVectorTo(p1).Angle, e = _c.GetVectorTo(p2).Angle
            If _cw Then
                _sa = e : _ea = s
            Else
                _sa = s : _ea = e
            End If
            If _ea < _sa Then _ea += 2 * Math.PI
        End Sub
        Public ReadOnly Property Center As Point2d
            Get
                Return _c
            End Get
        End Property
        Public ReadOnly Property Radius As Double
            Get
                Return _r
            End Get
        End Property
        Public ReadOnly Property StartAngle As Double
            Get
                Return _sa
            End Get
        End Property
        Public ReadOnly Property EndAngle As Double
            Get
                Return _ea
            End Get
        End Property
        Public ReadOnly Property IsClockWise As Boolean
            Get
                Return _cw
            End Get
        End Property
        Friend Function WithRadius(r As Double) As CircularArc2d
            Dim c = DirectCast(MemberwiseClone(), CircularArc2d)
            c._r = r
            Return c
        End Function
        Friend Function To3d() As CircularArc3d
            Return New CircularArc3d(New Point3d(_c.X, _c.Y, 0), Vector3d.ZAxis, Vector3d.XAxis, _r, _sa, _ea)
        End Function
        Public Overrides Function GetParameterOf(p As Point2d) As Double
            Dim a = _c.GetVectorTo(p).Angle
            While a < _sa - 0.000000001
                a += 2 * Math.PI
            End While
            Return a
        End Function
        Private Shared Function Lift(p As Point2d) As Point3d
            Return New Point3d(p.X, p.Y, 0)
        End Function
        Public Function IntersectWith(l As LinearEntity2d) As Point2d()
            Dim l3 As Curve3d
            If TypeOf l Is LineSegment2d Then l3 = New LineSegment3d(Lift(l.StartPoint), Lift(l.EndPoint)) Else l3 = New Line3d(Lift(l.PointOnLine), New Vector3d(l.Direction.X, l.Direction.Y, 0))
            Return GeIntersect.Curves(To3d(), l3).Select(Function(p) New Point2d(p.X, p.Y)).ToArray()
        End Function
        ''' <summary>
        ''' The tol arguments on the arc intersection overloads are ignored; both defer to the
        ''' untoleranced versions.
        ''' </summary>
        Public Function IntersectWith(l As LinearEntity2d, tol As Tolerance) As Point2d()
            Return IntersectWith(l)
        End Function
        Public Function IntersectWith(a As CircularArc2d) As Point2d()
            Return GeIntersect.Curves(To3d(), a.To3d()).Select(Function(p) New Point2d(p.X, p.Y)).ToArray()
        End Function
        Public Function IntersectWith(a As CircularArc2d, tol As Tolerance) As Point2d()
            Return IntersectWith(a)
        End Function
        Public Overrides ReadOnly Property StartPoint As Point2d
            Get
                Return EvaluatePoint(If(_cw, _ea, _sa))
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point2d
            Get
                Return EvaluatePoint(If(_cw, _sa, _ea))
            End Get
        End Property
        Public Overrides Function EvaluatePoint(param As Double) As Point2d
            Return New Point2d(_c.X + _r * Math.Cos(param), _c.Y + _r * Math.Sin(param))
        End Function
        Public Overrides Function GetInterval() As Interval
            Return New Interval(_sa, _ea, 0.000000001)
        End Function
        Public Overrides Function Clone() As Object
            Return MemberwiseClone()
        End Function
    End Class

End Namespace
