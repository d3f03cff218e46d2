' Turns each sloped planar face of a board solid into a bevel feature: a two-point polyline on a
' layer whose name encodes the bevel angle, half height and cut depth. BuildFeatureInFeatureBevels
' walks the solid's boundary representation face by face and measures each face's tilt from its
' normal. It projects the face's outer loop into a frame aligned with its longest straight edge
' and takes a line along one side of that projection. The line is moved back, appended to BTR
' through the shared transaction, transformed by SolMat and added to the caller's Features
' collection. Layers are created in the shared layer table only when their name is new, and bevels
' are compared in pairs so a second bevel landing on the same points as the first is erased again.
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.BoundaryRepresentation

Imports System.Math
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class CabRec


    ''' <summary>
    ''' Features is extended in place, and solextents is only compared against the board's own
    ''' extents to decide HasCorner. The method uses the class members LT, Trans, BTR,
    ''' CutPlaneLayerName, Units and Settings, so a writable transaction must already be open on
    ''' them.
    ''' </summary>
    Private Sub BuildFeatureInFeatureBevels(solt As DatabaseServices.Solid3d, StepDir As Integer, ByRef Features As Collection, SolMat As Autodesk.AutoCAD.Geometry.Matrix3d, solextents As DatabaseServices.Extents3d)
        Dim FromEdgeExisted As Boolean = False 'a true value indicates a bevel feature has already been added and later ones are checked against it'

        ' Count of Features right after the first bevel of a pair is added; it is the 1-based
        ' index of that bevel and the lower bound of the duplicate search.
        Dim numexistingfeats As Integer
        'take a look through each face to see if its a planar cutsolid and then find out if its not the top or bottom face of the board'

        Dim HasCorner As Boolean = False

        ' Despite the names, these are the full minimum and maximum corners of the board's
        ' extents, used in the X and Y containment test below.
        Dim boardMinXCorner As Point3d = solt.GeometricExtents.MinPoint
        Dim boardMaxXCorner As Point3d = solt.GeometricExtents.MaxPoint

        Dim val As Double = boardMinXCorner.X

        ' HasCorner is set only when the board lies strictly inside solextents in both X and Y,
        ' with more than 0.001 clearance on all four sides; touching or sharing any side leaves it
        ' False, and then no inset is applied to the bevel line ends.
        If val > solextents.MinPoint.X And boardMinXCorner.Y > solextents.MinPoint.Y And Abs(boardMinXCorner.X - solextents.MinPoint.X) > 0.001 And Abs(boardMinXCorner.Y - solextents.MinPoint.Y) > 0.001 And boardMaxXCorner.X < solextents.MaxPoint.X And boardMaxXCorner.Y < solextents.MaxPoint.Y And Abs(boardMaxXCorner.X - solextents.MaxPoint.X) > 0.001 And Abs(boardMaxXCorner.Y - solextents.MaxPoint.Y) > 0.001 Then HasCorner = True




        ' The Using block disposes the Brep, so its faces, loops and edges must not be kept past
        ' this method.
        Dim brp As Brep = New Brep(solt)

        Using brp
            Dim ExcludeRegion As Boolean = False

            Dim bface As BoundaryRepresentation.Face

            With bface


                For Each bface In brp.Faces


                    'Make an ExternalBoundedSurface from the supplied face's surface'
                    Dim ebs As ExternalBoundedSurface = bface.Surface.Clone

                    Using ebs
                        If ebs.IsPlane Then


                            'Get the surface of the face'
                            Dim srf As Geometry.Surface = bface.Surface
                            Using srf

                                'Get the envelope of the surface.  Note that if the face is planar, then the surface is infinite and therefore the envelope is supplied with the interval of (-infinity,+infinity).  In this case a null interval cannot be added to the surface'
                                Dim intr() As Interval = srf.GetEnvelope
                                'Determine the parameter of the middle of the surface's envelope'
                                Dim u As Double = intr(0).LowerBound + intr(0).Length / 2
                                Dim v As Double = intr(1).LowerBound + intr(1).Length / 2

                                Dim prmPoint As Point2d = New Point2d(u, v)

                                'Get the normal vector from the point on this surface in a GEOMETRY object'
                                Dim Norm As Vector3d
                                Dim srfPos As PointOnSurface = New PointOnSurface(srf, prmPoint)
                                Using srfPos

                                    'Get the normal from this PointOnSurface object'
                                    Norm = srfPos.GetNormal(prmPoint)

                                End Using


                                'If a face like this has its orientToSurface flag set to False, then the normal of the found face's geometry should be reversed in order to get the direction of the face'
                                If bface.IsOrientToSurface = False Then
                                    'Reverse the direction of the normal'
                                    Norm = Norm.Negate
                                End If

                                'Determine whether the normal is vertical.  If so, ignore the face.'
                                If Abs(Norm.Z) > 0.001 And Abs(Norm.Z) < 0.999 Then

                                    Dim bevelAngle As Double
                                    ' The cut depth is the Z span of the face's bounding block,
                                    ' i.e. how far the slope reaches through the board's
                                    ' thickness.
                                    Dim cutDepth As Double = Abs(bface.BoundBlock.GetMinimumPoint.Z - bface.BoundBlock.GetMaximumPoint.Z)
                                    ' halfHeight uses the complement of the normal's tilt. For
                                    ' Norm.Z = 0.5, Acos gives 60 degrees and the next steps turn
                                    ' this into 30 degrees. A cut depth of 18 then gives a half
                                    ' height of 18 × tan 30° ≈ 10.39.
                                    bevelAngle = Abs(Acos(Abs(Norm.Z)))
                                    If bevelAngle > (PI / 2) Then
                                        bevelAngle -= PI / 2
                                    End If

                                    bevelAngle = (PI / 2) - bevelAngle
                                    Dim halfHeight = Abs(cutDepth * (Tan(bevelAngle)))
                                    bevelAngle *= (180 / PI)

                                    ' The reported angle is recomputed from the signed Z. An
                                    ' upward normal with Z = 0.5 gives 60 degrees, while a
                                    ' downward one with Z = -0.5 gives Acos = 120 degrees, which
                                    ' the next check folds back by 90 to 30 degrees.
                                    bevelAngle = Abs(Acos(Norm.Z))

                                    If bevelAngle > (PI / 2) Then
                                        bevelAngle -= PI / 2
                                    End If

                                    bevelAngle *= (180 / PI)

                                    'If the bevel angle found is between 10 and 80 degrees, then find the planar projection'
                                    If bevelAngle > 10 And bevelAngle < 80 Then

                                        Dim vec As Vector3d

                                        ' Sentinels so the first loop vertex always sets both TopZ
                                        ' and BottomZ; if the face has no exterior loop vertices,
                                        ' they keep these values and TopLoopPoint stays at the
                                        ' origin.
                                        Dim TopZ As Double = -999999.9
                                        Dim BottomZ As Double = 999999.9
                                        Dim TopLoopPoint As Point3d

                                        Dim bndloop As BoundaryLoop
                                        Dim Vrtx As BoundaryRepresentation.Vertex
                                        Dim pnt As Point3d
                                        Dim pointlist As New Collection

                                        'create a list of points from the exterior loop of vertices on the face'
                                        For Each bndloop In bface.Loops
                                            Using bndloop
                                                If bndloop.LoopType = BoundaryRepresentation.LoopType.LoopExterior Then
                                                    For Each Vrtx In bndloop.Vertices
                                                        pnt = Vrtx.Point
                                                        ' TopLoopPoint keeps the first vertex reaching the
                                                        ' highest Z; it becomes the origin of the projection
                                                        ' plane and of the final translation.
                                                        If pnt.Z > TopZ Then
                                                            TopLoopPoint = pnt
                                                            TopZ = pnt.Z
                                                        End If
                                                        If pnt.Z < BottomZ Then
                                                            BottomZ = pnt.Z
                                                        End If
                                                        pointlist.Add(pnt)
                                                        ' Each vertex is disposed once its point has been
                                                        ' copied into pointlist.
                                                        Vrtx.Dispose()
                                                    Next
                                                End If
                                            End Using
                                        Next


                                        Dim Origin As Point3d = TopLoopPoint
                                        ' The outer loop is flattened into a closed polyline in
                                        ' the plane of the face, so its extents describe the
                                        ' face's shape in that plane.
                                        Dim plane As Plane = New Plane(Origin, Norm)
                                        Dim projectionplineoriginal As Polyline = New Polyline
                                        With projectionplineoriginal
                                            .SetDatabaseDefaults()
                                            .Normal = plane.Normal

                                            Dim strpt As Point3d
                                            For Each strpt In pointlist
                                                Dim pt As Point2d = strpt.Convert2d(plane)
                                                projectionplineoriginal.AddVertexAt(projectionplineoriginal.NumberOfVertices, pt, 0, 0, 0)
                                            Next
                                            .Closed = True
                                        End With

                                        Dim CoSysMat As Matrix3d
                                        ' CoSysMat starts as the identity, so origin3d is the
                                        ' world origin and vec is the world Z axis; the rotation
                                        ' below turns about that axis.
                                        CoSysMat = Matrix3d.Identity
                                        Dim Xaxis As Vector3d, yaxis As Vector3d, origin3d As Point3d
                                        With CoSysMat.CoordinateSystem3d
                                            origin3d = .Origin
                                            Xaxis = .Xaxis
                                            yaxis = .Yaxis
                                            vec = .Zaxis
                                        End With

                                        ' Tracks the longest straight edge of the exterior loop;
                                        ' xvector keeps (1,0,0) if the loop has no straight edge,
                                        ' which gives no rotation.
                                        Dim maxLength As Double = -999999999.0

                                        Dim xvector As Vector3d = New Vector3d(1.0, 0, 0)

                                        For Each bndloop In bface.Loops
                                            Using bndloop
                                                If bndloop.LoopType = BoundaryRepresentation.LoopType.LoopExterior Then
                                                    If bndloop.Vertices.Count > 1 Then
                                                        Dim edge As BoundaryRepresentation.Edge

                                                        ' GetEdgesStartingFrom walks the loop's edges in
                                                        ' order from its first edge; only loops with more
                                                        ' than one vertex are walked.
                                                        For Each edge In bndloop.GetEdgesStartingFrom(bndloop.Edges(0))
                                                            Using edge
                                                                Dim curv As ExternalCurve3d = CType(edge.Curve, ExternalCurve3d)
                                                                Using curv
                                                                    ' Curved edges are skipped, so arcs never set the
                                                                    ' alignment direction.
                                                                    If curv.IsLine Or curv.IsLineSegment Then


                                                                        ' When an edge is longer than any seen so far, its
                                                                        ' unit direction from Vertex2 to Vertex1 becomes
                                                                        ' xvector; the identity transform leaves that
                                                                        ' direction unchanged.
                                                                        If edge.Vertex1.Point.DistanceTo(edge.Vertex2.Point) > maxLength Then
                                                                            Dim subvector As Vector3d = edge.Vertex1.Point - edge.Vertex2.Point
                                                                            maxLength = subvector.Length
                                                                            xvector = subvector.DivideBy(subvector.Length)

                                                                            xvector = xvector.TransformBy(CoSysMat)

                                                                        End If

                                                                    End If
                                                                End Using
                                                            End Using
                                                        Next
                                                    End If
                                                End If
                                            End Using
                                        Next

                                        Dim zv As Vector2d = New Vector2d(1.0, 0.0)
                                        Dim xyVec As Vector2d = New Vector2d(xvector.X, xvector.Y)


                                        Dim RotAng As Double
                                        ' GetAngleTo gives an unsigned angle from 0 to PI. It is
                                        ' negated when the edge points below the X axis,
                                        ' e.g. (0.6, -0.8) gives -53.13 degrees.
                                        RotAng = zv.GetAngleTo(xyVec)

                                        If xyVec.Y < 0.0 Then
                                            RotAng = -RotAng
                                        End If

                                        ' Rotating the frame by RotAng and then applying the
                                        ' inverse turns the projected polyline by -RotAng. The
                                        ' longest edge's XY direction then lines up with the X
                                        ' axis, and the extents form a box along that edge.
                                        Dim MatToBkRot As Matrix3d = Matrix3d.Rotation(RotAng, vec, origin3d)

                                        CoSysMat = CoSysMat.PreMultiplyBy(MatToBkRot)

                                        Dim CoSysMatInv As Matrix3d
                                        CoSysMatInv = CoSysMat.Inverse

                                        Call projectionplineoriginal.TransformBy(CoSysMatInv)


                                        Dim projectionplineextents As Extents3d
                                        projectionplineextents = projectionplineoriginal.GeometricExtents

                                        Dim halfheight2 As Double = 0.0
                                        ' With HasCorner, the inset equals the Z depth of the
                                        ' rotated polyline's extents and is taken off both X ends
                                        ' of the bevel line; otherwise the line spans the full X
                                        ' extent.
                                        If HasCorner = True Then

                                            halfheight2 = Abs(projectionplineextents.MinPoint.Z - projectionplineextents.MaxPoint.Z)

                                        End If

                                        Dim startpt As Point3d
                                        Dim outwarddirection As Double

                                        Dim endpt As Point3d
                                        ' A downward-facing slope takes its line at the top Z of
                                        ' the extents with an outward direction of +1, and an
                                        ' upward-facing one at the bottom Z with -1. The sign of
                                        ' the polyline normal's Y picks the minimum or maximum Y
                                        ' side of the box.
                                        If Norm.Z < 0.0 Then
                                            If (projectionplineoriginal.Normal.Y > 0.0) Then

                                                startpt = New Point3d(projectionplineextents.MinPoint.X + halfheight2, projectionplineextents.MinPoint.Y, projectionplineextents.MaxPoint.Z)
                                                endpt = New Point3d(projectionplineextents.MaxPoint.X - halfheight2, projectionplineextents.MinPoint.Y, projectionplineextents.MaxPoint.Z)
                                            Else

                                                startpt = New Point3d(projectionplineextents.MinPoint.X + halfheight2, projectionplineextents.MaxPoint.Y, projectionplineextents.MaxPoint.Z)
                                                endpt = New Point3d(projectionplineextents.MaxPoint.X - halfheight2, projectionplineextents.MaxPoint.Y, projectionplineextents.MaxPoint.Z)

                                            End If
                                            outwarddirection = 1.0
                                        Else
                                            If (projectionplineoriginal.Normal.Y > 0.0) Then

                                                startpt = New Point3d(projectionplineextents.MinPoint.X + halfheight2, projectionplineextents.MinPoint.Y, projectionplineextents.MinPoint.Z)
                                                endpt = New Point3d(projectionplineextents.MaxPoint.X - halfheight2, projectionplineextents.MinPoint.Y, projectionplineextents.MinPoint.Z)

                                            Else

                                                startpt = New Point3d(projectionplineextents.MinPoint.X + halfheight2, projectionplineextents.MaxPoint.Y, projectionplineextents.MinPoint.Z)
                                                endpt = New Point3d(projectionplineextents.MaxPoint.X - halfheight2, projectionplineextents.MaxPoint.Y, projectionplineextents.MinPoint.Z)

                                            End If
                                            outwarddirection = -1.0
                                        End If


                                        ' Only the extents were needed, so the projection polyline
                                        ' is disposed without ever being added to the database.
                                        projectionplineoriginal.Dispose()


                                        ' The inverse of CoSysMatInv is CoSysMat, so this rotates
                                        ' the chosen end points back by RotAng into the unrotated
                                        ' frame.
                                        startpt = startpt.TransformBy(CoSysMatInv.Inverse)
                                        endpt = endpt.TransformBy(CoSysMatInv.Inverse)

                                        ' MatToBkRot is reused as a translation by the top loop
                                        ' point, placing the line relative to that vertex.
                                        MatToBkRot = Matrix3d.Displacement(New Vector3d(Origin.X, Origin.Y, Origin.Z))
                                        startpt = startpt.TransformBy(MatToBkRot)
                                        endpt = endpt.TransformBy(MatToBkRot)

                                        'Get the new type string'
                                        Dim typeString As String = "Bevel" & CutPlaneLayerName & "_" & FormatNumber(Math.Round(bevelAngle, 1), 2) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(halfHeight), Settings.Decs) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cutDepth), Settings.Decs)

                                        'see if feature type has already been tested on another cutout'
                                        If LT.Has(typeString) = False Then
                                            'The feature type has not yet been found.  Create a new layer named with the type'

                                            Dim LtrRec As New LayerTableRecord
                                            With LtrRec
                                                .Name = typeString
                                            End With


                                            'Add the new LayerTableRecord to the layer table'
                                            Call LT.Add(LtrRec)
                                            'Add the new LayerTableRecord to the active transaction'
                                            Trans.AddNewlyCreatedDBObject(LtrRec, True)
                                        End If

                                        'Create a new plane'
                                        Norm = New Vector3d(0.0, 0.0, outwarddirection)
                                        plane.Dispose()
                                        ' The end points are flattened onto a plane through the
                                        ' world origin whose ±Z normal matches outwarddirection;
                                        ' the polyline below is given the same normal.
                                        plane = New Plane(New Point3d(0, 0, 0), Norm)

                                        'create  a new polyline under the desired bevel name and add it to the model space'
                                        Dim pLine As New Polyline
                                        With pLine
                                            .SetDatabaseDefaults()
                                            .Normal = Norm
                                            .Layer = typeString
                                            ' With a downward normal the polyline's own Z axis
                                            ' points down, so the elevation is the negated bottom
                                            ' Z; otherwise it is the top Z of the loop.
                                            If Norm.Z < 0.0 Then

                                                .Elevation = -BottomZ

                                            Else
                                                .Elevation = TopZ
                                            End If

                                            ' A negative thickness extrudes the line against its
                                            ' normal by the cut depth, so the line sweeps through
                                            ' the depth of the slope.
                                            .Thickness = -cutDepth

                                            .AddVertexAt(0, startpt.Convert2d(plane), 0, 0, 0)
                                            .AddVertexAt(1, endpt.Convert2d(plane), 0, 0, 0)


                                        End With

                                        'append this entity'

                                        BTR.AppendEntity(pLine)

                                        'Add the pLine to the transaction'
                                        Trans.AddNewlyCreatedDBObject(pLine, True)

                                        'Obtain a read/write object of the pline from the transaction'
                                        pLine = Trans.GetObject(pLine.ObjectId, OpenMode.ForWrite)


                                        ' SolMat is applied after all measuring, so the duplicate
                                        ' check below compares the new line as it is after this
                                        ' transform.
                                        pLine.TransformBy(SolMat)

                                        'after that, check to see if the feature has already been captured by another cutout'
                                        Features.Add(pLine)

                                        plane.Dispose()

                                        ' Bevels are handled in pairs. The first of a pair just
                                        ' records its index, and the second is compared with the
                                        ' lines from that index up to, but not including, itself.
                                        ' E.g. with three features, the first bevel becomes item 4
                                        ' and numexistingfeats = 4; the second becomes item 5 and
                                        ' is tested only against item 4.
                                        If FromEdgeExisted = False Then
                                            FromEdgeExisted = True
                                            numexistingfeats = Features.Count
                                        Else
                                            'check the actual feature paths against the positions of the new feature (a known position away from the from edges) to find the feature that matches it up'
                                            Dim lin As Polyline

                                            For f = numexistingfeats To Features.Count - 1

                                                lin = Features.Item(f)
                                                Dim endfeatpt1 As Point3d = lin.StartPoint
                                                Dim endfeatpt2 As Point3d = lin.EndPoint
                                                ' A match needs both the start and end points within
                                                ' 0.001 × Units of the other line's, in the same
                                                ' order; a reversed line does not match.
                                                If pLine.StartPoint.DistanceTo(endfeatpt1) < 0.001 * Units And pLine.EndPoint.DistanceTo(endfeatpt2) < 0.001 * Units Then
                                                    pLine.Erase()
                                                    ' Collection indices start at 1, so this removes the
                                                    ' last item, which is the line just erased.
                                                    Features.Remove(Features.Count)
                                                    Exit For
                                                End If
                                            Next
                                            ' The flag is reset whether or not a match was found,
                                            ' so the next bevel starts a new pair.
                                            FromEdgeExisted = False
                                        End If

                                    Else
                                        ' A tilted face whose angle falls outside 10 to 80 degrees
                                        ' sets ExcludeRegion, which ends the whole method after
                                        ' this face; bevels already added stay in Features and in
                                        ' the database.
                                        ExcludeRegion = True
                                    End If
                                End If

                            End Using
                        End If
                    End Using


                    ' Checked after every face, so faces after an excluded one are never examined.
                    If ExcludeRegion = True Then Exit Sub
                Next
            End With
        End Using

        ' Results come back only through Features, the new layers and the entities appended to
        ' BTR.
        Return
    End Sub


End Class
