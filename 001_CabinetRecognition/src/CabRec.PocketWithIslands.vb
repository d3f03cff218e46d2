' Turns the openings in the top face of a solid into pocket and profile outlines for the CabRec
' class. The boundary representation of the solid is scanned for the first horizontal face at topZ
' that has more than one loop, and each loop of that face becomes a flat polyline or circle. The
' loops are walked twice: first to settle one shared island depth, then to build the outlines, so
' the pocket depth is known before any entity is written. Each outline gets a negative thickness
' equal to its depth and goes on a layer whose name encodes the kind of cut and its depth; it is
' then appended through the BTR, LT and Trans members, moved by mat, and added to Features.
' Rounded or chamfered edges add a separate Profile outline, and a matching PKTCUTOUT polyline
' already in Features is erased so the same cut is not listed twice.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.Runtime
Imports System.Runtime.InteropServices
Imports System.Math
Imports Autodesk.AutoCAD.GraphicsInterface
Imports System
Imports Autodesk.AutoCAD.EditorInput
Imports System.Net.Mime.MediaTypeNames
Imports Autodesk.AutoCAD.BoundaryRepresentation

Imports LogReporting
Imports System.IO
Partial Public Class CabRec

#Region "UPDATEME"
    ''' <summary>
    ''' Handles only the first face that qualifies and sets completed to True once it has processed
    ''' it; if no face qualifies, completed is left unchanged and nothing is added to Features.
    ''' </summary>
    Private Sub CreatePocketwIslands(ByRef Features As Collection, ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal length As Double, ByVal width As Double, ByVal mat As Matrix3d, ByRef completed As Boolean)

        Dim headerloopMaxZ, headerloopMinZ As Point3d
        Dim cr As Double
        Dim vec As Vector3d
        Dim bbx As BoundBlock3d = Nothing

        Dim found As Boolean = False
        Dim pt As New Point3d
        Dim facv As Vector3d
        Dim face As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim layername As String = ""

        Dim ENT As Entity
        Dim clone As Entity = Nothing
        Dim Lyr As LayerTableRecord
        Dim plin, plin1 As Polyline
        Dim cir As Circle
        Dim cham As Double = 0
        Dim chamh As Double = 0
        Dim j As Integer, index As Integer
        Dim isProfile As Boolean
        Dim pocketdir As String = ""
        Dim pocketside As String
        Dim isInToCheck As Boolean
        ' Assigning Nothing to a Double gives 0, so no offset distance exists until the second
        ' pass hands this value to GetDepthCornerRadiusChamferAngleWidth.
        Dim offsethl As Double = Nothing
        Dim objectcol As DBObjectCollection

        Dim iniheight As Double = 0
        iniheight = Abs(topZ - botZ)

        ' Each face is disposed by its Using block, and found is checked at the end of every pass
        ' so the scan stops after the face that was processed.
        Using brp1 As New Brep(solt)
            For Each face In brp1.Faces
                Using face
                    Dim maxheaderfaceZ As Double = System.Math.Abs(face.BoundBlock.GetMaximumPoint().Z)
                    ' A face counts as horizontal when the absolute Z of the top and bottom of its
                    ' bounding block differ by less than 0.001 times Units; for example 18.0004
                    ' and 18.0 pass when Units is 1.
                    If System.Math.Abs(maxheaderfaceZ - System.Math.Abs(face.BoundBlock.GetMinimumPoint().Z)) < 0.001 * Units Then
                        ' A single loop means the face has no openings, so only faces with more
                        ' than one loop are considered.
                        If face.Loops.Count > 1 Then
                            Dim tmploop0 As BoundaryLoop = face.Loops(0)
                            Using tmploop0
                                ' Fills headerloopMaxZ and headerloopMinZ with the Z extremes of
                                ' the first loop; both points are overwritten again for each loop
                                ' in the second pass.
                                SupportFunctions.GetMinMaxOfLoop(tmploop0, headerloopMaxZ, headerloopMinZ)
                            End Using
                            ' Only a face whose first loop lies entirely at topZ, within an
                            ' absolute 0.001 that is not scaled by Units, is worked on here.
                            If System.Math.Abs(topZ - headerloopMinZ.Z) < 0.001 And System.Math.Abs(topZ - headerloopMaxZ.Z) < 0.001 Then
                                Dim tmploop As BoundaryLoop = face.Loops(0)
                                Using tmploop
                                    ' The first vertex of that loop anchors the plane onto which
                                    ' every loop of the face is flattened.
                                    pt = tmploop.Vertices(0).Point
                                End Using
                                ' The plane normal is fixed to +Z, so the outlines are drawn in a
                                ' horizontal plane through the face before mat moves them.
                                facv = New Vector3d(0, 0, 1)
                                Dim pocketplane As New Plane(pt, facv)

                                ' islandDepth starts at the full height and can only shrink below.
                                ' Example: topZ 18 and botZ 0 give 18; a loop reporting 6 lowers
                                ' it to 6, and a later loop reporting 0 takes the fallback depth
                                ' without changing it, because 6 is already below 18.
                                Dim islandDepth As Double = Abs(topZ - botZ)
                                Dim pocketdepth As Double = islandDepth
                                ' This first pass only settles islandDepth so every pocket can
                                ' share it; pocketdepth is not reset between loops here, so each
                                ' call starts from the previous loop's value.
                                For Each faceloop0 As BoundaryLoop In face.Loops
                                    Using faceloop0
                                        ' pocketdepth is read right after this call as the depth
                                        ' of this loop.
                                        GetDepthCornerRadiusChamferAngleWidth(faceloop0, pocketdepth, cr, vec, cham, chamh, facv, False, Nothing)
                                    End Using
                                    If pocketdepth > 0 And pocketdepth < islandDepth Then
                                        'If this pocket has a depth greater than zero but less than the hight of the cabinet then this pocket depth becomes the island depth so allof the pockets can be catagorized properly
                                        islandDepth = pocketdepth
                                        ' A depth that lowered islandDepth skips the through-cut
                                        ' check below.
                                        Continue For
                                    End If
                                    ' A depth near zero marks a cut through the whole part, so the
                                    ' depth falls back to the Z span between maxPt and minPt,
                                    ' which becomes islandDepth only while no shallower loop has
                                    ' been found.
                                    If pocketdepth < 0.001 * Units Then
                                        pocketdepth = Abs(maxPt.Z - minPt.Z)
                                        If islandDepth >= Abs(topZ - botZ) Then islandDepth = pocketdepth
                                    End If
                                Next
                                ' The second pass builds and writes one outline per loop, using
                                ' islandDepth for every Pocket layer.
                                For Each faceloop As BoundaryLoop In face.Loops
                                    SupportFunctions.GetMinMaxOfLoop(faceloop, headerloopMaxZ, headerloopMinZ)
                                    ' Reset for each loop so a depth left by the previous loop
                                    ' does not carry into this call, unlike the first pass.
                                    pocketdepth = Abs(topZ - botZ)
                                    ' Cleared so a _RND or _CHF suffix from a previous loop does
                                    ' not end up in this loop's layer names.
                                    layername = ""
                                    ' offsethl is passed here, and its value afterwards decides
                                    ' the offset distance used for inside polylines further down.
                                    GetDepthCornerRadiusChamferAngleWidth(faceloop, pocketdepth, cr, vec, cham, chamh, facv, False, offsethl)
                                    ' Repeats the first-pass rules so islandDepth can still
                                    ' shrink, though loops already written keep the depth they
                                    ' were given.
                                    If pocketdepth > 0 And pocketdepth < islandDepth Then
                                        'If this pocket has a depth greater than zero but less than the hight of the cabinet then this pocket depth becomes the island depth so allof the pockets can be catagorized properly
                                        islandDepth = pocketdepth
                                    ElseIf pocketdepth < 0.001 * Units Then
                                        pocketdepth = Abs(maxPt.Z - minPt.Z)
                                        If islandDepth >= Abs(topZ - botZ) Then islandDepth = pocketdepth
                                    End If
                                    ' Only loops with a positive depth produce any entity.
                                    If pocketdepth > 0 Then
                                        ' The loop is disposed when this block closes, so its
                                        ' LoopType is read before End Using.
                                        Using face1 As BoundaryLoop = faceloop
                                            'Build the outline from the face edges
                                            Dim tempcol As New Collection
                                            ' Edges with no curve or a degenerate curve are left
                                            ' out, and a boundary-representation exception ends
                                            ' the edge walk quietly, keeping the curves collected
                                            ' so far.
                                            Try
                                                For Each edge As Edge In faceloop.Edges
                                                    Using edge
                                                        Using cur As Curve3d = edge.Curve
                                                            If Not IsNothing(cur) Then
                                                                If Not cur.IsDegenerate(TryCast(cur, Entity3d)) Then
                                                                    ' Clones are kept because each edge and its curve
                                                                    ' are disposed at the end of their Using blocks.
                                                                    tempcol.Add(cur.Clone)
                                                                End If
                                                            End If
                                                        End Using
                                                    End Using
                                                Next
                                            Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                                            End Try
                                            ' Joins the collected curves into one entity in
                                            ' pocketplane; the code below treats the result as a
                                            ' Polyline when its type name is POLYLINE and as a
                                            ' Circle otherwise.
                                            ENT = SupportFunctions.ConvertLoopToEntity(tempcol, pocketplane, False)
                                            ' The cloned curves are no longer needed once the
                                            ' entity exists, so they are disposed here.
                                            For Each cur As Curve3d In tempcol
                                                cur.Dispose()
                                            Next
                                            ' Profile work runs when a cut-out extension is
                                            ' configured or the loop has a corner radius or
                                            ' chamfer height.
                                            If Settings.CutOutExtension > 0 Or cr > 0 Or chamh > 0 Then
                                                ' A copy is kept before extending, because the
                                                ' extended result is thrown away when the edge turns
                                                ' out not to be a profile.
                                                If cr > 0 Or chamh > 0 Then clone = ENT.Clone()
                                                ENT = SupportFunctions.ExtendCutOutUsingProfile(ENT, cr, chamh, isProfile)
                                                ' When the loop is not a profile but has a radius or
                                                ' chamfer, ENT goes back to the unextended outline,
                                                ' and the copy is shrunk by the negative radius and
                                                ' chamfer to become a separate Profile outline.
                                                If Not isProfile And (cr > 0 Or chamh > 0) Then
                                                    ENT = clone.Clone()
                                                    clone = SupportFunctions.ExtendCutOutUsingProfile(clone, -cr, -chamh, isProfile)
                                                    layername = ""
                                                    ' The suffix records the edge treatment; when both
                                                    ' cr and cham are positive, the chamfer overwrites
                                                    ' both the depth and the suffix. Example: cr 3 gives
                                                    ' depth 3 and a suffix _RND_ followed by 3 in
                                                    ' measure, with Settings.Decs decimals.
                                                    If cr > 0 Then
                                                        pocketdepth = cr
                                                        layername = "_RND_" & FormatNumber(SupportFunctions.ConvertToMeasure(cr), Settings.Decs, , , )
                                                    End If
                                                    If cham > 0 Then
                                                        pocketdepth = chamh
                                                        layername = "_CHF_" & FormatNumber(cham, 2, , , ) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(chamh), Settings.Decs, , , )
                                                    End If
                                                    ' The layer name holds the kind of cut, the cut
                                                    ' plane, the depth and the suffix, so outlines with
                                                    ' the same values share one layer.
                                                    pocketdir = "Profile" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(pocketdepth), Settings.Decs, , , ) & layername
                                                    If Not LT.Has(pocketdir) Then
                                                        'Create a new layer with the same name as the pocket directory
                                                        Lyr = New LayerTableRecord
                                                        Lyr.Name = pocketdir
                                                        LT.Add(Lyr)
                                                        Trans.AddNewlyCreatedDBObject(Lyr, True)
                                                    End If
                                                    'Draws the polyline to indicate pocket depth
                                                    If ENT.GetType.Name.ToUpper = "POLYLINE" Then
                                                        plin1 = clone
                                                        ' Only a rounded profile whose depth is within 0.1
                                                        ' times Units of the radius is offset by cr.
                                                        ' Duplicate points are removed first, the polyline
                                                        ' is made counterclockwise, and it is reversed when
                                                        ' its normal points down, so the offset side is
                                                        ' predictable.
                                                        If (pocketdepth > 0 And cr > 0 And Math.Abs(pocketdepth - cr) < 0.1 * Units) And pocketdir.ToUpper.Contains("PROFILE") And pocketdir.ToUpper.Contains("_RND") Then
                                                            ScrubPlineForDuplicatePoints(plin1)
                                                            'Verify that the pline is converted to CCW direction
                                                            Dim offvector As New Point3d
                                                            SupportFunctions.MakePlineInCCWDir(plin1, offvector)
                                                            'If pocket direction is clockwise then reverse application of pocket
                                                            If plin1.Normal.Z < 0 Then plin1.ReverseCurve()
                                                            objectcol = plin1.GetOffsetCurves(cr)
                                                            ' When the offset yields no curve the unoffset
                                                            ' polyline is kept; otherwise it is replaced by a
                                                            ' copy of the first result.
                                                            If objectcol.Count > 0 Then
                                                                plin1.Dispose()
                                                                plin1 = objectcol.Item(0).Clone
                                                                objectcol.Dispose()
                                                            End If
                                                        End If
                                                        plin1.Layer = pocketdir
                                                        ' Negative thickness extrudes the outline downward
                                                        ' by the cut depth, which is how the depth travels
                                                        ' with the entity.
                                                        plin1.Thickness = -pocketdepth
                                                        BTR.AppendEntity(plin1)
                                                        Trans.AddNewlyCreatedDBObject(plin1, True)
                                                        ' Reopened for write through the transaction before
                                                        ' being moved by mat and added to Features.
                                                        plin1 = Trans.GetObject(plin1.ObjectId, OpenMode.ForWrite)
                                                        plin1.TransformBy(mat)
                                                        Features.Add(plin1)
                                                    Else
                                                        ' Anything that is not a polyline is handled as a
                                                        ' circle here.
                                                        cir = clone
                                                        cir.Layer = pocketdir
                                                        cir.Thickness = -pocketdepth
                                                        BTR.AppendEntity(cir)
                                                        Trans.AddNewlyCreatedDBObject(cir, True)
                                                        cir = Trans.GetObject(cir.ObjectId, OpenMode.ForWrite)
                                                        cir.TransformBy(mat)
                                                        Features.Add(cir)
                                                    End If
                                                ElseIf (cr > 0 Or chamh > 0) And Not IsNothing(clone) Then
                                                    ' With a profile edge the copy is never drawn, so it
                                                    ' is disposed.
                                                    clone.Dispose()
                                                End If
                                            End If
                                            pocketside = ""
                                            ' Sets Outside or Inside for the optional layer name;
                                            ' isInToCheck marks inner loops, which are the only
                                            ' ones offset below.
                                            If face1.LoopType = LoopType.LoopExterior Then
                                                pocketside = "Outside"
                                                isInToCheck = False
                                            ElseIf face1.LoopType = LoopType.LoopInterior Then
                                                pocketside = "Inside"
                                                isInToCheck = True
                                            End If
                                        End Using
                                        ' Pocket layers use islandDepth rather than this loop's
                                        ' own depth, so every opening of the face lands on the
                                        ' same depth layer unless its elevation changes it below.
                                        pocketdir = "Pocket" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(islandDepth), Settings.Decs, , , ) & layername
                                        If ENT.GetType.Name.ToUpper = "POLYLINE" Then
                                            plin = ENT
                                            plin.Thickness = -islandDepth
                                            'reverse pockets
                                            index = -1
                                            ' Searches Features from the second item for a
                                            ' PKTCUTOUT polyline that matches this outline: vertex
                                            ' count within one, length, area and thickness within
                                            ' 0.01, and the same closed state. Only the first
                                            ' match is taken.
                                            For j = 2 To Features.Count
                                                Dim ptin As Entity
                                                ' The For bound is evaluated once, so after removals
                                                ' this guard stops the index from running past the
                                                ' shrunken collection.
                                                If j > Features.Count Then Exit For
                                                ptin = Features.Item(j)
                                                ' Disposed entries are dropped, and j is stepped
                                                ' back so the item that moved into slot j is
                                                ' examined on the next pass.
                                                If ptin.IsDisposed Then
                                                    Features.Remove(j)
                                                    j -= 1
                                                    Continue For
                                                ElseIf ptin.GetType.Name.ToUpper <> "POLYLINE" Then
                                                    Continue For
                                                End If
                                                plin1 = ptin
                                                If Not (plin1.Layer.ToUpper.Contains("PKTCUTOUT") And Math.Abs(plin.NumberOfVertices - plin1.NumberOfVertices) < 2 And Math.Abs(plin.Length - plin1.Length) < 0.01 And Math.Abs(plin.Area - plin1.Area) < 0.01 And Math.Abs(plin.Thickness - plin1.Thickness) < 0.01 And plin.Closed = plin1.Closed) Then
                                                    Continue For
                                                End If
                                                index = j
                                                Exit For
                                            Next
                                            ' The match is erased from the drawing and removed
                                            ' from Features.
                                            If index > 0 Then
                                                plin1 = Features.Item(index)
                                                plin1 = Trans.GetObject(plin1.ObjectId, OpenMode.ForWrite)
                                                plin1.Erase()
                                                Features.Remove(index)
                                            End If
                                            ' Inner loops are offset when the name carries a round
                                            ' suffix or an offset distance was reported, and an
                                            ' offsethl above 0.001 takes priority over cr. After a
                                            ' successful offset, the _RND part and everything
                                            ' after it are cut from the layer name.
                                            If isInToCheck And (pocketdir.ToUpper.Contains("_RND") Or offsethl > 0.001) Then
                                                ScrubPlineForDuplicatePoints(plin)
                                                'Verify that the pline is converted to CCW direction
                                                Dim offvector As New Point3d
                                                SupportFunctions.MakePlineInCCWDir(plin, offvector)
                                                'If pocket direction is clockwise then reverse application of pocket
                                                If plin.Normal.Z < 0 Then plin.ReverseCurve()
                                                If Not IsNothing(offsethl) And offsethl > 0.001 Then
                                                    objectcol = plin.GetOffsetCurves(offsethl)
                                                Else
                                                    objectcol = plin.GetOffsetCurves(cr)
                                                End If
                                                If objectcol.Count > 0 Then
                                                    ' plin and ENT are the same object, so disposing ENT
                                                    ' also ends plin before ENT takes the offset copy.
                                                    ENT.Dispose()
                                                    ENT = objectcol.Item(0).Clone
                                                    If pocketdir.ToUpper.Contains("_RND") Then pocketdir = pocketdir.Substring(0, pocketdir.ToUpper.IndexOf("_RND"))
                                                End If
                                            End If

                                            plin1 = ENT
                                            plin1.Thickness = -islandDepth
                                            ' A nonzero elevation is folded into the thickness so
                                            ' the outline sits at zero elevation. For example,
                                            ' islandDepth 6 and elevation 2 give thickness -4, and
                                            ' the layer name is rebuilt with depth 4.
                                            If plin1.Elevation <> 0 Then
                                                plin1.Thickness = -islandDepth + plin1.Elevation
                                                plin1.Elevation = 0
                                                pocketdir = "Pocket" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(plin1.Thickness)), Settings.Decs, , , ) & layername
                                            End If
                                            If Not LT.Has(pocketdir) Then
                                                'Create a new layer with the same name as the pocket directory
                                                Lyr = New LayerTableRecord
                                                Lyr.Name = pocketdir
                                                LT.Add(Lyr)
                                                Trans.AddNewlyCreatedDBObject(Lyr, True)
                                            End If

                                            plin1.Layer = pocketdir
                                            BTR.AppendEntity(plin1)
                                            Trans.AddNewlyCreatedDBObject(plin1, True)
                                            plin1 = Trans.GetObject(plin1.ObjectId, OpenMode.ForWrite)
                                            plin1.TransformBy(mat)
                                            Features.Add(plin1)


                                            ' With the inside/outside setting on, a second copy
                                            ' goes on a PocketInside or PocketOutside layer; it is
                                            ' cloned after TransformBy, so it already carries mat
                                            ' and is not moved again.
                                            If Settings.DefinePocketInsideOutSide And pocketdir.Contains("Pocket") And Not pocketside = "" Then
                                                pocketdir = pocketdir.Replace("Pocket", "Pocket" & pocketside)
                                                If Not LT.Has(pocketdir) Then
                                                    'Create a new layer with the same name as the pocket directory
                                                    Lyr = New LayerTableRecord
                                                    Lyr.Name = pocketdir
                                                    LT.Add(Lyr)
                                                    Trans.AddNewlyCreatedDBObject(Lyr, True)
                                                End If
                                                plin1 = plin1.Clone
                                                plin1.Layer = pocketdir
                                                BTR.AppendEntity(plin1)
                                                Trans.AddNewlyCreatedDBObject(plin1, True)
                                                Features.Add(plin1)
                                            End If

                                        Else
                                            ' Circles follow the same rule for rounded inner
                                            ' loops, offsetting by cr times the Z of facv, but
                                            ' without the offsethl option.
                                            If isInToCheck And pocketdir.ToUpper.Contains("_RND") Then
                                                cir = ENT
                                                objectcol = cir.GetOffsetCurves(cr * facv.Z)
                                                If objectcol.Count > 0 Then
                                                    ENT.Dispose()
                                                    ENT = objectcol.Item(0).Clone
                                                    pocketdir = pocketdir.Substring(0, pocketdir.ToUpper.IndexOf("_RND"))
                                                End If
                                            End If
                                            If Not LT.Has(pocketdir) Then
                                                'Create a new layer with the same name as the pocket directory
                                                Lyr = New LayerTableRecord
                                                Lyr.Name = pocketdir
                                                LT.Add(Lyr)
                                                Trans.AddNewlyCreatedDBObject(Lyr, True)
                                            End If
                                            'make the hole
                                            cir = ENT
                                            cir.Layer = pocketdir
                                            ' The hole gets the shared islandDepth as its downward
                                            ' thickness.
                                            cir.Thickness = -islandDepth
                                            BTR.AppendEntity(cir)
                                            Trans.AddNewlyCreatedDBObject(cir, True)
                                            cir = Trans.GetObject(cir.ObjectId, OpenMode.ForWrite)
                                            cir.TransformBy(mat)
                                            Features.Add(cir)

                                            If Settings.DefinePocketInsideOutSide And pocketdir.Contains("Pocket") And Not pocketside = "" Then
                                                ' As with the polyline copy, this clone inherits the
                                                ' transform already applied to cir.
                                                Dim clonefeature As Circle = cir.Clone
                                                pocketdir = pocketdir.Replace("Pocket", "Pocket" & pocketside)
                                                If Not LT.Has(pocketdir) Then
                                                    'Create a new layer with the same name as the pocket directory
                                                    Lyr = New LayerTableRecord
                                                    Lyr.Name = pocketdir
                                                    LT.Add(Lyr)
                                                    Trans.AddNewlyCreatedDBObject(Lyr, True)
                                                End If
                                                clonefeature.Layer = pocketdir
                                                BTR.AppendEntity(clonefeature)
                                                Trans.AddNewlyCreatedDBObject(clonefeature, True)
                                                Features.Add(clonefeature)
                                            End If
                                        End If
                                    End If
                                Next
                                pocketplane.Dispose()
                                ' Setting found ends the face scan after this face, and completed
                                ' tells the caller the pockets were produced.
                                found = True
                                completed = True
                            End If
                        End If
                    End If
                End Using
                If found Then Exit For
            Next
        End Using
        If Not IsNothing(bbx) Then bbx.Dispose()
    End Sub
#End Region


End Class
