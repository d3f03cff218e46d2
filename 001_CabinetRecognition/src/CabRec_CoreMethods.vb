' Detects angled faces on a cabinet solid, carves the miter or bevel regions into separate solids,
' and replaces the input solid in the drawing with those pieces and the remaining body. A single
' pass over the solid's boundary representation sorts faces into two groups: planar angled faces,
' which are candidate miters or bevels, and singly curved angled faces. Planar ones are paired
' through FindOtherSideOfMiter, sliced out of clones of the solid, trimmed against the original's
' side and flat faces, and pruned of pieces wholly covered by other pieces. Results are appended
' through the class's shared transaction, block table record and layer table, recorded in the
' caller's ID arrays, and the caller's current solid is switched to the next ID. When curved
' angled faces exist, the solid is only relayered and flagged for a later inside-bevel search.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.EditorInput
Imports System.Math
Imports CabinetRecognition.SupportFunctions
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.GraphicsInterface
Imports CabinetRecognition.CabinetInfoEntity
Imports CabinetRecognition.SupportFunctionsDB
Imports Face = Autodesk.AutoCAD.BoundaryRepresentation.Face
Imports Vertex = Autodesk.AutoCAD.BoundaryRepresentation.Vertex
Imports Surface = Autodesk.AutoCAD.Geometry.Surface

Partial Public Class CabRec



    ''' <summary>
    ''' Every ByRef argument can come back changed: solt may be erased and replaced by the entry at
    ''' BoolSolIDs(inx + 1), inx then advances by one, BoolSolIDs grows along with BoolSolCnt, and
    ''' MiterFeatureCol and SolidsProducedFromMiter gain entries keyed by their running Count. topZ
    ''' and botZ mark the cabinet's top and bottom so flat faces there are ignored, and solextents
    ''' is the outer box used to reject bevels lying inside the cabinet. LookforInsideBevels is only
    ''' ever set to True here, never cleared.
    ''' </summary>
    Private Sub CheckForMiters(ByRef inx As Integer, ByRef BoolSolIDs() As ObjectId, ByRef BoolSolCnt As Integer, ByRef solt As Solid3d, topZ As Double, botZ As Double, ByRef solextents As Extents3d, ByRef MiterFeatureCol As Dictionary(Of Integer, MiterFeatureInfo), ByRef SolidsProducedFromMiter As Dictionary(Of Integer, ObjectId), ByRef LookforInsideBevels As Boolean)
        Dim objIDs As New Collection 'Impliess there may be multiple miters in each of the cabinet top and botoms for now limiting to one
        ' Each item is a KeyValuePair of face index and outward normal, keyed by the face index as
        ' a string and added in step with objIDs, so position n in both collections refers to the
        ' same angled planar face.
        Dim FacNormsList As New Collection
        ' Holds face indices of angled faces that are linear in one surface parameter and
        ' quadratic in the other; any entry sends the method to the curved-face branch at the end
        ' instead of the miter logic.
        Dim ExtrusionDirCol As New Collection
        ' IDs of every database-resident piece produced here; NewSolCnt is kept in step with it as
        ' pieces are appended or erased.
        Dim BoolSols As New List(Of ObjectId)
        Dim NewSolCnt As Integer = 0
        Dim WorkSol As Solid3d = Nothing
        Dim sol2 As Solid3d
        Dim sol3 As Solid3d = Nothing
        ' Solids not added to the database that are later subtracted from a clone of solt to form
        ' the remaining body.
        Dim SubtractSols As New Collection
        ' Pairs of (earlier face index, later face index) for angled faces that share both normal
        ' direction and plane; the later face is kept out of objIDs, and the pairs are handed to
        ' FindOtherSideOfMiter.
        Dim NearlyParallelToOtherFace As New Collection
        ' MinVol is reused throughout as the current "this solid has real volume" flag, so its
        ' value at any test depends on the most recent volume check.
        Dim MinVol As Boolean
        Dim FoundMiter As Boolean
        Dim DirVec As Vector3d
        Dim norm As Vector3d
        Dim bblk As BoundBlock3d = Nothing
        Dim Ms As Solid3dMassProperties
        Dim vol As Double
        ' Collects the tilt in degrees of every accepted angled face of either kind; only the
        ' curved-face branch reads it.
        Dim AngleList As New List(Of Double)
        Dim bevelExists As Boolean = False
        Dim startpt, endpt As Point3d
        startpt = solt.GeometricExtents.MinPoint
        endpt = solt.GeometricExtents.MaxPoint
        Dim miterdim As Double = Math.Abs(topZ - botZ)
        ' This Brep is disposed when its Using block ends, so the later branches build fresh Brep
        ' objects from solt before looking up faces by index.
        Dim BrepSolt As Brep = New Brep(solt)
        Dim AngledIndx As Integer
        Dim fcInx As Integer = -1
        Using BrepSolt
            Dim Facecnt As Integer = BrepSolt.Faces.Count
            ' fcInx counts faces in Brep enumeration order; the stored indices are later looked up
            ' in a new Brep of the same, unchanged solt.
            For Each face As Face In BrepSolt.Faces
                fcInx += 1
                Using face
                    Dim facebblk As BoundBlock3d = face.BoundBlock
                    Dim minPt As Point3d = facebblk.GetMinimumPoint
                    Dim MaxPt As Point3d = facebblk.GetMaximumPoint
                    If Math.Abs(MaxPt.Z - endpt.Z) < 0.001 And Math.Abs(minPt.Z - endpt.Z) < 0.001 Then
                        'Face at the top
                    ElseIf Math.Abs(MaxPt.Z - startpt.Z) < 0.001 And Math.Abs(minPt.Z - startpt.Z) < 0.001 Then
                        'Face at bottom
                    End If

                    ' Only faces bounded by a single loop, with no holes, are considered as angled
                    ' candidates.
                    If face.Loops.Count = 1 Then
                        Using nbsrf As NurbSurface = face.GetSurfaceAsNurb
                            ' A NURBS surface of degree 1 in both directions is bilinear, which is
                            ' how planar faces are returned; the loop below further requires every
                            ' edge to be of degree 1 or 2 before the face counts.
                            If nbsrf.DegreeInU = 1 And nbsrf.DegreeInV = 1 Then
                                Dim istrue As Boolean = True
                                Using bl As BoundaryLoop = face.Loops(0)
                                    Dim cnt As Integer = bl.Edges.Count
                                    For Each ed As Edge In bl.Edges
                                        Using ed
                                            Using nbcrv As NurbCurve3d = ed.GetCurveAsNurb
                                                Dim degr As Integer = nbcrv.Degree
                                                If degr <> 1 And degr <> 2 Then
                                                    istrue = False
                                                End If
                                            End Using
                                        End Using
                                        If istrue = False Then
                                            Exit For
                                        End If
                                    Next
                                End Using
                                If istrue = True Then
                                    ' The normal is sampled at the centre of the surface's
                                    ' parameter envelope. For example, an interval from 0 to 10
                                    ' gives u = 0 + 10 / 2 = 5. A single sample suffices for a
                                    ' plane because its normal is the same everywhere.
                                    Dim srf As Surface = face.Surface
                                    Using srf
                                        Dim env() As Interval = srf.GetEnvelope
                                        Dim u As Double = env(0).LowerBound + env(0).Length / 2
                                        Dim v As Double = env(1).LowerBound + env(1).Length / 2
                                        Dim pt As New Point2d(u, v)
                                        Dim ptOnSrf As New PointOnSurface(srf, pt)
                                        Using ptOnSrf
                                            norm = ptOnSrf.GetNormal(pt)
                                        End Using
                                    End Using
                                    ' Negating when the face is not oriented to its surface turns
                                    ' norm into the face's outward normal with respect to the
                                    ' solid, which the slicing planes built from these normals
                                    ' depend on.
                                    If face.IsOrientToSurface = False Then norm = norm.Negate
                                    ' A normal with |Z| up to 0.001 belongs to a vertical face,
                                    ' and one with |Z| of 0.999 or more to a horizontal face; both
                                    ' are excluded, leaving only tilted faces.
                                    If Math.Abs(norm.Z) > 0.001 And Math.Abs(norm.Z) < 0.999 Then
                                        Dim AngleDeg As Double = Math.Abs(Math.Acos(norm.Z))
                                        ' The tilt is measured from the Z axis and folded into 0
                                        ' to 90 degrees. A normal with Z = 0.7071 gives 45 degrees
                                        ' directly. Z = -0.5 gives acos = 120 degrees, which is
                                        ' reduced by 90 to 30 degrees.
                                        If AngleDeg > Math.PI / 2 Then AngleDeg = AngleDeg - Math.PI / 2
                                        AngleDeg = AngleDeg * (180 / Math.PI)
                                        ' The limits from Settings are exclusive, so an angle
                                        ' exactly equal to MinimumAngle or MaximumAngle is
                                        ' rejected.
                                        If AngleDeg > Settings.MinimumAngle And AngleDeg < Settings.MaximumAngle Then 'These are edge case angles bot and even small bevels or miters are ok
                                            Dim FoundParallelface As Boolean = True
                                            AngleList.Add(AngleDeg)
                                            ' Each new angled face is compared with every face
                                            ' already stored. FoundParallelface starts True and
                                            ' turns False only when a stored face has the same
                                            ' normal and lies in the same plane, so one
                                            ' representative is kept per plane.
                                            For AngledIndx = 1 To FacNormsList.Count
                                                Dim itm As KeyValuePair(Of Integer, Vector3d) = CType(FacNormsList.Item(AngledIndx), KeyValuePair(Of Integer, Vector3d))
                                                DirVec = itm.Value
                                                Dim vto As New Vector3d(DirVec.X - norm.X, DirVec.Y - norm.Y, DirVec.Z - norm.Z)
                                                ' Normals are treated as equal only when every
                                                ' component differs by at most 0.01; opposite
                                                ' normals count as different, so faces looking away
                                                ' from each other are both kept.
                                                If Math.Abs(vto.X) > 0.01 Or Math.Abs(vto.Y) > 0.01 Or Math.Abs(vto.Z) > 0.01 Then
                                                    'Not Parallel
                                                Else 'Check if points are coplanar
                                                    ' objIDs(AngledIndx) gives the stored face index at
                                                    ' the same 1-based position as itm, so its first
                                                    ' loop vertex is a point on the earlier face's plane
                                                    ' against which this face's first vertex is tested.
                                                    Dim startpt1 As Point3d = BrepSolt.Faces(CInt(objIDs(AngledIndx))).Loops(0).Vertices(0).Point
                                                    If SupportFunctions.IsPointOnPlane(norm, startpt1, face.Loops(0).Vertices(0).Point) = True Then
                                                        FoundParallelface = False
                                                        Dim kvp1 As New KeyValuePair(Of Integer, Integer)(itm.Key, fcInx)
                                                        NearlyParallelToOtherFace.Add(kvp1)
                                                        Exit For
                                                    End If
                                                End If
                                            Next
                                            ' Both collections are keyed by the face index as a
                                            ' string; because fcInx is distinct for each face, no
                                            ' duplicate key arises.
                                            If FoundParallelface = True Then
                                                objIDs.Add(fcInx, CStr(fcInx))
                                                Dim kvpnrmldirx As New KeyValuePair(Of Integer, Vector3d)(fcInx, norm)
                                                FacNormsList.Add(kvpnrmldirx, CStr(fcInx))
                                            End If
                                        End If
                                    End If
                                End If
                            ElseIf nbsrf.DegreeInU = 1 And nbsrf.DegreeInV = 2 Or nbsrf.DegreeInU = 2 And nbsrf.DegreeInV = 1 Then
                                ' Faces of degree 1 by 2 are single-curved surfaces. Such a face
                                ' is accepted unless one of its degree-2 edges rises or falls by
                                ' more than 0.03 * Units between its two vertices, and, as in the
                                ' planar case, every edge must be of degree 1 or 2.
                                Dim istrue As Boolean = True
                                Using bl As BoundaryLoop = face.Loops(0)
                                    Dim cnt As Integer = bl.Edges.Count
                                    For Each ed As Edge In bl.Edges
                                        Using ed
                                            Using nbcrv As NurbCurve3d = ed.GetCurveAsNurb
                                                Dim degr As Integer = nbcrv.Degree
                                                ' A degree-2 edge that climbs in Z means the curve
                                                ' itself is sloped, so the face is dropped and the
                                                ' edge loop ends at once.
                                                If Math.Abs(ed.Vertex1.Point.Z - ed.Vertex2.Point.Z) > 0.03 * Units And degr = 2 Then
                                                    istrue = False
                                                    Exit For
                                                End If
                                                If degr <> 1 And degr <> 2 Then
                                                    istrue = False
                                                End If
                                            End Using
                                        End Using
                                        If istrue = False Then
                                            Exit For
                                        End If
                                    Next ' bl.Edges'
                                End Using
                                If istrue = True Then
                                    Dim srf As Surface = face.Surface
                                    Dim Angle As Double
                                    Using srf
                                        Dim env() As Interval = srf.GetEnvelope
                                        Dim u As Double = env(0).LowerBound + env(0).Length / 2
                                        Dim v As Double = env(1).LowerBound + env(1).Length / 2
                                        Dim pt As New Point2d(u, v)
                                        Dim ptOnSrf As New PointOnSurface(srf, pt)
                                        Using ptOnSrf
                                            norm = ptOnSrf.GetNormal(pt)
                                            If face.IsOrientToSurface = False Then norm = norm.Negate
                                            ' Because norm has unit length, the dot product with
                                            ' +Z equals norm.Z, so this is the same tilt as in the
                                            ' planar case and uses the same fold into 0 to 90
                                            ' degrees.
                                            Angle = Math.Acos(norm.DotProduct(New Vector3d(0, 0, 1)))
                                            If Angle > Math.PI / 2 Then Angle = Angle - Math.PI / 2
                                            Angle = Angle * (180 / Math.PI)
                                        End Using
                                    End Using
                                    ' Curved faces get no coplanarity check; each one within the
                                    ' angle limits is recorded by face index, and its angle joins
                                    ' AngleList.
                                    If Angle > Settings.MinimumAngle And Angle < Settings.MaximumAngle Then 'These are edge case angles bot and even small bevels or miters are ok
                                        AngleList.Add(Angle)
                                        ExtrusionDirCol.Add(fcInx, CStr(fcInx))
                                    End If
                                End If
                            End If
                        End Using
                    End If
                End Using
            Next
        End Using
        Dim MiterFeature As MiterFeatureInfo
        ' The miter and bevel path runs only when at least one planar angled face was found and no
        ' curved angled face was; a solid with any curved angled face goes to the ElseIf branch
        ' instead.
        If objIDs.Count > 0 And ExtrusionDirCol.Count = 0 Then
            'Verify that no other faces adjacent to the edge are parallel to the original face
            Dim UsedFacesList As New List(Of Integer)
            Dim IsMiter0 As Boolean = False
            Dim IsMiter2 As Boolean = False
            For objInx As Integer = 1 To objIDs.Count
                'go through list of found possible angled faces and find other face info vy extending each face until it stops at another face
                Dim ismiter As Boolean = False
                ' UsedFacesList holds face indices already consumed as the partner side or as
                ' extra faces of an earlier miter, so those faces are not processed again as a new
                ' feature.
                Dim angledFaceCnt As Integer = UsedFacesList.Count - 1
                For i As Integer = 0 To angledFaceCnt
                    If objIDs(objInx) = UsedFacesList.Item(i) Then
                        ismiter = True
                        Exit For
                    End If
                Next
                If ismiter = False Then
                    MiterFeature = New MiterFeatureInfo
                    MiterFeature.FeatureType = "Miter"
                    ' FindOtherSideOfMiter returns the 1-based position, in objIDs and
                    ' FacNormsList, of the angled face that closes this miter, or -1 when there is
                    ' none; in that case the face is handled as a single bevel in the Else branch.
                    Dim OtherFaceInx As Integer = FindOtherSideOfMiter(objInx, FacNormsList, solt, objIDs, NearlyParallelToOtherFace, MiterFeature)
                    If OtherFaceInx <> -1 Then 'means miter was found
                        ' Faces listed in MiterFeature.ExtraFaces after the search, together with
                        ' the partner face, are marked as used so the outer loop skips them.
                        For Each ExtraFaceInx As Integer In MiterFeature.ExtraFaces 'Get any additional faces that may have popped up during finding the other side of miter
                            UsedFacesList.Add(ExtraFaceInx)
                        Next
                        UsedFacesList.Add(objIDs(OtherFaceInx))
                        IsMiter0 = False
                        IsMiter2 = False
                        FoundMiter = False
                        ' Slicing works on a clone so that solt stays intact for the later
                        ' subtraction. BrepSolt is rebuilt because the first one was disposed at
                        ' the end of its Using block.
                        WorkSol = DirectCast(solt.Clone, Solid3d)
                        BrepSolt = New Brep(solt)
                        Dim Face As Face = BrepSolt.Faces(CInt(objIDs.Item(objInx)))
                        Using Face
                            'Inital Miter slice
                            Dim p1 As Point3d = Face.Loops(0).Vertices(0).Point
                            Dim fcnorm As Vector3d = CType(FacNormsList.Item(objInx), KeyValuePair(Of Integer, Vector3d)).Value

                            MiterFeature.Face1_Normal = fcnorm
                            Dim pl As New Plane(p1, fcnorm)
                            MiterFeature.Face1_Plane = pl
                            FoundMiter = True
                            Try
                                Try
                                    ' Slice with True returns the half that the sliced solid no
                                    ' longer keeps, and WorkSol is reassigned to that returned
                                    ' half. If the call throws, the assignment is skipped and
                                    ' IsMiter0 is cleared.
                                    WorkSol = WorkSol.Slice(pl, True)
                                    IsMiter0 = True
                                    FoundMiter = True
                                Catch ex As Exception
                                    IsMiter0 = False
                                End Try

                                ' The second slice is applied to the piece left by the first, so
                                ' when both cuts succeed the result is the region bounded by both
                                ' miter planes.
                                Dim OtherFace As Face = BrepSolt.Faces(CInt(objIDs.Item(OtherFaceInx)))
                                p1 = OtherFace.Loops(0).Vertices(0).Point
                                fcnorm = CType(FacNormsList.Item(OtherFaceInx), KeyValuePair(Of Integer, Vector3d)).Value
                                MiterFeature.Face2_Normal = fcnorm

                                pl = New Plane(p1, fcnorm)
                                MiterFeature.Face2_Plane = pl
                                Try
                                    WorkSol = WorkSol.Slice(pl, True)
                                    IsMiter2 = True
                                    FoundMiter = True
                                Catch ex As Exception
                                    IsMiter2 = False
                                End Try
                                ' The layer is created in the shared transaction on first use, so
                                ' that the Layer assignment below refers to an existing layer.
                                If LT.Has("Miter") = False Then
                                    Dim ltr As New LayerTableRecord() With {
                                        .Name = "Miter"
                                    }
                                    LT.Add(ltr)
                                    Trans.AddNewlyCreatedDBObject(ltr, True)
                                End If
                                WorkSol.Layer = "Miter"
                                bevelExists = True
                                ' The stored angle uses the second face's normal with the same
                                ' fold into 0 to 90 degrees as the face scan; for example, Z =
                                ' 0.866 gives 30 degrees.
                                MiterFeature.Angle = Math.Abs(Math.Acos(MiterFeature.Face2_Normal.Z))
                                If MiterFeature.Angle > Math.PI / 2 Then MiterFeature.Angle = MiterFeature.Angle - Math.PI / 2
                                MiterFeature.Angle = MiterFeature.Angle * (180 / Math.PI)
                            Catch ex As Exception
                                FoundMiter = False
                                MinVol = False
                            End Try

                            ' FoundMiter was forced to True before the slices, so this line is
                            ' what turns it off when neither slice succeeded.
                            If IsMiter0 = False And IsMiter2 = False Then FoundMiter = False
                            If FoundMiter = True Then
                                MinVol = True
                                Try
                                    ' Volumes under 0.000001 are treated as empty. The same
                                    ' threshold is reused for most volume checks in this method,
                                    ' and a MassProperties call that throws is treated as empty
                                    ' too.
                                    Ms = WorkSol.MassProperties
                                    vol = Ms.Volume
                                    If vol < 0.000001 Then
                                        MinVol = False
                                    End If
                                Catch ex As Exception
                                    MinVol = False
                                End Try
                            End If
                            If MinVol = True Then
                                Using BrpBox As New Brep(WorkSol)
                                    ' More than one complex means the cut left disconnected lumps.
                                    ' The whole solid is still appended, and then SeparateBody
                                    ' yields one solid per lump. Each lump with volume is also
                                    ' appended and gets its own MiterFeatureCol entry and BoolSols
                                    ' ID.
                                    If BrpBox.Complexes.Count > 1 Then
                                        BTR.AppendEntity(WorkSol)
                                        Trans.AddNewlyCreatedDBObject(WorkSol, True)
                                        MiterFeature.SolidId = WorkSol.ObjectId
                                        ' Keys are MiterFeatureCol.Count at insertion, so entries
                                        ' are numbered consecutively from the dictionary's current
                                        ' size; the later phase finds a feature by matching
                                        ' SolidId rather than by key.
                                        MiterFeatureCol.Add(MiterFeatureCol.Count, MiterFeature)
                                        BoolSols.Add(WorkSol.ObjectId)
                                        NewSolCnt += 1
                                        Dim solidset1() As Solid3d = WorkSol.SeparateBody
                                        For indx1 As Integer = 0 To UBound(solidset1)
                                            Dim tmpsolt As Solid3d = solidset1(indx1)
                                            MinVol = True
                                            Try
                                                Ms = tmpsolt.MassProperties
                                                vol = Ms.Volume
                                                If vol < 0.000001 Then
                                                    MinVol = False
                                                End If
                                            Catch ex As Exception
                                                MinVol = False
                                            End Try
                                            If MinVol = True Then
                                                tmpsolt.Layer = "Miter"
                                                BTR.AppendEntity(tmpsolt)
                                                Trans.AddNewlyCreatedDBObject(tmpsolt, True)
                                                MiterFeature.SolidId = tmpsolt.ObjectId
                                                MiterFeatureCol.Add(MiterFeatureCol.Count, MiterFeature)
                                                BoolSols.Add(tmpsolt.ObjectId)
                                                NewSolCnt += 1
                                            Else
                                                tmpsolt.Dispose()
                                            End If
                                        Next
                                    Else
                                        BTR.AppendEntity(WorkSol)
                                        Trans.AddNewlyCreatedDBObject(WorkSol, True)
                                        MiterFeature.SolidId = WorkSol.ObjectId
                                        MiterFeatureCol.Add(MiterFeatureCol.Count, MiterFeature)
                                        BoolSols.Add(WorkSol.ObjectId)
                                        NewSolCnt += 1
                                    End If
                                End Using
                                If Not IsNothing(WorkSol) AndAlso Not WorkSol.IsDisposed Then
                                    WorkSol.Dispose()
                                End If
                            Else
                                WorkSol.Dispose()
                            End If
                        End Using
                    Else
                        ' Bevel branch: a single angled face with no partner. The solid is cut
                        ' along that face only, and the cut piece is then narrowed to the wedge
                        ' beside the face's lowest or highest horizontal edge.
                        Dim Coll1 As New Collection
                        WorkSol = DirectCast(solt.Clone, Solid3d)
                        BrepSolt = New Brep(solt)
                        Dim Face As Face = BrepSolt.Faces(CInt(objIDs.Item(objInx)))
                        Using Face
                            Dim p1 As Point3d = Face.Loops(0).Vertices(0).Point
                            Dim fcnorm As Vector3d = CType(FacNormsList.Item(objInx), KeyValuePair(Of Integer, Vector3d)).Value
                            MiterFeature.Face1_Normal = fcnorm
                            ' Face1 takes the original face index from the KeyValuePair; the later
                            ' edge-sharing and point-sharing tests compare other faces of solt
                            ' against it.
                            MiterFeature.Face1 = CType(FacNormsList.Item(objInx), KeyValuePair(Of Integer, Vector3d)).Key
                            Dim pl As New Plane(p1, fcnorm)
                            MiterFeature.Face1_Plane = pl
                            Dim BtmPointOnPlane As Point3d
                            FoundMiter = True
                            Try
                                ' If this slice throws, WorkSol remains the full clone and
                                ' FoundMiter stays True, so processing continues with that clone.
                                WorkSol = WorkSol.Slice(pl, True)
                                FoundMiter = True
                            Catch ex As Exception
                            End Try
                            If LT.Has("Bevel") = False Then
                                Dim ltr As New LayerTableRecord() With {
                                    .Name = "Bevel"
                                }
                                LT.Add(ltr)
                                Trans.AddNewlyCreatedDBObject(ltr, True)
                            End If
                            WorkSol.Layer = "Bevel"
                            ' The bevel angle comes from the single face's normal, folded into 0
                            ' to 90 degrees like the others.
                            MiterFeature.Angle = Math.Abs(Math.Acos(MiterFeature.Face1_Normal.Z))
                            If MiterFeature.Angle > Math.PI / 2 Then MiterFeature.Angle = MiterFeature.Angle - Math.PI / 2
                            MiterFeature.Angle = MiterFeature.Angle * (180 / Math.PI)
                            If FoundMiter = True Then
                                MinVol = True
                                Try
                                    Ms = WorkSol.MassProperties
                                    vol = Ms.Volume
                                    If vol < 0.000001 Then
                                        MinVol = False
                                    End If
                                Catch ex As Exception
                                    MinVol = False
                                End Try
                            End If
                            ' These bounding-block directions are replaced by an edge-based frame
                            ' before IsolateBevel receives them; only the block's minimum and
                            ' maximum corners matter to the steps below.
                            Dim XDir1 As Vector3d = Face.BoundBlock.Direction1
                            Dim XDir2 As Vector3d = Face.BoundBlock.Direction2
                            Dim YDir1 As Vector3d = Face.BoundBlock.Direction3
                            Dim blkpt As Point3d = Face.BoundBlock.BasePoint
                            Dim BBminPt As Point3d = Face.BoundBlock.GetMinimumPoint
                            Dim BBmaxPt As Point3d = Face.BoundBlock.GetMaximumPoint

                            ' A downward-facing normal means the bevel faces the bottom, so the
                            ' reference point is the face's lowest corner; otherwise it is the
                            ' highest corner.
                            If fcnorm.Z < 0 Then
                                p1 = BBminPt
                            Else
                                p1 = BBmaxPt
                            End If

                            If Face.Loops.Count = 1 Then
                                Using bl As BoundaryLoop = Face.Loops(0)
                                    'Determine the edge of face closest to p1
                                    For Each edg As Edge In bl.Edges
                                        ' The first horizontal edge at the reference point's
                                        ' height (both vertices within 0.001 in Z) gives DirVec
                                        ' along the bevel edge and moves p1 to that edge's first
                                        ' vertex. If no edge matches, DirVec and p1 keep their
                                        ' previous values.
                                        If Math.Abs(edg.Vertex1.Point.Z - edg.Vertex2.Point.Z) < 0.001 And Math.Abs(edg.Vertex1.Point.Z - p1.Z) < 0.001 Then
                                            DirVec = edg.Vertex1.Point.GetVectorTo(edg.Vertex2.Point)
                                            p1 = edg.Vertex1.Point
                                            Exit For
                                        End If
                                    Next
                                End Using
                            End If
                            Dim Ang As Double = Math.Abs(Math.Acos(fcnorm.Z))
                            If Ang > Math.PI / 2 Then Ang = Ang - Math.PI / 2
                            Dim XDir3, YDir2, ZDir As Vector3d
                            ' XDir3 is the unit vector across the face, perpendicular to the edge,
                            ' and YDir2 is the unit face normal. When both point the same way in
                            ' Z, ZDir is taken as -Z; otherwise it is +Z.
                            XDir3 = DirVec.CrossProduct(fcnorm)
                            XDir3 = XDir3.MultiplyBy(1 / XDir3.Length)
                            YDir2 = fcnorm.MultiplyBy(1 / fcnorm.Length)
                            If XDir3.Z < 0 And YDir2.Z < 0 Or XDir3.Z > 0 And YDir2.Z > 0 Then
                                ZDir = New Vector3d(0, 0, -1)
                            Else
                                ZDir = New Vector3d(0, 0, 1)
                            End If
                            ' ZDir crossed with DirVec is horizontal and perpendicular to the
                            ' edge, so pl2 through p1 with this normal is the vertical plane
                            ' standing on the bevel edge.
                            Dim XDir4 As Vector3d = ZDir.CrossProduct(DirVec)
                            Dim MaxDist As Double = -99999.99
                            Dim Pt2 As Point3d
                            ' Pt2 becomes the vertex of the face's loop farthest from p1, the far
                            ' end of the bevel, and is used only as an input to IsolateBevel.
                            ' Starting MaxDist at -99999.99 ensures the first vertex is taken.
                            For Each vert As Vertex In Face.Loops(0).Vertices
                                If p1.DistanceTo(vert.Point) > MaxDist Then
                                    Pt2 = vert.Point
                                    MaxDist = p1.DistanceTo(vert.Point)
                                End If
                            Next
                            Dim pl2 As New Plane(p1, XDir4)
                            If MinVol = True Then
                                ' The frame passed to IsolateBevel is rebuilt from the edge: the
                                ' direction along the edge, the chosen vertical direction and the
                                ' horizontal normal of pl2, with the edge point as its base.
                                XDir1 = DirVec
                                XDir2 = ZDir
                                YDir1 = XDir4
                                BtmPointOnPlane = p1
                                Try
                                    ' Any exception during these trims is swallowed, and WorkSol
                                    ' goes on in whatever state it had reached.
                                    sol2 = DirectCast(WorkSol.Clone, Solid3d)
                                    ' Slice without the flag keeps one half of the clone in place
                                    ' and discards the other, so sol2 becomes the part of the
                                    ' bevel piece on one side of the vertical edge plane.
                                    sol2.Slice(pl2)
                                    Try
                                        Ms = sol2.MassProperties
                                        vol = Ms.Volume
                                        ' Subtracting a clone of sol2 from another clone measures
                                        ' what lies on the other side of pl2. If either part has
                                        ' no volume, the vertical cut did not split the piece and
                                        ' nothing further is done.
                                        If vol > 0.000001 Then
                                            sol3 = DirectCast(WorkSol.Clone, Solid3d)
                                            sol3.BooleanOperation(BooleanOperationType.BoolSubtract, DirectCast(sol2.Clone, Solid3d))
                                            Ms = sol3.MassProperties
                                            vol = Ms.Volume
                                        End If
                                        If vol > 0.000001 Then
                                            Coll1 = New Collection
                                            Dim BrepSol2 As New Brep(sol2)
                                            Using BrepSol2
                                                Dim i As Integer = -1
                                                ' Triangular faces with a horizontal normal are the
                                                ' vertical end caps of the wedge. Each one yields a
                                                ' candidate plane through whichever corner of the
                                                ' bevel face's bounding block is nearer its first
                                                ' edge.
                                                For Each face2 As Face In BrepSol2.Faces
                                                    Using face2
                                                        i += 1
                                                        bblk = face2.BoundBlock
                                                        'Iterate through all the faces in the solid checking for points that are in the center
                                                        If face2.Loops.Count = 1 Then
                                                            Dim bl1 As BoundaryLoop = face2.Loops(0)
                                                            If bl1.Edges.Count = 3 Then
                                                                Using nbasrf As Surface = face2.Surface
                                                                    Dim env() As Interval = nbasrf.GetEnvelope
                                                                    Dim u As Double = env(0).LowerBound + env(0).Length / 2
                                                                    Dim v As Double = env(1).LowerBound + env(1).Length / 2
                                                                    Dim pt As New Point2d(u, v)
                                                                    Dim ptOnSrf As New PointOnSurface(nbasrf, pt)
                                                                    Using ptOnSrf
                                                                        norm = ptOnSrf.GetNormal(pt)
                                                                    End Using
                                                                End Using
                                                                If face2.IsOrientToSurface = False Then norm = norm.Negate
                                                                ' This is an exact comparison, so only faces whose
                                                                ' normal has no Z component at all qualify as caps.
                                                                If norm.Z = 0 Then
                                                                    ' The corner is chosen by comparing the first edge's
                                                                    ' vertices with both corners. For example, a
                                                                    ' distance of 5 to the minimum corner and 2 to the
                                                                    ' maximum corner selects the maximum corner.
                                                                    Dim dist1 As Double = bl1.Edges(0).Vertex1.Point.DistanceTo(BBminPt)
                                                                    p1 = BBminPt
                                                                    If bl1.Edges(0).Vertex2.Point.DistanceTo(BBmaxPt) < dist1 Then
                                                                        dist1 = bl1.Edges(0).Vertex2.Point.DistanceTo(BBmaxPt)
                                                                        p1 = BBmaxPt
                                                                    End If
                                                                    If bl1.Edges(0).Vertex1.Point.DistanceTo(BBmaxPt) < dist1 Then
                                                                        dist1 = bl1.Edges(0).Vertex1.Point.DistanceTo(BBmaxPt)
                                                                        p1 = BBmaxPt
                                                                    End If
                                                                    If bl1.Edges(0).Vertex2.Point.DistanceTo(BBmaxPt) < dist1 Then
                                                                        dist1 = bl1.Edges(0).Vertex1.Point.DistanceTo(BBmaxPt)
                                                                        p1 = BBmaxPt
                                                                    End If
                                                                    ' A cap whose first edge touches the chosen corner,
                                                                    ' at a distance under 0.001, adds no plane;
                                                                    ' otherwise Coll1 gets one plane for this triangular
                                                                    ' face.
                                                                    If dist1 >= 0.001 Then
                                                                        pl = New Plane(p1, norm)
                                                                        Dim TopKvp As New KeyValuePair(Of Integer, Plane)(i, pl)
                                                                        Coll1.Add(TopKvp, Nothing)
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End Using 'face2
                                                Next
                                            End Using
                                            ' Exactly two cap planes mean the wedge is closed at
                                            ' both ends. Each plane trims a copy of sol2, and a
                                            ' trim is kept only when the returned piece has
                                            ' volume; otherwise sol3 is reset from sol2. Any other
                                            ' count hands the piece to IsolateBevel instead.
                                            If Coll1.Count = 2 Then
                                                sol3 = DirectCast(sol2.Clone, Solid3d)
                                                For Each pln In Coll1
                                                    Dim TopKvp As KeyValuePair(Of Integer, Plane) = CType(pln, KeyValuePair(Of Integer, Plane))
                                                    Try
                                                        sol3 = sol3.Slice(TopKvp.Value, True)
                                                        Ms = sol3.MassProperties
                                                        vol = Ms.Volume
                                                        If vol > 0.000001 Then
                                                            sol2 = sol3
                                                        End If
                                                    Catch ex As Exception
                                                        sol3 = DirectCast(sol2.Clone, Solid3d)
                                                    End Try
                                                Next
                                                WorkSol = sol2
                                            Else 'Try other method for splitting
                                                ' The alternative split is delegated to IsolateBevel
                                                ' with WorkSol, the edge point BtmPointOnPlane, the
                                                ' far vertex Pt2 and the frame built above.
                                                IsolateBevel(WorkSol, BtmPointOnPlane, Pt2, XDir1, XDir2, YDir1)
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                                Catch ex As Exception
                                End Try
                            End If 'MinVol = True

                            ' solextents is the whole cabinet's box. For example, with cabinet X
                            ' from 0 to 600 and a piece from 20 to 580, and the same kind of
                            ' margin in Y, the piece is skipped. Coming within 0.001 of any one
                            ' outer side keeps it.
                            If MinVol = True Then
                                Dim extts As Extents3d = WorkSol.GeometricExtents
                                If (extts.MinPoint.X > solextents.MinPoint.X And extts.MinPoint.Y > solextents.MinPoint.Y And Math.Abs(extts.MinPoint.X - solextents.MinPoint.X) > 0.001 And Math.Abs(extts.MinPoint.Y - solextents.MinPoint.Y) > 0.001 _
                                And extts.MaxPoint.X < solextents.MaxPoint.X And extts.MaxPoint.Y < solextents.MaxPoint.Y And Math.Abs(extts.MaxPoint.X - solextents.MaxPoint.X) > 0.001 And Math.Abs(extts.MaxPoint.Y - solextents.MaxPoint.Y) > 0.001) Then
                                    Continue For 'to prevent bevels within the doors from being considered potential miters
                                End If
                                ' FeatureType changes from the initial Miter to Bevel here; the
                                ' second phase uses it to choose between the edge-sharing and
                                ' point-sharing tests.
                                MiterFeature.FeatureType = "Bevel"
                                Using BrpBox As New Brep(WorkSol)
                                    ' Lumps are handled as on the miter path: the whole solid is
                                    ' appended first, and then each separated lump with volume
                                    ' gets its own entry.
                                    If BrpBox.Complexes.Count > 1 Then
                                        BTR.AppendEntity(WorkSol)
                                        Trans.AddNewlyCreatedDBObject(WorkSol, True)
                                        MiterFeature.SolidId = WorkSol.ObjectId
                                        MiterFeatureCol.Add(MiterFeatureCol.Count, MiterFeature)
                                        BoolSols.Add(WorkSol.ObjectId)
                                        NewSolCnt += 1
                                        Dim solidset2() As Solid3d = WorkSol.SeparateBody
                                        Dim UB1 As Integer = UBound(solidset2)
                                        For sldcnt As Integer = 0 To UB1
                                            Dim tmpsolt As Solid3d = solidset2(sldcnt)
                                            MinVol = True
                                            Try
                                                Ms = tmpsolt.MassProperties
                                                vol = Ms.Volume
                                                If vol < 0.000001 Then
                                                    MinVol = False
                                                End If
                                            Catch ex As Exception
                                                MinVol = False
                                            End Try
                                            If MinVol = True Then
                                                tmpsolt.Layer = "Bevel"
                                                BTR.AppendEntity(tmpsolt)
                                                Trans.AddNewlyCreatedDBObject(tmpsolt, True)
                                                MiterFeature.SolidId = tmpsolt.ObjectId
                                                MiterFeatureCol.Add(MiterFeatureCol.Count, MiterFeature)
                                                BoolSols.Add(tmpsolt.ObjectId)
                                                NewSolCnt += 1
                                            Else
                                                tmpsolt.Dispose()
                                            End If
                                        Next
                                    Else
                                        BTR.AppendEntity(WorkSol)
                                        Trans.AddNewlyCreatedDBObject(WorkSol, True)
                                        MiterFeature.SolidId = WorkSol.ObjectId
                                        MiterFeatureCol.Add(MiterFeatureCol.Count, MiterFeature)
                                        BoolSols.Add(WorkSol.ObjectId)
                                        NewSolCnt += 1
                                    End If
                                End Using
                                If Not IsNothing(WorkSol) AndAlso Not WorkSol.IsDisposed Then
                                    WorkSol.Dispose()
                                End If
                            Else
                                WorkSol.Dispose()
                            End If
                        End Using 'Face
                    End If
                End If
            Next 'Angled Face check

            Dim FlatFaces As New Collection
            Dim IsNewPlane As Boolean = True
            Dim SharedFacePairs As New Collection
            Dim ErasedIds As New List(Of ObjectId)
            Dim SideNormal As Vector3d
            Dim SidePoint As Point3d
            ' Second phase: each produced piece is examined in turn. Its vertical triangles give a
            ' reference side plane. Faces of the original solid parallel to that side, and flat
            ' faces lying between top and bottom, give extra cutting planes, and the resulting
            ' slices are gathered into SubtractSols.
            For sol1Inx As Integer = 0 To BoolSols.Count - 1
                Dim FoundSideFace As Boolean = False
                Dim ParallelFaces As New Collection
                FlatFaces = New Collection
                Dim MinSideDist As Double = -1
                Dim SidePlanes As New Collection
                Dim SlicePln As Plane
                Dim DistFromPlane As Double
                Dim FacePln As FacePlaneNormals
                Dim FlatFace As FaceInxZ
                Dim OtherFlat As FaceInxZ
                Dim FaceZ, OtherZ As Double
                Dim SharedEdges As Collection
                ' BoolSols holds database-resident solids at this point, so each one is reopened
                ' for write through the transaction.
                WorkSol = DirectCast(Trans.GetObject(BoolSols(sol1Inx), OpenMode.ForWrite), Solid3d)
                Dim MiterBounds As Nullable(Of Extents3d) = WorkSol.Bounds
                Dim MiterExtents As Extents3d = MiterBounds.Value
                MiterFeature = New MiterFeatureInfo
                ' The matching feature is found by SolidId. If several entries share the ID, the
                ' last one wins; if none matches, MiterFeature stays a fresh empty instance.
                For Each FeatureKvp As KeyValuePair(Of Integer, MiterFeatureInfo) In MiterFeatureCol
                    If FeatureKvp.Value.SolidId = WorkSol.ObjectId Then
                        MiterFeature = FeatureKvp.Value
                    End If
                Next
                Dim BrepMiter As New Brep(WorkSol)
                Using BrepMiter
                    fcInx = -1
                    For Each face3 As Face In BrepMiter.Faces
                        Using face3
                            fcInx += 1
                            bblk = face3.BoundBlock
                            If face3.Loops.Count = 1 Then
                                Dim bl2 As BoundaryLoop = face3.Loops(0)
                                If bl2.Edges.Count = 3 Then
                                    Using srf As Surface = face3.Surface
                                        Dim env() As Interval = srf.GetEnvelope
                                        Dim u As Double = env(0).LowerBound + env(0).Length / 2
                                        Dim v As Double = env(1).LowerBound + env(1).Length / 2
                                        Dim pt As New Point2d(u, v)
                                        Dim ptOnSrf As New PointOnSurface(srf, pt)
                                        Using ptOnSrf
                                            norm = ptOnSrf.GetNormal(pt)
                                        End Using
                                    End Using
                                    If face3.IsOrientToSurface = False Then norm = norm.Negate
                                    ' A vertical triangular face of the piece is treated as a
                                    ' side. Every such face goes into SidePlanes, and the one
                                    ' whose bounding-block minimum is nearest the piece's minimum
                                    ' extents point supplies SideNormal and SidePoint.
                                    If norm.Z = 0 Then
                                        FoundSideFace = True
                                        norm.Negate()
                                        SlicePln = New Plane(bblk.GetMinimumPoint, norm)
                                        Dim SideKvp As New KeyValuePair(Of Integer, Plane)(fcInx, SlicePln)
                                        SidePlanes.Add(SideKvp)
                                        ' MinSideDist starts at -1 so the first side face is
                                        ' always taken; later ones replace it only when strictly
                                        ' closer.
                                        If MinSideDist < 0 Then
                                            MinSideDist = MiterExtents.MinPoint.DistanceTo(face3.BoundBlock.GetMinimumPoint)
                                            SideNormal = norm
                                            SidePoint = bblk.GetMinimumPoint
                                            bblk.GetMaximumPoint()
                                        ElseIf MinSideDist > MiterExtents.MinPoint.DistanceTo(face3.BoundBlock.GetMinimumPoint) Then
                                            MinSideDist = MiterExtents.MinPoint.DistanceTo(face3.BoundBlock.GetMinimumPoint)
                                            SideNormal = norm
                                            SidePoint = bblk.GetMinimumPoint
                                            bblk.GetMaximumPoint()
                                        End If
                                    End If
                                End If
                            End If
                        End Using
                    Next
                End Using
                ' Without a side face nothing further is cut for this piece, and SliceSols is left
                ' as it is.
                If FoundSideFace = True Then
                    fcInx = -1
                    Dim BrepSolt2 As New Brep(solt)
                    Using BrepSolt2
                        For Each face4 As Face In BrepSolt2.Faces
                            Using face4
                                fcInx += 1
                                bblk = face4.BoundBlock
                                Dim FaceMin As Point3d = bblk.GetMinimumPoint
                                Dim FaceMax As Point3d = bblk.GetMaximumPoint
                                Dim FaceNorm As Vector3d
                                Using srf As Surface = face4.Surface
                                    Dim env() As Interval = srf.GetEnvelope
                                    Dim u As Double = env(0).LowerBound + env(0).Length / 2
                                    Dim v As Double = env(1).LowerBound + env(1).Length / 2
                                    Dim pt As New Point2d(u, v)
                                    Dim ptOnSrf As New PointOnSurface(srf, pt)
                                    Using ptOnSrf
                                        FaceNorm = ptOnSrf.GetNormal(pt)
                                    End Using
                                End Using
                                If face4.IsOrientToSurface = False Then FaceNorm = FaceNorm.Negate
                                ' The face normal must match SideNormal or its negation within
                                ' 0.01 per component, so parallel faces facing either way qualify.
                                If Math.Abs(SideNormal.X - FaceNorm.X) < 0.01 And Math.Abs(SideNormal.Y - FaceNorm.Y) < 0.01 And Math.Abs(SideNormal.Z - FaceNorm.Z) < 0.01 Or Math.Abs(SideNormal.Negate.X - FaceNorm.X) < 0.01 And Math.Abs(SideNormal.Negate.Y - FaceNorm.Y) < 0.01 And Math.Abs(SideNormal.Negate.Z - FaceNorm.Z) < 0.01 Then
                                    Dim OnSidePlane As Boolean = False
                                    For Each sp As Object In SidePlanes
                                        Dim SideKvp As KeyValuePair(Of Integer, Plane) = CType(sp, KeyValuePair(Of Integer, Plane))
                                        ' Faces lying in one of the piece's own side planes are
                                        ' excluded, so no cutting plane is built from them.
                                        If SupportFunctions.IsPointOnPlane(SideKvp.Value.Normal, SideKvp.Value.PointOnPlane, FaceMin) Then
                                            OnSidePlane = True
                                            Exit For
                                        End If
                                    Next
                                    If OnSidePlane = False Then
                                        SlicePln = New Plane(SidePoint, SideNormal)
                                        ' DistFromPlane is the distance of the face's minimum
                                        ' corner from the reference side plane. A face within 0.01
                                        ' of a distance already recorded is treated as lying in
                                        ' the same plane.
                                        DistFromPlane = SlicePln.DistanceTo(FaceMin)
                                        IsNewPlane = True
                                        For Each fp As Object In ParallelFaces
                                            Dim OtherPln As FacePlaneNormals = CType(fp, FacePlaneNormals)
                                            If Math.Abs(OtherPln.DistanceFromOrigPlane - DistFromPlane) < 0.01 Then
                                                IsNewPlane = False
                                                Exit For
                                            End If
                                        Next
                                        Dim DuplicateFace As Boolean
                                        Dim BrepMiter2 As New Brep(WorkSol)
                                        Using BrepMiter2
                                            DuplicateFace = False
                                            For Each face5 As Face In BrepMiter2.Faces
                                                ' A face of solt that matches a face of the piece in
                                                ' bounding-block base point, all three directions,
                                                ' area, loop count and first-loop edge count is
                                                ' treated as already part of the piece and is not
                                                ' used.
                                                If face4.BoundBlock.BasePoint.Equals(face5.BoundBlock.BasePoint) And face4.BoundBlock.Direction1.Equals(face5.BoundBlock.Direction1) And face4.BoundBlock.Direction2.Equals(face5.BoundBlock.Direction2) And face4.BoundBlock.Direction3.Equals(face5.BoundBlock.Direction3) And face4.GetArea.Equals(face5.GetArea) And face4.Loops.Count = face5.Loops.Count And face5.Loops(0).Edges.Count = face4.Loops(0).Edges.Count Then
                                                    DuplicateFace = True
                                                End If
                                            Next
                                        End Using
                                        If IsNewPlane And Not DuplicateFace Then
                                            ' Each extra face from the miter search is paired with
                                            ' Face1 and appended to SharedFacePairs before the
                                            ' sharing test. The collection is declared outside the
                                            ' piece loop, so pairs accumulate across faces and
                                            ' pieces.
                                            If MiterFeature.ExtraFaces IsNot Nothing AndAlso MiterFeature.ExtraFaces.Count > 0 Then
                                                For Each ExtraFace As Integer In MiterFeature.ExtraFaces
                                                    Dim FacePair As New KeyValuePair(Of Integer, Integer)(MiterFeature.Face1, ExtraFace)
                                                    SharedFacePairs.Add(FacePair)
                                                Next
                                            End If
                                            ' Miters require the candidate face to share an edge
                                            ' with Face1, while bevels need only a shared point;
                                            ' both helpers also receive SharedFacePairs and True.
                                            If MiterFeature.FeatureType = "Miter" Then
                                                SharedEdges = SupportFunctions.DoFacesShareEdge(solt, fcInx, MiterFeature.Face1, SharedFacePairs, True)
                                                If SharedEdges.Count > 0 Then
                                                    FacePln = New FacePlaneNormals
                                                    FacePln.DistanceFromOrigPlane = DistFromPlane
                                                    FacePln.Normal = FaceNorm
                                                    FacePln.Minpt = FaceMin
                                                    FacePln.Maxpt = FaceMax
                                                    ParallelFaces.Add(FacePln)
                                                End If
                                            ElseIf MiterFeature.FeatureType = "Bevel" Then
                                                If SupportFunctions.DoFacesSharePoint(solt, fcInx, MiterFeature.Face1, SharedFacePairs, True) Then
                                                    FacePln = New FacePlaneNormals
                                                    FacePln.DistanceFromOrigPlane = DistFromPlane
                                                    FacePln.Normal = FaceNorm
                                                    FacePln.Minpt = FaceMin
                                                    FacePln.Maxpt = FaceMax
                                                    ParallelFaces.Add(FacePln)
                                                End If
                                            End If
                                        End If
                                    End If
                                ElseIf Math.Abs(bblk.GetMaximumPoint.Z - bblk.GetMinimumPoint.Z) < 0.01 * Units Then
                                    ' Horizontal faces, with a Z span under 0.01 * Units, become
                                    ' candidates for a horizontal cut at their height.
                                    FaceZ = bblk.GetMaximumPoint.Z
                                    ' A face is too small when its area is under 0.01 * Units, or
                                    ' when its bounding block is under 0.01 * Units on every axis;
                                    ' the area is evaluated with tolerances of 0.001.
                                    If face4.GetArea(0.001, 0.001) < 0.01 * Units Or Math.Abs(bblk.GetMaximumPoint.X - bblk.GetMinimumPoint.X) < 0.01 * Units And Math.Abs(bblk.GetMaximumPoint.Y - bblk.GetMinimumPoint.Y) < 0.01 * Units And Math.Abs(bblk.GetMaximumPoint.Z - bblk.GetMinimumPoint.Z) < 0.01 * Units Then
                                        'Face too small to slice by
                                    ElseIf Math.Abs(FaceZ - topZ) < 0.01 * Units Or Math.Abs(FaceZ - botZ) < 0.01 * Units Then
                                        'Face lies at the top or bottom of the cabinet
                                    Else
                                        ' Only exterior loops create an entry, and the face must
                                        ' share an edge with Face1. FlatFace stores the height,
                                        ' the normal and the shared edges, whose first item later
                                        ' supplies two endpoints.
                                        For Each fl As BoundaryLoop In face4.Loops
                                            Using fl
                                                If fl.LoopType = LoopType.LoopExterior Then
                                                    FlatFace = New FaceInxZ
                                                    FlatFace.FaceZ = FaceZ
                                                    FlatFace.FaceNormal = FaceNorm
                                                    If FlatFaces.Count = 0 Then
                                                        SharedEdges = SupportFunctions.DoFacesShareEdge(solt, fcInx, MiterFeature.Face1, SharedFacePairs, True)
                                                        If SharedEdges.Count > 0 Then
                                                            FlatFace.SharedEdges = SharedEdges
                                                            FlatFaces.Add(FlatFace)
                                                        End If
                                                    Else
                                                        ' For each stored flat face, a height within 0.01 *
                                                        ' Units clears IsNewPlane; while IsNewPlane is still
                                                        ' True, the sharing test runs and the face is added.
                                                        IsNewPlane = True
                                                        For ffInx As Integer = 1 To FlatFaces.Count
                                                            OtherFlat = CType(FlatFaces(ffInx), FaceInxZ)
                                                            OtherZ = OtherFlat.FaceZ
                                                            If Math.Abs(FaceZ - OtherZ) < 0.01 * Units Then
                                                                IsNewPlane = False
                                                            End If
                                                            If IsNewPlane Then
                                                                SharedEdges = SupportFunctions.DoFacesShareEdge(solt, fcInx, MiterFeature.Face1, SharedFacePairs, True)
                                                                If SharedEdges.Count > 0 Then
                                                                    FlatFace.SharedEdges = SharedEdges
                                                                    FlatFaces.Add(FlatFace)
                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                            End Using
                                        Next
                                    End If
                                End If
                            End Using
                        Next
                    End Using
                    Dim FoundSplit As Boolean = False
                    ' Repeated passes of adjacent swaps sort ParallelFaces by increasing
                    ' DistanceFromOrigPlane. Removing item bc and re-adding it after the new item
                    ' bc exchanges the pair, so distances 30, 10, 20 become 10, 20, 30.
                    For srt As Integer = 0 To ParallelFaces.Count - 1
                        For bc As Integer = 1 To ParallelFaces.Count - 1
                            Dim FacePln1 As FacePlaneNormals = CType(ParallelFaces(bc), FacePlaneNormals)
                            Dim FacePln2 As FacePlaneNormals = CType(ParallelFaces(bc + 1), FacePlaneNormals)
                            If FacePln1.DistanceFromOrigPlane > FacePln2.DistanceFromOrigPlane Then
                                Dim tmpObj As Object = ParallelFaces(bc)
                                ParallelFaces.Remove(bc)
                                ParallelFaces.Add(tmpObj, , , bc)
                            End If
                        Next
                    Next
                    Dim SliceInx As Integer = 0
                    Dim SliceSols As New Collection
                    If ParallelFaces.Count > 0 Then
                        Dim IsOdd As Boolean
                        ' IsOdd records the parity of the plane count, which decides when the
                        ' final remaining piece is collected.
                        If ParallelFaces.Count Mod 2 = 0 Then
                            IsOdd = False
                        Else
                            IsOdd = True
                        End If
                        ' Planes pass through each face's minimum corner with that face's normal
                        ' and are taken in increasing distance from the side; sol2 is the part
                        ' still to be cut.
                        sol2 = DirectCast(WorkSol.Clone, Solid3d)
                        For Each pf As Object In ParallelFaces
                            Dim PlnInfo As FacePlaneNormals = CType(pf, FacePlaneNormals)
                            SlicePln = New Plane(PlnInfo.Minpt, PlnInfo.Normal)
                            Dim UpperSol, LowerSol As Solid3d
                            Try
                                ' Even steps split sol2 in two and continue with one half, while
                                ' odd steps only trim sol2. When the plane's normal equals
                                ' SideNormal exactly, the half kept in place is stored and the
                                ' returned half becomes the next sol2; otherwise the roles are
                                ' reversed.
                                If SliceInx Mod 2 = 0 Then
                                    If SideNormal.Equals(PlnInfo.Normal) Then
                                        UpperSol = sol2.Slice(SlicePln, True)
                                        LowerSol = sol2
                                        MinVol = True
                                        Try
                                            Ms = UpperSol.MassProperties
                                            vol = Ms.Volume
                                            If vol < 0.000001 Then
                                                MinVol = False
                                            End If
                                            Ms = LowerSol.MassProperties
                                            vol = Ms.Volume
                                            If vol < 0.000001 Then
                                                MinVol = False
                                            End If
                                        Catch ex As Exception
                                            MinVol = False
                                        End Try
                                        If MinVol Then
                                            FoundSplit = True
                                            SliceSols.Add(LowerSol)
                                            sol2 = UpperSol
                                        End If
                                    ElseIf SliceInx = 0 And Not SideNormal.Equals(PlnInfo.Normal) Then
                                        sol2.Slice(SlicePln, True)
                                        UpperSol = sol2
                                        MinVol = True
                                        Try
                                            Ms = UpperSol.MassProperties
                                            vol = Ms.Volume
                                            If vol < 0.000001 Then
                                                MinVol = False
                                            End If
                                        Catch ex As Exception
                                            MinVol = False
                                        End Try
                                        SliceInx = 1
                                        If ParallelFaces.Count = 1 Then
                                            If MinVol Then
                                                LowerSol = UpperSol
                                                SliceSols.Add(LowerSol)
                                            End If
                                        End If
                                    Else
                                        LowerSol = sol2.Slice(SlicePln, True)
                                        UpperSol = sol2
                                        MinVol = True
                                        Try
                                            Ms = UpperSol.MassProperties
                                            vol = Ms.Volume
                                            If vol < 0.000001 Then
                                                MinVol = False
                                            End If
                                            Ms = LowerSol.MassProperties
                                            vol = Ms.Volume
                                            If vol < 0.000001 Then
                                                MinVol = False
                                            End If
                                        Catch ex As Exception
                                            MinVol = False
                                        End Try
                                        If MinVol Then
                                            FoundSplit = True
                                            SliceSols.Add(LowerSol)
                                            sol2 = UpperSol
                                        End If
                                    End If
                                Else
                                    sol2.Slice(SlicePln)
                                    MinVol = True
                                    Try
                                        Ms = sol2.MassProperties
                                        vol = Ms.Volume
                                        If vol < 0.000001 Then
                                            MinVol = False
                                        End If
                                    Catch ex As Exception
                                        MinVol = False
                                    End Try
                                End If
                                SliceInx += 1
                                ' The remainder is stored once the last plane is used: with an
                                ' even count when SliceInx equals it, with an odd count when
                                ' SliceInx passes it. With two same-facing planes, the first
                                ' splits and stores one half, and the second trims so that
                                ' SliceInx = 2 = Count and the rest is stored. With three planes
                                ' whose first faces the other way, SliceInx runs 2, 3, 4, and 4 >
                                ' 3 stores the rest.
                                If SliceInx = ParallelFaces.Count And Not IsOdd Or SliceInx > ParallelFaces.Count And IsOdd Then
                                    Try
                                        Ms = sol2.MassProperties
                                        vol = Ms.Volume
                                        If vol < 0.000001 Then
                                            MinVol = False
                                        End If
                                        SliceSols.Add(sol2)
                                    Catch ex As Exception
                                        MinVol = False
                                    End Try
                                End If
                            Catch ex As Exception
                                ' An exception stops all further planes for this piece; sol2 is
                                ' disposed only when no split has succeeded yet.
                                If FoundSplit = False Then
                                    sol2.Dispose()
                                End If
                                Exit For
                            End Try
                        Next
                        ' Slices from every piece accumulate in SubtractSols for the final
                        ' subtraction from solt.
                        For Each SliceSol As Object In SliceSols
                            SubtractSols.Add(SliceSol)
                        Next
                    End If
                    If FlatFaces.Count > 0 Then
                        If FlatFaces.Count > 1 Then
                            ' The same adjacent-swap sort orders FlatFaces by decreasing FaceZ, so
                            ' heights 10, 50, 30 become 50, 30, 10.
                            For srt As Integer = 0 To FlatFaces.Count - 1
                                For bc As Integer = 1 To FlatFaces.Count - 1
                                    FlatFace = CType(FlatFaces(bc), FaceInxZ)
                                    OtherFlat = CType(FlatFaces(bc + 1), FaceInxZ)
                                    If FlatFace.FaceZ < OtherFlat.FaceZ Then
                                        Dim tmpFlat As FaceInxZ = CType(FlatFaces(bc), FaceInxZ)
                                        FlatFaces.Remove(bc)
                                        FlatFaces.Add(tmpFlat, , , bc)
                                    End If
                                Next
                            Next
                        End If
                        For bc As Integer = 1 To FlatFaces.Count
                            sol2 = DirectCast(WorkSol.Clone, Solid3d)
                            FlatFace = CType(FlatFaces(bc), FaceInxZ)
                            FaceZ = FlatFace.FaceZ
                            ' The horizontal cutting plane points the same way in Z as the flat
                            ' face's normal, and Slice without the flag keeps one half of a fresh
                            ' clone of the piece.
                            If FlatFace.FaceNormal.Z < 0 Then
                                SlicePln = New Plane(New Point3d(0, 0, FaceZ), New Vector3d(0, 0, -1))
                            Else
                                SlicePln = New Plane(New Point3d(0, 0, FaceZ), New Vector3d(0, 0, 1))
                            End If
                            FoundMiter = True
                            Try
                                sol2.Slice(SlicePln)
                                ' The last flat face in sorted order, the lowest one, is stored as
                                ' sliced. For the others, every SliceSols solid is first
                                ' subtracted from the sliced clone.
                                If bc = FlatFaces.Count Then
                                    SubtractSols.Add(sol2)
                                Else
                                    For Each SliceSol As Solid3d In SliceSols
                                        sol2.BooleanOperation(BooleanOperationType.BoolSubtract, DirectCast(SliceSol.Clone, Solid3d))
                                    Next
                                    Try
                                        Ms = sol2.MassProperties
                                        vol = Ms.Volume
                                        If vol < 0.000001 Then
                                            MinVol = False
                                        End If
                                    Catch ex As Exception
                                        MinVol = False
                                    End Try
                                    If MinVol Then
                                        Dim BrepFlat As New Brep(sol2)
                                        Using BrepFlat
                                            ' When the cut leaves several lumps, the solid is
                                            ' appended so that it has an ID. Among its separated
                                            ' lumps, the one whose extents maximum lies nearest an
                                            ' endpoint of the first shared edge replaces it: each
                                            ' closer lump is appended and the previously kept
                                            ' solid is erased.
                                            If BrepFlat.Complexes.Count > 1 Then
                                                BTR.AppendEntity(sol2)
                                                Trans.AddNewlyCreatedDBObject(sol2, True)
                                                Dim solidset3() As Solid3d = sol2.SeparateBody
                                                ' DistFromPlane is reused here as the best distance
                                                ' so far, seeded with the whole solid's distance to
                                                ' the nearer endpoint, so a lump must be strictly
                                                ' closer to win.
                                                If sol2.GeometricExtents.MaxPoint.DistanceTo(FlatFace.SharedEdges(1)(0)) < sol2.GeometricExtents.MaxPoint.DistanceTo(FlatFace.SharedEdges(1)(1)) Then
                                                    DistFromPlane = sol2.GeometricExtents.MaxPoint.DistanceTo(FlatFace.SharedEdges(1)(0))
                                                Else
                                                    DistFromPlane = sol2.GeometricExtents.MaxPoint.DistanceTo(FlatFace.SharedEdges(1)(1))
                                                End If
                                                Dim KeepId As ObjectId = sol2.ObjectId
                                                For sepInx As Integer = 0 To UBound(solidset3)
                                                    Dim tmpsolt As Solid3d = solidset3(sepInx)
                                                    MinVol = True
                                                    If tmpsolt.GeometricExtents.MaxPoint.DistanceTo(FlatFace.SharedEdges(1)(0)) < DistFromPlane Then
                                                        DistFromPlane = tmpsolt.GeometricExtents.MaxPoint.DistanceTo(FlatFace.SharedEdges(1)(0))
                                                        BTR.AppendEntity(tmpsolt)
                                                        Trans.AddNewlyCreatedDBObject(tmpsolt, True)
                                                        sol2 = DirectCast(Trans.GetObject(KeepId, OpenMode.ForWrite), Solid3d)
                                                        sol2.Erase()
                                                        KeepId = tmpsolt.ObjectId
                                                    ElseIf tmpsolt.GeometricExtents.MaxPoint.DistanceTo(FlatFace.SharedEdges(1)(1)) < DistFromPlane Then
                                                        DistFromPlane = tmpsolt.GeometricExtents.MaxPoint.DistanceTo(FlatFace.SharedEdges(1)(1))
                                                        BTR.AppendEntity(tmpsolt)
                                                        Trans.AddNewlyCreatedDBObject(tmpsolt, True)
                                                        sol2 = DirectCast(Trans.GetObject(KeepId, OpenMode.ForWrite), Solid3d)
                                                        sol2.Erase()
                                                        KeepId = tmpsolt.ObjectId
                                                    Else
                                                        tmpsolt.Dispose()
                                                    End If
                                                Next
                                                sol2 = DirectCast(Trans.GetObject(KeepId, OpenMode.ForWrite), Solid3d)
                                                SubtractSols.Add(sol2)
                                            Else
                                                SubtractSols.Add(sol2)
                                            End If
                                        End Using
                                    End If
                                End If
                            Catch ex As Exception
                                FoundMiter = False
                                MinVol = False
                            End Try
                        Next
                    End If
                    SliceSols.Clear()
                End If
            Next
            ' Pieces wholly covered by other pieces are removed. The other pieces are subtracted
            ' one after another from a clone, and a remainder below 0.001 marks the piece as
            ' enclosed.
            Dim EnclosedSols As New Dictionary(Of ObjectId, ObjectId)
            For Each SolId As ObjectId In BoolSols
                WorkSol = DirectCast(Trans.GetObject(SolId, OpenMode.ForWrite), Solid3d)
                sol3 = DirectCast(WorkSol.Clone, Solid3d)
                For chkInx As Integer = 0 To BoolSols.Count - 1
                    ' Pieces already marked are not used for covering. So of two identical pieces
                    ' A and B, only A is marked: when B is checked, A is skipped and B keeps its
                    ' volume.
                    If WorkSol.ObjectId <> BoolSols(chkInx) And Not EnclosedSols.ContainsKey(BoolSols(chkInx)) Then
                        sol2 = DirectCast(Trans.GetObject(BoolSols(chkInx), OpenMode.ForWrite), Solid3d)
                        Try
                            ' Subtracting clones leaves the stored pieces untouched; a failed
                            ' subtraction is ignored and the check moves on to the next piece.
                            sol3.BooleanOperation(BooleanOperationType.BoolSubtract, DirectCast(sol2.Clone, Solid3d))
                            Ms = sol3.MassProperties
                            vol = Ms.Volume
                            If vol < 0.001 Then
                                EnclosedSols.Add(WorkSol.Id, WorkSol.Id)
                                Exit For
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                Next
            Next
            ' Marked pieces are erased from the database, removed from BoolSols and taken off
            ' NewSolCnt.
            For Each EnclosedKvp As KeyValuePair(Of ObjectId, ObjectId) In EnclosedSols
                ErasedIds.Add(EnclosedKvp.Value)
            Next
            For ersInx As Integer = 0 To ErasedIds.Count - 1
                WorkSol = DirectCast(Trans.GetObject(ErasedIds(ersInx), OpenMode.ForWrite), Solid3d)
                WorkSol.Erase()
                BoolSols.Remove(ErasedIds(ersInx))
                NewSolCnt -= 1
            Next
            Dim ResultSolIds As New List(Of ObjectId)
            Dim UseResult As Boolean = False
            If BoolSols.Count > 0 Then
                ' The remaining body is the original solid minus every collected slice, computed
                ' on a clone. Each SubtractSols solid is passed directly rather than cloned, and a
                ' subtraction that throws is skipped.
                WorkSol = DirectCast(solt.Clone, Solid3d)
                MinVol = True
                For Each SubSol As Solid3d In SubtractSols
                    Try
                        WorkSol.BooleanOperation(BooleanOperationType.BoolSubtract, SubSol)
                    Catch ex As Exception
                    End Try
                Next
                Try
                    Ms = WorkSol.MassProperties
                    vol = Ms.Volume
                    If vol < 0.000001 Then
                        MinVol = False
                    End If
                Catch ex As Exception
                    MinVol = False
                End Try
                If MinVol Then
                    Try
                        ' Subtracting clones of all pieces shows whether anything substantial
                        ' remains. A remainder under 0.1, a far larger threshold than the 0.000001
                        ' used elsewhere, clears MinVol. When SubtractSols is empty, this
                        ' remainder itself becomes the result and UseResult is set.
                        sol3 = DirectCast(WorkSol.Clone, Solid3d)
                        For Each SolId As ObjectId In BoolSols
                            sol2 = DirectCast(Trans.GetObject(SolId, OpenMode.ForWrite), Solid3d)
                            sol3.BooleanOperation(BooleanOperationType.BoolSubtract, DirectCast(sol2.Clone, Solid3d))
                        Next
                        Try
                            Ms = sol3.MassProperties
                            vol = Ms.Volume
                            If vol < 0.1 Then
                                MinVol = False
                            End If
                            If SubtractSols.Count = 0 Then
                                WorkSol = sol3
                                UseResult = True
                            End If
                        Catch ex As Exception
                            MinVol = False
                        End Try
                    Catch ex As Exception
                    End Try
                    If MinVol Then
                        Dim BrepResult As New Brep(WorkSol)
                        Using BrepResult
                            ' A multi-lump result is split. WorkSol goes on the Miter_Result layer
                            ' and is appended only if it still has volume after every piece is
                            ' removed from a clone of it.
                            If BrepResult.Complexes.Count > 1 Then
                                If LT.Has("Miter_Result") = False Then
                                    Dim ltr As New LayerTableRecord() With {
                                        .Name = "Miter_Result"
                                    }
                                    LT.Add(ltr)
                                    Trans.AddNewlyCreatedDBObject(ltr, True)
                                End If
                                Dim solidset4() As Solid3d = WorkSol.SeparateBody
                                Try
                                    sol3 = DirectCast(WorkSol.Clone, Solid3d)
                                    For Each SolId As ObjectId In BoolSols
                                        sol2 = DirectCast(Trans.GetObject(SolId, OpenMode.ForWrite), Solid3d)
                                        sol3.BooleanOperation(BooleanOperationType.BoolSubtract, DirectCast(sol2.Clone, Solid3d))
                                    Next
                                    Try
                                        Ms = sol3.MassProperties
                                        vol = Ms.Volume
                                        If vol < 0.000001 Then
                                            MinVol = False
                                        End If
                                        sol3.Dispose()
                                        WorkSol.Layer = "Miter_Result"
                                        If MinVol Then
                                            BTR.AppendEntity(WorkSol)
                                            Trans.AddNewlyCreatedDBObject(WorkSol, True)
                                            BoolSols.Add(WorkSol.ObjectId)
                                            NewSolCnt += 1
                                            ResultSolIds.Add(WorkSol.ObjectId)
                                        End If
                                    Catch ex As Exception
                                        sol3.Dispose()
                                        WorkSol.Dispose()
                                    End Try
                                Catch ex As Exception
                                    sol3.Dispose()
                                End Try
                                ' Each separated lump with volume is accepted only if subtracting
                                ' all the pieces then in BoolSols still leaves volume. Accepted
                                ' lumps are appended and join ResultSolIds, and the rest are
                                ' disposed.
                                For sepInx As Integer = 0 To UBound(solidset4)
                                    Dim tmpsolt As Solid3d = solidset4(sepInx)
                                    MinVol = True
                                    Try
                                        Ms = tmpsolt.MassProperties
                                        vol = Ms.Volume
                                        If vol < 0.000001 Then
                                            MinVol = False
                                        End If
                                    Catch ex As Exception
                                        MinVol = False
                                    End Try
                                    If MinVol Then
                                        Try
                                            sol3 = DirectCast(tmpsolt.Clone, Solid3d)
                                            For Each SolId As ObjectId In BoolSols
                                                sol2 = DirectCast(Trans.GetObject(SolId, OpenMode.ForWrite), Solid3d)
                                                sol3.BooleanOperation(BooleanOperationType.BoolSubtract, DirectCast(sol2.Clone, Solid3d))
                                            Next
                                            Try
                                                Ms = sol3.MassProperties
                                                vol = Ms.Volume
                                                If vol < 0.000001 Then
                                                    MinVol = False
                                                End If
                                                sol3.Dispose()
                                            Catch ex As Exception
                                                sol3.Dispose()
                                                MinVol = False
                                            End Try
                                        Catch ex As Exception
                                            sol3.Dispose()
                                        End Try
                                    End If
                                    If MinVol Then
                                        BTR.AppendEntity(tmpsolt)
                                        Trans.AddNewlyCreatedDBObject(tmpsolt, True)
                                        BoolSols.Add(tmpsolt.ObjectId)
                                        NewSolCnt += 1
                                        ResultSolIds.Add(tmpsolt.ObjectId)
                                    Else
                                        tmpsolt.Dispose()
                                    End If
                                Next
                            Else
                                ' A single-lump result is appended as it is, keeping the layer
                                ' copied from solt.
                                BTR.AppendEntity(WorkSol)
                                ResultSolIds.Add(WorkSol.ObjectId)
                                Trans.AddNewlyCreatedDBObject(WorkSol, True)
                                BoolSols.Add(WorkSol.ObjectId)
                                NewSolCnt += 1
                            End If
                        End Using
                    End If
                    ' Only a result built directly from the pieces, with no SubtractSols, has its
                    ' solids passed to RemoveAngledFaces together with FacNormsList from the face
                    ' scan.
                    If UseResult Then
                        For resInx As Integer = 0 To ResultSolIds.Count - 1
                            WorkSol = DirectCast(Trans.GetObject(ResultSolIds(resInx), OpenMode.ForWrite), Solid3d)
                            RemoveAngledFaces(WorkSol, FacNormsList)
                        Next
                    End If
                    If Not IsNothing(WorkSol) AndAlso Not WorkSol.IsDisposed Then
                        WorkSol.Dispose()
                    End If
                Else
                    WorkSol.Dispose()
                End If
            End If
            ' Every surviving piece, result solids included, is appended to the caller's
            ' BoolSolIDs, which grows by one each time with BoolSolCnt as the next index. Each
            ' piece is also registered in _CurrentSolidEntities and in SolidsProducedFromMiter,
            ' the latter keyed by its running Count.
            For addInx As Integer = 0 To BoolSols.Count - 1
                WorkSol = DirectCast(Trans.GetObject(BoolSols(addInx), OpenMode.ForWrite), Solid3d)
                ReDim Preserve BoolSolIDs(BoolSolCnt)
                BoolSolIDs(BoolSolCnt) = WorkSol.ObjectId
                _CurrentSolidEntities.Add(BoolSolIDs(UBound(BoolSolIDs)))
                BoolSolCnt += 1
                SolidsProducedFromMiter.Add(SolidsProducedFromMiter.Count, WorkSol.ObjectId)
            Next
            ' When pieces exist, the original solid is erased and solt moves to BoolSolIDs(inx +
            ' 1), the entry the caller continues with, and CleanBody is run on that solid before
            ' further use.
            If BoolSols.Count > 0 Then
                If Not IsNothing(solt) AndAlso Not solt.IsDisposed Then
                    solt.Erase()
                    solt.Dispose()
                End If
                inx += 1
                _CurrentSolidEntities.Add(BoolSolIDs(inx))
                solt = DirectCast(Trans.GetObject(BoolSolIDs(inx), OpenMode.ForWrite), Solid3d)
                solt.CleanBody()
            ElseIf BoolSols.Count = 0 And objIDs.Count > 0 And Not bevelExists Then
                LookforInsideBevels = True
            End If
        ElseIf ExtrusionDirCol.Count > 0 Then 'For odd shaped cabinets where angles faces only exist at top of cabinet
            Dim UseSameAngle As Double = 0.0
            Dim UseSameAngleBln As Boolean = False
            ' All angles must match the first one within 0.001 degrees, with 0.0 acting as the
            ' not-yet-set marker. For example, 30, 30, 30 leaves the flag True, while 30, 45
            ' clears it at the second value.
            For ky As Integer = 0 To AngleList.Count - 1
                If UseSameAngle = 0.0 Then
                    UseSameAngle = AngleList.Item(ky)
                    UseSameAngleBln = True
                Else
                    If Math.Abs(AngleList.Item(ky) - UseSameAngle) < 0.001 Then
                        UseSameAngleBln = True
                    Else
                        UseSameAngleBln = False
                        Exit For
                    End If
                End If
            Next
            ' With one common angle the solid is not split; it is only moved to the BevelCurve
            ' layer and flagged for the inside-bevel search.
            If UseSameAngleBln = True Then
                If LT.Has("BevelCurve") = False Then
                    Dim ltr As New LayerTableRecord() With {
                        .Name = "BevelCurve"
                    }
                    LT.Add(ltr)
                    Trans.AddNewlyCreatedDBObject(ltr, True)
                End If
                solt.Layer = "BevelCurve"
                LookforInsideBevels = True
            End If
        End If
    End Sub

End Class
