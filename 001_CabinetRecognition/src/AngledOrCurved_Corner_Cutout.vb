' Recognises a corner cutout tool solid and replaces it with a thickened 2D profile on a layer
' that records the cutout kind and its depth. Execute unpacks the FeatureContext into
' CreateAngledOrCurvedCornerCutout, and CanExecute must hold first: the feature is not yet
' completed, no cut-plane layer is set, and the top and bottom Z match the solid's maximum and
' minimum Z. The solid's five-face boundary representation is searched for a triangular top face.
' A circular edge becomes an arc profile named by its length. Otherwise, the straight edge
' opposite the right angle becomes a line profile, and FindAngledFeatureSide compares it with the
' part outline in `_acad.Features(1)` to choose a side label and a direction.
Imports System.Diagnostics.Eventing.Reader
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

<AlgorithmCode("HMI")>
Public Class AngledOrCurved_Corner_Cutout
    Implements IFeatureAlgorithm

    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Scale factor applied to every tolerance and reference length below, so the checks work in
    ''' the drawing's units.
    ''' </summary>
    Private ReadOnly Units As Double


    Public Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Angled Or Curved Corner Cutout"
        End Get
    End Property

    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        CreateAngledOrCurvedCornerCutout(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.SolExtents, ctx.Mat, ctx.Completed)
    End Sub

    ''' <summary>
    ''' The two Z checks require the solid to run from the part's top face to its bottom face,
    ''' within 0.001 × Units.
    ''' </summary>
    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        Return (Not ctx.Completed AndAlso
                ctx.CutPlaneLayerName = "" AndAlso
                Math.Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units AndAlso
                Math.Abs(ctx.BotZ - ctx.MinPt.Z) < 0.001 * Units) ' check that the solid cuts from outside to the inside
    End Function


    Private Sub CreateAngledOrCurvedCornerCutout(ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d,
                                                 ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByRef completed As Boolean)
        Dim perpenFaces As Boolean
        Dim zdiff As Double

        Dim tinyZ As Double


        Dim Layername As String = ""

        Dim LeadEdgeLength As Double
        'These are round corners
        Dim RadiusEdgeLength As Double
        Dim FullRadiusEdgeLength As Double

        ' Reference arc lengths, in units before scaling; a curved edge is accepted only if its
        ' length is within 0.01 × Units of one of them.
        LeadEdgeLength = 3.839 * Units
        'These are round corners
        RadiusEdgeLength = 3.997 * Units
        FullRadiusEdgeLength = 9.385 * Units


        Dim reversePoly As Boolean = False

        zdiff = Math.Abs(topZ - botZ)

        ' Marks the solid as full-depth when the topZ–botZ gap equals the solid's own Z extent
        ' within tolerance; no output is made otherwise.
        If Math.Abs(Math.Abs(zdiff) - Math.Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)) < 0.001 * Units Then
            perpenFaces = True
        End If

        ' Yields 10^-(Decs-1); for example, Decs = 4 gives 0.1 × 0.1 × 0.1 = 0.001. If Decs is 1
        ' or less, the loop does not run and tinyZ stays 1.
        tinyZ = 1
        For i As Integer = 1 To Settings.Decs - 1
            tinyZ = tinyZ * 0.1
        Next
        If perpenFaces Then ' the solid is a simple cube
            Using brep As New Brep(solt)
                Dim foundAngledFace As Boolean = False
                Dim foundFace As Boolean = False
                Dim i As Integer = 0
                Dim firstLoop As BoundaryLoop = Nothing
                Dim ns As Polyline = Nothing
                Dim angledEdge As Edge
                ' Only a five-face solid is examined. The wanted face is flat in Z and lies at the
                ' solid's top Z, and its single loop has three edges, forming a triangle whose
                ' loop is kept in firstLoop.
                If brep.Faces.Count = 5 Then
                    'Search the 5 inside faces to find the ANGLED Face and create an edge for the ends
                    For Each face As Face In brep.Faces
                        Using face
                            Try
                                Dim bd = face.BoundBlock
                                If Math.Abs(bd.GetMaximumPoint().Z - bd.GetMinimumPoint().Z) < tinyZ Then
                                    If Math.Abs(bd.GetMaximumPoint().Z - solextents.MaxPoint.Z) < tinyZ Then
                                        If face.Loops.Count = 1 Then
                                            firstLoop = face.Loops(0)
                                            If firstLoop.Edges.Count = 3 Then
                                                foundAngledFace = True
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            Catch ex As Exception

                            End Try
                        End Using
                        If foundFace Then Exit For
                        i += 1
                    Next
                End If

                If foundAngledFace Then

                    angledEdge = firstLoop.Edges(0)
                    Dim otherEdge = firstLoop.Edges(1)
                    Dim otherEdge2 = firstLoop.Edges(2)

                    Dim ang12, ang13, ang23 As Double
                    Dim samplePoints As PointOnCurve3d()
                    Dim LPtArr As Double() = New Double(2) {}
                    Dim arcPtArr As Double() = New Double(2) {}
                    Dim RPtArr As Double() = New Double(2) {}
                    Dim bulge As Double
                    Dim eCurve As ExternalCurve3d
                    Dim Is_Arc As Boolean = False

                    Dim edgeLength As Double
                    Dim cArc As CircularArc3d = Nothing
                    ' The three edges are tested in order, and the first circular arc found is
                    ' used. Its length is measured between the parameters of its start and end
                    ' points, with tolerance 0.0001 × Units.
                    eCurve = CType(angledEdge.Curve, ExternalCurve3d)
                    If eCurve.IsCircularArc Then
                        Is_Arc = True
                        edgeLength = eCurve.GetLength(eCurve.GetParameterOf(eCurve.StartPoint), eCurve.GetParameterOf(eCurve.EndPoint), 0.0001 * Units)
                        cArc = CType(eCurve.NativeCurve, CircularArc3d)
                    Else
                        eCurve = CType(otherEdge.Curve, ExternalCurve3d)
                        If eCurve.IsCircularArc Then
                            Is_Arc = True
                            edgeLength = eCurve.GetLength(eCurve.GetParameterOf(eCurve.StartPoint), eCurve.GetParameterOf(eCurve.EndPoint), 0.0001 * Units)
                            cArc = CType(eCurve.NativeCurve, CircularArc3d)
                        Else
                            eCurve = CType(otherEdge2.Curve, ExternalCurve3d)
                            If eCurve.IsCircularArc Then
                                Is_Arc = True
                                edgeLength = eCurve.GetLength(eCurve.GetParameterOf(eCurve.StartPoint), eCurve.GetParameterOf(eCurve.EndPoint), 0.0001 * Units)
                                cArc = CType(eCurve.NativeCurve, CircularArc3d)
                            End If
                        End If
                    End If

                    If Is_Arc Then

                        ' Start, middle and end points of the arc supply the X/Y triples from
                        ' which the polyline bulge is computed; the Z slots stay zero.
                        samplePoints = cArc.GetSamplePoints(3)
                        LPtArr(0) = samplePoints(0).GetPoint().X
                        LPtArr(1) = samplePoints(0).GetPoint().Y
                        arcPtArr(0) = samplePoints(1).GetPoint().X
                        arcPtArr(1) = samplePoints(1).GetPoint().Y
                        RPtArr(0) = samplePoints(2).GetPoint().X
                        RPtArr(1) = samplePoints(2).GetPoint().Y
                        bulge = SupportFunctions.Bulge3pts(LPtArr, arcPtArr, RPtArr)

                        Dim layerCode As String = ""
                        ' Worked example with Units = 1: an edge length of 3.995 differs from
                        ' 3.997 by 0.002, below 0.01, so the second code is chosen. A length
                        ' matching none of the three references leaves the sub without adding an
                        ' entity or setting completed.
                        If Math.Abs(edgeLength - LeadEdgeLength) < 0.01 * Units Then
                            layerCode = "424260"
                        ElseIf Math.Abs(edgeLength - RadiusEdgeLength) < 0.01 * Units Then
                            layerCode = "SB6F93"
                        ElseIf Math.Abs(edgeLength - FullRadiusEdgeLength) < 0.01 * Units Then
                            layerCode = "1B0KH5"
                        End If

                        If layerCode = "" Then
                            Exit Sub
                        End If

                        ' The layer name joins the prefix, the length code and the depth (zdiff
                        ' after ConvertToMeasure), formatted to Settings.Decs decimals.
                        Layername = "HMICurvedCutout_" & layerCode & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(zdiff), Settings.Decs)
                        ns = New Polyline()
                        ' A two-vertex polyline from the arc start to its end, with the bulge on
                        ' the first vertex, reproduces the arc. Reversing a negative-bulge
                        ' polyline swaps its ends and negates the bulge, so the stored arc always
                        ' runs with a positive bulge.
                        ns.AddVertexAt(0, New Point2d(cArc.StartPoint.X, cArc.StartPoint.Y), bulge, 0, 0)
                        ns.AddVertexAt(1, New Point2d(cArc.EndPoint.X, cArc.EndPoint.Y), 0, 0, 0)
                        If bulge < 0 Then
                            ns.ReverseCurve()
                        End If

                    Else 'look for other two edges to calculate the angle to determine if it is the angled edge
                        ' Angles are folded into the range 0 to π by subtracting π when needed.
                        ' The pair of edges near π/2 are the legs of the right angle, and the
                        ' remaining edge is the angled cut. For example, if ang12 ≈ π/2, then
                        ' otherEdge2 becomes the profile.
                        ang12 = SupportFunctions.GetAngleBetweenEdges(angledEdge, otherEdge)
                        ang13 = SupportFunctions.GetAngleBetweenEdges(angledEdge, otherEdge2)
                        ang23 = SupportFunctions.GetAngleBetweenEdges(otherEdge, otherEdge2)
                        If ang12 > Math.PI Then
                            ang12 -= Math.PI
                        End If
                        If ang13 > Math.PI Then
                            ang13 -= Math.PI
                        End If
                        If ang23 > Math.PI Then
                            ang23 -= Math.PI
                        End If
                        If Math.Abs(ang12 - Math.PI / 2) < 0.01 * Units Then
                            ns = New Polyline()
                            ns.AddVertexAt(0, New Point2d(otherEdge2.Vertex1.Point.X, otherEdge2.Vertex1.Point.Y), 0, 0, 0)
                            ns.AddVertexAt(1, New Point2d(otherEdge2.Vertex2.Point.X, otherEdge2.Vertex2.Point.Y), 0, 0, 0)
                        ElseIf Math.Abs(ang13 - Math.PI / 2) < 0.01 * Units Then
                            ns = New Polyline()
                            ns.AddVertexAt(0, New Point2d(otherEdge.Vertex1.Point.X, otherEdge.Vertex1.Point.Y), 0, 0, 0)
                            ns.AddVertexAt(1, New Point2d(otherEdge.Vertex2.Point.X, otherEdge.Vertex2.Point.Y), 0, 0, 0)
                        ElseIf Math.Abs(ang23 - Math.PI / 2) < 0.01 * Units Then
                            ns = New Polyline()
                            ns.AddVertexAt(0, New Point2d(angledEdge.Vertex1.Point.X, angledEdge.Vertex1.Point.Y), 0, 0, 0)
                            ns.AddVertexAt(1, New Point2d(angledEdge.Vertex2.Point.X, angledEdge.Vertex2.Point.Y), 0, 0, 0)
                        End If
                        Dim newEnt As Polyline
                        ' The clone of the part outline is moved by the inverse matrix into the
                        ' same local frame as ns, so their 2D vertices can be compared; the clone
                        ' is disposed straight after.
                        newEnt = CType(_acad.Features(1).Clone, Polyline)
                        newEnt.TransformBy(mat.Inverse)
                        Dim sideString As String = FindAngledFeatureSide(newEnt, ns, reversePoly)
                        newEnt.Dispose()
                        If reversePoly Then
                            ns.ReverseCurve()
                        End If
                        Layername = "HMIAngledCutout" & sideString & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(zdiff), Settings.Decs)
                    End If

                    ' A negative thickness extends the profile opposite its normal by the cut
                    ' depth. The matrix then returns it to the solid's original placement before
                    ' it is added and the feature is flagged as completed.
                    ns.Thickness = -zdiff
                    ns.TransformBy(mat)
                    _acad.AddEntity(ns, Layername, False)
                    completed = True
                End If
            End Using

        End If


    End Sub
    ''' <summary>
    ''' Finds the outline vertex nearest to either end of pline, labels the cut by the outline edges
    ''' at that corner, and reports through Reverse whether pline's end (index 1) was the nearer
    ''' one. An empty string is returned for a non-Polyline entity, an outline without four
    ''' vertices, or a corner whose edges are neither vertical nor horizontal.
    ''' </summary>
    Private Function FindAngledFeatureSide(ByVal entc As Entity, ByVal pline As Polyline, ByRef Reverse As Boolean) As String

        ' Starting value for the nearest-distance search; if every distance exceeds it, minIndex
        ' and closestPtIndex both stay 0.
        Dim minDistance As Double = 9999.99
        Dim minIndex As Int32
        Dim ptIndex As Int32
        Dim closestPtIndex As Int32
        Dim node As Point2d
        Dim npt As Point2d

        Dim cutSide As String

        Dim listAnc As List(Of Point2d) = New List(Of Point2d)
        Dim listp As List(Of Point2d) = New List(Of Point2d)
        Dim rPl As Polyline

        cutSide = ""

        If entc.GetType().Name.ToUpper() = "POLYLINE" Then
            rPl = CType(entc, Polyline)

            For ptIndex = 0 To pline.NumberOfVertices - 1
                node = pline.GetPoint2dAt(ptIndex)

                For i As Integer = 0 To rPl.NumberOfVertices - 1
                    npt = rPl.GetPoint2dAt(i)

                    If npt.GetDistanceTo(node) < minDistance Then
                        minDistance = npt.GetDistanceTo(node)
                        minIndex = i
                        closestPtIndex = ptIndex
                    End If
                Next
            Next

            ' When pline's second vertex is nearest the corner, the caller reverses ns so that it
            ' starts at the corner end.
            If closestPtIndex = 1 Then Reverse = True

            ' Collects the two outline edges that meet at corner minIndex, wrapping at both ends.
            ' For example, minIndex = 0 gives listp = (v0, v3) and listAnc = (v0, v1), while
            ' minIndex = 3 gives (v3, v2) and (v3, v0).
            If rPl.NumberOfVertices = 4 Then
                If minIndex = 0 Then
                    listp.Add(rPl.GetPoint2dAt(minIndex))
                    listp.Add(rPl.GetPoint2dAt(3))


                    listAnc.Add(rPl.GetPoint2dAt(minIndex))
                    listAnc.Add(rPl.GetPoint2dAt(minIndex + 1))
                ElseIf minIndex = 3 Then
                    listp.Add(rPl.GetPoint2dAt(minIndex))
                    listp.Add(rPl.GetPoint2dAt(minIndex - 1))

                    listAnc.Add(rPl.GetPoint2dAt(minIndex))
                    listAnc.Add(rPl.GetPoint2dAt(0))
                Else
                    listp.Add(rPl.GetPoint2dAt(minIndex))
                    listp.Add(rPl.GetPoint2dAt(minIndex - 1))

                    listAnc.Add(rPl.GetPoint2dAt(minIndex))
                    listAnc.Add(rPl.GetPoint2dAt(minIndex + 1))
                End If


                ' After the swap, listp holds the shorter corner edge and listAnc the longer one,
                ' each starting at the corner.
                If listp(0).GetDistanceTo(listp(1)) > listAnc(0).GetDistanceTo(listAnc(1)) Then
                    Dim temp As List(Of Point2d)
                    temp = listp
                    listp = listAnc
                    listAnc = temp
                End If

                ' When the short edge is vertical (X difference below an absolute 0.001), the
                ' label depends on whether the long edge's far end lies left of the corner.
                ' Example: corner (0,0), short edge to (0,5), long edge to (10,0); since 10 is not
                ' below 0, the result is "Left".
                If Math.Abs(listp(0).X - listp(1).X) < 0.001 Then
                    If listAnc(1).Y < listp(1).Y Then
                        If listAnc(1).X < listp(1).X Then
                            cutSide = "Right"
                        Else
                            cutSide = "Left"
                        End If
                    ElseIf listAnc(1).X < listp(1).X Then
                        cutSide = "Right"
                    Else
                        cutSide = "Left"
                    End If
                ElseIf Math.Abs(listAnc(0).Y - listp(1).Y) < 0.001 Then
                    If listAnc(1).X < listp(1).X Then
                        If listAnc(1).Y < listp(1).Y Then
                            cutSide = "Top"
                        Else
                            cutSide = "Bottom"
                        End If
                    ElseIf listAnc(1).Y < listp(1).Y Then
                        cutSide = "Top"
                    Else
                        cutSide = "Bottom"
                    End If
                End If


            End If


        End If


        ' An empty result leaves the caller's layer name without a side label.
        Return cutSide


    End Function

End Class
