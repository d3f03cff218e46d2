' Helpers for CabRec that work on AutoCAD solids, brep faces and polylines. Two IsolateBevel
' overloads clip a clone of a solid to a box, and RemoveAngledFaces deletes faces whose normals
' appear in a collection. FindOtherSideOfMiter pairs a face normal with a mirrored partner that
' shares an edge, and SlotChecker collapses a slot outline to its centreline with a layer name.
' CreatePartNumber inserts part-number block references into the active transaction through Trans
' and BTR and appends them to the caller's Features collection. It depends on class-level state
' and on Settings values such as PartNumberTextHeight, PartNumberOnTopOnly, DadoMaxWidth and Decs.
Imports Autodesk.AutoCAD.ApplicationServices.Core

Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports System.Math

Partial Public Class CabRec


    ''' <summary>
    ''' Clips a clone of sol to the box spanned by the face's bounding block. On success sol is
    ''' pointed at the clipped clone and the previous object is not disposed here; on failure or
    ''' near-zero volume the clone is disposed and sol is left untouched.
    ''' </summary>
    Private Function IsolateBevel(ByRef sol As Solid3d, ByVal fce As Autodesk.AutoCAD.BoundaryRepresentation.Face) As Boolean
        Dim pl As Plane
        Dim planes As New Collection
        Dim rayvec As Vector3d
        Dim count As Integer
        Dim solt As Solid3d
        solt = sol.Clone
        Dim pt As Point3d = fce.BoundBlock.BasePoint
        Dim p2 As Point3d
        Dim v1 As Vector3d = fce.BoundBlock.Direction1
        Dim v2 As Vector3d = fce.BoundBlock.Direction2
        Dim v3 As Vector3d = fce.BoundBlock.Direction3
        ' p2 is the box corner opposite the base point, reached by adding all three direction
        ' vectors: a base of (0,0,0) with directions (10,0,0), (0,5,0) and (0,0,2) gives p2 =
        ' (10,5,2).
        Dim x As Double = pt.X + v1.X + v2.X + v3.X
        Dim y As Double = pt.Y + v1.Y + v2.Y + v3.Y
        Dim z As Double = pt.Z + v1.Z + v2.Z + v3.Z
        p2 = New Point3d(x, y, z)


        Dim vec1 As Vector3d = v1.Negate
        Dim vec2 As Vector3d = v2.Negate
        Dim vec3 As Vector3d = v3.Negate


        ' The three planes through pt take the cross products of the direction pairs as normals.
        ' The planes through p2 use the negated vectors in reversed order, so each one has the
        ' opposite normal of its partner. For example, v1×v2 = (0,0,50), while (-v2)×(-v1) =
        ' (0,0,-50).
        pl = New Plane(pt, v1.CrossProduct(v2))
        planes.Add(pl)
        pl = New Plane(pt, v3.CrossProduct(v1))
        planes.Add(pl)
        pl = New Plane(pt, v2.CrossProduct(v3))
        planes.Add(pl)

        pl = New Plane(p2, vec2.CrossProduct(vec1))
        planes.Add(pl)
        pl = New Plane(p2, vec3.CrossProduct(vec2))
        planes.Add(pl)
        pl = New Plane(p2, vec1.CrossProduct(vec3))
        planes.Add(pl)

        ' Each Slice discards part of the clone, so after all six cuts only the material enclosed
        ' by the box remains.
        For Each pl In planes
            solt.Slice(pl)
        Next

        Try
            ' A clone that slicing has emptied can make MassProperties throw, which is caught and
            ' reported as False. The 1e-6 threshold also rejects slivers of negligible volume.
            If solt.MassProperties.Volume > 0.000001 Then
                sol = solt
                Return True
            End If

        Catch ex As Exception
            solt.Dispose()
            Return False
        End Try

        solt.Dispose()
        Return False
    End Function
    ''' <summary>
    ''' Same clipping as the face-based overload, but the caller supplies the base corner, the
    ''' opposite corner and the three edge vectors directly. Although every parameter is ByRef, only
    ''' sol is ever reassigned.
    ''' </summary>
    Private Function IsolateBevel(ByRef sol As Solid3d, ByRef pt As Point3d, ByRef p2 As Point3d, ByRef Vector1 As Vector3d, ByRef Vector2 As Vector3d, ByRef Vector3 As Vector3d) As Boolean
        Dim pl As Plane
        Dim planes As New Collection
        Dim solt As Solid3d
        solt = sol.Clone
        Dim vec1 As Vector3d = Vector1.Negate
        Dim vec2 As Vector3d = Vector2.Negate
        Dim vec3 As Vector3d = Vector3.Negate

        pl = New Plane(pt, Vector1.CrossProduct(Vector2))
        planes.Add(pl)
        pl = New Plane(pt, Vector3.CrossProduct(Vector1))
        planes.Add(pl)
        pl = New Plane(pt, Vector2.CrossProduct(Vector3))
        planes.Add(pl)

        pl = New Plane(p2, vec2.CrossProduct(vec1))
        planes.Add(pl)
        pl = New Plane(p2, vec3.CrossProduct(vec2))
        planes.Add(pl)
        pl = New Plane(p2, vec1.CrossProduct(vec3))
        planes.Add(pl)

        For Each pl In planes
            solt.Slice(pl)
        Next

        Try
            If solt.MassProperties.Volume > 0.000001 Then
                sol = solt
                Return True
            End If

        Catch ex As Exception
            solt.Dispose()
            Return False
        End Try

        solt.Dispose()
        Return False
    End Function

    ''' <summary>
    ''' Opens a brep of sol through its ObjectId, so sol must already be in the database. A face is
    ''' marked for removal when its normal equals any Value in Normals. The function returns True
    ''' only if RemoveFaces succeeds; any exception in the outer block makes it fall through and
    ''' return False.
    ''' </summary>
    Private Function RemoveAngledFaces(ByRef sol As Solid3d, ByVal Normals As Collection) As Boolean

        Dim bn As Autodesk.AutoCAD.BoundaryRepresentation.Brep, current As KeyValuePair(Of Integer, Vector3d)

        Dim brepFace As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim normal As Vector3d
        Dim geomSurface As Autodesk.AutoCAD.Geometry.Surface
        Dim PtofSur As PointOnSurface
        Dim MidParameter As Point2d
        Dim vm As Double
        Dim vn As Double
        Dim Extents As Interval()
        Dim sCase As String
        Try
            Dim fPath As New FullSubentityPath
            Dim ss(0) As SubentityId
            Dim passed As Boolean = False
            Dim removeIds As New List(Of SubentityId)
            Dim ext As Autodesk.AutoCAD.DatabaseServices.Extents3d
            ext = sol.GeometricExtents
            Dim ids(0) As ObjectId
            ids = New ObjectId() {sol.ObjectId}
            fPath = New FullSubentityPath(ids, New SubentityId(SubentityType.Null, IntPtr.Zero))
            bn = New Autodesk.AutoCAD.BoundaryRepresentation.Brep(fPath)
            Using bn
                For Each brepFace In bn.Faces
                    Using brepFace
                        geomSurface = brepFace.Surface
                        Using geomSurface
                            Extents = geomSurface.GetEnvelope()
                            ' Samples the normal at the centre of the surface's parameter
                            ' envelope: a u range of [0,4] and a v range of [2,6] give the
                            ' midpoint (2,4). For curved faces this is just one representative
                            ' normal.
                            vm = Extents(0).LowerBound + Extents(0).Length / 2
                            vn = Extents(1).LowerBound + Extents(1).Length / 2

                            MidParameter = New Point2d(vm, vn)
                            PtofSur = New PointOnSurface(geomSurface, MidParameter)

                            Using (PtofSur)
                                normal = PtofSur.GetNormal(MidParameter)
                            End Using
                        End Using

                        For Each current In Normals
                            ' Only the Value of each pair is compared. A matching face is removed
                            ' once, after every face has been read, and a failed removal is ignored.
                            If current.Value.Equals(normal) Then
                                removeIds.Add(brepFace.SubentityPath.SubentId)
                                Exit For
                            End If
                        Next

                    End Using
                    brepFace.Dispose()
                Next
            End Using
            bn.Dispose()
            ' Removal is deferred until the brep has been walked and disposed, so the solid is not
            ' modified while its faces are still being enumerated.
            If removeIds.Count > 0 Then
                Try
                    sol.RemoveFaces(removeIds.ToArray())
                    passed = True
                Catch ex As Exception
                End Try
            End If

            Return passed

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns the 1-based index in Normals of the partner face, or -1 if none is found. Each
    ''' Normals item is a KeyValuePair whose Key is a face identifier passed on to DoFacesShareEdge.
    ''' On a match, MiterInfo.Face1 and MiterInfo.ExtraFaces are filled in.
    ''' </summary>
    Private Function FindOtherSideOfMiter(ByVal index As Integer, ByVal Normals As Collection, ByVal solt As Solid3d, ByVal Faces As Collection, ByVal DupFaces As Collection, ByRef MiterInfo As MiterFeatureInfo) As Integer
        'This functions looks through a collection of normals and finds whether the normal of the
        'face represented by the normal at index is matched by another normal in the collection. To test for
        'a match, only one vector component should be different.
        Dim src As Integer = 0
        Dim key As Integer
        Dim val As Vector3d
        Dim cur As KeyValuePair(Of Integer, Vector3d) = Normals.Item(index)
        val = cur.Value
        key = cur.Key

        For i = 1 To Normals.Count
            If Not i = index Then
                src = 0
                Dim valcnt As Integer = 0
                Dim cnt As Integer = 0
                cur = Normals.Item(i)
                Dim val1 As Vector3d = cur.Value
                Dim key1 As Integer = cur.Key

                ' Each component is counted either as equal within 0.01 (valcnt) or as equal in
                ' magnitude only, meaning opposite sign (cnt). A component that differs in
                ' magnitude counts in neither tally.
                If Abs(val.X - val1.X) < 0.01 Then
                    src = 2
                    valcnt += 1
                ElseIf Abs(Abs(val.X) - Abs(val1.X)) < 0.01 Then
                    src = 1
                    cnt += 1
                End If

                If Abs(val.Y - val1.Y) < 0.01 Then
                    src += 2
                    valcnt += 1
                ElseIf Abs(Abs(val.Y) - Abs(val1.Y)) < 0.01 Then
                    src += 1
                    cnt += 1
                End If

                If Abs(val.Z - val1.Z) < 0.01 Then
                    src += 2
                    valcnt += 1
                ElseIf Abs(Abs(val.Z) - Abs(val1.Z)) < 0.01 Then
                    src += 1
                    cnt += 1
                End If

                ' Accepting either tally pattern requires all three components to match in
                ' magnitude, with one or two of them flipped in sign. For example, (0.707,0,0.707)
                ' against (-0.707,0,0.707) gives cnt 1 and valcnt 2. An identical normal (valcnt
                ' 3) is rejected.
                If (cnt = 2 And valcnt = 1) Or (cnt = 1 And valcnt = 2) Then
                    ' The sign test alone can pair unrelated faces, so the pair is accepted only
                    ' when DoFacesShareEdge reports exactly one shared edge.
                    If DoFacesShareEdge(solt, key, key1, DupFaces, False).Count = 1 Then
                        MiterInfo.Face1 = key
                        Dim cLL As New List(Of Integer)
                        cLL.Add(key1)
                        'look through faces and find ones with same normals as cur and cur1
                        For Each l As KeyValuePair(Of Integer, Integer) In DupFaces
                            If l.Key = key Or l.Key = key1 Then
                                cLL.Add(l.Value)
                            End If
                        Next

                        MiterInfo.ExtraFaces = cLL
                        Return i
                    End If

                End If
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' If the polyline passes the slot test, ent is replaced by a two-point centreline with the
    ''' same normal and layername is set. Otherwise both ByRef arguments are left unchanged. ent
    ''' must be a Polyline for the assignment below to succeed.
    ''' </summary>
    Private Sub SlotChecker(ByRef ent As Entity, ByRef layername As String, ByVal depth As Double)

        'This function checks polyline to see if it is really a slot
        'criteria: 
        'number of circles in polyline is at least one.
        'Next if only one the other is not circle and if two circles, there are no other segments
        'width cannot be more than tool size
        Dim pl As Polyline
        pl = ent
        Dim circle1, cirlce2 As CircularArc2d
        Dim line As LineSegment2d
        Dim bul As Double
        Dim circcount As Integer = 0
        Dim lnecount As Integer = 0
        Dim slotflag As Boolean = False
        Dim slotCenters As New Collection
        Dim c1, c2 As Point2d
        ' Starts far above any real segment length, so the first straight segment or arc chord
        ' always replaces it.
        Dim slotwidth As Double = 999999999
        Dim sw As Double
        ' The loop runs to NumberOfVertices - 1 for a closed polyline, so its closing segment is
        ' counted too.
        For i = 0 To If(pl.Closed, pl.NumberOfVertices - 1, pl.NumberOfVertices - 2)
            bul = pl.GetBulgeAt(i)
            ' A bulge of ±1 marks a semicircular arc, which is treated as a rounded slot end. Only
            ' bulge exactly 0 counts as a straight segment, so other arcs fall into neither count.
            If Abs(Abs(bul) - 1) < 0.0001 Then
                slotCenters.Add(i, , , )
                circcount += 1
            ElseIf Abs(bul) = 0 Then
                lnecount += 1
            End If
        Next

        If circcount > 0 Then
            ' With one rounded end, the centreline runs from the semicircle's centre (c2) to the
            ' midpoint of the shortest other segment (c1), whether that segment is a line or an
            ' arc chord. This second loop stops at NumberOfVertices - 2, so a closed polyline's
            ' closing segment is not examined here.
            If circcount = 1 Then
                circle1 = pl.GetArcSegment2dAt(CInt(slotCenters.Item(1)))
                sw = circle1.StartPoint.GetDistanceTo(circle1.EndPoint)
                c2 = circle1.Center
                For i = 0 To pl.NumberOfVertices - 2
                    If i <> slotCenters.Item(1) Then
                        If Abs(pl.GetBulgeAt(i)) = 0 Then
                            line = pl.GetLineSegment2dAt(i)
                            If line.Length < slotwidth Then
                                c1 = line.MidPoint
                                slotwidth = line.Length
                                slotflag = True
                            End If
                        Else
                            circle1 = pl.GetArcSegment2dAt(i)
                            If circle1.StartPoint.GetDistanceTo(circle1.EndPoint) < slotwidth Then
                                Dim pt1 As Point2d = circle1.StartPoint
                                Dim pt2 As Point2d = circle1.EndPoint
                                c1 = New Point2d((pt1.X + pt2.X) / 2, (pt1.Y + pt2.Y) / 2)
                                slotwidth = circle1.StartPoint.GetDistanceTo(circle1.EndPoint)
                                slotflag = True
                            End If
                        End If
                    End If
                Next

            ElseIf circcount = 2 Then
                circle1 = pl.GetArcSegment2dAt(CInt(slotCenters.Item(1)))
                ' sw is the chord of the first semicircle, which equals its diameter and therefore
                ' the slot width.
                sw = circle1.StartPoint.GetDistanceTo(circle1.EndPoint)
                c1 = circle1.Center
                circle1 = pl.GetArcSegment2dAt(CInt(slotCenters.Item(2)))
                c2 = circle1.Center
                slotflag = True
            End If
        End If

        ' Converts only when an end was found, there are at least two straight sides, and the
        ' width is strictly under DadoMaxWidth (with a small tolerance). The layer name encodes
        ' the converted width and depth, formatted to Settings.Decs places.
        If slotflag And lnecount >= 2 And sw < Settings.DadoMaxWidth - 0.00001 Then

            Dim nor As Vector3d = pl.Normal
            pl.Dispose()
            pl = New Polyline
            pl.SetDatabaseDefaults()
            pl.Normal = nor
            pl.AddVertexAt(pl.NumberOfVertices, c1, 0, 0, 0)
            pl.AddVertexAt(pl.NumberOfVertices, c2, 0, 0, 0)
            ent = pl
            layername = "Slot_End_" & FormatNumber(ConvertToMeasure(sw), Settings.Decs) & "_" & FormatNumber(ConvertToMeasure(depth), Settings.Decs)

        End If

    End Sub
    ''' <summary>
    ''' Ensures a "ScimPartNumber" block with one part-number attribute exists, then inserts a
    ''' reference on top at topZ and, unless PartNumberOnTopOnly is set, a second facing down at
    ''' botZ. Both references are transformed by omat and appended to Features. A transaction must
    ''' be open on Trans.
    ''' </summary>
    Private Sub CreatePartNumber(ByVal cenpt As Point3d, ByVal topZ As Double, ByVal botZ As Double, ByRef Features As Collection, ByVal omat As Matrix3d)
        Dim id As ObjectId
        Dim brattdef As AttributeDefinition = Nothing
        Dim bratt As AttributeReference
        Dim ACADV As Integer = CInt(Application.GetSystemVariable("MEASUREMENT"))

        If Not BT.Has("ScimPartNumber") Then
            Dim NewPNblk As New BlockTableRecord
            NewPNblk.Name = "ScimPartNumber"
            BT.Add(NewPNblk)
            Trans.AddNewlyCreatedDBObject(NewPNblk, True)
            ' The new record is reopened for write before Annotative is set on it.
            NewPNblk = CType(Trans.GetObject(NewPNblk.Id, OpenMode.ForWrite), Autodesk.AutoCAD.DatabaseServices.BlockTableRecord)
            NewPNblk.Annotative = AnnotativeStates.False
            Dim NewLayer As LayerTableRecord
            ' The "_ScimPartNumbers" layer is created if missing, because both the attribute
            ' definition and the references are placed on it.
            LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite), Autodesk.AutoCAD.DatabaseServices.LayerTable)
            If LT.Has("_ScimPartNumbers") = False Then
                NewLayer = New LayerTableRecord
                NewLayer.Name = "_ScimPartNumbers"
                LT.Add(NewLayer)
                Trans.AddNewlyCreatedDBObject(NewLayer, True)
            End If

            Dim tempID As ObjectId
            tempID = SymbolUtilityServices.GetTextStyleStandardId(DB)
            brattdef = New AttributeDefinition
            brattdef.SetDatabaseDefaults()
            brattdef.Layer = "_ScimPartNumbers"
            brattdef.Prompt = "Part Number"
            brattdef.Tag = "SCIM:PartNumber"
            brattdef.TextString = ""
            brattdef.Color = Autodesk.AutoCAD.Colors.Color.FromColor(System.Drawing.Color.Black)
            brattdef.Height = Settings.PartNumberTextHeight
            brattdef.Position = New Point3d(0, 0, 0)
            brattdef.TextStyleId = tempID
            brattdef.Justify = AttachmentPoint.MiddleCenter
            brattdef.AdjustAlignment(DB)
            NewPNblk.AppendEntity(brattdef)
            ' The local definition object is disposed after being appended. Below, brattdef is
            ' re-read from the block record, so the same path serves both a newly created block
            ' and an existing one.
            brattdef.Dispose()
        End If

        If BT.Has("ScimPartNumber") Then
            id = CType(BT.Item("ScimPartNumber"), ObjectId)
            ' The insertion centre comes from CreatePartNumberLocation, using the existing
            ' Features and omat. The block is placed at topZ in untransformed coordinates and then
            ' moved by omat.
            cenpt = CreatePartNumberLocation(Features, cenpt, omat)

            Dim br1 As New BlockReference(New Point3d(cenpt.X, cenpt.Y, topZ), id)
            br1.SetDatabaseDefaults()
            br1.Normal = New Vector3d(0, 0, 1)
            br1.TransformBy(omat)
            br1.Layer = "_ScimPartNumbers"
            BTR.AppendEntity(br1)
            Trans.AddNewlyCreatedDBObject(br1, True)

            Dim patbtr As BlockTableRecord = Trans.GetObject(id, OpenMode.ForRead)
            Dim attid As ObjectId
            Dim attdefobj As DBObject
            ' Takes the first attribute definition found in the block. If the block has none,
            ' brattdef stays Nothing and the attribute setup below cannot use it.
            If patbtr.HasAttributeDefinitions = True Then
                For Each attid In patbtr
                    attdefobj = Trans.GetObject(attid, OpenMode.ForRead)
                    If attdefobj.GetType.Name.ToUpper = "ATTRIBUTEDEFINITION" Then
                        brattdef = CType(attdefobj, Autodesk.AutoCAD.DatabaseServices.AttributeDefinition)
                        Exit For
                    End If
                Next
            End If
            ' Each reference needs its own attribute reference built from the definition through
            ' the block transform. It starts with empty text and must be appended to the reference
            ' and added to the transaction.
            bratt = New AttributeReference()
            bratt.SetDatabaseDefaults()
            bratt.SetAttributeFromBlock(brattdef, br1.BlockTransform)
            bratt.Position = brattdef.Position.TransformBy(br1.BlockTransform)
            bratt.Tag = brattdef.Tag
            bratt.TextString = ""
            bratt.Justify = brattdef.Justify

            bratt.AdjustAlignment(DB)
            br1.AttributeCollection.AppendAttribute(bratt)
            Trans.AddNewlyCreatedDBObject(bratt, True)
            ' The attribute is reopened for write after being added, before Annotative is set.
            bratt = CType(Trans.GetObject(bratt.Id, OpenMode.ForWrite), Autodesk.AutoCAD.DatabaseServices.AttributeReference)
            bratt.Annotative = AnnotativeStates.False
            Features.Add(br1)
            If Not Settings.PartNumberOnTopOnly Then


                ' The underside reference negates X and uses the -Z normal and -botZ. It is then
                ' transformed by omat like the top reference.
                br1 = New BlockReference(New Point3d(-cenpt.X, cenpt.Y, -botZ), id)
                br1.SetDatabaseDefaults()
                br1.Normal = New Vector3d(0, 0, -1)
                br1.TransformBy(omat)
                br1.Layer = "_ScimPartNumbers"
                BTR.AppendEntity(br1)
                Trans.AddNewlyCreatedDBObject(br1, True)
                bratt = New AttributeReference()
                bratt.SetDatabaseDefaults()
                bratt.SetAttributeFromBlock(brattdef, br1.BlockTransform)
                bratt.Position = brattdef.Position.TransformBy(br1.BlockTransform)
                bratt.Tag = brattdef.Tag
                bratt.TextString = ""
                bratt.Justify = brattdef.Justify

                bratt.AdjustAlignment(DB)
                br1.AttributeCollection.AppendAttribute(bratt)
                Trans.AddNewlyCreatedDBObject(bratt, True)
                bratt = CType(Trans.GetObject(bratt.Id, OpenMode.ForWrite), Autodesk.AutoCAD.DatabaseServices.AttributeReference)
                bratt.Annotative = AnnotativeStates.False
                Features.Add(br1)
            End If
        End If
    End Sub

End Class
