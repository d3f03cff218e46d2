' Plan-view geometry helpers for polylines, circles, boundary-representation faces and extents,
' mostly working in the XY plane. MakePlineInCCWDir copies a polyline's vertices and bulges into
' collections and calls PlineDirection, whose signed area decides whether to reverse the curve. It
' can also orient an open polyline against a supplied solid midpoint. The signed area combines a
' straight-edge fan with the arc segments added by bulges. IsFeatureContainedInFeature first
' rejects by extents, then extracts each solid's flat-face outline at a Z level through
' ConvertLoopToEntity, turns circles into polylines with ConvertCircleToPline, and compares the
' two outlines by area and vertices. Tolerances and rounding read shared Settings values such as
' the cut-plane layer name, measurement system, increments and decimal count.
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Application = Autodesk.AutoCAD.ApplicationServices.Application
Imports System.ServiceModel.Channels

Partial Module SupportFunctions
#Region "Dimensions SF"
    ''' <summary>
    ''' Puts a polyline into counter-clockwise order in plan, reversing it in place with
    ''' ReverseCurve. Vertices and bulges are copied into Pts and Bulges so PlineDirection can score
    ''' the shape without touching the entity. Solid_Midpoint is a structure, so omitting it gives
    ''' the origin, and a midpoint exactly at the origin is treated the same as no midpoint by the
    ''' test further down.
    ''' </summary>
    Public Sub MakePlineInCCWDir(ByRef pline As Polyline, Optional ByRef Solid_Midpoint As Point3d = Nothing)
        Dim Pts As Point3dCollection = Nothing
        Dim Bulges As DoubleCollection = Nothing
        Dim Pt1 As Point3d

        ' noBulges stays True only when every vertex bulge is zero; the midpoint orientation step
        ' runs only for straight polylines.
        Dim noBulges As Boolean = True
        Pts = New Point3dCollection
        Bulges = New DoubleCollection

        For i As Integer = 0 To pline.NumberOfVertices - 1
            Pt1 = pline.GetPoint3dAt(i)
            Pts.Add(New Point3d(Pt1.X, Pt1.Y, Pt1.Z))
            If pline.GetBulgeAt(i) <> 0 Then noBulges = False
            Bulges.Add(pline.GetBulgeAt(i))
        Next

        ' A closed polyline repeats its first point so PlineDirection sees the closing segment;
        ' the bulge on the last real vertex already belongs to that segment, and the added 0.0
        ' keeps the bulge list as long as the point list.
        If pline.Closed Then
            Pt1 = pline.GetPoint3dAt(0)
            Pts.Add(New Point3d(Pt1.X, Pt1.Y, Pt1.Z))
            Bulges.Add(0.0)
        End If
        ' A negative signed area means clockwise, so the curve is flipped. An open straight
        ' two-vertex line scores zero and cannot take this branch; it is flipped instead when its
        ' normal points down, and Pts is swapped to match so the midpoint test below sees the new
        ' order.
        If PlineDirection(Pts, Bulges) < 0 Then
            pline.ReverseCurve()
        ElseIf pline.Closed = False And pline.NumberOfVertices = 2 And pline.Normal.Z < 0 Then
            pline.ReverseCurve()
            Dim tmppt As Point3d = Pts(0)
            Pts(0) = Pts(1)
            Pts(1) = tmppt
        End If

        ' Inserting the midpoint between the first two points turns a straight polyline into a
        ' triangle, whose signed area tells which side of the line the solid lies on.
        If (pline.Closed = False And Solid_Midpoint <> Nothing And noBulges) Then
            'has no bulges
            If (pline.NumberOfVertices > 2) Then
                ' For longer straight polylines the midpoint step runs only when IsPolylineALine
                ' accepts the points.
                If IsPolylineALine(Pts, pline) Then
                    Pts.Insert(1, Solid_Midpoint)
                    Bulges.Insert(1, 0.0)
                    If PlineDirection(Pts, Bulges) > 0 Then pline.ReverseCurve()
                End If
            Else
                ' Example: points (0,0) and (10,0) with midpoint (5,-3) give 0.5*(5*3 - (-3)*5) =
                ' 15, which is positive, so the line is reversed to run from (10,0) to (0,0) and
                ' the midpoint ends up on its left.
                Pts.Insert(1, Solid_Midpoint)
                Bulges.Insert(1, 0.0)
                If PlineDirection(Pts, Bulges) > 0 Then pline.ReverseCurve()
            End If
        End If


    End Sub
    ''' <summary>
    ''' Returns the signed plan area enclosed by Pts, treated as a polygon that closes back to
    ''' Pts(0), with Bulges(i) describing the segment from Pts(i) to Pts(i+1). A positive result
    ''' means counter-clockwise and a negative one clockwise, and Z values are ignored. At least two
    ''' points are required, and Bulges must hold at least Pts.Count - 1 entries.
    ''' </summary>
    Public Function PlineDirection(ByRef Pts As Point3dCollection, ByRef Bulges As DoubleCollection) As Double
        Dim numVerts As Integer
        Dim p1 As Point3d
        Dim p2 As Point3d
        Dim p3 As Point3d
        Dim v1 As Vector3d
        Dim v2 As Vector3d
        Dim tmp As Double
        Dim Area As Double = 0
        Dim BulgeArea As Double = 0
        Dim i As Integer
        Dim inc As Integer = 0

        ' numVerts is the number of segments, one less than the point count.
        numVerts = Pts.Count - 1
        p1 = Pts.Item(0)
        p2 = Pts.Item(1)
        inc = 2

        ' This is a fan triangulation from Pts(0): each step adds half the cross product of
        ' consecutive edges, which equals the signed area of triangle Pts(0), p2, p3. Example:
        ' (0,0),(4,0),(4,3) gives 0.5*(4*3 - 0*0) = 6.
        For i = 0 To numVerts - 2
            p3 = Pts.Item(inc)
            v1 = p2 - p1
            v2 = p3 - p2
            tmp = 0.5 * (v1.X * v2.Y - v1.Y * v2.X)
            Area = Area + tmp
            p2 = p3
            inc = inc + 1
        Next

        Dim bulge As Double
        Dim fac As Double
        Dim theta As Double
        Dim KK As Double
        Dim JJ As Double
        Dim II As Double
        Dim sagitta As Double
        Dim radius As Double
        Dim lenSqr As Double
        Dim chord As Double
        Dim Vect As Vector3d

        ' Each arc segment adds or removes the area between its chord and its arc, signed like its
        ' bulge, so a closed polyline with bulges gets its true enclosed area.
        For i = 0 To numVerts - 1
            bulge = Bulges.Item(i)
            If bulge <> 0 Then
                p2 = Pts.Item(i)
                p3 = Pts.Item(i + 1)

                Vect = p3 - p2
                chord = Vect.X * Vect.X + Vect.Y * Vect.Y

                ' Bulges within 1e-8 of plus or minus one are snapped to exactly one, so
                ' near-semicircles take the half-circle formula.
                If Math.Abs(Math.Abs(bulge) - 1) < 0.00000001 Then
                    If bulge < 0 Then
                        bulge = -1
                    Else
                        bulge = 1
                    End If

                End If


                If Math.Abs(bulge) = 1 Then
                    ' Half-circle: the radius is half the chord, and the area is pi r² / 2 with
                    ' the bulge's sign.
                    radius = Distance(p2.X, p2.Y, p3.X, p3.Y) / 2
                    theta = 0.5
                    If bulge < 0 Then theta = -0.5
                    tmp = Math.PI * radius * radius * theta
                    BulgeArea = BulgeArea + tmp

                Else
                    ' The general case works on a chord of length one and scales by the squared
                    ' chord held in chord. Here sagitta is the radius for a unit chord, (b² + 1) /
                    ' (4|b|), and KK is the arc height |b|/2 minus that radius, which is the
                    ' negated centre-to-chord distance d. The sum II + JJ + KK is then the
                    ' circular segment area r²(pi/2 - asin(d/r)) - d/2.
                    sagitta = Math.Abs((bulge * bulge + 1) / bulge / 4)
                    lenSqr = sagitta * sagitta
                    KK = Math.Abs(bulge * 0.5) - sagitta
                    ' When the centre-to-chord ratio is near zero or its square reaches one, the
                    ' segment adds nothing; this keeps Sqrt real and the divisor inside Atan away
                    ' from zero.
                    If sagitta = 0 Or Math.Abs(KK * -1 / sagitta) < 0.00000001 Or _
                                KK * -1 / sagitta * (KK * -1 / sagitta) >= 1 Or _
                                Math.Sqrt(1 - KK * -1 / sagitta * (KK * -1 / sagitta)) < 0.00000001 Then
                        tmp = 0
                    Else
                        ' Example: bulge 0.5 on a chord of length 2 gives sagitta 0.625, KK -0.375
                        ' and ratio 0.6, so II + JJ + KK is about 0.1747; times chord 4 this is
                        ' about 0.699, the segment of a circle of radius 1.25.
                        fac = chord
                        If bulge < 0 Then fac = chord * -1

                        II = KK * Math.Sqrt(lenSqr - KK * KK)
                        JJ = Math.PI * lenSqr * 0.5
                        KK = -1 * lenSqr * Math.Atan(KK * -1 / sagitta / Math.Sqrt(1 - KK * -1 / sagitta * (KK * -1 / sagitta)))
                        tmp = fac * (II + JJ + KK)
                    End If
                    BulgeArea = BulgeArea + tmp
                End If
            End If
        Next
        PlineDirection = Area + BulgeArea


    End Function
    ''' <summary>
    ''' Appends aPline's vertices to the end of oPline in place, using 2D vertex coordinates and
    ''' bulges. Start and end widths are written as zero, and aPline's Closed flag is not carried
    ''' over.
    ''' </summary>
    Public Sub PolylineJoin2D(ByRef oPline As Polyline, ByRef aPline As Polyline)
        Dim st, j As Integer
        Dim ptAPline As Autodesk.AutoCAD.Geometry.Point2d, fixThis As Autodesk.AutoCAD.Geometry.Point2d, b As Double


        ' Trailing vertices of oPline that coincide with aPline's start within 1e-6 are removed,
        ' since that start point is added again below; at least one vertex always stays.
        If oPline.NumberOfVertices > 1 Then
            While oPline.NumberOfVertices > 1 And oPline.EndPoint.DistanceTo(aPline.StartPoint) < 0.000001
                oPline.RemoveVertexAt(oPline.NumberOfVertices - 1)
            End While
        End If

        ' st always equals oPline's vertex count, so each AddVertexAt appends.
        st = oPline.NumberOfVertices
        ptAPline = aPline.GetPoint2dAt(0)
        b = aPline.GetBulgeAt(0)

        oPline.AddVertexAt(st, New Autodesk.AutoCAD.Geometry.Point2d(ptAPline.X, ptAPline.Y), b, 0, 0)
        st = st + 1
        ' Each distinct point of aPline is held in ptAPline with bulge b and written only when the
        ' next distinct point is met, so runs of coincident vertices collapse into one; a
        ' duplicate only replaces the held bulge.
        For j = 1 To aPline.NumberOfVertices - 1
            fixThis = aPline.GetPoint2dAt(j)
            If fixThis.GetDistanceTo(ptAPline) < 0.000001 Then
                b = aPline.GetBulgeAt(j)
            Else
                Dim fixThisToo As Autodesk.AutoCAD.Geometry.Point2d
                fixThisToo = oPline.GetPoint2dAt(oPline.NumberOfVertices - 1)
                ' If the held point is already oPline's last vertex, which is the case for
                ' aPline's first point, nothing is written, and st is stepped back so the
                ' increment below leaves it unchanged.
                If fixThisToo.GetDistanceTo(ptAPline) > 0.000001 Then
                    oPline.AddVertexAt(st, New Autodesk.AutoCAD.Geometry.Point2d(ptAPline.X, ptAPline.Y), b, 0, 0)
                Else
                    st = st - 1
                End If
                ptAPline = fixThis
                b = aPline.GetBulgeAt(j)
                st = st + 1
            End If
            ' The final vertex of aPline is always written with its own bulge, which also flushes
            ' the last held point.
            If j = aPline.NumberOfVertices - 1 Then
                oPline.AddVertexAt(st, New Autodesk.AutoCAD.Geometry.Point2d(aPline.GetPoint2dAt(j).X, aPline.GetPoint2dAt(j).Y), aPline.GetBulgeAt(j), 0, 0)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Returns True when both end vertices of a brep edge lie within 0.001 of tcurve, measured in
    ''' plan; only the two ends are tested. The closest-point search does not extend tcurve, and
    ''' each closest point takes its vertex's Z so height differences don't count.
    ''' </summary>
    Public Function EdgOnCurve(ByVal edg As Autodesk.AutoCAD.BoundaryRepresentation.Edge, ByRef tcurve As Curve, ByVal mat As Autodesk.AutoCAD.Geometry.Matrix3d) As Boolean
        Dim OnCurve1 As Boolean = False
        Dim vertex1, vertex2 As Point3d, vertex1OnCurve, vertex2OnCurve As Point3d
        Dim dist1, dist2 As Double
        vertex1 = edg.Vertex1.Point
        vertex2 = edg.Vertex2.Point
        ' The vertices are moved by mat only when a cut-plane layer name is set and mat differs
        ' from the default Matrix3d value.
        If Settings.CutPlaneLayerName <> "" And mat <> Nothing Then
            vertex1 = vertex1.TransformBy(mat)
            vertex2 = vertex2.TransformBy(mat)
        End If

        vertex1OnCurve = tcurve.GetClosestPointTo(vertex1, False)
        vertex2OnCurve = tcurve.GetClosestPointTo(vertex2, False)
        vertex1OnCurve = New Point3d(vertex1OnCurve.X, vertex1OnCurve.Y, vertex1.Z)
        vertex2OnCurve = New Point3d(vertex2OnCurve.X, vertex2OnCurve.Y, vertex2.Z)

        dist1 = vertex1.DistanceTo(vertex1OnCurve)
        dist2 = vertex2.DistanceTo(vertex2OnCurve)

        If dist1 < 0.001 And dist2 < 0.001 Then
            OnCurve1 = True
        End If

        EdgOnCurve = OnCurve1
    End Function
    ''' <summary>
    ''' Tests whether a face, given by its bounding block, lies along tcurve in plan by checking the
    ''' four corners of the block's top rectangle at maximum Z. It returns True when both minimum-X
    ''' corners (Pt2 and Pt4a) or both maximum-X corners (Pt1a and Pt2a) are within 0.001 of the
    ''' curve. And binds tighter than Or, so the two pairs are tested independently.
    ''' </summary>
    Public Function FceOnCurve(ByRef BndBox As Geometry.BoundBlock3d, ByRef tcurve As Curve) As Boolean
        Dim OnCurve1 As Boolean = False
        Dim Pt1, Pt2, Pt3, Pt4 As Point3d
        Dim Pt1a, Pt2a, Pt3a, Pt4a As Point3d, Pt1OnCurve, Pt2OnCurve, Pt3OnCurve, Pt4OnCurve As Point3d
        Dim dist1, dist2, dist3, dist4 As Double
        Pt1 = BndBox.GetMinimumPoint
        Pt3 = BndBox.GetMaximumPoint
        Pt2 = New Point3d(Pt1.X, Pt1.Y, Pt3.Z)
        Pt1a = New Point3d(Pt3.X, Pt1.Y, Pt3.Z)
        Pt2a = New Point3d(Pt3.X, Pt3.Y, Pt3.Z)
        Pt4a = New Point3d(Pt1.X, Pt3.Y, Pt3.Z)
        Pt1OnCurve = tcurve.GetClosestPointTo(Pt2, False)
        Pt2OnCurve = tcurve.GetClosestPointTo(Pt1a, False)
        Pt3OnCurve = tcurve.GetClosestPointTo(Pt2a, False)
        Pt4OnCurve = tcurve.GetClosestPointTo(Pt4a, False)
        ' The closest points are lifted to the top Z so only the plan distance counts.
        Pt1OnCurve = New Point3d(Pt1OnCurve.X, Pt1OnCurve.Y, Pt3.Z)
        Pt2OnCurve = New Point3d(Pt2OnCurve.X, Pt2OnCurve.Y, Pt3.Z)
        Pt3OnCurve = New Point3d(Pt3OnCurve.X, Pt3OnCurve.Y, Pt3.Z)
        Pt4OnCurve = New Point3d(Pt4OnCurve.X, Pt4OnCurve.Y, Pt3.Z)
        dist1 = Pt2.DistanceTo(Pt1OnCurve)
        dist2 = Pt1a.DistanceTo(Pt2OnCurve)
        dist3 = Pt2a.DistanceTo(Pt3OnCurve)
        dist4 = Pt4a.DistanceTo(Pt4OnCurve)

        If (dist1 < 0.001 And dist4 < 0.001) Or dist2 < 0.001 And dist3 < 0.001 Then
            OnCurve1 = True
        End If

        FceOnCurve = OnCurve1
    End Function
    ''' <summary>
    ''' Rounds a distance to the nearest multiple of the dimension increment for the current
    ''' measurement system, or returns it unchanged when that increment is zero or negative.
    ''' </summary>
    Public Function ConvertToMeasure(ByVal dist As Double) As Double
        Dim numIncrements As Integer
        If Settings.Measurement = MeasureSetting.Imperial Then
            If Settings.DimIncrementInch > 0.0 Then
                ' Assigning the Double quotient to an Integer rounds to nearest with ties to even,
                ' so the remainder can be negative, and the check below only adds a step for an
                ' exact half that was rounded down. Example: 2.5 with increment 1 gives 2 and
                ' remainder 0.5, so the result is 3, while 2.6 gives 3 directly. A quotient beyond
                ' Integer range raises OverflowException.
                numIncrements = dist / Settings.DimIncrementInch
                If dist - (numIncrements * Settings.DimIncrementInch) >= (Settings.DimIncrementInch * 0.5) Then numIncrements = numIncrements + 1
                ConvertToMeasure = numIncrements * Settings.DimIncrementInch
            Else
                ConvertToMeasure = dist
            End If
        Else
            If Settings.DimIncrementMetric > 0.0 Then
                ' The metric increment uses the same rounding: 12.7 with increment 5 gives
                ' quotient 2.54, rounded to 3, remainder -2.3, so the result is 15.
                numIncrements = dist / Settings.DimIncrementMetric
                If dist - (numIncrements * Settings.DimIncrementMetric) >= Settings.DimIncrementMetric * 0.5 Then
                    numIncrements = numIncrements + 1
                    ConvertToMeasure = numIncrements * Settings.DimIncrementMetric
                Else
                    ConvertToMeasure = numIncrements * Settings.DimIncrementMetric
                End If
            Else
                ConvertToMeasure = dist
            End If

        End If
    End Function
    ''' <summary>
    ''' Returns the point lying dist further along the ray from refpt through pt; scaling the
    ''' refpt-to-pt vector by dist / length + 1 adds exactly dist to its length. Example: refpt
    ''' (0,0,0), pt (3,4,0) and dist 5 give factor 2 and point (6,8,0), and a negative dist moves
    ''' back toward refpt. If pt equals refpt the length is zero and the coordinates are not finite.
    ''' </summary>
    Public Function extendpt3D(ByVal pt As Geometry.Point3d, ByVal refpt As Geometry.Point3d, ByVal dist As Double) As Point3d
        Dim vect As Vector3d = New Vector3d(pt.X - refpt.X, pt.Y - refpt.Y, pt.Z - refpt.Z)
        Dim multby As Double = dist / vect.Length + 1.0
        vect = vect.MultiplyBy(multby)
        Return New Point3d(refpt.X + vect.X, refpt.Y + vect.Y, refpt.Z + vect.Z)
    End Function
    ''' <summary>
    ''' Builds a new Circle from the polyline's first segment, so segment 0 must be an arc. Centre
    ''' and radius come from that arc, while normal, layer, thickness and colour index are copied
    ''' from the polyline. The circle is not added to any database.
    ''' </summary>
    Public Function ConvertPlineToCircle(ByVal pline As Polyline) As Circle
        Dim tmpc As Circle
        Dim thickness As Double = pline.Thickness
        Dim layer As String = pline.Layer
        Dim elevation As Double = pline.Elevation
        Dim normal As Vector3d = pline.Normal
        Dim tmpdbl As Double
        Dim tmppt3d As Point3d
        Dim tmpclr As Integer = pline.ColorIndex
        Dim tmparc As CircularArc3d = pline.GetArcSegmentAt(0)
        tmpdbl = tmparc.Radius
        tmppt3d = tmparc.Center

        tmpc = New Circle(New Point3d(tmppt3d.X, tmppt3d.Y, tmppt3d.Z), normal, tmpdbl)
        tmpc.Layer = layer
        tmpc.Thickness = thickness
        tmpc.ColorIndex = tmpclr
        Return tmpc
    End Function
    ''' <summary>
    ''' Builds a closed four-vertex polyline through the circle's right, top, left and bottom
    ''' points. Each bulge of tan(pi/8), about 0.4142, makes a quarter-circle arc, because a bulge
    ''' is the tangent of a quarter of the included angle.
    ''' </summary>
    Public Function ConvertCircleToPline(ByVal circ As Circle) As Polyline
        Dim pline As Polyline = New Polyline
        pline.SetDatabaseDefaults() 'now pline has layer (I think) and color.
        pline.Normal = circ.Normal 'This sets the elevation of the polyline at the same time and rounds to Z.0
        ' Points are converted into the 2D coordinates of a plane through the origin with the
        ' circle's normal, which is the polyline's own coordinate system.
        Dim tmpplane As Plane = New Autodesk.AutoCAD.Geometry.Plane(New Point3d(0, 0, 0), circ.Normal)
        Dim tmpbulge As Double = Math.Tan(Math.PI / 8)
        Dim tmppt3d As Point3d = New Point3d(circ.Center.X + circ.Radius, circ.Center.Y, circ.Center.Z)
        Dim tmppt2d As Point2d = tmppt3d.Convert2d(tmpplane)
        pline.AddVertexAt(pline.NumberOfVertices, tmppt2d, tmpbulge, 0, 0)

        tmppt3d = New Point3d(circ.Center.X, circ.Center.Y + circ.Radius, circ.Center.Z)
        tmppt2d = tmppt3d.Convert2d(tmpplane)
        pline.AddVertexAt(pline.NumberOfVertices, tmppt2d, tmpbulge, 0, 0)

        tmppt3d = New Point3d(circ.Center.X - circ.Radius, circ.Center.Y, circ.Center.Z)
        tmppt2d = tmppt3d.Convert2d(tmpplane)
        pline.AddVertexAt(pline.NumberOfVertices, tmppt2d, tmpbulge, 0, 0)

        tmppt3d = New Point3d(circ.Center.X, circ.Center.Y - circ.Radius, circ.Center.Z)
        tmppt2d = tmppt3d.Convert2d(tmpplane)
        pline.AddVertexAt(pline.NumberOfVertices, tmppt2d, tmpbulge, 0, 0)

        ' Elevation is the centre's distance along the normal and replaces the value left by
        ' setting Normal.
        pline.Elevation = circ.Center.GetAsVector().DotProduct(circ.Normal)
        pline.Thickness = circ.Thickness
        pline.Layer = circ.Layer
        pline.Closed = True
        Return pline
    End Function
    ''' <summary>
    ''' Tests in plan whether two extents overlap by corner containment. It returns True when both
    ''' are the same box within 0.01 at min and max, or when any of extents1's four XY corners lies
    ''' within extents2 (edges included). Unless OneWay is set, it also returns True when any corner
    ''' of extents2 lies within extents1. Z only takes part in the identical-box test.
    ''' </summary>
    Public Function ShareExtents(ByVal extents1 As Extents3d, ByVal extents2 As Extents3d, Optional ByVal OneWay As Boolean = False) As Boolean
        'Define the extents1 box
        Dim pt31 As Point3d = extents1.MinPoint
        Dim pt32 As Point3d = extents1.MaxPoint
        Dim pt33 As Point3d = New Point3d(pt32.X, pt31.Y, pt31.Z)
        Dim pt34 As Point3d = New Point3d(pt31.X, pt32.Y, pt31.Z)

        'Define the extents2 box
        Dim pt41 As Point3d = extents2.MinPoint
        Dim pt42 As Point3d = extents2.MaxPoint
        Dim pt43 As Point3d = New Point3d(pt42.X, pt41.Y, pt41.Z)
        Dim pt44 As Point3d = New Point3d(pt41.X, pt42.Y, pt41.Z)

        'Test if any of extent1's points are located within extent2's box
        If pt31.DistanceTo(pt41) < 0.01 And pt32.DistanceTo(pt42) < 0.01 Then
            Return True
        ElseIf (pt31.X >= pt41.X And pt31.X <= pt42.X And pt31.Y >= pt41.Y And pt31.Y <= pt42.Y) Then
            Return True
        ElseIf pt32.X >= pt41.X And pt32.X <= pt42.X And pt32.Y >= pt41.Y And pt32.Y <= pt42.Y Then
            Return True
        ElseIf pt33.X >= pt41.X And pt33.X <= pt42.X And pt33.Y >= pt41.Y And pt33.Y <= pt42.Y Then
            Return True
        ElseIf pt34.X >= pt41.X And pt34.X <= pt42.X And pt34.Y >= pt41.Y And pt34.Y <= pt42.Y Then
            Return True
        End If

        'Optional check if any of extent2's points are located within extent1's box
        If Not OneWay Then
            If pt41.X >= pt31.X And pt41.X <= pt32.X And pt41.Y >= pt31.Y And pt41.Y <= pt32.Y Then
                Return True
            ElseIf pt42.X >= pt31.X And pt42.X <= pt32.X And pt42.Y >= pt31.Y And pt42.Y <= pt32.Y Then
                Return True
            ElseIf pt43.X >= pt31.X And pt43.X <= pt32.X And pt43.Y >= pt31.Y And pt43.Y <= pt32.Y Then
                Return True
            ElseIf pt44.X >= pt31.X And pt44.X <= pt32.X And pt44.Y >= pt31.Y And pt44.Y <= pt32.Y Then
                Return True
            End If
        End If

        Return False
    End Function
    ''' <summary>
    ''' Decides whether BottomSolid's outline lies within TopSolid's outline at height ZLevel. The
    ''' bottom's plan extents must first fit inside the top's padded extents. Each solid's flat face
    ''' at ZLevel then supplies an outline polyline, and the bottom outline must not be larger in
    ''' area than the top one (within 0.001), with every vertex inside it according to
    ''' IsPointInside. If either solid has no such face, the result rests on the extents check alone
    ''' and is True.
    ''' </summary>
    Public Function IsFeatureContainedInFeature(ByVal TopSolid As Solid3d, ByVal BottomSolid As Solid3d, ByVal ZLevel As Double) As Boolean
        Dim Loop1 As Collection
        Dim EndPt, ClosePt, Corner1, Corner2, PointA, PointB, PointC, PointD As Point3d
        Dim zfactor As Double

        Dim TopExtents As Extents3d = TopSolid.GeometricExtents() 'extents take into account entire shape associated with feature
        ' The two opposite vectors pad the top box in X and Y, so a bottom box touching its edges
        ' still counts as inside.
        TopExtents.ExpandBy(New Autodesk.AutoCAD.Geometry.Vector3d(0.001, 0.001, 0))
        TopExtents.ExpandBy(New Autodesk.AutoCAD.Geometry.Vector3d(-0.001, -0.001, 0))

        Dim Pt1 As Point3d = TopExtents.MinPoint 'extents take into account entire shape associated with feature
        Dim Pt3 As Point3d = TopExtents.MaxPoint 'extents take into account entire shape associated with feature
        Dim Pt2 As New Point3d(Pt3.X, Pt1.Y, Pt1.Z)
        Dim Pt4 As New Point3d(Pt1.X, Pt3.Y, Pt1.Z)

        Corner1 = BottomSolid.GeometricExtents.MinPoint
        Corner2 = BottomSolid.GeometricExtents.MaxPoint
        PointD = New Point3d(Corner2.X, Corner1.Y, Corner1.Z)
        PointC = New Point3d(Corner1.X, Corner2.Y, Corner1.Z)

        ' Quick rejection: all four plan corners of the bottom extents must lie inside the padded
        ' top extents.
        If Not ((Corner1.X >= Pt1.X And Corner1.X <= Pt3.X And Corner1.Y >= Pt1.Y And Corner1.Y <= Pt3.Y) And _
                  (Corner2.X >= Pt1.X And Corner2.X <= Pt3.X And Corner2.Y >= Pt1.Y And Corner2.Y <= Pt3.Y) And _
                  (PointD.X >= Pt1.X And PointD.X <= Pt3.X And PointD.Y >= Pt1.Y And PointD.Y <= Pt3.Y) And _
                  (PointC.X >= Pt1.X And PointC.X <= Pt3.X And PointC.Y >= Pt1.Y And PointC.Y <= Pt3.Y)) Then
            Return False
        End If
        Dim Brepface As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim Brepbase As Autodesk.AutoCAD.BoundaryRepresentation.Brep
        Dim loopedg As Autodesk.AutoCAD.BoundaryRepresentation.BoundaryLoop
        Dim BBox As Geometry.BoundBlock3d = Nothing
        Dim thisfeature As DatabaseServices.Entity
        Dim TPlane As Autodesk.AutoCAD.Geometry.Plane
        Dim edg As BoundaryRepresentation.Edge
        Dim X As Geometry.Entity3d
        Dim TopPline As Polyline = Nothing
        Dim BPline As Polyline = Nothing

        ' zfactor is 0.1 raised to Decs - 1, for example 0.001 when Decs is 4; multiplied by Units
        ' it becomes the height tolerance for finding flat faces.
        zfactor = 1.0
        For i As Integer = 1 To Settings.Decs - 1
            zfactor = zfactor * 0.1
        Next

        Brepbase = New BoundaryRepresentation.Brep(TopSolid)
        Using (Brepbase)
            For Each Brepface In Brepbase.Faces
                Using (Brepface)
                    Try
                        BBox = Brepface.BoundBlock
                        ' A face qualifies when its bounding block is flat in Z and sits at ZLevel
                        ' within that tolerance.
                        If Math.Abs(BBox.GetMaximumPoint.Z - BBox.GetMinimumPoint.Z) < zfactor * Units And _
                            Math.Abs(BBox.GetMaximumPoint.Z - ZLevel) < zfactor * Units Then
                            For Each loopedg In Brepface.Loops
                                ' Only a face's exterior loop gives the outline, and its
                                ' non-degenerate edge curves are cloned into Loop1 for
                                ' ConvertLoopToEntity. Exit For stops at the first exterior loop
                                ' of this face, but later matching faces still overwrite TopPline.
                                If loopedg.LoopType = BoundaryRepresentation.LoopType.LoopExterior Then
                                    Using (loopedg)
                                        Try
                                            Loop1 = New Collection
                                            For Each edg In loopedg.Edges
                                                Using (edg)
                                                    Using edgCurve As Curve3d = edg.Curve
                                                        If Not IsNothing(edgCurve) Then
                                                            If Not edgCurve.IsDegenerate(X) Then
                                                                Loop1.Add(edgCurve.Clone)
                                                            End If
                                                        End If
                                                    End Using
                                                End Using
                                            Next
                                        Catch ex As BoundaryRepresentation.Exception
                                            ' Rethrowing hands the error to the outer Catch, which
                                            ' skips this face when its edges can't be read.
                                            Throw
                                        End Try
                                        TPlane = New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1))
                                        thisfeature = ConvertLoopToEntity(Loop1, TPlane, False)
                                        ' A round outline comes back as a Circle, which is
                                        ' converted to a polyline so both outlines can be compared
                                        ' by vertices.
                                        If thisfeature.GetType().Name.ToUpper = "CIRCLE" Then
                                            CType(thisfeature, Circle).SetDatabaseDefaults()
                                            TopPline = ConvertCircleToPline(thisfeature)
                                        Else
                                            TopPline = thisfeature
                                        End If
                                        Exit For
                                    End Using
                                End If
                            Next
                        End If
                    Catch ex As BoundaryRepresentation.Exception
                    End Try
                End Using
            Next
        End Using

        ' The bottom solid's outline is extracted into BPline in the same way.
        Brepbase = New BoundaryRepresentation.Brep(BottomSolid)
        Using (Brepbase)
            For Each Brepface In Brepbase.Faces
                Using (Brepface)
                    Try
                        BBox = Brepface.BoundBlock
                        If Math.Abs(BBox.GetMaximumPoint.Z - BBox.GetMinimumPoint.Z) < zfactor * Units And _
                            Math.Abs(BBox.GetMaximumPoint.Z - ZLevel) < zfactor * Units Then
                            For Each loopedg In Brepface.Loops
                                If loopedg.LoopType = BoundaryRepresentation.LoopType.LoopExterior Then
                                    Using (loopedg)
                                        Try
                                            Loop1 = New Collection
                                            For Each edg In loopedg.Edges
                                                Using (edg)
                                                    Using edgCurve As Curve3d = edg.Curve
                                                        If Not IsNothing(edgCurve) Then
                                                            If Not edgCurve.IsDegenerate(X) Then
                                                                Loop1.Add(edgCurve.Clone)
                                                            End If
                                                        End If
                                                    End Using
                                                End Using
                                            Next
                                        Catch ex As BoundaryRepresentation.Exception
                                            Throw
                                        End Try
                                        TPlane = New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1))
                                        thisfeature = ConvertLoopToEntity(Loop1, TPlane, False)
                                        If thisfeature.GetType().Name.ToUpper = "CIRCLE" Then
                                            CType(thisfeature, Circle).SetDatabaseDefaults()
                                            BPline = ConvertCircleToPline(thisfeature)
                                        Else
                                            BPline = thisfeature
                                        End If
                                        Exit For
                                    End Using
                                End If
                            Next
                        End If
                    Catch ex As BoundaryRepresentation.Exception
                    End Try
                End Using
            Next
        End Using

        If BPline IsNot Nothing And TopPline IsNot Nothing Then
            ' The area check rejects a bottom outline larger than the top one; the vertex test
            ' that follows uses vertices only, so arc bulges between them are not checked.
            If BPline.Area < TopPline.Area Or Math.Abs(BPline.Area - TopPline.Area) < 0.001 Then
                For i As Integer = 0 To BPline.NumberOfVertices - 1
                    If IsPointInside(TopPline, BPline.GetPoint3dAt(i)) = False Then
                        Return False
                    End If
                Next
            Else
                Return False
            End If
        End If

        Return True


    End Function

#End Region

End Module
