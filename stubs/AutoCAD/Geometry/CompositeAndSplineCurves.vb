' Stand-in for the AutoCAD .NET API: more Geometry curves (CompositeCurve3d, ExternalCurve3d, NurbCurve3d,
' EllipticalArc3d) and the curve/curve intersection used by entities, computed analytically for lines and circles.
Namespace Autodesk.AutoCAD.Geometry

    Public Class CompositeCurve3d
        Inherits Curve3d
        Private _c As List(Of Curve3d)
        Public Sub New(curves As Curve3d())
            _c = curves.ToList()
        End Sub
        Public Function GetCurves() As Curve3d()
            Return _c.ToArray()
        End Function
        Public Overrides ReadOnly Property StartPoint As Point3d
            Get
                Return _c(0).StartPoint
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point3d
            Get
                Return _c(_c.Count - 1).EndPoint
            End Get
        End Property
        Public Overrides Function EvaluatePoint(param As Double) As Point3d
            Dim i = Math.Max(0, Math.Min(_c.Count - 1, CInt(Math.Floor(param))))
            Dim iv = _c(i).GetInterval()
            Return _c(i).EvaluatePoint(iv.LowerBound + iv.Length * (param - i))
        End Function
        Public Overrides Function GetInterval() As Interval
            Return New Interval(0, _c.Count, 0.000000001)
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Double
            Dim best = 0.0, bd = Double.MaxValue
            For i = 0 To _c.Count - 1
                Dim q = _c(i).ClosestPointTo(p)
                Dim d = q.DistanceTo(p)
                If d < bd Then
                    bd = d
                    Dim iv = _c(i).GetInterval()
                    best = i + (_c(i).GetParameterOf(q) - iv.LowerBound) / iv.Length
                End If
            Next
            Return best
        End Function
        Public Overrides Function ClosestPointTo(p As Point3d) As Point3d
            Return _c.Select(Function(c) c.ClosestPointTo(p)).OrderBy(Function(q) q.DistanceTo(p)).First()
        End Function
        Public Overrides Function GetLength(fromParam As Double, toParam As Double) As Double
            Return MyBase.GetLength(fromParam, toParam)
        End Function
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            For Each c In _c
                c.TransformBy(m)
            Next
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New CompositeCurve3d(_c.Select(Function(c) DirectCast(c.Clone(), Curve3d)).ToArray())
        End Function
    End Class

    ''' <summary>An edge's curve: wraps the native Ge curve.</summary>
    Public Class ExternalCurve3d
        Inherits Curve3d
        Private ReadOnly _n As Curve3d
        Public Sub New(native As Curve3d)
            _n = native
        End Sub
        Public ReadOnly Property NativeCurve As Curve3d
            Get
                Return _n
            End Get
        End Property
        Public ReadOnly Property IsLine As Boolean
            Get
                Return TypeOf _n Is LinearEntity3d
            End Get
        End Property
        Public ReadOnly Property IsLineSegment As Boolean
            Get
                Return TypeOf _n Is LineSegment3d
            End Get
        End Property
        Public ReadOnly Property IsRay As Boolean
            Get
                Return TypeOf _n Is Ray3d
            End Get
        End Property
        Public ReadOnly Property IsCircularArc As Boolean
            Get
                Return TypeOf _n Is CircularArc3d
            End Get
        End Property
        Public ReadOnly Property IsEllipticalArc As Boolean
            Get
                Return TypeOf _n Is EllipticalArc3d
            End Get
        End Property
        Public ReadOnly Property IsNurbCurve As Boolean
            Get
                Return TypeOf _n Is NurbCurve3d
            End Get
        End Property
        Public ReadOnly Property IsDefined As Boolean
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' IsNativeCurve is fixed at True in this stub. In AutoCAD it is False for an external
        ''' curve that has no native Ge form.
        ''' </summary>
        Public ReadOnly Property IsNativeCurve As Boolean
            Get
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property StartPoint As Point3d
            Get
                Return _n.StartPoint
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point3d
            Get
                Return _n.EndPoint
            End Get
        End Property
        Public Overrides Function EvaluatePoint(param As Double) As Point3d
            Return _n.EvaluatePoint(param)
        End Function
        Public Overrides Function GetInterval() As Interval
            Return _n.GetInterval()
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Double
            Return _n.GetParameterOf(p)
        End Function
        Public Overrides Function ClosestPointTo(p As Point3d) As Point3d
            Return _n.ClosestPointTo(p)
        End Function
        Public Overrides Function GetLength(fromParam As Double, toParam As Double) As Double
            Return _n.GetLength(fromParam, toParam)
        End Function
        Public Overrides Function GetLength(fromParam As Double, toParam As Double, tol As Double) As Double
            Return _n.GetLength(fromParam, toParam, tol)
        End Function
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            _n.TransformBy(m)
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New ExternalCurve3d(DirectCast(_n.Clone(), Curve3d))
        End Function
        Public Overrides Function IsPlanar(ByRef pl As Plane) As Boolean
            Return _n.IsPlanar(pl)
        End Function
    End Class

    ''' <summary>NURBS form of a native curve: degree 1 for lines (two control points), 2 for arcs; evaluation follows the native curve.</summary>
    Public MustInherit Class SplineEntity3d
        Inherits Curve3d
        Public MustOverride ReadOnly Property Degree As Integer
    End Class

    Public Class NurbCurve3d
        Inherits SplineEntity3d
        Private ReadOnly _n As Curve3d
        Public Sub New(native As Curve3d)
            _n = native
        End Sub
        ''' <summary>
        ''' The degree, knots and periodic flag are ignored: the stub keeps a polyline through the
        ''' control points. AutoCAD builds a true B-spline from them, which in general does not pass
        ''' through its inner control points.
        ''' </summary>
        Public Sub New(degree As Integer, knots As KnotCollection, controlPoints As Point3dCollection, isPeriodic As Boolean)
            _n = New PolylineCurve3d(controlPoints)
        End Sub
        ''' <summary>
        ''' The weights are also ignored. A rational curve, such as an arc given by control points
        ''' and weights, therefore comes out as a polyline here instead of the exact curve AutoCAD
        ''' would build.
        ''' </summary>
        Public Sub New(degree As Integer, knots As KnotCollection, controlPoints As Point3dCollection, weights As DoubleCollection, isPeriodic As Boolean)
            _n = New PolylineCurve3d(controlPoints)
        End Sub
        ''' <summary>
        ''' The tangents and the fit tolerance are ignored, and the fit points are joined by
        ''' straight segments. AutoCAD instead fits a smooth spline through them.
        ''' </summary>
        Public Sub New(fitPoints As Point3dCollection, startTangent As Vector3d, endTangent As Vector3d, startTangentDefined As Boolean, endTangentDefined As Boolean, fitTolerance As Tolerance)
            _n = New PolylineCurve3d(fitPoints)
        End Sub
        Public Sub New(fitPoints As Point3dCollection, fitTolerance As Tolerance)
            _n = New PolylineCurve3d(fitPoints)
        End Sub
        Public Overrides ReadOnly Property Degree As Integer
            Get
                Return If(TypeOf _n Is CircularArc3d OrElse TypeOf _n Is EllipticalArc3d, 2, 1)
            End Get
        End Property
        Public ReadOnly Property IsRational As Boolean
            Get
                Return Degree = 2
            End Get
        End Property
        Public ReadOnly Property NumberOfControlPoints As Integer
            Get
                If TypeOf _n Is PolylineCurve3d Then Return DirectCast(_n, PolylineCurve3d).NumberOfControlPoints
                Return If(Degree = 1, 2, 3)
            End Get
        End Property
        ''' <summary>
        ''' Here the fit points are reported as the control points. In AutoCAD, fit data is kept
        ''' apart from the control points, so the two counts usually differ.
        ''' </summary>
        Public ReadOnly Property NumberOfFitPoints As Integer
            Get
                Return NumberOfControlPoints
            End Get
        End Property
        Public ReadOnly Property NumWeights As Integer
            Get
                Return If(IsRational, NumberOfControlPoints, 0)
            End Get
        End Property
        Public Function ControlPointAt(i As Integer) As Point3d
            If TypeOf _n Is PolylineCurve3d Then Return DirectCast(_n, PolylineCurve3d).ControlPointAt(i)
            If Degree = 1 Then Return If(i = 0, _n.StartPoint, _n.EndPoint)
            If i = 0 Then Return _n.StartPoint
            If i = 2 Then Return _n.EndPoint
            ' the middle control point is where the end tangents meet
            Dim a = TryCast(_n, CircularArc3d)
            If a Is Nothing Then Return _n.EvaluatePoint((_n.GetInterval().LowerBound + _n.GetInterval().UpperBound) / 2)
            Dim half = (a.EndAngle - a.StartAngle) / 2
            Dim mid = a.EvaluatePoint(a.StartAngle + half)
            Return a.Center + a.Center.GetVectorTo(mid) / Math.Cos(half)
        End Function
        Public Function FitPointAt(i As Integer) As Point3d
            Return ControlPointAt(i)
        End Function
        Public Function WeightAt(i As Integer) As Double
            If Degree = 1 OrElse i <> 1 Then Return 1
            Dim a = TryCast(_n, CircularArc3d)
            If a Is Nothing Then Return 1
            Return Math.Cos((a.EndAngle - a.StartAngle) / 2)
        End Function
        Public ReadOnly Property Knots As KnotCollection
            Get
                Dim iv = GetInterval()
                Dim k As New KnotCollection()
                For i = 0 To Degree
                    k.Add(iv.LowerBound)
                Next
                For i = 0 To Degree
                    k.Add(iv.UpperBound)
                Next
                Return k
            End Get
        End Property
        Public ReadOnly Property NumberOfKnots As Integer
            Get
                Return Knots.Count
            End Get
        End Property
        Public Function KnotAt(i As Integer) As Double
            Return Knots(i)
        End Function
        Public ReadOnly Property DefinitionData As NurbCurve3dData
            Get
                Dim pts As New Point3dCollection()
                For i = 0 To NumberOfControlPoints - 1
                    pts.Add(ControlPointAt(i))
                Next
                Dim w As New DoubleCollection()
                For i = 0 To NumberOfControlPoints - 1
                    w.Add(WeightAt(i))
                Next
                Return New NurbCurve3dData(Degree, IsRational, False, Knots, pts, w)
            End Get
        End Property
        Public Overrides ReadOnly Property StartPoint As Point3d
            Get
                Return _n.StartPoint
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point3d
            Get
                Return _n.EndPoint
            End Get
        End Property
        Public Overrides Function EvaluatePoint(param As Double) As Point3d
            Return _n.EvaluatePoint(param)
        End Function
        Public Overrides Function GetInterval() As Interval
            Return _n.GetInterval()
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Double
            Return _n.GetParameterOf(p)
        End Function
        Public Overrides Function ClosestPointTo(p As Point3d) As Point3d
            Return _n.ClosestPointTo(p)
        End Function
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            _n.TransformBy(m)
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New NurbCurve3d(DirectCast(_n.Clone(), Curve3d))
        End Function
        ''' <summary>
        ''' Returns the curve unchanged and ignores both parameters. AutoCAD's HardTrimByParams
        ''' trims the curve to the new start and end parameters.
        ''' </summary>
        Public Function HardTrimByParams(newStart As Double, newEnd As Double) As NurbCurve3d
            Return Me
        End Function
    End Class

    Public Structure NurbCurve3dData
        Public Sub New(degree As Integer, rational As Boolean, periodic As Boolean, knots As KnotCollection, controlPoints As Point3dCollection, weights As DoubleCollection)
            Me.Degree = degree : Me.Rational = rational : Me.Periodic = periodic : Me.Knots = knots : Me.ControlPoints = controlPoints : Me.Weights = weights
        End Sub
        Public ReadOnly Property Degree As Integer
        Public ReadOnly Property Rational As Boolean
        Public ReadOnly Property Periodic As Boolean
        Public ReadOnly Property Knots As KnotCollection
        Public ReadOnly Property ControlPoints As Point3dCollection
        Public ReadOnly Property Weights As DoubleCollection
    End Structure

    Public Class EllipticalArc3d
        Inherits Curve3d
        Private _c As Point3d
        Private _maj, _min As Vector3d
        Private _R, _r2, _sa, _ea As Double
        Public Sub New(center As Point3d, majorAxis As Vector3d, minorAxis As Vector3d, majorRadius As Double, minorRadius As Double)
            Me.New(center, majorAxis, minorAxis, majorRadius, minorRadius, 0, 2 * Math.PI)
        End Sub
        Public Sub New(center As Point3d, majorAxis As Vector3d, minorAxis As Vector3d, majorRadius As Double, minorRadius As Double, startAngle As Double, endAngle As Double)
            _c = center : _maj = majorAxis.GetNormal() : _min = minorAxis.GetNormal() : _R = majorRadius : _r2 = minorRadius : _sa = startAngle : _ea = endAngle
        End Sub
        Public ReadOnly Property Center As Point3d
            Get
                Return _c
            End Get
        End Property
        Public ReadOnly Property MajorAxis As Vector3d
            Get
                Return _maj
            End Get
        End Property
        Public ReadOnly Property MinorAxis As Vector3d
            Get
                Return _min
            End Get
        End Property
        Public ReadOnly Property MajorRadius As Double
            Get
                Return _R
            End Get
        End Property
        Public ReadOnly Property MinorRadius As Double
            Get
                Return _r2
            End Get
        End Property
        Public ReadOnly Property Normal As Vector3d
            Get
                Return _maj.CrossProduct(_min).GetNormal()
            End Get
        End Property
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
            Return _c + _maj * (_R * Math.Cos(param)) + _min * (_r2 * Math.Sin(param))
        End Function
        Public Overrides Function GetInterval() As Interval
            Return New Interval(_sa, _ea, 0.000000001)
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Double
            Dim w = _c.GetVectorTo(p)
            Dim a = Math.Atan2(w.DotProduct(_min) / _r2, w.DotProduct(_maj) / _R)
            If a < _sa Then a += 2 * Math.PI
            Return a
        End Function
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            Dim a = (_maj * _R).TransformBy(m), b = (_min * _r2).TransformBy(m)
            _c = _c.TransformBy(m) : _R = a.Length : _r2 = b.Length : _maj = a.GetNormal() : _min = b.GetNormal()
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New EllipticalArc3d(_c, _maj, _min, _R, _r2, _sa, _ea)
        End Function
    End Class

    ''' <summary>Intersections of lines and circular arcs (others through their sampled polylines).</summary>
    Friend Module GeIntersect
        Private Function Unwrap(c As Curve3d) As Curve3d
            While TypeOf c Is ExternalCurve3d
                c = DirectCast(c, ExternalCurve3d).NativeCurve
            End While
            Return c
        End Function
        Private Function Pieces(c As Curve3d) As List(Of Curve3d)
            c = Unwrap(c)
            If TypeOf c Is LinearEntity3d OrElse TypeOf c Is CircularArc3d Then Return New List(Of Curve3d) From {c}
            If TypeOf c Is CompositeCurve3d Then Return DirectCast(c, CompositeCurve3d).GetCurves().SelectMany(Function(x) Pieces(x)).ToList()
            ' Curves that are not lines, circular arcs or composites are replaced by straight
            ' chords between sampled points, so their intersections here are approximate. AutoCAD
            ' intersects the exact curves.
            Dim pts = c.SamplePts(65)
            Dim r As New List(Of Curve3d)
            For i = 0 To pts.Length - 2
                r.Add(New LineSegment3d(pts(i), pts(i + 1)))
            Next
            Return r
        End Function
        Public Function Curves(a As Curve3d, b As Curve3d) As List(Of Point3d)
            Dim r As New List(Of Point3d)
            For Each x In Pieces(a)
                For Each y In Pieces(b)
                    For Each p In Pair(x, y)
                        If Not r.Any(Function(q) q.DistanceTo(p) < 0.000001) Then r.Add(p)
                    Next
                Next
            Next
            Return r
        End Function
        Private Function Pair(a As Curve3d, b As Curve3d) As List(Of Point3d)
            If TypeOf a Is LinearEntity3d AndAlso TypeOf b Is LinearEntity3d Then
                Return DirectCast(a, LinearEntity3d).IntersectWith(DirectCast(b, LinearEntity3d)).ToList()
            End If
            If TypeOf a Is CircularArc3d AndAlso TypeOf b Is LinearEntity3d Then Return LineArc(DirectCast(b, LinearEntity3d), DirectCast(a, CircularArc3d))
            If TypeOf a Is LinearEntity3d AndAlso TypeOf b Is CircularArc3d Then Return LineArc(DirectCast(a, LinearEntity3d), DirectCast(b, CircularArc3d))
            Return ArcArc(DirectCast(a, CircularArc3d), DirectCast(b, CircularArc3d))
        End Function
        Private Function LineArc(l As LinearEntity3d, a As CircularArc3d) As List(Of Point3d)
            Dim r As New List(Of Point3d)
            Dim pl = New Plane(a.Center, a.Normal)
            Dim d = l.Direction
            Dim cands As New List(Of Double)
            If Math.Abs(d.GetNormal().DotProduct(a.Normal)) < 0.000000001 Then
                If pl.DistanceTo(l.PointOnLine) > 0.000001 Then Return r
                Dim w = a.Center.GetVectorTo(l.PointOnLine)
                Dim qa = d.DotProduct(d), qb = 2 * w.DotProduct(d), qc = w.DotProduct(w) - a.Radius * a.Radius
                Dim disc = qb * qb - 4 * qa * qc
                If disc < -0.000000001 * qa Then Return r
                disc = Math.Max(0, disc)
                cands.Add((-qb - Math.Sqrt(disc)) / (2 * qa))
                cands.Add((-qb + Math.Sqrt(disc)) / (2 * qa))
            Else
                Dim t = a.Normal.DotProduct(l.PointOnLine.GetVectorTo(a.Center)) / a.Normal.DotProduct(d)
                cands.Add(t)
            End If
            For Each t In cands
                If Not l.GetInterval().Contains(t) Then Continue For
                Dim p = l.EvaluatePoint(t)
                If Math.Abs(p.DistanceTo(a.Center) - a.Radius) > 0.000001 Then Continue For
                If Not OnArc(a, p) Then Continue For
                r.Add(p)
            Next
            Return r
        End Function
        Private Function OnArc(a As CircularArc3d, p As Point3d) As Boolean
            If a.IsClosed() Then Return True
            Dim ang = a.GetParameterOf(p)
            Return ang <= a.EndAngle + 0.000000001 OrElse p.DistanceTo(a.StartPoint) < 0.000001 OrElse p.DistanceTo(a.EndPoint) < 0.000001
        End Function
        Private Function ArcArc(a As CircularArc3d, b As CircularArc3d) As List(Of Point3d)
            Dim r As New List(Of Point3d)
            If Not a.Normal.IsParallelTo(b.Normal) Then Return r
            Dim pl = New Plane(a.Center, a.Normal)
            If pl.DistanceTo(b.Center) > 0.000001 Then Return r
            Dim d = a.Center.DistanceTo(b.Center)
            If d < 0.000000001 Then Return r
            If d > a.Radius + b.Radius + 0.000001 OrElse d < Math.Abs(a.Radius - b.Radius) - 0.000001 Then Return r
            Dim x = (d * d + a.Radius * a.Radius - b.Radius * b.Radius) / (2 * d)
            Dim h = Math.Sqrt(Math.Max(0, a.Radius * a.Radius - x * x))
            Dim ex = a.Center.GetVectorTo(b.Center).GetNormal()
            Dim ey = a.Normal.CrossProduct(ex).GetNormal()
            For Each s In If(h < 0.000000001, {0.0}, {-1.0, 1.0})
                Dim p = a.Center + ex * x + ey * (s * h)
                If OnArc(a, p) AndAlso OnArc(b, p) Then r.Add(p)
            Next
            Return r
        End Function
    End Module

End Namespace
