' Stand-in for the AutoCAD .NET API: BoundaryRepresentation (Brep, Face, BoundaryLoop, Edge, Vertex, Complex, Shell)
' derived from a Solid3d's lumps: for each prism a bottom and a top face (outer loop exterior, holes interior) and one
' side face per profile segment (planes for lines, cylinders for arcs; a full circle gives one cylinder with two
' winding loops). Face surfaces, areas, edge curves and vertices are computed from the lump geometry.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Surface = Autodesk.AutoCAD.Geometry.Surface

Namespace Autodesk.AutoCAD.BoundaryRepresentation

    ''' <summary>
    ''' Builds a face, loop, edge and vertex graph from a Solid3d's lumps or from a Region, and
    ''' serves it through the read-only collection classes. The constructor chooses BuildSolid or
    ''' BuildRegion. For solids, lumps that share a frame are grouped. Lumps stacked on overlapping
    ''' profiles share one Complex and Shell. Vertices and edges are found again through keys of
    ''' rounded coordinates, so neighbouring faces and loops hold the same Edge and Vertex objects.
    ''' Each entity keeps links back to its Brep, face, loops and edges, which the Loops, Edges and
    ''' Shell properties walk. Every collection is a new snapshot of the internal list it wraps.
    ''' </summary>
    Public Enum LoopType
        LoopUnclassified = 0
        LoopExterior = 1
        LoopInterior = 2
        LoopWinding = 3
    End Enum
    Public Enum PointContainment
        Inside = 0
        Outside = 1
        OnBoundary = 2
    End Enum
    Public Enum ErrorStatus
        OK = 0
        NotImplementedYet = 3001
        InvalidInput = 3003
        WrongObjectType = 3011
        UnsuitableGeometry = 3013
        MissingGeometry = 3014
        NullObjectId = 3006
    End Enum

    Public Class Exception
        Inherits System.Exception
        Public Sub New(status As ErrorStatus)
            MyBase.New(status.ToString())
            ErrorStatus = status
        End Sub
        Public ReadOnly Property ErrorStatus As ErrorStatus
    End Class

    Public Class BrepCollection(Of T)
        Implements IEnumerable(Of T)
        Friend ReadOnly Items As List(Of T)
        Friend Sub New(items As IEnumerable(Of T))
            Me.Items = items.ToList()
        End Sub
        Default Public ReadOnly Property Item(i As Integer) As T
            Get
                Return Items(i)
            End Get
        End Property
        Private Function GetEnumerator2() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return Items.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class
    Public Class BrepEnumerator(Of T)
        Implements IEnumerator(Of T)
        Private ReadOnly _items As List(Of T)
        Private _i As Integer = -1
        Friend Sub New(items As List(Of T))
            _items = items
        End Sub
        Public ReadOnly Property Current As T Implements IEnumerator(Of T).Current
            Get
                Return _items(_i)
            End Get
        End Property
        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            _i += 1
            Return _i < _items.Count
        End Function
        Public Sub Reset() Implements IEnumerator.Reset
            _i = -1
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
    Public Class BrepFaceEnumerator
        Inherits BrepEnumerator(Of Face)
        Friend Sub New(items As List(Of Face))
            MyBase.New(items)
        End Sub
    End Class
    Public Class BrepFaceCollection
        Inherits BrepCollection(Of Face)
        Friend Sub New(i As IEnumerable(Of Face))
            MyBase.New(i)
        End Sub
        Public Function GetEnumerator() As Brep.BrepFaceEnumerator
            Return New Brep.BrepFaceEnumerator(Items)
        End Function
    End Class
    Public Class BrepEdgeEnumerator
        Inherits BrepEnumerator(Of Edge)
        Friend Sub New(items As List(Of Edge))
            MyBase.New(items)
        End Sub
    End Class
    Public Class BrepEdgeCollection
        Inherits BrepCollection(Of Edge)
        Friend Sub New(i As IEnumerable(Of Edge))
            MyBase.New(i)
        End Sub
        Public Function GetEnumerator() As BrepEdgeEnumerator
            Return New BrepEdgeEnumerator(Items)
        End Function
    End Class
    Public Class BrepVertexEnumerator
        Inherits BrepEnumerator(Of Vertex)
        Friend Sub New(items As List(Of Vertex))
            MyBase.New(items)
        End Sub
    End Class
    Public Class BrepVertexCollection
        Inherits BrepCollection(Of Vertex)
        Friend Sub New(i As IEnumerable(Of Vertex))
            MyBase.New(i)
        End Sub
        Public Function GetEnumerator() As BrepVertexEnumerator
            Return New BrepVertexEnumerator(Items)
        End Function
    End Class
    Public Class BrepComplexEnumerator
        Inherits BrepEnumerator(Of Complex)
        Friend Sub New(items As List(Of Complex))
            MyBase.New(items)
        End Sub
    End Class
    Public Class BrepComplexCollection
        Inherits BrepCollection(Of Complex)
        Friend Sub New(i As IEnumerable(Of Complex))
            MyBase.New(i)
        End Sub
        Public Function GetEnumerator() As BrepComplexEnumerator
            Return New BrepComplexEnumerator(Items)
        End Function
    End Class
    Public Class BrepShellEnumerator
        Inherits BrepEnumerator(Of Shell)
        Friend Sub New(items As List(Of Shell))
            MyBase.New(items)
        End Sub
    End Class
    Public Class BrepShellCollection
        Inherits BrepCollection(Of Shell)
        Friend Sub New(i As IEnumerable(Of Shell))
            MyBase.New(i)
        End Sub
        Public Function GetEnumerator() As BrepShellEnumerator
            Return New BrepShellEnumerator(Items)
        End Function
    End Class
    Public Class ComplexShellEnumerator
        Inherits BrepEnumerator(Of Shell)
        Friend Sub New(items As List(Of Shell))
            MyBase.New(items)
        End Sub
    End Class
    Public Class ComplexShellCollection
        Inherits BrepCollection(Of Shell)
        Friend Sub New(i As IEnumerable(Of Shell))
            MyBase.New(i)
        End Sub
        Public Function GetEnumerator() As ComplexShellEnumerator
            Return New ComplexShellEnumerator(Items)
        End Function
    End Class
    Public Class ShellFaceEnumerator
        Inherits BrepEnumerator(Of Face)
        Friend Sub New(items As List(Of Face))
            MyBase.New(items)
        End Sub
    End Class
    Public Class ShellFaceCollection
        Inherits BrepCollection(Of Face)
        Friend Sub New(i As IEnumerable(Of Face))
            MyBase.New(i)
        End Sub
        Public Function GetEnumerator() As ShellFaceEnumerator
            Return New ShellFaceEnumerator(Items)
        End Function
    End Class
    Public Class FaceLoopEnumerator
        Inherits BrepEnumerator(Of BoundaryLoop)
        Friend Sub New(items As List(Of BoundaryLoop))
            MyBase.New(items)
        End Sub
    End Class
    Public Class FaceLoopCollection
        Inherits BrepCollection(Of BoundaryLoop)
        Friend Sub New(i As IEnumerable(Of BoundaryLoop))
            MyBase.New(i)
        End Sub
        Public Function GetEnumerator() As FaceLoopEnumerator
            Return New FaceLoopEnumerator(Items)
        End Function
    End Class
    Public Class LoopEdgeEnumerator
        Inherits BrepEnumerator(Of Edge)
        Friend Sub New(items As List(Of Edge))
            MyBase.New(items)
        End Sub
    End Class
    Public Class LoopEdgeCollection
        Inherits BrepCollection(Of Edge)
        Friend Sub New(i As IEnumerable(Of Edge))
            MyBase.New(i)
        End Sub
        Public Function GetEnumerator() As LoopEdgeEnumerator
            Return New LoopEdgeEnumerator(Items)
        End Function
    End Class
    Public Class LoopVertexEnumerator
        Inherits BrepEnumerator(Of Vertex)
        Friend Sub New(items As List(Of Vertex))
            MyBase.New(items)
        End Sub
    End Class
    Public Class LoopVertexCollection
        Inherits BrepCollection(Of Vertex)
        Friend Sub New(i As IEnumerable(Of Vertex))
            MyBase.New(i)
        End Sub
        Public Function GetEnumerator() As LoopVertexEnumerator
            Return New LoopVertexEnumerator(Items)
        End Function
    End Class
    Public Class EdgeLoopEnumerator
        Inherits BrepEnumerator(Of BoundaryLoop)
        Friend Sub New(items As List(Of BoundaryLoop))
            MyBase.New(items)
        End Sub
    End Class
    Public Class EdgeLoopCollection
        Inherits BrepCollection(Of BoundaryLoop)
        Friend Sub New(i As IEnumerable(Of BoundaryLoop))
            MyBase.New(i)
        End Sub
        Public Function GetEnumerator() As EdgeLoopEnumerator
            Return New EdgeLoopEnumerator(Items)
        End Function
    End Class
    Public Class VertexEdgeEnumerator
        Inherits BrepEnumerator(Of Edge)
        Friend Sub New(items As List(Of Edge))
            MyBase.New(items)
        End Sub
    End Class
    Public Class VertexEdgeCollection
        Inherits BrepCollection(Of Edge)
        Friend Sub New(i As IEnumerable(Of Edge))
            MyBase.New(i)
        End Sub
        Public Function GetEnumerator() As VertexEdgeEnumerator
            Return New VertexEdgeEnumerator(Items)
        End Function
    End Class
    Public Class VertexLoopEnumerator
        Inherits BrepEnumerator(Of BoundaryLoop)
        Friend Sub New(items As List(Of BoundaryLoop))
            MyBase.New(items)
        End Sub
    End Class
    Public Class VertexLoopCollection
        Inherits BrepCollection(Of BoundaryLoop)
        Friend Sub New(i As IEnumerable(Of BoundaryLoop))
            MyBase.New(i)
        End Sub
        Public Function GetEnumerator() As VertexLoopEnumerator
            Return New VertexLoopEnumerator(Items)
        End Function
    End Class

    Public MustInherit Class BrepEntity
        Implements IDisposable
        Friend _brep As Brep
        Friend Index As Integer
        Public ReadOnly Property Brep As Brep
            Get
                Return _brep
            End Get
        End Property
        Public MustOverride ReadOnly Property BoundBlock As BoundBlock3d
        Public Overridable ReadOnly Property SubentityPath As FullSubentityPath
            Get
                Dim ids = If(_brep Is Nothing OrElse _brep.Solid Is Nothing OrElse _brep.Solid.ObjectId.IsNull, New ObjectId() {}, {_brep.Solid.ObjectId})
                Return New FullSubentityPath(ids, New SubentityId(SubType, Index))
            End Get
        End Property
        Friend MustOverride ReadOnly Property SubType As SubentityType
        Public Function IsEqualTo(other As BrepEntity) As Boolean
            Return other Is Me OrElse (other IsNot Nothing AndAlso other.GetType() Is Me.GetType() AndAlso other.Index = Index AndAlso other._brep Is _brep)
        End Function
        Public ReadOnly Property IsNull As Boolean
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' In this stub Dispose does nothing and IsDisposed below always stays False, even after
        ''' Dispose.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
        Public ReadOnly Property IsDisposed As Boolean
            Get
                Return False
            End Get
        End Property
        Friend Shared Function Box(pts As IEnumerable(Of Point3d)) As BoundBlock3d
            Dim b As BoundBlock3d = Nothing
            For Each p In pts
                If b Is Nothing Then b = New BoundBlock3d(p, p) Else b.Extend(p)
            Next
            Return If(b, New BoundBlock3d(Point3d.Origin, Point3d.Origin))
        End Function
    End Class

    Public Class Vertex
        Inherits BrepEntity
        Friend _p As Point3d
        Friend ReadOnly EdgeList As New List(Of Edge)
        Public ReadOnly Property Point As Point3d
            Get
                Return _p
            End Get
        End Property
        Public ReadOnly Property Edges As VertexEdgeCollection
            Get
                Return New VertexEdgeCollection(EdgeList)
            End Get
        End Property
        Public ReadOnly Property Loops As VertexLoopCollection
            Get
                Return New VertexLoopCollection(EdgeList.SelectMany(Function(e) e.LoopList).Distinct())
            End Get
        End Property
        Public Overrides ReadOnly Property BoundBlock As BoundBlock3d
            Get
                Return New BoundBlock3d(_p, _p)
            End Get
        End Property
        Friend Overrides ReadOnly Property SubType As SubentityType
            Get
                Return SubentityType.Vertex
            End Get
        End Property
    End Class

    Public Class Edge
        Inherits BrepEntity
        Friend _curve As Curve3d
        Friend _v1, _v2 As Vertex
        Friend ReadOnly LoopList As New List(Of BoundaryLoop)
        Public ReadOnly Property Vertex1 As Vertex
            Get
                Return _v1
            End Get
        End Property
        Public ReadOnly Property Vertex2 As Vertex
            Get
                Return _v2
            End Get
        End Property
        ''' <summary>The edge's geometry as an ExternalCurve3d around a LineSegment3d or CircularArc3d.</summary>
        Public ReadOnly Property Curve As Curve3d
            Get
                Return New ExternalCurve3d(DirectCast(_curve.Clone(), Curve3d))
            End Get
        End Property
        Public Function GetCurveAsNurb() As NurbCurve3d
            Return New NurbCurve3d(DirectCast(_curve.Clone(), Curve3d))
        End Function
        ''' <summary>
        ''' This is fixed at True in this stub. The real API can report False when an edge runs
        ''' against the direction of its curve. Here Curve and GetCurveAsNurb always return the
        ''' curve in its stored direction.
        ''' </summary>
        Public ReadOnly Property IsOrientToCurve As Boolean
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property Loops As EdgeLoopCollection
            Get
                Return New EdgeLoopCollection(LoopList)
            End Get
        End Property
        Public Function GetPerimeterLength() As Double
            Dim iv = _curve.GetInterval()
            Return _curve.GetLength(iv.LowerBound, iv.UpperBound)
        End Function
        Public Function GetPerimeterLength(fromParam As Double, toParam As Double) As Double
            Return _curve.GetLength(fromParam, toParam)
        End Function
        Public Overrides ReadOnly Property BoundBlock As BoundBlock3d
            Get
                Return Box(_curve.SamplePts(73))
            End Get
        End Property
        Friend Overrides ReadOnly Property SubType As SubentityType
            Get
                Return SubentityType.Edge
            End Get
        End Property
    End Class

    Public Class BoundaryLoop
        Inherits BrepEntity
        Friend _face As Face
        Friend _type As LoopType
        Friend ReadOnly EdgeList As New List(Of Edge)
        Friend ReadOnly VertexList As New List(Of Vertex)
        Public ReadOnly Property LoopType As LoopType
            Get
                Return _type
            End Get
        End Property
        Public ReadOnly Property Face As Face
            Get
                Return _face
            End Get
        End Property
        Public ReadOnly Property Edges As LoopEdgeCollection
            Get
                Return New LoopEdgeCollection(EdgeList)
            End Get
        End Property
        Public ReadOnly Property Vertices As LoopVertexCollection
            Get
                Return New LoopVertexCollection(VertexList)
            End Get
        End Property
        Public Function GetPerimeterLength() As Double
            Return EdgeList.Sum(Function(e) e.GetPerimeterLength())
        End Function
        ''' <summary>The loop's edges in order, starting from the given one.</summary>
        Public Function GetEdgesStartingFrom(start As Edge) As LoopEdgeCollection
            Dim i = EdgeList.IndexOf(start)
            If i < 0 Then i = 0
            Return New LoopEdgeCollection(EdgeList.Skip(i).Concat(EdgeList.Take(i)))
        End Function
        Public Overrides ReadOnly Property BoundBlock As BoundBlock3d
            Get
                Return Box(EdgeList.SelectMany(Function(e) e._curve.SamplePts(73)))
            End Get
        End Property
        Friend Overrides ReadOnly Property SubType As SubentityType
            Get
                Return SubentityType.Null
            End Get
        End Property
    End Class

    Public Class Face
        Inherits BrepEntity
        Friend _surface As Surface
        Friend _orient As Boolean = True
        Friend ReadOnly LoopList As New List(Of BoundaryLoop)
        Friend _area As Double
        Friend _shell As Shell
        ' kept to turn a flat face back into a region
        Friend _lump As Lump
        Friend _kind As Integer   ' 0 bottom, 1 top, 2 side
        Public ReadOnly Property Loops As FaceLoopCollection
            Get
                Return New FaceLoopCollection(LoopList)
            End Get
        End Property
        ''' <summary>True when the surface normal points out of the solid.</summary>
        Public ReadOnly Property IsOrientToSurface As Boolean
            Get
                Return _orient
            End Get
        End Property
        Public ReadOnly Property Surface As Surface
            Get
                Return New ExternalBoundedSurface(DirectCast(_surface.Clone(), Surface), Envelope())
            End Get
        End Property
        Public Function GetSurfaceAsNurb() As NurbSurface
            Return New NurbSurface(DirectCast(_surface.Clone(), Surface), Envelope())
        End Function
        Private Function Envelope() As Interval()
            Dim uv = LoopList.SelectMany(Function(l) l.EdgeList).SelectMany(Function(e) e._curve.SamplePts(33)).Select(Function(p) _surface.GetParameterOf(p)).ToList()
            If uv.Count = 0 Then Return _surface.GetEnvelope()
            Return {New Interval(uv.Min(Function(p) p.X), uv.Max(Function(p) p.X), 0.000000001), New Interval(uv.Min(Function(p) p.Y), uv.Max(Function(p) p.Y), 0.000000001)}
        End Function
        Public Function GetArea() As Double
            Return _area
        End Function
        ''' <summary>
        ''' In this stub the tolerance is ignored and the stored area is returned as it is.
        ''' </summary>
        Public Function GetArea(tol As Double) As Double
            Return _area
        End Function
        ''' <summary>
        ''' In this stub the tolerance is ignored and tolAchieved is always set to 0 rather than to
        ''' a tolerance that was reached.
        ''' </summary>
        Public Function GetArea(tol As Double, ByRef tolAchieved As Double) As Double
            tolAchieved = 0
            Return _area
        End Function
        Public Function GetSurfaceArea() As Double
            Return _area
        End Function
        ''' <summary>
        ''' As with GetArea, this stub ignores the tolerance and reports a tolAchieved of 0.
        ''' </summary>
        Public Function GetSurfaceArea(tol As Double, ByRef tolAchieved As Double) As Double
            tolAchieved = 0
            Return _area
        End Function
        Public ReadOnly Property Area As Double
            Get
                Return _area
            End Get
        End Property
        Public Function GetPerimeterLength() As Double
            Return LoopList.SelectMany(Function(l) l.EdgeList).Sum(Function(e) e.GetPerimeterLength())
        End Function
        Public ReadOnly Property Shell As Shell
            Get
                Return _shell
            End Get
        End Property
        Public Overrides ReadOnly Property BoundBlock As BoundBlock3d
            Get
                Return Box(LoopList.SelectMany(Function(l) l.EdgeList).SelectMany(Function(e) e._curve.SamplePts(73)))
            End Get
        End Property
        Friend Overrides ReadOnly Property SubType As SubentityType
            Get
                Return SubentityType.Face
            End Get
        End Property
        ''' <summary>The outward normal at a point of the face.</summary>
        Friend Function OutwardNormal(p As Point3d) As Vector3d
            Dim n = _surface.NormalAt(_surface.GetParameterOf(p))
            Return If(_orient, n, n.Negate())
        End Function
        ''' <summary>
        ''' This stub only tests whether the point lies on the face's unbounded surface. It never
        ''' reports Inside, and it calls any point on that surface OnBoundary, even one outside the
        ''' face's loops. The real API classifies the point against the bounded face.
        ''' </summary>
        Public Function GetPointContainment(p As Point3d, ByRef containment As PointContainment) As BrepEntity
            containment = If(_surface.IsOn(p), PointContainment.OnBoundary, PointContainment.Outside)
            Return Me
        End Function
        Friend Function ToRegion() As Region
            If _lump Is Nothing Then Return Nothing
            Dim l = _lump
            If _kind = 0 OrElse _kind = 1 Then
                Dim z = If(_kind = 0, l.Z0, l.Z1)
                Return New Region() With {.Frame = l.Frame * Matrix3d.Displacement(New Vector3d(0, 0, z)), .Outer = l.Outer.Clone(), .Holes = l.Holes.Select(Function(h) h.Clone()).ToList()}
            End If
            If TypeOf _surface Is Plane AndAlso LoopList.Count = 1 Then
                Dim pts = LoopList(0).VertexList.Select(Function(v) v.Point).ToList()
                If pts.Count < 3 Then Return Nothing
                Dim pl = New Plane(pts(0), OutwardNormal(pts(0)))
                Dim fr = Matrix3d.PlaneToWorld(pl)
                Dim inv = fr.Inverse()
                Dim lp As New ProfileLoop()
                For Each p In pts
                    Dim q = p.TransformBy(inv)
                    lp.Pts.Add(New Point2d(q.X, q.Y)) : lp.Bulges.Add(0)
                Next
                If lp.SignedArea < 0 Then lp.Reverse()
                Return New Region() With {.Frame = fr, .Outer = lp}
            End If
            Return Nothing
        End Function
    End Class

    Public Class Shell
        Inherits BrepEntity
        Friend ReadOnly FaceList As New List(Of Face)
        Friend _complex As Complex
        Public ReadOnly Property Faces As ShellFaceCollection
            Get
                Return New ShellFaceCollection(FaceList)
            End Get
        End Property
        Public ReadOnly Property Complex As Complex
            Get
                Return _complex
            End Get
        End Property
        ''' <summary>
        ''' This is fixed at ShellExterior in this stub, so no shell is ever classified as interior.
        ''' </summary>
        Public ReadOnly Property ShellType As ShellType
            Get
                Return ShellType.ShellExterior
            End Get
        End Property
        Public Overrides ReadOnly Property BoundBlock As BoundBlock3d
            Get
                Return Box(FaceList.SelectMany(Function(f) f.LoopList).SelectMany(Function(l) l.VertexList).Select(Function(v) v.Point))
            End Get
        End Property
        Friend Overrides ReadOnly Property SubType As SubentityType
            Get
                Return SubentityType.Null
            End Get
        End Property
    End Class
    Public Enum ShellType
        ShellUnclassified = 0
        ShellExterior = 1
        ShellInterior = 2
    End Enum

    Public Class Complex
        Inherits BrepEntity
        Friend ReadOnly ShellList As New List(Of Shell)
        Public ReadOnly Property Shells As ComplexShellCollection
            Get
                Return New ComplexShellCollection(ShellList)
            End Get
        End Property
        Public Overrides ReadOnly Property BoundBlock As BoundBlock3d
            Get
                Return Box(ShellList.SelectMany(Function(s) s.FaceList).SelectMany(Function(f) f.LoopList).SelectMany(Function(l) l.EdgeList).SelectMany(Function(e) e._curve.SamplePts(33)))
            End Get
        End Property
        Friend Overrides ReadOnly Property SubType As SubentityType
            Get
                Return SubentityType.Null
            End Get
        End Property
    End Class

    Public Class Brep
        Implements IDisposable
        ''' <summary>The face enumerator as the project names it (Brep.BrepFaceEnumerator).</summary>
        Public Class BrepFaceEnumerator
            Inherits BoundaryRepresentation.BrepFaceEnumerator
            Friend Sub New(items As List(Of Face))
                MyBase.New(items)
            End Sub
        End Class
        Friend ReadOnly Solid As Solid3d
        Private ReadOnly _faces As New List(Of Face)
        Private ReadOnly _edges As New List(Of Edge)
        Private ReadOnly _vertices As New List(Of Vertex)
        Private ReadOnly _complexes As New List(Of Complex)

        Public Sub New()
        End Sub
        Public Sub New(entity As Entity)
            Solid = TryCast(entity, Solid3d)
            If Solid Is Nothing Then
                Dim reg = TryCast(entity, Region)
                If reg IsNot Nothing AndAlso reg.Outer IsNot Nothing Then
                    BuildRegion(reg)
                    Return
                End If
                Throw New Exception(ErrorStatus.WrongObjectType)
            End If
            BuildSolid(Solid.Lumps)
        End Sub
        Public Sub New(path As FullSubentityPath)
            Me.New(DirectCast(path.ObjectIds(path.ObjectIds.Length - 1).GetObject(OpenMode.ForRead), Entity))
        End Sub
        Public Sub New(surface As Surface)
            Throw New Exception(ErrorStatus.NotImplementedYet)
        End Sub

        Public ReadOnly Property Faces As BrepFaceCollection
            Get
                Return New BrepFaceCollection(_faces)
            End Get
        End Property
        Public ReadOnly Property Edges As BrepEdgeCollection
            Get
                Return New BrepEdgeCollection(_edges)
            End Get
        End Property
        Public ReadOnly Property Vertices As BrepVertexCollection
            Get
                Return New BrepVertexCollection(_vertices)
            End Get
        End Property
        Public ReadOnly Property Complexes As BrepComplexCollection
            Get
                Return New BrepComplexCollection(_complexes)
            End Get
        End Property
        Public ReadOnly Property Shells As BrepShellCollection
            Get
                Return New BrepShellCollection(_complexes.SelectMany(Function(c) c.ShellList))
            End Get
        End Property
        Public ReadOnly Property BoundBlock As BoundBlock3d
            Get
                Return BrepEntity.Box(_edges.SelectMany(Function(e) e._curve.SamplePts(73)))
            End Get
        End Property
        Public ReadOnly Property IsNull As Boolean
            Get
                Return _faces.Count = 0
            End Get
        End Property
        Public ReadOnly Property SubentityPath As FullSubentityPath
            Get
                Return New FullSubentityPath(If(Solid Is Nothing OrElse Solid.ObjectId.IsNull, New ObjectId() {}, {Solid.ObjectId}), SubentityId.Null)
            End Get
        End Property
        Public Function GetSurfaceArea() As Double
            Return _faces.Sum(Function(f) f._area)
        End Function
        ''' <summary>
        ''' This stub ignores the tolerance and always sets tolAchieved to 0.
        ''' </summary>
        Public Function GetSurfaceArea(tol As Double, ByRef tolAchieved As Double) As Double
            tolAchieved = 0
            Return GetSurfaceArea()
        End Function
        Public Function GetVolume() As Double
            Return If(Solid Is Nothing, 0, Solid.MassProperties.Volume)
        End Function
        Public Function GetPerimeterLength() As Double
            Return _edges.Sum(Function(e) e.GetPerimeterLength())
        End Function
        ''' <summary>
        ''' This stub calls a point on a face's surface OnBoundary whenever it lies within that
        ''' lump's height span. Contains returns before any profile test when closed is True, so the
        ''' profile is never checked. A point inside a lump returns Nothing, not an entity.
        ''' </summary>
        Public Function GetPointContainment(p As Point3d, ByRef containment As PointContainment) As BrepEntity
            containment = PointContainment.Outside
            If Solid Is Nothing Then Return Nothing
            For Each f In _faces
                If f._surface.IsOn(p) AndAlso f._lump IsNot Nothing Then
                    If Contains(f._lump, p, True) Then containment = PointContainment.OnBoundary : Return f
                End If
            Next
            For Each l In Solid.Lumps
                If Contains(l, p, False) Then containment = PointContainment.Inside : Return Nothing
            Next
            Return Nothing
        End Function
        Private Shared Function Contains(l As Lump, p As Point3d, closed As Boolean) As Boolean
            Dim q = p.TransformBy(l.Frame.Inverse())
            Dim tol = If(closed, 0.000001, -0.000001)
            If q.Z < l.Z0 - tol OrElse q.Z > l.Z1 + tol Then Return False
            Dim p2 = New Point2d(q.X, q.Y)
            If closed Then Return True
            Return l.Outer.Contains(p2) AndAlso Not l.Holes.Any(Function(h) h.Contains(p2))
        End Function
        ''' <summary>
        ''' As for the entities, this stub's Dispose does nothing and IsDisposed is always False.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
        Public ReadOnly Property IsDisposed As Boolean
            Get
                Return False
            End Get
        End Property

        ' ---------------- derivation ----------------
        Private Function NewVertex(p As Point3d) As Vertex
            Dim v = New Vertex() With {._p = p, ._brep = Me, .Index = _vertices.Count + 1}
            _vertices.Add(v)
            Return v
        End Function
        Private Function NewEdge(c As Curve3d, v1 As Vertex, v2 As Vertex) As Edge
            Dim e = New Edge() With {._curve = c, ._v1 = v1, ._v2 = v2, ._brep = Me, .Index = _edges.Count + 1}
            v1.EdgeList.Add(e)
            If v2 IsNot v1 Then v2.EdgeList.Add(e)
            _edges.Add(e)
            Return e
        End Function
        Private Function NewFace(s As Surface, orient As Boolean, shell As Shell, lump As Lump, kind As Integer) As Face
            Dim f = New Face() With {._surface = s, ._orient = orient, ._brep = Me, .Index = _faces.Count + 1, ._shell = shell, ._lump = lump, ._kind = kind}
            _faces.Add(f)
            shell.FaceList.Add(f)
            Return f
        End Function
        Private Shared Function AddLoop(f As Face, type As LoopType, edges As IEnumerable(Of Edge), verts As IEnumerable(Of Vertex)) As BoundaryLoop
            Dim bl = New BoundaryLoop() With {._face = f, ._type = type, ._brep = f._brep}
            bl.EdgeList.AddRange(edges) : bl.VertexList.AddRange(verts)
            For Each e In bl.EdgeList
                e.LoopList.Add(bl)
            Next
            f.LoopList.Add(bl)
            Return bl
        End Function

        Private Class LoopGeo
            Public Bottom As New List(Of Edge), Top As New List(Of Edge)
            Public VB As New List(Of Vertex), VT As New List(Of Vertex)
        End Class

        ' ---- shared vertices and edges of one derivation ----
        Private ReadOnly _vertexAt As New Dictionary(Of String, Vertex)
        Private ReadOnly _edgeAt As New Dictionary(Of String, Edge)
        Private _keyTol As Double = 0.000001
        Private Function Key(p As Point3d) As String
            Dim r = Function(x As Double) Math.Round(x / _keyTol).ToString(Globalization.CultureInfo.InvariantCulture)
            Return r(p.X) & "," & r(p.Y) & "," & r(p.Z)
        End Function
        Private Function VertexAt(p As Point3d) As Vertex
            Dim k = Key(p)
            Dim v As Vertex = Nothing
            If Not _vertexAt.TryGetValue(k, v) Then v = NewVertex(p) : _vertexAt(k) = v
            Return v
        End Function
        Private Function EdgeFor(c As Curve3d) As Edge
            Dim iv = c.GetInterval()
            Dim v1 = VertexAt(c.StartPoint), v2 = VertexAt(c.EndPoint)
            Dim km = Key(c.EvaluatePoint((iv.LowerBound + iv.UpperBound) / 2))
            Dim k1 = Key(v1.Point), k2 = Key(v2.Point)
            Dim k = If(String.CompareOrdinal(k1, k2) <= 0, k1 & "|" & k2, k2 & "|" & k1) & "|" & km
            Dim e As Edge = Nothing
            If Not _edgeAt.TryGetValue(k, e) Then e = NewEdge(c, v1, v2) : _edgeAt(k) = e
            Return e
        End Function

        ''' <summary>Lumps on one axis are derived together, in the first one's frame: side faces of the same profile
        ''' segment in stacked lumps join into one face, and at each height only the exposed parts of the lumps' ends
        ''' become faces.</summary>
        Private Sub BuildSolid(lumps As List(Of Lump))
            If lumps.Count = 0 Then Return
            Dim all = lumps.SelectMany(Function(l) l.WorldPoints()).ToList()
            Dim ex As New Extents3d()
            For Each p In all
                ex.AddPoint(p)
            Next
            _keyTol = Math.Max(0.000000001, ex.MinPoint.DistanceTo(ex.MaxPoint) * 0.0000000001)
            Dim groups As New List(Of List(Of Lump))
            For Each l In lumps
                Dim placed = False
                For Each g In groups
                    Dim inG = Solid3d.InFrameOf(g(0), l)
                    If inG IsNot Nothing Then g.Add(inG) : placed = True : Exit For
                Next
                If Not placed Then groups.Add(New List(Of Lump) From {l.Clone()})
            Next
            For Each g In groups
                BuildGroup(g)
            Next
        End Sub

        Private Sub BuildGroup(g As List(Of Lump))
            Dim l0 = g(0)
            Dim frame = l0.Frame
            Dim axisW = l0.Axis
            Dim axisN = axisW.GetNormal()
            Dim zScale = axisW.Length
            Dim mirror = frame.Determinant < 0
            Dim xyScale = Vector3d.XAxis.TransformBy(frame).CrossProduct(Vector3d.YAxis.TransformBy(frame)).Length
            Dim height0 = g.Max(Function(l) l.Z1) - g.Min(Function(l) l.Z0)
            Dim tz = Math.Max(0.000000001, height0 * 0.000000001)
            Dim W = Function(p As Point2d, z As Double) New Point3d(p.X, p.Y, z).TransformBy(frame)

            ' bodies: lumps joined when stacked on each other with overlapping profiles
            Dim comp = Enumerable.Range(0, g.Count).ToArray()
            Dim find As Func(Of Integer, Integer) = Nothing
            find = Function(i) If(comp(i) = i, i, find(comp(i)))
            For i = 0 To g.Count - 1
                For j = i + 1 To g.Count - 1
                    Dim a = g(i), b = g(j)
                    If Math.Abs(a.Z1 - b.Z0) < tz OrElse Math.Abs(b.Z1 - a.Z0) < tz Then
                        If ProfileBoolean.Combine(a.Outer, a.Holes, b.Outer, b.Holes, ProfileOp.Intersection).Count > 0 Then comp(find(i)) = find(j)
                    End If
                Next
            Next
            Dim shells As New Dictionary(Of Integer, Shell)
            Dim shellOf = Function(i As Integer) As Shell
                              Dim r = find(i)
                              Dim s As Shell = Nothing
                              If Not shells.TryGetValue(r, s) Then
                                  Dim cx = New Complex() With {._brep = Me, .Index = _complexes.Count + 1}
                                  _complexes.Add(cx)
                                  s = New Shell() With {._brep = Me, ._complex = cx}
                                  cx.ShellList.Add(s)
                                  shells(r) = s
                              End If
                              Return s
                          End Function

            ' curves of a profile segment at a height
            Dim segAt = Function(s As Seg2, z As Double) As Curve3d
                            Dim a = W(s.P0, z), b = W(s.P1, z)
                            If Not s.IsArc Then Return New LineSegment3d(a, b)
                            Dim c = W(s.Center, z)
                            Dim n = If((s.Sweep > 0) Xor mirror, axisN, axisN.Negate())
                            Return New CircularArc3d(c, n, c.GetVectorTo(a), c.DistanceTo(a), 0, Math.Abs(s.Sweep))
                        End Function
            Dim circleAt = Function(lp As ProfileLoop, z As Double, ccw As Boolean) As Curve3d
                               Dim c = W(lp.Center, z), s0 = W(New Point2d(lp.Center.X + lp.Radius, lp.Center.Y), z)
                               Dim n = If(ccw Xor mirror, axisN, axisN.Negate())
                               Return New CircularArc3d(c, n, c.GetVectorTo(s0), c.DistanceTo(s0), 0, 2 * Math.PI)
                           End Function
            Dim addLoopAt = Sub(f As Face, lp As ProfileLoop, z As Double, type As LoopType)
                                If lp.IsCircle Then
                                    Dim e = EdgeFor(circleAt(lp, z, lp Is Nothing OrElse type = LoopType.LoopExterior))
                                    AddLoop(f, type, {e}, {e.Vertex1})
                                    Return
                                End If
                                Dim es = ProfileBoolean.ToSegs(lp).Select(Function(s) EdgeFor(segAt(s, z))).ToList()
                                Dim vs = ProfileBoolean.ToSegs(lp).Select(Function(s) VertexAt(W(s.P0, z))).ToList()
                                AddLoop(f, type, es, vs)
                            End Sub

            ' ends: at each height the exposed part of the lumps ending there (up) or starting there (down)
            Dim levels As New List(Of Double)
            For Each l In g
                For Each z In {l.Z0, l.Z1}
                    If Not levels.Any(Function(x) Math.Abs(x - z) < tz) Then levels.Add(z)
                Next
            Next
            For Each z In levels.OrderBy(Function(x) x)
                For Each up In {False, True}
                    For i = 0 To g.Count - 1
                        Dim l = g(i)
                        If Math.Abs(If(up, l.Z1, l.Z0) - z) >= tz Then Continue For
                        Dim pieces = New List(Of Tuple(Of ProfileLoop, List(Of ProfileLoop))) From {Tuple.Create(l.Outer, l.Holes)}
                        For Each o In g
                            If o Is l OrElse Math.Abs(If(up, o.Z0, o.Z1) - z) >= tz Then Continue For
                            pieces = pieces.SelectMany(Function(pc) ProfileBoolean.Combine(pc.Item1, pc.Item2, o.Outer, o.Holes, ProfileOp.Difference)).ToList()
                        Next
                        For Each pc In pieces
                            Dim outward = If(up Xor mirror, axisN, axisN.Negate())
                            Dim f = NewFace(New Plane(W(Point2d.Origin, z), outward), True, shellOf(i), New Lump With {.Frame = frame, .Outer = pc.Item1, .Holes = pc.Item2, .Z0 = z, .Z1 = z}, If(up, 1, 0))
                            f._area = (Math.Abs(pc.Item1.SignedArea) - pc.Item2.Sum(Function(h) Math.Abs(h.SignedArea))) * xyScale
                            addLoopAt(f, pc.Item1, z, LoopType.LoopExterior)
                            For Each h In pc.Item2
                                addLoopAt(f, h, z, LoopType.LoopInterior)
                            Next
                        Next
                    Next
                Next
            Next

            ' sides: one face per profile segment, joined over stacked lumps
            Dim sides As New Dictionary(Of String, List(Of Tuple(Of Double, Double, Integer, Object, Boolean)))
            Dim order As New List(Of String)
            For i = 0 To g.Count - 1
                Dim l = g(i)
                Dim loops = New List(Of ProfileLoop) From {l.Outer}
                loops.AddRange(l.Holes)
                For li = 0 To loops.Count - 1
                    Dim lp = loops(li)
                    Dim items As New List(Of Object)
                    If lp.IsCircle Then
                        items.Add(lp)
                    Else
                        items.AddRange(ProfileBoolean.ToSegs(lp))
                    End If
                    For Each it In items
                        Dim k As String
                        If TypeOf it Is ProfileLoop Then
                            k = "C" & Key(W(lp.Center, 0)) & "|" & Math.Round(lp.Radius / _keyTol).ToString(Globalization.CultureInfo.InvariantCulture) & "|" & (li = 0).ToString()
                        Else
                            Dim s = DirectCast(it, Seg2)
                            k = "S" & Key(W(s.P0, 0)) & "|" & Key(W(s.P1, 0)) & "|" & Key(W(s.PointAt(0.5), 0))
                        End If
                        If Not sides.ContainsKey(k) Then sides(k) = New List(Of Tuple(Of Double, Double, Integer, Object, Boolean)) : order.Add(k)
                        sides(k).Add(Tuple.Create(l.Z0, l.Z1, i, it, li = 0))
                    Next
                Next
            Next
            For Each k In order
                Dim spans = sides(k).OrderBy(Function(t) t.Item1).ToList()
                Dim merged As New List(Of Tuple(Of Double, Double, Integer, Object, Boolean))
                For Each sp In spans
                    If merged.Count > 0 AndAlso Math.Abs(merged.Last().Item2 - sp.Item1) < tz Then
                        Dim m = merged.Last()
                        merged(merged.Count - 1) = Tuple.Create(m.Item1, sp.Item2, m.Item3, m.Item4, m.Item5)
                    Else
                        merged.Add(sp)
                    End If
                Next
                For Each sp In merged
                    Dim zb = sp.Item1, zt = sp.Item2
                    Dim hW = (zt - zb) * zScale
                    Dim src = g(sp.Item3)
                    If TypeOf sp.Item4 Is ProfileLoop Then
                        Dim lp = DirectCast(sp.Item4, ProfileLoop)
                        Dim isOuter = sp.Item5
                        Dim eb = EdgeFor(circleAt(lp, zb, isOuter)), et = EdgeFor(circleAt(lp, zt, isOuter))
                        Dim cB = W(lp.Center, zb)
                        Dim r = cB.DistanceTo(eb.Vertex1.Point)
                        Dim cyl = New Cylinder(r, cB, axisN, cB.GetVectorTo(eb.Vertex1.Point), New Interval(0, hW, 0.000000001), 0, 2 * Math.PI)
                        Dim fs = NewFace(cyl, isOuter, shellOf(sp.Item3), src, 2)
                        fs._area = 2 * Math.PI * r * hW
                        AddLoop(fs, LoopType.LoopWinding, {eb}, {eb.Vertex1})
                        AddLoop(fs, LoopType.LoopWinding, {et}, {et.Vertex1})
                    Else
                        Dim s = DirectCast(sp.Item4, Seg2)
                        Dim curB = segAt(s, zb), curT = segAt(s, zt)
                        Dim eB = EdgeFor(curB), eT = EdgeFor(curT)
                        Dim vS = EdgeFor(New LineSegment3d(W(s.P0, zb), W(s.P0, zt))), vE = EdgeFor(New LineSegment3d(W(s.P1, zb), W(s.P1, zt)))
                        Dim surf As Surface, orient As Boolean, area As Double
                        If Not s.IsArc Then
                            Dim d = W(s.P0, zb).GetVectorTo(W(s.P1, zb))
                            Dim outward = d.CrossProduct(axisN).GetNormal()
                            If mirror Then outward = outward.Negate()
                            surf = New Plane(W(s.P0, zb), outward) : orient = True
                            area = d.Length * hW
                        Else
                            Dim aB = W(s.Center, zb)
                            Dim r = aB.DistanceTo(W(s.P0, zb))
                            Dim refV = aB.GetVectorTo(If(s.Sweep > 0, W(s.P0, zb), W(s.P1, zb)))
                            surf = New Cylinder(r, aB, axisN, refV, New Interval(0, hW, 0.000000001), 0, Math.Abs(s.Sweep))
                            orient = s.Sweep > 0
                            area = r * Math.Abs(s.Sweep) * hW
                        End If
                        Dim fs = NewFace(surf, orient, shellOf(sp.Item3), src, 2)
                        fs._area = area
                        AddLoop(fs, LoopType.LoopExterior, {eB, vE, eT, vS}, {VertexAt(W(s.P0, zb)), VertexAt(W(s.P1, zb)), VertexAt(W(s.P1, zt)), VertexAt(W(s.P0, zt))})
                    End If
                Next
            Next
        End Sub

        Private Sub BuildRegion(reg As Region)
            Dim l = New Lump With {.Frame = reg.Frame, .Outer = reg.Outer, .Holes = reg.Holes, .Z0 = 0, .Z1 = 0}
            Dim cx = New Complex() With {._brep = Me, .Index = 1}
            _complexes.Add(cx)
            Dim sh = New Shell() With {._brep = Me, ._complex = cx}
            cx.ShellList.Add(sh)
            Dim f = NewFace(New Plane(l.ToWorld(Point2d.Origin, 0), reg.Normal), True, sh, l, 1)
            f._area = reg.Area
            For Each lp In {reg.Outer}.Concat(reg.Holes)
                Dim c = Region.LoopToCurve(lp, reg.Frame, 0)
                Dim segs = c.GeSegments()
                Dim vs = segs.Select(Function(s) NewVertex(s.StartPoint)).ToList()
                Dim es As New List(Of Edge)
                For i = 0 To segs.Count - 1
                    es.Add(NewEdge(segs(i), vs(i), vs((i + 1) Mod vs.Count)))
                Next
                AddLoop(f, If(lp Is reg.Outer, LoopType.LoopExterior, LoopType.LoopInterior), es, vs)
            Next
        End Sub
    End Class

End Namespace
