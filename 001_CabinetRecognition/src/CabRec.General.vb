' Recognises a toe-kick cut on one cabinet solid and turns it into 2D cut polylines, which are
' added to Features. The solid must reach exactly from botZ to topZ and have seven faces, and its
' XY box must share a corner with solextents. The code then looks for a flat top or bottom face
' whose single loop has four lines and one arc, with a line on each side of the arc. The
' line-arc-line chain becomes an open polyline extruded by the panel height. That polyline is
' split into left and right halves, extended, or filed by its size under the ZALVEBEX rules.
' Layers, entities and the transaction come from the class-level LT, BTR and Trans, which must
' already be open for writing.
Imports System.Windows.Forms
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports scWCFCommonIntf
Imports Autodesk.AutoCAD.BoundaryRepresentation



Partial Public Class CabRec


    'added 10/06/2019 this cabinet has a toe kick and there is the need to cut the back panel in the bottom. It comes with a cut curve inside
    Private Sub CreateToeKick(ByRef Features As Collection, ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d,
                              ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal length As Double, ByVal width As Double, ByVal mat As Matrix3d, ByRef completed As Boolean, ByRef hasToeKick As Boolean, ByVal ZALVEBEXApp As Boolean, ByRef ZALVEBEXCornerNotch As Boolean)

        'makes one sided panels this is the option for a machine type
        'the solid has 7 planes not much to cut here
        'go through each face get the loop and find which one is in the top Z and Bottom Z
        Dim LengthR As Double, WidthR As Double, AreaR As Double

        ' Layer name for the polyline. It is rebuilt for each output variant (toe kick, HMIL2CP,
        ' left/right halves, corner notch) and each name is created in LT if it is missing.
        Dim LyrName As String = ""
        Dim NormalVect As Vector3d
        Dim PArea As Double
        Dim PLength As Double
        Dim ii, sta As Integer
        Dim FlLeftTopZ As Boolean = False
        Dim LeftSmall As Boolean = False
        Dim RightSmall As Boolean = False
        Dim BottomSmall As Boolean = False
        Dim TopSmall As Boolean = False

        Dim pln As Polyline

        Dim brepFace As BoundaryRepresentation.Face
        Dim brepLoop As BoundaryLoop
        Dim brepEdge, brepEdgeEnd As BoundaryRepresentation.Edge
        Dim Cur3d As ExternalCurve3d
        Dim Lin3 As Curve3d
        Dim cntLine As Integer = 0
        Dim cntArc As Integer = 0

        ' Two-element X/Y arrays holding the arc's start, middle and end points, passed to
        ' Bulge3pts.
        Dim BU0(1), BU1(1), BU2(1) As Double
        Dim bulge As Double
        Dim sliceplane As Plane
        ' Edge1 is the line before the arc, Edge2 the arc itself, Edge3 the line after it, and
        ' Edge3MP a point on the arc between its ends.
        Dim Edge1P1, Edge1P2, Edge2P1, Edge2P2, Edge3P1, Edge3P2, Edge3MP As Point3d
        Dim p2d0, p2d1, p2d2, p2d3 As Point2d
        Dim pl2dc As New Point2dCollection
        Dim plBulge As New DoubleCollection
        Dim CirArc As CircularArc3d = Nothing
        Dim eg As BoundaryRepresentation.Edge
        Dim LoopArcLength As Double
        Dim CircleCenPoint As Point3d
        Dim CircleRadius As Double
        ' Tolerance handed to GetLength when the arc length is measured, scaled by Units like
        ' every other tolerance here.
        Dim ClPrecision As Double = 0.00075 * Units

        ' With panels suppressed, nothing is added and completed and hasToeKick keep the values
        ' the caller passed in.
        If Settings.SuppressPanels Then Exit Sub

        ' Panel height. It later becomes the negative thickness of every output polyline, so the
        ' cut runs through the whole height.
        PLength = System.Math.Abs((topZ - botZ))

        ' Goes on only when the given box spans exactly from botZ to topZ, within 0.001*Units at
        ' each end.
        If System.Math.Abs(maxPt.Z - topZ) < 0.001 * Units And System.Math.Abs(minPt.Z - botZ) < 0.001 * Units Then


            ' The Brep is disposed by the Using block. Faces, loops and edges taken from it are
            ' disposed in their own Using blocks or at the end.
            Dim sBrep = New Brep(solt)

            Using sBrep
                ' Only a seven-faced solid is examined, as the existing note says. Any other count
                ' leaves completed and hasToeKick untouched.
                If sBrep.Faces.Count = 7 Then
                    'Smallest faces in X and Y minimum of two edges
                    If ((System.Math.Abs(maxPt.X - minPt.X) < length) And (System.Math.Abs(maxPt.Y - minPt.Y) < width)) Then
                        'Mark which one it is width and length
                        'may need to consider cabinets in the vertical

                        If System.Math.Abs(minPt.X - solextents.MinPoint.X) < 0.001 * Units And System.Math.Abs(minPt.Y - solextents.MinPoint.Y) < 0.001 * Units Then LeftSmall = True
                        ' Together with the LeftSmall test above, these tests record which XY
                        ' corner of solextents the min/max points share. A box sharing none of the
                        ' four corners is not treated as a toe kick.
                        If System.Math.Abs(maxPt.X - solextents.MaxPoint.X) < 0.001 * Units And System.Math.Abs(minPt.Y - solextents.MinPoint.Y) < 0.001 * Units Then RightSmall = True
                        If System.Math.Abs(maxPt.X - solextents.MaxPoint.X) < 0.001 * Units And System.Math.Abs(maxPt.Y - solextents.MaxPoint.Y) < 0.001 * Units Then TopSmall = True
                        If System.Math.Abs(minPt.X - solextents.MinPoint.X) < 0.001 * Units And System.Math.Abs(maxPt.Y - solextents.MaxPoint.Y) < 0.001 * Units Then BottomSmall = True

                        ' Each flag stands for one corner. None of them is read again after this
                        ' test; only their OR matters.
                        If LeftSmall Or RightSmall Or TopSmall Or BottomSmall Then
                            ' Ends up as the index in sBrep.Faces of the first flat face lying at
                            ' topZ or botZ with exactly one loop.
                            Dim ProcFa As Integer = 0
                            For Each brepFace In sBrep.Faces
                                If FlLeftTopZ = False Then
                                    Using brepFace
                                        Dim BoundBB As Geometry.BoundBlock3d = brepFace.BoundBlock
                                        Dim minFPt As Point3d = BoundBB.GetMinimumPoint
                                        Dim maxFPt As Point3d = BoundBB.GetMaximumPoint
                                        ' The face is flat when its bound block has no Z depth,
                                        ' and it must lie at topZ (the next test checks botZ).
                                        ' Faces with holes, meaning more than one loop, are
                                        ' skipped.
                                        If System.Math.Abs(minFPt.Z - maxFPt.Z) < 0.001 * Units And System.Math.Abs(maxFPt.Z - topZ) < 0.001 * Units And brepFace.Loops.Count = 1 Then
                                            FlLeftTopZ = True
                                            ' Cancels the increment below so ProcFa stays on this
                                            ' face. For example, if face 0 fails and face 1
                                            ' matches, ProcFa goes 0 to 1, then back to 0, then to
                                            ' 1, and the loop exits with index 1.
                                            ProcFa = ProcFa - 1
                                            ' For ZALVEBEX the area of the matching face is kept.
                                            ' Later it is compared with
                                            ' Settings.CornerNotchMaxArea to decide on a corner
                                            ' notch.
                                            If ZALVEBEXApp Then AreaR = brepFace.GetArea(0.001, 0.001)
                                        End If
                                        If System.Math.Abs(minFPt.Z - maxFPt.Z) < 0.001 * Units And System.Math.Abs(maxFPt.Z - botZ) < 0.001 * Units And brepFace.Loops.Count = 1 Then
                                            FlLeftTopZ = True
                                            ProcFa = ProcFa - 1
                                            If ZALVEBEXApp Then AreaR = brepFace.GetArea(0.001, 0.001)
                                        End If

                                    End Using
                                    ' Counts faces that did not match, so it keeps in step with
                                    ' the enumeration index.
                                    ProcFa = ProcFa + 1
                                End If
                                ' Stops at the first matching face. Any later flat face is
                                ' ignored.
                                If FlLeftTopZ Then Exit For
                            Next



                            ' The flag is reset and then reused below, now meaning the loop has
                            ' the expected line and arc pattern.
                            If FlLeftTopZ = True Then
                                FlLeftTopZ = False
                                ' The face is fetched again by index because the one from the
                                ' enumeration was disposed at the end of its Using block.
                                brepFace = sBrep.Faces(ProcFa)

                                Using brepFace
                                    brepLoop = brepFace.Loops(0)

                                    Using brepLoop
                                        'Set CircularArc3d func and check all for conditions
                                        'Parameter logic for good section cut
                                        'Complete faces

                                        FlLeftTopZ = False
                                        'this case has toe kick and we should check if it is really toe kick...
                                        'how many edges there are how many are circular arcs
                                        'we expect that two edges next together are circle and aligned to its center, with the other two lines of the same length for the side remaining horizontal
                                        'the upper horizontal give a notch for the toekick
                                        'toekick toe kick circle toekick
                                        If brepLoop.Edges.Count = 5 Then

                                            ' Counts lines and circular arcs in the five-edge
                                            ' loop. sta keeps the index of the last arc seen,
                                            ' which is the only one when the test below passes.
                                            For ii = 0 To (brepLoop.Edges.Count - 1)
                                                eg = brepLoop.Edges(ii)
                                                Using eg
                                                    Cur3d = eg.Curve
                                                    Using Cur3d
                                                        If Cur3d.IsLine Or Cur3d.IsLineSegment Then
                                                            cntLine = cntLine + 1
                                                        ElseIf Cur3d.IsCircularArc Then
                                                            ' Curves that are neither lines nor circular arcs
                                                            ' are counted in neither total, so the 4-and-1 test
                                                            ' fails for them.
                                                            sta = ii
                                                            cntArc = cntArc + 1
                                                        End If
                                                    End Using
                                                End Using

                                            Next
                                        End If

                                        ' Requires exactly four straight edges and one arc. A loop
                                        ' without five edges leaves both counts at zero and fails
                                        ' here.
                                        If cntLine = 4 And cntArc = 1 Then FlLeftTopZ = True


                                    End Using
                                End Using

                                If FlLeftTopZ = True Then


                                    ' The face and loop are fetched again so the arc and its two
                                    ' neighbouring edges can be taken by index.
                                    brepFace = sBrep.Faces(ProcFa)
                                    Using brepFace
                                        brepLoop = brepFace.Loops(0)
                                        Using brepLoop

                                            ' The edges before and after the arc wrap around the
                                            ' loop. With five edges and the arc at 0, the
                                            ' neighbours are 4 and 1; with the arc at 4, they are
                                            ' 3 and 0.
                                            brepEdge = brepLoop.Edges(sta)
                                            If ((sta - 1) < 0) Then
                                                eg = brepLoop.Edges(brepLoop.Edges.Count - 1)
                                            Else
                                                eg = brepLoop.Edges(sta - 1)
                                            End If
                                            If (sta + 1) > brepLoop.Edges.Count - 1 Then
                                                brepEdgeEnd = brepLoop.Edges(0)
                                            Else
                                                brepEdgeEnd = brepLoop.Edges(sta + 1)
                                            End If
                                            Cur3d = eg.Curve
                                            Using Cur3d
                                                ' A neighbour that is not a line rejects the face.
                                                ' So does an arc index that no longer points at an
                                                ' arc.
                                                If Not Cur3d.IsLine And Not Cur3d.IsLineSegment Then FlLeftTopZ = False
                                            End Using
                                            Cur3d = brepEdge.Curve
                                            Using Cur3d
                                                If Not Cur3d.IsCircularArc Then FlLeftTopZ = False
                                            End Using
                                            Cur3d = brepEdgeEnd.Curve
                                            Using Cur3d
                                                If Not Cur3d.IsLine And Not Cur3d.IsLineSegment Then FlLeftTopZ = False
                                            End Using
                                        End Using
                                    End Using

                                    ' From here the line-arc-line chain is confirmed and one
                                    ' polyline is built from it.
                                    If FlLeftTopZ = True Then
                                        ' PArea holds the panel height, not an area. It becomes
                                        ' the negative thickness below.
                                        PArea = PLength

                                        NormalVect = New Vector3d(0.0, 0.0, 1.0)
                                        If ZALVEBEXApp Then
                                            ' ZALVEBEX names carry no height. Other names add the
                                            ' height converted by ConvertToMeasure, formatted with
                                            ' Settings.Decs decimals and no digit grouping.
                                            LyrName = "ZALVEBEXToeKick" + CutPlaneLayerName
                                        Else
                                            LyrName = "ToeKick" + CutPlaneLayerName + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(System.Math.Abs(topZ - botZ)), Settings.Decs, , , TriState.False)
                                        End If
                                        ' Layers are created only when missing, so repeated calls
                                        ' share one layer for each name.
                                        If Not LT.Has(LyrName) Then
                                            Dim tp2 As LayerTableRecord = New LayerTableRecord()
                                            tp2.Name = LyrName
                                            LT.Add(tp2)
                                            Trans.AddNewlyCreatedDBObject(tp2, True)
                                        End If

                                        'Create our plane
                                        sliceplane = New Geometry.Plane(New Point3d(0.0, 0.0, 0.0), _
                                                            New Vector3d(0.0, 0.0, 1.0))

                                        'project our four points onto the plane
                                        Lin3 = eg.Curve
                                        Edge1P1 = Lin3.StartPoint
                                        Edge1P2 = Lin3.EndPoint
                                        Cur3d = brepEdge.Curve

                                        Using Cur3d
                                            ' The middle of three sample points lies on the arc
                                            ' between its ends. It is the third point given to
                                            ' Bulge3pts.
                                            Edge3MP = Cur3d.GetSamplePoints(3)(1).Point
                                            CirArc = Cur3d.NativeCurve
                                            Using CirArc
                                                CircleRadius = CirArc.Radius
                                                ' Arc length between the curve's start and end
                                                ' parameters. In the ZALVEBEX branch it is later
                                                ' overwritten with the polyline's smaller side.
                                                LoopArcLength = brepEdge.Curve.GetLength(brepEdge.Curve.GetParameterOf(brepEdge.Curve.StartPoint), _
                                                                                   brepEdge.Curve.GetParameterOf(brepEdge.Curve.EndPoint), ClPrecision)

                                                Edge2P1 = CirArc.StartPoint
                                                Edge2P2 = CirArc.EndPoint
                                                CircleCenPoint = CirArc.Center
                                                CircleRadius = CirArc.Radius
                                                Lin3 = brepEdgeEnd.Curve
                                                Edge3P1 = Lin3.StartPoint
                                                Edge3P2 = Lin3.EndPoint
                                            End Using
                                        End Using

                                        ' Orders the chain so Edge1P1 is the line end farther from
                                        ' the arc centre and Edge1P2 the end next to the arc.
                                        If Edge1P1.DistanceTo(CircleCenPoint) < Edge1P2.DistanceTo(CircleCenPoint) Then
                                            'change the point sequence
                                            Dim tmpPt As Point3d = Edge1P1
                                            Edge1P1 = Edge1P2
                                            Edge1P2 = tmpPt
                                        End If

                                        ' Flips the arc so it starts at the end touching Edge1P2.
                                        If Edge2P2.DistanceTo(Edge1P2) < Edge2P1.DistanceTo(Edge1P2) Then
                                            Dim tmpPt As Point3d = Edge2P1
                                            Edge2P1 = Edge2P2
                                            Edge2P2 = tmpPt
                                        End If

                                        ' Flips the second line so it starts where the arc ends.
                                        ' After these three steps the points run in one continuous
                                        ' direction.
                                        If Edge3P2.DistanceTo(Edge2P2) < Edge3P1.DistanceTo(Edge2P2) Then
                                            Dim tmpPt As Point3d = Edge3P1
                                            Edge3P1 = Edge3P2
                                            Edge3P2 = tmpPt
                                        End If

                                        ' Each point is projected to 2D on the plane z=0 through
                                        ' the origin. The first vertex is the far end of the first
                                        ' line, with a straight segment after it.
                                        p2d0 = Edge1P1.Convert2d(sliceplane)
                                        pl2dc.Add(p2d0)
                                        plBulge.Add(0.0)

                                        ' Edge1P2 stands in for the arc start Edge2P1, since the
                                        ' two are expected to touch. Its bulge is added after the
                                        ' arc is measured.
                                        p2d1 = Edge1P2.Convert2d(sliceplane)
                                        pl2dc.Add(p2d1)

                                        ' These three points are used only to compute the bulge;
                                        ' none of them is added as a vertex.
                                        p2d1 = Edge2P1.Convert2d(sliceplane)
                                        p2d2 = Edge3MP.Convert2d(sliceplane)
                                        p2d3 = Edge2P2.Convert2d(sliceplane)


                                        BU0(0) = p2d1.X : BU0(1) = p2d1.Y
                                        BU1(0) = p2d2.X : BU1(1) = p2d2.Y
                                        BU2(0) = p2d3.X : BU2(1) = p2d3.Y
                                        ' The bulge from Bulge3pts becomes the bulge of vertex 1.
                                        ' It makes the segment from Edge1P2 to Edge3P1 follow the
                                        ' arc.
                                        bulge = SupportFunctions.Bulge3pts(BU0, BU1, BU2)
                                        plBulge.Add(bulge)

                                        ' The arc ends at the start of the second line, so this
                                        ' vertex is the far end of the arc segment, with a
                                        ' straight segment after it.
                                        p2d1 = Edge3P1.Convert2d(sliceplane)
                                        pl2dc.Add(p2d1)
                                        plBulge.Add(0.0)

                                        ' Last vertex of the open polyline. Its bulge is stored
                                        ' but has no segment after it.
                                        p2d1 = Edge3P2.Convert2d(sliceplane)
                                        pl2dc.Add(p2d1)
                                        plBulge.Add(0.0)
                                        ' The result has four vertices and three segments: line,
                                        ' arc, line. Bulge and point collections stay the same
                                        ' length for the AddVertexAt loop.
                                        pln = New Polyline
                                        pln.SetDatabaseDefaults()

                                        pln.Layer = LyrName
                                        pln.Normal = NormalVect
                                        ' Negative thickness makes the polyline extrude opposite
                                        ' its +Z normal by the full panel height.
                                        pln.Thickness = -PArea
                                        pln.Elevation = sliceplane.PointOnPlane.Z
                                        For ii = 0 To pl2dc.Count - 1
                                            pln.AddVertexAt(ii, New Point2d(pl2dc(ii).X, pl2dc(ii).Y), plBulge(ii), 0, 0)
                                        Next
                                        If ZALVEBEXApp Then
                                            ' For ZALVEBEX the polyline's XY extents are measured.
                                            ' A 1.5 by 1.6 shape, in either orientation, moves to
                                            ' an HMIL2CP layer.
                                            LengthR = System.Math.Abs(pln.GeometricExtents.MinPoint.X - pln.GeometricExtents.MaxPoint.X)
                                            WidthR = System.Math.Abs(pln.GeometricExtents.MinPoint.Y - pln.GeometricExtents.MaxPoint.Y)
                                            If LengthR < WidthR Then
                                                ' The shorter side must be 1.5 and the longer 1.6.
                                                ' This test handles a polyline that is taller in Y.
                                                If System.Math.Abs(LengthR - 1.5) < 0.001 * Units And System.Math.Abs(WidthR - 1.6) < 0.001 * Units Then
                                                    LyrName = "HMIL2CPToeKick" + CutPlaneLayerName
                                                    If Not LT.Has(LyrName) Then
                                                        Dim tp2 As LayerTableRecord = New LayerTableRecord()
                                                        tp2.Name = LyrName
                                                        LT.Add(tp2)
                                                        Trans.AddNewlyCreatedDBObject(tp2, True)
                                                    End If
                                                    pln.Layer = LyrName
                                                End If
                                            Else
                                                If System.Math.Abs(LengthR - 1.6) < 0.001 * Units And System.Math.Abs(WidthR - 1.5) < 0.001 * Units Then
                                                    LyrName = "HMIL2CPToeKick" + CutPlaneLayerName
                                                    If Not LT.Has(LyrName) Then
                                                        Dim tp2 As LayerTableRecord = New LayerTableRecord()
                                                        tp2.Name = LyrName
                                                        LT.Add(tp2)
                                                        Trans.AddNewlyCreatedDBObject(tp2, True)
                                                    End If
                                                    pln.Layer = LyrName
                                                End If

                                            End If
                                        End If

                                        ' In split mode the open chain becomes two separate
                                        ' features, one on a LEFT layer and one on a RIGHT layer.
                                        If Settings.OutSideSplitOpenShape Then
                                            Dim ptorg As New Autodesk.AutoCAD.Geometry.Point3d(0, 0, 0)
                                            ' The direction set here decides which half
                                            ' GetSplitCurves returns first, and so which half gets
                                            ' the LEFT layer.
                                            SupportFunctions.MakePlineInCCWDir(pln, ptorg)

                                            Dim ptsSplit As New Geometry.Point3dCollection
                                            Dim NewPath As String
                                            Dim cREP As Double
                                            Dim zP, tP As Double
                                            ' Elevation and thickness are saved because the
                                            ' extended copy replaces pln. Both are restored on it
                                            ' below.
                                            zP = pln.Elevation
                                            tP = pln.Thickness
                                            If Settings.TrimToeKick = False Then
                                                ' Only when trimming is off is the polyline swapped
                                                ' for the clone of the extended outline. The
                                                ' temporary entity returned is disposed after
                                                ' cloning.
                                                Dim plOffS As Entity = CType(ExtendCutOutForOpenShape(pln), Entity)
                                                pln = plOffS.Clone
                                                plOffS.Dispose()
                                            End If
                                            pln.Elevation = zP
                                            pln.Thickness = tP
                                            NewPath = LyrName
                                            ' Splits at half the length. For a length of 10 the
                                            ' split point is 5 along the curve, giving item 0 from
                                            ' the start to that point and item 1 for the rest.
                                            cREP = pln.GetParameterAtDistance(pln.Length / 2.0)
                                            ptsSplit.Add(pln.GetPointAtParameter(cREP))
                                            Dim splitted As DBObjectCollection = pln.GetSplitCurves(ptsSplit)
                                            pln.Dispose()
                                            ' The original polyline is disposed once split. Both
                                            ' halves come from the returned collection and are
                                            ' added to the database.
                                            pln = CType(splitted.Item(0), Polyline)
                                            ' The name is upper-cased before the replace, so
                                            ' "ToeKick..." becomes "TOEKICK_LEFT...". A ZALVEBEX
                                            ' or HMIL2CP name keeps its prefix, as in
                                            ' "ZALVEBEXTOEKICK_LEFT...".
                                            LyrName = NewPath.ToUpper.Replace("TOEKICK", "TOEKICK_LEFT")
                                            If Not LT.Has(LyrName) Then
                                                Dim tp2 As LayerTableRecord = New LayerTableRecord()
                                                tp2.Name = LyrName
                                                LT.Add(tp2)
                                                Trans.AddNewlyCreatedDBObject(tp2, True)
                                            End If
                                            pln.Layer = LyrName
                                            pln.Thickness = -PArea
                                            ' An entity is appended and registered in Trans first,
                                            ' then reopened for write and moved by mat into place.
                                            ' The same order is used for every output below.
                                            BTR.AppendEntity(pln)
                                            Trans.AddNewlyCreatedDBObject(pln, True)
                                            pln = Trans.GetObject(pln.ObjectId, OpenMode.ForWrite)
                                            pln.TransformBy(mat)
                                            Features.Add(pln)

                                            pln = CType(splitted.Item(1), Polyline)
                                            ' The second half takes the RIGHT name built from the
                                            ' same saved name, so the prefix is the same as the
                                            ' left half's.
                                            LyrName = NewPath.ToUpper.Replace("TOEKICK", "TOEKICK_RIGHT")
                                            If Not LT.Has(LyrName) Then
                                                Dim tp2 As LayerTableRecord = New LayerTableRecord()
                                                tp2.Name = LyrName
                                                LT.Add(tp2)
                                                Trans.AddNewlyCreatedDBObject(tp2, True)
                                            End If
                                            pln.Layer = LyrName
                                            pln.Thickness = -PArea
                                            BTR.AppendEntity(pln)
                                            Trans.AddNewlyCreatedDBObject(pln, True)
                                            pln = Trans.GetObject(pln.ObjectId, OpenMode.ForWrite)
                                            pln.TransformBy(mat)
                                            Features.Add(pln)
                                            ' A split toe kick is reported as completed, but
                                            ' hasToeKick is cleared.
                                            hasToeKick = False
                                            completed = True
                                        Else
                                            If ZALVEBEXApp Then
                                                If LengthR < WidthR Then
                                                    ' LoopArcLength is reused here to hold the
                                                    ' polyline's shorter extent.
                                                    LoopArcLength = LengthR
                                                Else
                                                    LoopArcLength = WidthR
                                                End If
                                                ' Adds the polyline as a toe kick unless the shorter
                                                ' extent is more than 0.001 above 1.75. For example,
                                                ' 1.7505 is added here, while 2.0 falls through to
                                                ' the corner-notch test.
                                                If Not (System.Math.Abs(LoopArcLength - 1.75) > 0.001 And LoopArcLength > 1.75) Then
                                                    BTR.AppendEntity(pln)
                                                    Trans.AddNewlyCreatedDBObject(pln, True)
                                                    pln = Trans.GetObject(pln.ObjectId, OpenMode.ForWrite)
                                                    pln.TransformBy(mat)
                                                    Features.Add(pln)
                                                    hasToeKick = True
                                                    completed = True
                                                Else
                                                    ' A larger outline is a corner notch only if the
                                                    ' face area kept earlier exceeds a positive
                                                    ' CornerNotchMaxArea. A limit of zero or less always
                                                    ' rejects it.
                                                    If AreaR > Settings.CornerNotchMaxArea And Settings.CornerNotchMaxArea > 0 Then
                                                        'Add corner notch layer if it doesn't exist
                                                        'add the corner notch polyline
                                                        LyrName = "ZALVEBEXCornerNotch"
                                                        If Not LT.Has(LyrName) Then
                                                            Dim tp2 As LayerTableRecord = New LayerTableRecord()
                                                            tp2.Name = LyrName
                                                            LT.Add(tp2)
                                                            Trans.AddNewlyCreatedDBObject(tp2, True)
                                                        End If
                                                        BTR.AppendEntity(pln)
                                                        Trans.AddNewlyCreatedDBObject(pln, True)
                                                        ' The layer is set after the entity is registered.
                                                        ' It still ends up on the ZALVEBEXCornerNotch layer.
                                                        pln.Layer = LyrName
                                                        pln = Trans.GetObject(pln.ObjectId, OpenMode.ForWrite)
                                                        pln.TransformBy(mat)
                                                        Features.Add(pln)
                                                        hasToeKick = True
                                                        ZALVEBEXCornerNotch = True
                                                        ' Changes the shared setting, so later calls skip
                                                        ' the toe-kick extension until something resets it.
                                                        Settings.TrimToeKick = True
                                                        completed = True
                                                    Else
                                                        ' A rejected outline is never added to the database.
                                                        ' It is disposed and completed is set to False.
                                                        pln.Dispose()
                                                        completed = False
                                                    End If
                                                End If
                                            Else

                                                ' As in the split branch, elevation and thickness
                                                ' are saved and restored around the extension.
                                                ' ExtendOpenGeometry may leave them changed.
                                                Dim zP, tP As Double
                                                zP = pln.Elevation
                                                tP = pln.Thickness
                                                If Settings.TrimToeKick = False Then
                                                    ' The open ends are lengthened by
                                                    ' Settings.CutOutExtension on the slice plane unless
                                                    ' trimming is turned on.
                                                    ExtendOpenGeometry(pln, Settings.CutOutExtension, sliceplane)
                                                End If
                                                pln.Elevation = zP
                                                pln.Thickness = tP

                                                BTR.AppendEntity(pln)
                                                Trans.AddNewlyCreatedDBObject(pln, True)
                                                pln = Trans.GetObject(pln.ObjectId, OpenMode.ForWrite)
                                                pln.TransformBy(mat)
                                                Features.Add(pln)
                                                ' A single unsplit toe-kick polyline sets both
                                                ' hasToeKick and completed.
                                                hasToeKick = True
                                                completed = True
                                            End If
                                        End If

                                        ' These dispose the last line curve and the arc taken from
                                        ' the confirmed chain.
                                        Lin3.Dispose()
                                        CirArc.Dispose()
                                    End If
                                    ' The three edges taken by index from the loop are disposed
                                    ' here, after every use of their curves.
                                    eg.Dispose()
                                    brepEdge.Dispose()
                                    brepEdgeEnd.Dispose()

                                End If


                            End If
                        End If
                    End If
                End If



            End Using

        End If


    End Sub


End Class
