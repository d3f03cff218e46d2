' Recognises a solid as the 1BGMVM slot and adds an extruded cut-out profile for it to the
' drawing. CanExecute admits only a face pair that spans the solid's full height. Execute passes
' the context into Create1BGMVMFeature, which checks four things in order: the solid's XY size, a
' count of 8 B-rep faces, a flat top face at topZ, and that face's six-edge loop of 4 lines and 2
' circular arcs. It then turns that loop into a polyline, extends it and gives it a negative
' thickness. It transforms the polyline and adds it under a name chosen by CustomOutsideShape.
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports System.Transactions
Imports Autodesk.AutoCAD.Runtime


''' <summary>
''' Feature 1BGMVM - Precise Slot, cold stamped
''' </summary>
<AlgorithmCode("ZALVEBEX")>
Public Class _1BGMVM : Implements IFeatureAlgorithm

    ''' <summary>
    ''' Only used at the very end, to add the finished profile to the drawing.
    ''' </summary>
    Private ReadOnly _acad As AutoCADContext

    ''' <summary>
    ''' Units is copied once here, and both target sizes and the CanExecute tolerance are scaled by
    ''' it.
    ''' </summary>
    Public Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub

    Private ReadOnly Units As Double

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "1BGMVM"
        End Get
    End Property

    ''' <summary>
    ''' Execute does not call CanExecute itself. Success comes back only through the ByRef completed
    ''' argument.
    ''' </summary>
    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        Create1BGMVMFeature(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.SolExtents, ctx.Mat, ctx.Completed, ctx.CustomOutsideShape)
    End Sub

    ''' <summary>
    ''' True only when the feature is not yet completed, there is no cut-plane layer, and TopZ/BotZ
    ''' match the solid's max/min Z within 0.001*Units. With Units 1 and MaxPt.Z 18, a TopZ of
    ''' 18.0005 passes and 18.002 fails.
    ''' </summary>
    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        If Not ctx.Completed AndAlso ctx.CutPlaneLayerName = "" Then
            If Math.Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units Then
                If Math.Abs(ctx.BotZ - ctx.MinPt.Z) < 0.001 * Units Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' The size check uses solt's own extents, while the boundary-edge test uses the solextents
    ''' argument.
    ''' </summary>
    Private Sub Create1BGMVMFeature(ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByRef completed As Boolean, CustomOutsideShape As Boolean)
        ' Feature variables
        Dim FeaR3, FeaL3, FeaR2, FeaL, FeaR As Double
        Dim edgepnt3d As New Point3d()
        Dim edgepnt3dmin As New Point3d()
        Dim edgeNurb As NurbCurve3d
        Dim Degree As Integer
        Dim faceLoop As BoundaryLoop
        Dim RightSolution As Boolean
        Dim FacePairDistance As Double
        Dim e As Edge
        Dim F As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim TopFace As Boolean
        Dim solidBrep As Brep
        Dim LoopIndex As Integer
        Dim faceIndex As Integer
        Dim bl As BoundaryLoop
        Dim SurfaceFace As NurbSurface = Nothing
        Dim I As Integer
        Dim blindmilling As Entity = Nothing
        Dim ClosedLoopIsFound As Boolean
        Dim inter As Plane = Nothing
        Dim tmppnt As New Point3d()
        Dim norm As Vector3d
        Dim arcpolylinecount As Integer
        Dim lineedgescount As Integer
        Dim cutoutprofile As Polyline
        Dim Depth As Double
        Dim CurveCollection As Collection

        ' Feature block name
        Dim FeaName As String = ""
        Dim boundaryEdgeFound As Boolean = False
        Dim CutOutProfile5 As String = "1BH9KR"
        Dim CutOutProfile18 As String = "1BGMVM"

        RightSolution = False

        '########### Cut out

        ' Start editing
        FeaR3 = 12.98 * Units
        ' FeaR2 becomes 10^-(Decs-1), so Decs 3 gives 0.01. With Decs 1 or less, the loop never
        ' runs and the tolerance stays 1.
        FeaL3 = 4.49 * Units
        FeaR2 = 1
        For I = 1 To Settings.Decs - 1
            FeaR2 = FeaR2 * 0.1
        Next

        ' Reset before any test, so every early exit reports failure.
        completed = False

        Dim solext As Extents3d
        solext = solt.GeometricExtents
        ' FeaR is the solid's X span and FeaL its Y span.
        FeaR = Math.Abs(solext.MaxPoint.X - solext.MinPoint.X)
        FeaL = Math.Abs(solext.MaxPoint.Y - solext.MinPoint.Y)


        ' Either orientation is accepted. Once Y matches 12.98 the else branch is skipped, so X
        ' must then be 4.49. With Units 1 and Decs 3, spans of 4.495 by 12.975 pass.
        If Math.Abs(FeaL - FeaR3) < FeaR2 Then
            If Math.Abs(FeaR - FeaL3) < FeaR2 Then
                RightSolution = True
            End If
        Else
            If Math.Abs(FeaR - FeaR3) < FeaR2 Then
                If Math.Abs(FeaL - FeaL3) < FeaR2 Then
                    RightSolution = True
                End If
            End If
        End If

        FacePairDistance = Math.Abs(topZ - botZ)

        If RightSolution Then
            ' Get the BREP of the solid
            solidBrep = New Brep(solt)
            ' The Using disposes the Brep on every path, including the Return in the Catch below.
            Using solidBrep
                ' Solution flag
                TopFace = False
                ' Verify that the number of faces is 8
                If (solidBrep.Faces.Count = 8) Then
                    ' LoopIndex counts the faces visited, so faceIndex can fetch the same face
                    ' again later through Faces(faceIndex).
                    ClosedLoopIsFound = False
                    LoopIndex = 0
                    For Each F In solidBrep.Faces
                        Using F
                            ' Only faces with a single loop and a surface of degree 1 in both U
                            ' and V are examined further.
                            If (F.Loops.Count = 1) Then
                                SurfaceFace = F.GetSurfaceAsNurb
                                Using SurfaceFace
                                    ' Check Surface degree
                                    If SurfaceFace.DegreeInU = 1 And _
                                       SurfaceFace.DegreeInV = 1 Then
                                        ' Both the min and the max loop Z must lie within FeaR2 of
                                        ' topZ, which places the whole face on the top plane.
                                        faceLoop = F.Loops(0)
                                        Using faceLoop
                                            ' Check the Loop type
                                            If faceLoop.LoopType = LoopType.LoopExterior Then
                                                ' Store the surface MIN and MAX point
                                                SupportFunctions.GetMinMaxOfLoop(faceLoop, edgepnt3d, edgepnt3dmin)
                                                ' Check that all the points Z is similar to the MAX point Z (There is only 1 surface)
                                                If Math.Abs(edgepnt3d.Z - topZ) < FeaR2 And _
                                                   Math.Abs(edgepnt3dmin.Z - topZ) < FeaR2 Then
                                                    ' Verify the number of edges
                                                    If faceLoop.Edges.Count = 6 Then
                                                        ' The counters reset for each candidate.
                                                        ' boundaryEdgeFound does not need a reset, because
                                                        ' the scan stops after the first face with 6 edges.
                                                        lineedgescount = 0
                                                        arcpolylinecount = 0
                                                        ' Iterate through all the Edges of the loop
                                                        For Each e In faceLoop.Edges
                                                            Using e
                                                                ' Check the degree of every edge
                                                                edgeNurb = e.GetCurveAsNurb
                                                                Using edgeNurb
                                                                    ' Degree 1 counts as a line. Degree 2 counts only if
                                                                    ' the edge is a circular arc. Any other degree adds
                                                                    ' to neither count, so the totals check fails.
                                                                    Degree = CType(edgeNurb, SplineEntity3d).Degree()
                                                                    If Degree = 1 Then
                                                                        lineedgescount += 1
                                                                        ' A line is a boundary edge when both of its
                                                                        ' vertices lie on the same side of solextents (min
                                                                        ' Y, max X, max Y or min X) within FeaR2. Other
                                                                        ' lines are still counted but do not set the flag.
                                                                        If (Math.Abs(e.Vertex1.Point.Y - solextents.MinPoint.Y) < FeaR2 And _
                                                                            Math.Abs(e.Vertex2.Point.Y - solextents.MinPoint.Y) < FeaR2) Or _
                                                                           (Math.Abs(e.Vertex1.Point.X - solextents.MaxPoint.X) < FeaR2 And _
                                                                            Math.Abs(e.Vertex2.Point.X - solextents.MaxPoint.X) < FeaR2) Or _
                                                                           (Math.Abs(e.Vertex1.Point.Y - solextents.MaxPoint.Y) < FeaR2 And _
                                                                            Math.Abs(e.Vertex2.Point.Y - solextents.MaxPoint.Y) < FeaR2) Or _
                                                                           (Math.Abs(e.Vertex1.Point.X - solextents.MinPoint.X) < FeaR2 And _
                                                                            Math.Abs(e.Vertex2.Point.X - solextents.MinPoint.X) < FeaR2) Then
                                                                        Else
                                                                            Continue For
                                                                        End If

                                                                        boundaryEdgeFound = True

                                                                        Continue For
                                                                    ElseIf Degree = 2 Then
                                                                        ' if the edge corresponds to a circle
                                                                        Using CurveSoli As ExternalCurve3d = CType(e.Curve(), ExternalCurve3d)
                                                                            ' A degree-2 edge that is not a circular arc is
                                                                            ' skipped without being counted.
                                                                            If CurveSoli.IsCircularArc = True Then
                                                                                Using CirSol3d As CircularArc3d = CType(CurveSoli.NativeCurve(), CircularArc3d)
                                                                                    arcpolylinecount += 1
                                                                                    Continue For
                                                                                End Using
                                                                            End If
                                                                        End Using
                                                                        Continue For
                                                                    End If
                                                                End Using
                                                            End Using
                                                        Next

                                                        ' With exactly 6 edges, 4 lines plus 2 arcs means
                                                        ' every edge was classified. A boundary line is not
                                                        ' needed when CustomOutsideShape is set.
                                                        If lineedgescount = 4 And arcpolylinecount = 2 And (boundaryEdgeFound Or CustomOutsideShape) Then
                                                            ' Solution found
                                                            TopFace = True
                                                            faceIndex = LoopIndex
                                                        End If

                                                        ' Exit the loop and procced to create the blind
                                                        ClosedLoopIsFound = True
                                                    End If
                                                End If
                                            End If
                                        End Using
                                    End If
                                End Using
                            End If
                        End Using
                        ' The first face that passes the top-plane and 6-edge tests ends the scan
                        ' whether or not it was accepted, so later faces are never tried.
                        If ClosedLoopIsFound = True Then Exit For
                        ' Skipped on exit, so LoopIndex still holds the index of the accepted
                        ' face.
                        LoopIndex += 1
                    Next

                End If

                ' If everything is right to build blind
                If TopFace = True Then
                    ' Get the TOP Face and its edges
                    F = solidBrep.Faces(faceIndex)
                    ' F is disposed when this block ends, even on the Catch's Return.
                    Using F
                        bl = F.Loops(0)
                        ' For example, topZ 18 and botZ 0 give a Depth of 18.
                        Depth = Math.Abs(topZ - botZ)

                        ' tmppnt starts at the origin, so the plane passes through (0,0,topZ) with
                        ' a +Z normal.
                        tmppnt = New Point3d(tmppnt.X, tmppnt.Y, topZ)
                        norm = New Vector3d(0, 0, 1)
                        inter = New Plane(tmppnt, norm)

                        ' The collection holds clones, so the originals can be disposed by the
                        ' Using blocks while the entries stay valid.
                        CurveCollection = New Microsoft.VisualBasic.Collection

                        ' A boundary-representation exception abandons the feature. The plane and
                        ' the curves gathered so far are disposed and nothing is converted.
                        Try
                            For Each e In bl.Edges
                                ' Make sure that {e} is the Edge to be using a cast from the BrepEdgeEnumerator
                                ' otherwise the "Using" will fail
                                Using e
                                    Using curve As Curve3d = e.Curve
                                        ' Avoid the empty Edges of the Closed Curve;
                                        ' i mean, the begining and the end of every element of the curve should connect
                                        ' when you ask for an Edge you get the element of the Curve not the element and
                                        ' the connexion between the element and the next, so some Edges
                                        ' in Polyline3d could be degenerate some how after "virtual" Edge()
                                        ' method, to fix this I use the IsDegenerate method.
                                        If Not IsNothing(curve) Then
                                            ' Degenerate edge curves are left out so the loop
                                            ' conversion sees only real segments.
                                            If Not curve.IsDegenerate(curve) Then
                                                CurveCollection.Add(DirectCast(curve, Entity3d).Clone)
                                            End If
                                        End If
                                    End Using

                                End Using
                            Next
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            ' Returning here leaves completed False and adds nothing to the
                            ' drawing.
                            inter.Dispose()
                            For Each curve As Curve3d In CurveCollection
                                curve.Dispose()
                            Next
                            Return
                        End Try
                        ' The clones and the plane are needed only for this conversion and are
                        ' disposed right after it.
                        blindmilling = SupportFunctions.ConvertLoopToEntity(CurveCollection, inter, False)
                        inter.Dispose()
                        For Each curve As Curve3d In CurveCollection
                            curve.Dispose()
                        Next

                        ' Generate output block name
                        If CustomOutsideShape Then
                            ' With Decs 2 and a converted depth of 2, this gives
                            ' ZALVEBEX1BH9KR_2.00. The other branch uses 1BGMVM in the same
                            ' pattern.
                            FeaName = "ZALVEBEX" & CutOutProfile5 & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(Depth), Settings.Decs)
                        Else
                            ' Both branches share the pattern ZALVEBEX + code + "_" + converted
                            ' Depth formatted to Settings.Decs places; only the code differs.
                            FeaName = "ZALVEBEX" & CutOutProfile18 & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(Depth), Settings.Decs)
                        End If


                        ' Add the blind to the DWG
                        'Create the blind transformation
                        Dim cutOutProfile1 = DirectCast(blindmilling, Polyline)
                        ' These extension amounts are literal 0.1 and, unlike the target sizes,
                        ' are not scaled by Units.
                        Dim PolyExtendWith = 0.1 ' 1 mm
                        Dim ExtendClosedPolyline = 0.1 ' 1 mm

                        Dim IsArcCrvTangentialToOuterEdge As Boolean = False

                        ' Thickness and transform are applied to the extended result, not to
                        ' cutOutProfile1.
                        cutoutprofile = SupportFunctions.ExtendCutOutUsingProfile(cutOutProfile1, PolyExtendWith, ExtendClosedPolyline, IsArcCrvTangentialToOuterEdge, Nothing)
                        ' A negative thickness extrudes opposite the profile's normal. With a
                        ' Depth of 18, Thickness is -18, reaching from topZ down to botZ.
                        cutoutprofile.Thickness = -Depth
                        ' The thickness is set before mat is applied, so the transform moves the
                        ' profile and its extrusion direction together.
                        cutoutprofile.TransformBy(mat)

                        '' Add to SideMilling List
                        _acad.AddEntity(cutoutprofile, FeaName, False)

                        ' This is set only after AddEntity returns. Every earlier exit keeps the
                        ' False set at the start.
                        completed = True

                    End Using

                End If
            End Using

        End If
    End Sub
End Class
