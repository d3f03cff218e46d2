' Stand-in for the AutoCAD .NET API: Geometry surfaces (Surface, PlanarEntity, Cylinder, Cone, Sphere, Torus,
' NurbSurface, ExternalBoundedSurface, PointOnSurface). Analytic surfaces evaluate for real; a NurbSurface here wraps
' the analytic surface it was converted from and reports its degrees (1 for flat directions, 2 for circular ones).
Namespace Autodesk.AutoCAD.Geometry

    Public MustInherit Class Surface
        Inherits Entity3d
        Public MustOverride Function EvaluatePoint(uv As Point2d) As Point3d
        Public MustOverride Function GetParameterOf(p As Point3d) As Point2d
        Public MustOverride Function NormalAt(uv As Point2d) As Vector3d
        Public MustOverride Function GetEnvelope() As Interval()
        ''' <summary>
        ''' The parameter from GetParameterOf is used without clamping it to GetEnvelope. For a
        ''' BoundedPlane or a height-limited cylinder, the returned point can therefore lie outside
        ''' the bounded surface. AutoCAD returns the closest point on the bounded surface.
        ''' </summary>
        Public Function GetClosestPointTo(p As Point3d) As PointOnSurface
            Return New PointOnSurface(Me, GetParameterOf(p))
        End Function
        ''' <summary>
        ''' The tolerance argument is ignored in this stub, while AutoCAD uses it.
        ''' </summary>
        Public Function GetClosestPointTo(p As Point3d, tol As Tolerance) As PointOnSurface
            Return GetClosestPointTo(p)
        End Function
        Public Function ClosestPointTo(p As Point3d) As Point3d
            Return EvaluatePoint(GetParameterOf(p))
        End Function
        Public Function DistanceTo(p As Point3d, dummy As Boolean) As Double
            Return ClosestPointTo(p).DistanceTo(p)
        End Function
        Public Overrides Function IsOn(p As Point3d) As Boolean
            Return ClosestPointTo(p).DistanceTo(p) <= 0.000001
        End Function
        ''' <summary>
        ''' This returns False for every surface, even a full-turn cylinder or a torus, which
        ''' AutoCAD reports as closed in U.
        ''' </summary>
        Public ReadOnly Property IsClosedInU As Boolean
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' This returns False for every surface, even a torus, which AutoCAD reports as closed in
        ''' V.
        ''' </summary>
        Public ReadOnly Property IsClosedInV As Boolean
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' This returns False for every surface, and ReverseNormal below returns the surface
        ''' unchanged. AutoCAD flips the normal direction and reports the reversal here.
        ''' </summary>
        Public Overridable ReadOnly Property IsNormalReversed As Boolean
            Get
                Return False
            End Get
        End Property
        Public Function ReverseNormal() As Surface
            Return Me
        End Function
        ''' <summary>
        ''' The derivatives count is ignored, and only the evaluated point comes back. AutoCAD
        ''' returns the point followed by the requested derivatives.
        ''' </summary>
        Public Function Evaluate(uv As Point2d, derivatives As Integer) As Point3d()
            Return {EvaluatePoint(uv)}
        End Function
        ''' <summary>
        ''' The box is built from only six samples: u at both bounds and the midpoint, v at both
        ''' bounds. It can miss the bulges of curved surfaces, and for an unbounded Plane it
        ''' evaluates at ±1e100. AutoCAD computes the surface's real bounds.
        ''' </summary>
        Public Overridable Function BoundBlock() As BoundBlock3d
            Dim env = GetEnvelope()
            Dim b As BoundBlock3d = Nothing
            For Each u In {env(0).LowerBound, env(0).UpperBound, (env(0).LowerBound + env(0).UpperBound) / 2}
                For Each v In {env(1).LowerBound, env(1).UpperBound}
                    Dim p = EvaluatePoint(New Point2d(u, v))
                    If b Is Nothing Then b = New BoundBlock3d(p, p) Else b.Extend(p)
                Next
            Next
            Return b
        End Function
    End Class

    Public MustInherit Class PlanarEntity
        Inherits Surface
    End Class

    ''' <summary>A bounded plane: the parallelogram origin + u*uAxis + v*vAxis, u,v in [0,1].</summary>
    Public Class BoundedPlane
        Inherits PlanarEntity
        Private _o As Point3d
        Private _u, _v As Vector3d
        Public Sub New(origin As Point3d, uVec As Vector3d, vVec As Vector3d)
            _o = origin : _u = uVec : _v = vVec
        End Sub
        Public ReadOnly Property Normal As Vector3d
            Get
                Return _u.CrossProduct(_v).GetNormal()
            End Get
        End Property
        Public Overrides Function EvaluatePoint(uv As Point2d) As Point3d
            Return _o + _u * uv.X + _v * uv.Y
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Point2d
            Dim w = _o.GetVectorTo(p)
            Dim a = _u.DotProduct(_u), b = _u.DotProduct(_v), c = _v.DotProduct(_v), d = w.DotProduct(_u), e = w.DotProduct(_v)
            Dim den = a * c - b * b
            Return New Point2d((c * d - b * e) / den, (a * e - b * d) / den)
        End Function
        Public Overrides Function NormalAt(uv As Point2d) As Vector3d
            Return Normal
        End Function
        Public Overrides Function GetEnvelope() As Interval()
            Return {New Interval(0, 1, 0.000000001), New Interval(0, 1, 0.000000001)}
        End Function
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            _o = _o.TransformBy(m) : _u = _u.TransformBy(m) : _v = _v.TransformBy(m)
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New BoundedPlane(_o, _u, _v)
        End Function
    End Class

    ''' <summary>Cylinder about an axis: u = angle from the reference axis, v = height along the axis. Normals point away from the axis.</summary>
    Public Class Cylinder
        Inherits Surface
        Private _o As Point3d
        Private _axis, _ref As Vector3d
        Private _r As Double
        Private _h As Interval
        Private _a As Interval
        Public Sub New()
            Me.New(1, Point3d.Origin, Vector3d.ZAxis)
        End Sub
        Public Sub New(radius As Double, origin As Point3d, axisOfSymmetry As Vector3d)
            Me.New(radius, origin, axisOfSymmetry, Plane.ArbitraryX(axisOfSymmetry.GetNormal()), New Interval(-1.0E+100, 1.0E+100, 0.000000001), 0, 2 * Math.PI)
        End Sub
        Public Sub New(radius As Double, origin As Point3d, axisOfSymmetry As Vector3d, refAxis As Vector3d, height As Interval, startAngle As Double, endAngle As Double)
            _r = radius : _o = origin : _axis = axisOfSymmetry.GetNormal() : _ref = refAxis.OrthoProject(New Plane(origin, _axis)).GetNormal()
            _h = height : _a = New Interval(startAngle, endAngle, 0.000000001)
        End Sub
        Public ReadOnly Property Radius As Double
            Get
                Return _r
            End Get
        End Property
        Public ReadOnly Property Origin As Point3d
            Get
                Return _o
            End Get
        End Property
        Public ReadOnly Property AxisOfSymmetry As Vector3d
            Get
                Return _axis
            End Get
        End Property
        Public ReadOnly Property ReferenceAxis As Vector3d
            Get
                Return _ref
            End Get
        End Property
        Public ReadOnly Property Height As Interval
            Get
                Return _h
            End Get
        End Property
        Public ReadOnly Property IsClosed As Boolean
            Get
                Return _a.Length >= 2 * Math.PI - 0.000000001
            End Get
        End Property
        Public Overrides Function EvaluatePoint(uv As Point2d) As Point3d
            Dim y = _axis.CrossProduct(_ref)
            Return _o + _ref * (_r * Math.Cos(uv.X)) + y * (_r * Math.Sin(uv.X)) + _axis * uv.Y
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Point2d
            Dim w = _o.GetVectorTo(p)
            Dim v = w.DotProduct(_axis)
            Dim radial = w - _axis * v
            Dim u = If(radial.Length < 0.000000000001, 0, _ref.GetAngleTo(radial, _axis))
            If u < _a.LowerBound - 0.000000001 Then u += 2 * Math.PI
            Return New Point2d(u, v)
        End Function
        Public Overrides Function NormalAt(uv As Point2d) As Vector3d
            Dim y = _axis.CrossProduct(_ref)
            Return (_ref * Math.Cos(uv.X) + y * Math.Sin(uv.X)).GetNormal()
        End Function
        Public Overrides Function GetEnvelope() As Interval()
            Return {_a, _h}
        End Function
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            Dim rv = _ref.TransformBy(m)
            _r *= rv.Length
            _o = _o.TransformBy(m) : _axis = _axis.TransformBy(m).GetNormal() : _ref = rv.GetNormal()
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New Cylinder(_r, _o, _axis, _ref, _h, _a.LowerBound, _a.UpperBound)
        End Function
    End Class

    ''' <summary>Cone: kept as its axis, base radius and half angle; evaluated as a ruled surface.</summary>
    Public Class Cone
        Inherits Surface
        Private _o As Point3d
        Private _axis, _ref As Vector3d
        Private _r, _half As Double
        Private _h As Interval
        Public Sub New(cosineAngle As Double, sineAngle As Double, baseOrigin As Point3d, baseRadius As Double, axisOfSymmetry As Vector3d)
            _o = baseOrigin : _r = baseRadius : _axis = axisOfSymmetry.GetNormal() : _half = Math.Atan2(sineAngle, cosineAngle)
            _ref = Plane.ArbitraryX(_axis) : _h = New Interval(-1.0E+100, 1.0E+100, 0.000000001)
        End Sub
        Public ReadOnly Property BaseRadius As Double
            Get
                Return _r
            End Get
        End Property
        Public ReadOnly Property BaseCenter As Point3d
            Get
                Return _o
            End Get
        End Property
        Public ReadOnly Property AxisOfSymmetry As Vector3d
            Get
                Return _axis
            End Get
        End Property
        Public ReadOnly Property HalfAngle As Double
            Get
                Return _half
            End Get
        End Property
        Public Overrides Function EvaluatePoint(uv As Point2d) As Point3d
            Dim y = _axis.CrossProduct(_ref)
            Dim r = _r + uv.Y * Math.Tan(_half)
            Return _o + _ref * (r * Math.Cos(uv.X)) + y * (r * Math.Sin(uv.X)) + _axis * uv.Y
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Point2d
            Dim w = _o.GetVectorTo(p)
            Dim v = w.DotProduct(_axis)
            Dim radial = w - _axis * v
            Return New Point2d(If(radial.Length < 0.000000000001, 0, _ref.GetAngleTo(radial, _axis)), v)
        End Function
        Public Overrides Function NormalAt(uv As Point2d) As Vector3d
            Dim y = _axis.CrossProduct(_ref)
            Dim radial = (_ref * Math.Cos(uv.X) + y * Math.Sin(uv.X))
            Return (radial * Math.Cos(_half) - _axis * Math.Sin(_half)).GetNormal()
        End Function
        Public Overrides Function GetEnvelope() As Interval()
            Return {New Interval(0, 2 * Math.PI, 0.000000001), _h}
        End Function
        ''' <summary>
        ''' Only the center, axis and reference direction are transformed, so the base radius stays
        ''' the same under a scaling. AutoCAD scales it.
        ''' </summary>
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            _o = _o.TransformBy(m) : _axis = _axis.TransformBy(m).GetNormal() : _ref = _ref.TransformBy(m).GetNormal()
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return MemberwiseClone()
        End Function
    End Class

    Public Class Sphere
        Inherits Surface
        Public Sub New(radius As Double, center As Point3d)
            Me.Radius = radius : Me.Center = center
        End Sub
        Public Property Radius As Double
        Public Property Center As Point3d
        Public Overrides Function EvaluatePoint(uv As Point2d) As Point3d
            Return Center + New Vector3d(Math.Cos(uv.Y) * Math.Cos(uv.X), Math.Cos(uv.Y) * Math.Sin(uv.X), Math.Sin(uv.Y)) * Radius
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Point2d
            Dim w = Center.GetVectorTo(p)
            Return New Point2d(Math.Atan2(w.Y, w.X), Math.Asin(Math.Max(-1, Math.Min(1, w.Z / Math.Max(w.Length, 1.0E-300)))))
        End Function
        Public Overrides Function NormalAt(uv As Point2d) As Vector3d
            Return Center.GetVectorTo(EvaluatePoint(uv)).GetNormal()
        End Function
        Public Overrides Function GetEnvelope() As Interval()
            Return {New Interval(-Math.PI, Math.PI, 0.000000001), New Interval(-Math.PI / 2, Math.PI / 2, 0.000000001)}
        End Function
        ''' <summary>
        ''' Only the center moves. The radius is not scaled, and EvaluatePoint keeps using the fixed
        ''' world axes, so rotations are dropped as well. AutoCAD's Sphere transforms its radius and
        ''' axes.
        ''' </summary>
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            Center = Center.TransformBy(m)
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New Sphere(Radius, Center)
        End Function
    End Class

    Public Class Torus
        Inherits Surface
        Public Sub New(majorRadius As Double, minorRadius As Double, center As Point3d, axisOfSymmetry As Vector3d)
            Me.MajorRadius = majorRadius : Me.MinorRadius = minorRadius : Me.Center = center : Me.AxisOfSymmetry = axisOfSymmetry.GetNormal()
        End Sub
        Public Property MajorRadius As Double
        Public Property MinorRadius As Double
        Public Property Center As Point3d
        Public Property AxisOfSymmetry As Vector3d
        Public Overrides Function EvaluatePoint(uv As Point2d) As Point3d
            Dim x = Plane.ArbitraryX(AxisOfSymmetry), y = AxisOfSymmetry.CrossProduct(x)
            Dim radial = x * Math.Cos(uv.X) + y * Math.Sin(uv.X)
            Return Center + radial * (MajorRadius + MinorRadius * Math.Cos(uv.Y)) + AxisOfSymmetry * (MinorRadius * Math.Sin(uv.Y))
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Point2d
            Dim x = Plane.ArbitraryX(AxisOfSymmetry)
            Dim w = Center.GetVectorTo(p)
            Dim h = w.DotProduct(AxisOfSymmetry)
            Dim radial = w - AxisOfSymmetry * h
            Dim u = x.GetAngleTo(radial, AxisOfSymmetry)
            Return New Point2d(u, Math.Atan2(h, radial.Length - MajorRadius))
        End Function
        Public Overrides Function NormalAt(uv As Point2d) As Vector3d
            Dim x = Plane.ArbitraryX(AxisOfSymmetry), y = AxisOfSymmetry.CrossProduct(x)
            Dim radial = x * Math.Cos(uv.X) + y * Math.Sin(uv.X)
            Return (radial * Math.Cos(uv.Y) + AxisOfSymmetry * Math.Sin(uv.Y)).GetNormal()
        End Function
        Public Overrides Function GetEnvelope() As Interval()
            Return {New Interval(0, 2 * Math.PI, 0.000000001), New Interval(0, 2 * Math.PI, 0.000000001)}
        End Function
        ''' <summary>
        ''' Only the center and axis are transformed. Both radii stay the same under a scaling,
        ''' unlike AutoCAD.
        ''' </summary>
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            Center = Center.TransformBy(m) : AxisOfSymmetry = AxisOfSymmetry.TransformBy(m).GetNormal()
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New Torus(MajorRadius, MinorRadius, Center, AxisOfSymmetry)
        End Function
    End Class

    ''' <summary>NURBS view of an analytic surface (degrees 1 along straight directions, 2 along circular ones).</summary>
    Public Class NurbSurface
        Inherits Surface
        Private ReadOnly _base As Surface
        Private ReadOnly _env As Interval()
        Public Sub New()
            Me.New(New Plane(), Nothing)
        End Sub
        Friend Sub New(base As Surface, env As Interval())
            _base = base : _env = If(env, base.GetEnvelope())
        End Sub
        Public ReadOnly Property DegreeInU As Integer
            Get
                If TypeOf _base Is Cylinder OrElse TypeOf _base Is Cone OrElse TypeOf _base Is Sphere OrElse TypeOf _base Is Torus Then Return 2
                Return 1
            End Get
        End Property
        Public ReadOnly Property DegreeInV As Integer
            Get
                If TypeOf _base Is Sphere OrElse TypeOf _base Is Torus Then Return 2
                Return 1
            End Get
        End Property
        Public ReadOnly Property IsRationalInU As Boolean
            Get
                Return DegreeInU = 2
            End Get
        End Property
        Public ReadOnly Property IsRationalInV As Boolean
            Get
                Return DegreeInV = 2
            End Get
        End Property
        Public ReadOnly Property NumControlPointsInU As Integer
            Get
                Return If(DegreeInU = 1, 2, 9)
            End Get
        End Property
        Public ReadOnly Property NumControlPointsInV As Integer
            Get
                Return If(DegreeInV = 1, 2, 9)
            End Get
        End Property
        Public ReadOnly Property NumberOfControlPointsInU As Integer
            Get
                Return NumControlPointsInU
            End Get
        End Property
        Public ReadOnly Property NumberOfControlPointsInV As Integer
            Get
                Return NumControlPointsInV
            End Get
        End Property
        ''' <summary>
        ''' This always gives four knots, each bound twice, which fits a degree-1 direction with two
        ''' control points. A degree-2 direction with the nine control points reported above needs a
        ''' twelve-knot vector. So these counts do not agree with each other as they would in
        ''' AutoCAD.
        ''' </summary>
        Public ReadOnly Property UKnots As KnotCollection
            Get
                Return New KnotCollection({_env(0).LowerBound, _env(0).LowerBound, _env(0).UpperBound, _env(0).UpperBound})
            End Get
        End Property
        Public ReadOnly Property VKnots As KnotCollection
            Get
                Return New KnotCollection({_env(1).LowerBound, _env(1).LowerBound, _env(1).UpperBound, _env(1).UpperBound})
            End Get
        End Property
        ''' <summary>
        ''' These are points on the surface at evenly spaced parameters, not real NURBS control
        ''' points. In AutoCAD, the rational control points of a circular direction lie off the
        ''' surface.
        ''' </summary>
        Public Function ControlPointAt(i As Integer, j As Integer) As Point3d
            Dim u = _env(0).LowerBound + _env(0).Length * i / Math.Max(1, NumControlPointsInU - 1)
            Dim v = _env(1).LowerBound + _env(1).Length * j / Math.Max(1, NumControlPointsInV - 1)
            Return EvaluatePoint(New Point2d(u, v))
        End Function
        Friend ReadOnly Property BaseSurface As Surface
            Get
                Return _base
            End Get
        End Property
        Public Overrides Function EvaluatePoint(uv As Point2d) As Point3d
            Return _base.EvaluatePoint(uv)
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Point2d
            Return _base.GetParameterOf(p)
        End Function
        Public Overrides Function NormalAt(uv As Point2d) As Vector3d
            Return _base.NormalAt(uv)
        End Function
        Public Overrides Function GetEnvelope() As Interval()
            Return _env
        End Function
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            _base.TransformBy(m)
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New NurbSurface(DirectCast(_base.Clone(), Surface), _env)
        End Function
    End Class

    ''' <summary>A face's surface: the analytic base surface bounded by the face's parameter box.</summary>
    Public Class ExternalBoundedSurface
        Inherits Surface
        Private ReadOnly _base As Surface
        Private ReadOnly _env As Interval()
        Friend Sub New(base As Surface, env As Interval())
            _base = base : _env = env
        End Sub
        Public ReadOnly Property BaseSurface As Surface
            Get
                Return _base
            End Get
        End Property
        Public ReadOnly Property IsPlane As Boolean
            Get
                Return TypeOf _base Is PlanarEntity
            End Get
        End Property
        Public ReadOnly Property IsCylinder As Boolean
            Get
                Return TypeOf _base Is Cylinder
            End Get
        End Property
        Public ReadOnly Property IsCone As Boolean
            Get
                Return TypeOf _base Is Cone
            End Get
        End Property
        Public ReadOnly Property IsSphere As Boolean
            Get
                Return TypeOf _base Is Sphere
            End Get
        End Property
        Public ReadOnly Property IsTorus As Boolean
            Get
                Return TypeOf _base Is Torus
            End Get
        End Property
        Public ReadOnly Property IsNurbs As Boolean
            Get
                Return TypeOf _base Is NurbSurface
            End Get
        End Property
        ''' <summary>
        ''' IsDefined, IsExternalSurface and NumContours return fixed values whatever the face.
        ''' AutoCAD reports them from the actual face.
        ''' </summary>
        Public ReadOnly Property IsDefined As Boolean
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property IsExternalSurface As Boolean
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property NumContours As Integer
            Get
                Return 1
            End Get
        End Property
        Public Function GetNurbSurface() As NurbSurface
            Return New NurbSurface(_base, _env)
        End Function
        Public Overrides Function EvaluatePoint(uv As Point2d) As Point3d
            Return _base.EvaluatePoint(uv)
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Point2d
            Return _base.GetParameterOf(p)
        End Function
        Public Overrides Function NormalAt(uv As Point2d) As Vector3d
            Return _base.NormalAt(uv)
        End Function
        Public Overrides Function GetEnvelope() As Interval()
            Return _env
        End Function
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            _base.TransformBy(m)
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New ExternalBoundedSurface(DirectCast(_base.Clone(), Surface), _env)
        End Function
    End Class

    Public Class PointOnSurface
        Inherits Entity3d
        Private _s As Surface
        Private _uv As Point2d
        Public Sub New()
        End Sub
        Public Sub New(surface As Surface)
            _s = surface
        End Sub
        Public Sub New(surface As Surface, param As Point2d)
            _s = surface : _uv = param
        End Sub
        Public ReadOnly Property Surface As Surface
            Get
                Return _s
            End Get
        End Property
        Public ReadOnly Property Parameter As Point2d
            Get
                Return _uv
            End Get
        End Property
        Public Function GetParameter() As Point2d
            Return _uv
        End Function
        Public ReadOnly Property Point As Point3d
            Get
                Return _s.EvaluatePoint(_uv)
            End Get
        End Property
        Public Function GetPoint() As Point3d
            Return Point
        End Function
        Public Function GetPoint(param As Point2d) As Point3d
            _uv = param
            Return Point
        End Function
        Public ReadOnly Property Normal As Vector3d
            Get
                Return _s.NormalAt(_uv)
            End Get
        End Property
        Public Function GetNormal() As Vector3d
            Return Normal
        End Function
        Public Function GetNormal(param As Point2d) As Vector3d
            _uv = param
            Return Normal
        End Function
        Public Function SetSurface(s As Surface) As PointOnSurface
            _s = s
            Return Me
        End Function
        Public Function SetParameter(param As Point2d) As PointOnSurface
            _uv = param
            Return Me
        End Function
        ''' <summary>
        ''' Both derivatives are central differences with step 1e-6, so they carry numeric error.
        ''' AutoCAD returns exact analytic derivatives.
        ''' </summary>
        Public Function GetUDerivative(param As Point2d) As Vector3d
            Dim h = 0.000001
            Return (_s.EvaluatePoint(New Point2d(param.X + h, param.Y)) - _s.EvaluatePoint(New Point2d(param.X - h, param.Y))) / (2 * h)
        End Function
        Public Function GetVDerivative(param As Point2d) As Vector3d
            Dim h = 0.000001
            Return (_s.EvaluatePoint(New Point2d(param.X, param.Y + h)) - _s.EvaluatePoint(New Point2d(param.X, param.Y - h))) / (2 * h)
        End Function
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            _s.TransformBy(m)
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New PointOnSurface(_s, _uv)
        End Function
    End Class

    Public Class BoundBlock2d
        Inherits Entity2d
        Private _min, _max As Point2d
        Public Sub New()
        End Sub
        Public Sub New(p1 As Point2d, p2 As Point2d)
            [Set](p1, p2)
        End Sub
        Public Function [Set](p1 As Point2d, p2 As Point2d) As BoundBlock2d
            _min = New Point2d(Math.Min(p1.X, p2.X), Math.Min(p1.Y, p2.Y))
            _max = New Point2d(Math.Max(p1.X, p2.X), Math.Max(p1.Y, p2.Y))
            Return Me
        End Function
        Public Function GetMinimumPoint() As Point2d
            Return _min
        End Function
        Public Function GetMaximumPoint() As Point2d
            Return _max
        End Function
        Public Function Extend(p As Point2d) As BoundBlock2d
            Return [Set](New Point2d(Math.Min(_min.X, p.X), Math.Min(_min.Y, p.Y)), New Point2d(Math.Max(_max.X, p.X), Math.Max(_max.Y, p.Y)))
        End Function
        Public Function Contains(p As Point2d) As Boolean
            Return p.X >= _min.X AndAlso p.X <= _max.X AndAlso p.Y >= _min.Y AndAlso p.Y <= _max.Y
        End Function
        Public Overrides Function Clone() As Object
            Return New BoundBlock2d(_min, _max)
        End Function
    End Class

End Namespace
