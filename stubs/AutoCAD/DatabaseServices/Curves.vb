' Stand-in for the AutoCAD .NET API: curve entities (Line, Arc, Circle, Polyline, Polyline2d/3d, Ellipse, Spline,
' Ray, Xline, DBPoint) keeping their geometry and computing lengths, areas, offsets, splits and explosions from it.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.DatabaseServices

    Public Class Line
        Inherits Curve
        Public Sub New()
        End Sub
        Public Sub New(p1 As Point3d, p2 As Point3d)
            StartPoint = p1 : EndPoint = p2
        End Sub
        Public Shadows Property StartPoint As Point3d
        Public Shadows Property EndPoint As Point3d
        Public Property Normal As Vector3d = Vector3d.ZAxis
        Public Property Thickness As Double
        Public ReadOnly Property Delta As Vector3d
            Get
                Return StartPoint.GetVectorTo(EndPoint)
            End Get
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return StartPoint.DistanceTo(EndPoint)
            End Get
        End Property
        Public ReadOnly Property Angle As Double
            Get
                Return New Vector2d(Delta.X, Delta.Y).Angle
            End Get
        End Property
        Public Overrides ReadOnly Property StartParam As Double
            Get
                Return 0
            End Get
        End Property
        Public Overrides ReadOnly Property EndParam As Double
            Get
                Return Length
            End Get
        End Property
        Public Overrides Function GetPointAtParameter(value As Double) As Point3d
            Dim l = Length
            If l = 0 Then Return StartPoint
            Return StartPoint + Delta * (value / l)
        End Function
        Public Overrides Function GetParameterAtPoint(p As Point3d) As Double
            Dim l = Length
            If l = 0 Then Return 0
            Return StartPoint.GetVectorTo(p).DotProduct(Delta) / l
        End Function
        Public Overrides Function GetDistanceAtParameter(value As Double) As Double
            Return value
        End Function
        Public Overrides Function GetParameterAtDistance(dist As Double) As Double
            Return dist
        End Function
        Public Overrides Function GetClosestPointTo(p As Point3d, extend As Boolean) As Point3d
            Dim t = GetParameterAtPoint(p)
            If Not extend Then t = Math.Max(0, Math.Min(Length, t))
            Return GetPointAtParameter(t)
        End Function
        Public Overrides ReadOnly Property Area As Double
            Get
                Return 0
            End Get
        End Property
        Public Overrides Sub TransformBy(m As Matrix3d)
            StartPoint = StartPoint.TransformBy(m) : EndPoint = EndPoint.TransformBy(m) : Normal = Normal.TransformBy(m).GetNormal()
        End Sub
        Friend Overrides Function GeSegments() As List(Of Curve3d)
            Return New List(Of Curve3d) From {New LineSegment3d(StartPoint, EndPoint)}
        End Function
        Friend Overrides Function GeSegmentsExtended() As List(Of Curve3d)
            Return New List(Of Curve3d) From {New Line3d(StartPoint, EndPoint)}
        End Function
        Public Overrides Function GetOffsetCurves(offsetDist As Double) As DBObjectCollection
            Dim side = Delta.CrossProduct(Normal).GetNormal() * offsetDist
            Dim r As New DBObjectCollection()
            Dim l = New Line(StartPoint + side, EndPoint + side)
            CopyProps(l) : r.Add(l)
            Return r
        End Function
        Friend Sub CopyProps(e As Entity)
            e.LayerId = LayerId : e.Color = Color : e.Linetype = Linetype : e.LineWeight = LineWeight
        End Sub
        Public Overrides Function GetSplitCurves(params As DoubleCollection) As DBObjectCollection
            Dim r As New DBObjectCollection()
            Dim ps = params.Where(Function(t) t > 0.0000001 AndAlso t < Length - 0.0000001).OrderBy(Function(t) t).ToList()
            Dim prev = StartPoint
            For Each t In ps
                Dim q = GetPointAtParameter(t)
                Dim l = New Line(prev, q) : CopyProps(l) : r.Add(l)
                prev = q
            Next
            Dim last = New Line(prev, EndPoint) : CopyProps(last) : r.Add(last)
            Return r
        End Function
        Public Overrides Sub ReverseCurve()
            Dim s = StartPoint : StartPoint = EndPoint : EndPoint = s
        End Sub
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            entitySet.Add(DirectCast(Clone(), Line))
        End Sub
    End Class

    Public Class Arc
        Inherits Curve
        Public Sub New()
        End Sub
        Public Sub New(center As Point3d, radius As Double, startAngle As Double, endAngle As Double)
            Me.New(center, Vector3d.ZAxis, radius, startAngle, endAngle)
        End Sub
        Public Sub New(center As Point3d, normal As Vector3d, radius As Double, startAngle As Double, endAngle As Double)
            Me.Center = center : Me.Normal = normal.GetNormal() : Me.Radius = radius : Me.StartAngle = startAngle : Me.EndAngle = endAngle
        End Sub
        Public Property Center As Point3d
        Public Property Normal As Vector3d = Vector3d.ZAxis
        Public Property Radius As Double
        Public Property StartAngle As Double
        Public Property EndAngle As Double
        Public Property Thickness As Double
        ''' <summary>Angles are measured in the arc's OCS (arbitrary-axis X).</summary>
        Friend ReadOnly Property RefVector As Vector3d
            Get
                Return Plane.ArbitraryX(Normal)
            End Get
        End Property
        Friend Sub SetFromGe(a As CircularArc3d)
            Center = a.Center : Normal = a.Normal : Radius = a.Radius
            Dim off = RefVector.GetAngleTo(a.ReferenceVector, Normal)
            StartAngle = Norm(a.StartAngle + off) : EndAngle = Norm(a.EndAngle + off)
        End Sub
        Private Shared Function Norm(a As Double) As Double
            While a < 0
                a += 2 * Math.PI
            End While
            While a >= 2 * Math.PI
                a -= 2 * Math.PI
            End While
            Return a
        End Function
        Public ReadOnly Property TotalAngle As Double
            Get
                Dim t = EndAngle - StartAngle
                While t <= 0
                    t += 2 * Math.PI
                End While
                Return t
            End Get
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return TotalAngle * Radius
            End Get
        End Property
        Public Overrides ReadOnly Property StartParam As Double
            Get
                Return StartAngle
            End Get
        End Property
        Public Overrides ReadOnly Property EndParam As Double
            Get
                Return StartAngle + TotalAngle
            End Get
        End Property
        Friend Function Ge() As CircularArc3d
            Return New CircularArc3d(Center, Normal, RefVector, Radius, StartAngle, StartAngle + TotalAngle)
        End Function
        Public Overrides Function GetPointAtParameter(value As Double) As Point3d
            Return Ge().EvaluatePoint(value)
        End Function
        Public Overrides Function GetParameterAtPoint(p As Point3d) As Double
            Return Ge().GetParameterOf(p)
        End Function
        Public Overrides Function GetDistanceAtParameter(value As Double) As Double
            Return (value - StartAngle) * Radius
        End Function
        Public Overrides Function GetParameterAtDistance(dist As Double) As Double
            Return StartAngle + dist / Radius
        End Function
        Public Overrides Function GetClosestPointTo(p As Point3d, extend As Boolean) As Point3d
            If extend Then Return New CircularArc3d(Center, Normal, Radius).ClosestPointTo(p)
            Return Ge().ClosestPointTo(p)
        End Function
        Public Overrides ReadOnly Property Area As Double
            Get
                Dim t = TotalAngle
                Return Radius * Radius * (t - Math.Sin(t)) / 2
            End Get
        End Property
        Public Overrides Sub TransformBy(m As Matrix3d)
            Dim g = Ge()
            g.TransformBy(m)
            SetFromGe(g)
        End Sub
        Friend Overrides Function GeSegments() As List(Of Curve3d)
            Return New List(Of Curve3d) From {Ge()}
        End Function
        Friend Overrides Function GeSegmentsExtended() As List(Of Curve3d)
            Return New List(Of Curve3d) From {New CircularArc3d(Center, Normal, Radius)}
        End Function
        Public Overrides Function GetOffsetCurves(offsetDist As Double) As DBObjectCollection
            Dim r As New DBObjectCollection()
            If Radius + offsetDist <= 0 Then Return r
            ' The offset arc copies only the layer and the colour. Linetype, lineweight and the
            ' other properties are left at their defaults, whereas an AutoCAD offset curve keeps
            ' the source entity's properties.
            r.Add(New Arc(Center, Normal, Radius + offsetDist, StartAngle, EndAngle) With {.LayerId = LayerId, .Color = Color})
            Return r
        End Function
        Public Overrides Function GetSplitCurves(params As DoubleCollection) As DBObjectCollection
            Dim r As New DBObjectCollection()
            Dim ps = params.Where(Function(t) t > StartParam + 0.0000001 AndAlso t < EndParam - 0.0000001).OrderBy(Function(t) t).ToList()
            Dim prev = StartParam
            ps.Add(EndParam)
            For Each t In ps
                r.Add(New Arc(Center, Normal, Radius, Norm(prev), Norm(t)) With {.LayerId = LayerId, .Color = Color})
                prev = t
            Next
            Return r
        End Function
        Public Overrides Sub ReverseCurve()
            Dim s = StartPoint, e = EndPoint
            Normal = Normal.Negate()
            Dim pl = New Plane(Center, Normal)
            StartAngle = RefVector.GetAngleTo(Center.GetVectorTo(e), Normal)
            EndAngle = RefVector.GetAngleTo(Center.GetVectorTo(s), Normal)
        End Sub
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            entitySet.Add(DirectCast(Clone(), Arc))
        End Sub
    End Class

    Public Class Circle
        Inherits Curve
        Public Sub New()
        End Sub
        Public Sub New(center As Point3d, normal As Vector3d, radius As Double)
            Me.Center = center : Me.Normal = normal.GetNormal() : Me.Radius = radius
        End Sub
        Public Property Center As Point3d
        Public Property Normal As Vector3d = Vector3d.ZAxis
        Public Property Radius As Double
        Public Property Thickness As Double
        Public Property Diameter As Double
            Get
                Return 2 * Radius
            End Get
            Set(value As Double)
                Radius = value / 2
            End Set
        End Property
        Public Property Circumference As Double
            Get
                Return 2 * Math.PI * Radius
            End Get
            Set(value As Double)
                Radius = value / (2 * Math.PI)
            End Set
        End Property
        Friend Function Ge() As CircularArc3d
            Return New CircularArc3d(Center, Normal, Plane.ArbitraryX(Normal), Radius, 0, 2 * Math.PI)
        End Function
        Public Overrides ReadOnly Property StartParam As Double
            Get
                Return 0
            End Get
        End Property
        Public Overrides ReadOnly Property EndParam As Double
            Get
                Return 2 * Math.PI
            End Get
        End Property
        Public Overrides ReadOnly Property Closed As Boolean
            Get
                Return True
            End Get
        End Property
        Public Overrides Function GetPointAtParameter(value As Double) As Point3d
            Return Ge().EvaluatePoint(value)
        End Function
        Public Overrides Function GetParameterAtPoint(p As Point3d) As Double
            Return Ge().GetParameterOf(p)
        End Function
        Public Overrides Function GetDistanceAtParameter(value As Double) As Double
            Return value * Radius
        End Function
        Public Overrides Function GetParameterAtDistance(dist As Double) As Double
            Return dist / Radius
        End Function
        Public Overrides Function GetClosestPointTo(p As Point3d, extend As Boolean) As Point3d
            Return Ge().ClosestPointTo(p)
        End Function
        Public Overrides ReadOnly Property Area As Double
            Get
                Return Math.PI * Radius * Radius
            End Get
        End Property
        Public Overrides Sub TransformBy(m As Matrix3d)
            Dim g = Ge() : g.TransformBy(m)
            ' the normal moves as a vector (a mirror keeps it), so the thickness still extrudes the same solid
            Center = g.Center : Normal = Normal.TransformBy(m).GetNormal() : Radius = g.Radius
        End Sub
        Friend Overrides Function GeSegments() As List(Of Curve3d)
            Return New List(Of Curve3d) From {Ge()}
        End Function
        Public Overrides Function GetOffsetCurves(offsetDist As Double) As DBObjectCollection
            Dim r As New DBObjectCollection()
            If Radius + offsetDist > 0 Then r.Add(New Circle(Center, Normal, Radius + offsetDist) With {.LayerId = LayerId, .Color = Color})
            Return r
        End Function
        Public Overrides Function GetSplitCurves(params As DoubleCollection) As DBObjectCollection
            Dim r As New DBObjectCollection()
            Dim ps = params.OrderBy(Function(t) t).ToList()
            If ps.Count < 2 Then
                r.Add(DirectCast(Clone(), Circle)) : Return r
            End If
            For i = 0 To ps.Count - 1
                Dim a = ps(i), b = ps((i + 1) Mod ps.Count)
                r.Add(New Arc(Center, Normal, Radius, a, b) With {.LayerId = LayerId, .Color = Color})
            Next
            Return r
        End Function
        Public Overrides Sub ReverseCurve()
            Normal = Normal.Negate()
        End Sub
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            entitySet.Add(DirectCast(Clone(), Circle))
        End Sub
    End Class

    Public Class Ellipse
        Inherits Curve
        Public Sub New()
        End Sub
        Public Sub New(center As Point3d, unitNormal As Vector3d, majorAxis As Vector3d, radiusRatio As Double, startAngle As Double, endAngle As Double)
            [Set](center, unitNormal, majorAxis, radiusRatio, startAngle, endAngle)
        End Sub
        ''' <summary>
        ''' The radiusRatio is stored without any range check. AutoCAD rejects a ratio outside the
        ''' range from just above 0 up to 1 with an invalid-input error.
        ''' </summary>
        Public Sub [Set](center As Point3d, unitNormal As Vector3d, majorAxis As Vector3d, radiusRatio As Double, startAngle As Double, endAngle As Double)
            Me.Center = center : Normal = unitNormal.GetNormal() : Me.MajorAxis = majorAxis : Me.RadiusRatio = radiusRatio
            Me.StartAngle = startAngle : Me.EndAngle = If(endAngle <= startAngle, endAngle + 2 * Math.PI, endAngle)
        End Sub
        Public Property Center As Point3d
        Public Property Normal As Vector3d = Vector3d.ZAxis
        Public Property MajorAxis As Vector3d = Vector3d.XAxis
        Public Property RadiusRatio As Double = 1
        Public Property StartAngle As Double
        Public Property EndAngle As Double = 2 * Math.PI
        ''' <summary>Parameter of the point seen at the given angle from the major axis.</summary>
        Public Function GetParameterAtAngle(angle As Double) As Double
            Return Math.Atan2(Math.Sin(angle) / RadiusRatio, Math.Cos(angle))
        End Function
        Public Function GetAngleAtParameter(value As Double) As Double
            Return Math.Atan2(RadiusRatio * Math.Sin(value), Math.Cos(value))
        End Function
        Public ReadOnly Property MinorAxis As Vector3d
            Get
                Return Normal.CrossProduct(MajorAxis) * RadiusRatio
            End Get
        End Property
        Public ReadOnly Property MajorRadius As Double
            Get
                Return MajorAxis.Length
            End Get
        End Property
        Public ReadOnly Property MinorRadius As Double
            Get
                Return MajorAxis.Length * RadiusRatio
            End Get
        End Property
        Public ReadOnly Property IsNull As Boolean
            Get
                Return MajorAxis.Length = 0
            End Get
        End Property
        ''' <summary>
        ''' The stub hands StartAngle and EndAngle back as the start and end parameters, and
        ''' GetPointAtParameter reads them as the parametric angle. In AutoCAD the ellipse's
        ''' parameters and angles are distinct and match only when RadiusRatio is 1, so points at
        ''' the ends differ for a flattened ellipse.
        ''' </summary>
        Public Overrides ReadOnly Property StartParam As Double
            Get
                Return StartAngle
            End Get
        End Property
        Public Overrides ReadOnly Property EndParam As Double
            Get
                Return EndAngle
            End Get
        End Property
        Public Overrides Function GetPointAtParameter(value As Double) As Point3d
            Return Center + MajorAxis * Math.Cos(value) + MinorAxis * Math.Sin(value)
        End Function
        Public Overrides Sub TransformBy(m As Matrix3d)
            Dim minor = MinorAxis.TransformBy(m)
            Center = Center.TransformBy(m) : MajorAxis = MajorAxis.TransformBy(m)
            Normal = MajorAxis.CrossProduct(minor).GetNormal()
        End Sub
        Friend Overrides Function GeSegments() As List(Of Curve3d)
            Dim pts As New Point3dCollection()
            For i = 0 To 128
                pts.Add(GetPointAtParameter(StartAngle + (EndAngle - StartAngle) * i / 128))
            Next
            Return New List(Of Curve3d) From {New PolylineCurve3d(pts)}
        End Function
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            entitySet.Add(DirectCast(Clone(), Ellipse))
        End Sub
    End Class

    ''' <summary>A spline kept as its fit/control points and drawn through them as a polyline (no NURBS evaluation).</summary>
    Public Class Spline
        Inherits Curve
        Private _pts As New List(Of Point3d)
        Public Sub New()
        End Sub
        ''' <summary>
        ''' The fitTolerance argument is ignored, and the given points become both the fit points
        ''' and the control points. AutoCAD instead fits a curve through the points within that
        ''' tolerance.
        ''' </summary>
        Public Sub New(pts As Point3dCollection, order As Integer, fitTolerance As Double)
            _pts = pts.ToList() : Degree = Math.Max(1, order)
        End Sub
        ''' <summary>
        ''' The start and end tangents are ignored here. AutoCAD uses them to shape the fitted
        ''' spline at its ends.
        ''' </summary>
        Public Sub New(pts As Point3dCollection, startTangent As Vector3d, endTangent As Vector3d, order As Integer, fitTolerance As Double)
            Me.New(pts, order, fitTolerance)
        End Sub
        ''' <summary>
        ''' Rational, closed, periodic, knots, weights and both tolerances are ignored. Only the
        ''' control points and the degree are kept. AutoCAD builds the NURBS curve from all of them.
        ''' </summary>
        Public Sub New(degree As Integer, rational As Boolean, closed As Boolean, periodic As Boolean, controlPoints As Point3dCollection, knots As DoubleCollection, weights As DoubleCollection, controlPointTolerance As Double, knotTolerance As Double)
            _pts = controlPoints.ToList() : Me.Degree = degree
        End Sub
        Public Property Degree As Integer = 3
        Public ReadOnly Property NumControlPoints As Integer
            Get
                Return _pts.Count
            End Get
        End Property
        ''' <summary>
        ''' In this stub the fit point count always equals the control point count, because both
        ''' read the same list. In AutoCAD a spline built from control points reports no fit points.
        ''' </summary>
        Public ReadOnly Property NumFitPoints As Integer
            Get
                Return _pts.Count
            End Get
        End Property
        Public Function GetControlPointAt(i As Integer) As Point3d
            Return _pts(i)
        End Function
        Public Function GetFitPointAt(i As Integer) As Point3d
            Return _pts(i)
        End Function
        Public Overrides ReadOnly Property StartParam As Double
            Get
                Return 0
            End Get
        End Property
        Public Overrides ReadOnly Property EndParam As Double
            Get
                Return Math.Max(0, _pts.Count - 1)
            End Get
        End Property
        ''' <summary>
        ''' This evaluates the straight polyline through the stored points, where parameter i lands
        ''' on point i. AutoCAD evaluates the NURBS curve over its knot range, so points between the
        ''' vertices differ and the parameter range differs too.
        ''' </summary>
        Public Overrides Function GetPointAtParameter(value As Double) As Point3d
            Return New PolylineCurve3d(New Point3dCollection(_pts)).EvaluatePoint(value)
        End Function
        Public Overrides Sub TransformBy(m As Matrix3d)
            _pts = _pts.Select(Function(p) p.TransformBy(m)).ToList()
        End Sub
        Friend Overrides Function GeSegments() As List(Of Curve3d)
            If _pts.Count < 2 Then Return New List(Of Curve3d)
            Return New List(Of Curve3d) From {New PolylineCurve3d(New Point3dCollection(_pts))}
        End Function
        ''' <summary>
        ''' The precision argument, and in the other overload the simplify and self-intersection
        ''' flags, are ignored. Both overloads return the same vertex-for-vertex polyline, while
        ''' AutoCAD approximates the curve to the requested precision.
        ''' </summary>
        Public Function ToPolylineWithPrecision(precision As Integer) As Curve
            Return ToPolyline()
        End Function
        Public Function ToPolylineWithPrecision(precision As Integer, simplify As Boolean, checkForSelfIntersection As Boolean) As Curve
            Return ToPolyline()
        End Function
        Public Function ToPolyline() As Curve
            Return New Polyline3d(Poly3dType.SimplePoly, New Point3dCollection(_pts), False)
        End Function
        Public Overrides Sub ReverseCurve()
            _pts.Reverse()
        End Sub
        Protected Friend Overrides Sub CopyStateFrom(src As DBObject)
            _pts = New List(Of Point3d)(_pts)
        End Sub
    End Class

    Public Class Ray
        Inherits Curve
        Public Property BasePoint As Point3d
        Public Property UnitDir As Vector3d = Vector3d.XAxis
        Public Property SecondPoint As Point3d
            Get
                Return BasePoint + UnitDir
            End Get
            Set(value As Point3d)
                UnitDir = BasePoint.GetVectorTo(value).GetNormal()
            End Set
        End Property
        Public Overrides ReadOnly Property StartParam As Double
            Get
                Return 0
            End Get
        End Property
        Public Overrides ReadOnly Property EndParam As Double
            Get
                Return 1.0E+20
            End Get
        End Property
        Public Overrides Function GetPointAtParameter(value As Double) As Point3d
            Return BasePoint + UnitDir * value
        End Function
        Public Overrides Function GetParameterAtPoint(p As Point3d) As Double
            Return BasePoint.GetVectorTo(p).DotProduct(UnitDir)
        End Function
        Public Overrides Sub TransformBy(m As Matrix3d)
            BasePoint = BasePoint.TransformBy(m) : UnitDir = UnitDir.TransformBy(m).GetNormal()
        End Sub
        Friend Overrides Function GeSegments() As List(Of Curve3d)
            Return New List(Of Curve3d) From {New Ray3d(BasePoint, UnitDir)}
        End Function
        Friend Overrides Function ExtentPoints() As List(Of Point3d)
            Return New List(Of Point3d) From {BasePoint}
        End Function
    End Class

    Public Class Xline
        Inherits Curve
        Public Property BasePoint As Point3d
        Public Property UnitDir As Vector3d = Vector3d.XAxis
        Public Property SecondPoint As Point3d
            Get
                Return BasePoint + UnitDir
            End Get
            Set(value As Point3d)
                UnitDir = BasePoint.GetVectorTo(value).GetNormal()
            End Set
        End Property
        Public Overrides ReadOnly Property StartParam As Double
            Get
                Return -1.0E+20
            End Get
        End Property
        Public Overrides ReadOnly Property EndParam As Double
            Get
                Return 1.0E+20
            End Get
        End Property
        Public Overrides Function GetPointAtParameter(value As Double) As Point3d
            Return BasePoint + UnitDir * value
        End Function
        Public Overrides Function GetParameterAtPoint(p As Point3d) As Double
            Return BasePoint.GetVectorTo(p).DotProduct(UnitDir)
        End Function
        Public Overrides Sub TransformBy(m As Matrix3d)
            BasePoint = BasePoint.TransformBy(m) : UnitDir = UnitDir.TransformBy(m).GetNormal()
        End Sub
        Friend Overrides Function GeSegments() As List(Of Curve3d)
            Return New List(Of Curve3d) From {New Line3d(BasePoint, UnitDir)}
        End Function
        Friend Overrides Function ExtentPoints() As List(Of Point3d)
            Return New List(Of Point3d) From {BasePoint}
        End Function
    End Class

    Public Class DBPoint
        Inherits Entity
        Public Sub New()
        End Sub
        Public Sub New(p As Point3d)
            Position = p
        End Sub
        Public Property Position As Point3d
        Public Property Normal As Vector3d = Vector3d.ZAxis
        Public Property Thickness As Double
        Public Property EcsRotation As Double
        Public Overrides Sub TransformBy(m As Matrix3d)
            Position = Position.TransformBy(m)
        End Sub
        Friend Overrides Function ExtentPoints() As List(Of Point3d)
            Return New List(Of Point3d) From {Position}
        End Function
    End Class

    Public Enum SegmentType
        Line = 0
        Arc = 1
        Coincident = 2
        Point = 3
        Empty = 4
    End Enum

    ''' <summary>Lightweight polyline: 2D vertices with bulges and widths in the plane given by Normal and Elevation.</summary>
    Public Class Polyline
        Inherits Curve
        Friend Structure Vtx
            Public P As Point2d
            Public Bulge, SW, EW As Double
        End Structure
        Friend _v As New List(Of Vtx)
        Private _closed As Boolean
        Public Sub New()
        End Sub
        Public Sub New(vertices As Integer)
        End Sub
        Public Property Normal As Vector3d = Vector3d.ZAxis
        Public Property Elevation As Double
        Public Property Thickness As Double
        Public Property Plinegen As Boolean
        Public Property HasWidth2 As Boolean
        Public Shadows Property Closed As Boolean
            Get
                Return _closed
            End Get
            Set(value As Boolean)
                _closed = value
            End Set
        End Property
        Public ReadOnly Property NumberOfVertices As Integer
            Get
                Return _v.Count
            End Get
        End Property
        Public ReadOnly Property HasBulges As Boolean
            Get
                Return _v.Any(Function(x) x.Bulge <> 0)
            End Get
        End Property
        Public ReadOnly Property HasWidth As Boolean
            Get
                Return _v.Any(Function(x) x.SW <> 0 OrElse x.EW <> 0)
            End Get
        End Property
        Public ReadOnly Property IsOnlyLines As Boolean
            Get
                Return Not HasBulges
            End Get
        End Property
        Public Property ConstantWidth As Double
            Get
                Return If(_v.Count > 0, _v(0).SW, 0)
            End Get
            Set(value As Double)
                For i = 0 To _v.Count - 1
                    Dim x = _v(i) : x.SW = value : x.EW = value : _v(i) = x
                Next
            End Set
        End Property
        Friend ReadOnly Property Ocs As Matrix3d
            Get
                Return Matrix3d.PlaneToWorld(Normal) * Matrix3d.Displacement(New Vector3d(0, 0, Elevation))
            End Get
        End Property
        Friend ReadOnly Property OcsPlane As Plane
            Get
                Return New Plane(Point3d.Origin + Normal.GetNormal() * Elevation, Normal)
            End Get
        End Property
        Public Sub AddVertexAt(index As Integer, pt As Point2d, bulge As Double, startWidth As Double, endWidth As Double)
            If index > _v.Count Then index = _v.Count
            _v.Insert(index, New Vtx With {.P = pt, .Bulge = bulge, .SW = startWidth, .EW = endWidth})
        End Sub
        Public Sub RemoveVertexAt(index As Integer)
            _v.RemoveAt(index)
        End Sub
        Public Sub Reset(reuse As Boolean, vertices As Integer)
            If Not reuse Then _v.Clear() Else If vertices < _v.Count Then _v.RemoveRange(vertices, _v.Count - vertices)
        End Sub
        Public Sub MinimizeMemory()
        End Sub
        Public Sub MaximizeMemory()
        End Sub
        Public Function GetPoint2dAt(i As Integer) As Point2d
            Return _v(i).P
        End Function
        Public Function GetPoint3dAt(i As Integer) As Point3d
            Dim p = _v(i).P
            Return New Point3d(p.X, p.Y, 0).TransformBy(Ocs)
        End Function
        Public Sub SetPointAt(i As Integer, p As Point2d)
            Dim x = _v(i) : x.P = p : _v(i) = x
        End Sub
        Public Function GetBulgeAt(i As Integer) As Double
            Return _v(i).Bulge
        End Function
        Public Sub SetBulgeAt(i As Integer, b As Double)
            Dim x = _v(i) : x.Bulge = b : _v(i) = x
        End Sub
        Public Function GetStartWidthAt(i As Integer) As Double
            Return _v(i).SW
        End Function
        Public Function GetEndWidthAt(i As Integer) As Double
            Return _v(i).EW
        End Function
        Public Sub SetStartWidthAt(i As Integer, w As Double)
            Dim x = _v(i) : x.SW = w : _v(i) = x
        End Sub
        Public Sub SetEndWidthAt(i As Integer, w As Double)
            Dim x = _v(i) : x.EW = w : _v(i) = x
        End Sub
        Public ReadOnly Property NumberOfSegments As Integer
            Get
                Return If(_closed, _v.Count, Math.Max(0, _v.Count - 1))
            End Get
        End Property
        Public Function GetSegmentType(i As Integer) As SegmentType
            If _v.Count = 0 Then Return SegmentType.Empty
            If _v.Count = 1 Then Return SegmentType.Point
            If i >= NumberOfSegments Then Return SegmentType.Coincident
            Dim a = _v(i).P, b = _v((i + 1) Mod _v.Count).P
            If a.IsEqualTo(b) Then Return SegmentType.Coincident
            Return If(_v(i).Bulge = 0, SegmentType.Line, SegmentType.Arc)
        End Function
        Public Function GetLineSegmentAt(i As Integer) As LineSegment3d
            Return New LineSegment3d(GetPoint3dAt(i), GetPoint3dAt((i + 1) Mod _v.Count))
        End Function
        Public Function GetLineSegment2dAt(i As Integer) As LineSegment2d
            Return New LineSegment2d(_v(i).P, _v((i + 1) Mod _v.Count).P)
        End Function
        Public Function GetArcSegment2dAt(i As Integer) As CircularArc2d
            Return New CircularArc2d(_v(i).P, _v((i + 1) Mod _v.Count).P, _v(i).Bulge, False)
        End Function
        Public Function GetArcSegmentAt(i As Integer) As CircularArc3d
            Dim a2 = GetArcSegment2dAt(i)
            Dim c = New Point3d(a2.Center.X, a2.Center.Y, 0).TransformBy(Ocs)
            Dim s = GetPoint3dAt(i), e = GetPoint3dAt((i + 1) Mod _v.Count)
            Dim n = If(_v(i).Bulge > 0, Normal, Normal.Negate())
            Dim sweep = 4 * Math.Atan(Math.Abs(_v(i).Bulge))
            Return New CircularArc3d(c, n, c.GetVectorTo(s), a2.Radius, 0, sweep)
        End Function
        Public Function OnSegmentAt(index As Integer, pt2d As Point2d, value As Double) As Boolean
            Dim p = New Point3d(pt2d.X, pt2d.Y, 0).TransformBy(Ocs)
            Dim s = SegmentGe(index)
            Return s IsNot Nothing AndAlso s.IsOn(p)
        End Function
        Friend Function SegmentGe(i As Integer) As Curve3d
            Select Case GetSegmentType(i)
                Case SegmentType.Line : Return GetLineSegmentAt(i)
                Case SegmentType.Arc : Return GetArcSegmentAt(i)
                Case Else : Return Nothing
            End Select
        End Function
        Friend Overrides Function GeSegments() As List(Of Curve3d)
            Dim r As New List(Of Curve3d)
            For i = 0 To NumberOfSegments - 1
                Dim s = SegmentGe(i)
                If s IsNot Nothing Then r.Add(s)
            Next
            Return r
        End Function
        Public Overrides ReadOnly Property StartParam As Double
            Get
                Return 0
            End Get
        End Property
        Public Overrides ReadOnly Property EndParam As Double
            Get
                Return NumberOfSegments
            End Get
        End Property
        Public Overrides Function GetPointAtParameter(value As Double) As Point3d
            If _v.Count = 0 Then Throw New Runtime.Exception(ErrorStatus.InvalidInput)
            If value < -0.000000001 OrElse value > EndParam + 0.000000001 Then Throw New Runtime.Exception(ErrorStatus.InvalidInput)
            Dim i = CInt(Math.Floor(value))
            If i >= NumberOfSegments Then i = NumberOfSegments - 1
            If i < 0 Then Return GetPoint3dAt(0)
            Dim f = value - i
            Select Case GetSegmentType(i)
                Case SegmentType.Line
                    Dim l = GetLineSegmentAt(i)
                    Return l.EvaluatePoint(f)
                Case SegmentType.Arc
                    Dim a = GetArcSegmentAt(i)
                    Return a.EvaluatePoint(a.StartAngle + (a.EndAngle - a.StartAngle) * f)
                Case Else
                    Return GetPoint3dAt(i)
            End Select
        End Function
        Private Function SegLength(i As Integer) As Double
            Select Case GetSegmentType(i)
                Case SegmentType.Line : Return GetLineSegmentAt(i).Length
                Case SegmentType.Arc
                    Dim a = GetArcSegmentAt(i)
                    Return a.Radius * (a.EndAngle - a.StartAngle)
                Case Else : Return 0
            End Select
        End Function
        Public ReadOnly Property Length As Double
            Get
                Dim s = 0.0
                For i = 0 To NumberOfSegments - 1
                    s += SegLength(i)
                Next
                Return s
            End Get
        End Property
        Public Overrides Function GetDistanceAtParameter(value As Double) As Double
            Dim s = 0.0
            Dim i = 0
            While i < NumberOfSegments AndAlso i + 1 <= value + 0.000000001
                s += SegLength(i) : i += 1
            End While
            If i < NumberOfSegments Then s += SegLength(i) * (value - i)
            Return s
        End Function
        Public Overrides Function GetParameterAtDistance(dist As Double) As Double
            Dim s = 0.0
            For i = 0 To NumberOfSegments - 1
                Dim l = SegLength(i)
                If s + l >= dist - 0.000000001 Then Return i + If(l = 0, 0, (dist - s) / l)
                s += l
            Next
            Return EndParam
        End Function
        Public Overrides Function GetParameterAtPoint(p As Point3d) As Double
            Dim best = 0.0, bd = Double.MaxValue
            For i = 0 To NumberOfSegments - 1
                Dim t As Double, q As Point3d
                Select Case GetSegmentType(i)
                    Case SegmentType.Line
                        Dim l = GetLineSegmentAt(i)
                        t = Math.Max(0, Math.Min(1, l.GetParameterOf(p))) : q = l.EvaluatePoint(t)
                    Case SegmentType.Arc
                        Dim a = GetArcSegmentAt(i)
                        q = a.ClosestPointTo(p)
                        Dim ang = a.GetParameterOf(q)
                        t = Math.Max(0, Math.Min(1, (ang - a.StartAngle) / (a.EndAngle - a.StartAngle)))
                    Case Else
                        t = 0 : q = GetPoint3dAt(i)
                End Select
                Dim d = q.DistanceTo(p)
                If d < bd - 0.000000001 Then bd = d : best = i + t
            Next
            Return best
        End Function
        ''' <summary>
        ''' The extend flag is ignored here, so the result always lies on the polyline itself. In
        ''' AutoCAD a true value lets the closest point fall on the extension of the first or last
        ''' segment.
        ''' </summary>
        Public Overrides Function GetClosestPointTo(p As Point3d, extend As Boolean) As Point3d
            If _v.Count = 1 Then Return GetPoint3dAt(0)
            Return GetPointAtParameter(GetParameterAtPoint(p))
        End Function
        Public Overrides ReadOnly Property Area As Double
            Get
                If _v.Count < 2 Then Return 0
                Dim s = 0.0
                Dim n = _v.Count
                For i = 0 To n - 1
                    Dim a = _v(i).P, b = _v((i + 1) Mod n).P
                    s += a.X * b.Y - b.X * a.Y
                Next
                s /= 2
                ' arc segments add (or remove) their circular segment
                Dim arcs = 0.0
                For i = 0 To NumberOfSegments - 1
                    Dim bl = _v(i).Bulge
                    If bl = 0 Then Continue For
                    Dim c = _v(i).P.DistanceTo(_v((i + 1) Mod n).P)
                    Dim theta = 4 * Math.Atan(Math.Abs(bl))
                    Dim r = c / (2 * Math.Sin(theta / 2))
                    Dim seg = r * r * (theta - Math.Sin(theta)) / 2
                    arcs += If(bl > 0, seg, -seg)
                Next
                Return Math.Abs(s + arcs)
            End Get
        End Property
        ''' <summary>Signed area in the OCS: positive for counter-clockwise.</summary>
        Friend ReadOnly Property SignedArea As Double
            Get
                Dim s = 0.0, n = _v.Count
                If n < 2 Then Return 0
                For i = 0 To n - 1
                    Dim a = _v(i).P, b = _v((i + 1) Mod n).P
                    s += a.X * b.Y - b.X * a.Y
                Next
                s /= 2
                For i = 0 To NumberOfSegments - 1
                    Dim bl = _v(i).Bulge
                    If bl = 0 Then Continue For
                    Dim c = _v(i).P.DistanceTo(_v((i + 1) Mod n).P)
                    Dim theta = 4 * Math.Atan(Math.Abs(bl))
                    Dim r = c / (2 * Math.Sin(theta / 2))
                    s += If(bl > 0, 1, -1) * r * r * (theta - Math.Sin(theta)) / 2
                Next
                Return s
            End Get
        End Property
        Public Overrides ReadOnly Property StartPoint As Point3d
            Get
                Return GetPoint3dAt(0)
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point3d
            Get
                Return If(_closed, GetPoint3dAt(0), GetPoint3dAt(_v.Count - 1))
            End Get
        End Property
        Public Overrides Sub TransformBy(m As Matrix3d)
            Dim pts = Enumerable.Range(0, _v.Count).Select(Function(i) GetPoint3dAt(i).TransformBy(m)).ToList()
            Dim newN = Normal.TransformBy(m)
            Dim scale = newN.Length
            Dim mirror = m.Determinant < 0
            Normal = newN.GetNormal()
            Dim pl = New Plane(Point3d.Origin, Normal)
            If pts.Count > 0 Then Elevation = Point3d.Origin.GetVectorTo(pts(0)).DotProduct(Normal)
            Dim toOcs = Matrix3d.WorldToPlane(Normal)
            For i = 0 To _v.Count - 1
                Dim q = pts(i).TransformBy(toOcs)
                Dim x = _v(i) : x.P = New Point2d(q.X, q.Y)
                If mirror Then x.Bulge = -x.Bulge
                _v(i) = x
            Next
        End Sub
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            For i = 0 To NumberOfSegments - 1
                Select Case GetSegmentType(i)
                    Case SegmentType.Line
                        Dim l = New Line(GetPoint3dAt(i), GetPoint3dAt((i + 1) Mod _v.Count))
                        l.LayerId = LayerId : l.Color = Color : l.Normal = Normal
                        entitySet.Add(l)
                    Case SegmentType.Arc
                        Dim a = New Arc()
                        a.SetFromGe(GetArcSegmentAt(i))
                        If _v(i).Bulge < 0 Then a.ReverseCurve() : a.Normal = a.Normal
                        a.LayerId = LayerId : a.Color = Color
                        entitySet.Add(a)
                End Select
            Next
        End Sub
        Public Overrides Sub ReverseCurve()
            Dim n = _v.Count
            If n < 2 Then Return
            Dim pts = _v.Select(Function(x) x.P).ToList()
            Dim bul = _v.Select(Function(x) x.Bulge).ToList()
            Dim nv As New List(Of Vtx)
            If _closed Then
                ' new vertex k = old vertex (n-k) mod n ; segment k goes from old (n-k) to old (n-k-1)
                For k = 0 To n - 1
                    Dim oi = (n - k) Mod n
                    Dim segOld = (oi - 1 + n) Mod n
                    nv.Add(New Vtx With {.P = pts(oi), .Bulge = -bul(segOld), .SW = _v(oi).EW, .EW = _v(oi).SW})
                Next
            Else
                For k = 0 To n - 1
                    Dim oi = n - 1 - k
                    Dim b = If(oi - 1 >= 0, -bul(oi - 1), 0)
                    nv.Add(New Vtx With {.P = pts(oi), .Bulge = b, .SW = _v(oi).EW, .EW = _v(oi).SW})
                Next
            End If
            _v = nv
        End Sub
        Public Overrides Function GetSplitCurves(params As DoubleCollection) As DBObjectCollection
            Dim r As New DBObjectCollection()
            Dim ps = params.Where(Function(t) t > 0.0000001 AndAlso t < EndParam - 0.0000001).Distinct().OrderBy(Function(t) t).ToList()
            If ps.Count = 0 Then
                r.Add(DirectCast(Clone(), Polyline)) : Return r
            End If
            Dim cuts = New List(Of Double)(ps)
            If _closed Then
                ' a closed polyline split at k points gives k pieces, the last wrapping through the start
                For i = 0 To cuts.Count - 1
                    Dim a = cuts(i), b = If(i + 1 < cuts.Count, cuts(i + 1), cuts(0) + EndParam)
                    r.Add(Piece(a, b))
                Next
            Else
                cuts.Insert(0, 0) : cuts.Add(EndParam)
                For i = 0 To cuts.Count - 2
                    r.Add(Piece(cuts(i), cuts(i + 1)))
                Next
            End If
            Return r
        End Function
        ''' <summary>The part between two parameters (b may pass EndParam on closed polylines).</summary>
        Private Function Piece(a As Double, b As Double) As Polyline
            Dim pl = New Polyline() With {.Normal = Normal, .Elevation = Elevation, .LayerId = LayerId, .Color = Color}
            Dim n = NumberOfSegments
            Dim toOcs = Matrix3d.WorldToPlane(Normal) * Matrix3d.Identity
            Dim t = a
            While t < b - 0.0000001
                Dim seg = CInt(Math.Floor(t + 0.0000001)) Mod n
                Dim segStart = Math.Floor(t + 0.0000001)
                Dim segEnd = Math.Min(segStart + 1, b)
                Dim f0 = t - segStart, f1 = segEnd - segStart
                Dim p0 = Loc2d(seg, f0)
                Dim bl = _v(seg).Bulge
                Dim nb = If(bl = 0, 0, Math.Tan(Math.Atan(bl) * (f1 - f0)))
                pl.AddVertexAt(pl.NumberOfVertices, p0, nb, 0, 0)
                t = segEnd
            End While
            Dim lastSeg = CInt(Math.Floor(b - 0.0000001)) Mod n
            pl.AddVertexAt(pl.NumberOfVertices, Loc2d(lastSeg, b - Math.Floor(b - 0.0000001)), 0, 0, 0)
            Return pl
        End Function
        Private Function Loc2d(seg As Integer, f As Double) As Point2d
            Dim p = GetPointAtParameter(Math.Min(EndParam, seg + f))
            Dim q = p.TransformBy(Matrix3d.WorldToPlane(Normal))
            Return New Point2d(q.X, q.Y)
        End Function
        ''' <summary>Offsets each segment to the right of its direction (outside for counter-clockwise) and joins them.</summary>
        Public Overrides Function GetOffsetCurves(offsetDist As Double) As DBObjectCollection
            Dim r As New DBObjectCollection()
            Dim n = NumberOfSegments
            If n = 0 Then Return r
            Dim segs As New List(Of Tuple(Of Point2d, Point2d, Double))   ' start, end, bulge in OCS
            For i = 0 To n - 1
                If GetSegmentType(i) = SegmentType.Coincident Then Continue For
                Dim a = _v(i).P, b = _v((i + 1) Mod _v.Count).P, bl = _v(i).Bulge
                If bl = 0 Then
                    Dim d = a.GetVectorTo(b).GetNormal()
                    Dim right = New Vector2d(d.Y, -d.X) * offsetDist
                    segs.Add(Tuple.Create(a + right, b + right, 0.0))
                Else
                    Dim arc = New CircularArc2d(a, b, bl, False)
                    Dim c = arc.Center
                    ' ccw arcs (bulge>0): right side is outside
                    Dim nr = If(bl > 0, arc.Radius + offsetDist, arc.Radius - offsetDist)
                    If nr <= 0.0000001 Then Continue For
                    Dim na = c + c.GetVectorTo(a).GetNormal() * nr, nbp = c + c.GetVectorTo(b).GetNormal() * nr
                    segs.Add(Tuple.Create(na, nbp, bl))
                End If
            Next
            If segs.Count = 0 Then Return r
            Dim pts As New List(Of Point2d), buls As New List(Of Double)
            Dim m = segs.Count
            For i = 0 To m - 1
                Dim cur = segs(i)
                Dim startP = cur.Item1
                If i > 0 OrElse _closed Then
                    Dim prev = segs((i - 1 + m) Mod m)
                    Dim j = JoinPoint(prev, cur)
                    If j.HasValue Then startP = j.Value
                End If
                pts.Add(startP) : buls.Add(cur.Item3)
            Next
            If Not _closed Then pts.Add(segs(m - 1).Item2) : buls.Add(0)
            Dim res = New Polyline() With {.Normal = Normal, .Elevation = Elevation, .LayerId = LayerId, .Color = Color, .Closed = _closed}
            For i = 0 To pts.Count - 1
                res.AddVertexAt(i, pts(i), 0, 0, 0)
            Next
            ' recompute bulges from the new arc end points (same centre, same sweep sense)
            For i = 0 To pts.Count - 1
                If buls(i) = 0 Then Continue For
                Dim a = pts(i), b = pts((i + 1) Mod pts.Count)
                Dim seg = segs(i)
                Dim arcOld = New CircularArc2d(seg.Item1, seg.Item2, seg.Item3, False)
                Dim c = arcOld.Center
                Dim sweep = c.GetVectorTo(a).GetAngleTo(c.GetVectorTo(b))
                Dim cross = c.GetVectorTo(a).CrossProduct(c.GetVectorTo(b))
                If (cross < 0 AndAlso buls(i) > 0) OrElse (cross > 0 AndAlso buls(i) < 0) Then sweep = 2 * Math.PI - sweep
                res.SetBulgeAt(i, Math.Sign(buls(i)) * Math.Tan(sweep / 4))
            Next
            r.Add(res)
            Return r
        End Function
        Private Shared Function JoinPoint(a As Tuple(Of Point2d, Point2d, Double), b As Tuple(Of Point2d, Point2d, Double)) As Point2d?
            If a.Item2.IsEqualTo(b.Item1, New Tolerance(0.000001, 0.000001)) Then Return b.Item1
            If a.Item3 = 0 AndAlso b.Item3 = 0 Then
                Dim la = New Line2d(a.Item1, a.Item2), lb = New Line2d(b.Item1, b.Item2)
                Dim ip = la.IntersectWith(lb)
                If ip.Length > 0 Then Return ip(0)
                Return a.Item2
            End If
            ' one or both arcs: intersect the supporting line/circle, take the point nearest the gap
            Dim target = New Point2d((a.Item2.X + b.Item1.X) / 2, (a.Item2.Y + b.Item1.Y) / 2)
            Dim ca = Support3d(a), cb = Support3d(b)
            Dim cand = GeIntersect.Curves(ca, cb)
            If cand.Count = 0 Then Return a.Item2
            Dim best = cand.OrderBy(Function(p) New Point2d(p.X, p.Y).DistanceTo(target)).First()
            Return New Point2d(best.X, best.Y)
        End Function
        Private Shared Function Support3d(s As Tuple(Of Point2d, Point2d, Double)) As Curve3d
            If s.Item3 = 0 Then Return New Line3d(New Point3d(s.Item1.X, s.Item1.Y, 0), New Point3d(s.Item2.X, s.Item2.Y, 0))
            Dim a = New CircularArc2d(s.Item1, s.Item2, s.Item3, False)
            Return New CircularArc3d(New Point3d(a.Center.X, a.Center.Y, 0), Vector3d.ZAxis, a.Radius)
        End Function
        ''' <summary>Builds a polyline from consecutive lines and arcs.</summary>
        Friend Shared Function FromSegments(segs As List(Of Curve3d)) As Polyline
            Dim n = Vector3d.ZAxis
            For Each s In segs
                If TypeOf s Is CircularArc3d Then n = DirectCast(s, CircularArc3d).Normal : Exit For
            Next
            If n.Z < 0 Then n = n.Negate()
            If segs.Count >= 2 AndAlso Not segs.Any(Function(s) TypeOf s Is CircularArc3d) Then
                Dim pl As Plane = Nothing
                Dim pts = segs.Select(Function(s) s.StartPoint).ToList()
                For i = 1 To pts.Count - 1
                    Dim c = pts(0).GetVectorTo(pts(i)).CrossProduct(pts(0).GetVectorTo(segs(i).EndPoint))
                    If c.Length > 0.00000001 Then n = c.GetNormal() : Exit For
                Next
                If n.Z < 0 Then n = n.Negate()
            End If
            Dim res = New Polyline() With {.Normal = n}
            Dim toOcs = Matrix3d.WorldToPlane(n)
            res.Elevation = segs(0).StartPoint.TransformBy(toOcs).Z
            For Each s In segs
                Dim q = s.StartPoint.TransformBy(toOcs)
                Dim b = 0.0
                If TypeOf s Is CircularArc3d Then
                    Dim a = DirectCast(s, CircularArc3d)
                    b = Math.Tan((a.EndAngle - a.StartAngle) / 4) * If(a.Normal.DotProduct(n) < 0, -1, 1)
                End If
                res.AddVertexAt(res.NumberOfVertices, New Point2d(q.X, q.Y), b, 0, 0)
            Next
            Dim last = segs.Last().EndPoint
            If last.IsEqualTo(segs(0).StartPoint, New Tolerance(0.000001, 0.000001)) Then
                res.Closed = True
            Else
                Dim q = last.TransformBy(toOcs)
                res.AddVertexAt(res.NumberOfVertices, New Point2d(q.X, q.Y), 0, 0, 0)
            End If
            Return res
        End Function
        ''' <summary>
        ''' Only a Polyline2d source is read, and only its X and Y coordinates and its closed flag.
        ''' Bulges, widths, normal and elevation are dropped, and transferId has no effect.
        ''' AutoCAD's conversion keeps the bulges and widths.
        ''' </summary>
        Public Sub ConvertFrom(entity As Entity, transferId As Boolean)
            Dim p2 = TryCast(entity, Polyline2d)
            If p2 Is Nothing Then Return
            _v.Clear()
            For Each p In p2.Points
                _v.Add(New Vtx With {.P = New Point2d(p.X, p.Y)})
            Next
            _closed = p2.Closed
        End Sub
        ''' <summary>
        ''' Every vertex width is written as 0 and transferId has no effect. AutoCAD carries the
        ''' vertex widths over to the converted polyline.
        ''' </summary>
        Public Function ConvertTo(transferId As Boolean) As Polyline2d
            Return New Polyline2d(Poly2dType.SimplePoly, New Point3dCollection(Enumerable.Range(0, _v.Count).Select(Function(i) GetPoint3dAt(i))), Elevation, _closed, 0, 0, New DoubleCollection(_v.Select(Function(x) x.Bulge)))
        End Function
        Public Overrides Function GetCurvePlane() As Plane
            Return OcsPlane
        End Function
        Protected Friend Overrides Sub CopyStateFrom(src As DBObject)
            _v = New List(Of Vtx)(_v)
        End Sub
    End Class

    Public Enum Poly2dType
        SimplePoly = 0
        FitCurvePoly = 1
        QuadSplinePoly = 2
        CubicSplinePoly = 3
    End Enum
    Public Enum Poly3dType
        SimplePoly = 0
        QuadSplinePoly = 1
        CubicSplinePoly = 2
    End Enum

    ''' <summary>3D polyline through its vertices (line segments only).</summary>
    Public Class Polyline3d
        Inherits Curve
        Implements IEnumerable
        Friend _pts As New List(Of Point3d)
        Private _closed As Boolean
        Public Sub New()
        End Sub
        Public Sub New(type As Poly3dType, vertices As Point3dCollection, closed As Boolean)
            _pts = vertices.ToList() : _closed = closed : PolyType = type
        End Sub
        Public Property PolyType As Poly3dType
        Public Shadows Property Closed As Boolean
            Get
                Return _closed
            End Get
            Set(value As Boolean)
                _closed = value
            End Set
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return GetDistanceAtParameter(EndParam)
            End Get
        End Property
        Public Function AppendVertex(v As PolylineVertex3d) As ObjectId
            _pts.Add(v.Position)
            Return ObjectId.Null
        End Function
        Friend ReadOnly Property Points As List(Of Point3d)
            Get
                Return _pts
            End Get
        End Property
        ''' <summary>
        ''' Enumeration here yields newly made PolylineVertex3d objects built from the stored
        ''' points. Enumerating a Polyline3d in AutoCAD yields the ObjectIds of its vertex entities.
        ''' </summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _pts.Select(Function(p) New PolylineVertex3d(p)).GetEnumerator()
        End Function
        Private Function Ge() As PolylineCurve3d
            Dim p = New List(Of Point3d)(_pts)
            If _closed AndAlso p.Count > 0 Then p.Add(p(0))
            Return New PolylineCurve3d(New Point3dCollection(p))
        End Function
        Public Overrides ReadOnly Property StartParam As Double
            Get
                Return 0
            End Get
        End Property
        Public Overrides ReadOnly Property EndParam As Double
            Get
                Return If(_closed, _pts.Count, _pts.Count - 1)
            End Get
        End Property
        Public Overrides Function GetPointAtParameter(value As Double) As Point3d
            Return Ge().EvaluatePoint(value)
        End Function
        Public Overrides Function GetParameterAtPoint(p As Point3d) As Double
            Return Ge().GetParameterOf(p)
        End Function
        Public Overrides Sub TransformBy(m As Matrix3d)
            _pts = _pts.Select(Function(p) p.TransformBy(m)).ToList()
        End Sub
        Friend Overrides Function GeSegments() As List(Of Curve3d)
            Dim r As New List(Of Curve3d)
            Dim n = If(_closed, _pts.Count, _pts.Count - 1)
            For i = 0 To n - 1
                r.Add(New LineSegment3d(_pts(i), _pts((i + 1) Mod _pts.Count)))
            Next
            Return r
        End Function
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            For Each s In GeSegments()
                entitySet.Add(New Line(s.StartPoint, s.EndPoint) With {.LayerId = LayerId, .Color = Color})
            Next
        End Sub
        Public Overrides Sub ReverseCurve()
            _pts.Reverse()
        End Sub
        Protected Friend Overrides Sub CopyStateFrom(src As DBObject)
            _pts = New List(Of Point3d)(_pts)
        End Sub
    End Class

    Public Class PolylineVertex3d
        Inherits Entity
        Public Sub New()
        End Sub
        Public Sub New(p As Point3d)
            Position = p
        End Sub
        Public Property Position As Point3d
        Public Property VertexType As Integer
    End Class

    ''' <summary>Old-style 2D polyline; kept as 3D points with bulges and shown through a lightweight polyline.</summary>
    Public Class Polyline2d
        Inherits Curve
        Friend Points As New List(Of Point3d)
        Friend Bulges As New List(Of Double)
        Private _closed As Boolean
        Public Sub New()
        End Sub
        ''' <summary>
        ''' The startWidth and endWidth arguments are ignored here. AutoCAD applies them as the
        ''' default widths of the vertices.
        ''' </summary>
        Public Sub New(type As Poly2dType, vertices As Point3dCollection, elevation As Double, closed As Boolean, startWidth As Double, endWidth As Double, bulges As DoubleCollection)
            Points = vertices.ToList() : Me.Elevation = elevation : _closed = closed : PolyType = type
            Me.Bulges = If(bulges Is Nothing, New List(Of Double)(Points.Select(Function(p) 0.0)), bulges.ToList())
        End Sub
        Public Property PolyType As Poly2dType
        Public Property Elevation As Double
        Public Property Normal As Vector3d = Vector3d.ZAxis
        Public Shadows Property Closed As Boolean
            Get
                Return _closed
            End Get
            Set(value As Boolean)
                _closed = value
            End Set
        End Property
        Private Function AsLw() As Polyline
            Dim pl = New Polyline() With {.Normal = Normal, .Elevation = Elevation, .Closed = _closed}
            For i = 0 To Points.Count - 1
                pl.AddVertexAt(i, New Point2d(Points(i).X, Points(i).Y), If(i < Bulges.Count, Bulges(i), 0), 0, 0)
            Next
            Return pl
        End Function
        Public Overrides ReadOnly Property StartParam As Double
            Get
                Return 0
            End Get
        End Property
        Public Overrides ReadOnly Property EndParam As Double
            Get
                Return AsLw().EndParam
            End Get
        End Property
        Public Overrides Function GetPointAtParameter(value As Double) As Point3d
            Return AsLw().GetPointAtParameter(value)
        End Function
        Public Overrides Sub TransformBy(m As Matrix3d)
            Points = Points.Select(Function(p) p.TransformBy(m)).ToList()
        End Sub
        Friend Overrides Function GeSegments() As List(Of Curve3d)
            Return AsLw().GeSegments()
        End Function
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            AsLw().Explode(entitySet)
        End Sub
        Protected Friend Overrides Sub CopyStateFrom(src As DBObject)
            Points = New List(Of Point3d)(Points) : Bulges = New List(Of Double)(Bulges)
        End Sub
    End Class

End Namespace
