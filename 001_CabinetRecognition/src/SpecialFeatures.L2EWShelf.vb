' Recognises one particular shelf shape in a cabinet solid and records it as a profile polyline.
' CreateHMIL2EW_Shelf first filters the solid by Z thickness, footprint size, face count and which
' corner of the overall extents it touches. It then walks the boundary representation to find a
' flat top or bottom face bounded by four lines and one circular arc. From that arc and the two
' lines beside it, it builds an open line-arc-line polyline with negative thickness on a layer
' named after the shelf thickness, transforms it by the caller's matrix, and adds it to model
' space and to Features. All database writes happen inside one document lock and one transaction
' held in class-level members.
Imports Autodesk.AutoCAD.DatabaseServices
Imports System.Collections.ObjectModel
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Geometry
Imports ACOD = Autodesk.AutoCAD
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors

Partial Public Class SpecialFeatures

#Region "Create Quasavel EW Shelf"

#Region "Create EW Type 1 base on AWI/AWMAC Catalog"

    ''' <summary>
    ''' Features, completed and hasToeKick stay untouched unless every filter passes; on success one
    ''' polyline is added to Features and both flags become True. minPt/maxPt bound this solid,
    ''' solextents bounds the whole assembly, and topZ/botZ are the candidate face heights, all
    ''' compared with a 0.001 * Units tolerance.
    ''' </summary>
    Sub CreateHMIL2EW_Shelf(ByRef Features As Microsoft.VisualBasic.Collection, ByRef solt As Solid3d,
                            ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d,
                            ByVal solextents As Extents3d, ByVal length As Double, ByVal width As Double, ByVal mat As Matrix3d,
                            ByRef completed As Boolean, ByRef hasToeKick As Boolean, ByVal HMIApp As Boolean)

        Dim ShelfThick As Double
        Dim brep As Brep
        Dim face As ACOD.BoundaryRepresentation.Face
        Dim loop1 As BoundaryLoop
        Dim edge, edge1, edge2, edge3 As Edge
        Dim dist As Double
        Dim layerName As String = ""
        Dim DBLayer As LayerTableRecord
        Dim extrusionVector As Vector3d
        Dim i, j, k As Integer
        Dim pt1, pt2 As Point3d
        Dim ShelfExists As Boolean = False
        Dim shelfTh As Boolean = False
        Dim HasFrame As Boolean = False
        Dim backMirror As Boolean = False
        Dim frontMirror As Boolean = False
        Dim rightMirror As Boolean = False
        Dim leftMirror As Boolean = False
        Dim ShelfPl As Polyline
        Dim exCurve As ExternalCurve3d
        Dim Icurve As Curve3d
        Dim countLn As Integer = 0
        Dim countarc As Integer = 0
        Dim arcNumber As Integer

        Dim x, y, bulge As Double()
        ReDim x(1)
        ReDim y(1)
        ReDim bulge(1)
        Dim b As Double
        Dim Pl As Plane
        Dim StartPt, BulgePt, EndPt, BpcP, StartArc, EndArc, CenterArc, EdgeCenter As Point3d
        Dim StartPt2d, BpcP2d, EndPt2d As Point2d
        Dim vertCol2d As New Point2dCollection
        Dim vertCol As New DoubleCollection
        Dim arc As CircularArc3d = Nothing
        Dim arcStart, arcEnd As Point3d
        Dim arcRadius As Double

        Dim TK As Boolean
        ' Used only as the fitting tolerance of the arc length query below; every geometric
        ' comparison in this method uses 0.001 * Units instead.
        Dim tolerance As Double = 0.00075 * Units
        ' Fixed footprint of the recognised shelf; length and width must match these two values in
        ' either order.
        Dim shelfDepth As Double = 1.5
        Dim shelfHeight As Double = 1.6
        Dim tkHeight As Double
        Dim tkDepth As Double
        Dim openFace As ACOD.BoundaryRepresentation.Face
        Dim ind As Integer
        Dim shelfThickness As Double = Math.Abs(topZ - botZ)

        ' Subtracts 0.38 without an absolute value, so this passes whenever the solid's Z span is
        ' at most 0.38 plus the tolerance.
        If Math.Abs(maxPt.Z - minPt.Z) - 0.38 < 0.001 * Units Then


            brep = New Brep(solt)
            Using brep
                'shelf with 7 faces
                If brep.Faces.Count = 7 Then
                    ' Example: length 1.6 and width 1.5 fail the first pairing but pass the
                    ' second, so a footprint turned by 90 degrees is accepted.
                    If (Math.Abs(shelfDepth - length) < 0.001 * Units And Math.Abs(shelfHeight - width) < 0.001 * Units) _
                     Or (Math.Abs(shelfDepth - width) < 0.001 * Units And Math.Abs(shelfHeight - length) < 0.001 * Units) Then

                        ' Finds which corner of the overall extents the solid sits in; the tests
                        ' run in order and only the first match sets a flag. A solid whose minimum
                        ' X and Y both equal those of solextents counts as backMirror. A solid
                        ' touching no corner leaves all four flags False and nothing more happens.
                        If Math.Abs(minPt.X - solextents.MinPoint.X) < 0.001 * Units And Math.Abs(minPt.Y - solextents.MinPoint.Y) < 0.001 * Units Then
                            backMirror = True
                        ElseIf Math.Abs(maxPt.X - solextents.MaxPoint.X) < 0.001 * Units And Math.Abs(minPt.Y - solextents.MinPoint.Y) < 0.001 * Units Then
                            leftMirror = True
                        ElseIf Math.Abs(maxPt.X - solextents.MaxPoint.X) < 0.001 * Units And Math.Abs(maxPt.Y - solextents.MaxPoint.Y) < 0.001 * Units Then
                            frontMirror = True
                        ElseIf Math.Abs(minPt.X - solextents.MinPoint.X) < 0.001 * Units And Math.Abs(maxPt.Y - solextents.MaxPoint.Y) < 0.001 * Units Then
                            rightMirror = True
                        End If

                        If backMirror Or frontMirror Or leftMirror Or rightMirror Then
                            'loop faces to find the top or bottom face
                            j = 0
                            ' j ends as the index of the first horizontal single-loop face at topZ
                            ' or botZ: each pass adds one, a match first subtracts one, and the
                            ' next pass exits before adding. Example: a match on face 2 gives j =
                            ' 0, 1, then 2 - 1 + 1 = 2, and the loop stops.
                            For Each face In brep.Faces
                                If ShelfExists = False Then
                                    ' Each face is disposed after inspection, so the matching face
                                    ' is fetched again by index afterwards.
                                    Using faceOpen As ACOD.BoundaryRepresentation.Face = face

                                        Dim bb As BoundBlock3d = face.BoundBlock
                                        pt1 = bb.GetMinimumPoint()
                                        pt2 = bb.GetMaximumPoint()
                                        'find horizontal faces with one loop
                                        ' at the top or bottom z-value
                                        If Math.Abs(pt1.Z - pt2.Z) < 0.001 * Units And Math.Abs(pt2.Z - topZ) < 0.001 * Units _
                                                And face.Loops.Count = 1 Then
                                            ShelfExists = True
                                            j = j - 1
                                        End If
                                        If Math.Abs(pt1.Z - pt2.Z) < 0.001 * Units And Math.Abs(pt2.Z - botZ) < 0.001 * Units _
                                                And face.Loops.Count = 1 Then
                                            ShelfExists = True
                                            j = j - 1
                                        End If

                                    End Using 'face

                                    j = j + 1
                                Else
                                    Exit For
                                End If
                            Next
                            'bottom or top found
                            If ShelfExists Then
                                ' From here the flag means the found face has the expected
                                ' outline, not merely that it exists.
                                ShelfExists = False
                                'find index of face
                                face = brep.Faces(j)

                                Using face
                                    loop1 = face.Loops(0)
                                    Using loop1
                                        ShelfExists = False
                                        'check for one circular arc and 4 lines
                                        If loop1.Edges.Count = 5 Then

                                            i = 0
                                            For i = 0 To loop1.Edges.Count - 1
                                                edge = loop1.Edges(i)
                                                Using edge
                                                    exCurve = edge.Curve
                                                    Using exCurve
                                                        If exCurve.IsLine Or exCurve.IsLineSegment Then
                                                            countLn += 1
                                                        ElseIf exCurve.IsCircularArc Then
                                                            arcNumber = i
                                                            countarc += 1
                                                        End If
                                                    End Using
                                                End Using
                                            Next
                                        End If

                                    End Using '  loop1
                                End Using '  face

                                If countLn = 4 And countarc = 1 Then
                                    ShelfExists = True
                                End If
                            End If


                            'get the arc
                            If ShelfExists Then
                                ' Takes the arc edge and the edges just before and after it in
                                ' loop order, wrapping around the ends. With five edges, arcNumber
                                ' 0 gives edge2 = Edges(4) and edge3 = Edges(1); arcNumber 4 gives
                                ' edge3 = Edges(0). These edges outlive the face and loop blocks
                                ' and are disposed explicitly at the end.
                                face = brep.Faces(j)
                                Using face
                                    loop1 = face.Loops(0)
                                    Using loop1
                                        edge1 = loop1.Edges(arcNumber)
                                        If arcNumber - 1 < 0 Then
                                            edge2 = loop1.Edges(loop1.Edges.Count - 1)
                                        Else
                                            edge2 = loop1.Edges(arcNumber - 1)
                                        End If

                                        If arcNumber + 1 > loop1.Edges.Count - 1 Then
                                            edge3 = loop1.Edges(0)
                                        Else
                                            edge3 = loop1.Edges(arcNumber + 1)
                                        End If
                                    End Using ' loop
                                End Using 'face

                                ' Confirms the order is line, arc, line; any mismatch clears
                                ' ShelfExists and no polyline is made.
                                exCurve = edge2.Curve
                                Using exCurve
                                    If exCurve.IsLine Or exCurve.IsLineSegment Then
                                    Else : ShelfExists = False
                                    End If
                                End Using

                                exCurve = edge1.Curve
                                Using exCurve
                                    If exCurve.IsCircularArc Then
                                    Else : ShelfExists = False
                                    End If
                                End Using

                                exCurve = edge3.Curve
                                Using exCurve
                                    If exCurve.IsLine Or exCurve.IsLineSegment Then
                                    Else : ShelfExists = False
                                    End If
                                End Using

                                ' create shelf polyline
                                If ShelfExists Then


                                    ' Measured from minPt/maxPt, the same Z span tested by the
                                    ' thickness gate, not from topZ and botZ.
                                    ShelfThick = Math.Abs(maxPt.Z - minPt.Z)

                                    extrusionVector = New Vector3d(0, 0, 1)
                                    ' The thickness formatted through ConvertToMeasure and
                                    ' Settings.Decs is embedded in the name, so shelves of
                                    ' different thickness go on different layers.
                                    layerName = "HMIL2EW_" & FormatNumber(SupportFunctions.ConvertToMeasure(ShelfThick), Settings.Decs)

                                    DWG = Application.DocumentManager.MdiActiveDocument
                                    ' The Finally disposes the transaction, which discards every
                                    ' change here if Commit is not reached.
                                    Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                                    DB = DWG.Database
                                    Trans = DB.TransactionManager.StartTransaction()
                                    Try

                                    'Open the Layer table and Block Table for Read
                                    LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                                    BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                                    'Open the Block table record Model space for write
                                    BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                                    ' The layer table is upgraded to write only when the layer has
                                    ' to be created; an existing layer is reused.
                                    If Not LT.Has(layerName) Then
                                        DBLayer = New LayerTableRecord()
                                        DBLayer.Name = layerName
                                        LT.UpgradeOpen()
                                        LT.Add(DBLayer)
                                        Trans.AddNewlyCreatedDBObject(DBLayer, True)
                                    End If

                                    ' World XY plane through the origin: Convert2d keeps X and Y,
                                    ' and the elevation taken from it is zero.
                                    Pl = New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1))

                                    Icurve = edge2.Curve
                                    StartPt = Icurve.StartPoint
                                    EndPt = Icurve.EndPoint
                                    Icurve.Dispose()

                                    exCurve = edge1.Curve
                                    Using exCurve
                                        ' GetSamplePoints(3) yields start, middle and end samples;
                                        ' index 1 lies on the arc between its ends and fixes the
                                        ' side it bulges toward.
                                        BulgePt = exCurve.GetSamplePoints(3)(1).Point
                                        arc = exCurve.NativeCurve
                                        Using arc
                                            arcRadius = arc.Radius
                                            edge1.Curve.GetLength(edge1.Curve.GetParameterOf(edge1.Curve.StartPoint), edge1.Curve.GetParameterOf(edge1.Curve.EndPoint), tolerance)
                                            StartArc = arc.StartPoint
                                            arcEnd = arc.EndPoint
                                            CenterArc = arc.Center
                                            arcRadius = arc.Radius
                                            ' BpcP and EndArc are the ends of the line after the
                                            ' arc; this curve stays open until the Dispose just
                                            ' before Commit.
                                            Icurve = edge3.Curve
                                            BpcP = Icurve.StartPoint
                                            EndArc = Icurve.EndPoint
                                        End Using

                                    End Using

                                    ' The three swaps orient the chain whatever direction the loop
                                    ' edges run: EndPt becomes the end of the preceding line
                                    ' nearer the arc centre, StartArc the arc end nearer EndPt,
                                    ' and BpcP the end of the following line nearer arcEnd.
                                    If StartPt.DistanceTo(CenterArc) < EndPt.DistanceTo(CenterArc) Then
                                        Dim cen As Point3d = StartPt : StartPt = EndPt : EndPt = cen
                                    End If

                                    If arcEnd.DistanceTo(EndPt) < StartArc.DistanceTo(EndPt) Then
                                        Dim cen As Point3d = StartArc : StartArc = arcEnd : arcEnd = cen
                                    End If

                                    If EndArc.DistanceTo(arcEnd) < BpcP.DistanceTo(arcEnd) Then
                                        Dim cen As Point3d = BpcP : BpcP = EndArc : EndArc = cen
                                    End If

                                    StartPt2d = StartPt.Convert2d(Pl)

                                    ' vertCol holds one bulge per vertex, in the same order as
                                    ' vertCol2d; a vertex's bulge shapes the segment leaving it.
                                    vertCol2d.Add(StartPt2d)
                                    vertCol.Add(0)

                                    EndPt2d = EndPt.Convert2d(Pl)
                                    vertCol2d.Add(EndPt2d)

                                    StartPt2d = StartArc.Convert2d(Pl)
                                    BpcP2d = BulgePt.Convert2d(Pl)
                                    EndPt2d = arcEnd.Convert2d(Pl)



                                    ' Bulge3pts receives the arc start, middle and end points in
                                    ' the arrays named x, y and bulge respectively, each holding
                                    ' an X then a Y.
                                    x(0) = StartPt2d.X
                                    x(1) = StartPt2d.Y
                                    y(0) = BpcP2d.X
                                    y(1) = BpcP2d.Y
                                    bulge(0) = EndPt2d.X
                                    bulge(1) = EndPt2d.Y
                                    b = SupportFunctions.Bulge3pts(x, y, bulge)
                                    ' Stored on the EndPt vertex, so the segment from EndPt to
                                    ' BpcP becomes the arc while the other zero bulges give
                                    ' straight segments.
                                    vertCol.Add(b)


                                    StartPt2d = BpcP.Convert2d(Pl)
                                    vertCol2d.Add(StartPt2d)
                                    vertCol.Add(0)


                                    EndPt2d = EndArc.Convert2d(Pl)
                                    vertCol2d.Add(EndPt2d)
                                    vertCol.Add(0)

                                    ' Left open: four vertices make three segments, so the fifth
                                    ' side of the face outline is not drawn.
                                    ShelfPl = New Polyline

                                    ShelfPl.SetDatabaseDefaults()
                                    ShelfPl.Layer = layerName
                                    ShelfPl.Normal = extrusionVector
                                    ' Negative thickness extrudes the outline against the +Z
                                    ' normal by the full shelf thickness.
                                    ShelfPl.Thickness = -ShelfThick

                                    ShelfPl.Elevation = Pl.PointOnPlane.Z
                                    j = 0
                                    For j = 0 To vertCol2d.Count - 1


                                        ShelfPl.AddVertexAt(j, New Point2d(vertCol2d(j).X, vertCol2d(j).Y), vertCol(j), 0, 0)


                                    Next



                                    ' The polyline is appended and registered with the transaction
                                    ' before TransformBy, so the matrix is applied to the
                                    ' database-resident object.
                                    BTR.AppendEntity(ShelfPl)
                                    Trans.AddNewlyCreatedDBObject(ShelfPl, True)

                                    ShelfPl = Trans.GetObject(ShelfPl.ObjectId, OpenMode.ForWrite)

                                    ShelfPl.TransformBy(mat)

                                    Features.Add(ShelfPl)


                                    ' Both flags are set only on this path, before Commit.
                                    hasToeKick = True
                                    completed = True
                                    Icurve.Dispose()
                                    arc.Dispose()
                                    Trans.Commit()
                                    Finally
                                    Trans.Dispose()
                                    End Try
                                    End Using
                                End If

                                ' The three edges are disposed whether or not a polyline was made,
                                ' since they were fetched before the last shape check.
                                edge2.Dispose()
                                edge1.Dispose()
                                edge3.Dispose()
                            End If ' ShelfExists
                        End If 'Back or front or..
                    End If
                End If ' brep is slab
            End Using
        End If


    End Sub
#End Region

#End Region

End Class
