' Finds the sloped planar faces of a solid that meet its top or bottom face, records one TaperData
' per shared edge, and draws one thick polyline per chain of matching bevels on a layer named from
' the bevel angle, width and depth. CreateBevelsOld first scans a Brep of the solid to find the
' flat top and bottom faces and the candidate bevel faces. It then walks the loops of the top face
' and, on a second pass, the bottom face, turning each bevel face it meets into a record. Records
' are chained per loop, and loose single records are merged into longer chains. Each chain becomes
' a polyline that is extended, transformed by mat and added to Features, while the ByRef flags
' report whether bevels were drawn, whether they are internal, their taper direction and
' completeness.
Imports System.Math

Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.BoundaryRepresentation

Partial Public Class CabRec

    ''' <summary>
    ''' minPt and maxPt bound the feature being examined and solextents bounds the whole solid.
    ''' Features receives each drawn polyline, and completed is written only when at least one bevel
    ''' is drawn, so otherwise the caller's value stands.
    ''' </summary>
    Private Sub CreateBevelsOld(ByRef Features As Collection, ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal length As Double, ByVal width As Double, ByVal mat As Matrix3d, ByRef completed As Boolean, ByRef Beveldone As Boolean, ByRef BevelInternal As Boolean, ByRef BevelTaperUp As Boolean, ByVal FeatInFeat As Boolean)

        Dim endPt1 As Point3d
        Dim endPt2 As Point3d
        Dim FaceITERATION As Autodesk.AutoCAD.BoundaryRepresentation.Face = Nothing
        Dim totDepth As Double = 0
        Dim loopTyp As LoopType
        Dim edge1 As Edge
        Dim prvEdg As Edge
        Dim prvPtDist As Double = 0
        Dim nextPtDist As Double = 0
        Dim DimStyleName As String = ""
        Dim viewLyr As LayerTableRecord
        Dim deepestVertex As Point3d
        Dim point1 As Point3d
        Dim point2 As Point3d
        Dim bevelAngle As Double
        Dim width1 As Double
        Dim bevelPline As Polyline = Nothing
        Dim startPt As Point2d
        Dim ptsCollection As Point3dCollection = Nothing
        Dim bulgesCollection As DoubleCollection = Nothing
        ' Chain of TaperData records for the loop being walked, kept in point order so that each
        ' record's pt2 meets the next record's pt1.
        Dim taperDataStart As New Collection
        Dim loopIndex As Integer
        Dim loopIndex2 As Integer
        Dim loopEdgeItmIndex As Integer
        ' Finished chains. Each item is itself a Collection of TaperData, and every chain is drawn
        ' as one polyline at the end.
        Dim prevBevels As New Collection
        Dim bevelData As TaperData
        Dim controlBevel As TaperData
        Dim goAhead As Boolean
        Dim bevelPoints As Collection
        Dim ExtractedFace As Brep
        Dim targetPt As Point3d
        Dim centerPt As Point3d
        Dim bevelPlane As Plane
        Dim transMat As Matrix3d
        Dim planeElevation As Double
        Dim startDepth As Double
        Dim vertex1Z As Double
        Dim endDepth As Double
        Dim delX As Double
        Dim delY As Double
        Dim topFaceBBmaxX As Double
        ' Ends up holding the edge count of the last single-loop, degree-1 face scanned, which is
        ' later compared with the number of bevel faces found.
        Dim facesCount As Integer = 0
        Dim selectedFacesCount As Integer
        Dim bb As BoundBlock3d = Nothing
        Dim bool1 As Boolean = False

        ' Cleared first so it reports only bevels drawn by this call.
        Beveldone = False

        ' The feature counts as internal only when its extents lie strictly inside the solid's
        ' extents on all four XY sides by more than 0.001; if minPt.X equals the solid's minimum
        ' X, for example, it stays external.
        If minPt.X > solextents.MinPoint.X And minPt.Y > solextents.MinPoint.Y And Abs(minPt.X - solextents.MinPoint.X) > 0.001 And Abs(minPt.Y - solextents.MinPoint.Y) > 0.001 And maxPt.X < solextents.MaxPoint.X And maxPt.Y < solextents.MaxPoint.Y And Abs(maxPt.X - solextents.MaxPoint.X) > 0.001 And Abs(maxPt.Y - solextents.MaxPoint.Y) > 0.001 Then
            bool1 = True
        End If

        ' Provisional value; BevelInternal is set again after drawing.
        BevelInternal = bool1

        ' The Brep is disposed in the Finally block, so every face, loop and edge taken from it
        ' must be used before then.
        ExtractedFace = New Brep(solt)

        Try
            Dim FaceList1 As New Collection
            Dim Normals As New Collection
            Dim CollectionFaces As Integer = -1
            Dim solNormal As Vector3d
            Dim PlaneSolid As Plane
            Dim goThough As Boolean = False

            Dim indexFound As Integer = -1
            Dim topFaceindex As Integer = -1
            Dim botFaceIndex As Integer = -1
            facesCount = 0

            ' One pass over the faces both locates the top and bottom faces and collects bevel
            ' candidates; indexFound is the zero-based position later used with
            ' ExtractedFace.Faces.
            For Each face As Autodesk.AutoCAD.BoundaryRepresentation.Face In ExtractedFace.Faces
                indexFound += 1

                Using face

                    bb = face.BoundBlock
                    Dim minPt1 As Point3d = bb.GetMinimumPoint()
                    Dim maxPt1 As Point3d = bb.GetMaximumPoint()
                    ' A face is the top face when its whole bounding block sits at maxPt.Z within
                    ' 0.001, i.e. flat and level with the feature's top. The bottom face is found
                    ' the same way at minPt.Z.
                    If Abs(maxPt1.Z - maxPt.Z) < 0.001 And Abs(minPt1.Z - maxPt.Z) < 0.001 Then
                        topFaceindex = indexFound
                    ElseIf Abs(maxPt1.Z - minPt.Z) < 0.001 And Abs(minPt1.Z - minPt.Z) < 0.001 Then
                        botFaceIndex = indexFound
                    End If

                    ' Only faces with a single loop and a surface of degree 1 in both directions
                    ' are candidates, which excludes faces with holes and curved surfaces.
                    If face.Loops.Count = 1 Then
                        Dim nurb As NurbSurface = face.GetSurfaceAsNurb

                        Using nurb

                            If nurb.DegreeInU = 1 And nurb.DegreeInV = 1 Then
                                Dim bool As Boolean
                                bool = True
                                Dim faceLoop As BoundaryLoop = face.Loops(0)

                                Using faceLoop

                                    facesCount = faceLoop.Edges.Count
                                    For Each edg As Edge In faceLoop.Edges

                                        Using edg
                                            Dim nurbCurve As NurbCurve3d = edg.GetCurveAsNurb

                                            Using nurbCurve

                                                Dim degree As Integer = nurbCurve.Degree
                                                ' Edges of degree 1 or 2 are accepted; any other
                                                ' degree disqualifies the face and stops the edge
                                                ' scan early.
                                                If degree <> 1 And degree <> 2 Then
                                                    bool = False
                                                End If

                                            End Using
                                        End Using
                                        If bool = False Then
                                            Exit For
                                        End If
                                    Next

                                End Using
                                If bool = True Then
                                    Dim surf1 As Autodesk.AutoCAD.Geometry.Surface = face.Surface

                                    Using surf1

                                        ' The normal is sampled at the middle of the surface's
                                        ' parameter envelope, which gives the face's direction
                                        ' when the face is flat.
                                        Dim e() As Interval = surf1.GetEnvelope
                                        Dim cmX As Double = e(0).LowerBound + e(0).Length / 2
                                        Dim cmY As Double = e(1).LowerBound + e(1).Length / 2
                                        Dim cm As New Point2d(cmX, cmY)
                                        Dim ps As New PointOnSurface(surf1, cm)

                                        Using ps
                                            solNormal = ps.GetNormal(cm)
                                        End Using
                                    End Using
                                    ' Negating when the face is not oriented to its surface makes
                                    ' the normal follow the face's orientation rather than the
                                    ' surface's.
                                    If Not face.IsOrientToSurface Then
                                        solNormal = solNormal.Negate()
                                    End If
                                    ' Horizontal faces (|Z| at least 0.999) and vertical ones (|Z|
                                    ' at most 0.001) are skipped. The angle from the Z axis is
                                    ' folded into 0 to 90 degrees: Z = 0.5 gives 60, Z = -0.5
                                    ' gives 120 folded to 30. Only slopes strictly between 10 and
                                    ' 80 degrees are kept.
                                    If Abs(solNormal.Z) > 0.001 And Abs(solNormal.Z) < 0.999 Then
                                        Dim Angle As Double
                                        Angle = Abs(Math.Acos(solNormal.Z))
                                        If Angle > Math.PI / 2 Then Angle = Angle - Math.PI / 2
                                        Angle = Angle * (180 / Math.PI)
                                        If Angle > 10 And Angle < 80 Then
                                            ' FaceList1 and Normals are filled in step, so
                                            ' position n in one matches position n in the other;
                                            ' both are 1-based Collections.
                                            FaceList1.Add(indexFound)
                                            Normals.Add(solNormal)
                                        End If
                                    End If
                                End If
                            End If

                        End Using
                    End If
                End Using
            Next

            selectedFacesCount = FaceList1.Count

            ' When an internal feature has as many bevel faces as facesCount and both flat faces
            ' exist, their areas are compared. The two variables hold surface areas despite their
            ' names. If the bottom is larger, the top face is dropped from the walk and the
            ' feature is treated as external from here on, which changes taperUp, the layer name
            ' and the final flags.
            If bool1 = True And selectedFacesCount = facesCount Then
                If Not topFaceindex = -1 And Not botFaceIndex = -1 Then
                    Using FaceITERATION1 As Autodesk.AutoCAD.BoundaryRepresentation.Face = ExtractedFace.Faces(topFaceindex)
                        topFaceBBmaxX = FaceITERATION1.GetSurfaceArea(0.000001, _tolAchieved)
                    End Using
                    Dim topFaceBBmaxY As Double
                    Using FaceITERATION2 As Autodesk.AutoCAD.BoundaryRepresentation.Face = ExtractedFace.Faces(botFaceIndex)
                        topFaceBBmaxY = FaceITERATION2.GetSurfaceArea(0.000001, _tolAchieved)
                    End Using
                    If topFaceBBmaxY > topFaceBBmaxX Then
                        topFaceindex = -1
                        bool1 = False
                    End If
                End If
            End If

            ' The flat faces are walked at most twice: first the top with an upward normal, then
            ' the bottom with a downward one. goAhead1 ends the walk early once every bevel face
            ' has been consumed.
            If FaceList1.Count > 0 Then
                Dim goAhead1 As Boolean = True
                Dim GOahead2 As Boolean = True
                Dim RERUN As Boolean = False

                'exist for both sides cycle
                Do While goAhead1
                    If GOahead2 Then
                        CollectionFaces = topFaceindex
                        If Not CollectionFaces = -1 Then
                            FaceITERATION = ExtractedFace.Faces(topFaceindex)
                        End If
                    Else
                        CollectionFaces = botFaceIndex
                        If Not CollectionFaces = -1 Then
                            FaceITERATION = ExtractedFace.Faces(botFaceIndex)
                        End If

                    End If

                    If Not CollectionFaces = -1 Then
                        ' The Using block disposes FaceITERATION when the pass ends, so each pass
                        ' fetches its face again from the Brep.
                        Using tempface As Autodesk.AutoCAD.BoundaryRepresentation.Face = FaceITERATION
                            Dim pt As Point3d = FaceITERATION.Loops(0).Vertices(0).Point
                            If GOahead2 = True Then
                                solNormal = New Vector3d(0, 0, 1)
                            Else
                                solNormal = New Vector3d(0, 0, -1)
                            End If

                            ' The sketch plane passes through a vertex of the flat face with a
                            ' normal of +Z or -Z. It is then shifted horizontally by the negated X
                            ' and Y of its reference point, which keeps its normal and height.
                            PlaneSolid = New Plane(pt, solNormal)
                            targetPt = PlaneSolid.PointOnPlane
                            centerPt = New Point3d(-targetPt.X, -targetPt.Y, 0)
                            transMat = Matrix3d.Displacement(New Vector3d(centerPt.X, centerPt.Y, 0))
                            PlaneSolid.TransformBy(transMat)
                            solNormal = PlaneSolid.Normal

                            ' Polyline elevation is measured along the normal, so on the bottom
                            ' pass (normal -Z) a face at Z = 5 gives an elevation of -5.
                            planeElevation = targetPt.Z
                            If solNormal.Z < 0 Then planeElevation = -planeElevation

                            For Each loopp As BoundaryLoop In FaceITERATION.Loops
                                ' A fresh chain starts for every loop of the flat face, so bevels
                                ' on different loops are never joined at this stage.
                                taperDataStart = New Collection
                                Using loopp
                                    loopTyp = loopp.LoopType
                                    For Each edge1 In loopp.Edges
                                        Using edge1
                                            For Each loopp22 As BoundaryLoop In edge1.Loops
                                                Using loopp22
                                                    Dim andFace As Autodesk.AutoCAD.BoundaryRepresentation.Face = loopp22.Face
                                                    Using andFace
                                                        ' Each edge is shared by the flat face and a
                                                        ' neighbour. Only the neighbour is looked up in
                                                        ' FaceList1, and its position there also selects the
                                                        ' matching normal in Normals.
                                                        If Not andFace.Equals(FaceITERATION) Then
                                                            Dim goneThrough As Integer = 0
                                                            goThough = False
                                                            For Each indexFound In FaceList1
                                                                goneThrough += 1
                                                                If andFace.Equals(ExtractedFace.Faces(indexFound)) Then
                                                                    bevelData = New TaperData
                                                                    bevelData.pln = PlaneSolid.Clone()
                                                                    bevelData.elev = planeElevation
                                                                    solNormal = Normals(goneThrough)

                                                                    ' taperUp depends on both the normal's sign and
                                                                    ' internal status: a downward-facing bevel tapers up
                                                                    ' only on an external feature, and an upward-facing
                                                                    ' one only on an internal feature.
                                                                    If solNormal.Z < 0 Then
                                                                        If bool1 Then
                                                                            bevelData.taperUp = False
                                                                        Else
                                                                            bevelData.taperUp = True
                                                                        End If
                                                                    Else
                                                                        If bool1 Then
                                                                            bevelData.taperUp = True
                                                                        Else
                                                                            bevelData.taperUp = False
                                                                        End If
                                                                    End If

                                                                    ' BevelTaperUp ends up reporting the value for the
                                                                    ' last bevel face matched.
                                                                    BevelTaperUp = bevelData.taperUp
                                                                    'INTERNAL BEVEL WITH TAPER NOT UP

                                                                    If GOahead2 And solNormal.Z < 0.0 And bool1 = True And bevelData.taperUp = False And Not botFaceIndex = -1 Then
                                                                        ' On the top pass, an internal bevel facing down is
                                                                        ' left for the bottom pass. It stays in FaceList1;
                                                                        ' only the search for this edge stops.
                                                                        goThough = True
                                                                    Else

                                                                        ' The depth at each end of the shared edge is the
                                                                        ' largest Z difference along any edge meeting that
                                                                        ' vertex. endPt1 and endPt2 become the far ends of
                                                                        ' those edges.
                                                                        deepestVertex = edge1.Vertex1.Point
                                                                        vertex1Z = deepestVertex.Z
                                                                        prvPtDist = 0

                                                                        For Each prvEdg In edge1.Vertex1.Edges
                                                                            Using prvEdg
                                                                                point1 = prvEdg.Vertex1.Point
                                                                                point2 = prvEdg.Vertex2.Point

                                                                                ' One end of each edge is the vertex itself. Testing
                                                                                ' point1 and then point2 therefore picks whichever
                                                                                ' end lies at a different height.
                                                                                If Abs(deepestVertex.Z - point1.Z) > 0.001 Then
                                                                                    If Abs(deepestVertex.Z - point1.Z) > prvPtDist Then
                                                                                        prvPtDist = Abs(deepestVertex.Z - point1.Z)
                                                                                        endPt1 = point1
                                                                                    End If
                                                                                ElseIf Abs(deepestVertex.Z - point2.Z) > 0.001 Then
                                                                                    If Abs(deepestVertex.Z - point2.Z) > prvPtDist Then
                                                                                        prvPtDist = Abs(deepestVertex.Z - point2.Z)
                                                                                        endPt1 = point2
                                                                                    End If
                                                                                End If
                                                                            End Using
                                                                        Next

                                                                        startDepth = prvPtDist

                                                                        deepestVertex = edge1.Vertex2.Point
                                                                        nextPtDist = 0
                                                                        For Each prvEdg In edge1.Vertex2.Edges
                                                                            Using prvEdg
                                                                                point1 = prvEdg.Vertex1.Point
                                                                                point2 = prvEdg.Vertex2.Point
                                                                                If Abs(deepestVertex.Z - point1.Z) > 0.001 Then
                                                                                    If Abs(deepestVertex.Z - point1.Z) > nextPtDist Then
                                                                                        nextPtDist = Abs(deepestVertex.Z - point1.Z)
                                                                                        endPt2 = point1
                                                                                    End If
                                                                                ElseIf Abs(deepestVertex.Z - point2.Z) > 0.001 Then
                                                                                    If Abs(deepestVertex.Z - point2.Z) > nextPtDist Then
                                                                                        nextPtDist = Abs(deepestVertex.Z - point2.Z)
                                                                                        endPt2 = point2
                                                                                    End If
                                                                                End If
                                                                            End Using
                                                                        Next

                                                                        endDepth = nextPtDist

                                                                        ' When the two ends give different depths, the
                                                                        ' shallower end is rebuilt from the deeper end's far
                                                                        ' point, offset by the edge's XY vector. This keeps
                                                                        ' pt1 to pt2 parallel to the edge. For example, with
                                                                        ' an edge from (0,0) to (10,0), depths 4 and 6, and
                                                                        ' endPt2 at (10,3), endPt1 becomes (0,3).
                                                                        If Abs(startDepth - endDepth) > 0.001 * Units Then
                                                                            If startDepth < endDepth Then

                                                                                delX = edge1.Vertex2.Point.X - edge1.Vertex1.Point.X
                                                                                delY = edge1.Vertex2.Point.Y - edge1.Vertex1.Point.Y
                                                                                endPt1 = New Point3d(endPt2.X - delX, endPt2.Y - delY, vertex1Z)
                                                                            Else
                                                                                delX = edge1.Vertex2.Point.X - edge1.Vertex1.Point.X
                                                                                delY = edge1.Vertex2.Point.Y - edge1.Vertex1.Point.Y
                                                                                endPt2 = New Point3d(endPt1.X + delX, endPt1.Y + delY, vertex1Z)
                                                                            End If
                                                                        End If

                                                                        ' Acos of |Z| is the face's slope from horizontal,
                                                                        ' between 0 and 90 degrees, so bevelAngle becomes
                                                                        ' its complement, the slope from vertical. For
                                                                        ' example, Z = 0.5 gives 60 and then 30 degrees, and
                                                                        ' a depth of 10 gives a width of 10 * tan 30, about
                                                                        ' 5.77.
                                                                        bevelAngle = Abs(Math.Acos(Abs(solNormal.Z)))
                                                                        If bevelAngle > Math.PI / 2 Then bevelAngle = bevelAngle - Math.PI / 2
                                                                        bevelAngle = Math.PI / 2 - bevelAngle

                                                                        ' Width and the stored depth both use the depth
                                                                        ' found at the edge's second vertex.
                                                                        width1 = Abs(nextPtDist * Math.Tan(bevelAngle))

                                                                        ' Both points are placed at the height of the edge's
                                                                        ' first vertex, so the profile lies in the flat
                                                                        ' face.
                                                                        bevelData.pt1 = New Point3d(endPt1.X, endPt1.Y, vertex1Z)
                                                                        bevelData.pt2 = New Point3d(endPt2.X, endPt2.Y, vertex1Z)

                                                                        bevelAngle = bevelAngle * (180 / Math.PI)

                                                                        bevelData.ang = bevelAngle
                                                                        bevelData.depth = nextPtDist
                                                                        bevelData.wid = width1
                                                                        bevelData.loopTyp = loopTyp

                                                                        If taperDataStart.Count = 0 Then
                                                                            taperDataStart.Add(bevelData)
                                                                        Else
                                                                            controlBevel = taperDataStart(taperDataStart.Count)
                                                                            ' A record joins the current chain only when its
                                                                            ' angle, depth and width each match the chain's last
                                                                            ' record within 0.001, taperUp is equal, and one of
                                                                            ' its ends touches a record already in the chain.
                                                                            ' Otherwise the current chain is saved to prevBevels
                                                                            ' and a new one begins.
                                                                            If Abs(bevelData.ang - controlBevel.ang) < 0.001 And Abs(bevelData.depth - controlBevel.depth) < 0.001 And Abs(bevelData.wid - controlBevel.wid) < 0.001 And bevelData.taperUp = controlBevel.taperUp Then
                                                                                Dim rp As Integer = 0
                                                                                endPt1 = bevelData.pt1
                                                                                endPt2 = bevelData.pt2
                                                                                Dim bool5 As Boolean
                                                                                For Each controlBevel In taperDataStart
                                                                                    rp += 1
                                                                                    bool5 = False
                                                                                    If endPt2.DistanceTo(controlBevel.pt1) < 0.001 Then
                                                                                        ' Add with a Before position inserts ahead of item
                                                                                        ' rp when the new pt2 meets its pt1. The After
                                                                                        ' position in the next branch inserts behind it,
                                                                                        ' keeping the chain in point order.
                                                                                        taperDataStart.Add(bevelData, , rp)
                                                                                        bool5 = True
                                                                                        Exit For
                                                                                    ElseIf controlBevel.pt2.DistanceTo(endPt1) < 0.001 Then
                                                                                        taperDataStart.Add(bevelData, , , rp)
                                                                                        bool5 = True
                                                                                        Exit For
                                                                                    End If
                                                                                Next
                                                                                If bool5 = False Then
                                                                                    prevBevels.Add(taperDataStart)
                                                                                    taperDataStart = New Collection
                                                                                    taperDataStart.Add(bevelData)
                                                                                End If
                                                                            Else
                                                                                prevBevels.Add(taperDataStart)
                                                                                taperDataStart = New Collection
                                                                                taperDataStart.Add(bevelData)
                                                                            End If
                                                                        End If

                                                                        ' Removing the matched face from both lists in step
                                                                        ' means each bevel face yields at most one record,
                                                                        ' and later positions shift down by one.
                                                                        FaceList1.Remove(goneThrough)
                                                                        Normals.Remove(goneThrough)

                                                                        goThough = True

                                                                        If FaceList1.Count = 0 Then

                                                                            ' Once every bevel face has been consumed, the
                                                                            ' checks after each nested loop break out of all of
                                                                            ' them and out of the Do loop.
                                                                            goAhead1 = False

                                                                        End If

                                                                    End If
                                                                End If
                                                                If goThough Then
                                                                    Exit For
                                                                End If
                                                            Next
                                                        End If

                                                    End Using
                                                End Using
                                                If Not goAhead1 Then Exit For
                                            Next
                                        End Using
                                        If Not goAhead1 Then Exit For
                                    Next
                                End Using
                                ' The chain built for this loop is saved before the next loop
                                ' starts a fresh one.
                                If taperDataStart.Count > 0 Then
                                    prevBevels.Add(taperDataStart)
                                End If
                                If Not goAhead1 Then Exit For
                            Next

                            PlaneSolid.Dispose()

                        End Using
                    End If

                    ' After the top pass, the bottom pass runs; after the bottom pass, RERUN is
                    ' True and the walk ends. If the top face was dropped or not found, the first
                    ' pass does nothing and only the bottom pass contributes.
                    If goAhead1 Then
                        If GOahead2 = True Then
                            RERUN = True
                            GOahead2 = False
                        ElseIf RERUN Then
                            RERUN = False
                            goAhead1 = False
                        End If
                    End If
                Loop

            End If

        Finally
            ' Releases the Brep and with it the faces, loops and edges read above.
            ExtractedFace.Dispose()
        End Try


        'beve130.1
        Dim exitWhileLoop As Boolean = False
        Dim controlCounter As Integer = 0
        ' Chains split by edge order are joined here. A chain of two or more records absorbs a
        ' single-record chain whose pt1 meets one record's pt2 (inserted after it) or whose pt2
        ' meets one record's pt1 (inserted before it). Each merge removes one chain, so the loop
        ' ends after a full scan with no merge.
        If prevBevels.Count > 1 Then
            Do While exitWhileLoop = False

                For loopIndex = 1 To prevBevels.Count

                    loopEdgeItmIndex = -1

                    controlCounter = 0

                    goAhead = False

                    ' This is reset for every chain. Because a merge exits the For, it is still
                    ' True after the scan only when no chain merged.
                    exitWhileLoop = True

                    If prevBevels(loopIndex).Count > 1 Then

                        For Each controlBevelStart As TaperData In prevBevels(loopIndex)

                            controlCounter += 1

                            For loopIndex2 = 1 To prevBevels.Count

                                If Not loopIndex2 = loopIndex Then
                                    If prevBevels(loopIndex2).Count = 1 Then

                                        If controlBevelStart.pt2.DistanceTo(prevBevels(loopIndex2)(1).pt1) < 0.001 Then

                                            taperDataStart = New Collection

                                            ' Collection is a reference type, so taperDataStart is
                                            ' the same object as prevBevels(loopIndex), and the
                                            ' insertion changes that chain in place.
                                            taperDataStart = prevBevels(loopIndex)

                                            taperDataStart.Add(prevBevels(loopIndex2)(1), , , controlCounter)

                                            loopEdgeItmIndex = loopIndex2

                                            goAhead = True

                                            Exit For

                                        ElseIf prevBevels(loopIndex2)(1).pt2.DistanceTo(controlBevelStart.pt1) < 0.001 Then

                                            taperDataStart = New Collection

                                            taperDataStart = prevBevels(loopIndex)

                                            taperDataStart.Add(prevBevels(loopIndex2)(1), , controlCounter)

                                            loopEdgeItmIndex = loopIndex2

                                            goAhead = True

                                            Exit For

                                        End If
                                    End If
                                End If
                            Next

                            If goAhead = True Then

                                ' Inserting the chain after its own position and then removing
                                ' that position leaves it where it was. loopEdgeItmIndex therefore
                                ' still points at the absorbed single record, which is removed
                                ' next.
                                prevBevels.Add(taperDataStart, , , loopIndex)
                                prevBevels.Remove(loopIndex)
                                prevBevels.Remove(loopEdgeItmIndex)

                                exitWhileLoop = False

                                Exit For
                            End If
                        Next
                    End If

                    If goAhead = True Then

                        Exit For

                    End If
                Next
            Loop
        End If


        ' Each chain is drawn with the plane, elevation, angle, width, depth and loop type of its
        ' first record. Its points are the first pt1 followed by every pt2, so n records give n +
        ' 1 vertices.
        For Each taperDataStart In prevBevels

            bevelData = taperDataStart(1)

            'beve140

            bevelPlane = bevelData.pln

            planeElevation = bevelData.elev
            bevelAngle = bevelData.ang
            width1 = bevelData.wid
            totDepth = bevelData.depth
            loopTyp = bevelData.loopTyp

            bevelPoints = New Collection
            bevelPoints.Add(bevelData.pt1)

            For Each bevelData In taperDataStart
                bevelPoints.Add(bevelData.pt2)
            Next

            DimStyleName = ""
            If bool1 = True Then DimStyleName = "Inside"

            ' The layer name encodes the bevel type and sizes. An internal 29.98-degree bevel
            ' gives "BevelInside", then CutPlaneLayerName, then "_30.00_", followed by the width
            ' and depth. The angle is rounded to one decimal and printed with two; the sizes pass
            ' through ConvertToMeasure and print with Settings.Decs decimals. No digit grouping is
            ' used.
            DimStyleName = "Bevel" & DimStyleName & CutPlaneLayerName & "_" & FormatNumber(Math.Round(bevelAngle, 1), 2, , , TriState.False) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(width1), Settings.Decs, , , TriState.False) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(totDepth), Settings.Decs, , , TriState.False)

            ' Layers are created on first use, so chains with identical values share a layer.
            If LT.Has(DimStyleName) = False Then
                viewLyr = New LayerTableRecord
                viewLyr.Name = DimStyleName
                LT.Add(viewLyr)
                Trans.AddNewlyCreatedDBObject(viewLyr, True)
            End If

            bevelPline = New Polyline
            bevelPline.SetDatabaseDefaults()

            bevelPline.Normal = bevelPlane.Normal

            bevelPline.Layer = DimStyleName

            bevelPline.Elevation = planeElevation

            ' The negative thickness extrudes the polyline against its normal by the bevel depth,
            ' downward on the top pass and upward on the bottom pass.
            bevelPline.Thickness = -totDepth

            ptsCollection = New Point3dCollection
            bulgesCollection = New DoubleCollection

            point1 = bevelPoints(1)
            point2 = bevelPoints(bevelPoints.Count)
            ' A two-record chain that returns to its start gives three points with the last equal
            ' to the first. The duplicate is dropped, leaving an open two-point line.
            If point1.DistanceTo(point2) < 0.001 And bevelPoints.Count = 3 Then
                bevelPoints.Remove(3)
            End If

            For Each point1 In bevelPoints

                ptsCollection.Add(point1)

                bulgesCollection.Add(0)

                ' Vertices are stored as 2D coordinates in the bevel plane.
                startPt = point1.Convert2d(bevelPlane)

                bevelPline.AddVertexAt(bevelPline.NumberOfVertices, startPt, Nothing, Nothing, Nothing)

            Next

            bevelPline.Closed = False
            point1 = bevelPoints(1)
            point2 = bevelPoints(bevelPoints.Count)

            ' A chain whose last point meets its first, such as one running right round a loop,
            ' becomes a closed polyline.
            If point1.DistanceTo(point2) < 0.001 Then

                bevelPline.Closed = True

            End If

            ' Only polylines with an upward normal have their direction checked. When the helper
            ' returns a negative value for the straight-segment points, the polyline is replaced
            ' by a reversed one.
            If bevelPline.Normal.Z > 0.0 Then

                If SupportFunctions.PlineDirection(ptsCollection, bulgesCollection) < 0.0 Then

                    bevelPline = SupportFunctions.PlineReverseDirection(bevelPline)

                End If

            End If

            ' When ExtendOpenGeometry returns True, the polyline goes on the plain "Bevel" layer
            ' instead of the "BevelInside" one, and that layer is created if needed.
            If ExtendOpenGeometry(bevelPline, Settings.BevelExtension, bevelPlane) Then

                DimStyleName = (DimStyleName.Replace("BevelInside", "Bevel"))

                If LT.Has(DimStyleName) = False Then
                    viewLyr = New LayerTableRecord
                    viewLyr.Name = DimStyleName
                    LT.Add(viewLyr)
                    Trans.AddNewlyCreatedDBObject(viewLyr, True)
                End If

            End If

            bevelPline.Layer = DimStyleName
            ' The polyline is added to the block and the transaction, reopened for write, moved by
            ' mat and then stored in Features.
            BTR.AppendEntity(bevelPline)
            Trans.AddNewlyCreatedDBObject(bevelPline, True)
            bevelPline = Trans.GetObject(bevelPline.ObjectId, OpenMode.ForWrite)

            bevelPline.TransformBy(mat)

            Features.Add(bevelPline)

            bevelPlane.Dispose()

            'beve210

            Beveldone = True
        Next


        ' FeatInFeat forces the internal flag once any bevel is drawn. Otherwise the flag falls
        ' back to bool1, which the top/bottom area comparison may have cleared.
        If FeatInFeat = True And Beveldone Then
            BevelInternal = True
        Else
            BevelInternal = bool1
        End If

        'beve220
        If Beveldone Then

            ' With a bevel drawn, completed becomes True. The exception is an internal feature
            ' whose bevel-face count differs from facesCount: it is marked incomplete when the
            ' last polyline drawn has more than two vertices.
            completed = True

            If bool1 Then
                If selectedFacesCount = facesCount Then
                    completed = True
                ElseIf bevelPline.NumberOfVertices > 2 Then
                    completed = False
                End If
            End If
        End If

        ' Disposes the bound block taken from the last face scanned.
        If Not IsNothing(bb) Then bb.Dispose()

    End Sub

End Class
