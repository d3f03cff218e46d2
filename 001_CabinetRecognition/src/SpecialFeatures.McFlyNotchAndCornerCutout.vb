' Recognizes two machining features on a part solid by reading its boundary representation, and
' records each one as a thickened polyline on a layer named after the feature. Both methods follow
' the same path. They test the face count and find a qualifying face at the top of the solid. They
' build a 2D outline from that face's loop. Then they lock the active drawing, reassign the shared
' DWG, DB, Trans, LT, BT and BTR fields, add the layer if it is missing, append the outline to
' model space, transform it by mat and add it to Features. The corner method reads the first item
' of Features, so an earlier feature must already be in that collection when it runs.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.BoundaryRepresentation

Partial Public Class SpecialFeatures
    ''' <summary>
    ''' Looks for a notch outline on the top face of a solid whose B-rep has 16 or 18 faces. The
    ''' outline is extended, given a snapped depth as a negative thickness, and stored as a
    ''' McFlyNotch feature. completed is cleared at entry and set True only once the polyline has
    ''' been added.
    ''' </summary>
    Private Sub CreateMcFlyNotchFeature(ByRef Features As Collection, ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d, minPt As Point3d, solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)
        Dim loopMinHPt As Point3d
        Dim loopMaxHPt As Point3d
        Dim ocindex As Integer
        Dim brp As Brep
        Dim face As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim scIndex As Integer
        Dim loop1 As BoundaryLoop
        Dim edge As Edge
        Dim nc As NurbCurve3d
        Dim crvDeg As Integer
        Dim nurbface As NurbSurface = Nothing
        Dim ntol As Double
        Dim i As Integer
        Dim cont As Boolean
        Dim startedgecount As Integer
        Dim endedgecount As Integer
        '''''''''DEFINE MCFLY NOTCH'''''''''
        Dim f As Boolean
        Dim ecCrv As ExternalCurve3d
        Dim lnD As Polyline
        Dim curEnt As Entity = Nothing
        Dim pl As Plane = Nothing
        Dim orig As New Point3d
        Dim vect As Vector3d
        Dim thkfr As Double
        Dim loopCurves As Collection

        Dim layername As String = ""
        Dim ltr As LayerTableRecord
        Dim notchname As String = "McFlyNotch"
        Dim ccx As Double
        ' ntol is 10 to the power (1 - Settings.Decs). With Decs = 4 the loop runs three times,
        ' giving 0.001. A Decs of 1 or less leaves ntol at 1.
        ntol = 1
        For i = 1 To Settings.Decs - 1
            ntol = ntol * 0.1
        Next
        completed = False
        thkfr = Math.Abs(topZ - botZ)
        If True Then
            brp = New Brep(solt)
            Using brp
                f = False
                Dim s As Integer = brp.Faces.Count
                ' Any face count other than 16 or 18 falls straight through to Select2 with f
                ' still False, so nothing is added and completed stays False.
                If s = 16 Or s = 18 Then
                    cont = False
                    ocindex = 0
                    For Each face In brp.Faces
                        Using face
                            ' A candidate face needs one loop and a NURBS surface of degree 1 in
                            ' both U and V. Its loop must be exterior and lie entirely at topZ
                            ' within ntol.
                            If face.Loops.Count = 1 Then
                                nurbface = face.GetSurfaceAsNurb
                                Using nurbface
                                    If nurbface.DegreeInU = 1 And nurbface.DegreeInV = 1 Then
                                        loop1 = face.Loops(0)
                                        Using loop1
                                            If loop1.LoopType = LoopType.LoopExterior Then
                                                SupportFunctions.GetMinMaxOfLoop(loop1, loopMinHPt, loopMaxHPt)
                                                If Math.Abs(loopMinHPt.Z - topZ) < ntol And Math.Abs(loopMaxHPt.Z - topZ) < ntol Then
                                                    ' The loop must have exactly six edges. They are
                                                    ' classified by NURBS degree: degree 1 counts as
                                                    ' straight, degree 2 counts only when the underlying
                                                    ' curve is a circular arc, and other degrees are not
                                                    ' counted.
                                                    If loop1.Edges.Count = 6 Then
                                                        startedgecount = 0
                                                        endedgecount = 0
                                                        For Each edge In loop1.Edges
                                                            Using edge
                                                                nc = edge.GetCurveAsNurb
                                                                Using nc
                                                                    crvDeg = nc.Degree
                                                                    If crvDeg = 1 Then
                                                                        startedgecount = startedgecount + 1
                                                                        ' The straight edge is counted before this side
                                                                        ' test. The jump to error1 lands at the end of this
                                                                        ' If block, so the edge stays counted whichever way
                                                                        ' the test goes.
                                                                        If Not (Math.Abs(edge.Vertex1.Point.Y - solextents.MinPoint.Y) < ntol And Math.Abs(edge.Vertex2.Point.Y - solextents.MinPoint.Y) < ntol Or Math.Abs(edge.Vertex1.Point.X - solextents.MaxPoint.X) < ntol And Math.Abs(edge.Vertex2.Point.X - solextents.MaxPoint.X) < ntol Or Math.Abs(edge.Vertex1.Point.Y - solextents.MaxPoint.Y) < ntol And Math.Abs(edge.Vertex2.Point.Y - solextents.MaxPoint.Y) < ntol Or Math.Abs(edge.Vertex1.Point.X - solextents.MinPoint.X) < ntol And Math.Abs(edge.Vertex2.Point.X - solextents.MinPoint.X) < ntol) Then GoTo error1
                                                                    ElseIf crvDeg = 2 Then
                                                                        ecCrv = edge.Curve
                                                                        Using ecCrv
                                                                            If ecCrv.IsCircularArc Then
                                                                                Using arc As CircularArc3d = ecCrv.NativeCurve
                                                                                    endedgecount = endedgecount + 1
                                                                                End Using
                                                                            End If
                                                                        End Using
                                                                    Else
error1:
                                                                    End If
                                                                End Using
                                                            End Using
                                                        Next
                                                        ' The match needs one straight edge and five arcs.
                                                        ' scIndex is the face's position in enumeration
                                                        ' order, because Exit For leaves before ocindex is
                                                        ' incremented for the matching face.
                                                        If startedgecount = 1 And endedgecount = 5 Then
                                                            f = True
                                                            scIndex = ocindex
                                                            Exit For
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End Using
                                    End If
                                End Using
                            End If
                        End Using
                        If cont = True Then
                            GoTo Select2
                        End If
                        ocindex = ocindex + 1
                    Next
                End If
Select2:
                If f = True Then
                    ' The face enumerated above was disposed when its Using block ended, so the
                    ' same face is fetched again by scIndex.
                    Dim ccface As Autodesk.AutoCAD.BoundaryRepresentation.Face = brp.Faces(scIndex)
                    Using ccface
                        loop1 = ccface.Loops(0)
                        ' This depth is the span from botZ to topZ, like thkfr.
                        ccx = Math.Abs(topZ - botZ)
                        ' orig starts at the origin, so the plane passes through (0, 0, topZ) with
                        ' a +Z normal; the matched loop lies at topZ and therefore on this plane.
                        orig = New Point3d(orig.X, orig.Y, topZ)
                        vect = New Vector3d(0.0, 0.0, 1.0)
                        pl = New Plane(orig, vect)
                        loopCurves = New Collection

                        Try
                            For Each edge In loop1.Edges
                                Using edge
                                    ' Each edge curve is cloned so the collected curves outlive
                                    ' the edge's Using block. Null and degenerate curves are left
                                    ' out of the outline.
                                    Using crv3d As Curve3d = edge.Curve
                                        If Not IsNothing(crv3d) Then
                                            If Not crv3d.IsDegenerate(crv3d) Then
                                                loopCurves.Add(crv3d.Clone)
                                            End If
                                        End If
                                    End Using
                                End Using
                            Next
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            ' Cleanup on this path releases the same loop, plane and cloned curves
                            ' as the normal path, and leaves completed False.
                            loop1.Dispose()
                            pl.Dispose()
                            For Each v As Curve3d In loopCurves
                                v.Dispose()
                            Next
                            Exit Sub
                        End Try
                        loop1.Dispose()
                        ' A boundary-representation error during edge collection ends the method
                        ' without converting or recording the outline.
                        curEnt = SupportFunctions.ConvertLoopToEntity(loopCurves, pl, False)
                        ' The plane and the cloned curves are released only after
                        ' ConvertLoopToEntity has built the outline from them.
                        pl.Dispose()
                        For Each v As Curve3d In loopCurves
                            v.Dispose()
                        Next
                        '#####################################################################################################
                        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                        Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                        DB = DWG.Database
                        ' The Finally block disposes the transaction, so an exception before
                        ' Commit drops the new layer and polyline together.
                        Trans = DB.TransactionManager.StartTransaction()
                        Try
                        LT = DirectCast(Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite), LayerTable)
                        BT = DirectCast(Trans.GetObject(DB.BlockTableId, OpenMode.ForRead), BlockTable)
                        BTR = DirectCast(BT.Item(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite), BlockTableRecord)
                        '#####################################################################################################
                        If (1.173 - ntol) < (Math.Abs(ccx)) And (Math.Abs(ccx)) < (1.1789 + ntol) Then
                            ccx = 1.176
                        ElseIf (1.179 - ntol) < (Math.Abs(ccx)) And (Math.Abs(ccx)) < (1.1839 + ntol) Then
                            ccx = 1.18
                        ElseIf (1.184 - ntol) < (Math.Abs(ccx)) And (Math.Abs(ccx)) < (1.1889 + ntol) Then
                            ccx = 1.185
                        ElseIf (1.189 - ntol) < (Math.Abs(ccx)) And (Math.Abs(ccx)) < (1.1969 + ntol) Then
                            ccx = 1.192

                        ElseIf (1.197 - ntol) < (Math.Abs(ccx)) And (Math.Abs(ccx)) < (1.2039 + ntol) Then
                            ccx = 1.2
                        ElseIf (1.204 - ntol) < (Math.Abs(ccx)) And (Math.Abs(ccx)) < (1.2089 + ntol) Then
                            ccx = 1.205
                        End If
                        ' The layer name carries the snapped depth, converted by ConvertToMeasure
                        ' and formatted to Settings.Decs decimals, so notches of the same nominal
                        ' depth share one layer.
                        layername = "HMI" & notchname & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(ccx), Settings.Decs)
                        ' The layer is added only when missing, inside the same transaction as the
                        ' polyline.
                        If LT.Has(layername) = False Then
                            ltr = New LayerTableRecord
                            ltr.Name = layername
                            LT.Add(ltr)
                            Trans.AddNewlyCreatedDBObject(ltr, True)
                        End If
                        '#####################################################################################################
                        lnD = CType(curEnt, Polyline)
                        lnD = CType(SupportFunctions.ExtendCutOutUsingProfile(lnD, 0.1, 0.1, False), Polyline)
                        lnD.Layer = layername
                        ' A negative thickness extrudes against the polyline's normal. From topZ
                        ' it therefore reaches down by the notch depth, for example 1.18 for a
                        ' depth snapped to that value.
                        lnD.Thickness = -ccx
                        BTR.AppendEntity(lnD)
                        Trans.AddNewlyCreatedDBObject(lnD, True)
                        ' The polyline is reopened for write through the transaction before
                        ' TransformBy. mat is applied only after the outline is in model space,
                        ' moving it out of the frame the solid was read in; the corner method
                        ' applies mat.Inverse to bring a stored feature back into that frame.
                        lnD = Trans.GetObject(lnD.ObjectId, OpenMode.ForWrite)
                        lnD.TransformBy(mat)
                        Features.Add(lnD)
                        completed = True
                        Trans.Commit()
                        Finally
                        Trans.Dispose()
                        End Try
                        End Using
                        '#####################################################################################################
                    End Using
                End If
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Looks for a corner cutout on a five-face solid whose topZ to botZ span equals its extents
    ''' height. Either the arc side (curved case) or the edge opposite a right angle (angled case)
    ''' is recorded as a two-vertex polyline with that height as negative thickness. completed is
    ''' not cleared here and is set True only when the polyline is added.
    ''' </summary>
    Private Sub CreateAngledOrCurvedCornerCutout(ByRef Features As Collection, ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d, minPt As Point3d, solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)
        Dim matchthk As Boolean
        Dim thkfr As Double
        Dim brp As Brep
        Dim face As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim loop1 As BoundaryLoop = Nothing
        Dim lnD As Polyline = Nothing
        Dim sw As Boolean = False
        Dim angled As String
        Dim cfnt As Polyline
        Dim layername As String = ""
        Dim ltr As LayerTableRecord
        Dim matchtk As Boolean
        Dim numocfaces As Integer
        Dim cont As Boolean
        Dim i As Integer
        Dim ev As ExternalCurve3d
        Dim israd As Boolean = False
        Dim layerCode As String = ""
        Dim cr11 As Double = 3.839
        Dim cr12 As Double = 3.997
        Dim cr13 As Double = 9.385
        thkfr = Math.Abs(topZ - botZ)
        ' matchthk is True only when the given span equals the solid's Z extent within 0.001.
        ' Otherwise the method ends without any change.
        If Math.Abs(Math.Abs(thkfr) - Math.Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)) < 0.001 Then
            matchthk = True
        End If
        Dim ccfDec As Double
        ' ccfDec is the same power-of-ten tolerance as ntol in the notch method, for example 0.001
        ' for Decs = 4.
        ccfDec = 1
        For i = 1 To Settings.Decs - 1
            ccfDec = ccfDec * 0.1
        Next
        If matchthk = True Then
            brp = New Brep(solt)
            Using brp
                numocfaces = brp.Faces.Count
                sw = False
                ' Only a B-rep with exactly five faces is searched. Any other count reaches
                ' Select4 with sw False and nothing is added.
                If numocfaces = 5 Then
                    cont = False
                    i = 0
                    For Each face In brp.Faces
                        Using face
                            ' A B-rep exception while testing one face is swallowed, and the
                            ' search moves on to the next face.
                            Try
                                ' A face qualifies when its bounding box is flat in Z within
                                ' ccfDec, sits at the top of the extents, and has one loop of
                                ' three edges. loop1 is kept after the face's Using block, because
                                ' its edges are read below.
                                Dim fbb As BoundBlock3d = face.BoundBlock
                                If Math.Abs(fbb.GetMaximumPoint.Z - fbb.GetMinimumPoint.Z) < ccfDec Then
                                    If Math.Abs(fbb.GetMaximumPoint.Z - solextents.MaxPoint.Z) < ccfDec Then
                                        If face.Loops.Count = 1 Then
                                            loop1 = face.Loops(0)
                                            If loop1.Edges.Count = 3 Then
                                                sw = True
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            End Try
                        End Using
                        If cont = True Then
                            GoTo Select4
                        End If
                        i = i + 1
                    Next
                End If
Select4:
                If sw = True Then
                    ' Edges are taken in loop order: ed0, ed2 and ed3 are positions 0, 1 and 2.
                    Dim ed0 As Edge = loop1.Edges(0)
                    Dim ed2 As Edge = loop1.Edges(1)
                    Dim ed3 As Edge = loop1.Edges(2)

                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    Dim rarr(2) As Double
                    Dim darr(2) As Double
                    Dim tarr(2) As Double
                    Dim rad As Double
                    Dim pts() As PointOnCurve3d
                    Dim b1 As Double
                    Dim arc As CircularArc3d = Nothing
                    ' The first circular-arc edge in loop order decides the curved case. rad
                    ' receives the arc's length between its start and end parameters, not its
                    ' radius, and the checks below compare that length.
                    ev = ed0.Curve
                    If ev.IsCircularArc Then
                        israd = True
                        rad = ev.GetLength(ev.GetParameterOf(ev.StartPoint), ev.GetParameterOf(ev.EndPoint), 0.0001)
                        arc = ev.NativeCurve
                    Else
                        ev = ed2.Curve
                        If ev.IsCircularArc Then
                            israd = True
                            rad = ev.GetLength(ev.GetParameterOf(ev.StartPoint), ev.GetParameterOf(ev.EndPoint), 0.0001)
                            arc = ev.NativeCurve
                        Else
                            ev = ed3.Curve
                            If ev.IsCircularArc Then
                                israd = True
                                rad = ev.GetLength(ev.GetParameterOf(ev.StartPoint), ev.GetParameterOf(ev.EndPoint), 0.0001)
                                arc = ev.NativeCurve
                            End If
                        End If
                    End If
                    If israd = True Then
                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        pts = arc.GetSamplePoints(3)
                        rarr(0) = pts(0).GetPoint.X
                        rarr(1) = pts(0).GetPoint.Y
                        darr(0) = pts(1).GetPoint.X
                        darr(1) = pts(1).GetPoint.Y
                        tarr(0) = pts(2).GetPoint.X
                        tarr(1) = pts(2).GetPoint.Y

                        b1 = SupportFunctions.Bulge3pts(rarr, darr, tarr)
                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        If Math.Abs(rad - cr11) < 0.01 Then
                            layerCode = "424260"
                        ElseIf Math.Abs(rad - cr12) < 0.01 Then
                            layerCode = "SB6F93"
                        ElseIf Math.Abs(rad - cr13) < 0.01 Then
                            layerCode = "1B0KH5"
                        End If
                        layername = "HMICurvedCutout_" & layerCode & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(thkfr), Settings.Decs)
                        '''''''''''''''''''''''''''''
                        lnD = New Polyline()
                        ' The arc becomes a two-vertex polyline whose first vertex carries the
                        ' bulge. When the bulge is negative, ReverseCurve swaps the vertex order
                        ' and flips the bulge sign, so the stored arc runs with a positive bulge.
                        lnD.AddVertexAt(0, New Point2d(arc.StartPoint.X, arc.StartPoint.Y), b1, 0, 0)
                        lnD.AddVertexAt(1, New Point2d(arc.EndPoint.X, arc.EndPoint.Y), 0, 0, 0)
                        If b1 < 0 Then
                            lnD.ReverseCurve()
                        End If
                        '''''''''''''''''''''''''''''
                    Else
                        ''''''''''''''''''''''''''''''
                        Dim ang1 As Double = SupportFunctions.GetAngleBetweenEdges(ed0, ed2)
                        Dim ang2 As Double = SupportFunctions.GetAngleBetweenEdges(ed0, ed3)
                        Dim ang3 As Double = SupportFunctions.GetAngleBetweenEdges(ed2, ed3)

                        If ang1 > Math.PI Then ang1 = ang1 - Math.PI
                        If ang2 > Math.PI Then ang2 = ang2 - Math.PI
                        If ang3 > Math.PI Then ang3 = ang3 - Math.PI

                        ' The edge outside the right-angled pair becomes the polyline: a right
                        ' angle between ed0 and ed2 selects ed3, and so on. The pairs are tried in
                        ' order. If no pair is within 0.01 of pi/2, lnD stays Nothing.
                        If Math.Abs(ang1 - (Math.PI / 2)) < 0.01 Then
                            lnD = New Polyline()
                            lnD.AddVertexAt(0, New Point2d(ed3.Vertex1.Point.X, ed3.Vertex1.Point.Y), 0, 0, 0)
                            lnD.AddVertexAt(1, New Point2d(ed3.Vertex2.Point.X, ed3.Vertex2.Point.Y), 0, 0, 0)
                        ElseIf Math.Abs(ang2 - (Math.PI / 2)) < 0.01 Then
                            lnD = New Polyline()
                            lnD.AddVertexAt(0, New Point2d(ed2.Vertex1.Point.X, ed2.Vertex1.Point.Y), 0, 0, 0)
                            lnD.AddVertexAt(1, New Point2d(ed2.Vertex2.Point.X, ed2.Vertex2.Point.Y), 0, 0, 0)
                        ElseIf Math.Abs(ang3 - (Math.PI / 2)) < 0.01 Then
                            lnD = New Polyline()
                            lnD.AddVertexAt(0, New Point2d(ed0.Vertex1.Point.X, ed0.Vertex1.Point.Y), 0, 0, 0)
                            lnD.AddVertexAt(1, New Point2d(ed0.Vertex2.Point.X, ed0.Vertex2.Point.Y), 0, 0, 0)
                        End If
                        ' Features.Item(1) is the first entry of the 1-based Collection. A clone
                        ' is taken back through mat.Inverse into the frame the B-rep was read in,
                        ' so FindAngledFeatureSide compares it with lnD in the same coordinates.
                        ' The returned text names the side in the layer, and matchtk decides
                        ' whether lnD is reversed.
                        cfnt = DirectCast(Features.Item(1), Entity).Clone
                        cfnt.TransformBy(mat.Inverse)
                        angled = FindAngledFeatureSide(cfnt, lnD, matchtk)
                        cfnt.Dispose()
                        If matchtk = True Then
                            lnD.ReverseCurve()
                        End If
                        ' Unlike the curved case, the angled layer name carries the side text and
                        ' the thickness, with no length code.
                        layername = "HMIAngledCutout" & angled & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(thkfr), Settings.Decs)
                    End If
                    '#####################################################################################################
                    DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                    ' The drawing steps match the notch method, with thkfr as the depth and no
                    ' snapping.
                    Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                    DB = DWG.Database
                    Trans = DB.TransactionManager.StartTransaction()
                    Try
                    LT = DirectCast(Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite), LayerTable)
                    BT = DirectCast(Trans.GetObject(DB.BlockTableId, OpenMode.ForRead), BlockTable)
                    BTR = DirectCast(BT.Item(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite), BlockTableRecord)
                    '#####################################################################################################

                    If LT.Has(layername) = False Then
                        ltr = New LayerTableRecord
                        ltr.Name = layername
                        LT.Add(ltr)
                        Trans.AddNewlyCreatedDBObject(ltr, True)
                    End If
                    '#####################################################################################################
                    lnD.Layer = layername
                    ' Thickness -thkfr extrudes the edge or arc downward through the full solid
                    ' height, because the span was checked against the extents height above.
                    lnD.Thickness = -thkfr
                    BTR.AppendEntity(lnD)
                    Trans.AddNewlyCreatedDBObject(lnD, True)
                    lnD = Trans.GetObject(lnD.ObjectId, OpenMode.ForWrite)
                    ' As in the notch method, mat is applied after appending; the polyline is then
                    ' added to Features and completed is set before Commit.
                    lnD.TransformBy(mat)
                    Features.Add(lnD)
                    completed = True
                    Trans.Commit()
                    Finally
                    Trans.Dispose()
                    End Try
                    End Using
                    '#####################################################################################################
                    ''''''''''''''''''''''''''''''
                End If
            End Using
        End If
    End Sub
End Class
