' Recognizes two HMI 43426-series cutouts on a cabinet solid and marks a match with a named,
' thickened two-point polyline. CanExecute accepts a context only when it is not yet completed,
' has no cut-plane layer, and its top and bottom Z match the solid's Z range. Execute then passes
' the context fields to Create43426SeriesFeature. That routine compares the solid's X and Y spans
' with two hard-coded templates, then checks one planar top face's straight edges and arcs against
' the template. On a match, a second pass over the same face picks the placement line, and success
' is written back through the ByRef completed flag.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

<AlgorithmCode("HMI")>
Public Class _43426_Series
    Implements IFeatureAlgorithm

    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Copied from the context once, at construction; every tolerance scaled by Units in this class
    ''' uses this value.
    ''' </summary>
    Private ReadOnly Units As Double

    Public Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "43426_Series"
        End Get
    End Property

    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        Create43426SeriesFeature(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.SolExtents, ctx.Mat, ctx.Completed)
    End Sub

    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        ' Both Z checks use a tolerance of 0.001 * Units, so with Units 1, TopZ 0 and MaxPt.Z
        ' 0.0004 still pass. A context already marked Completed by another algorithm is always
        ' rejected.
        If Not ctx.Completed AndAlso ctx.CutPlaneLayerName = "" AndAlso Math.Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units AndAlso Math.Abs(ctx.BotZ - ctx.MinPt.Z) < 0.001 * Units Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Template for one series member: the expected solid span along its long and short sides, the
    ''' arc radius to look for, the solid's face count, and the edge mix of the top face's exterior
    ''' loop.
    ''' </summary>
    Public Structure Series43426
        Public Name As String
        Public Length As Double
        Public Width As Double
        Public Radius As Double
        Public FaceCount As Integer
        Public TopEdgeCount As Integer
        Public LineCount As Integer
        Public ArcCount As Integer
    End Structure

    Private Sub Create43426SeriesFeature(ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByRef completed As Boolean)
        Dim faceSearch As Boolean
        Dim faceMinPt As Point3d
        Dim faceMaxPt As Point3d
        Dim faceToProcess As Integer
        Dim pt1 As Point3d
        Dim pt2 As Point3d
        Dim solBrep As Brep
        Dim solFace As Face
        Dim faceLoop As BoundaryLoop
        Dim loopEdge As Edge
        Dim loopDegree As Integer
        Dim arcCurve As Autodesk.AutoCAD.Geometry.NurbCurve3d
        Dim solFaceNurb As Autodesk.AutoCAD.Geometry.NurbSurface = Nothing
        Dim decF As Double = 1.0
        ' decF becomes 10^-(Decs-1); with Settings.Decs 3 the loop runs twice, giving 0.01. With
        ' Decs of 1 or less the loop does not run and decF stays 1.0.
        For i As Integer = 1 To Settings.Decs - 1
            decF *= 0.1
        Next
        Dim EndEdgeRight As Integer = 0
        Dim EndEdgeCurvedRight As Integer = 0
        Dim eii As Integer
        Dim eiiRight As Boolean = False
        Dim extNurb As ExternalCurve3d
        Dim circArc As CircularArc3d
        Dim selPoint As Point3d
        Dim featureName As String = ""
        ' Starts below any real edge length, so the first recorded edge in the second pass always
        ' becomes the longest.
        Dim maxDistance As Double = -9999.99
        ' Keys are positions, in the top loop's edge enumeration order, of straight edges lying on
        ' a side of solextents. The second pass reads the same loop again and relies on that order
        ' being unchanged.
        Dim listOfIndexes As New Dictionary(Of Integer, Integer)
        Dim NicheExtents As Extents3d
        Dim NicheWidth As Double
        Dim NicheDepth As Double
        Dim NicheHeight As Double
        completed = False
        ' Width and depth come from the solid's own extents, while the side test on the top-face
        ' edges uses the solextents argument.
        NicheExtents = solt.GeometricExtents
        NicheWidth = Math.Abs(NicheExtents.MaxPoint.X - NicheExtents.MinPoint.X)
        NicheDepth = Math.Abs(NicheExtents.MaxPoint.Y - NicheExtents.MinPoint.Y)
        ' Height of the cut, from botZ to topZ; topZ 0 and botZ -0.75 give 0.75.
        NicheHeight = Math.Abs(topZ - botZ)
        Dim seriesItem As Series43426
        Dim series43426Features As New Collection

        seriesItem = New Series43426
        ' Lengths, widths and radii scale with Units. The face and edge counts are exact values
        ' compared with '='.
        seriesItem.Length = 6.5 * Units
        seriesItem.Name = "434262"
        seriesItem.FaceCount = 7
        seriesItem.TopEdgeCount = 5
        seriesItem.Width = 0.5 * Units
        seriesItem.Radius = 0.25 * Units
        seriesItem.LineCount = 4
        seriesItem.ArcCount = 1
        series43426Features.Add(seriesItem)
        seriesItem = New Series43426
        seriesItem.Length = 6.41 * Units
        seriesItem.Name = "434264"
        seriesItem.FaceCount = 6
        seriesItem.TopEdgeCount = 4
        seriesItem.Width = 0.5 * Units
        seriesItem.Radius = 2.0 * Units
        seriesItem.LineCount = 3
        seriesItem.ArcCount = 1
        series43426Features.Add(seriesItem)
        solBrep = New Brep(solt)
        Using solBrep
            Dim rectFaceFound As Boolean = False
            Dim faceCount = solBrep.Faces.Count
            For Each seriesItem In series43426Features
                ' Accepts either orientation: depth along the template length, or width along it.
                ' Because of the parentheses, the solid's face count is compared only in the
                ' second case. For example, with decF 0.01, a 0.5 by 6.5 solid matches 434262
                ' through the first case whatever its face count.
                If (Math.Abs(NicheDepth - seriesItem.Length) < decF And Math.Abs(NicheWidth - seriesItem.Width) < decF) Or (Math.Abs(NicheWidth - seriesItem.Length) < decF And Math.Abs(NicheDepth - seriesItem.Width) < decF And faceCount = seriesItem.FaceCount) Then
                    faceSearch = False
                    faceToProcess = 0
                    For Each solFace In solBrep.Faces
                        Using solFace
                            ' Only faces with a single boundary loop are considered, so a face
                            ' with a hole is skipped.
                            If solFace.Loops.Count = 1 Then
                                solFaceNurb = solFace.GetSurfaceAsNurb()
                                Using solFaceNurb
                                    ' A NURB surface of degree 1 in both U and V is planar, which
                                    ' rules out the curved faces cut by an arc.
                                    If solFaceNurb.DegreeInU = 1 And solFaceNurb.DegreeInV = 1 Then
                                        faceLoop = solFace.Loops(0)
                                        Using faceLoop
                                            If faceLoop.LoopType = LoopType.LoopExterior Then
                                                SupportFunctions.GetMinMaxOfLoop(faceLoop, faceMinPt, faceMaxPt)
                                                ' The loop's lowest and highest Z must both lie
                                                ' within decF of topZ, meaning the face lies flat at
                                                ' the top of the cut.
                                                If Math.Abs(faceMinPt.Z - topZ) < decF And Math.Abs(faceMaxPt.Z - topZ) < decF Then
                                                    ' Only a top face whose exterior loop has exactly
                                                    ' TopEdgeCount edges is examined further. The first
                                                    ' such face ends the search whether or not it
                                                    ' matches.
                                                    If faceLoop.Edges.Count = seriesItem.TopEdgeCount Then
                                                        EndEdgeRight = 0
                                                        EndEdgeCurvedRight = 0
                                                        eii = 0
                                                        For Each loopEdge In faceLoop.Edges
                                                            Using loopEdge
                                                                arcCurve = loopEdge.GetCurveAsNurb()
                                                                Using arcCurve
                                                                    loopDegree = arcCurve.Degree
                                                                    If loopDegree = 1 Then
                                                                        EndEdgeRight += 1
                                                                        ' A straight edge counts as lying on a side when
                                                                        ' both of its vertices are on the same min or max X
                                                                        ' or Y of solextents. Its position eii is recorded
                                                                        ' for the placement pass.
                                                                        If (Math.Abs(loopEdge.Vertex1.Point.Y - solextents.MinPoint.Y) < decF And Math.Abs(loopEdge.Vertex2.Point.Y - solextents.MinPoint.Y) < decF) Or
                                                                           (Math.Abs(loopEdge.Vertex1.Point.X - solextents.MaxPoint.X) < decF And Math.Abs(loopEdge.Vertex2.Point.X - solextents.MaxPoint.X) < decF) Or
                                                                           (Math.Abs(loopEdge.Vertex1.Point.Y - solextents.MaxPoint.Y) < decF And Math.Abs(loopEdge.Vertex2.Point.Y - solextents.MaxPoint.Y) < decF) Or
                                                                           (Math.Abs(loopEdge.Vertex1.Point.X - solextents.MinPoint.X) < decF And Math.Abs(loopEdge.Vertex2.Point.X - solextents.MinPoint.X) < decF) Then
                                                                            eiiRight = True
                                                                            listOfIndexes.Add(eii, eii)

                                                                        End If
                                                                    ElseIf loopDegree = 2 Then
                                                                        extNurb = loopEdge.Curve
                                                                        Using extNurb
                                                                            If extNurb.IsCircularArc Then
                                                                                circArc = extNurb.NativeCurve
                                                                                Using circArc
                                                                                    ' Radius tolerance is a fixed 0.01 and does not
                                                                                    ' scale with Units or decF. Arcs of any other
                                                                                    ' radius, and non-circular degree-2 curves, are not
                                                                                    ' counted at all.
                                                                                    If Math.Abs(circArc.Radius - seriesItem.Radius) < 0.01 Then
                                                                                        EndEdgeCurvedRight += 1
                                                                                    End If
                                                                                End Using
                                                                            End If
                                                                        End Using
                                                                    End If
                                                                End Using
                                                            End Using
                                                            ' Counts every edge, counted or not, so eii stays
                                                            ' aligned with edgeNumber in the second pass.
                                                            eii += 1
                                                        Next

                                                        ' A match needs the exact line and arc counts plus
                                                        ' at least one straight edge on a side. Exit For
                                                        ' here leaves the face loop before faceToProcess is
                                                        ' incremented, so faceToProcess is the index of the
                                                        ' matching face.
                                                        If EndEdgeRight = seriesItem.LineCount And EndEdgeCurvedRight = seriesItem.ArcCount And eiiRight = True Then
                                                            rectFaceFound = True
                                                            faceSearch = True
                                                            Exit For
                                                        Else
                                                            ' A failed check still ends the search, so later
                                                            ' faces and the remaining templates are not tried.
                                                            faceSearch = True
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End Using
                                    End If
                                End Using
                            End If
                        End Using
                        If faceSearch Then
                            Exit For
                        Else
                            ' Counts the faces passed over, keeping faceToProcess equal to the
                            ' index of the face being visited.
                            faceToProcess += 1
                        End If
                    Next
                End If
                ' Stops trying templates once a top face of the right edge count has been checked.
                ' A template whose size matched but had no such face lets the next template be
                ' tried.
                If faceSearch Then
                    Exit For
                End If
            Next
            If rectFaceFound Then
                Dim fullLength As Double
                ' Fetches the matching face again by index, because the first pass disposed of it
                ' when leaving its Using block.
                solFace = solBrep.Faces(faceToProcess)
                Using solFace
                    faceLoop = solFace.Loops(0)
                    ' This is the height from botZ to topZ. For example, topZ 0 and botZ -0.75
                    ' give 0.75.
                    fullLength = Math.Abs(topZ - botZ)
                    selPoint = New Point3d(selPoint.X, selPoint.Y, topZ)
                    Dim vct As New Vector3d(0, 0, 1)
                    Dim pln As New Plane(selPoint, vct)
                    Dim lstOfPoints As New Collection
                    Try
                        Dim edgeNumber As Integer = 0
                        Dim distance As Double
                        Dim edgeMinPt As Point3d
                        Dim edgeMaxPt As Point3d
                        For Each loopEdge In faceLoop.Edges
                            Using loopEdge
                                If listOfIndexes.ContainsKey(edgeNumber) Then
                                    edgeMinPt = loopEdge.Curve.StartPoint
                                    edgeMaxPt = loopEdge.Curve.EndPoint
                                    distance = edgeMinPt.DistanceTo(edgeMaxPt)
                                    ' The longest recorded edge sets pt1 and pt2. Each shorter
                                    ' edge visited after it that touches pt2 swaps the pair, so
                                    ' that shared corner becomes pt1. For example, with longest
                                    ' (0,0)-(6.5,0) followed by (6.5,0)-(6.5,0.5), pt1 becomes
                                    ' (6.5,0) and pt2 becomes (0,0).
                                    If maxDistance < distance Then
                                        maxDistance = distance
                                        pt1 = edgeMinPt
                                        pt2 = edgeMaxPt
                                    Else
                                        ' Matching uses 0.001 * Units. An edge touching neither
                                        ' end leaves the pair as it is, and a later edge can swap
                                        ' it back.
                                        If pt1.DistanceTo(edgeMinPt) < 0.001 * Units Then
                                            'no changes
                                        ElseIf pt2.DistanceTo(edgeMinPt) < 0.001 * Units Then
                                            Dim ticPt2 As Point3d
                                            ticPt2 = pt1
                                            pt1 = pt2
                                            pt2 = ticPt2
                                        ElseIf pt1.DistanceTo(edgeMaxPt) < 0.001 * Units Then
                                            'no changes
                                        ElseIf pt2.DistanceTo(edgeMaxPt) < 0.001 * Units Then
                                            Dim ticPt2 As Point3d
                                            ticPt2 = pt1
                                            pt1 = pt2
                                            pt2 = ticPt2
                                        End If
                                    End If

                                End If
                            End Using
                            edgeNumber += 1
                        Next

                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                    End Try

                    ' The name is "HMI", then the template name, then the converted height
                    ' formatted to Settings.Decs decimals.
                    featureName = "HMI" & seriesItem.Name & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(fullLength), Settings.Decs)
                    Dim placementPline As New Polyline
                    ' Only X and Y of the two points are used, so the line is drawn at elevation 0
                    ' in the untransformed frame.
                    placementPline.AddVertexAt(0, New Point2d(pt1.X, pt1.Y), 0, 0, 0)
                    placementPline.AddVertexAt(1, New Point2d(pt2.X, pt2.Y), 0, 0, 0)
                    ' A negative thickness extrudes the line opposite its normal, down through the
                    ' full cut height.
                    placementPline.Thickness = -fullLength
                    ' mat moves the polyline from the frame the solid was analysed in into its
                    ' placement.
                    placementPline.TransformBy(mat)
                    _acad.AddEntity(placementPline, featureName, False)
                    ' Through the ByRef parameter this sets ctx.Completed, so CanExecute of this
                    ' class rejects the context afterwards.
                    completed = True
                End Using
            End If
        End Using
    End Sub

End Class
