' Stand-in for the AutoCAD .NET API: DatabaseServices extents (Extents3d, Extents2d), min/max boxes.
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.DatabaseServices

    ''' <summary>
    ''' Axis-aligned min/max boxes: Extents3d grows through AddPoint, and TransformBy rebuilds the
    ''' box from its eight transformed corners.
    ''' </summary>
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

    ''' <summary>
    ''' Only the constructors and the two corner properties exist in this stub, unlike the AutoCAD
    ''' Extents2d, which also offers AddPoint and AddExtents.
    ''' </summary>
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

End Namespace
