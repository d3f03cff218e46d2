Imports System.Math
Imports System.Collections.Generic
Imports cimSCIMInterface.SCIMInterface
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.BoundaryRepresentation

Partial Module SupportFunctions
    Dim _CurrentProfileEnt As Entity

    ''' <summary>
    ''' Scale for the 0.001 start-point tolerance in NewStartPoint.
    ''' </summary>
    Public Property Units As Double = 1.0

    Dim _tolAchieved As Double = 0.0



    Public Sub Initialize(ByRef ent As Entity)

        _CurrentProfileEnt = ent

    End Sub

    ''' <summary>
    ''' Approximates the ellipse by a closed polyline of 80 arcs, each fitted through the points at
    ''' its start, middle and end angle.
    ''' </summary>
    Public Function EllipseToPline(ByRef Ellipse As Ellipse) As Polyline

        'geometrical data neaded to create the DB entities
        Dim EllipsePoly As New Polyline
        Dim VertexColl As New Point3dCollection
        Dim bulgeColl As New DoubleCollection

        'initialize process variables
        Dim StartAng As Double = 0.0
        Dim P1, P2, P3 As Point3d
        Dim P1array(1), P2array(1), P3array(1) As Double

        Dim Elevation As Double = Ellipse.StartPoint.Z
        Dim Bulge As Double

        'constant degree aperture of the arcs
        Dim ArcAperture(19) As Double
        ' Each group of apertures sums to 22.5 degrees (8 x 2.8125, 6 x 3.75, 4 x 5.625, 2 x
        ' 11.25). So the 20 arcs of one quarter span exactly 90 degrees, and the four quarters
        ' close the full 360.
        ArcAperture(0) = 2.8125 : ArcAperture(1) = ArcAperture(0)
        ArcAperture(2) = ArcAperture(0) : ArcAperture(3) = ArcAperture(0)
        ArcAperture(4) = ArcAperture(0) : ArcAperture(5) = ArcAperture(0)
        ArcAperture(6) = ArcAperture(0) : ArcAperture(7) = ArcAperture(0)

        ArcAperture(8) = 3.75 : ArcAperture(9) = ArcAperture(8)
        ArcAperture(10) = ArcAperture(8) : ArcAperture(11) = ArcAperture(8)
        ArcAperture(12) = ArcAperture(8) : ArcAperture(13) = ArcAperture(8)

        ArcAperture(14) = 5.625 : ArcAperture(15) = ArcAperture(14)
        ArcAperture(16) = ArcAperture(14) : ArcAperture(17) = ArcAperture(14)

        ArcAperture(18) = 11.25 : ArcAperture(19) = ArcAperture(18)

        Dim Ang2 As Double
        Dim Ang2A As Double
        Dim Ang2B As Double
        Dim ParA As Double
        Dim ParC As Double

        'initialize process variables
        Dim Step_ As Integer = 1
        Dim Start As Integer = 0
        Dim Ending As Integer = 19

        'now loop on the four quarters, each made up of 20 arcs
        Dim Quarter As Integer
        Dim i As Integer
        For Quarter = 1 To 4
            For i = Start To Ending Step Step_

                'the start angle of this arc is the ending angle of the last arc
                Ang2 = StartAng

                'get coordinates for next points to add
                Ang2B = Ang2 + ArcAperture(i)

                ' P1, P2 and P3 are the start, angular middle and end of this arc. The bulge
                ' through them approximates the ellipse between P1 and P3.
                ParA = Ellipse.GetParameterAtAngle(Radians(Ang2))
                P1 = Ellipse.GetPointAtParameter(ParA)

                P1array(0) = P1.X
                P1array(1) = P1.Y

                Ang2A = Ellipse.GetParameterAtAngle(Radians((Ang2 + Ang2B) / 2))
                P2 = Ellipse.GetPointAtParameter(Ang2A)

                P2array(0) = P2.X
                P2array(1) = P2.Y

                ParC = Ellipse.GetParameterAtAngle(Radians(Ang2B))
                P3 = Ellipse.GetPointAtParameter(ParC)

                P3array(0) = P3.X
                P3array(1) = P3.Y

                Bulge = Bulge3pts(P1array, P2array, P3array)

                VertexColl.Add(New Point3d(P1.X, P1.Y, P1.Z))
                bulgeColl.Add(Bulge)

                'set new start to the ending angle of this arc
                StartAng = Ang2B

            Next i

            'alternate the order of the apertures for every quarter
            If Step_ = 1 Then
                Start = 19
                Ending = 0
                Step_ = -1
            Else
                Start = 0
                Ending = 19
                Step_ = 1
            End If
        Next Quarter

        'the bulge values are calculated -> the polyline can be created !
        'create the polyline

        For i = 0 To VertexColl.Count - 1
            ' Only X and Y are kept and the polyline keeps its default normal. The result follows
            ' the ellipse only when the ellipse lies parallel to the XY plane, with its height
            ' taken from Elevation.
            EllipsePoly.AddVertexAt(i, New Point2d(VertexColl(i).X, VertexColl(i).Y), bulgeColl(i), 0.0, 0.0)
        Next i
        ' After 80 arcs P3 sits at 360 degrees, on the first vertex. It is added with zero bulge
        ' to end the last arc.
        EllipsePoly.AddVertexAt(VertexColl.Count, New Point2d(P3.X, P3.Y), 0, 0, 0)

        EllipsePoly.Closed = True
        EllipsePoly.Elevation = Elevation

        Return EllipsePoly

    End Function
    Public Function Radians(ByVal Dgrs As Double) As Double
        Radians = Dgrs * (Math.PI / 180)
    End Function
    'takes three points and returns the bulge
    'criteria
    'no point coincidence:
    'pt1<>pt2  pt2<>pt3   pt1<>pt3
    'Inputs
    'pt1()     pt2()      pt3()          X,Y of points in UCS
    'Output
    'Bulge3pts                        bulge  value
    Public Function Bulge3pts(ByVal pt1() As Double, ByVal pt2() As Double, _
    ByVal pt3() As Double) As Double

        Dim a As Double, b As Double
        a = Distance(pt1(0), pt1(1), pt3(0), pt3(1))
        b = Angle2Points(pt2(0), pt2(1), pt1(0), pt1(1)) - _
        Angle2Points(pt2(0), pt2(1), pt3(0), pt3(1))
        Dim radius As Double
        ' By the law of sines the chord equals 2 * R * sin of the inscribed angle at pt2. The sign
        ' of b, and so of radius, follows the turning direction from pt1 through pt2 to pt3. It is
        ' used below to make the bulge negative for a clockwise arc. Example: pt1 (1,0), pt2
        ' (0,1), pt3 (-1,0) give b = 90 degrees and a positive radius.
        radius = a / (2.0 * Sin(b))
        Dim alpha As Double = Asin(a / (2.0 * radius))
        'identify the bulge orientation (convexity)

        Dim intAngle As Double
        intAngle = Abs(Angle2Points(pt1(0), pt1(1), pt3(0), pt3(1)) - Angle2Points(pt1(0), pt1(1), pt2(0), pt2(1)))
        If intAngle > PI Then intAngle = Abs(intAngle - 2 * PI)

        Dim intAngle_2 As Double
        intAngle_2 = Abs(Angle2Points(pt3(0), pt3(1), pt1(0), pt1(1)) - Angle2Points(pt3(0), pt3(1), pt2(0), pt2(1)))
        If intAngle_2 > PI Then intAngle_2 = Abs(intAngle_2 - 2 * PI)
        ' The base angles at pt1 and pt3 of triangle pt1-pt2-pt3 add up to half the arc's included
        ' angle. A bulge is the tangent of a quarter of the included angle, so it is tan of half
        ' their sum. Example: a half circle with pt2 at its top has base angles of 45 degrees
        ' each, giving tan(45°) = 1.
        Bulge3pts = Tan(2.0 * (intAngle + intAngle_2) / 4.0)

        If radius < 0.0 Then
            Bulge3pts = Bulge3pts * -1.0
        End If
    End Function
    'distance between two points
    'Inputs
    'x1  y1    X2   Y2     points coordinates
    'Output
    'Distance                         distance
    Public Function Distance(ByVal X1 As Double, ByVal Y1 As Double, _
     ByVal X2 As Double, ByVal Y2 As Double) _
     As Double
        Distance = Sqrt((X1 - X2) * (X1 - X2) + (Y1 - Y2) * (Y1 - Y2))
    End Function
    'it returns the angle between X axis and the line through two points
    'taking as zero the --> direction and increasing counter clockwise
    'Inputs
    'x1  y1   x2   y2                 coordinates of the two points
    'Output
    'Angle2Points                     angle in radians
    Public Function Angle2Points(ByVal x1 As Double, ByVal y1 As Double, _
    ByVal X2 As Double, ByVal Y2 As Double) _
     As Double

        Dim dX As Double                     'X distance
        Dim dY As Double                     'Y distance
        'dX and dY are calculated
        dX = X2 - x1
        dY = Y2 - y1
        'the angle is determined
        If Abs(dX) < 0.00000001 Then         'the line is vertical
            If dY > 0.0 Then                'above
                Angle2Points = 0.5 * PI
            Else                            'below
                Angle2Points = 1.5 * PI
            End If
        ElseIf Abs(dY) < 0.00000001 Then     'the line is horizontal
            If dX > 0.0 Then                'to the right
                Angle2Points = 0.0
            Else                            'to the left
                Angle2Points = PI
            End If
        ElseIf dX > 0.0 And dY > 0.0 Then   '1st quandrant
            Angle2Points = Abs(Atan(dY / dX))
        ElseIf dX > 0.0 And dY < 0.0 Then   '4th quandrant
            Angle2Points = 2 * PI - Abs(Atan(dY / dX))
        ElseIf dX < 0.0 And dY > 0.0 Then   '2nd quandrant
            Angle2Points = PI - Abs(Atan(dY / dX))
        Else                                '3rd quandrant
            Angle2Points = PI + Abs(Atan(dY / dX))
        End If
    End Function
    'Returns the mid point of the longest segment (straight or arc) of a polyline
    'Inputs
    'Pline        polyline entity
    'Output
    'GetMidPointofLongestSegment      mid point of the longest segment

    Public Function GetMidPointofLongestSegment(ByRef Pline As Polyline) As Point3d
        ' -----> Variable declaration
        Dim Point1 As Point3d
        Dim i As Integer = 0
        ' The strict comparison below keeps the earliest of equally long segments, and this very
        ' low start means the first segment is always taken.
        Dim MaxLength As Double = -9999999.0
        Dim Lgt As Double
        Dim MaxI As Integer
        Dim x As Double
        Dim y As Double

        Dim PointA(1), PointB(1), CenterPoint(1), MidPoint(1) As Double
        Dim Start_Angle, Arc_Radius, end_Angle, Diff_Angle As Double

        Dim startPoint, endPoint As Point3d

        For i = 0 To Pline.NumberOfVertices - 1
            If Pline.GetBulgeAt(i) = 0 Then
                ' ----> Let's make clear that the segment is a straight segment 
                Point1 = Pline.GetPoint3dAt(i)
                PointA(0) = Point1.X
                PointA(1) = Point1.Y
                ' For the last vertex of an open polyline Point1 stays on that vertex, so the
                ' segment measures zero.
                If i <> Pline.NumberOfVertices - 1 Then
                    Point1 = Pline.GetPoint3dAt(i + 1)
                Else
                    If Pline.Closed Then
                        Point1 = Pline.GetPoint3dAt(0)
                    End If
                End If
                PointB(0) = Point1.X
                PointB(1) = Point1.Y
                Lgt = GeoDistance(PointA(0), PointA(1), PointB(0),
                                  PointB(1))
            Else
                ' ----> Let's calculate the length of this circle segment
                end_Angle = Pline.GetBulgeAt(i)
                Point1 = Pline.GetPoint3dAt(i)
                PointA(0) = Point1.X
                PointA(1) = Point1.Y

                If i <> Pline.NumberOfVertices - 1 Then
                    Point1 = Pline.GetPoint3dAt(i + 1)

                Else
                    If Pline.Closed Then
                        Point1 = Pline.GetPoint3dAt(0)

                    End If
                End If

                PointB(0) = Point1.X
                PointB(1) = Point1.Y

                CenterPoint = GeoFind_Arc_Center(end_Angle, PointA, PointB)
                Arc_Radius = GeoDistance(CenterPoint(0), CenterPoint(1), PointA(0), PointA(1))

                Dim direction As Double = 1

                If end_Angle < 0 Then
                    direction = -1
                End If

                ' The included angle of a bulge arc is 4 * atan(bulge). Example: bulge 1 gives PI,
                ' a half circle of length PI * radius.
                Diff_Angle = Math.Abs(4 * Math.Atan(end_Angle))

                Lgt = Arc_Radius * Diff_Angle
            End If


            If Lgt > MaxLength Then
                MaxLength = Lgt
                MaxI = i
            End If
        Next i

        If Pline.GetBulgeAt(MaxI) = 0 Then
            ' ----> Let's make clear that the segment is a straight segment 
            startPoint = Pline.GetPoint3dAt(MaxI)
            If MaxI <> Pline.NumberOfVertices - 1 Then
                endPoint = Pline.GetPoint3dAt(MaxI + 1)
            Else
                If Pline.Closed Then
                    endPoint = Pline.GetPoint3dAt(0)
                End If
            End If
            ' The mid point is returned with Z = 0, whatever the polyline's elevation or vertex
            ' heights.
            x = (startPoint.X + endPoint.X) / 2.0
            y = (startPoint.Y + endPoint.Y) / 2.0
            GetMidPointofLongestSegment = New Point3d(x, y, 0.0)
        Else
            ' ----> Let's calculate the mid point of this circle segment
            end_Angle = Pline.GetBulgeAt(MaxI)
            Point1 = Pline.GetPoint3dAt(MaxI)
            PointA(0) = Point1.X
            PointA(1) = Point1.Y

            If MaxI <> Pline.NumberOfVertices - 1 Then
                Point1 = Pline.GetPoint3dAt(MaxI + 1)

            Else
                If Pline.Closed Then
                    Point1 = Pline.GetPoint3dAt(0)

                End If
            End If

            PointB(0) = Point1.X
            PointB(1) = Point1.Y

            CenterPoint = GeoFind_Arc_Center(end_Angle, PointA, PointB)

            Start_Angle = Angle2Points(CenterPoint(0), CenterPoint(1), PointA(0), PointA(1))

            Dim locEnd_Angle As Double = Angle2Points(CenterPoint(0), CenterPoint(1), PointB(0), PointB(1))

            Arc_Radius = GeoDistance(CenterPoint(0), CenterPoint(1), PointA(0), PointA(1))

            Dim direction As Double = 1

            ' A positive bulge runs counterclockwise, so the mid angle is reached by adding half
            ' the included angle; a negative bulge subtracts it.
            If end_Angle < 0 Then
                direction = -1
            End If

            Diff_Angle = Math.Abs(4 * Math.Atan(end_Angle))

            MidPoint = GeoPolar(CenterPoint(0), CenterPoint(1), Geonormarc(Start_Angle + Diff_Angle / 2 * direction),
                                Arc_Radius)

            GetMidPointofLongestSegment = New Point3d(MidPoint(0), MidPoint(1), 0)
        End If
    End Function

    'This function is used to adjust a closed region. It adds a start point at the given point and
    'moves all other vertices accordingly.
    Public Sub NewStartPoint(ByRef Pline As Polyline, ipt As Point3d)
        Dim PlOMy As Polyline = Nothing

        Dim SplitColl As New Point3dCollection
        Dim spltResultsDBvector As DBObjectCollection

        Dim newVertC As Integer
        Dim CrossPar(1) As Integer

        Dim VrtX As Point3d
        Dim lop As Integer
        Dim SpltC As Curve


        Dim SplitColl1StPt As Point3d
        Dim SplitColl2StPt As Point3d

        Dim CycClosed As Boolean

        Dim LocPoint3D As Point3d
        Dim TempIpt As Point3d

        Try
            ' The requested point is first pulled onto the polyline without extending it. Nothing
            ' is done when it lies within 0.001 x Units of the current start.
            TempIpt = Pline.GetClosestPointTo(ipt, False)
            If Pline.StartPoint.DistanceTo(TempIpt) < 0.001 * Units Then
                Exit Sub
            End If

            CycClosed = Pline.Closed

            SplitColl.Add(TempIpt)

            spltResultsDBvector = Pline.GetSplitCurves(SplitColl)

            SpltC = spltResultsDBvector(0)

            SplitColl1StPt = SpltC.StartPoint.TransformBy(Pline.Ecs)

            If spltResultsDBvector.Count = 2 Then
                SpltC = spltResultsDBvector(1)

                SplitColl2StPt = SpltC.StartPoint.TransformBy(Pline.Ecs)
            End If

            ' With a single split piece CrossPar stays (0, -1), so only piece 0 is copied.
            CrossPar(1) = -1

            If spltResultsDBvector.Count = 2 Then

                ' With two pieces, the one whose start lies nearer the split point is copied
                ' first, so the rebuilt vertex list begins at that point.
                If SplitColl1StPt.DistanceTo(TempIpt.TransformBy(Pline.Ecs)) < SplitColl2StPt.DistanceTo(TempIpt.TransformBy(Pline.Ecs)) Then
                    CrossPar(0) = 0
                    CrossPar(1) = 1
                Else
                    CrossPar(0) = 1
                    CrossPar(1) = 0
                End If


            End If


            Dim VertsColl As New Point3dCollection
            Dim bulgeColl As New DoubleCollection
            For lop2 = 0 To 1
                lop = CrossPar(lop2)
                If lop = -1 Then
                    Exit For
                End If

                'polyline from curve-ring

                PlOMy = spltResultsDBvector(lop).Clone


                ' Each piece's last vertex is skipped because it coincides with the next piece's
                ' first vertex. For a closed outline the final end point equals the new start, and
                ' closing supplies that segment.
                For newVertC = 0 To PlOMy.NumberOfVertices - 2

                    VrtX = PlOMy.GetPoint3dAt(newVertC)

                    'transform in regards to the UCS
                    VrtX = VrtX.TransformBy(Pline.Ecs.Inverse())
                    VertsColl.Add(New Point3d(VrtX.x, VrtX.y, 0.0))

                    'is added with transformation to the NULL coordinate system
                    bulgeColl.Add(PlOMy.GetBulgeAt(newVertC))
                Next

                LocPoint3D = PlOMy.GetPoint3dAt(PlOMy.NumberOfVertices - 1)
                LocPoint3D = LocPoint3D.TransformBy(Pline.Ecs.Inverse())

                PlOMy.Dispose()
            Next


            ' An open polyline gets its final end point back here, with zero bulge since no
            ' segment starts from it.
            If Not CycClosed Then
                'polyline from curve-ring
                VertsColl.Add(New Point3d(LocPoint3D.x, LocPoint3D.y, 0.0))
                'is added with transformation to the NULL coordinate system
                bulgeColl.Add(0.0)
            End If

            SpltC.Dispose()

            spltResultsDBvector(0).Dispose()
            If spltResultsDBvector.Count = 2 Then
                spltResultsDBvector(1).Dispose()
            End If


            spltResultsDBvector.Dispose()

            ' Pline must be open for write. Its existing vertices are overwritten in place and any
            ' extra ones appended below, so the same object keeps its identity.
            For i = 0 To Pline.NumberOfVertices - 1
                If i <= VertsColl.Count - 1 Then
                    Pline.SetPointAt(i, New Point2d(VertsColl(i).x, VertsColl(i).y))
                    Pline.SetBulgeAt(i, bulgeColl(i))
                End If
            Next

            If VertsColl.Count > Pline.NumberOfVertices Then
                For i = Pline.NumberOfVertices To VertsColl.Count - 1
                    Pline.AddVertexAt(i, New Point2d(VertsColl(i).x, VertsColl(i).y), bulgeColl(i), 0.0, 0.0)
                Next
            End If

            VertsColl.Dispose()
        Catch ex As System.Exception
            MsgBox("Exception. NewStartPoint: " & ex.Message, MsgBoxStyle.Critical, "Solid-CIM 3D")
        End Try
    End Sub

    'Returns the min and max points of a loop polyline
    Public Sub GetMinMaxOfLoop(ByRef lp As Autodesk.AutoCAD.BoundaryRepresentation.BoundaryLoop, ByRef minpt As Point3d, ByRef maxpt As Point3d)

        'Set initial values for nomIn:
        Dim MinX As Double = 999999.9
        ' These start values bound the result. A loop with no edges returns a minimum above the
        ' maximum, and extents beyond ±999999.9 are not captured.
        Dim MinY As Double = 999999.9
        Dim MinZ As Double = 999999.9
        Dim MaxX As Double = -999999.9
        Dim MaxY As Double = -999999.9
        Dim MaxZ As Double = -999999.9

        'Now use the edges to find the extremes
        Dim bb As BoundBlock3d
        Dim minP As Point3d
        Dim maxP As Point3d
        Try
            For Each edg As Autodesk.AutoCAD.BoundaryRepresentation.Edge In lp.Edges
                ' Each edge is disposed as soon as its bound block has been read.
                Using edg
                    bb = edg.BoundBlock
                    minP = bb.GetMinimumPoint
                    maxP = bb.GetMaximumPoint
                    If minP.X < MinX Then MinX = minP.X
                    If minP.Y < MinY Then MinY = minP.Y
                    If minP.Z < MinZ Then MinZ = minP.Z
                    If maxP.X > MaxX Then MaxX = maxP.X
                    If maxP.Y > MaxY Then MaxY = maxP.Y
                    If maxP.Z > MaxZ Then MaxZ = maxP.Z
                End Using
            Next
        Catch ex As System.Exception
            'fall back to the bounding block of the whole loop
            bb = lp.BoundBlock
            ' The whole-loop box replaces any values gathered from edges before the failure.
            maxP = bb.GetMaximumPoint
            minP = bb.GetMinimumPoint
            MinX = minP.X
            MinY = minP.Y
            MinZ = minP.Z
            MaxX = maxP.X
            MaxY = maxP.Y
            MaxZ = maxP.Z
        End Try

        minpt = New Point3d(MinX, MinY, MinZ)
        maxpt = New Point3d(MaxX, MaxY, MaxZ)

    End Sub
    Public Function IsPointOnPlane(normal As Vector3d, PointOnPlane As Point3d, NewPoint As Point3d) As Boolean
        'The Dot Product is the product of the lengths of the two vectors multiplied by the cosine of
        'the angle between them.
        'Thus, for vectors A and B:

        'Dot Product = A.B = |A| * |B| * cos(angle)

        IsPointOnPlane = False
        Dim p1 As Vector3d = New Vector3d(PointOnPlane.X, PointOnPlane.Y, PointOnPlane.Z)
        Dim p2 As Vector3d = New Vector3d(NewPoint.X, NewPoint.Y, NewPoint.Z)
        Dim p As Vector3d = p1.Subtract(p2)

        ' The WPF Vector3D of the first commit is not in Mono; the AutoCAD Vector3d gives the same dot product.

        ' The normal is not normalised here, so the 0.001 limit applies to the distance from the
        ' plane times the normal's length. Example: with normal (0,0,1), a plane through z = 5 and
        ' a point at z = 5.0005, the dot product is -0.0005 and the point counts as on the plane.
        ' This tolerance is not scaled by Units.
        If Math.Abs(p.DotProduct(normal)) < 0.001 Then
            IsPointOnPlane = True
        Else
            IsPointOnPlane = False
        End If
    End Function
    Public Function DoFacesSharePoint(sol As Solid3d, FaceIndex As Integer, FaceIndex2 As Integer,
                                      Optional OtherFaces As Microsoft.VisualBasic.Collection = Nothing, Optional AnyEdge As Boolean = False) As Boolean

        'This function checks whether two faces share at least one point with each other. The return value tells if they do share a point.
        Dim EdgesOfPlate1 As LoopEdgeCollection
        Dim EdgesOfPlate2 As LoopEdgeCollection

        Dim brep As New Brep(sol)

        Dim FaceToGoThrough As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim OtherFaces2 As New Microsoft.VisualBasic.Collection
        Dim CurrentlyDoneFaces As New List(Of Point3d)
        Using brep

            FaceToGoThrough = brep.Faces(FaceIndex)
            ' Only exterior loops are read. If a face has several, the last one is used, and inner
            ' loops are ignored.
            For Each FaceLoop As BoundaryLoop In FaceToGoThrough.Loops
                If FaceLoop.LoopType = LoopType.LoopExterior Then
                    EdgesOfPlate1 = FaceLoop.Edges

                End If
            Next
            FaceToGoThrough = brep.Faces(FaceIndex2)
            For Each FaceLoop As BoundaryLoop In FaceToGoThrough.Loops
                If FaceLoop.LoopType = LoopType.LoopExterior Then
                    EdgesOfPlate2 = FaceLoop.Edges
                End If
            Next

            If EdgesOfPlate1.Count > 0 And EdgesOfPlate2.Count > 0 Then
                ' ############## LOOP OVER EDGES ##################################################################
                For Each edge2 As Autodesk.AutoCAD.BoundaryRepresentation.Edge In EdgesOfPlate2
                    Using edge2
                        For Each edge As Autodesk.AutoCAD.BoundaryRepresentation.Edge In EdgesOfPlate1

                            Using edge

                                ' The faces count as sharing a point as soon as any edge of one
                                ' has a vertex equal to a vertex of the other. Returning here
                                ' leaves the Using blocks, which dispose the edges and the Brep.
                                If edge2.Vertex1.Equals(edge.Vertex1) Or edge2.Vertex1.Equals(edge.Vertex2) Or edge2.Vertex2.Equals(edge.Vertex1) Or edge2.Vertex2.Equals(edge.Vertex2) Then
                                    Return True
                                End If
                            End Using
                            edge.Dispose()
                        Next
                    End Using
                    edge2.Dispose()
                Next
            End If

        End Using

        brep.Dispose()
        Return False

    End Function
    Public Function ArePointsSimilar(Pt1 As Point3d, Pt2 As Point3d, tol As Double) As Boolean
        ' Each axis is compared separately against a strict limit, so the matching region is a
        ' cube, not a sphere. Example: with tol 0.01, points 0.009 apart on every axis match
        ' although their distance is about 0.0156.
        If Math.Abs(Pt1.X - Pt2.X) < tol Then
            If Math.Abs(Pt1.Y - Pt2.Y) < tol Then
                If Math.Abs(Pt1.Z - Pt2.Z) < tol Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

End Module
