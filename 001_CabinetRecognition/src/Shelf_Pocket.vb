' Recognises an adjustable shelf pocket on a part solid and adds its outline to the drawing as a
' polyline. CanExecute screens the feature context by layer and depth. Execute then passes the
' context's geometry to IsShelfPocket, which walks the solid's boundary representation twice. The
' first pass finds the planar top face whose four-edge loop is three lines plus one circular arc.
' The second reopens that face by index, checks the loop's footprint size, and turns the loop into
' an extended, transformed polyline, with success written back into ctx.Completed.
Imports System.Math
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

<AlgorithmCode("HMI")>
Public Class Shelf_Pocket 
    Implements IFeatureAlgorithm
    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Every fixed dimension and size tolerance in this class is a multiple of Units, so the tests
    ''' scale with the drawing.
    ''' </summary>
    Private ReadOnly Units As Double
    Public Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Adjustable Shelf Pocket"
        End Get
    End Property
    ''' <summary>
    ''' ctx.Completed is passed ByRef, so the flag set inside IsShelfPocket lands back in the
    ''' context for later algorithms.
    ''' </summary>
    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        IsShelfPocket(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.SolExtents, ctx.Mat, ctx.Completed)
    End Sub
    ''' <summary>
    ''' With Units = 1, a top at 1.000 and a minimum Z of 0.862 gives a depth of 0.138 and passes; a
    ''' depth of 0.140 misses by 0.002 and fails the 0.001 tolerance.
    ''' </summary>
    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        Return (Not ctx.Completed AndAlso
            (ctx.CutPlaneLayerName = "") AndAlso
            (Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units) AndAlso
            (Abs(Abs(ctx.TopZ - ctx.MinPt.Z) - 0.138 * Units) < 0.001 * Units))
    End Function
    ''' <summary>
    ''' Leaves completed False on every path except a fully built and added polyline.
    ''' </summary>
    Private Sub IsShelfPocket(ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d, minPt As Point3d, solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)
        Dim MaxX, MinX, MaxDiam, MinDim As Double
        Dim TopMin, TopMax As Point3d

        Dim HoleTestRadius As Double
        Dim TopLoopEdgeLines, TopLoopEdgeLinesOK, TopLoopRadius As Boolean
        Dim TopLine, RightLine, BottomLine, LeftLine As Boolean
        Dim TopLoopEdgeArcRadii, BottomLoopEdgeArcRadii As New Collection
        Dim ArcTestRad As Double
        Dim TopArc, BottomArc As Boolean
        Dim solbrep As Brep
        Dim Fac As Face
        Dim BoundLoop As BoundaryLoop
        Dim Edg As Edge
        Dim Tol, ExpCount As Double
        Dim NL As Integer
        Dim CabIsNotOK As Boolean
        Dim Ent As Entity
        Dim NsurfNative As NurbSurface
        Dim Count, DCount As Integer
        Dim LoopCount As Integer = 0

        ' The two footprint side lengths a pocket loop must match, in either X/Y orientation.
        Dim PL1MinS As Double = 0.4575 * Units

        Dim PL1MinF As Double = 0.3150 * Units

        Dim NameDoorPart As String = "ShelfPocket"
        Dim Pline As Polyline
        Dim PlineEnt As Entity = Nothing
        Dim TransPlane As Plane = Nothing
        Dim transPline As Polyline
        Dim p As New Point3d

        Dim Polylns As Collection
        Dim NotPClosed As Collection

        Dim valueX, valueY As Double

        Dim curveDegree As Integer
        Dim LoopCurv As NurbCurve3d
        Dim APoint, BPoint As Point3d
        Dim BoundLoopDone As Boolean
        Dim FacesRight, FacesHasIt As Boolean
        Dim Facecount As Integer = 0
        Dim LEC, AEC As Integer
        Dim tangents As Vector3d

        completed = False
        ' Tol becomes 10^-(Decs-1): Decs = 4 runs three multiplications for 0.001, while Decs of 1
        ' or less leaves Tol at 1.
        Tol = 1
        For count = 1 To Settings.Decs - 1
            Tol = Tol * 0.1
        Next
        ExpCount = Abs(topZ - botZ)

        solbrep = New Brep(solt)
        Using solbrep
            FacesRight = False
            ' Only solids with exactly six faces are examined; anything else leaves FacesRight
            ' False and nothing is produced.
            If solbrep.Faces.Count = 6 Then
                FacesHasIt = False
                Facecount = 0
                ' Facecount counts the faces passed over before the judged face, so it ends as
                ' that face's index for the second pass over a fresh Brep of the same solid.
                For Each Fac In solbrep.Faces
                    Using Fac
                        If Fac.Loops.Count = 1 Then

                            NsurfNative = Fac.GetSurfaceAsNurb
                            Using NsurfNative
                                ' Degree 1 in both U and V limits the test to flat, bilinear
                                ' faces, excluding arcs and curved sides.
                                If NsurfNative.DegreeInU = 1 And
                                    NsurfNative.DegreeInV = 1 Then

                                    BoundLoop = Fac.Loops(0)
                                    Using BoundLoop
                                        If BoundLoop.LoopType = LoopType.LoopExterior Then
                                            SupportFunctions.GetMinMaxOfLoop(BoundLoop, TopMin, TopMax)
                                            ' The loop's lowest and highest Z must both sit within
                                            ' Tol of topZ, so only a face lying flat at the top
                                            ' qualifies.
                                            If Abs(TopMin.Z - topZ) < Tol And
                                                Abs(TopMax.Z - topZ) < Tol Then
                                                If BoundLoop.Edges.Count = 4 Then
                                                    LEC = 0 : AEC = 0
                                                    For Each Edg In BoundLoop.Edges
                                                        Using Edg
                                                            LoopCurv = Edg.GetCurveAsNurb
                                                            Using LoopCurv
                                                                curveDegree = LoopCurv.Degree
                                                                Select Case curveDegree
                                                                    Case 1
                                                                        LEC += 1
                                                                        ' A line running along any side of the solid's
                                                                        ' extents is skipped after being counted; only a
                                                                        ' line away from all four sides sets
                                                                        ' TopLoopEdgeLinesOK.
                                                                        If Not ((Abs(Edg.Vertex1.Point.Y - solextents.MinPoint.Y) < Tol And Abs(Edg.Vertex2.Point.Y - solextents.MinPoint.Y) < Tol) Or
                                                                            (Abs(Edg.Vertex1.Point.X - solextents.MaxPoint.X) < Tol And Abs(Edg.Vertex2.Point.X - solextents.MaxPoint.X) < Tol) Or
                                                                            (Abs(Edg.Vertex1.Point.Y - solextents.MaxPoint.Y) < Tol And Abs(Edg.Vertex2.Point.Y - solextents.MaxPoint.Y) < Tol) Or
                                                                            (Abs(Edg.Vertex1.Point.X - solextents.MinPoint.X) < Tol And Abs(Edg.Vertex2.Point.X - solextents.MinPoint.X) < Tol)) Then
                                                                            Continue For
                                                                        End If
                                                                        TopLoopEdgeLinesOK = True
                                                                    Case 2
                                                                        ' A degree-2 edge counts as an arc only when its
                                                                        ' underlying curve is a circular arc.
                                                                        Using circle As ExternalCurve3d = Edg.Curve
                                                                            If circle.IsCircularArc Then
                                                                                AEC += 1
                                                                            End If
                                                                        End Using
                                                                End Select
                                                            End Using
                                                        End Using
                                                    Next
                                                    ' Three lines and one arc with an interior line
                                                    ' marks the face; four lines give LEC = 4 and fail.
                                                    ' Either way FacesHasIt stops the face scan, so only
                                                    ' the first top face with four edges is judged.
                                                    If LEC = 3 And AEC = 1 And TopLoopEdgeLinesOK Then
                                                        FacesRight = True
                                                        FacesHasIt = True
                                                        Exit For
                                                    Else
                                                        FacesHasIt = True
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End Using
                                End If
                            End Using
                        End If
                    End Using
                    ' When no face is judged, the scan ends with FacesRight still False.
                    If FacesHasIt Then
                        Exit For
                    Else
                        Facecount += 1
                    End If
                Next
            End If
        End Using
        If FacesRight Then
            ' The first Brep has already been disposed, so a new one is opened and indexed with
            ' Facecount.
            solbrep = New Brep(solt)
            Using solbrep
                FacesRight = False
                Fac = solbrep.Faces(Facecount)
                Using Fac
                    Try
                        If Fac.Loops.Count = 1 Then
                            BoundLoop = Fac.Loops(0)
                            If BoundLoop.LoopType = LoopType.LoopExterior Then
                                ' minPt and maxPt are ByVal, so overwriting them here changes only
                                ' the local copies used for the size test.
                                minPt = BoundLoop.BoundBlock.GetMinimumPoint
                                maxPt = BoundLoop.BoundBlock.GetMaximumPoint
                                MaxX = Abs(maxPt.X - minPt.X)
                                MaxDiam = Abs(maxPt.Y - minPt.Y)
                                ' With Units = 1, a span of 0.4575 in X and 0.315 in Y passes the
                                ' first branch; 0.315 by 0.4575 passes the Else; 0.4575 by 0.4575
                                ' exits.
                                If Abs(MaxX - PL1MinS) < 0.001 * Units Then
                                    If Not (Abs(MaxDiam - PL1MinF) < 0.001 * Units) Then
                                        Exit Sub
                                    End If
                                Else
                                    If Not ((Abs(MaxDiam - PL1MinS) < 0.001 * Units) And (Abs(MaxX - PL1MinF) < 0.001 * Units)) Then
                                        Exit Sub
                                    End If
                                End If

                                ' p starts at the origin, so the plane passes through (0, 0, topZ)
                                ' with a +Z normal, matching the flat top face.
                                p = New Point3d(p.X, p.Y, topZ)
                                tangents = New Vector3d(0, 0, 1)
                                TransPlane = New Plane(p, tangents)
                                Polylns = New Collection
                                For Each Edg In BoundLoop.Edges
                                    Using Edg
                                        Using EdgC3D As Curve3d = Edg.Curve
                                            ' Null and degenerate edge curves are dropped; clones
                                            ' are stored because each original edge curve is
                                            ' disposed when its Using block ends.
                                            If Not IsNothing(EdgC3D) Then
                                                If Not EdgC3D.IsDegenerate(EdgC3D) Then
                                                    Polylns.Add(EdgC3D.Clone)
                                                End If
                                            End If
                                        End Using
                                    End Using
                                Next
                                ' Once the entity is built, the plane and the cloned curves are no
                                ' longer needed and are disposed.
                                PlineEnt = SupportFunctions.ConvertLoopToEntity(Polylns, TransPlane, False)
                                TransPlane.Dispose()
                                For Each polyline3d As Curve3d In Polylns
                                    polyline3d.Dispose()
                                Next
                                Pline = CType(PlineEnt, Polyline)
                                ' The outline is extended by 0.1 at both ends before placement.
                                Pline = SupportFunctions.ExtendCutOutUsingProfile(Pline, 0.1, 0.1, False, Nothing)
                                ' mat moves the outline from the solid's working coordinates into
                                ' its drawing placement.
                                Pline.TransformBy(mat)
                                _acad.AddEntity(Pline, "HMI" & NameDoorPart, False)
                                ' A Brep exception caught below skips this line, so a failed
                                ' conversion leaves completed False with no error raised.
                                completed = True
                            End If
                        End If
                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                    End Try
                End Using
            End Using
        End If
    End Sub
End Class
