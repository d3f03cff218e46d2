' Stand-in for the AutoCAD .NET API: Geometry collections and bounding boxes (Point3dCollection, DoubleCollection,
' Extents3d, BoundBlock3d, ...), plain lists and min/max arithmetic.
Namespace Autodesk.AutoCAD.Geometry

    Public Class GeCollection(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)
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

    Public Structure Extents3d
        Private _min, _max As Point3d
        Private _set As Boolean
        Public Sub New(min As Point3d, max As Point3d)
            _min = min : _max = max : _set = True
        End Sub
        Public ReadOnly Property MinPoint As Point3d
            Get
                Return _min
            End Get
        End Property
        Public ReadOnly Property MaxPoint As Point3d
            Get
                Return _max
            End Get
        End Property
        Public Sub AddPoint(p As Point3d)
            If Not _set Then
                _min = p : _max = p : _set = True
            Else
                _min = New Point3d(Math.Min(_min.X, p.X), Math.Min(_min.Y, p.Y), Math.Min(_min.Z, p.Z))
                _max = New Point3d(Math.Max(_max.X, p.X), Math.Max(_max.Y, p.Y), Math.Max(_max.Z, p.Z))
            End If
        End Sub
        Public Sub AddExtents(e As Extents3d)
            AddPoint(e.MinPoint) : AddPoint(e.MaxPoint)
        End Sub
        Public Sub [Set](min As Point3d, max As Point3d)
            _min = min : _max = max : _set = True
        End Sub
        Public Sub TransformBy(m As Matrix3d)
            Dim pts As New List(Of Point3d)
            For Each x In {_min.X, _max.X}
                For Each y In {_min.Y, _max.Y}
                    For Each z In {_min.Z, _max.Z}
                        pts.Add(New Point3d(x, y, z).TransformBy(m))
                    Next
                Next
            Next
            _set = False
            For Each p In pts
                AddPoint(p)
            Next
        End Sub
        Public Sub ExpandBy(v As Vector3d)
            AddPoint(_min + v) : AddPoint(_max + v)
        End Sub
        Public Function IsEqualTo(e As Extents3d) As Boolean
            Return _min.IsEqualTo(e._min) AndAlso _max.IsEqualTo(e._max)
        End Function
        Public Function IsEqualTo(e As Extents3d, tol As Tolerance) As Boolean
            Return _min.IsEqualTo(e._min, tol) AndAlso _max.IsEqualTo(e._max, tol)
        End Function
        Public Overrides Function ToString() As String
            Return "(" & _min.ToString() & "," & _max.ToString() & ")"
        End Function
    End Structure

    Public Structure Extents2d
        Public Sub New(min As Point2d, max As Point2d)
            MinPoint = min : MaxPoint = max
        End Sub
        Public Sub New(minX As Double, minY As Double, maxX As Double, maxY As Double)
            Me.New(New Point2d(minX, minY), New Point2d(maxX, maxY))
        End Sub
        Public ReadOnly Property MinPoint As Point2d
        Public ReadOnly Property MaxPoint As Point2d
    End Structure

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
        Public Overrides Function TransformBy(m As Matrix3d) As Entity3d
            Dim e = New Extents3d(_min, _max)
            e.TransformBy(m)
            [Set](e.MinPoint, e.MaxPoint)
            Return Me
        End Function
        Public Overrides Function Clone() As Object
            Return New BoundBlock3d(_min, _max)
        End Function
    End Class

End Namespace
