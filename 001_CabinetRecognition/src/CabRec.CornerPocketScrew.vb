' Recognises corner pocket screw bores in a cabinet panel solid and draws each bore as a thick
' polyline, and separately finds a replacement start point from a panel face whose outline has
' only straight edges. IsCornerPocketScrew searches the solid's boundary representation for a flat
' face at the panel's top or bottom whose single loop has two semicircular arcs and ten straight
' edges. It pairs each arc with the nearest straight edge of the same length and span, and adds a
' tagged polyline to the drawing and to Features for each pair. Both methods rely on class-level
' state (Units, Trans, BTR, LT, DB and the layer and number formatting helpers), so a transaction
' must be open before either is called.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports CabinetRecognition.SupportFunctions
Imports CabinetRecognition.Settings
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Core.Application
Imports System.IO.Path
Imports System.Drawing.Bitmap
Imports System.Drawing
Imports System.Net
Imports drareDex
Imports System.Security.Cryptography
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.EditorInput.SelectionFilter
Imports Autodesk.AutoCAD.EditorInput.SelectionSet
Imports System.ServiceModel
Imports Autodesk.AutoCAD.GraphicsInterface
Imports System.Drawing.Drawing2D
Imports System.Windows
Imports System.Linq


Partial Public Class CabRec

#Region "----- DECLARATIONS -----"

#End Region
#Region "----- CORNER POCKET ScrewS RECOGNITION -----"

    ''' <summary>
    ''' Returns True when the solid has 16, 17 or 19 faces and a qualifying flat face with a
    ''' cylindrical face beside it. Unless WaitToProcess is set, it also appends one polyline to BTR
    ''' and to Features for each matched arc and edge pair. Faces are scanned in Brep order, and the
    ''' scan stops at the first face whose loop has exactly two semicircles and ten straight edges.
    ''' </summary>
    Private Function IsCornerPocketScrew(ByRef Features As Collection, ByVal solt As Solid3d,
                                         ByVal topZ As Double, ByVal botZ As Double,
                                         ByVal maxPt As Point3d, ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal mat As Matrix3d, Optional ByVal WaitToProcess As Boolean = False) As Boolean
        Dim VectorUsed As Vector3d
        Dim IsThisCornerPockectScrew As Boolean = False
        ' All geometric comparisons below use this tolerance, so it scales with the drawing's
        ' Units value.
        Dim MinElementsDistance As Double = 0.001 * Units
        Dim FoundSolid As Boolean = False
        Dim Origin As Point3d
        Dim Dest As Point3d
        Dim CirCounter As Integer = 0
        Dim LineCounter As Integer = 0
        Dim myCircularArc3d As CircularArc3d
        Dim nBRep As Autodesk.AutoCAD.BoundaryRepresentation.Brep
        Dim brepFace As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim witemface2 As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim brepLoop As Autodesk.AutoCAD.BoundaryRepresentation.BoundaryLoop

        Dim exb As ExternalBoundedSurface
        Dim BBminPt As Point3d
        Dim BBmaxPt As Point3d

        Dim TOORBOT As Boolean = False
        Dim TmpLen As Double
        Dim Center As Point3d
        Dim Center1 As Point3d
        Dim XDim As Double
        Dim YDim As Double
        Dim XDim1 As Double
        Dim YDim1 As Double

        Dim pline As Polyline
        Dim tmp As Autodesk.AutoCAD.Geometry.Point2d
        Dim MyPlane As Plane = Nothing

        Dim Elevation As Double
        ' 1001 is the XData group code for the registered application name, and 1000 is the group
        ' code for an XData string; the pair tags each bore polyline with the value "PD".
        Dim CalloutValXData As String = "ZALRELIO_PREDEF"
        Dim typecode As Integer = 1001
        Dim CalVal As Integer = 1000
        Dim rb As ResultBuffer
        Dim rgTbl As RegAppTable
        Dim rgRec As RegAppTableRecord
        Dim SourceLayerStr As String = ""
        Dim PolyLen As Double
        Dim PScrew As PocketScrew
        ' PScrewLst holds one entry per semicircular arc of the current face, and pscrewLst1 holds
        ' each straight edge that matched one of those arcs; both are rebuilt for every face.
        Dim PScrewLst As New Collection
        Dim pscrewLst1 As New Collection

        nBRep = New Autodesk.AutoCAD.BoundaryRepresentation.Brep(solt)
        Using nBRep
            ' Any other face count cannot be this feature, so control jumps straight to the final
            ' Return with False.
            If Not (nBRep.Faces.Count = 16 Or nBRep.Faces.Count = 17 Or nBRep.Faces.Count = 19) Then
                IsThisCornerPockectScrew = False
                GoTo CPSCont
            End If
            Dim faceIdx As Integer = 0
            For Each brepFace In nBRep.Faces
                Dim CylinderExists As Boolean = False
                Dim LineSegmentFound As Boolean = False
                CirCounter = 0
                LineCounter = 0
                ' Clearing here keeps arcs and edges from an earlier face from being paired with
                ' the current one.
                PScrewLst.Clear()
                pscrewLst1.Clear()
                Using brepFace
                    Try
                        Dim BB As BoundBlock3d = brepFace.BoundBlock
                        BBminPt = BB.GetMinimumPoint()
                        BBmaxPt = BB.GetMaximumPoint()

                        ' The face must be flat and lie at the solid's own max or min Z, and also
                        ' at the panel's topZ or botZ. Its single loop must have twelve edges,
                        ' which the later test expects to be two arcs and ten lines.
                        If ((Math.Abs(BBmaxPt.Z - maxPt.Z) < MinElementsDistance _
                          And Math.Abs(BBminPt.Z - maxPt.Z) < MinElementsDistance) _
                        Or (Math.Abs(BBminPt.Z - minPt.Z) < MinElementsDistance _
                          And Math.Abs(BBmaxPt.Z - minPt.Z) < MinElementsDistance)) _
                          AndAlso brepFace.Loops.Count = 1 _
                          AndAlso brepFace.Loops(0).Edges.Count = 12 _
                          AndAlso (Math.Abs(BBmaxPt.Z - topZ) < MinElementsDistance And Math.Abs(BBminPt.Z - topZ) < MinElementsDistance _
                          Or Math.Abs(BBmaxPt.Z - botZ) < MinElementsDistance And Math.Abs(BBminPt.Z - botZ) < MinElementsDistance) Then

                            ' Decides which side the bore is drawn from. With maxPt.Z = 18, topZ =
                            ' 18, minPt.Z = 2 and botZ = 0, the test is 0 < 2, so TOORBOT is False
                            ' and the normal is +Z. When both distances are equal, the Else branch
                            ' sets TOORBOT to True.
                            If Math.Abs((maxPt.Z) - topZ) < Math.Abs((minPt.Z) - botZ) Then
                                TOORBOT = False
                            Else
                                TOORBOT = True
                            End If
                            If TOORBOT = True Then
                                VectorUsed = New Vector3d(0, 0, -1)
                            Else
                                VectorUsed = New Vector3d(0, 0, 1)
                            End If
                            ' Both bore end points are projected onto this plane through the
                            ' origin, and the polyline is given the same normal, so its 2D
                            ' vertices are read in one frame.
                            MyPlane = New Plane(New Point3d(0, 0, 0), VectorUsed)

                            ' FIRST, LETS US CIRCLES DATA 
                            '=========================
                            brepLoop = brepFace.Loops(0)
                            Using brepLoop
                                For Each brepEdge As Autodesk.AutoCAD.BoundaryRepresentation.Edge In brepLoop.Edges
                                    Using brepEdge
                                        Using geom As ExternalCurve3d = brepEdge.Curve
                                            If geom.IsCircularArc Then
                                                ' Keeps only arcs whose parameter span is π, that is
                                                ' semicircles; other arcs on the face are neither
                                                ' counted nor recorded.
                                                If Math.Abs(Math.Abs(geom.GetParameterOf(geom.StartPoint) - geom.GetParameterOf(geom.EndPoint)) - Math.PI) < MinElementsDistance Then
                                                    CirCounter = CirCounter + 1
                                                    myCircularArc3d = geom.NativeCurve
                                                    Using myCircularArc3d
                                                        ' Len is the diameter and XD/YD are the spans of the
                                                        ' arc's chord. For example, a radius-5 arc centred
                                                        ' at (5,0) from (10,0) to (0,0) gives Len 10, XD 10,
                                                        ' YD 0 and Pt (5,0).
                                                        TmpLen = myCircularArc3d.Radius * 2
                                                        Center = myCircularArc3d.Center
                                                        XDim = Math.Abs(myCircularArc3d.StartPoint.X - myCircularArc3d.EndPoint.X)
                                                        YDim = Math.Abs(myCircularArc3d.StartPoint.Y - myCircularArc3d.EndPoint.Y)
                                                        CylinderExists = True ' The actual circle is there.
                                                        PScrew = New PocketScrew With {.Len = TmpLen, .Pt = Center, .XD = XDim, .YD = YDim}
                                                        PScrewLst.Add(PScrew)
                                                    End Using
                                                End If
                                            End If
                                        End Using
                                    End Using
                                Next
                            End Using

                            ' NOW BOTTOM FACES. LETS US SIDES DATA 
                            '=========================
                            If CylinderExists Then
                                ' The second pass runs only when a semicircle was found.
                                ' LineCounter counts every straight edge, matched or not, because
                                ' the acceptance test later needs exactly ten.
                                brepLoop = brepFace.Loops(0)
                                Using brepLoop
                                    For Each brepEdge As Autodesk.AutoCAD.BoundaryRepresentation.Edge In brepLoop.Edges
                                        Using brepEdge
                                            Using geom As ExternalCurve3d = brepEdge.Curve
                                                If geom.IsLine Or geom.IsLineSegment Then
                                                    LineCounter = LineCounter + 1
                                                    ' The length is taken over the edge's full parameter
                                                    ' range, with a tighter tolerance than the
                                                    ' comparison that follows.
                                                    PolyLen = geom.GetLength(geom.GetParameterOf(geom.StartPoint), geom.GetParameterOf(geom.EndPoint), MinElementsDistance / 10)

                                                    For Each TmpPScrew As PocketScrew In PScrewLst
                                                        TmpLen = TmpPScrew.Len
                                                        ' An edge matches an arc when its length equals the
                                                        ' diameter and its X and Y spans equal the chord's
                                                        ' spans. An edge from (0,30) to (10,30) matches the
                                                        ' arc above and is stored with its midpoint (5,30).
                                                        If Math.Abs(PolyLen - TmpLen) < MinElementsDistance Then
                                                            XDim1 = Math.Abs(geom.StartPoint.X - geom.EndPoint.X)
                                                            YDim1 = Math.Abs(geom.StartPoint.Y - geom.EndPoint.Y)
                                                            XDim = TmpPScrew.XD
                                                            YDim = TmpPScrew.YD
                                                            If (Math.Abs(XDim - XDim1) < MinElementsDistance And Math.Abs(YDim - YDim1) < MinElementsDistance) Then
                                                                Center1 = New Point3d((geom.StartPoint.X + geom.EndPoint.X) / 2, (geom.StartPoint.Y + geom.EndPoint.Y) / 2, geom.StartPoint.Z)
                                                                LineSegmentFound = True
                                                                PScrew = New PocketScrew With {.Len = PolyLen, .Pt = Center1, .XD = XDim1, .YD = YDim1}
                                                                pscrewLst1.Add(PScrew)
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            End Using
                                        End Using
                                    Next
                                End Using
                            End If
                        End If
                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception

                    End Try

                    ' SOLID FOUND WITH HOLE POCKETS DIMENSIONS
                    '========================================================
                    If CirCounter = 2 And LineCounter = 10 And CylinderExists And LineSegmentFound Then
                        ' Besides the loop counts, a non-flat face lying between the solid's
                        ' bottom and top Z, within tolerance, must have a cylindrical surface
                        ' before the solid is accepted.
                        FoundSolid = False
                        ' Brep exceptions raised while reading the face leave the counters as they
                        ' were, so a failed face simply does not meet this test.
                        For Each witemface2 In nBRep.Faces
                            Using witemface2
                                Dim BB2 As BoundBlock3d = witemface2.BoundBlock
                                BBminPt = BB2.GetMinimumPoint()
                                BBmaxPt = BB2.GetMaximumPoint()

                                ' Only faces with some Z extent that lie within the solid's Z
                                ' range, within tolerance, are checked for a cylindrical surface.
                                If Math.Abs(BBminPt.Z - BBmaxPt.Z) > MinElementsDistance And BBmaxPt.Z < maxPt.Z + MinElementsDistance And BBminPt.Z > minPt.Z - MinElementsDistance Then
                                    exb = witemface2.Surface.Clone
                                    Using exb
                                        If exb.IsCylinder Then
                                            IsThisCornerPockectScrew = True
                                            FoundSolid = True
                                        End If
                                    End Using
                                End If
                            End Using
                            ' The first cylindrical face settles the result, so the remaining
                            ' faces are not checked.
                            If FoundSolid Then Exit For
                        Next

                        ' FoundSolid is reused here as the flag that stops the outer face loop.
                        FoundSolid = False
                        If IsThisCornerPockectScrew Then
                            ' With WaitToProcess the method only reports recognition and creates
                            ' nothing; the enclosing Using blocks still dispose the Brep objects
                            ' on Return.
                            If WaitToProcess Then
                                Return IsThisCornerPockectScrew
                            Else
                                ' VB Collection indexes start at 1.
                                For i As Integer = 1 To PScrewLst.Count
                                    PScrew = PScrewLst(i)
                                    TmpLen = PScrew.Len
                                    XDim = PScrew.XD
                                    YDim = PScrew.YD
                                    Center = PScrew.Pt

                                    ' BestJ stays 0 when no edge matches the arc, and then no
                                    ' polyline is made for that arc.
                                    Dim BestJ As Integer = 0
                                    Dim BestDist As Double = Double.MaxValue
                                    For k As Integer = 1 To pscrewLst1.Count
                                        Dim CandScrew As PocketScrew = pscrewLst1(k)
                                        ' Among the edges that match in length and spans, the one
                                        ' whose midpoint is closest to the arc centre is chosen,
                                        ' so two similar edges are not both paired with the same
                                        ' arc.
                                        If Math.Abs(TmpLen - CandScrew.Len) < MinElementsDistance And Math.Abs(XDim - CandScrew.XD) < MinElementsDistance And Math.Abs(YDim - CandScrew.YD) < MinElementsDistance AndAlso Center.DistanceTo(CandScrew.Pt) < BestDist Then
                                            BestDist = Center.DistanceTo(CandScrew.Pt)
                                            BestJ = k
                                        End If
                                    Next

                                    ' Only the edge at BestJ passes the test below, so each arc
                                    ' produces at most one polyline.
                                    For j As Integer = 1 To pscrewLst1.Count
                                        PScrew = pscrewLst1(j)
                                        PolyLen = PScrew.Len
                                        XDim1 = PScrew.XD
                                        YDim1 = PScrew.YD
                                        Center1 = PScrew.Pt
                                        ' Every arc is paired with the nearest edge matching on
                                        ' length and X/Y spans. With the example above, the bore
                                        ' runs from (5,30) to (5,0).
                                        If j = BestJ And Math.Abs(TmpLen - PolyLen) < MinElementsDistance And Math.Abs(XDim - XDim1) < MinElementsDistance And Math.Abs(YDim - YDim1) < MinElementsDistance Then
                                            Dim AcceptableLen As Double = TmpLen
                                            ' The bore depth is the solid's whole Z extent, not
                                            ' the face size.
                                            Dim AcceptableThickness As Double = Math.Abs(maxPt.Z - minPt.Z)
                                            pline = New Polyline
                                            pline.SetDatabaseDefaults()
                                            pline.Normal = VectorUsed
                                            ' The layer name holds the bore diameter and the
                                            ' depth, both converted and formatted to Decs
                                            ' decimals, so bores of different sizes land on
                                            ' different layers.
                                            SourceLayerStr = "PBore" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(AcceptableLen), Decs) & "_" & FormatNumber(ConvertToMeasure(AcceptableThickness), Decs)
                                            ' A missing layer is created inside the current
                                            ' transaction before the polyline is assigned to it.
                                            If Not LT.Has(SourceLayerStr) Then
                                                Dim newLayer = New LayerTableRecord()
                                                newLayer.Name = SourceLayerStr
                                                LT.Add(newLayer)
                                                Trans.AddNewlyCreatedDBObject(newLayer, True)
                                            End If
                                            pline.Layer = SourceLayerStr

                                            ' The polyline runs from the straight edge's midpoint
                                            ' to the semicircle's centre, across the pocket
                                            ' opening.
                                            Origin = Center1
                                            Dest = Center

                                            tmp = Origin.Convert2d(CType(MyPlane, PlanarEntity))
                                            pline.AddVertexAt(pline.NumberOfVertices, tmp, 0, 0, 0)
                                            tmp = Dest.Convert2d(CType(MyPlane, PlanarEntity))
                                            pline.AddVertexAt(pline.NumberOfVertices, tmp, 0, 0, 0)
                                            pline.Closed = False
                                            ' The elevation and the sign of the thickness are
                                            ' chosen from TOORBOT, so that the extrusion of
                                            ' AcceptableThickness covers the panel from the chosen
                                            ' face.
                                            If TOORBOT Then
                                                Elevation = minPt.Z
                                                pline.Thickness = AcceptableThickness
                                                pline.Elevation = Elevation
                                            Else
                                                Elevation = maxPt.Z
                                                pline.Thickness = -AcceptableThickness
                                                pline.Elevation = Elevation
                                            End If

                                            ' The application name must be registered in the
                                            ' RegApp table before XData that uses it can be set on
                                            ' an entity.
                                            rgTbl = CType(Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead), RegAppTable)
                                            If Not rgTbl.Has(CalloutValXData) Then
                                                rgTbl.UpgradeOpen()
                                                rgRec = New RegAppTableRecord()
                                                rgRec.Name = CalloutValXData
                                                rgTbl.Add(rgRec)
                                                Trans.AddNewlyCreatedDBObject(rgRec, True)
                                            End If
                                            rb = New ResultBuffer(
                                                New TypedValue(typecode, CalloutValXData),
                                                New TypedValue(CalVal, "PD"))
                                            pline.XData = rb
                                            rb.Dispose()

                                            ' The polyline is added to the database and the
                                            ' transaction before it is reopened for write and
                                            ' transformed.
                                            BTR.AppendEntity(pline)
                                            Trans.AddNewlyCreatedDBObject(pline, True)
                                            pline = Trans.GetObject(pline.ObjectId, OpenMode.ForWrite)

                                            ' The caller's matrix is applied only after the
                                            ' polyline exists in the database, and the same object
                                            ' is then passed back through Features.
                                            pline.TransformBy(mat)
                                            Features.Add(pline)
                                        End If
                                    Next
                                Next
                            End If
                            ' The face loop ends once a face has exactly two semicircles and ten
                            ' lines, even when no cylindrical face was found; in that case the
                            ' method returns False without trying other faces.
                            FoundSolid = True
                        End If
                    End If
                End Using
                If FoundSolid Then Exit For
                faceIdx += 1
            Next
        End Using

CPSCont:
        ' Reached both from the face-count check and after the face loop, and returns whatever the
        ' scan decided.
        Return IsThisCornerPockectScrew
    End Function

    ''' <summary>
    ''' Only acts on solids with exactly 12 Brep faces. It looks for a flat face at topZ or botZ
    ''' whose single loop has _StartPointAppearance.SymElementCnt edges, all of them straight. For
    ''' that face it sets ChgStartPoint and writes the centre of the loop's bounds to
    ''' NewChgdStartPoint; otherwise both ByRef arguments are left as the caller passed them.
    ''' </summary>
    Private Sub CreateStartPoint(ByRef Features As Collection, ByVal solt As Solid3d,
             ByVal topZ As Double, ByVal botZ As Double, ByVal mat As Matrix3d, ByRef ChgStartPoint As Boolean, ByRef NewChgdStartPoint As Point3d)

        ' Flatness and the top or bottom Z match are both judged within this tolerance, scaled by
        ' Units.
        Dim GenTol As Double = 0.001 * Units
        Dim StartPointFound As Boolean = False
        Dim firstLoop As Autodesk.AutoCAD.BoundaryRepresentation.BoundaryLoop

        Dim brp As Autodesk.AutoCAD.BoundaryRepresentation.Brep = New Autodesk.AutoCAD.BoundaryRepresentation.Brep(solt)

        Using brp
            If brp.Faces.Count = 12 Then

                For Each BrepBottomFace As Autodesk.AutoCAD.BoundaryRepresentation.Face In brp.Faces
                    Using BrepBottomFace
                        Try
                            Dim BB As BoundBlock3d = BrepBottomFace.BoundBlock
                            Dim minPt As Point3d = BB.GetMinimumPoint
                            Dim maxPt As Point3d = BB.GetMaximumPoint

                            ' Faces with Z extent are skipped without stopping the search.
                            If Math.Abs(maxPt.Z - minPt.Z) < GenTol Then
                                ' A flat face with more than one loop ends the search below
                                ' without setting a start point.
                                If BrepBottomFace.Loops.Count = 1 Then
                                    firstLoop = BrepBottomFace.Loops(0)
                                    Using firstLoop
                                        Dim minPnt As Point3d
                                        Dim maxPnt As Point3d
                                        SupportFunctions.GetMinMaxOfLoop(firstLoop, minPnt, maxPnt)
                                        ' The loop must lie at the panel's top or bottom Z.
                                        If Math.Abs(topZ - maxPnt.Z) < GenTol Or Math.Abs(botZ - maxPnt.Z) < GenTol Then
                                            ' A qualifying face with a different edge count also
                                            ' ends the search, through the Else branch.
                                            If firstLoop.Edges.Count = _StartPointAppearance.SymElementCnt Then
                                                For Each brepEdge As Autodesk.AutoCAD.BoundaryRepresentation.Edge In firstLoop.Edges
                                                    Using geom As ExternalCurve3d = brepEdge.Curve
                                                        ' Any single curved edge marks the face as not
                                                        ' qualifying and ends the search without a new start
                                                        ' point.
                                                        If Not geom.IsLine And Not geom.IsLineSegment Then
                                                            StartPointFound = True
                                                        End If
                                                    End Using
                                                Next
                                                ' The new start point is the centre of the loop's
                                                ' bounding box at its top Z. A loop spanning (0,0)
                                                ' to (40,20) at Z 18 gives (20,10,18).
                                                If Not StartPointFound Then
                                                    ChgStartPoint = True
                                                    NewChgdStartPoint = New Point3d((minPnt.X + maxPnt.X) / 2, (minPnt.Y + maxPnt.Y) / 2, maxPnt.Z)

                                                    StartPointFound = True
                                                End If
                                            Else
                                                StartPointFound = True
                                            End If
                                        End If
                                    End Using
                                Else
                                    StartPointFound = True
                                End If
                            End If
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        End Try
                    End Using
                    ' The first flat face at topZ or botZ, whichever branch it took, ends the
                    ' search; flat faces at other heights, non-flat faces and faces that raised a
                    ' Brep exception are passed over.
                    If StartPointFound Then Exit For
                Next
            End If
        End Using

    End Sub
#End Region
End Class
