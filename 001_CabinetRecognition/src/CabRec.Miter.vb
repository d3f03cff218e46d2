' Finds the miter or taper faces of a 3D solid panel from its boundary representation and draws
' each one as a thickened polyline on a layer whose name holds the angle, width and depth.
' CreateMiter takes one of two paths. If MiterFeatureCol already has an entry for the solid, the
' face normals stored there locate the two faces, and their shared edge gives one taper segment.
' Otherwise it scans for tilted ruled faces within the Settings angle limits and, when exactly two
' are found, walks the edges of the top and then the bottom face to build chains of TaperData.
' Every chain in allTaperLoops becomes a Polyline that is added to the layer table, BTR and Trans,
' transformed by mat and appended to Features, and completed is set from what was drawn.
Imports Objects = System.Object
Imports DS = Autodesk.AutoCAD.DatabaseServices
Imports GEO = Autodesk.AutoCAD.Geometry
Imports EDM = Autodesk.AutoCAD.Internal
Imports BRP = Autodesk.AutoCAD.BoundaryRepresentation
Imports WND = Autodesk.AutoCAD.Windows

Partial Public Class CabRec

#Region "Methods"

#Region "Creation"
    ''' <summary>
    ''' minPt and maxPt bound the feature and solextents bounds the whole solid, both in the frame
    ''' the brep is read in; mat is applied to each polyline only after it is in the database.
    ''' completed is only ever assigned when at least one polyline was drawn, so the caller's value
    ''' survives otherwise. The class members LT, BTR, Trans, Units, CutPlaneLayerName and Settings
    ''' must be ready before the call.
    ''' </summary>
    Private Sub CreateMiter(ByRef Features As Microsoft.VisualBasic.Collection, ByRef solt As DS.Solid3d, topZ As Double, botZ As Double, maxPt As GEO.Point3d, minPt As GEO.Point3d, solextents As DS.Extents3d,
                             length As Double, width As Double, mat As GEO.Matrix3d, ByRef completed As Boolean, ByRef MiterFeatureCol As Dictionary(Of Integer, MiterFeatureInfo))

        Dim miterExists As Boolean = False
        Dim miterInside As Boolean = False
        Dim height As Double = Math.Abs(topZ - botZ)
        ' The feature counts as inside the panel only if it stays strictly within the solid's
        ' extents on all four X and Y sides, by more than 0.001 each. Touching any side, even
        ' within tolerance, leaves miterInside False.
        If minPt.X > solextents.MinPoint.X And minPt.Y > solextents.MinPoint.Y And Math.Abs(minPt.X - solextents.MinPoint.X) > 0.001 And Math.Abs(minPt.Y - solextents.MinPoint.Y) > 0.001 And
            maxPt.X < solextents.MaxPoint.X And maxPt.Y < solextents.MaxPoint.Y And Math.Abs(maxPt.X - solextents.MaxPoint.X) > 0.001 And Math.Abs(maxPt.Y - solextents.MaxPoint.Y) > 0.001 Then
            miterInside = True 'Apply offset if taper inside panel
        End If

        Dim sharedEdges As Microsoft.VisualBasic.Collection
        Dim edgePoints As List(Of GEO.Point3d)

        Dim taperFeature As Boolean = False
        Dim fInfo As MiterFeatureInfo
        ' Looks up the keys 0 to Count-1, so it expects contiguous integer keys, and a missing key
        ' throws KeyNotFoundException. It stops at the first entry whose SolidId is this solid,
        ' leaving that entry in fInfo.
        For i As Integer = 0 To MiterFeatureCol.Count - 1
            fInfo = MiterFeatureCol.Item(i)
            If fInfo.SolidId = solt.ObjectId Then
                taperFeature = True
                Exit For
            End If
        Next

        ' miterLines and lineNorms are filled together and shrunk together, so position n of one
        ' always pairs with position n of the other (both 1-based).
        Dim miterLines As New Microsoft.VisualBasic.Collection 'List of face indexes
        Dim lineNorms As New Microsoft.VisualBasic.Collection 'List of face normals
        ' Each item is itself a Collection of TaperData that ends up as one polyline in the
        ' drawing loop below.
        Dim allTaperLoops As New Microsoft.VisualBasic.Collection 'Collection of Taperdata lists
        Dim norm As GEO.Vector3d
        Dim minPt1, maxPt1 As GEO.Point3d
        Dim bBox As GEO.BoundBlock3d = Nothing
        Dim cnt As Integer
        ' Ends up holding the outer-loop edge count of the last face whose NURB surface was degree
        ' 1 by 1. It is compared with the miter face count to decide the inside case.
        Dim miterEdges As Integer = 0
        Dim pline As DS.Polyline = Nothing

        Using br As BRP.Brep = New BRP.Brep(solt)
            Dim Angle As Double
            Dim lineFace As BRP.Face = Nothing
            Dim lineDir As Integer = -1
            Dim topFaceIdx As Integer = -1
            Dim bottomFaceIdx As Integer = -1
            Dim idx As Integer = -1
            Dim topArea, bottomArea As Double
            ' Reset so the check after the face scan can tell whether both stored normals were
            ' matched to a face index.
            fInfo.Face1 = -1
            fInfo.Face2 = -1

            ' Known taper: the faces are identified by the normals already stored in fInfo rather
            ' than by measuring tilt.
            If taperFeature Then
                Dim srf As GEO.Surface
                Dim paramEnv() As GEO.Interval
                Dim u1 As Double
                Dim v1 As Double
                Dim surfPt2d As GEO.Point2d
                Dim ptOnSurf As GEO.PointOnSurface
                Dim startPlane As GEO.Plane
                Dim loopElev As Double

                For Each lineFace In br.Faces
                    ' idx is the face's position in br.Faces and is later used to fetch the same
                    ' face again by index.
                    idx += 1
                    Using lineFace
                        bBox = lineFace.BoundBlock
                        minPt1 = bBox.GetMinimumPoint
                        maxPt1 = bBox.GetMaximumPoint
                        ' A face is flat at the top when both its minimum and maximum Z lie within
                        ' 0.001 of maxPt.Z, and likewise at the bottom with minPt.Z. lineDir
                        ' records which one was seen last.
                        If (Math.Abs(maxPt1.Z - maxPt.Z) < 0.001 And Math.Abs(minPt1.Z - maxPt.Z) < 0.001) Then 'Top face
                            topFaceIdx = idx
                            lineDir = 1
                        ElseIf (Math.Abs(maxPt1.Z - minPt.Z) < 0.001 And Math.Abs(minPt1.Z - minPt.Z) < 0.001) Then 'Bottom face
                            bottomFaceIdx = idx
                            lineDir = 2
                        End If

                        srf = lineFace.Surface
                        Using srf
                            paramEnv = srf.GetEnvelope
                            ' Samples the normal at the middle of the surface's parameter
                            ' envelope, which for a planar face is the normal everywhere.
                            u1 = paramEnv(0).LowerBound + (paramEnv(0).Length / 2)
                            v1 = paramEnv(1).LowerBound + (paramEnv(1).Length / 2)
                            surfPt2d = New GEO.Point2d(u1, v1)

                            ptOnSurf = New GEO.PointOnSurface(srf, surfPt2d)
                            Using ptOnSurf
                                norm = ptOnSurf.GetNormal(surfPt2d)
                            End Using
                        End Using

                        ' When the face runs against its underlying surface, the surface normal
                        ' points into the solid, so it is flipped to point outward.
                        If lineFace.IsOrientToSurface = False Then
                            norm = norm.Negate
                        End If

                        ' The face whose outward normal equals a stored normal takes that slot's
                        ' index. A face matching neither slot is ignored.
                        If norm.Equals(fInfo.Face1_Normal) Then
                            fInfo.Face1 = idx
                        ElseIf norm.Equals(fInfo.Face2_Normal) Then
                            fInfo.Face2 = idx
                        End If
                    End Using
                Next

                If fInfo.Face1 >= 0 And fInfo.Face2 >= 0 Then
                    ' The edge points are used only when the two faces share exactly one edge.
                    ' Collection indexing is 1-based, so Item(1) is that edge, and its first two
                    ' points become the taper's bottom edge.
                    sharedEdges = SupportFunctions.DoFacesShareEdge(solt, fInfo.Face1, fInfo.Face2, Nothing, False)
                    If sharedEdges.Count = 1 Then
                        edgePoints = CType(sharedEdges.Item(1), List(Of GEO.Point3d))
                        fInfo.BottomEdge_Pt1 = edgePoints(0)
                        fInfo.BottomEdge_Pt2 = edgePoints(1)
                    End If
                End If

                ' The top face is preferred over the bottom one as the reference for the sketch
                ' plane.
                If topFaceIdx <> -1 Then
                    lineDir = 1
                    idx = topFaceIdx
                    If idx <> -1 Then
                        lineFace = br.Faces(topFaceIdx)
                    End If
                Else
                    lineDir = 2
                    idx = bottomFaceIdx
                    If idx <> -1 Then
                        lineFace = br.Faces(bottomFaceIdx)
                    End If
                End If

                Using lineFace
                    ' Any vertex of the flat face gives its Z, and that is all the plane needs,
                    ' because its normal is forced to plus or minus Z.
                    Dim startPt As GEO.Point3d = lineFace.Loops(0).Vertices(0).Point
                    If lineDir = 1 Then
                        norm = New GEO.Vector3d(0.0, 0.0, 1.0)
                    Else
                        norm = New GEO.Vector3d(0.0, 0.0, -1.0)
                    End If

                    startPlane = New GEO.Plane(startPt, norm)

                    ' Move the plane to the origin
                    Dim mp3d As GEO.Point3d = startPlane.PointOnPlane
                    ' Only X and Y are shifted, so the plane keeps its height and now passes
                    ' through (0, 0, Z) above or below the WCS origin.
                    Dim mat3d As GEO.Matrix3d =
                        GEO.Matrix3d.Displacement(New GEO.Vector3d(-mp3d.X, -mp3d.Y, 0))
                    startPlane.TransformBy(mat3d)

                    ' Polyline elevation is measured along its normal. For a -Z normal the sign is
                    ' flipped, so a bottom face at Z = 5 gives elevation -5.
                    loopElev = mp3d.Z
                    norm = startPlane.Normal

                    If norm.Z < 0 Then
                        loopElev = -loopElev
                    End If
                End Using

                'Check if here's a miter angle
                If (Math.Abs(fInfo.Face1_Normal.Z) > 0.001 And Math.Abs(fInfo.Face1_Normal.Z) < 0.999) Then
                    ' Acos of |Z| gives 0 to 90 degrees, and its complement is the face's tilt
                    ' from vertical. Example: Z = 0.5 or -0.5 gives 60 and then 30. Near-flat
                    ' and near-vertical normals skip this, leaving Angle at 0 and the width below
                    ' at 0.
                    Angle = Math.Abs(Math.Acos(Math.Abs(fInfo.Face1_Normal.Z)))
                    ' Angle becomes the tilt of Face1 from vertical, in degrees. It feeds only the
                    ' width below; the stored angle comes from fInfo.
                    If (Angle > (Math.PI / 2)) Then
                        Angle = Angle - (Math.PI / 2)
                    End If
                    Angle = (Math.PI / 2) - Angle
                    Angle = Angle * (180 / Math.PI)
                End If

                Dim taperInfo As New TaperData()

                If lineDir = 1 Then
                    ' Depth is the vertical distance from the flat face used for the plane down or
                    ' up to the shared edge. Example: maxPt.Z = 18 and an edge at Z = 8 give 10.
                    taperInfo.depth = Math.Abs(maxPt.Z - fInfo.BottomEdge_Pt1.Z)
                Else
                    taperInfo.depth = Math.Abs(minPt.Z - fInfo.BottomEdge_Pt1.Z)
                End If

                taperInfo.elev = loopElev
                ' Width is twice the horizontal run of the tilted face across the depth. Example:
                ' Angle 30 and depth 10 give 2 × 0.577 × 10 = 11.55.
                taperInfo.wid = 2 * (Math.Tan(Angle * (Math.PI / 180)) * taperInfo.depth)
                taperInfo.ang = fInfo.Angle
                taperInfo.pt1 = fInfo.BottomEdge_Pt1
                taperInfo.pt2 = fInfo.BottomEdge_Pt2
                ' A Face1 normal with zero or negative Z marks the taper as opening upward.
                If fInfo.Face1_Normal.Z > 0 Then
                    taperInfo.taperUp = False
                Else
                    taperInfo.taperUp = True
                End If

                ' Each TaperData gets its own copy of the plane. The drawing loop disposes the
                ' copy taken from a chain's first item.
                taperInfo.pln = startPlane.Clone

                ' A one-item chain, drawn as a polyline from pt1 to pt2.
                Dim taperCol As New Microsoft.VisualBasic.Collection
                taperCol.Add(taperInfo)
                allTaperLoops.Add(taperCol)
            Else
                ' Unknown feature: every face is checked as a miter candidate, and the top and
                ' bottom flat faces are recorded along the way.
                For Each lineFace In br.Faces
                    idx += 1
                    Using lineFace
                        bBox = lineFace.BoundBlock
                        minPt1 = bBox.GetMinimumPoint
                        maxPt1 = bBox.GetMaximumPoint

                        If (Math.Abs(maxPt1.Z - maxPt.Z) < 0.001 And Math.Abs(minPt1.Z - maxPt.Z) < 0.001) Then 'Top face
                            topFaceIdx = idx
                        ElseIf (Math.Abs(maxPt1.Z - minPt.Z) < 0.001 And Math.Abs(minPt1.Z - minPt.Z) < 0.001) Then 'Bottom face
                            bottomFaceIdx = idx
                        End If

                        ' Only faces with a single boundary loop and a degree 1 by 1 NURB surface
                        ' are candidates, and every edge of the outer loop must be degree 1 or 2.
                        If lineFace.Loops.Count = 1 Then
                            Dim lineNurb As GEO.NurbSurface
                            Dim lineDirValid As Boolean
                            lineDirValid = True

                            lineNurb = lineFace.GetSurfaceAsNurb()
                            Using lineNurb

                                If lineNurb.DegreeInU = 1 And lineNurb.DegreeInV = 1 Then

                                    Dim outerLoop As BRP.BoundaryLoop
                                    outerLoop = lineFace.Loops(0)
                                    Using outerLoop
                                        miterEdges = outerLoop.Edges.Count
                                        For Each lineEdge As BRP.Edge In outerLoop.Edges
                                            Using lineEdge
                                                Dim lineEdgeNURB As GEO.NurbCurve3d = lineEdge.GetCurveAsNurb()
                                                Using lineEdgeNURB
                                                    Dim curveDegree As Integer = lineEdgeNURB.Degree
                                                    ' One edge of another degree disqualifies the whole
                                                    ' face and stops the edge scan.
                                                    If curveDegree <> 1 And curveDegree <> 2 Then
                                                        lineDirValid = False
                                                    End If
                                                End Using
                                            End Using
                                            If Not lineDirValid Then
                                                Exit For
                                            End If
                                        Next

                                    End Using

                                    If lineDirValid Then

                                        Dim lowBoundU As Double
                                        Dim lengthU As Double
                                        Dim lowBoundV As Double
                                        Dim lengthV As Double
                                        Dim u1 As Double
                                        Dim v1 As Double
                                        Dim surfPt2d As GEO.Point2d

                                        Dim srf As GEO.Surface = lineFace.Surface
                                        Using srf
                                            Dim paramEnv() As GEO.Interval
                                            paramEnv = srf.GetEnvelope

                                            lowBoundU = paramEnv(0).LowerBound
                                            lengthU = paramEnv(0).Length
                                            lowBoundV = paramEnv(1).LowerBound
                                            lengthV = paramEnv(1).Length

                                            u1 = lowBoundU + (lengthU / 2)
                                            v1 = lowBoundV + (lengthV / 2)
                                            surfPt2d = New GEO.Point2d(u1, v1)

                                            Dim ptOnSurf As New GEO.PointOnSurface(srf, surfPt2d)

                                            Using ptOnSurf
                                                norm = ptOnSurf.GetNormal(surfPt2d)
                                            End Using
                                        End Using


                                        If lineFace.IsOrientToSurface = False Then
                                            norm = norm.Negate
                                        End If

                                        ' Normals that are nearly horizontal or nearly vertical
                                        ' are skipped, because those faces are vertical sides or
                                        ' the flat top and bottom.
                                        If Math.Abs(norm.Z) > 0.001 And Math.Abs(norm.Z) < 0.999 Then
                                            ' No absolute value is taken here. Z = 0.5 gives 60
                                            ' degrees and Z = -0.5 gives 120 minus 90 = 30
                                            ' degrees, and that value is then tested against the
                                            ' limits.
                                            Angle = Math.Abs(Math.Acos(norm.Z))
                                            If Angle > Math.PI / 2 Then
                                                Angle = Angle - (Math.PI / 2)
                                            End If
                                            Angle = Angle * (180 / Math.PI)

                                            ' Both Settings limits are exclusive, so a face
                                            ' exactly at MinimumAngle or MaximumAngle is not a
                                            ' miter.
                                            If Angle > Settings.MinimumAngle And Angle < Settings.MaximumAngle Then
                                                miterLines.Add(idx)
                                                lineNorms.Add(norm)
                                            End If
                                        End If

                                    End If

                                End If

                            End Using

                        End If
                    End Using
                Next
            End If
            ' The count is taken before the edge walk below removes items, because the completed
            ' check at the end needs the original number.
            cnt = miterLines.Count
            ' The inside case also needs every counted miter face to match the edge count and both
            ' flat faces to exist. If the bottom face is larger than the top, the top is dropped
            ' and the miter is treated as not inside, so the walk starts from the bottom.
            If miterInside And cnt = miterEdges And topFaceIdx <> -1 And bottomFaceIdx <> -1 Then 'If the miter is inside the panel
                lineFace = br.Faces(topFaceIdx)
                Using lineFace
                    topArea = lineFace.GetSurfaceArea
                End Using
                lineFace = br.Faces(bottomFaceIdx)
                Using lineFace
                    bottomArea = lineFace.GetSurfaceArea
                End Using
                If bottomArea > topArea Then
                    topFaceIdx = -1
                    miterInside = False
                End If
            End If

            ' The edge walk runs only when exactly two miter faces were found. Any other count
            ' draws nothing on this path.
            If miterLines.Count = 2 Then
                Dim addPline As Boolean = True
                Dim planeDir As Boolean = True
                Dim topBeforeBot As Boolean = False
                'Variables needed for elevation calc (in cases with tapers)
                Dim eachLoop As BRP.BoundaryLoop
                Dim startPt As GEO.Point3d
                Dim startPlane As GEO.Plane
                Dim mp3d As GEO.Point3d
                Dim mat3d As GEO.Matrix3d
                Dim loopElev As Double

                ' First pass walks the top face (planeDir True) and the second walks the bottom.
                ' The loop ends early once both miter faces have been used.
                While addPline
                    'then test if top and/or bottom faces have edges of taper and/or miter
                    If planeDir Then
                        idx = topFaceIdx
                        If idx <> -1 Then
                            lineFace = br.Faces(topFaceIdx)
                        End If
                    Else
                        idx = bottomFaceIdx
                        If idx <> -1 Then
                            lineFace = br.Faces(bottomFaceIdx)
                        End If
                    End If

                    ' A missing top or bottom face makes its pass do nothing, and the state switch
                    ' at the end of the loop still moves on.
                    If idx <> -1 Then
                        Using lineFace
                            'Get the normal and elevation of selected face
                            startPt = lineFace.Loops(0).Vertices(0).Point
                            If planeDir Then
                                norm = New GEO.Vector3d(0.0, 0.0, 1.0)
                            Else
                                norm = New GEO.Vector3d(0.0, 0.0, -1.0)
                            End If

                            startPlane = New GEO.Plane(startPt, norm)

                            ' Move the plane to the origin
                            mp3d = startPlane.PointOnPlane
                            mat3d =
                                GEO.Matrix3d.Displacement(New GEO.Vector3d(-mp3d.X, -mp3d.Y, 0))
                            startPlane.TransformBy(mat3d)

                            loopElev = mp3d.Z
                            norm = startPlane.Normal

                            If norm.Z < 0 Then
                                loopElev = -loopElev
                            End If
                            ' Each boundary loop of the flat face gets its own remainingTapers
                            ' list, so the outer edge and any holes form separate chains.
                            For Each eachLoop In lineFace.Loops
                                Dim remainingTapers As New Microsoft.VisualBasic.Collection 'List of TaperData

                                Dim loopTyp As BRP.LoopType
                                Dim eachEdge As BRP.Edge
                                Dim eachEdgeLoop As BRP.BoundaryLoop
                                Dim eachEdgeFace As BRP.Face
                                Dim extOpen As Double

                                Using eachLoop
                                    loopTyp = eachLoop.LoopType
                                    For Each eachEdge In eachLoop.Edges
                                        Using eachEdge
                                            Dim p1, p2 As GEO.Point3d
                                            Dim minz As Double

                                            ' Walking the edge's loops reaches the two faces on
                                            ' either side of the edge. The one that is not the
                                            ' flat face is the neighbour being tested.
                                            For Each eachEdgeLoop In eachEdge.Loops 'Only two for manifold solids
                                                Using eachEdgeLoop
                                                    eachEdgeFace = eachEdgeLoop.Face
                                                    Using eachEdgeFace
                                                        If Not eachEdgeFace.Equals(lineFace) Then
                                                            Dim taperCnt As Integer = 0
                                                            Dim taperValid As Boolean = False
                                                            Dim tpIdx As Integer
                                                            ' taperCnt is the 1-based position of the matched
                                                            ' face in miterLines and is used to read and remove
                                                            ' the matching normal.
                                                            For Each tpIdx In miterLines 'Find which side has the taper
                                                                taperCnt += 1
                                                                Dim tpFace As BRP.Face = br.Faces(tpIdx)
                                                                Dim tpMatch As Boolean = eachEdgeFace.Equals(tpFace)
                                                                tpFace.Dispose()
                                                                If tpMatch Then 'Most relevant face
                                                                    Dim taperInfo As New TaperData
                                                                    taperInfo.pln = startPlane.Clone
                                                                    taperInfo.elev = loopElev
                                                                    norm = lineNorms.Item(taperCnt)
                                                                    ' The opening direction follows the sign of the
                                                                    ' neighbour's normal and is inverted for inside
                                                                    ' miters. Example: a -Z normal gives taperUp True,
                                                                    ' or False when inside.
                                                                    If norm.Z < 0 Then
                                                                        If miterInside Then
                                                                            taperInfo.taperUp = False
                                                                        Else
                                                                            taperInfo.taperUp = True
                                                                        End If
                                                                    Else
                                                                        If miterInside Then
                                                                            taperInfo.taperUp = True
                                                                        Else
                                                                            taperInfo.taperUp = False
                                                                        End If
                                                                    End If

                                                                    ' On the top pass, an inside miter whose face points
                                                                    ' down is left in miterLines without being recorded,
                                                                    ' so the bottom pass can pick it up. Setting
                                                                    ' taperValid only ends the search over miterLines.
                                                                    If planeDir And norm.Z < 0 And miterInside And Not taperInfo.taperUp And Not bottomFaceIdx = -1 Then
                                                                        taperValid = True
                                                                    Else
                                                                        ' For each end of the edge, the edges meeting at
                                                                        ' that vertex are searched for the far end with the
                                                                        ' largest Z difference. That difference is the
                                                                        ' depth, and that point is the end of the opening.
                                                                        startPt = eachEdge.Vertex1.Point
                                                                        minz = startPt.Z
                                                                        extOpen = 0.0
                                                                        Dim p1h As GEO.Point3d
                                                                        For Each edgev1 As BRP.Edge In eachEdge.Vertex1.Edges
                                                                            Using edgev1
                                                                                p1 = edgev1.Vertex1.Point
                                                                                p2 = edgev1.Vertex2.Point
                                                                                If Math.Abs(startPt.Z - p1.Z) > 0.001 Then
                                                                                    If Math.Abs(startPt.Z - p1.Z) > extOpen Then 'Taper
                                                                                        extOpen = Math.Abs(startPt.Z - p1.Z)
                                                                                        p1h = p1
                                                                                    End If
                                                                                ElseIf Math.Abs(startPt.Z - p2.Z) > 0.001 Then
                                                                                    If Math.Abs(startPt.Z - p2.Z) > extOpen Then 'Taper
                                                                                        extOpen = Math.Abs(startPt.Z - p2.Z)
                                                                                        p1h = p2
                                                                                    End If
                                                                                End If
                                                                            End Using
                                                                        Next

                                                                        Dim compareExtOpen1 As Double = extOpen
                                                                        startPt = eachEdge.Vertex2.Point
                                                                        extOpen = 0.0
                                                                        Dim p2h As GEO.Point3d

                                                                        For Each edgev2 As BRP.Edge In eachEdge.Vertex2.Edges
                                                                            Using edgev2
                                                                                p1 = edgev2.Vertex1.Point
                                                                                p2 = edgev2.Vertex2.Point
                                                                                If Math.Abs(startPt.Z - p1.Z) > 0.001 Then
                                                                                    If Math.Abs(startPt.Z - p1.Z) > extOpen Then 'Taper
                                                                                        extOpen = Math.Abs(startPt.Z - p1.Z)
                                                                                        p2h = p1
                                                                                    End If
                                                                                ElseIf Math.Abs(startPt.Z - p2.Z) > 0.001 Then
                                                                                    If Math.Abs(startPt.Z - p2.Z) > extOpen Then 'Taper
                                                                                        extOpen = Math.Abs(startPt.Z - p2.Z)
                                                                                        p2h = p2
                                                                                    End If
                                                                                End If
                                                                            End Using
                                                                        Next

                                                                        Dim compareExtOpen2 As Double = extOpen
                                                                        Dim txt1, txt2 As Double
                                                                        ' When the two ends disagree on depth by more than
                                                                        ' 0.001 × Units, the shallower end is rebuilt from
                                                                        ' the deeper one by the edge's XY vector. Example:
                                                                        ' V1 (0,0), V2 (10,0), depths 3 and 5 give p1h = p2h
                                                                        ' - (10,0).
                                                                        If Math.Abs(compareExtOpen1 - compareExtOpen2) > (0.001 * Units) Then
                                                                            If compareExtOpen1 < compareExtOpen2 Then
                                                                                txt1 = eachEdge.Vertex2.Point.X - eachEdge.Vertex1.Point.X
                                                                                txt2 = eachEdge.Vertex2.Point.Y - eachEdge.Vertex1.Point.Y
                                                                                p1h = New GEO.Point3d(p2h.X - txt1, p2h.Y - txt2, minz)
                                                                            Else
                                                                                txt1 = eachEdge.Vertex2.Point.X - eachEdge.Vertex1.Point.X
                                                                                txt2 = eachEdge.Vertex2.Point.Y - eachEdge.Vertex1.Point.Y
                                                                                p2h = New GEO.Point3d(p1h.X + txt1, p1h.Y + txt2, minz)
                                                                            End If

                                                                        End If
                                                                        ' Complement of the normal's angle to Z, which is
                                                                        ' the face's tilt from vertical. Z = 0.5 gives 60,
                                                                        ' then 30 degrees. It is kept in radians for the
                                                                        ' tangent.
                                                                        Angle = Math.Abs(Math.Acos(Math.Abs(norm.Z)))
                                                                        If (Angle > (Math.PI / 2)) Then
                                                                            Angle = Angle - (Math.PI / 2)
                                                                        End If
                                                                        Angle = (Math.PI / 2) - Angle
                                                                        ' extOpen here is the depth found at Vertex2. Tilt
                                                                        ' 30 and depth 10 give a half width of 5.77, and the
                                                                        ' stored width doubles it.
                                                                        Dim thisWid As Double = Math.Abs(extOpen * Math.Tan(Angle))

                                                                        ' Both points are flattened to Vertex1's Z, which
                                                                        ' sits on the flat face being walked.
                                                                        taperInfo.pt1 = New GEO.Point3d(p1h.X, p1h.Y, minz)
                                                                        taperInfo.pt2 = New GEO.Point3d(p2h.X, p2h.Y, minz)

                                                                        Angle = Angle * (180 / Math.PI) ' angle calc here

                                                                        taperInfo.ang = Angle
                                                                        taperInfo.depth = extOpen
                                                                        taperInfo.wid = thisWid * 2
                                                                        taperInfo.loopTyp = loopTyp

                                                                        ' Chaining: an item joins the current list only if
                                                                        ' angle, depth, width and direction match the last
                                                                        ' item within 0.001. A change in any of them closes
                                                                        ' the list and starts a new one.
                                                                        If remainingTapers.Count = 0 Then
                                                                            remainingTapers.Add(taperInfo) 'Add first one
                                                                        Else
                                                                            Dim lastTapers As TaperData = remainingTapers.Item(remainingTapers.Count)

                                                                            ' A matching item is placed before the first item
                                                                            ' whose pt1 meets its pt2, or after the first item
                                                                            ' whose pt2 meets its pt1. Collection.Add takes the
                                                                            ' before or after index.
                                                                            If Math.Abs(taperInfo.ang - lastTapers.ang) < 0.001 And Math.Abs(taperInfo.depth - lastTapers.depth) < 0.001 And Math.Abs(taperInfo.wid - lastTapers.wid) < 0.001 And taperInfo.taperUp = lastTapers.taperUp Then ' Ignore middle points (on straight lines)
                                                                                Dim currCnt As Integer = 0
                                                                                Dim found As Boolean = False
                                                                                Dim pt1, pt2 As GEO.Point3d
                                                                                pt1 = taperInfo.pt1
                                                                                pt2 = taperInfo.pt2
                                                                                For Each ltapers As TaperData In remainingTapers
                                                                                    currCnt += 1
                                                                                    found = False
                                                                                    If pt2.DistanceTo(ltapers.pt1) < 0.001 Then
                                                                                        remainingTapers.Add(taperInfo, , currCnt)
                                                                                        found = True
                                                                                        Exit For
                                                                                    ElseIf ltapers.pt2.DistanceTo(pt1) < 0.001 Then
                                                                                        remainingTapers.Add(taperInfo, after:=currCnt)
                                                                                        found = True
                                                                                        Exit For
                                                                                    End If
                                                                                Next
                                                                                ' Same measurements but no shared endpoint means a
                                                                                ' separate run, so the current list is stored and a
                                                                                ' new one is started.
                                                                                If Not found Then
                                                                                    allTaperLoops.Add(remainingTapers)
                                                                                    remainingTapers = New Microsoft.VisualBasic.Collection 'New collection of remaining edges
                                                                                    remainingTapers.Add(taperInfo)
                                                                                End If
                                                                            Else
                                                                                allTaperLoops.Add(remainingTapers)
                                                                                remainingTapers = New Microsoft.VisualBasic.Collection 'New collection of remaining edges
                                                                                remainingTapers.Add(taperInfo)
                                                                            End If
                                                                        End If

                                                                        ' Each miter face is used once. Removing it by
                                                                        ' position also drops its normal so the two
                                                                        ' collections stay aligned.
                                                                        miterLines.Remove(taperCnt)
                                                                        lineNorms.Remove(taperCnt)

                                                                        taperValid = True
                                                                        ' Both miter faces are used, so addPline False
                                                                        ' breaks out of every enclosing loop, including the
                                                                        ' While.
                                                                        If miterLines.Count = 0 Then
                                                                            addPline = False
                                                                        End If
                                                                    End If
                                                                End If
                                                                If taperValid Then
                                                                    Exit For
                                                                End If
                                                            Next
                                                        End If
                                                    End Using
                                                End Using
                                                If Not addPline Then
                                                    Exit For
                                                End If
                                            Next
                                        End Using

                                        If Not addPline Then
                                            Exit For
                                        End If
                                    Next
                                End Using

                                ' Any chain still open when the loop is left is stored, including
                                ' one cut short by an early exit.
                                If remainingTapers.Count > 0 Then
                                    allTaperLoops.Add(remainingTapers)
                                End If

                                If Not addPline Then
                                    Exit For
                                End If
                            Next

                            ' The TaperData items hold their own clones, so the pass's plane can
                            ' be freed here.
                            startPlane.Dispose()
                        End Using
                    End If

                    ' The switch runs only if the walk did not finish early: top pass goes to
                    ' bottom pass, and bottom pass stops the loop.
                    If addPline Then
                        If planeDir Then
                            planeDir = False
                            topBeforeBot = True
                        ElseIf topBeforeBot Then
                            topBeforeBot = False
                            addPline = False
                        End If
                    End If

                End While

            End If
        End Using

        ' Drawing: each chain in allTaperLoops becomes one polyline, whichever of the two paths
        ' built it.
        Dim allTapers As Microsoft.VisualBasic.Collection
        Dim sType As String
        Dim newLayName As String

        'Draw each taper

        For Each allTapers In allTaperLoops
            Dim p1, p2 As GEO.Point3d
            Dim p1Up, planeDir As Boolean
            Dim thisTaperData As TaperData = Nothing
            Dim taperInfo As TaperData
            ' The chain's first item supplies the plane, elevation, angle, width, depth, direction
            ' and loop type for the whole polyline.
            taperInfo = allTapers.Item(1) 'The first one only
            planeDir = taperInfo.taperUp
            p1Up = Not planeDir
            Dim taperTyp As BRP.LoopType = taperInfo.loopTyp

            If planeDir Then
                norm = New GEO.Vector3d(0.0, 0.0, 1.0)
            Else
                norm = New GEO.Vector3d(0.0, 0.0, -1.0)
            End If

            Dim plane As GEO.Plane
            Dim loopElev As Double
            Dim loopAng As Double
            Dim loopWid As Double
            Dim loopDep As Double
            Dim points As Microsoft.VisualBasic.Collection

            plane = taperInfo.pln
            loopElev = taperInfo.elev
            loopAng = taperInfo.ang
            loopWid = taperInfo.wid
            loopDep = taperInfo.depth
            points = New Microsoft.VisualBasic.Collection()
            ' The vertices are the first item's pt1 followed by every item's pt2, which assumes
            ' the chain is ordered end to start.
            points.Add(taperInfo.pt1)

            For Each thisTaperData In allTapers
                points.Add(thisTaperData.pt2)
            Next

            sType = "" 'Other type
            If miterInside Then
                sType = "Inside"
            End If

            ' The layer name holds the angle rounded to 1 decimal and shown with 2, and the
            ' converted width and depth shown with Settings.Decs places. GroupDigits False keeps
            ' separators out, so 1200 reads 1200.00.
            newLayName = "Miter" & sType & CutPlaneLayerName & "_" & FormatNumber(Math.Round(loopAng, 1), 2, , , TriState.False) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(loopWid), Settings.Decs, , , TriState.False) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(loopDep), Settings.Decs, , , TriState.False)
            ' The layer record is created only once per name and registered with the transaction.
            If Not LT.Has(newLayName) Then
                Dim LTRec As New DS.LayerTableRecord
                LTRec.Name = newLayName
                LT.Add(LTRec)
                Trans.AddNewlyCreatedDBObject(LTRec, True)
            End If

            pline = New DS.Polyline
            pline.SetDatabaseDefaults()
            ' The normal is set before elevation so that the elevation is read along it. The
            ' negative thickness extrudes the outline against the normal, from the flat face
            ' toward the other side.
            pline.Normal = plane.Normal
            pline.Layer = newLayName
            pline.Elevation = loopElev
            pline.Thickness = -loopDep

            Dim newPoints As GEO.Point3dCollection = New GEO.Point3dCollection
            Dim newBulges As GEO.DoubleCollection = New GEO.DoubleCollection

            p1 = points.Item(1)
            p2 = points.Item(points.Count)
            ' A three-point chain whose last point returns to its first collapses to one segment
            ' by dropping the repeated point.
            If p1.DistanceTo(p2) < 0.001 And points.Count = 3 Then 'Remove extra point
                points.Remove(3)
            End If

            Dim pt As GEO.Point3d

            For Each pt In points
                newPoints.Add(pt)
                newBulges.Add(0.0)
                ' Vertices are taken in the plane's own 2D coordinates. The plane's origin was
                ' moved over the WCS origin, and the polyline reads them as its OCS points.
                Dim pnt2d As GEO.Point2d = pt.Convert2d(plane)
                pline.AddVertexAt(pline.NumberOfVertices, pnt2d, 0, 0, 0)
            Next

            pline.Closed = False

            p1 = points.Item(1)
            p2 = points.Item(points.Count)
            ' A chain that ends where it started becomes a closed polyline.
            If p1.DistanceTo(p2) < 0.001 Then
                pline.Closed = True
            End If

            ' Only upward-facing outlines are forced to one winding: a negative PlineDirection
            ' result makes the polyline be replaced by its reversed form.
            If pline.Normal.Z > 0 Then
                If SupportFunctions.PlineDirection(newPoints, newBulges) < 0 Then
                    pline = SupportFunctions.PlineReverseDirection(pline)
                End If
            End If

            ' When ExtendOpenGeometry returns True, the Inside marker is removed from the layer
            ' name, and that layer is created if needed.
            If ExtendOpenGeometry(pline, Settings.MiterExtension, plane) Then
                newLayName = newLayName.Replace("MiterInside", "Miter")
                If Not LT.Has(newLayName) Then
                    Dim LTRec As New DS.LayerTableRecord
                    LTRec.Name = newLayName
                    LT.Add(LTRec)
                    Trans.AddNewlyCreatedDBObject(LTRec, True)
                End If
            End If

            ' Colour index 8 marks outlines whose taper does not open upward.
            If p1Up Then
                pline.ColorIndex = 8
            End If

            pline.Layer = newLayName
            BTR.AppendEntity(pline)
            Trans.AddNewlyCreatedDBObject(pline, True)

            ' The polyline is reopened for write through the transaction, then moved by mat from
            ' the frame the brep was read in.
            pline = Trans.GetObject(pline.ObjectId, DS.OpenMode.ForWrite)
            pline.TransformBy(mat)
            Features.Add(pline)
            plane.Dispose()
            miterExists = True
        Next

        ' completed turns True once anything is drawn. For inside miters it is cleared again only
        ' when the face count differs from miterEdges and the last drawn polyline has more than
        ' two vertices.
        If miterExists Then
            completed = True
            If miterInside Then
                If cnt = miterEdges Then
                    completed = True
                ElseIf pline.NumberOfVertices > 2 Then
                    completed = False
                End If
            End If
        End If
        'Get rid of bounding block
        If Not IsNothing(bBox) Then
            bBox.Dispose()
        End If

    End Sub

#End Region

#End Region

End Class
