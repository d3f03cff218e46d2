' Stand-in for the Inventor API: transient geometry (points, vectors, boxes, 2D matrices) and planar sketches
' with sketch blocks made of lines, placed in a part by code. Plain vector arithmetic, no modelling kernel.
Namespace Inventor

    Public Class Point
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double
        Public Function VectorTo(toPoint As Point) As Vector
            Return New Vector(toPoint.X - X, toPoint.Y - Y, toPoint.Z - Z)
        End Function
    End Class

    Public Class Vector
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double
    End Class

    Public Class UnitVector
        Public Sub New(x As Double, y As Double, z As Double)
            Dim length = Math.Sqrt(x * x + y * y + z * z)
            Me.X = x / length : Me.Y = y / length : Me.Z = z / length
        End Sub
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public ReadOnly Property Z As Double
    End Class

    Public Class Box
        Public Sub New(minPoint As Point, maxPoint As Point)
            Me.MinPoint = minPoint
            Me.MaxPoint = maxPoint
        End Sub
        Public ReadOnly Property MinPoint As Point
        Public ReadOnly Property MaxPoint As Point
    End Class

    Public Class Point2d
        Public Sub New(x As Double, y As Double)
            Me.X = x : Me.Y = y
        End Sub
        Public Property X As Double
        Public Property Y As Double
        Public Function DistanceTo(other As Point2d) As Double
            Return Math.Sqrt((other.X - X) ^ 2 + (other.Y - Y) ^ 2)
        End Function
        ''' <summary>Moves this point by the matrix (rotation and translation).</summary>
        Public Sub TransformBy(matrix As Matrix2d)
            Dim nx = matrix.Cell(1, 1) * X + matrix.Cell(1, 2) * Y + matrix.Cell(1, 3)
            Dim ny = matrix.Cell(2, 1) * X + matrix.Cell(2, 2) * Y + matrix.Cell(2, 3)
            X = nx : Y = ny
        End Sub
    End Class

    Public Class Vector2d
        Public Sub New(x As Double, y As Double)
            Me.X = x : Me.Y = y
        End Sub
        Public Property X As Double
        Public Property Y As Double
        Public Function AsUnitVector() As UnitVector2d
            Return New UnitVector2d(X, Y)
        End Function
    End Class

    Public Class UnitVector2d
        Public Sub New(x As Double, y As Double)
            Dim length = Math.Sqrt(x * x + y * y)
            Me.X = x / length : Me.Y = y / length
        End Sub
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public Function DotProduct(other As UnitVector2d) As Double
            Return X * other.X + Y * other.Y
        End Function
        Public Function IsParallelTo(other As UnitVector2d, Optional tolerance As Double = 0.000001) As Boolean
            Return Math.Abs(X * other.Y - Y * other.X) < tolerance AndAlso DotProduct(other) > 0
        End Function
    End Class

    ''' <summary>A 2D placement: rotation by an angle, then a move.</summary>
    Public Class Matrix2d
        Private ReadOnly _cells(2, 2) As Double
        ''' <summary>
        ''' In Inventor, a Matrix2d comes from TransientGeometry.CreateMatrix2d as an identity
        ''' matrix and is then set with calls such as SetToRotation. This stub builds the rotation
        ''' and move directly in the constructor.
        ''' </summary>
        Public Sub New(angleRadians As Double, moveX As Double, moveY As Double)
            _cells(0, 0) = Math.Cos(angleRadians) : _cells(0, 1) = -Math.Sin(angleRadians) : _cells(0, 2) = moveX
            _cells(1, 0) = Math.Sin(angleRadians) : _cells(1, 1) = Math.Cos(angleRadians) : _cells(1, 2) = moveY
            _cells(2, 2) = 1
        End Sub
        ''' <summary>
        ''' Cell is read-only in this stub. In Inventor, Matrix2d.Cell can also be set.
        ''' </summary>
        Public ReadOnly Property Cell(row As Integer, column As Integer) As Double
            Get
                Return _cells(row - 1, column - 1)
            End Get
        End Property
        Public Sub GetCoordinateSystem(ByRef origin As Point2d, ByRef xAxis As Vector2d, ByRef yAxis As Vector2d)
            origin = New Point2d(_cells(0, 2), _cells(1, 2))
            xAxis = New Vector2d(_cells(0, 0), _cells(1, 0))
            yAxis = New Vector2d(_cells(0, 1), _cells(1, 1))
        End Sub
    End Class

    ''' <summary>The plane of a sketch: an origin and two in-plane axes; the normal is their cross product.</summary>
    Public Class Plane
        Public Sub New(origin As Point, xAxis As UnitVector, yAxis As UnitVector)
            Me.Origin = origin : Me.XAxis = xAxis : Me.YAxis = yAxis
        End Sub
        Public ReadOnly Property Origin As Point
        Public ReadOnly Property XAxis As UnitVector
        Public ReadOnly Property YAxis As UnitVector
        Public ReadOnly Property Normal As UnitVector
            Get
                Return New UnitVector(XAxis.Y * YAxis.Z - XAxis.Z * YAxis.Y, XAxis.Z * YAxis.X - XAxis.X * YAxis.Z, XAxis.X * YAxis.Y - XAxis.Y * YAxis.X)
            End Get
        End Property
    End Class

    Public Class PlanarSketches
        Inherits List(Of PlanarSketch)
        ''' <summary>
        ''' In Inventor, PlanarSketches.Add takes a planar entity, such as a work plane or a face,
        ''' rather than a name and a Plane built by code.
        ''' </summary>
        Public Overloads Function Add(name As String, plane As Plane) As PlanarSketch
            Dim sketch As New PlanarSketch(name, plane)
            MyBase.Add(sketch)
            Return sketch
        End Function
    End Class

    Public Class PlanarSketch
        Public Sub New(name As String, plane As Plane)
            Me.Name = name
            PlanarEntityGeometry = plane
        End Sub
        Public Property Name As String
        Public ReadOnly Property PlanarEntityGeometry As Plane
        Public ReadOnly Property SketchBlocks As New SketchBlocks
        Public Function SketchToModelSpace(point As Point2d) As Point
            Dim p = PlanarEntityGeometry
            Return New Point(p.Origin.X + point.X * p.XAxis.X + point.Y * p.YAxis.X,
                             p.Origin.Y + point.X * p.XAxis.Y + point.Y * p.YAxis.Y,
                             p.Origin.Z + point.X * p.XAxis.Z + point.Y * p.YAxis.Z)
        End Function
    End Class

    Public Class SketchBlocks
        Inherits List(Of SketchBlock)
        ''' <summary>
        ''' In Inventor, sketch blocks are placed with AddByDefinition, and each instance shares a
        ''' definition held in the part's SketchBlockDefinitions. This stub instead gives every
        ''' block its own new, empty definition, reached through Definition.
        ''' </summary>
        Public Overloads Function Add(name As String, transformation As Matrix2d) As SketchBlock
            Dim block As New SketchBlock(name, transformation)
            MyBase.Add(block)
            Return block
        End Function
    End Class

    Public Class SketchBlock
        Public Sub New(name As String, transformation As Matrix2d)
            Me.Name = name
            Me.Transformation = transformation
        End Sub
        Public Property Name As String
        Public ReadOnly Property Transformation As Matrix2d
        Public ReadOnly Property Definition As New SketchBlockDefinition
    End Class

    Public Class SketchBlockDefinition
        Public ReadOnly Property SketchLines As New SketchLines
    End Class

    Public Class SketchLines
        Inherits List(Of SketchLine)
        Public Overloads Function AddByTwoPoints(startPoint As Point2d, endPoint As Point2d) As SketchLine
            Dim line As New SketchLine(startPoint, endPoint)
            MyBase.Add(line)
            Return line
        End Function
    End Class

    Public Class SketchLine
        Public Sub New(startPoint As Point2d, endPoint As Point2d)
            StartSketchPoint = New SketchPoint(startPoint)
            EndSketchPoint = New SketchPoint(endPoint)
        End Sub
        Public ReadOnly Property StartSketchPoint As SketchPoint
        Public ReadOnly Property EndSketchPoint As SketchPoint
    End Class

    Public Class SketchPoint
        Private ReadOnly _at As Point2d
        Public Sub New(at As Point2d)
            _at = at
        End Sub
        ''' <summary>A copy on each call, so moving it leaves the sketch as it is.</summary>
        Public ReadOnly Property Geometry As Point2d
            Get
                Return New Point2d(_at.X, _at.Y)
            End Get
        End Property
    End Class

End Namespace
