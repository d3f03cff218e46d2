' Stand-in for the AutoCAD .NET API: Entity (layer, colour, material, visibility, extents, transform, intersections)
' and the curve base class, working on the entity's own geometry.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors

Namespace Autodesk.AutoCAD.DatabaseServices

    Public Enum Intersect
        OnBothOperands = 0
        ExtendThis = 1
        ExtendArgument = 2
        ExtendBoth = 3
    End Enum

    Public Class Entity
        Inherits DBObject
        Private _layerId As ObjectId
        Private _layerName As String
        Private _color As Color = Color.FromColorIndex(ColorMethod.ByLayer, 256)
        Private _materialId As ObjectId
        Private _materialName As String = "ByLayer"
        Private _linetypeId As ObjectId
        Private _linetypeName As String = "ByLayer"

        Public Property Visible As Boolean = True
        Public Property LineWeight As LineWeight = LineWeight.ByLayer
        Public Property LinetypeScale As Double = 1
        Public Property Transparency As Transparency = Transparency.ByMethod(TransparencyMethod.ByLayer)
        Public Property PlotStyleName As String = "ByLayer"
        Public Property CastShadows As Boolean = True
        Public Property ReceiveShadows As Boolean = True
        Public Property ForceAnnoAllVisible As Boolean

        Public Property LayerId As ObjectId
            Get
                If _layerId.IsNull AndAlso _db IsNot Nothing AndAlso _layerName IsNot Nothing Then
                    Dim lt = DirectCast(_db.LayerTableId.Obj, LayerTable)
                    If lt.Has(_layerName) Then _layerId = lt(_layerName)
                End If
                Return _layerId
            End Get
            Set(value As ObjectId)
                _layerId = value : _layerName = Nothing
            End Set
        End Property
        Public Property Layer As String
            Get
                If Not LayerId.IsNull Then Return DirectCast(_layerId.Obj, LayerTableRecord).Name
                Return If(_layerName, "0")
            End Get
            Set(value As String)
                Dim db = If(_db, HostApplicationServices.WorkingDatabase)
                If db IsNot Nothing Then
                    Dim lt = DirectCast(db.LayerTableId.Obj, LayerTable)
                    If Not lt.Has(value) Then Throw New Runtime.Exception(ErrorStatus.KeyNotFound, "Layer " & value & " does not exist.")
                    _layerId = lt(value) : _layerName = Nothing
                Else
                    _layerName = value
                End If
            End Set
        End Property
        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
            End Set
        End Property
        Public Property ColorIndex As Integer
            Get
                Return _color.ColorIndex
            End Get
            Set(value As Integer)
                If value = 256 Then
                    _color = Color.FromColorIndex(ColorMethod.ByLayer, 256)
                ElseIf value = 0 Then
                    _color = Color.FromColorIndex(ColorMethod.ByBlock, 0)
                Else
                    _color = Color.FromColorIndex(ColorMethod.ByAci, CShort(value))
                End If
            End Set
        End Property
        Public ReadOnly Property EntityColor As EntityColor
            Get
                Return _color.EntityColor
            End Get
        End Property
        Public Property MaterialId As ObjectId
            Get
                Return _materialId
            End Get
            Set(value As ObjectId)
                _materialId = value
                _materialName = If(value.IsNull, "ByLayer", DirectCast(value.Obj, Material).Name)
            End Set
        End Property
        Public Property Material As String
            Get
                Return _materialName
            End Get
            Set(value As String)
                Dim db = If(_db, HostApplicationServices.WorkingDatabase)
                If db IsNot Nothing Then
                    Dim d = DirectCast(db.MaterialDictionaryId.Obj, DBDictionary)
                    If Not d.Contains(value) Then Throw New Runtime.Exception(ErrorStatus.KeyNotFound, "Material " & value & " does not exist.")
                    _materialId = d.GetAt(value)
                End If
                _materialName = value
            End Set
        End Property
        Public Property LinetypeId As ObjectId
            Get
                Return _linetypeId
            End Get
            Set(value As ObjectId)
                _linetypeId = value
                _linetypeName = If(value.IsNull, "ByLayer", DirectCast(value.Obj, LinetypeTableRecord).Name)
            End Set
        End Property
        Public Property Linetype As String
            Get
                Return _linetypeName
            End Get
            Set(value As String)
                _linetypeName = value
                Dim db = If(_db, HostApplicationServices.WorkingDatabase)
                If db IsNot Nothing Then
                    Dim lt = DirectCast(db.LinetypeTableId.Obj, LinetypeTable)
                    If lt.Has(value) Then _linetypeId = lt(value)
                End If
            End Set
        End Property
        Public ReadOnly Property BlockId As ObjectId
            Get
                Return OwnerId
            End Get
        End Property
        Public ReadOnly Property BlockName As String
            Get
                Dim b = TryCast(OwnerId.Obj, BlockTableRecord)
                Return If(b Is Nothing, "", b.Name)
            End Get
        End Property
        Public ReadOnly Property IsPlanar As Boolean
            Get
                Return TypeOf Me IsNot Solid3d
            End Get
        End Property
        Public Function GetPlane() As Plane
            Dim c = TryCast(Me, Curve)
            If c IsNot Nothing Then Return c.GetCurvePlane()
            Return New Plane(Point3d.Origin, Vector3d.ZAxis)
        End Function
        Public Sub SetDatabaseDefaults()
            SetDatabaseDefaults(If(_db, HostApplicationServices.WorkingDatabase))
        End Sub
        Public Sub SetDatabaseDefaults(db As Database)
            If db Is Nothing Then Return
            _layerId = db.Clayer : _layerName = Nothing
            _color = db.Cecolor
            LinetypeScale = db.Celtscale
            LineWeight = db.Celweight
        End Sub
        ''' <summary>Layer/material references follow the names when an entity moves to another drawing.</summary>
        Friend Sub RebindTo(db As Database, srcDb As Database)
            If srcDb Is db Then Return
            Dim lname = Layer
            Dim lt = DirectCast(db.LayerTableId.Obj, LayerTable)
            If Not lt.Has(lname) Then
                Dim src = TryCast(_layerId.Obj, LayerTableRecord)
                Dim nl = New LayerTableRecord() With {.Name = lname}
                If src IsNot Nothing Then nl.Color = src.Color
                lt.Add(nl)
            End If
            _layerId = lt(lname) : _layerName = Nothing
            If Not _materialId.IsNull Then
                Dim md = DirectCast(db.MaterialDictionaryId.Obj, DBDictionary)
                If Not md.Contains(_materialName) Then md.SetAt(_materialName, New Material() With {.Name = _materialName})
                _materialId = md.GetAt(_materialName)
            End If
        End Sub

        ' ---- geometry: subclasses override ----
        Public Overridable ReadOnly Property GeometricExtents As Extents3d
            Get
                Dim pts = ExtentPoints()
                If pts.Count = 0 Then Throw New Runtime.Exception(ErrorStatus.InvalidExtents, "Entity has no extents.")
                Dim e As New Extents3d()
                For Each p In pts
                    e.AddPoint(p)
                Next
                Return e
            End Get
        End Property
        Public Overrides ReadOnly Property Bounds As Extents3d?
            Get
                Try
                    Return GeometricExtents
                Catch
                    Return Nothing
                End Try
            End Get
        End Property
        Friend Overridable Function ExtentPoints() As List(Of Point3d)
            Return New List(Of Point3d)
        End Function
        Public Overridable Sub TransformBy(m As Matrix3d)
        End Sub
        Public Function GetTransformedCopy(m As Matrix3d) As Entity
            Dim c = DirectCast(Clone(), Entity)
            c.TransformBy(m)
            Return c
        End Function
        Public Overridable Sub Explode(entitySet As DBObjectCollection)
        End Sub
        Public Sub ExplodeToOwnerSpace()
            Dim owner = TryCast(OwnerId.Obj, BlockTableRecord)
            Dim parts As New DBObjectCollection()
            Explode(parts)
            For Each p As DBObject In parts
                owner.AppendEntity(DirectCast(p, Entity))
            Next
        End Sub
        ''' <summary>The entity's outline as lines and arcs (curves) for intersections.</summary>
        Friend Overridable Function GeSegments() As List(Of Curve3d)
            Return New List(Of Curve3d)
        End Function
        Friend Overridable Function GeSegmentsExtended() As List(Of Curve3d)
            Return GeSegments()
        End Function
        Public Sub IntersectWith(other As Entity, intersectType As Intersect, points As Point3dCollection, thisGsMarker As IntPtr, otherGsMarker As IntPtr)
            Dim a = If(intersectType = Intersect.ExtendThis OrElse intersectType = Intersect.ExtendBoth, GeSegmentsExtended(), GeSegments())
            Dim b = If(intersectType = Intersect.ExtendArgument OrElse intersectType = Intersect.ExtendBoth, other.GeSegmentsExtended(), other.GeSegments())
            For Each s In a
                For Each t In b
                    For Each p In GeIntersect.Curves(s, t)
                        If Not points.Any(Function(q) q.IsEqualTo(p, New Tolerance(0.000001, 0.000001))) Then points.Add(p)
                    Next
                Next
            Next
        End Sub
        Public Sub IntersectWith(other As Entity, intersectType As Intersect, projectionPlane As Plane, points As Point3dCollection, thisGsMarker As IntPtr, otherGsMarker As IntPtr)
            IntersectWith(other, intersectType, points, thisGsMarker, otherGsMarker)
        End Sub
        Public Sub Highlight()
        End Sub
        Public Sub Unhighlight()
        End Sub
        Public Sub Highlight(path As FullSubentityPath, highlightAll As Boolean)
        End Sub
        Public Sub Unhighlight(path As FullSubentityPath, highlightAll As Boolean)
        End Sub
        Public Sub Draw()
        End Sub
        Public Sub RecordGraphicsModified2(b As Boolean)
        End Sub
        Public Overridable Function GetSubentity(path As FullSubentityPath) As Entity
            Return Nothing
        End Function
        Public Sub GetGripPoints(grips As Point3dCollection, snapModes As IntegerCollection, geometryIds As IntegerCollection)
            For Each p In ExtentPoints()
                grips.Add(p)
            Next
        End Sub
        Public Sub GetStretchPoints(pts As Point3dCollection)
            GetGripPoints(pts, New IntegerCollection(), New IntegerCollection())
        End Sub
        Public Sub MoveGripPointsAt(indices As IntegerCollection, offset As Vector3d)
        End Sub
        Public Sub GetOsnapPoints(mode As ObjectSnapModes, gsSelectionMark As IntPtr, pickPoint As Point3d, lastPoint As Point3d, viewTransform As Matrix3d, snapPoints As Point3dCollection, geometryIds As IntegerCollection)
        End Sub
        Public ReadOnly Property CompoundObjectTransform As Matrix3d
            Get
                Return Matrix3d.Identity
            End Get
        End Property
        Public ReadOnly Property Ecs As Matrix3d
            Get
                Return Matrix3d.Identity
            End Get
        End Property
        Protected Friend Overrides Sub CopyStateFrom(src As DBObject)
        End Sub
    End Class

    Public Enum ObjectSnapModes
        ModeEnd = 1
        ModeMid = 2
        ModeCenter = 3
        ModeNode = 4
        ModeQuad = 5
        ModeIns = 7
        ModePerp = 8
        ModeTangent = 9
        ModeNear = 10
    End Enum

    Public Enum Visibility
        Visible = 0
        Invisible = 1
    End Enum

    ''' <summary>Curves: parameters, distances, derivatives, offsets and splits computed from their geometry.</summary>
    Public MustInherit Class Curve
        Inherits Entity
        Public MustOverride ReadOnly Property StartParam As Double
        Public MustOverride ReadOnly Property EndParam As Double
        Public MustOverride Function GetPointAtParameter(value As Double) As Point3d
        Public Overridable Function GetParameterAtPoint(p As Point3d) As Double
            ' nearest by refinement on the parameter range
            Dim a = StartParam, b = EndParam
            Dim best = a, bd = Double.MaxValue
            For i = 0 To 400
                Dim t = a + (b - a) * i / 400
                Dim d = GetPointAtParameter(t).DistanceTo(p)
                If d < bd Then bd = d : best = t
            Next
            Dim h = (b - a) / 400
            For k = 0 To 50
                For Each t In {best - h, best - h / 2, best + h / 2, best + h}
                    If t < a OrElse t > b Then Continue For
                    Dim d = GetPointAtParameter(t).DistanceTo(p)
                    If d < bd Then bd = d : best = t
                Next
                h /= 2
            Next
            Return best
        End Function
        Public Overridable Function GetDistanceAtParameter(value As Double) As Double
            Dim n = 512, s = 0.0
            Dim prev = GetPointAtParameter(StartParam)
            For i = 1 To n
                Dim q = GetPointAtParameter(StartParam + (value - StartParam) * i / n)
                s += prev.DistanceTo(q) : prev = q
            Next
            Return s
        End Function
        Public Overridable Function GetParameterAtDistance(dist As Double) As Double
            Dim lo = StartParam, hi = EndParam
            For k = 0 To 60
                Dim mid = (lo + hi) / 2
                If GetDistanceAtParameter(mid) < dist Then lo = mid Else hi = mid
            Next
            Return (lo + hi) / 2
        End Function
        Public Function GetPointAtDist(dist As Double) As Point3d
            If dist < -0.000001 OrElse dist > GetDistanceAtParameter(EndParam) + 0.000001 Then Throw New Runtime.Exception(ErrorStatus.InvalidInput)
            Return GetPointAtParameter(GetParameterAtDistance(dist))
        End Function
        Public Function GetDistAtPoint(p As Point3d) As Double
            Return GetDistanceAtParameter(GetParameterAtPoint(p))
        End Function
        Public Overridable ReadOnly Property StartPoint As Point3d
            Get
                Return GetPointAtParameter(StartParam)
            End Get
        End Property
        Public Overridable ReadOnly Property EndPoint As Point3d
            Get
                Return GetPointAtParameter(EndParam)
            End Get
        End Property
        Public Overridable ReadOnly Property Closed As Boolean
            Get
                Return StartPoint.IsEqualTo(EndPoint)
            End Get
        End Property
        Public ReadOnly Property IsPeriodic As Boolean
            Get
                Return False
            End Get
        End Property
        Public Overridable ReadOnly Property Area As Double
            Get
                Dim pl = GetCurvePlane()
                Dim n = 720, s = 0.0
                Dim prev = GetPointAtParameter(StartParam).Convert2d(pl)
                For i = 1 To n
                    Dim q = GetPointAtParameter(StartParam + (EndParam - StartParam) * i / n).Convert2d(pl)
                    s += prev.X * q.Y - q.X * prev.Y : prev = q
                Next
                Return Math.Abs(s) / 2
            End Get
        End Property
        Public Function GetFirstDerivative(param As Double) As Vector3d
            Dim h = Math.Max(0.0000001, (EndParam - StartParam) * 0.000001)
            Dim a = Math.Max(StartParam, param - h), b = Math.Min(EndParam, param + h)
            Return GetPointAtParameter(a).GetVectorTo(GetPointAtParameter(b)) / (b - a)
        End Function
        Public Function GetFirstDerivative(p As Point3d) As Vector3d
            Return GetFirstDerivative(GetParameterAtPoint(p))
        End Function
        Public Function GetSecondDerivative(param As Double) As Vector3d
            Dim h = Math.Max(0.00001, (EndParam - StartParam) * 0.0001)
            Return (GetFirstDerivative(param + h) - GetFirstDerivative(param - h)) / (2 * h)
        End Function
        Public Function GetSecondDerivative(p As Point3d) As Vector3d
            Return GetSecondDerivative(GetParameterAtPoint(p))
        End Function
        Public Overridable Function GetClosestPointTo(p As Point3d, extend As Boolean) As Point3d
            Return GetPointAtParameter(GetParameterAtPoint(p))
        End Function
        Public Function GetClosestPointTo(p As Point3d, direction As Vector3d, extend As Boolean) As Point3d
            Return GetClosestPointTo(p, extend)
        End Function
        Public Overridable Function GetOffsetCurves(offsetDist As Double) As DBObjectCollection
            Return New DBObjectCollection()
        End Function
        Public Function GetOffsetCurvesGivenPlaneNormal(normal As Vector3d, offsetDist As Double) As DBObjectCollection
            Return GetOffsetCurves(offsetDist)
        End Function
        Public Overridable Function GetSplitCurves(params As DoubleCollection) As DBObjectCollection
            Return New DBObjectCollection()
        End Function
        Public Function GetSplitCurves(points As Point3dCollection) As DBObjectCollection
            Dim ps As New DoubleCollection()
            For Each p In points
                ps.Add(GetParameterAtPoint(p))
            Next
            Return GetSplitCurves(New DoubleCollection(ps.OrderBy(Function(x) x)))
        End Function
        Public Overridable Sub ReverseCurve()
        End Sub
        Public Overridable Function GetGeCurve() As Curve3d
            Dim segs = GeSegments()
            If segs.Count = 1 Then Return segs(0)
            Return New CompositeCurve3d(segs.ToArray())
        End Function
        Public Function GetGeCurve(tol As Tolerance) As Curve3d
            Return GetGeCurve()
        End Function
        Public Shared Function CreateFromGeCurve(c As Curve3d) As Curve
            Return CreateFromGeCurve(c, Vector3d.ZAxis, New Tolerance())
        End Function
        Public Shared Function CreateFromGeCurve(c As Curve3d, normal As Vector3d) As Curve
            Return CreateFromGeCurve(c, normal, New Tolerance())
        End Function
        Public Shared Function CreateFromGeCurve(c As Curve3d, normal As Vector3d, tol As Tolerance) As Curve
            If TypeOf c Is ExternalCurve3d Then c = DirectCast(c, ExternalCurve3d).NativeCurve
            If TypeOf c Is LineSegment3d Then Return New Line(c.StartPoint, c.EndPoint)
            If TypeOf c Is CircularArc3d Then
                Dim a = DirectCast(c, CircularArc3d)
                If a.IsClosed() Then Return New Circle(a.Center, a.Normal, a.Radius)
                Dim r = New Arc(a.Center, a.Normal, a.Radius, 0, 0)
                r.SetFromGe(a)
                Return r
            End If
            If TypeOf c Is CompositeCurve3d Then
                Dim segs = DirectCast(c, CompositeCurve3d).GetCurves()
                Dim pts As New Point3dCollection()
                For Each s In segs
                    pts.Add(s.StartPoint)
                Next
                pts.Add(segs.Last().EndPoint)
                Return Polyline.FromSegments(segs.ToList())
            End If
            Return New Polyline3d(Poly3dType.SimplePoly, New Point3dCollection(c.SamplePts(64)), c.IsClosed())
        End Function
        Public Overridable Function GetProjectedCurve(pl As Plane, dir As Vector3d) As Curve
            Dim c = DirectCast(Clone(), Curve)
            c.TransformBy(Matrix3d.Projection(pl, dir))
            Return c
        End Function
        Public Function GetOrthoProjectedCurve(pl As Plane) As Curve
            Return GetProjectedCurve(pl, pl.Normal)
        End Function
        Public Sub Extend(newParam As Double)
        End Sub
        Public Sub Extend(extendStart As Boolean, toPoint As Point3d)
        End Sub
        Public Overridable Function GetCurvePlane() As Plane
            Dim pts As New List(Of Point3d)
            For i = 0 To 16
                pts.Add(GetPointAtParameter(StartParam + (EndParam - StartParam) * i / 16))
            Next
            For i = 1 To pts.Count - 2
                For j = i + 1 To pts.Count - 1
                    Dim n = pts(0).GetVectorTo(pts(i)).CrossProduct(pts(0).GetVectorTo(pts(j)))
                    If n.Length > 0.000000001 Then
                        If n.Z < 0 Then n = n.Negate()
                        Return New Plane(pts(0), n)
                    End If
                Next
            Next
            Return New Plane(pts(0), Vector3d.ZAxis)
        End Function
        Public Function GetClosestPointTo2(p As Point3d) As Point3d
            Return GetClosestPointTo(p, False)
        End Function
        Public Function GetSplineFitPoints() As Point3dCollection
            Return New Point3dCollection()
        End Function
        Public ReadOnly Property Spline As Spline
            Get
                Return New Spline(New Point3dCollection(Enumerable.Range(0, 33).Select(Function(i) GetPointAtParameter(StartParam + (EndParam - StartParam) * i / 32))), 3, 0)
            End Get
        End Property
        Public Function ToSpline() As Spline
            Return Spline
        End Function
        Friend Overrides Function ExtentPoints() As List(Of Point3d)
            Dim r As New List(Of Point3d)
            For Each s In GeSegments()
                r.AddRange(s.SamplePts(73))
            Next
            Return r
        End Function
    End Class

End Namespace
