' Stand-in for the AutoCAD .NET API: Geometry collections and bounding boxes (Point3dCollection, DoubleCollection,
' Extents3d, BoundBlock3d, ...), plain lists and min/max arithmetic.
Namespace Autodesk.AutoCAD.Geometry

    Public Class GeCollection(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)
        Implements IDisposable
        ''' <summary>
        ''' Dispose does nothing in this stub. In AutoCAD these collections wrap native memory, and
        ''' Dispose releases it.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
        Public Sub New()
        End Sub
        Public Sub New(items As IEnumerable(Of T))
            For Each i In items
                Add(i)
            Next
        End Sub
        Public Sub AddRange(items As IEnumerable(Of T))
            For Each i In items
                Add(i)
            Next
        End Sub
        Public Function ToArray() As T()
            Return Me.Items.ToArray()
        End Function
        Public Sub CopyTo(arr As Array, index As Integer)
            For i = 0 To Count - 1
                arr.SetValue(Me(i), index + i)
            Next
        End Sub
        Public Function IndexOfItem(v As T) As Integer
            Return IndexOf(v)
        End Function
        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Count = 0
            End Get
        End Property
    End Class

    Public Class Point3dCollection
        Inherits GeCollection(Of Point3d)
        Public Sub New()
        End Sub
        Public Sub New(pts As IEnumerable(Of Point3d))
            MyBase.New(pts)
        End Sub
    End Class
    Public Class Point2dCollection
        Inherits GeCollection(Of Point2d)
        Public Sub New()
        End Sub
        Public Sub New(pts As IEnumerable(Of Point2d))
            MyBase.New(pts)
        End Sub
    End Class
    Public Class Vector3dCollection
        Inherits GeCollection(Of Vector3d)
        Public Sub New()
        End Sub
        Public Sub New(v As IEnumerable(Of Vector3d))
            MyBase.New(v)
        End Sub
    End Class
    Public Class Vector2dCollection
        Inherits GeCollection(Of Vector2d)
    End Class
    Public Class DoubleCollection
        Inherits GeCollection(Of Double)
        Public Sub New()
        End Sub
        Public Sub New(v As IEnumerable(Of Double))
            MyBase.New(v)
        End Sub
        Public Sub New(capacity As Integer)
        End Sub
    End Class
    Public Class IntegerCollection
        Inherits GeCollection(Of Integer)
        Public Sub New()
        End Sub
        Public Sub New(v As IEnumerable(Of Integer))
            MyBase.New(v)
        End Sub
    End Class
    Public Class Curve3dCollection
        Inherits GeCollection(Of Curve3d)
    End Class
    Public Class Curve2dCollection
        Inherits GeCollection(Of Curve2d)
    End Class
    Public Class KnotCollection
        Inherits GeCollection(Of Double)
        Public Sub New()
        End Sub
        Public Sub New(v As IEnumerable(Of Double))
            MyBase.New(v)
        End Sub
    End Class

    Public Class PointEntity3d
        Inherits Entity3d
        Public Sub New(p As Point3d)
            Point3d = p
        End Sub
        Public Property Point3d As Point3d
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            Point3d = Point3d.TransformBy(m)
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New PointEntity3d(Point3d)
        End Function
    End Class

    Public Class BoundBlock3d
        Inherits Entity3d
        Private _min, _max As Point3d
        Public Sub New()
        End Sub
        Public Sub New(p1 As Point3d, p2 As Point3d)
            [Set](p1, p2)
        End Sub
        Public Function [Set](p1 As Point3d, p2 As Point3d) As BoundBlock3d
            _min = New Point3d(Math.Min(p1.X, p2.X), Math.Min(p1.Y, p2.Y), Math.Min(p1.Z, p2.Z))
            _max = New Point3d(Math.Max(p1.X, p2.X), Math.Max(p1.Y, p2.Y), Math.Max(p1.Z, p2.Z))
            Return Me
        End Function
        Public ReadOnly Property BasePoint As Point3d
            Get
                Return _min
            End Get
        End Property
        Public ReadOnly Property Direction1 As Vector3d
            Get
                Return New Vector3d(_max.X - _min.X, 0, 0)
            End Get
        End Property
        Public ReadOnly Property Direction2 As Vector3d
            Get
                Return New Vector3d(0, _max.Y - _min.Y, 0)
            End Get
        End Property
        Public ReadOnly Property Direction3 As Vector3d
            Get
                Return New Vector3d(0, 0, _max.Z - _min.Z)
            End Get
        End Property
        Public ReadOnly Property IsBox As Boolean
            Get
                Return True
            End Get
        End Property
        Public Function GetMinimumPoint() As Point3d
            Return _min
        End Function
        Public Function GetMaximumPoint() As Point3d
            Return _max
        End Function
        Public Function Extend(p As Point3d) As BoundBlock3d
            Return [Set](New Point3d(Math.Min(_min.X, p.X), Math.Min(_min.Y, p.Y), Math.Min(_min.Z, p.Z)),
                         New Point3d(Math.Max(_max.X, p.X), Math.Max(_max.Y, p.Y), Math.Max(_max.Z, p.Z)))
        End Function
        Public Function Contains(p As Point3d) As Boolean
            Return p.X >= _min.X - 0.000001 AndAlso p.X <= _max.X + 0.000001 AndAlso p.Y >= _min.Y - 0.000001 AndAlso p.Y <= _max.Y + 0.000001 AndAlso p.Z >= _min.Z - 0.000001 AndAlso p.Z <= _max.Z + 0.000001
        End Function
        Public Function IsDisjoint(b As BoundBlock3d) As Boolean
            Return b._min.X > _max.X OrElse b._max.X < _min.X OrElse b._min.Y > _max.Y OrElse b._max.Y < _min.Y OrElse b._min.Z > _max.Z OrElse b._max.Z < _min.Z
        End Function
        ''' <summary>
        ''' The eight transformed corners are refitted into an axis-aligned box, so here the block
        ''' always stays a box and IsBox is fixed at True. AutoCAD's BoundBlock3d can also hold a
        ''' parallelepiped, and IsBox then returns False.
        ''' </summary>
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            Dim pts As New List(Of Point3d)
            For Each x In {_min.X, _max.X}
                For Each y In {_min.Y, _max.Y}
                    For Each z In {_min.Z, _max.Z}
                        pts.Add(New Point3d(x, y, z).TransformBy(m))
                    Next
                Next
            Next
            [Set](pts(0), pts(0))
            For Each p In pts
                Extend(p)
            Next
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New BoundBlock3d(_min, _max)
        End Function
    End Class

End Namespace
