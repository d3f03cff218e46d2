' Recognises a sawn groove with horizontal holes on a solid and draws it as AutoCAD entities.
' Execute passes the context to CreateSawGrooveWHolesFeature, which walks the solid's boundary
' representation once in AnalyzeFaces. That pass buckets horizontal faces by Z level and
' horizontal-axis cylinders by rounded origin. With those buckets, CreateGrooveFeature cuts,
' chains and draws the groove outline from the top faces, and CreateHorizontalHoles draws one
' circle per distinct radius at each cylinder centre. The completed flag is set only when both
' steps produce entities.
Imports System.Runtime.CompilerServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

<AlgorithmCode("HMIPM")>
Public Class Saw_Groove_With_Holes
    Implements IFeatureAlgorithm

    ''' <summary>
    ''' Receives every generated circle and groove polyline through AddEntity, together with its
    ''' layer name.
    ''' </summary>
    Private ReadOnly _acad As AutoCADContext

    Public Sub New(acad As AutoCADContext)
        _acad = acad
    End Sub

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Saw Groove with Holes"
        End Get
    End Property

    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        CreateSawGrooveWHolesFeature(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.PartExtents, ctx.Mat, ctx.Completed)
    End Sub

    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        ' Skips parts that an earlier algorithm already finished, and anything the context does
        ' not mark as a groove.
        Return Not ctx.Completed AndAlso ctx.IsGroove
    End Function

    Private Sub CreateSawGrooveWHolesFeature(ByRef solt As Autodesk.AutoCAD.DatabaseServices.Solid3d,
                                        ByVal topZ As Double,
                                        ByVal botZ As Double,
                                        ByVal maxPt As Point3d,
                                        ByVal minPt As Point3d,
                                        ByVal solextents As Extents3d,
                                        ByVal mat As Matrix3d,
                                        ByRef completed As Boolean)


        ' Keys are horizontal-face Z levels rounded to 4 decimals, and cylinder origins rounded
        ' the same way; values are face positions in Brep enumeration order.
        Dim FlatFaces As New Dictionary(Of Double, List(Of Integer))
        Dim CurvedFaces As New Dictionary(Of Point3d, List(Of Integer))
        Dim tol As Double = 1
        Dim MaxRadius As Double
        ' The tolerance becomes 10^-(Decs-1); for example, Decs = 3 runs the loop twice and gives
        ' 0.01.
        For idx As Integer = 1 To Settings.Decs - 1
            tol *= 0.1
        Next
        ' Centre of the part extents in XY with Z fixed at 0, later used to choose the split piece
        ' of each groove loop that lies nearest the middle.
        Dim midpt As New Point3d(solextents.MinPoint.X + (solextents.MaxPoint.X - solextents.MinPoint.X) / 2,
                             solextents.MinPoint.Y + (solextents.MaxPoint.Y - solextents.MinPoint.Y) / 2, 0)
        Dim brp As New Autodesk.AutoCAD.BoundaryRepresentation.Brep(solt)
        Using brp
            AnalyzeFaces(brp, FlatFaces, CurvedFaces, tol, MaxRadius)
            ' Requires exactly two distinct flat levels and at least one horizontal cylinder
            ' group; any other shape leaves completed untouched.
            If FlatFaces.Count = 2 And CurvedFaces.Count > 0 Then
                ' AndAlso means holes are drawn only after the groove outline was successfully
                ' added.
                If CreateGrooveFeature(brp, FlatFaces, tol, mat, midpt, MaxRadius) AndAlso CreateHorizontalHoles(brp, CurvedFaces, mat) Then
                    completed = True
                End If
            End If
        End Using

    End Sub

    Private Function CreateHorizontalHoles(ByVal brp As Autodesk.AutoCAD.BoundaryRepresentation.Brep,
                                               ByVal curvedFaces As Dictionary(Of Point3d, List(Of Integer)),
                                               ByVal mat As Autodesk.AutoCAD.Geometry.Matrix3d) As Boolean
        Dim holes As New List(Of Double)
        Dim res As Boolean = False
        ' The radius list is cleared per centre, so two cylinder faces sharing both centre and
        ' radius give one circle, while different radii at one centre each give their own circle.
        For Each kvp In curvedFaces
            holes.Clear()
            For Each ind In kvp.Value
                Dim face As Autodesk.AutoCAD.BoundaryRepresentation.Face = brp.Faces(ind)
                Using face
                    ' AnalyzeFaces only stored faces whose surface reported IsCylinder, which is
                    ' why this cast is made without checking.
                    Dim csurf As Cylinder = CType(face.Surface, ExternalBoundedSurface).BaseSurface
                    Dim center As Autodesk.AutoCAD.Geometry.Point3d = csurf.Origin
                    Dim normal As Vector3d = csurf.AxisOfSymmetry.GetNormal
                    If Not holes.Contains(csurf.Radius) Then
                        Dim circ As New Circle(center, normal, csurf.Radius)
                        ' The extrusion thickness is the lower bound of the cylinder's height
                        ' interval, and its absolute value is also written into the layer name as
                        ' the hole depth.
                        circ.Thickness = csurf.Height.LowerBound
                        circ.TransformBy(mat)
                        ' Layer example: a hole facing +Y with diameter 8 and depth 12 at Decs = 1
                        ' becomes "HoleBACK_8.0_12.0", subject to whatever ConvertToMeasure
                        ' returns.
                        Dim entlayer As String = "Hole" + GetDirection(normal, circ.Center) + "_" +
                                    FormatNumber(ConvertToMeasure(circ.Diameter), Settings.Decs, , , TriState.False) + "_" +
                                    FormatNumber(ConvertToMeasure(System.Math.Abs(csurf.Height.LowerBound)), Settings.Decs)
                        _acad.AddEntity(circ,
                                                entlayer, False)
                        holes.Add(csurf.Radius)
                        res = True
                    End If
                End Using

            Next

        Next

        ' True as soon as any circle has been added; an empty dictionary returns False and blocks
        ' completion.
        Return res
    End Function

    Private Function CreateGrooveFeature(ByVal brp As Autodesk.AutoCAD.BoundaryRepresentation.Brep,
                                                ByVal flatFaces As Dictionary(Of Double, List(Of Integer)),
                                                ByVal tol As Double,
                                                ByVal mat As Matrix3d, ByVal midpt As Point3d, ByVal MaxRadius As Double) As Boolean
        Dim face As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim loopPerimeter As Autodesk.AutoCAD.BoundaryRepresentation.BoundaryLoop
        Dim edge As Autodesk.AutoCAD.BoundaryRepresentation.Edge
        Dim layerName As String = ""
        Dim normalZ As Vector3d
        Dim pl As Autodesk.AutoCAD.DatabaseServices.Entity = Nothing
        Dim minPt As Autodesk.AutoCAD.Geometry.Point3d = Nothing
        Dim groovePl As Polyline
        Dim plane As Plane = Nothing
        Dim groovelnEntities As Microsoft.VisualBasic.Collection
        Dim pts As List(Of Point3d)
        Dim coupleVertices As Point3dCollection
        Dim pMaxDist As Double = 20
        Dim dictVectOri = flatFaces
        ' Orders the flat levels from highest Z to lowest, so First holds the faces on the top
        ' level.
        Dim sortedDic = From kvp As KeyValuePair(Of Double, List(Of Integer))
                        In dictVectOri
                        Order By kvp.Key Descending
        Dim lstFlatFaces As List(Of KeyValuePair(Of Double, List(Of Integer))) = sortedDic.ToList()
        Dim segments As List(Of Polyline) = New List(Of Polyline)
        For Each curvesidx In lstFlatFaces.First.Value
            face = brp.Faces(curvesidx)
            Using face
                ' Only the first loop of each face is walked.
                loopPerimeter = face.Loops(0)
                Using loopPerimeter
                    minPt = face.BoundBlock.GetMinimumPoint
                    ' The projection plane passes through the face's bounding-box minimum with a
                    ' +Z normal, matching the horizontal faces selected earlier.
                    normalZ = New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, 1)
                    plane = New Autodesk.AutoCAD.Geometry.Plane(minPt, normalZ)
                    groovelnEntities = New Microsoft.VisualBasic.Collection()
                    pts = New List(Of Point3d)()
                    Try
                        For Each edge In loopPerimeter.Edges
                            Using edge
                                ' Edges whose length is within tol*Units of pMaxDist (20)
                                ' contribute both of their vertices as split points for the
                                ' outline.
                                If Math.Abs(edge.GetPerimeterLength - pMaxDist) < tol * Settings.Units Then
                                    pts.Add(edge.Vertex1.Point)
                                    pts.Add(edge.Vertex2.Point)
                                End If
                                Using crv = edge.Curve
                                    If Not IsNothing(crv) Then
                                        If Not crv.IsDegenerate(crv) Then
                                            groovelnEntities.Add(crv.Clone)
                                        End If
                                    End If
                                End Using
                            End Using
                        Next

                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                    End Try

                    pl = ConvertLoopToEntity(groovelnEntities, plane, False)
                    ' The plane and the cloned curves are only needed by the conversion, so they
                    ' are disposed right after it.
                    plane.Dispose()
                    groovePl = pl
                    For Each crv As Curve3d In groovelnEntities
                        crv.Dispose()
                    Next

                    ' At least three split points are needed before the loop is cut.
                    If pts.Count > 2 Then
                        ' Moves the closed outline's start to a quarter of its length before
                        ' splitting.
                        NewStartPoint(groovePl, groovePl.GetPointAtDist(groovePl.Length / 4))
                        coupleVertices = New Point3dCollection()
                        Dim newPts As New List(Of Point3d)
                        For Each pt In pts
                            ' Snaps each vertex onto the polyline and sorts the points by curve
                            ' parameter, since GetSplitCurves expects points in the order they
                            ' occur along the curve.
                            newPts.Add(groovePl.GetClosestPointTo(pt, False))
                        Next
                        pts = newPts
                        Dim orderedPts = pts.Select(Function(p) New With {.Pt = p, .Param = groovePl.GetParameterAtPoint(p)}).OrderBy(Function(x) x.Param).ToList()
                        For Each pt In orderedPts
                            coupleVertices.Add(pt.Pt)
                        Next

                        Dim pieces As DBObjectCollection = groovePl.GetSplitCurves(coupleVertices)
                        ' Keeps only pieces longer than pMaxDist by more than the tolerance, then
                        ' picks the piece whose two endpoints have the smallest summed distance to
                        ' the part centre.
                        Dim div = pieces.OfType(Of Polyline).Where(Function(p) p.Length - pMaxDist > tol * Settings.Units).ToList()
                        Dim selectedPl As Polyline = (From p In div Order By (p.StartPoint.DistanceTo(midpt) + p.EndPoint.DistanceTo(midpt))).FirstOrDefault()
                        If selectedPl IsNot Nothing Then segments.Add(selectedPl)
                        For Each o As DBObject In pieces
                            ' Every other piece is disposed; the selected one stays alive in
                            ' segments until stitching has cloned it.
                            If o IsNot selectedPl Then o.Dispose()
                        Next

                    End If
                    If groovePl IsNot Nothing Then groovePl.Dispose()
                End Using
            End Using
        Next
        ' Allowed gap between pieces is one hole diameter plus tolerance; for example, MaxRadius 4
        ' and tol*Units 0.01 give 8.01.
        Dim segment As Polyline = StitchPolylinesWithBulge(segments, MaxRadius * 2 + tol * Settings.Units)
        For Each s In segments
            s.Dispose()
        Next
        Dim res As Boolean = False

        If segment IsNot Nothing Then
            ' With exactly two keys, the absolute difference is the distance between the flat
            ' levels whatever order the dictionary holds them in.
            Dim facesDist As Double = Math.Abs(flatFaces.First.Key - flatFaces.Last.Key)
            ' Example: levels 8 apart and a segment elevation of 18 give depth 14, applied below
            ' as negative thickness after the elevation is reset to 0.
            Dim depth As Double = Math.Abs(segment.Elevation - facesDist / 2)
            layerName = "SAW_EDGE_" & FormatNumber(ConvertToMeasure(facesDist), Settings.Decs)
            segment.Elevation = 0
            segment.Thickness = -depth
            segment.TransformBy(mat)
            _acad.AddEntity(segment, layerName, False)
            res = True
        End If

        Return res

    End Function
    Public Function StitchPolylinesWithBulge(polys As List(Of Polyline), maxGap As Double) As Polyline
        ' An empty or missing list yields Nothing, and a single polyline yields a clone, so the
        ' caller's polylines are never modified.
        If polys Is Nothing OrElse polys.Count = 0 Then Return Nothing
        If polys.Count = 1 Then Return DirectCast(polys(0).Clone(), Polyline)

        ' Clone e raccogli in lista
        Dim pool As List(Of Polyline) = polys.Select(Function(p) DirectCast(p.Clone(), Polyline)).ToList()

        ' 1) Parti con la prima polyline
        Dim result As Polyline = pool(0)
        pool.RemoveAt(0)
        ' Greedy chaining: each pass attaches whichever remaining polyline has an endpoint nearest
        ' the current end of the result.
        Dim currentEnd As Point3d = result.EndPoint

        ' 2) Loop fino a esaurire
        While pool.Count > 0
            ' A) Trova la polylinea successiva più vicina
            Dim bestIndex = -1, bestDist = Double.MaxValue
            Dim bestFlip = False
            For i = 0 To pool.Count - 1
                Dim candidate = pool(i)
                Dim ds As Double = currentEnd.DistanceTo(candidate.StartPoint)
                Dim de As Double = currentEnd.DistanceTo(candidate.EndPoint)
                If ds < bestDist Then
                    bestDist = ds : bestIndex = i : bestFlip = False
                End If
                ' Strict comparisons keep the first candidate found on ties, and a nearer end
                ' point means the candidate must be reversed before it is appended.
                If de < bestDist Then
                    bestDist = de : bestIndex = i : bestFlip = True
                End If
            Next

            ' B) Se non c’è candidato entro maxGap esci
            If bestIndex < 0 OrElse bestDist > maxGap Then
                result.Dispose()
                result = Nothing
                Exit While
            End If

            ' C) Prendi la polylinea giusta
            Dim seg As Polyline = pool(bestIndex)
            pool.RemoveAt(bestIndex)
            If bestFlip Then
                Dim orig As Polyline = seg
                seg = ReversePolylineWithBulge(seg)
                orig.Dispose()
            End If

            ' D) Appendi vertici (saltando il primo se il gap è nullo)
            Dim k0 As Integer = result.NumberOfVertices
            ' A shared vertex is skipped only when the two points match exactly under IsEqualTo's
            ' default tolerance; otherwise the gap is bridged by a straight segment.
            Dim skip As Integer = If(currentEnd.IsEqualTo(seg.StartPoint), 1, 0)
            For j = skip To seg.NumberOfVertices - 1
                Dim p2d = seg.GetPoint2dAt(j)
                result.AddVertexAt(result.NumberOfVertices, p2d, 0, 0, 0)
            Next

            ' E) Recupera i bulges originali e assegnali
            result.SetBulgeAt(k0 - 1, 0)
            ' Example: the result has 3 vertices and skip = 1, so seg vertices 1 and 2 land at
            ' indices 3 and 4; seg bulge 0 goes to index 2, the shared point, and bulge 1 goes to
            ' index 3.
            For j = 0 To seg.NumberOfVertices - 2
                ' out-bulge di seg(j) va sul vertice k0 - skip + j
                result.SetBulgeAt(k0 - skip + j, seg.GetBulgeAt(j))
            Next
            seg.Dispose()

            ' F) Aggiorna il punto di “cucitura”
            currentEnd = result.EndPoint
        End While
        ' Leftovers exist only after an early exit, and they are disposed because they are clones.
        For Each p In pool
            p.Dispose()
        Next

        Return result
    End Function
    Private Function ReversePolylineWithBulge(src As Polyline) As Polyline
        Dim rev As New Polyline()

        ' Copio i vertici e i bulge in ordine inverso
        For i As Integer = src.NumberOfVertices - 1 To 0 Step -1
            Dim bulge As Double = src.GetBulgeAt(i)
            ' Each vertex first receives its own bulge negated; the next loop moves it, because a
            ' bulge describes the segment leaving a vertex.
            rev.AddVertexAt(rev.NumberOfVertices, src.GetPoint2dAt(i), -bulge, 0, 0)
        Next

        ' Shift dei bulge: out-bulge diventa in-bulge sul vertice precedente
        For i As Integer = 0 To rev.NumberOfVertices - 2
            ' Example: source bulges b0, b1 on vertices v0, v1, v2 become v2 with -b1, v1 with
            ' -b0, and v0 with 0.
            Dim b As Double = rev.GetBulgeAt(i + 1)
            rev.SetBulgeAt(i, b)
        Next
        ' Ultimo bulge a zero (apertura)
        rev.SetBulgeAt(rev.NumberOfVertices - 1, 0)

        Return rev
    End Function
    Private Function GetDirection(ByVal normal As Vector3d, ByVal pt As Point3d) As String
        ' The radian tolerance is multiplied by 180/π, giving about 0.1 degree.
        Dim angletol As Double = 0.001745
        ' The angle of the normal measured in the XY plane from the X axis, converted to degrees
        ' and folded into 0 to 360.
        Dim angle = normal.AngleOnPlane(New Plane(pt, Vector3d.ZAxis)) * (180 / Math.PI)
        angle = (angle + 360) Mod 360
        Dim AreEqual As Func(Of Double, Double, Boolean) =
                        Function(a, b) Math.Abs(a - b) <= angletol * (180 / Math.PI)

        If AreEqual(angle, 0) OrElse AreEqual(angle, 360) Then
            Return "RIGHT"
        ElseIf AreEqual(angle, 90) Then
            Return "BACK"
        ElseIf AreEqual(angle, 180) Then
            Return "LEFT"
        ElseIf AreEqual(angle, 270) Then
            Return "FRONT"
        Else Return $"ANGLE_{Math.Round(angle, 1):0.0}"
        End If
    End Function

    ''' <summary>
    ''' Analyze faces data
    ''' </summary>
    Private Sub AnalyzeFaces(ByRef brp As Autodesk.AutoCAD.BoundaryRepresentation.Brep,
                                    ByRef FlatFaces As Dictionary(Of Double, List(Of Integer)),
                                    ByRef CurvedFaces As Dictionary(Of Point3d, List(Of Integer)),
                                    ByVal tol As Double,
                                    ByRef MaxRadius As Double)
        ' index is the face's position in enumeration order and is the value later used with
        ' brp.Faces(ind).
        Dim index As Integer = 0
        Dim esb As ExternalBoundedSurface
        Dim surface As NurbSurface = Nothing
        Dim bb As BoundBlock3d = Nothing
        Dim faceIndex As Integer = 0
        Dim cPoint As Point3d
        For Each face As Autodesk.AutoCAD.BoundaryRepresentation.Face In brp.Faces
            Using face
                surface = face.GetSurfaceAsNurb()
                bb = face.BoundBlock
                Using surface
                    'coplanar faces
                    If Math.Abs(bb.GetMaximumPoint.Z - bb.GetMinimumPoint.Z) < tol * Settings.Units Then
                        Dim z = Math.Round(bb.GetMaximumPoint.Z, 4)
                        If Not FlatFaces.ContainsKey(z) Then
                            FlatFaces(z) = New List(Of Integer)
                        End If
                        FlatFaces(z).Add(index)
                    Else
                        ' Degree 2 in one direction and 1 in the other is the NURBS form of a
                        ' cylinder-like surface, and IsCylinder then confirms it.
                        If (surface.DegreeInU = 2 And surface.DegreeInV = 1) Or
                        (surface.DegreeInU = 1 And surface.DegreeInV = 2) Then
                            esb = face.Surface
                            Using esb
                                If esb.IsCylinder Then
                                    Dim cylinder As Autodesk.AutoCAD.Geometry.Cylinder = esb.BaseSurface
                                    ' Only cylinders whose axis has almost no Z component are
                                    ' kept, so vertical holes are excluded.
                                    If Math.Abs(cylinder.AxisOfSymmetry.Z) < tol * Settings.Units Then
                                        cPoint = New Point3d(Math.Round(cylinder.Origin.X, 4), Math.Round(cylinder.Origin.Y, 4), Math.Round(cylinder.Origin.Z, 4))
                                        If Not CurvedFaces.ContainsKey(cPoint) Then
                                            CurvedFaces(cPoint) = New List(Of Integer)
                                        End If
                                        CurvedFaces(cPoint).Add(index)
                                        ' MaxRadius stays at its incoming value, 0 from the
                                        ' caller, when no horizontal cylinder is found.
                                        If cylinder.Radius > MaxRadius Then MaxRadius = cylinder.Radius
                                    End If
                                End If
                            End Using
                        End If
                    End If
                End Using
                index += 1
                faceIndex += 1
            End Using
        Next
    End Sub

End Class
