' Recognises one shelf-edge solid and draws its profile as an open polyline extruded downwards.
' Execute passes the FeatureContext fields to CreateHMIL2EW_Shelf, and CanExecute is the cheap
' gate meant to run first. The creator reads the solid's boundary representation and finds a flat
' top or bottom face whose single loop is four lines and one arc. It chains the arc and its two
' neighbouring lines into four vertices, applies the context matrix, adds the entity through the
' AutoCAD context and sets the caller's completed flag.
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

<AlgorithmCode("HMI")>
Public Class L2EW_Shelf
    Implements IFeatureAlgorithm
    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Scale factor copied once at construction; every expected dimension and the 0.001 tolerance
    ''' below are multiplied by it, so a later change to the context's units is not seen here.
    ''' </summary>
    Private ReadOnly Units As Double

    Public Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "L2EW_Shelf"
        End Get
    End Property

    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute

        CreateHMIL2EW_Shelf(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt,
                       ctx.SolExtents, ctx.Mat, ctx.Completed)

    End Sub

    ''' <summary>
    ''' Accepts only unfinished work with no cut-plane layer, where TopZ matches the highest point
    ''' and the lowest point lies 0.38 units below it. With Units = 1, TopZ = 10, MaxPt.Z = 10.0004
    ''' and MinPt.Z = 9.6203 give a drop of 0.3797, which is 0.0003 off and passes.
    ''' </summary>
    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute

        If Not ctx.Completed AndAlso ctx.CutPlaneLayerName = "" AndAlso
        Math.Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units AndAlso
        Math.Abs(Math.Abs(ctx.TopZ - ctx.MinPt.Z) - 0.38 * Units) < 0.001 * Units Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' solt is only read. completed is set True only when a polyline is actually added; on every
    ''' rejected path it keeps the caller's value.
    ''' </summary>
    Public Sub CreateHMIL2EW_Shelf(ByRef solt As Solid3d, topZ As Double, botZ As Double,
                    maxPt As Point3d, minPt As Point3d, solextents As Extents3d,
                    mat As Matrix3d, ByRef completed As Boolean)

        Dim h As Double = Math.Abs(topZ - botZ)
        Dim L As Double = Math.Abs(solt.GeometricExtents.MaxPoint.X - solt.GeometricExtents.MinPoint.X)
        Dim W As Double = Math.Abs(solt.GeometricExtents.MaxPoint.Y - solt.GeometricExtents.MinPoint.Y)

        ' Used only as the tolerance of the length query on the arc edge.
        Dim MinimumEdgeLength As Double = 0.00075 * Units
        ' The two footprint sides the solid must have, in either orientation.
        Dim FrontWidth As Double = 1.6 * Units
        Dim WtdTop As Double = 1.5 * Units

        Dim LoopEdge As BoundaryRepresentation.Edge
        Dim TargetEdge1 As BoundaryRepresentation.Edge
        Dim TargetEdge2 As BoundaryRepresentation.Edge
        Dim TargetEdge3 As BoundaryRepresentation.Edge
        Dim LineCount As Integer = 0
        Dim CirCount As Integer = 0
        Dim ArcIndex As Integer
        Dim FaceIndex As Integer
        Dim ExtCurve As ExternalCurve3d
        Dim Curve As Curve3d

        Dim CalcBulge As Double
        Dim Vertices(1) As Double
        Dim CPVertices(1) As Double
        Dim PrevVertices(1) As Double

        Dim Point1 As Point3d
        Dim Point2 As Point3d
        Dim Point3 As Point3d
        Dim Point4 As Point3d
        Dim Point5 As Point3d
        Dim Point6 As Point3d
        Dim Point7 As Point3d

        Dim pPt1 As Point2d
        Dim pPt2 As Point2d
        Dim pPt3 As Point2d
        Dim Part4 As Point2d

        Dim Points As New Point2dCollection
        Dim Bulges As New DoubleCollection
        Dim Arc As CircularArc3d = Nothing

        Dim Found As Boolean = False
        Dim middleFound As Boolean = False
        Dim rightfound As Boolean = False
        Dim leftfound As Boolean = False
        Dim PrevFound As Boolean = False

        Dim tPoint As Point3d
        Dim Radius As Double

        Dim MidFeatureEdge As BoundaryRepresentation.Face
        Dim BL As BoundaryRepresentation.BoundaryLoop

        Using brp As New BoundaryRepresentation.Brep(solt)
            ' VB's And binds tighter than Or, so this reads as (W≈1.5 and L≈1.6) or (L≈1.5 and
            ' W≈1.6), and it also needs exactly seven faces. With Units = 1, L = 1.6004 and W =
            ' 1.4998 pass.
            If brp.Faces.Count = 7 AndAlso (Math.Abs(WtdTop - W) < 0.001 * Units And Math.Abs(FrontWidth - L) < 0.001 * Units Or
                    Math.Abs(WtdTop - L) < 0.001 * Units And Math.Abs(FrontWidth - W) < 0.001 * Units) Then

                ' Tests which corner of the solid's extents coincides with the context points, in
                ' the order min-X/min-Y, max-X/min-Y, max-X/max-Y, min-X/max-Y. Only the first
                ' match sets a flag. The flags only gate the search: which corner matched does not
                ' change the geometry built below.
                If Math.Abs(minPt.X - solextents.MinPoint.X) < 0.001 * Units And Math.Abs(minPt.Y - solextents.MinPoint.Y) < 0.001 * Units Then
                    PrevFound = True
                ElseIf Math.Abs(maxPt.X - solextents.MaxPoint.X) < 0.001 * Units And Math.Abs(minPt.Y - solextents.MinPoint.Y) < 0.001 * Units Then
                    leftfound = True
                ElseIf Math.Abs(maxPt.X - solextents.MaxPoint.X) < 0.001 * Units And Math.Abs(maxPt.Y - solextents.MaxPoint.Y) < 0.001 * Units Then
                    rightfound = True
                ElseIf Math.Abs(minPt.X - solextents.MinPoint.X) < 0.001 * Units And Math.Abs(maxPt.Y - solextents.MaxPoint.Y) < 0.001 * Units Then
                    middleFound = True
                End If

                If PrevFound Or rightfound Or leftfound Or middleFound Then
                    ' FaceIndex rises after each face that is checked. On a match it is lowered
                    ' first, so the following increment leaves it at the matched face's zero-based
                    ' index. For example, when the third face matches, 2 becomes 1 and then 2
                    ' again.
                    FaceIndex = 0
                    For Each MidFeatureEdge In brp.Faces
                        If Not Found Then
                            Using MidFeatureEdge
                                With MidFeatureEdge.BoundBlock
                                    Point1 = .GetMinimumPoint
                                    Point2 = .GetMaximumPoint

                                    ' A face whose bounding block has no Z thickness, lies at topZ
                                    ' or botZ and has exactly one loop is taken as the shelf's
                                    ' flat face.
                                    If Math.Abs(Point1.Z - Point2.Z) < 0.001 * Units And Math.Abs(Point2.Z - topZ) < 0.001 * Units And MidFeatureEdge.Loops.Count = 1 Then
                                        Found = True
                                        FaceIndex -= 1
                                    End If
                                    If Math.Abs(Point1.Z - Point2.Z) < 0.001 * Units And Math.Abs(Point2.Z - botZ) < 0.001 * Units And MidFeatureEdge.Loops.Count = 1 Then
                                        Found = True
                                        FaceIndex -= 1
                                    End If
                                End With
                            End Using
                            FaceIndex += 1
                        End If
                        If Found Then
                            Exit For
                        End If
                    Next

                    If Found Then
                        ' Found is reused from here on to mean that the loop has the expected line
                        ' and arc makeup.
                        Found = False
                        ' The face is fetched again by index because the one enumerated above was
                        ' disposed by its Using block.
                        MidFeatureEdge = brp.Faces.ElementAtOrDefault(FaceIndex)
                        Using MidFeatureEdge
                            BL = MidFeatureEdge.Loops.ElementAtOrDefault(0)
                            Using BL
                                Found = False
                                ' Only a five-edge loop is classified. Any other count leaves both
                                ' counters at zero, so the test below fails.
                                If BL.Edges.Count = 5 Then
                                    For i As Integer = 0 To BL.Edges.Count - 1
                                        LoopEdge = BL.Edges.ElementAtOrDefault(i)
                                        Using LoopEdge
                                            ExtCurve = LoopEdge.Curve
                                            Using ExtCurve
                                                If ExtCurve.IsLine Or ExtCurve.IsLineSegment Then
                                                    LineCount += 1
                                                ElseIf ExtCurve.IsCircularArc Then
                                                    ' Because exactly one arc is required, the last arc
                                                    ' index recorded is the only one.
                                                    ArcIndex = i
                                                    CirCount += 1
                                                End If
                                            End Using
                                        End Using
                                    Next
                                End If
                            End Using
                        End Using
                        If LineCount = 4 And CirCount = 1 Then
                            Found = True
                        End If
                    End If

                    If Found Then
                        MidFeatureEdge = brp.Faces.ElementAtOrDefault(FaceIndex)
                        Using MidFeatureEdge
                            BL = MidFeatureEdge.Loops.ElementAtOrDefault(0)
                            Using BL
                                TargetEdge2 = BL.Edges.ElementAtOrDefault(ArcIndex)
                                ' The neighbours wrap around the loop: an arc at index 0 takes
                                ' edge 4 as its predecessor, and an arc at index 4 takes edge 0 as
                                ' its successor.
                                If ArcIndex - 1 < 0 Then
                                    TargetEdge1 = BL.Edges.ElementAtOrDefault(BL.Edges.Count - 1)
                                Else
                                    TargetEdge1 = BL.Edges.ElementAtOrDefault(ArcIndex - 1)
                                End If
                                If ArcIndex + 1 > BL.Edges.Count - 1 Then
                                    TargetEdge3 = BL.Edges.ElementAtOrDefault(0)
                                Else
                                    TargetEdge3 = BL.Edges.ElementAtOrDefault(ArcIndex + 1)
                                End If
                            End Using
                        End Using

                        ' Re-checks the fetched edges: the predecessor and successor must be lines
                        ' and the middle edge an arc, or nothing is built.
                        ExtCurve = TargetEdge1.Curve
                        Using ExtCurve
                            If ExtCurve.IsLine Or ExtCurve.IsLineSegment Then
                            Else
                                Found = False
                            End If
                        End Using

                        ExtCurve = TargetEdge2.Curve
                        Using ExtCurve
                            If ExtCurve.IsCircularArc Then
                            Else
                                Found = False
                            End If
                        End Using

                        ExtCurve = TargetEdge3.Curve
                        Using ExtCurve
                            If ExtCurve.IsLine Or ExtCurve.IsLineSegment Then
                            Else
                                Found = False
                            End If
                        End Using

                        If Found Then
                            ' The vertical span of the context points becomes both the extrusion
                            ' depth and the numeric suffix of the entity name.
                            Dim FrontHt As Double = Math.Abs(maxPt.Z - minPt.Z)

                            Dim planeVector As New Vector3d(0, 0, 1)

                            ' The world XY plane through the origin. Converting onto it drops Z,
                            ' so the profile sits at elevation 0 until mat is applied.
                            Dim pLoc As New Plane(New Point3d(0.0, 0.0, 0.0), New Vector3d(0.0, 0.0, 1.0))

                            Curve = TargetEdge1.Curve
                            Point1 = Curve.StartPoint
                            Point2 = Curve.EndPoint
                            Curve.Dispose()
                            ExtCurve = TargetEdge2.Curve
                            Using ExtCurve
                                ' The middle of three sample points lies on the arc between its
                                ' ends and serves as the mid point for the bulge.
                                Point4 = ExtCurve.GetSamplePoints(3)(1).Point
                                Arc = ExtCurve.NativeCurve
                                Using Arc
                                    Radius = Arc.Radius
                                    TargetEdge2.Curve.GetLength(TargetEdge2.Curve.GetParameterOf(TargetEdge2.Curve.StartPoint),
                                                                TargetEdge2.Curve.GetParameterOf(TargetEdge2.Curve.EndPoint), MinimumEdgeLength)

                                    Point3 = Arc.StartPoint
                                    Point5 = Arc.EndPoint
                                    tPoint = Arc.Center
                                    Radius = Arc.Radius

                                    Curve = TargetEdge3.Curve
                                    Point6 = Curve.StartPoint
                                    Point7 = Curve.EndPoint
                                End Using
                            End Using

                            ' After this swap, Point1 is the first line's endpoint farther from
                            ' the arc centre and Point2 the nearer one. For example, of two
                            ' endpoints at distances 2.0 and 0.5, the one at 0.5 becomes Point2,
                            ' so the path runs from the free end towards the arc.
                            If Point1.DistanceTo(tPoint) < Point2.DistanceTo(tPoint) Then
                                Dim temp As Point3d = Point1
                                Point1 = Point2
                                Point2 = temp
                            End If

                            ' The arc start is set to the end nearer Point2, and the third line to
                            ' start near the arc's far end. This gives the chain Point1,
                            ' Point2≈Point3, Point5≈Point6, Point7.
                            If Point5.DistanceTo(Point2) < Point3.DistanceTo(Point2) Then
                                Dim temp As Point3d = Point3
                                Point3 = Point5
                                Point5 = temp
                            End If
                            If Point7.DistanceTo(Point5) < Point6.DistanceTo(Point5) Then
                                Dim temp As Point3d = Point6
                                Point6 = Point7
                                Point7 = temp
                            End If

                            ' Vertices and bulges are added in pairs: Point1 with 0, Point2 with
                            ' the arc bulge, Point6 with 0 and Point7 with 0. Point3 and Point5
                            ' are never added, so the arc segment runs from Point2 to Point6 and
                            ' relies on those points coinciding with the arc ends.
                            pPt1 = Point1.Convert2d(pLoc)
                            Points.Add(pPt1)
                            Bulges.Add(0.0)

                            pPt2 = Point2.Convert2d(pLoc)
                            Points.Add(pPt2)

                            pPt1 = Point3.Convert2d(pLoc)
                            pPt2 = Point4.Convert2d(pLoc)
                            pPt3 = Point5.Convert2d(pLoc)
                            Vertices(0) = pPt1.X
                            Vertices(1) = pPt1.Y
                            CPVertices(0) = pPt2.X
                            CPVertices(1) = pPt2.Y
                            PrevVertices(0) = pPt3.X
                            PrevVertices(1) = pPt3.Y
                            ' The start, middle sample and end coordinates of the arc are passed
                            ' in this order, and the result becomes the bulge of the Point2
                            ' vertex.
                            CalcBulge = SupportFunctions.Bulge3pts(Vertices, CPVertices, PrevVertices)
                            Bulges.Add(CalcBulge)

                            pPt3 = Point6.Convert2d(pLoc)
                            Points.Add(pPt3)
                            Bulges.Add(0.0)

                            Part4 = Point7.Convert2d(pLoc)
                            Points.Add(Part4)
                            Bulges.Add(0.0)

                            ' The polyline is left open. A +Z normal with negative thickness
                            ' extrudes it downwards by FrontHt.
                            Dim pline As New Polyline
                            pline.SetDatabaseDefaults()
                            pline.Normal = planeVector
                            pline.Thickness = -FrontHt
                            pline.Elevation = pLoc.PointOnPlane.Z

                            For i As Integer = 0 To Points.Count - 1
                                pline.AddVertexAt(i, New Point2d(Points(i).X, Points(i).Y), Bulges(i), 0, 0)
                            Next

                            ' The profile is built in local XY and only then moved into place by
                            ' the context matrix. The name appends FrontHt, converted by
                            ' ConvertToMeasure and formatted to Settings.Decs decimals.
                            pline.TransformBy(mat)
                            _acad.AddEntity(pline, "HMIL2EW_" & FormatNumber(SupportFunctions.ConvertToMeasure(FrontHt), Settings.Decs), False)
                            completed = True
                            Curve.Dispose()
                            Arc.Dispose()
                        End If

                        ' The three loop edges are released whether or not a polyline was
                        ' produced.
                        TargetEdge1.Dispose()
                        TargetEdge2.Dispose()
                        TargetEdge3.Dispose()
                    End If
                End If
            End If
        End Using

    End Sub

End Class
