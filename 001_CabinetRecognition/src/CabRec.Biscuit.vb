Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry


Partial Public Class CabRec

#Region "Feature Recognition"

    ''' <summary>
    ''' Draws a biscuit marker only when the solid has exactly four faces and all three face kinds
    ''' are found: a flat face with one line and one or two arcs, a degree 1 by 2 face with two
    ''' lines and two arcs, and a degree 1 by 1 face with four lines. Otherwise nothing is drawn and
    ''' completed keeps its incoming value.
    ''' </summary>
    Private Sub CreateBiscuit(ByRef Features As Collection, CutPlaneLayerName As String, ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d, minPt As Point3d, solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)
        'this function will determine what kind of a shape there is and check on dimensions
        Dim SlotDepth As Double
        Dim LayerDepth As Double

        Dim TopHalfPieces As Integer = -1
        Dim BottomHalfPiece As Integer = -1
        Dim TopOfBottomHalfPiece As Integer = -1

        Dim solid3 As Solid3d
        Dim curCurve As NurbCurve3d
        Dim curDegree As Integer
        Dim curSurface As NurbSurface = Nothing
        Dim sldBrep As Brep
        Dim curFace As BoundaryRepresentation.Face
        Dim curLoop As BoundaryLoop
        Dim curEdge As Edge
        Dim curArc As Geometry.CircularArc3d = Nothing
        Dim testpt As New Point3d()
        Dim bulge As Double = 0

        'get number of decimals in units to code
        Dim mult As Double = 1
        Dim j As Integer = 1
        For j = 1 To Settings.Decs - 1
            mult = mult * 0.1
        Next

        solid3 = solt.Clone()

        ' These overwrite the passed-in topZ and botZ with the clone's own extents.
        topZ = solid3.GeometricExtents.MaxPoint.Z
        botZ = solid3.GeometricExtents.MinPoint.Z
        SlotDepth = Math.Abs(topZ - botZ)

        sldBrep = New Brep(solid3)

        'the bulge is the distance between sides divided by 4* tan(angle/4)

        Using sldBrep
            ' If the solid does not have four faces, every index stays -1 and the check below
            ' skips drawing.
            If sldBrep.Faces.Count = 4 Then 'there are 5 possible shapes, if 3 sides or one circle 
                'THere are 5 possible faces for each shape
                'can be up or down depending on z component of normal follow around number of curves in loop based
                'on top surface with no thickness determine if open, skip if not not there or 0 depth
                Dim curCurveIndex As Integer = 0
                ' itm counts faces in enumeration order, so the saved indices are valid only if
                ' sldBrep.Faces(index) returns faces in that same order.
                Dim itm As Integer = 0


                For Each curFace In sldBrep.Faces
                    Dim bounds As BoundBlock3d = curFace.BoundBlock
                    Dim minP As Point3d = bounds.GetMinimumPoint
                    Dim maxP As Point3d = bounds.GetMaximumPoint
                    'Is this face on the top of the block

                    Dim straightEdges As Integer = 0
                    Dim CircularEdges As Integer = 0
                    Using curFace
                        ' A face whose Z range is under 0.01 * Units counts as flat and
                        ' horizontal.
                        If Math.Abs(bounds.GetMaximumPoint.Z - bounds.GetMinimumPoint.Z) < (0.01 * Units) Then
                            If curFace.Loops.Count = 1 Then
                                curLoop = curFace.Loops(0)
                                ' A flat slot face is bounded by a chord line and one or two arcs,
                                ' so it has two or three edges.
                                If curLoop.Edges.Count = 2 Or curLoop.Edges.Count = 3 Then
                                    For Each curEdge In curLoop.Edges
                                        'determine if Line or arc, if line skip if arc go on
                                        curCurve = curEdge.GetCurveAsNurb
                                        Using curCurve
                                            curDegree = curCurve.Degree
                                        End Using
                                        ' Degree 1 counts as a line. Degree 2 counts as an arc
                                        ' only once IsCircularArc confirms it. Other degrees count
                                        ' as neither.
                                        If curDegree = 1 Then
                                            straightEdges = straightEdges + 1
                                        ElseIf curDegree = 2 Then
                                            Dim DCurve As ExternalCurve3d = curEdge.Curve
                                            Using DCurve
                                                DCurve = DCurve
                                                If DCurve.IsCircularArc = True Then
                                                    CircularEdges = CircularEdges + 1
                                                End If
                                            End Using
                                        End If
                                    Next
                                    'now we have all the info we need, decide what it is and put out report line.
                                    ''save the circular edge and associated line edges
                                    If straightEdges = 1 And (CircularEdges = 1 Or CircularEdges = 2) Then
                                        ' If several faces match, the last one wins.
                                        TopOfBottomHalfPiece = itm
                                    End If
                                End If
                            End If
                        Else
                            If curFace.Loops.Count = 1 Then
                                curSurface = curFace.GetSurfaceAsNurb
                                curLoop = curFace.Loops(0)
                                Using curSurface
                                    ' The degree 1 by 2 surface is the curved wall of the slot.
                                    If curSurface.DegreeInU = 1 And curSurface.DegreeInV = 2 Then
                                        '1 by 2 spline enclosed by 4 splines bottom half
                                        If curLoop.Edges.Count = 4 Then
                                            For Each curEdge In curLoop.Edges
                                                'determine if Line or arc, if line skip if arc go on
                                                curCurve = curEdge.GetCurveAsNurb
                                                Using curCurve
                                                    curDegree = curCurve.Degree
                                                End Using
                                                If curDegree = 1 Then
                                                    straightEdges = straightEdges + 1
                                                ElseIf curDegree = 2 Then
                                                    Dim DCurve As ExternalCurve3d = curEdge.Curve
                                                    Using DCurve
                                                        DCurve = DCurve
                                                        If DCurve.IsCircularArc = True Then
                                                            CircularEdges = CircularEdges + 1
                                                        End If
                                                    End Using
                                                End If
                                            Next
                                            'now we have all the info we need, decide what it is and put out report line.
                                            If straightEdges = 2 And CircularEdges = 2 Then
                                                BottomHalfPiece = itm
                                            End If
                                        End If
                                        '1 by 1 surface with corners as sides use for thru holes
                                    ElseIf curSurface.DegreeInU = 1 And curSurface.DegreeInV = 1 Then
                                        If curLoop.Edges.Count = 4 Then
                                            'now lets look at the edges
                                            For Each curEdge In curLoop.Edges
                                                'determine if Line or arc, if line skip if arc go on
                                                curCurve = curEdge.GetCurveAsNurb
                                                Using curCurve
                                                    curDegree = curCurve.Degree
                                                End Using
                                                If curDegree = 1 Then
                                                    straightEdges = straightEdges + 1
                                                ElseIf curDegree = 2 Then
                                                    Dim DCurve As ExternalCurve3d = curEdge.Curve
                                                    Using DCurve
                                                        DCurve = DCurve
                                                        If DCurve.IsCircularArc = True Then
                                                            CircularEdges = CircularEdges + 1
                                                        End If
                                                    End Using
                                                End If
                                            Next
                                            'now we have all the info we need, decide what it is and put out report line.
                                            If straightEdges = 4 Then
                                                TopHalfPieces = itm
                                            End If
                                        End If
                                    End If
                                End Using
                            End If
                        End If
                    End Using
                    itm = itm + 1
                Next
            End If

            'if this is a biscut hole then we really dont care about anyother results and we can put the line down now.
            If TopOfBottomHalfPiece <> -1 And TopHalfPieces <> -1 And BottomHalfPiece <> -1 Then
                ' The bottom-half face is reopened by the index saved during the scan.
                curFace = sldBrep.Faces(BottomHalfPiece)

                'If there is no top value to get top Z get it...
                Using curFace
                    curLoop = curFace.Loops(0)
                    For Each curEdge In curLoop.Edges
                        'determine if Line or arc, if line skip if arc go on
                        curCurve = curEdge.GetCurveAsNurb
                        Using curCurve
                            curDegree = curCurve.Degree
                        End Using
                        If curDegree = 2 Then
                            ' This is the depth written into the layer name. When both Z values
                            ' have the same sign it equals SlotDepth; for example topZ 19 and botZ
                            ' 12 give 7.
                            LayerDepth = Math.Abs(topZ - botZ)

                            testpt = New Point3d(testpt.X, testpt.Y, topZ)
                            Dim NormVector As New Geometry.Vector3d(0, 0, 1)
                            Dim plane3 As New Geometry.Plane(testpt, NormVector)

                            Dim SCurve As Curve3d = curEdge.Curve
                            Using SCurve
                                Dim CurveArc As ExternalCurve3d = curEdge.Curve
                                If CurveArc.IsCircularArc Then
                                    curArc = CurveArc.NativeCurve
                                    ' Only X and Y of the three sample points are passed on, so
                                    ' the bulge comes from the arc's projection onto the XY plane.
                                    Dim curArcSamplePoints As PointOnCurve3d() = curArc.GetSamplePoints(3)
                                    Dim ptscoord(2) As Double
                                    Dim pt1coord(2) As Double
                                    Dim pt2coord(2) As Double
                                    ptscoord(0) = curArcSamplePoints(0).GetPoint.X
                                    ptscoord(1) = curArcSamplePoints(0).GetPoint.Y
                                    pt1coord(0) = curArcSamplePoints(1).GetPoint.X
                                    pt1coord(1) = curArcSamplePoints(1).GetPoint.Y
                                    pt2coord(0) = curArcSamplePoints(2).GetPoint.X
                                    pt2coord(1) = curArcSamplePoints(2).GetPoint.Y
                                    bulge = SupportFunctions.Bulge3pts(ptscoord, pt1coord, pt2coord)
                                    ' Only the first circular edge of the bottom face is used,
                                    ' even though that face has two.
                                    Exit For
                                End If
                            End Using
                        End If
                    Next
                    'Get parameters and make a slot open polyline at top with bulge as required.
                    If bulge <> 0.0 Then
                        Dim CordLengthInUnits As Double
                        Dim curPolyline As Polyline

                        ' The chord is the straight distance between the arc's endpoints.
                        CordLengthInUnits = curArc.StartPoint.DistanceTo(curArc.EndPoint)

                        curPolyline = New Polyline()
                        curPolyline.AddVertexAt(0, New Point2d(curArc.StartPoint.X, curArc.StartPoint.Y), bulge, 0, 0)
                        curPolyline.AddVertexAt(1, New Point2d(curArc.EndPoint.X, curArc.EndPoint.Y), 0, 0, 0)
                        ' ReverseCurve swaps the vertex order and flips the bulge sign, so every
                        ' marker ends up drawn counterclockwise with a positive bulge.
                        If (bulge < 0) Then
                            curPolyline.ReverseCurve()
                        End If
                        Dim newlayername As String = ""
                        If (Settings.HMIApplication = True) Then
                            ' This fixed name replaces the dimension-encoded name. The dimensions
                            ' still go into the marker's geometry.
                            newlayername = "HMIBISCUIT_GROOVE"
                            HasBiscuitFeature = True
                        Else
                            ' With Decs = 2 and converted values of 25, 50 and 6, this gives
                            ' "Biscuit" & CutPlaneLayerName & "_R25.00_50.00_6.00". The name
                            ' encodes radius, chord and depth.
                            newlayername = "Biscuit" _
                            & CutPlaneLayerName _
                            & "_R" _
                            & FormatNumber(SupportFunctions.ConvertToMeasure(curArc.Radius), Settings.Decs) _
                            & "_" _
                            & FormatNumber(SupportFunctions.ConvertToMeasure(CordLengthInUnits), Settings.Decs) _
                            & "_" _
                            & FormatNumber(SupportFunctions.ConvertToMeasure(LayerDepth), Settings.Decs)
                        End If
                        ' The layer is created only once per name. LT must already be open for
                        ' write in Trans, or Add fails.
                        If LT.Has(newlayername) = False Then
                            Dim ltr As New LayerTableRecord()
                            ltr.Name = newlayername           'name new layer 
                            LT.Add(ltr)
                            Trans.AddNewlyCreatedDBObject(ltr, True)
                        End If

                        ' The layer exists by now, so this assignment resolves to it.
                        curPolyline.Layer = newlayername
                        curPolyline.Elevation = topZ
                        ' A negative thickness extrudes the marker downward from topZ over the
                        ' full height of the clone.
                        curPolyline.Thickness = -SlotDepth
                        BTR.AppendEntity(curPolyline)
                        Trans.AddNewlyCreatedDBObject(curPolyline, True)
                        ' The entity is appended and transformed from the solid's working frame by
                        ' mat only after it has been added to Trans.
                        curPolyline = Trans.GetObject(curPolyline.ObjectId, OpenMode.ForWrite)

                        'Move pline 
                        curPolyline.TransformBy(mat)
                        'Add 
                        Features.Add(curPolyline)
                        ' completed becomes True only here, after the marker is added to Features.
                        completed = True

                    End If

                    ' The clone is disposed here, inside the matched branch, before leaving.
                    solid3.Dispose()

                    Exit Sub
                End Using
            End If

        End Using

        solid3.Dispose()

    End Sub

#End Region

End Class
