' Stand-in for the AutoCAD .NET API: BoundaryRepresentation (Brep, Face, BoundaryLoop, Edge, Vertex, Complex, Shell)
' derived from a Solid3d's lumps: for each prism a bottom and a top face (outer loop exterior, holes interior) and one
' side face per profile segment (planes for lines, cylinders for arcs; a full circle gives one cylinder with two
' winding loops). Face surfaces, areas, edge curves and vertices are computed from the lump geometry.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices

Namespace Autodesk.AutoCAD.BoundaryRepresentation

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
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(i As Integer) As T
            Get
                Return Items(i)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return Items.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class
    Public Class BrepFaceCollection
        Inherits BrepCollection(Of Face)
        Friend Sub New(i As IEnumerable(Of Face))
            MyBase.New(i)
        End Sub
    End Class
    Public Class BrepEdgeCollection
        Inherits BrepCollection(Of Edge)
        Friend Sub New(i As IEnumerable(Of Edge))
            MyBase.New(i)
        End Sub
    End Class
    Public Class BrepVertexCollection
        Inherits BrepCollection(Of Vertex)
        Friend Sub New(i As IEnumerable(Of Vertex))
            MyBase.New(i)
        End Sub
    End Class
    Public Class BrepComplexCollection
        Inherits BrepCollection(Of Complex)
        Friend Sub New(i As IEnumerable(Of Complex))
            MyBase.New(i)
        End Sub
    End Class
    Public Class BrepShellCollection
        Inherits BrepCollection(Of Shell)
        Friend Sub New(i As IEnumerable(Of Shell))
            MyBase.New(i)
        End Sub
    End Class
    Public Class ComplexShellCollection
        Inherits BrepCollection(Of Shell)
        Friend Sub New(i As IEnumerable(Of Shell))
            MyBase.New(i)
        End Sub
    End Class
    Public Class ShellFaceCollection
        Inherits BrepCollection(Of Face)
        Friend Sub New(i As IEnumerable(Of Face))
            MyBase.New(i)
        End Sub
    End Class
    Public Class FaceLoopCollection
        Inherits BrepCollection(Of BoundaryLoop)
        Friend Sub New(i As IEnumerable(Of BoundaryLoop))
            MyBase.New(i)
        End Sub
    End Class
    Public Class LoopEdgeCollection
        Inherits BrepCollection(Of Edge)
        Friend Sub New(i As IEnumerable(Of Edge))
            MyBase.New(i)
        End Sub
    End Class
    Public Class LoopVertexCollection
        Inherits BrepCollection(Of Vertex)
        Friend Sub New(i As IEnumerable(Of Vertex))
            MyBase.New(i)
        End Sub
    End Class
    Public Class EdgeLoopCollection
        Inherits BrepCollection(Of BoundaryLoop)
        Friend Sub New(i As IEnumerable(Of BoundaryLoop))
            MyBase.New(i)
        End Sub
    End Class
    Public Class VertexEdgeCollection
        Inherits BrepCollection(Of Edge)
        Friend Sub New(i As IEnumerable(Of Edge))
            MyBase.New(i)
        End Sub
    End Class
    Public Class VertexLoopCollection
        Inherits BrepCollection(Of BoundaryLoop)
        Friend Sub New(i As IEnumerable(Of BoundaryLoop))
            MyBase.New(i)
        End Sub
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
                Return Box(_curve.GetSamplePoints(73))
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
        Public Overrides ReadOnly Property BoundBlock As BoundBlock3d
            Get
                Return Box(EdgeList.SelectMany(Function(e) e._curve.GetSamplePoints(73)))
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
            Dim uv = LoopList.SelectMany(Function(l) l.EdgeList).SelectMany(Function(e) e._curve.GetSamplePoints(33)).Select(Function(p) _surface.GetParameterOf(p)).ToList()
            If uv.Count = 0 Then Return _surface.GetEnvelope()
            Return {New Interval(uv.Min(Function(p) p.X), uv.Max(Function(p) p.X), 0.000000001), New Interval(uv.Min(Function(p) p.Y), uv.Max(Function(p) p.Y), 0.000000001)}
        End Function
        Public Function GetArea() As Double
            Return _area
        End Function
        Public Function GetArea(tol As Double) As Double
            Return _area
        End Function
        Public Function GetSurfaceArea() As Double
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
                Return Box(LoopList.SelectMany(Function(l) l.EdgeList).SelectMany(Function(e) e._curve.GetSamplePoints(73)))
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
                Return Box(ShellList.SelectMany(Function(s) s.FaceList).SelectMany(Function(f) f.LoopList).SelectMany(Function(l) l.EdgeList).SelectMany(Function(e) e._curve.GetSamplePoints(33)))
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
            For Each l In Solid.Lumps
                BuildLump(l)
            Next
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
                Return BrepEntity.Box(_edges.SelectMany(Function(e) e._curve.GetSamplePoints(73)))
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
        Public Function GetVolume() As Double
            Return If(Solid Is Nothing, 0, Solid.MassProperties.Volume)
        End Function
        Public Function GetPerimeterLength() As Double
            Return _edges.Sum(Function(e) e.GetPerimeterLength())
        End Function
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

        Private Sub BuildLump(l As Lump)
            Dim cx = New Complex() With {._brep = Me, .Index = _complexes.Count + 1}
            _complexes.Add(cx)
            Dim sh = New Shell() With {._brep = Me, ._complex = cx}
            cx.ShellList.Add(sh)
            Dim axisW = l.Axis
            Dim hW = (l.Z1 - l.Z0) * axisW.Length
            Dim axisN = axisW.GetNormal()
            Dim mirror = l.Frame.Determinant < 0
            Dim xyScale = Vector3d.XAxis.TransformBy(l.Frame).CrossProduct(Vector3d.YAxis.TransformBy(l.Frame)).Length

            ' bottom and top faces first, their loops are filled as the side faces are made
            Dim pBottom = New Plane(l.ToWorld(Point2d.Origin, l.Z0), If(mirror, axisN, axisN.Negate()))
            Dim pTop = New Plane(l.ToWorld(Point2d.Origin, l.Z1), If(mirror, axisN.Negate(), axisN))
            Dim fb = NewFace(pBottom, True, sh, l, 0)
            Dim ft = NewFace(pTop, True, sh, l, 1)
            fb._area = l.Area2d * xyScale : ft._area = fb._area

            Dim loops = New List(Of ProfileLoop) From {l.Outer}
            loops.AddRange(l.Holes)
            For li = 0 To loops.Count - 1
                Dim lp = loops(li)
                Dim isOuter = li = 0
                Dim g As New LoopGeo()
                If lp.IsCircle Then
                    Dim cB = l.ToWorld(lp.Center, l.Z0), cT = l.ToWorld(lp.Center, l.Z1)
                    Dim sB = l.ToWorld(New Point2d(lp.Center.X + lp.Radius, lp.Center.Y), l.Z0)
                    Dim sT = l.ToWorld(New Point2d(lp.Center.X + lp.Radius, lp.Center.Y), l.Z1)
                    Dim r = cB.DistanceTo(sB)
                    Dim vb = NewVertex(sB), vt = NewVertex(sT)
                    ' outer circles run counter-clockwise about the axis, holes clockwise
                    Dim n = If(isOuter Xor mirror, axisN, axisN.Negate())
                    Dim eb = NewEdge(New CircularArc3d(cB, n, cB.GetVectorTo(sB), r, 0, 2 * Math.PI), vb, vb)
                    Dim et = NewEdge(New CircularArc3d(cT, n, cT.GetVectorTo(sT), r, 0, 2 * Math.PI), vt, vt)
                    g.Bottom.Add(eb) : g.Top.Add(et) : g.VB.Add(vb) : g.VT.Add(vt)
                    Dim cyl = New Cylinder(r, cB, axisN, cB.GetVectorTo(sB), New Interval(0, hW, 0.000000001), 0, 2 * Math.PI)
                    Dim fs = NewFace(cyl, isOuter, sh, l, 2)
                    fs._area = 2 * Math.PI * r * hW
                    AddLoop(fs, LoopType.LoopWinding, {eb}, {vb})
                    AddLoop(fs, LoopType.LoopWinding, {et}, {vt})
                Else
                    Dim n = lp.Pts.Count
                    For i = 0 To n - 1
                        g.VB.Add(NewVertex(l.ToWorld(lp.Pts(i), l.Z0)))
                        g.VT.Add(NewVertex(l.ToWorld(lp.Pts(i), l.Z1)))
                    Next
                    Dim verticals As New List(Of Edge)
                    For i = 0 To n - 1
                        verticals.Add(NewEdge(New LineSegment3d(g.VB(i).Point, g.VT(i).Point), g.VB(i), g.VT(i)))
                    Next
                    For i = 0 To n - 1
                        Dim j = (i + 1) Mod n
                        Dim bl = lp.Bulges(i)
                        Dim curB As Curve3d, curT As Curve3d, surf As Surface, orient As Boolean, area As Double
                        If bl = 0 Then
                            curB = New LineSegment3d(g.VB(i).Point, g.VB(j).Point)
                            curT = New LineSegment3d(g.VT(i).Point, g.VT(j).Point)
                            Dim d = g.VB(i).Point.GetVectorTo(g.VB(j).Point)
                            Dim outward = d.CrossProduct(axisN).GetNormal()
                            If mirror Then outward = outward.Negate()
                            surf = New Plane(g.VB(i).Point, outward) : orient = True
                            area = d.Length * hW
                        Else
                            Dim a2 = New CircularArc2d(lp.Pts(i), lp.Pts(j), bl, False)
                            Dim aB = l.ToWorld(a2.Center, l.Z0), aT = l.ToWorld(a2.Center, l.Z1)
                            Dim r = aB.DistanceTo(g.VB(i).Point)
                            Dim sweep = 4 * Math.Atan(Math.Abs(bl))
                            Dim n3 = If((bl > 0) Xor mirror, axisN, axisN.Negate())
                            curB = New CircularArc3d(aB, n3, aB.GetVectorTo(g.VB(i).Point), r, 0, sweep)
                            curT = New CircularArc3d(aT, n3, aT.GetVectorTo(g.VT(i).Point), r, 0, sweep)
                            Dim refV = aB.GetVectorTo(If(bl > 0, g.VB(i).Point, g.VB(j).Point))
                            surf = New Cylinder(r, aB, axisN, refV, New Interval(0, hW, 0.000000001), 0, sweep)
                            orient = bl > 0
                            area = r * sweep * hW
                        End If
                        Dim eB = NewEdge(curB, g.VB(i), g.VB(j)), eT = NewEdge(curT, g.VT(i), g.VT(j))
                        g.Bottom.Add(eB) : g.Top.Add(eT)
                        Dim fs = NewFace(surf, orient, sh, l, 2)
                        fs._area = area
                        AddLoop(fs, LoopType.LoopExterior, {eB, verticals(j), eT, verticals(i)}, {g.VB(i), g.VB(j), g.VT(j), g.VT(i)})
                    Next
                End If
                Dim t = If(isOuter, LoopType.LoopExterior, LoopType.LoopInterior)
                AddLoop(fb, t, g.Bottom, g.VB)
                AddLoop(ft, t, g.Top, g.VT)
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
