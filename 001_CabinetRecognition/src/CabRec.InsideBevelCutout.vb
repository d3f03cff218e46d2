' Finds bevel faces on one cabinet solid and replaces that solid with separate bevel pieces and a
' trimmed remainder. A first pass over the solid's boundary-representation faces collects sloped
' faces by Brep index, along with their tilt angles and outward normals. A second pass runs only
' when at least one such face was found and none was a coplanar repeat. It then either slices the
' solid at a closed polyline traced along the bevel edges, or slices one clone per bevel face
' along a plane tilted from that face. Results are added to the transaction and appended to the
' caller's solid ID arrays. The input solid is then erased, and the caller's solid, index and
' counters are advanced through the ByRef parameters.
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Partial Public Class CabRec

#Region "Bevels"

    ''' <summary>
    ''' Needs the class members Trans, BTR and LT to be open for writing. New solids are appended to
    ''' BoolSolIDs and to SolidsProducedFromMiter. When a split succeeds, solt is erased and
    ''' replaced by BoolSolIDs(inx + 1), and inx is advanced, so callers must reread both. New bevel
    ''' outlines are added to Features after being transformed by mat.
    ''' </summary>
    Private Sub CheckforInsideBevelCutout(ByRef inx As Integer, ByRef BoolSolIDs() As ObjectId, ByRef BoolSolCnt As Integer, ByRef solt As Solid3d, topZ As Double, botZ As Double, ByRef solextents As Extents3d, ByRef mat As Matrix3d, ByRef Features As Collection, ByRef SolidsProducedFromMiter As Dictionary(Of Integer, ObjectId))
        Dim SolPt As Point3d
        Dim vExtSolPt As Point3d
        Dim vExtSolExtPt As Point3d
        Dim Cont As Boolean
        Dim FaceCont As Boolean
        Dim cutSucceeded As Boolean
        Dim Face As Autodesk.AutoCAD.BoundaryRepresentation.Face = Nothing
        Dim FaceLoop As BoundaryLoop
        Dim FaceCurve As Autodesk.AutoCAD.Geometry.NurbSurface = Nothing
        Dim Edge As Autodesk.AutoCAD.BoundaryRepresentation.Edge
        Dim EdgeCurve As NurbCurve3d
        Dim AreFaceEdgesLinearOrArc As Boolean
        Dim EdgeType As String = ""
        Dim FaceSurface As Autodesk.AutoCAD.Geometry.Surface
        Dim FaceEnvelope() As Interval
        Dim minU As Double
        Dim minV As Double
        Dim FaceCenter As Point2d
        Dim surfPt As PointOnSurface
        Dim FaceNormal As Vector3d
        Dim BrepMinP As Point3d
        Dim BrepMaxP As Point3d
        Dim BevelAngle As Double
        Dim BevInx As Integer
        Dim BevelFaces As New Collection
        Dim BevelFacesNormals As New Collection
        Dim uBevelEntIDs As New List(Of ObjectId)
        Dim uBevelSolCnt As Integer = 0
        Dim BevelSolid As Solid3d = Nothing
        Dim BevCurves As New Collection
        Dim FaceCurves As New Collection
        Dim allBoundedByZPlane As Plane
        Dim MinFaces As KeyValuePair(Of Integer, Integer)
        Dim FNormsKVP As KeyValuePair(Of Integer, Vector3d)
        Dim BevFacesPair As New Collection
        Dim nFaceNormal As Vector3d
        Dim AddThisFace As Boolean
        Dim DirectionIndicator As Integer = 0
        Dim DirectionConsistent As Boolean = True
        Dim xAngles As New List(Of Double)
        Dim TestFaces As Collection
        Dim Polyl As Polyline
        Dim xSolid As Solid3d
        Dim ySolid As Solid3d
        Dim BevelLayer As LayerTableRecord
        Dim ContinueFullProcess As Boolean = False

        ' The solid's overall lowest and highest points are read once and reused to test faces.
        ' The else branch later overwrites them per face.
        vExtSolPt = solt.GeometricExtents.MinPoint
        vExtSolExtPt = solt.GeometricExtents.MaxPoint
        Dim vSolExtPt As Double = Math.Abs(topZ - botZ)
        Dim SolBrep As New Brep(solt)

        Using SolBrep
            ' BevInx counts faces in enumeration order and serves as the key for every stored
            ' face. Later passes rebuild a new Brep and index SolBrep.Faces with these numbers, so
            ' both enumerations must list faces in the same order.
            BevInx = -1
            For Each Face In SolBrep.Faces
                BevInx += 1
                Using Face
                    Dim faceBB = Face.BoundBlock
                    BrepMinP = faceBB.GetMinimumPoint
                    BrepMaxP = faceBB.GetMaximumPoint
                    If Math.Abs(BrepMaxP.Z - vExtSolExtPt.Z) < 0.001 And Math.Abs(BrepMinP.Z - vExtSolExtPt.Z) < 0.001 Then
                        FaceCont = True
                    ElseIf Math.Abs(BrepMaxP.Z - vExtSolPt.Z) < 0.001 And Math.Abs(BrepMinP.Z - vExtSolPt.Z) < 0.001 Then
                        FaceCont = True
                    End If
                    ' Only faces with a single boundary loop are examined, so faces with holes
                    ' never become bevel candidates.
                    If Face.Loops.Count = 1 Then
                        FaceCurve = Face.GetSurfaceAsNurb
                        Using FaceCurve
                            ' Degree 1 in both directions means a flat face. Its loop is then
                            ' checked so that only faces bounded by straight edges (degree 1) or
                            ' arcs (degree 2) count; one higher-degree edge stops the scan.
                            If FaceCurve.DegreeInU = 1 And FaceCurve.DegreeInV = 1 Then
                                AreFaceEdgesLinearOrArc = True
                                FaceLoop = Face.Loops(0)
                                Using FaceLoop
                                    Dim numEdges = FaceLoop.Edges.Count
                                    'If its a planar face we test whether the edges are linear or arcs.
                                    For Each Edge In FaceLoop.Edges
                                        Using Edge
                                            EdgeCurve = Edge.GetCurveAsNurb()
                                            Using EdgeCurve
                                                Dim EdgeDegree = EdgeCurve.Degree
                                                If EdgeDegree <> 1 And EdgeDegree <> 2 Then
                                                    AreFaceEdgesLinearOrArc = False
                                                End If
                                            End Using
                                            Edge.Dispose()
                                        End Using
                                        If Not AreFaceEdgesLinearOrArc Then Exit For
                                    Next
                                End Using
                                FaceLoop.Dispose()

                                If AreFaceEdgesLinearOrArc Then
                                    FaceSurface = Face.Surface
                                    Using FaceSurface
                                        FaceEnvelope = FaceSurface.GetEnvelope
                                        ' These are the midpoints of the U and V parameter
                                        ' intervals, not the minima. For example, a U range of 0
                                        ' to 10 gives 5. The normal is sampled at that
                                        ' parameter-space centre.
                                        minU = FaceEnvelope(0).LowerBound + (FaceEnvelope(0).Length / 2.0)
                                        minV = FaceEnvelope(1).LowerBound + (FaceEnvelope(1).Length / 2.0)
                                        FaceCenter = New Point2d(minU, minV)
                                        surfPt = New PointOnSurface(FaceSurface, FaceCenter)
                                        Using surfPt
                                            FaceNormal = surfPt.GetNormal(FaceCenter)
                                        End Using
                                    End Using
                                    ' The surface normal points out of the solid only when the
                                    ' face is oriented to its surface, so it is flipped otherwise.
                                    If Face.IsOrientToSurface = False Then FaceNormal = FaceNormal.Negate()
                                    ' Faces that are nearly horizontal (|Z| ≤ 0.001) or nearly
                                    ' vertical walls (|Z| ≥ 0.999) are rejected here before any
                                    ' angle is computed.
                                    If Math.Abs(FaceNormal.Z) > 0.001 And Math.Abs(FaceNormal.Z) < (1 - 0.001) Then
                                        ' The angle is measured from +Z and, when it passes 90°,
                                        ' is reduced by 90°. For Z = 0.7071 this gives 45°. For Z
                                        ' = −0.5, acos gives 120°, which becomes 30° after the
                                        ' subtraction and 30 after conversion to degrees.
                                        BevelAngle = Math.Abs(Math.Acos(FaceNormal.Z))
                                        If BevelAngle > Math.PI / 2 Then
                                            BevelAngle -= (Math.PI / 2)
                                        End If
                                        BevelAngle *= 180 / Math.PI
                                        ' Both limits are exclusive, so an angle exactly equal to
                                        ' MinimumAngle or MaximumAngle is skipped.
                                        If BevelAngle > Settings.MinimumAngle And BevelAngle < Settings.MaximumAngle Then
                                            '------ Checking those slot faces against the main slot faces to check for duplicities
                                            AddThisFace = True
                                            For ss As Integer = 1 To BevelFacesNormals.Count
                                                FNormsKVP = BevelFacesNormals.Item(ss)
                                                nFaceNormal = FNormsKVP.Value
                                                ' Normals count as matching only when every
                                                ' component differs by at most 0.01. Any larger
                                                ' difference leaves the face as a new candidate.
                                                If Math.Abs(nFaceNormal.X - FaceNormal.X) > 0.01 Or Math.Abs(nFaceNormal.Y - FaceNormal.Y) > 0.01 Or Math.Abs(nFaceNormal.Z - FaceNormal.Z) > 0.01 Then
                                                Else
                                                    ' The stored face's index is kept as an Integer in
                                                    ' BevelFaces at the same 1-based position ss as its
                                                    ' normal, so the two collections stay parallel.
                                                    SolPt = SolBrep.Faces(CInt(BevelFaces.Item(ss))).Loops(0).Vertices(0).Point
                                                    If SupportFunctions.IsPointOnPlane(FaceNormal, SolPt, Face.Loops(0).Vertices(0).Point) Then
                                                        'Only one face can have these matching conditions,
                                                        'so ignore all the rest and exit
                                                        AddThisFace = False
                                                        ' The pair holds the index of the earlier face and
                                                        ' the index of the current coplanar face. Any entry
                                                        ' in BevFacesPair later blocks the whole cutting
                                                        ' stage.
                                                        MinFaces = New KeyValuePair(Of Integer, Integer)(FNormsKVP.Key, BevInx)
                                                        BevFacesPair.Add(MinFaces)
                                                        Exit For
                                                    End If
                                                End If
                                            Next
                                            If AddThisFace = False Then
                                                GoTo EndFaceCheck
                                            End If
                                            xAngles.Add(BevelAngle)
                                            ' Keys are the face index as text. Adding the same
                                            ' index twice would raise an error, but each face
                                            ' index is visited once.
                                            BevelFaces.Add(BevInx, CStr(BevInx))
                                            FNormsKVP = New KeyValuePair(Of Integer, Vector3d)(BevInx, FaceNormal)
                                            BevelFacesNormals.Add(FNormsKVP, CStr(BevInx))
                                            ' The first accepted face fixes the expected slope
                                            ' direction: −1 when its normal points down, otherwise
                                            ' +1. A normal with Z exactly 0 counts as upward.
                                            If DirectionIndicator = 0 Then
                                                'If bevel cutout then FNormal will point downwards
                                                'So DirectionIndicator will be set to -1 for bevel cutout
                                                If FaceNormal.Z < 0 Then
                                                    DirectionIndicator = -1
                                                    DirectionConsistent = True
                                                Else
                                                    DirectionIndicator = 1
                                                    DirectionConsistent = True
                                                End If
                                            Else
                                                ' A later face sloping the other way clears
                                                ' DirectionConsistent. The jump skips only the
                                                ' remaining curved-face test for this face; the face
                                                ' stays recorded.
                                                If (FaceNormal.Z > 0 And DirectionIndicator < 0) Or (FaceNormal.Z < 0 And DirectionIndicator > 0) Then
                                                    DirectionConsistent = False
                                                    GoTo EndFaceCheck
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' Faces that are straight in one parameter and quadratic or cubic in
                            ' the other, such as cylindrical or swept bevel faces, are handled
                            ' here. This branch has no near-horizontal or near-vertical filter and
                            ' no duplicate check.
                            If (FaceCurve.DegreeInU = 1 And FaceCurve.DegreeInV = 2) Or (FaceCurve.DegreeInU = 2 And FaceCurve.DegreeInV = 1) Or
                                (FaceCurve.DegreeInU = 1 And FaceCurve.DegreeInV = 3) Or (FaceCurve.DegreeInU = 3 And FaceCurve.DegreeInV = 1) Then
                                AreFaceEdgesLinearOrArc = True
                                If AreFaceEdgesLinearOrArc Then
                                    FaceSurface = Face.Surface
                                    Using FaceSurface
                                        FaceEnvelope = FaceSurface.GetEnvelope
                                        minU = FaceEnvelope(0).LowerBound + (FaceEnvelope(0).Length / 2.0)
                                        minV = FaceEnvelope(1).LowerBound + (FaceEnvelope(1).Length / 2.0)
                                        FaceCenter = New Point2d(minU, minV)
                                        surfPt = New PointOnSurface(FaceSurface, FaceCenter)
                                        Using surfPt
                                            FaceNormal = surfPt.GetNormal(FaceCenter)
                                            If Face.IsOrientToSurface = False Then FaceNormal = FaceNormal.Negate()
                                            ' The dot product with the unit Z axis equals the
                                            ' normal's Z component, so this is the same angle as
                                            ' the flat-face branch without Abs. The same reduction
                                            ' past 90° follows.
                                            BevelAngle = Math.Acos(FaceNormal.DotProduct(New Vector3d(0, 0, 1)))
                                            If BevelAngle > Math.PI / 2 Then
                                                BevelAngle -= (Math.PI / 2)
                                            End If
                                            BevelAngle *= 180 / Math.PI
                                        End Using
                                    End Using
                                    If BevelAngle > Settings.MinimumAngle And BevelAngle < Settings.MaximumAngle Then
                                        'Bevels and round faces will both come through here, so every angle found
                                        'is kept. If the collection holds only one kind of face, then the range
                                        'of angles will be 0 (zero); otherwise the range value increases.
                                        xAngles.Add(BevelAngle)
                                        BevelFaces.Add(BevInx, CStr(BevInx))
                                        FNormsKVP = New KeyValuePair(Of Integer, Vector3d)(BevInx, FaceNormal)
                                        BevelFacesNormals.Add(FNormsKVP, CStr(BevInx))
                                        If DirectionIndicator = 0 Then
                                            'If bevel cutout then FNormal will point downwards
                                            'So DirectionIndicator will be set to -1 for bevel cutout
                                            If FaceNormal.Z < 0 Then
                                                DirectionIndicator = -1
                                                DirectionConsistent = True
                                            Else
                                                DirectionIndicator = 1
                                                DirectionConsistent = True
                                            End If
                                        Else
                                            ' Unlike the flat-face branch, an opposing direction
                                            ' here only clears the flag and the face remains
                                            ' recorded.
                                            If (FaceNormal.Z > 0 And DirectionIndicator < 0) Or (FaceNormal.Z < 0 And DirectionIndicator > 0) Then
                                                DirectionConsistent = False
                                            End If
                                        End If
                                    End If
                                End If
                            End If
' The jump target sits inside the FaceCurve Using block, so the surface is still disposed when a
' flat face is skipped.
EndFaceCheck:
                        End Using
                    End If
                End Using
                Face.Dispose()
            Next 'Face
        End Using
        SolBrep.Dispose()
        ' Cutting starts only when at least one bevel face was recorded and no coplanar repeat was
        ' found.
        If BevelFaces.Count > 0 And BevFacesPair.Count = 0 Then
            Dim xangle As Double
            Dim BevelSize As Double
            SolBrep = New Brep(solt)
            Using SolBrep
                ' The traced-outline method is used only for solids on layer "BevelCurve" whose
                ' bevel faces all slope the same way. Every other case falls to the per-face
                ' slicing in the else branch.
                If solt.Layer = "BevelCurve" And DirectionConsistent = True Then
                    ' All recorded angles must agree within 0.001°. xangle keeps the first angle,
                    ' and it is later used for the offset and the layer name. For example, 45.0
                    ' and 45.0005 pass, while 45 and 30 stop the loop.
                    For j As Integer = 0 To xAngles.Count - 1
                        If xangle = 0 Then
                            xangle = xAngles(j)
                            AreFaceEdgesLinearOrArc = True
                        ElseIf Math.Abs(xAngles(j) - xangle) < 0.001 Then
                            AreFaceEdgesLinearOrArc = True
                        Else
                            AreFaceEdgesLinearOrArc = False
                            Exit For
                        End If
                    Next
                    If AreFaceEdgesLinearOrArc Then
                        'Get all edges from top faces
                        TestFaces = New Collection
                        For Each res As Integer In BevelFaces
                            Face = SolBrep.Faces(res)
                            ' For downward-facing bevels the lowest point of the face is used,
                            ' otherwise the highest. SolPt keeps the value from the last face, and
                            ' that value fixes the slicing height below.
                            If DirectionIndicator < 0 Then
                                SolPt = Face.BoundBlock.GetMinimumPoint
                            Else
                                SolPt = Face.BoundBlock.GetMaximumPoint
                            End If
                            If Face.Loops.Count = 1 Then
                                FaceLoop = Face.Loops(0)
                                Using FaceLoop
                                    For Each Edge In FaceLoop.Edges
                                        ' Takes the first edge whose two vertices share a Z within
                                        ' 0.001 of that height, which is the face's horizontal
                                        ' boundary at the bevel rim.
                                        If (Math.Abs(Edge.Vertex1.Point.Z - Edge.Vertex2.Point.Z) < 0.001) And (Math.Abs(Edge.Vertex1.Point.Z - SolPt.Z) < 0.001) Then
                                            TestFaces.Add(Edge.Curve)
                                            Exit For
                                        End If
                                    Next
                                End Using
                            End If
                        Next
                        Dim eEnty As Entity = Nothing
                        If TestFaces.Count > 0 Then
                            ' The collected rim edges are ordered end to end and joined into one
                            ' entity on a horizontal plane at the rim height. The source curves
                            ' are disposed once converted.
                            SupportFunctions.OrderEdges(TestFaces)
                            allBoundedByZPlane = New Plane(New Point3d(0, 0, SolPt.Z), New Vector3d(0, 0, 1))
                            eEnty = SupportFunctions.ConvertLoopToEntity(TestFaces, allBoundedByZPlane, False)
                            For Each Item As Object In TestFaces
                                Item.Dispose()
                            Next
                        End If

                        TestFaces.Clear()
                        If Not IsNothing(eEnty) Then
                            ' Continues only when the joined result is a closed Polyline. Any
                            ' other entity type or an open outline produces nothing in this
                            ' branch.
                            If eEnty.GetType.Name.ToUpper = "POLYLINE" Then
                                Polyl = eEnty
                                If Polyl.Closed = True Then
                                    xSolid = solt.Clone
                                    allBoundedByZPlane = New Plane(Polyl.StartPoint, New Vector3d(0, 0, 1))
                                    Try
                                        ' The clone is split by a horizontal plane through the
                                        ' outline's start point. xSolid keeps one side, and with
                                        ' True the other side is returned as ySolid. Any exception
                                        ' is swallowed and nothing is added.
                                        ySolid = xSolid.Slice(allBoundedByZPlane, True)
                                        Try
                                            ' 0.000001 is the volume below which a piece is
                                            ' treated as empty.
                                            If xSolid.MassProperties.Volume > 0.000001 Then
                                                Cont = True
                                            End If
                                            If Cont Then
                                                ' The rim height itself is used as the bevel depth.
                                                ' The polyline gets that value as thickness at
                                                ' elevation 0 with a +Z normal.
                                                BevelSize = SolPt.Z
                                                ' The horizontal run of the bevel is tan(angle)
                                                ' times the depth, negated. For example, 45° at
                                                ' depth 18 gives tan(45°) × −18 = −18.
                                                Dim dTan As Double = Math.Tan(xangle * (Math.PI / 180)) * -BevelSize
                                                Polyl.Elevation = 0
                                                Polyl.Thickness = BevelSize
                                                Polyl.Normal = allBoundedByZPlane.Normal
                                                ContinueFullProcess = True
                                                ' The layer name encodes the angle with two
                                                ' decimals, then the converted horizontal run and
                                                ' the converted absolute depth, each with
                                                ' Settings.Decs decimals, joined by underscores. For
                                                ' 45° this begins "BevelInside_45.00_".
                                                EdgeType = "BevelInside_" & FormatNumber(Math.Round(xangle, 1), 2, TriState.UseDefault, TriState.UseDefault, TriState.False) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(dTan), Settings.Decs, TriState.UseDefault, TriState.UseDefault, TriState.False) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(BevelSize)), Settings.Decs, TriState.UseDefault, TriState.UseDefault, TriState.False)
                                                If Not (LT.Has(EdgeType)) Then
                                                    BevelLayer = New LayerTableRecord
                                                    BevelLayer.Name = EdgeType
                                                    LT.Add(BevelLayer)
                                                    Trans.AddNewlyCreatedDBObject(BevelLayer, True)
                                                End If
                                                ' When enabled, the outline is replaced by its first
                                                ' offset curve at distance dTan, which moves it from
                                                ' the rim to the other edge of the bevel.
                                                If Settings.MoveBevelsToTopEdge Then
                                                    Dim objCol = Polyl.GetOffsetCurves(dTan)
                                                    If objCol.Count > 0 Then
                                                        Polyl.Dispose()
                                                        Polyl = objCol.Item(0).Clone
                                                    End If
                                                End If
                                                Polyl.Layer = EdgeType
                                                BTR.AppendEntity(Polyl)
                                                Trans.AddNewlyCreatedDBObject(Polyl, True)
                                                ' The outline is reopened from the transaction after
                                                ' being added, then moved by mat and handed to the
                                                ' caller through Features.
                                                Polyl = Trans.GetObject(Polyl.ObjectId, OpenMode.ForWrite)
                                                Polyl.TransformBy(mat)
                                                Features.Add(Polyl)
                                            End If
                                            ' ySolid is kept only if xSolid was non-empty and
                                            ' ySolid itself has volume. It goes on layer "0" and
                                            ' is extruded by the bevel depth before being
                                            ' recorded.
                                            If ySolid.MassProperties.Volume < 0.000001 Then
                                                Cont = False
                                            End If
                                            If Cont Then
                                                ySolid.Layer = "0"
                                                BTR.AppendEntity(ySolid)
                                                Trans.AddNewlyCreatedDBObject(ySolid, True)
                                                ExtrudeSolidFace(ySolid, Math.Abs(BevelSize), True)
                                                uBevelEntIDs.Add(ySolid.ObjectId)
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Each bevel face is handled on its own here. Entries are the face index
                    ' paired with its outward normal, in the order they were recorded.
                    For Each Item As Object In BevelFacesNormals
                        FNormsKVP = Item
                        Face = SolBrep.Faces(FNormsKVP.Key)
                        vExtSolPt = Face.BoundBlock.GetMinimumPoint
                        vExtSolExtPt = Face.BoundBlock.GetMaximumPoint
                        FaceNormal = FNormsKVP.Value
                        ' Picks the rim height on the face in the direction its normal points:
                        ' lowest for downward normals, highest otherwise.
                        If FaceNormal.Z < 0 Then
                            SolPt = vExtSolPt
                        Else
                            SolPt = vExtSolExtPt
                        End If
                        'Get all edges from top faces
                        If Face.Loops.Count = 1 Then
                            FaceLoop = Face.Loops(0)
                            Using FaceLoop
                                For Each Edge In FaceLoop.Edges
                                    ' The horizontal rim edge supplies the edge direction (held in
                                    ' nFaceNormal) and its start point. If no such edge exists,
                                    ' both keep their earlier values.
                                    If (Math.Abs(Edge.Vertex1.Point.Z - Edge.Vertex2.Point.Z) < 0.001) And (Math.Abs(Edge.Vertex1.Point.Z - SolPt.Z) < 0.001) Then
                                        nFaceNormal = Edge.Vertex1.Point.GetVectorTo(Edge.Vertex2.Point)
                                        SolPt = Edge.Vertex1.Point
                                        Exit For
                                    End If
                                Next
                            End Using
                        End If
                        'Get the angle between the face normal and the Z axis
                        BevelAngle = Math.Abs(Math.Acos(FaceNormal.Z))
                        If BevelAngle > Math.PI / 2 Then
                            BevelAngle -= (Math.PI / 2)
                        End If
                        ' The face normal is rebuilt by tilting about the rim edge: a vector
                        ' perpendicular to the edge and the normal is rotated by the bevel angle
                        ' around the edge, then crossed back with the edge to give the cutting
                        ' plane's normal.
                        Dim myVec As Vector3d = nFaceNormal.CrossProduct(FaceNormal)
                        myVec = myVec.RotateBy(BevelAngle, nFaceNormal)
                        FaceNormal = myVec.CrossProduct(nFaceNormal)
                        ' The cutting plane passes through the rim point, so each bevel face gives
                        ' one slice of a fresh clone of the original solid.
                        allBoundedByZPlane = New Plane(SolPt, FaceNormal)

                        BevelSolid = solt.Clone
                        Try
                            ' Slice keeps one side of the clone and discards the other. A failure
                            ' leaves Cont False and nothing is added for this face.
                            BevelSolid.Slice(allBoundedByZPlane)
                            cutSucceeded = True
                        Catch ex As SystemException
                            cutSucceeded = False
                            Cont = False
                        End Try
                        If cutSucceeded = True Then
                            Cont = True
                            Try
                                ' An empty result or an error while reading the volume also
                                ' discards the piece.
                                If BevelSolid.MassProperties.Volume < 0.000001 Then
                                    Cont = False
                                End If
                            Catch ex As Exception
                                Cont = False
                            End Try
                        End If
                        If Cont = True Then
                            ' All pieces from this branch share one layer named "Bevel", which is
                            ' created the first time it is needed.
                            If Not (LT.Has("Bevel")) Then
                                BevelLayer = New LayerTableRecord
                                BevelLayer.Name = "Bevel"
                                LT.Add(BevelLayer)
                                Trans.AddNewlyCreatedDBObject(BevelLayer, True)
                            End If
                            BevelSolid.Layer = "Bevel"
                            BTR.AppendEntity(BevelSolid)
                            Trans.AddNewlyCreatedDBObject(BevelSolid, True)
                            uBevelEntIDs.Add(BevelSolid.ObjectId)
                            uBevelSolCnt += 1
                        End If

                        ' The local solid object is disposed once per face whether or not it was
                        ' added. A solid that was added stays reachable by its recorded ObjectId.
                        If Not IsNothing(BevelSolid) Then
                            If Not BevelSolid.IsDisposed Then BevelSolid.Dispose()
                        End If
                    Next
                End If
            End Using
            ' Nothing further happens, and solt is left untouched, unless at least one piece was
            ' produced.
            If uBevelEntIDs.Count > 0 Then
                If ContinueFullProcess = False Then
                    ' In the per-face path, the remainder is a clone of the original minus a clone
                    ' of every bevel piece. If it has volume, it is recorded as one more piece.
                    Dim TopBevelSolid As Solid3d = solt.Clone
                    Try
                        For Each id In uBevelEntIDs
                            Dim tSolid As Solid3d = Trans.GetObject(id, OpenMode.ForWrite)
                            TopBevelSolid.BooleanOperation(BooleanOperationType.BoolSubtract, tSolid.Clone)
                        Next
                        cutSucceeded = True
                    Catch ex As Exception
                        cutSucceeded = False
                    End Try
                    ' cutSucceeded here reflects the subtraction. When the subtraction did not
                    ' run, it keeps the value from the last slice in the else branch, or False.
                    If cutSucceeded = True Then
                        Cont = True
                        Try
                            If TopBevelSolid.MassProperties.Volume < 0.000001 Then
                                Cont = False
                            End If
                        Catch ex As Exception
                            Cont = False
                        End Try
                        If Cont = True Then
                            BTR.AppendEntity(TopBevelSolid)
                            Trans.AddNewlyCreatedDBObject(TopBevelSolid, True)
                            uBevelEntIDs.Add(TopBevelSolid.ObjectId)
                            uBevelSolCnt += 1
                        End If
                        If Not IsNothing(TopBevelSolid) Then
                            If Not TopBevelSolid.IsDisposed Then TopBevelSolid.Dispose()
                        End If
                    End If
                End If
                ' On success, every piece joins the caller's arrays. BoolSolIDs grows by one slot
                ' per piece, and BoolSolCnt stays equal to its length.
                If cutSucceeded = True Or ContinueFullProcess = True Then
                    For n As Integer = 0 To uBevelEntIDs.Count - 1
                        BevelSolid = Trans.GetObject(uBevelEntIDs.Item(n), OpenMode.ForWrite)
                        ReDim Preserve BoolSolIDs(BoolSolCnt)
                        BoolSolIDs(BoolSolCnt) = BevelSolid.ObjectId
                        _CurrentSolidEntities.Add(BoolSolIDs(UBound(BoolSolIDs)))
                        BoolSolCnt += 1
                        ' Keys are the dictionary's current count, so they run 0, 1, 2… as long as
                        ' entries are only added this way.
                        SolidsProducedFromMiter.Add(SolidsProducedFromMiter.Count, BevelSolid.ObjectId)
                    Next
                Else
                    ' On failure, every piece already added to the drawing is erased so that no
                    ' partial result remains.
                    For n As Integer = 0 To uBevelEntIDs.Count - 1
                        BevelSolid = Trans.GetObject(uBevelEntIDs.Item(n), OpenMode.ForWrite)
                        BevelSolid.Erase()
                    Next
                End If
                ' The processed solid is removed from the drawing. The caller's solid becomes the
                ' next entry in BoolSolIDs, which is opened for writing and cleaned, and inx moves
                ' to it.
                If uBevelEntIDs.Count > 0 And (cutSucceeded Or ContinueFullProcess) Then
                    If Not IsNothing(solt) Then
                        If Not solt.IsDisposed Then
                            solt.Erase()
                            solt.Dispose()
                        End If
                    End If
                    inx += 1
                    _CurrentSolidEntities.Add(BoolSolIDs(inx))
                    solt = Trans.GetObject(BoolSolIDs(inx), OpenMode.ForWrite)
                    solt.CleanBody()
                End If
            End If
        End If


    End Sub


#End Region

End Class
