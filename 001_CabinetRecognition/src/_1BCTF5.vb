Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports System.Transactions
Imports Autodesk.AutoCAD.Runtime

''' <summary>
''' Feature 1BCTF5 - Cut out, corner or edge
''' </summary>
<AlgorithmCode("ZALVEBEX")>
Public Class _1BCTF5 : Implements IFeatureAlgorithm

    ''' <summary>
    ''' Drawing context that receives the finished outline.
    ''' </summary>
    Private ReadOnly _acad As AutoCADContext

    ''' <summary>
    ''' Units is read once here, so the footprint sizes and the CanExecute tolerance stay fixed for
    ''' this instance.
    ''' </summary>
    Public Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub

    Private ReadOnly Units As Double
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "1BCTF5"
        End Get
    End Property

    ''' <summary>
    ''' Solc and Completed go to ByRef parameters, so a writable Completed property receives the
    ''' result after the call.
    ''' </summary>
    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        Create1BCTF5Feature(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.SolExtents, ctx.Mat, ctx.Completed)
    End Sub

    ''' <summary>
    ''' Runs only for an unfinished solid with no cut-plane layer whose top and bottom Z match its
    ''' own max and min Z within 0.001 * Units.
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

    Private Sub Create1BCTF5Feature(ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByRef completed As Boolean)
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

        Dim boundaryEdgeFound As Boolean = False
        ' Feature block name
        Dim FeaNam As String = "1BCTF5"

        RightSolution = False

        '########### Cut out

        ' Start editing
        FeaR3 = 12.45 * Units
        ' With FeaR3 above, the expected footprint is 12.45 by 5.276 in drawing units, with either
        ' side allowed along X.
        FeaL3 = 5.276 * Units
        FeaR2 = 1
        ' FeaR2 = 10^-(Decs - 1) is the match tolerance used throughout. Decs 3 gives 0.01, and
        ' with Decs 1 or less the loop is skipped and it stays 1.
        For I = 1 To Settings.Decs - 1
            FeaR2 = FeaR2 * 0.1
        Next

        completed = False

        Dim solext As Extents3d
        solext = solt.GeometricExtents
        ' Sizes come from this solid's own extents, while the boundary-edge test below uses the
        ' solextents argument.
        FeaR = Math.Abs(solext.MaxPoint.X - solext.MinPoint.X)
        FeaL = Math.Abs(solext.MaxPoint.Y - solext.MinPoint.Y)


        ' The rotated pairing is checked first. The unrotated pairing is tried only when the Y
        ' size is not 12.45.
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

        ' A footprint mismatch ends here with completed left False.
        If RightSolution Then
            ' Get the BREP of the solid
            solidBrep = New Brep(solt)
            ' The Brep is disposed at End Using. Only a solid with exactly twelve faces is
            ' scanned.
            Using solidBrep
                ' Solution flag
                TopFace = False
                ' Verify that the number of faces is 12
                If (solidBrep.Faces.Count = 12) Then
                    ClosedLoopIsFound = False
                    LoopIndex = 0
                    ' LoopIndex advances once per enumerated face, so faceIndex is a position in
                    ' this order and must match the Faces indexer used later.
                    For Each F In solidBrep.Faces
                        Using F
                            ' Faces that also carry inner loops are skipped.
                            If (F.Loops.Count = 1) Then
                                ' Only surfaces of degree 1 in both U and V, such as planes, are
                                ' considered.
                                SurfaceFace = F.GetSurfaceAsNurb
                                Using SurfaceFace
                                    ' Check Surface degree
                                    If SurfaceFace.DegreeInU = 1 And _
                                       SurfaceFace.DegreeInV = 1 Then
                                        faceLoop = F.Loops(0)
                                        ' The candidate must be the exterior loop lying wholly in
                                        ' the top plane, with its highest and lowest Z both within
                                        ' FeaR2 of topZ. It must also have ten edges: six straight
                                        ' edges and four circular arcs.
                                        Using faceLoop
                                            ' Check the Loop type
                                            If faceLoop.LoopType = LoopType.LoopExterior Then
                                                ' Store the surface MIN and MAX point
                                                SupportFunctions.GetMinMaxOfLoop(faceLoop, edgepnt3d, edgepnt3dmin)
                                                ' Check that all the points Z is similar to the MAX point Z (There is only 1 surface)
                                                If Math.Abs(edgepnt3d.Z - topZ) < FeaR2 And _
                                                   Math.Abs(edgepnt3dmin.Z - topZ) < FeaR2 Then
                                                    ' Verify the number of edges
                                                    If faceLoop.Edges.Count = 10 Then
                                                        ' Counters restart for the one face that reaches
                                                        ' this scan.
                                                        lineedgescount = 0
                                                        arcpolylinecount = 0
                                                        ' Iterate through all the Edges of the loop
                                                        For Each e In faceLoop.Edges
                                                            Using e
                                                                ' Check the degree of every edge
                                                                edgeNurb = e.GetCurveAsNurb
                                                                Using edgeNurb
                                                                    Degree = CType(edgeNurb, SplineEntity3d).Degree()
                                                                    If Degree = 1 Then
                                                                        ' Every straight edge is counted here, including
                                                                        ' those that fail the boundary test below.
                                                                        lineedgescount += 1
                                                                        ' When both ends of a straight edge sit on the same
                                                                        ' side of solextents, the edge lies on the outer
                                                                        ' boundary. At least one such edge marks the cut-out
                                                                        ' as open to a corner or edge.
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

                                                                        ' Only one face ever reaches this edge scan, so the
                                                                        ' flag needs no reset between faces.
                                                                        boundaryEdgeFound = True

                                                                        Continue For
                                                                    ElseIf Degree = 2 Then
                                                                        ' if the edge corresponds to a circle
                                                                        Using CurveSoli As ExternalCurve3d = CType(e.Curve(), ExternalCurve3d)
                                                                            ' A degree-2 edge counts as an arc only when it is
                                                                            ' circular. Any other degree-2 curve adds to neither
                                                                            ' count.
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

                                                        ' All three conditions must hold. A failure still
                                                        ' ends the search, because ClosedLoopIsFound is set
                                                        ' below regardless.
                                                        If lineedgescount = 6 And arcpolylinecount = 4 And boundaryEdgeFound Then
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
                        ' The first top-plane face with ten edges settles the result, and later
                        ' faces are never examined.
                        If ClosedLoopIsFound = True Then Exit For
                        LoopIndex += 1
                    Next

                End If

                ' If everything is right to build blind
                If TopFace = True Then
                    ' Get the TOP Face and its edges
                    F = solidBrep.Faces(faceIndex)
                    ' The face is re-fetched by the recorded index because the face from the
                    ' search was disposed by its Using block.
                    Using F
                        bl = F.Loops(0)
                        ' Example: topZ 18 and botZ 2 give a depth of 16.
                        Depth = Math.Abs(topZ - botZ)

                        ' tmppnt is still the origin here, so the plane passes through (0, 0,
                        ' topZ) with a +Z normal, level with the top face.
                        tmppnt = New Point3d(tmppnt.X, tmppnt.Y, topZ)
                        norm = New Vector3d(0, 0, 1)
                        inter = New Plane(tmppnt, norm)

                        CurveCollection = New Microsoft.VisualBasic.Collection

                        ' A boundary-representation exception abandons the feature. The plane and
                        ' the curves gathered before it are disposed and nothing is converted.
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
                                            ' Zero-length edges are left out so the joined outline
                                            ' has no empty segments.
                                            If Not curve.IsDegenerate(curve) Then
                                                ' A clone is stored because the source curve is
                                                ' disposed when its Using block ends. The clones are
                                                ' disposed after conversion.
                                                CurveCollection.Add(DirectCast(curve, Entity3d).Clone)
                                            End If
                                        End If
                                    End Using

                                End Using
                            Next
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            inter.Dispose()
                            For Each curve As Curve3d In CurveCollection
                                curve.Dispose()
                            Next
                            Return
                        End Try
                        blindmilling = SupportFunctions.ConvertLoopToEntity(CurveCollection, inter, False)
                        ' The plane and clones are released only after ConvertLoopToEntity has
                        ' used them.
                        inter.Dispose()
                        For Each curve As Curve3d In CurveCollection
                            curve.Dispose()
                        Next

                        ' Add the blind to the DWG
                        'Create the blind transformation
                        Dim cutOutProfile1 = DirectCast(blindmilling, Polyline)
                        Dim PolyExtendWith = 0.1 ' 1 mm
                        Dim ExtendClosedPolyline = 0.1 ' 1 mm

                        Dim IsArcCrvTangentialToOuterEdge As Boolean = False

                        ' cutOutProfile1 comes from a DirectCast, which throws
                        ' InvalidCastException unless the converted entity is a Polyline.
                        cutoutprofile = SupportFunctions.ExtendCutOutUsingProfile(cutOutProfile1, PolyExtendWith, ExtendClosedPolyline, IsArcCrvTangentialToOuterEdge, Nothing)
                        ' A negative thickness extrudes against the polyline normal, running from
                        ' the top face height down by Depth.
                        cutoutprofile.Thickness = -Depth
                        ' The transform comes after extension and thickness, so the outline is
                        ' shaped in local coordinates and then placed with mat.
                        cutoutprofile.TransformBy(mat)

                        '' Add to SideMilling List
                        _acad.AddEntity(cutoutprofile, "ZALVEBEX" & FeaNam & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(Depth), Settings.Decs), False)

                        ' Reached only after the entity is added, under the name prefix + code +
                        ' "_" + depth. With Decs 2 and a converted depth of 16, the name reads
                        ' ZALVEBEX1BCTF5_16.00. Every earlier exit keeps the False set at the
                        ' start.
                        completed = True

                    End Using

                End If
            End Using

        End If
    End Sub
End Class
