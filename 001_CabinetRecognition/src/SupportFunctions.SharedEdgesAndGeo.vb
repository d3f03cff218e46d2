' Geometry helpers for cabinet recognition. DoFacesShareEdge walks the boundary representation of
' a Solid3d to find edges that two faces have in common, and returns each edge as a two-point
' list. The Geo functions do plane maths on raw X/Y doubles: angles, polar offsets, distances and
' the centre of a bulged arc segment. PlineReverseDirection builds a new polyline with its vertex
' order and bulge signs reversed, and disposes the polyline passed in.
Imports System.Data.OleDb
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

Partial Module SupportFunctions


    ''' <summary>
    ''' Returns a Collection of List(Of Point3d), each holding the two end points of an edge shared
    ''' by the exterior loops of faces FaceIndex and FaceIndex2. Only edges whose ends differ in Z
    ''' by under 0.01 are kept, unless AnyEdge is set. Without OtherFaces, each found edge may be
    ''' lengthened by a neighbouring edge that runs the same way. With OtherFaces, substitute faces
    ''' are tried only when the direct pair shares nothing.
    ''' </summary>
    Public Function DoFacesShareEdge(ByVal sol As Autodesk.AutoCAD.DatabaseServices.Solid3d, ByVal FaceIndex As Integer, ByVal FaceIndex2 As Integer, Optional ByVal OtherFaces As Collection = Nothing, Optional ByVal AnyEdge As Boolean = False) As Collection


        Dim brp As New Autodesk.AutoCAD.BoundaryRepresentation.Brep(sol)
        Dim fc As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim lp As Autodesk.AutoCAD.BoundaryRepresentation.BoundaryLoop
        Dim edgs1 As Autodesk.AutoCAD.BoundaryRepresentation.LoopEdgeCollection
        Dim ed1 As Autodesk.AutoCAD.BoundaryRepresentation.Edge
        Dim edgs2 As Autodesk.AutoCAD.BoundaryRepresentation.LoopEdgeCollection
        Dim ed2 As Autodesk.AutoCAD.BoundaryRepresentation.Edge
        Dim ed3 As Autodesk.AutoCAD.BoundaryRepresentation.Edge
        Dim BaseEdges As New Collection
        Dim ptz As List(Of Point3d)
        Dim pt1 As Point3d
        Dim pt2 As Point3d
        Dim pt3 As Point3d
        Using brp
            ' Only the exterior loop's edges are kept. If a face reports more than one exterior
            ' loop, the last one wins; holes (interior loops) are ignored.
            fc = brp.Faces.ElementAtOrDefault(FaceIndex)
            For Each lp In fc.Loops
                If lp.LoopType = Autodesk.AutoCAD.BoundaryRepresentation.LoopType.LoopExterior Then

                    edgs1 = lp.Edges

                End If
            Next
            fc = brp.Faces.ElementAtOrDefault(FaceIndex2)
            For Each lp In fc.Loops
                If lp.LoopType = Autodesk.AutoCAD.BoundaryRepresentation.LoopType.LoopExterior Then

                    edgs2 = lp.Edges

                End If
            Next


            ' Both faces need edges before any pairing is tried. Because VB's And does not
            ' short-circuit, both Count calls always run.
            If edgs1.Count > 0 And edgs2.Count > 0 Then


                For Each ed1 In edgs1
                    Using ed1
                        For Each ed2 In edgs2
                            Using ed2
                                ' Equals is true when both faces point to the same topological
                                ' edge, which is how a shared edge is detected.
                                If ed1.Equals(ed2) Then


                                    ' The 0.01 Z tolerance keeps only horizontal edges. For
                                    ' example, vertex Z values of 10.000 and 10.005 pass, while
                                    ' 10.000 and 10.02 fail unless AnyEdge is True.
                                    If Math.Abs(ed1.Vertex1.BoundBlock.basepoint.Z - ed1.Vertex2.BoundBlock.basepoint.Z) < 0.01 Or AnyEdge Then
                                        pt1 = New Point3d(ed1.Vertex1.BoundBlock.basepoint.X, ed1.Vertex1.BoundBlock.basepoint.Y, ed1.Vertex1.BoundBlock.basepoint.Z)
                                        pt2 = New Point3d(ed1.Vertex2.BoundBlock.basepoint.X, ed1.Vertex2.BoundBlock.basepoint.Y, ed1.Vertex2.BoundBlock.basepoint.Z)
                                        ' The extension step runs only when no substitute faces
                                        ' are given; shared edges found through OtherFaces are
                                        ' returned unextended.
                                        If OtherFaces Is Nothing Then

                                            ' The search uses whichever face has more exterior
                                            ' edges, with ties going to the first face. Only that
                                            ' face's edges are scanned for neighbours of ed1.
                                            If edgs1.Count >= edgs2.Count Then

                                                For Each ed3 In edgs1
                                                    Using ed3
                                                        If Not ed3.Equals(ed1) Then
                                                            ' A neighbour must have bounding-block axes that all
                                                            ' point the same way as ed1's. An edge at an angle
                                                            ' to ed1 has a differently oriented block and is
                                                            ' skipped.
                                                            If ed3.BoundBlock.Direction1.IsCodirectionalTo(ed1.BoundBlock.Direction1) And ed3.BoundBlock.Direction2.IsCodirectionalTo(ed1.BoundBlock.Direction2) And ed3.BoundBlock.Direction3.IsCodirectionalTo(ed1.BoundBlock.Direction3) Then
                                                                ' Each branch tests which end of ed3 touches which
                                                                ' original end of ed1 (tolerance 0.001). The far end
                                                                ' of ed3 replaces the touching end of the result
                                                                ' only if that moves it farther from the opposite
                                                                ' end. Because the tests use ed1's original
                                                                ' vertices, only an edge that directly touches ed1
                                                                ' can extend it, so the result grows by at most one
                                                                ' neighbour per end.
                                                                If ArePointsSimilar(ed3.Vertex1.Point, ed1.Vertex1.Point, 0.001) Then
                                                                    pt3 = New Point3d(ed3.Vertex2.BoundBlock.basepoint.X, ed3.Vertex2.BoundBlock.basepoint.Y, ed3.Vertex2.BoundBlock.basepoint.Z)
                                                                    ' Worked case: ed1 runs from pt1 (0,0,0) to pt2
                                                                    ' (10,0,0), and ed3 runs from (0,0,0) to (-5,0,0).
                                                                    ' Then pt3 is (-5,0,0), which is 15 from pt2 against
                                                                    ' pt1's 10, so pt1 becomes (-5,0,0). If ed3 instead
                                                                    ' ran back over ed1, its far end would be nearer pt2
                                                                    ' and nothing would change.
                                                                    If pt3.DistanceTo(pt2) <= pt1.DistanceTo(pt2) Then

                                                                    Else
                                                                        pt1 = pt3
                                                                    End If
                                                                ElseIf ArePointsSimilar(ed3.Vertex1.Point, ed1.Vertex2.Point, 0.001) Then
                                                                    pt3 = New Point3d(ed3.Vertex2.BoundBlock.basepoint.X, ed3.Vertex2.BoundBlock.basepoint.Y, ed3.Vertex2.BoundBlock.basepoint.Z)
                                                                    If pt3.DistanceTo(pt1) <= pt2.DistanceTo(pt1) Then

                                                                    Else
                                                                        pt2 = pt3
                                                                    End If
                                                                ElseIf ArePointsSimilar(ed3.Vertex2.Point, ed1.Vertex1.Point, 0.001) Then
                                                                    pt3 = New Point3d(ed3.Vertex1.BoundBlock.basepoint.X, ed3.Vertex1.BoundBlock.basepoint.Y, ed3.Vertex1.BoundBlock.basepoint.Z)
                                                                    If pt3.DistanceTo(pt2) <= pt1.DistanceTo(pt2) Then

                                                                    Else
                                                                        pt1 = pt3
                                                                    End If
                                                                ElseIf ArePointsSimilar(ed3.Vertex2.Point, ed1.Vertex2.Point, 0.001) Then
                                                                    pt3 = New Point3d(ed3.Vertex1.BoundBlock.basepoint.X, ed3.Vertex1.BoundBlock.basepoint.Y, ed3.Vertex1.BoundBlock.basepoint.Z)
                                                                    If pt3.DistanceTo(pt1) <= pt2.DistanceTo(pt1) Then

                                                                    Else
                                                                        pt2 = pt3
                                                                    End If

                                                                End If

                                                            End If
                                                        End If
                                                    End Using
                                                    ed3.Dispose()
                                                Next
                                            Else
                                                ' This mirrors the branch above but scans the second
                                                ' face's edges, used when the second face has
                                                ' strictly more exterior edges.
                                                If edgs2.Count > edgs1.Count Then
                                                    For Each ed3 In edgs2
                                                        With ed3
                                                            If Not ed3.Equals(ed1) Then
                                                                If ed3.BoundBlock.Direction1.IsCodirectionalTo(ed1.BoundBlock.Direction1) And ed3.BoundBlock.Direction2.IsCodirectionalTo(ed1.BoundBlock.Direction2) And ed3.BoundBlock.Direction3.IsCodirectionalTo(ed1.BoundBlock.Direction3) Then
                                                                    If ArePointsSimilar(ed3.Vertex1.Point, ed1.Vertex1.Point, 0.001) Then
                                                                        pt3 = New Point3d(ed3.Vertex2.BoundBlock.basepoint.X, ed3.Vertex2.BoundBlock.basepoint.Y, ed3.Vertex2.BoundBlock.basepoint.Z)
                                                                        If pt3.DistanceTo(pt2) <= pt1.DistanceTo(pt2) Then

                                                                        Else
                                                                            pt1 = pt3
                                                                        End If
                                                                    ElseIf ArePointsSimilar(ed3.Vertex1.Point, ed1.Vertex2.Point, 0.001) Then
                                                                        pt3 = New Point3d(ed3.Vertex2.BoundBlock.basepoint.X, ed3.Vertex2.BoundBlock.basepoint.Y, ed3.Vertex2.BoundBlock.basepoint.Z)
                                                                        If pt3.DistanceTo(pt1) <= pt2.DistanceTo(pt1) Then

                                                                        Else
                                                                            pt2 = pt3
                                                                        End If
                                                                    ElseIf ArePointsSimilar(ed3.Vertex2.Point, ed1.Vertex1.Point, 0.001) Then
                                                                        pt3 = New Point3d(ed3.Vertex1.BoundBlock.basepoint.X, ed3.Vertex1.BoundBlock.basepoint.Y, ed3.Vertex1.BoundBlock.basepoint.Z)
                                                                        If pt3.DistanceTo(pt2) <= pt1.DistanceTo(pt2) Then

                                                                        Else
                                                                            pt1 = pt3
                                                                        End If
                                                                    ElseIf ArePointsSimilar(ed3.Vertex2.Point, ed1.Vertex2.Point, 0.001) Then
                                                                        pt3 = New Point3d(ed3.Vertex1.BoundBlock.basepoint.X, ed3.Vertex1.BoundBlock.basepoint.Y, ed3.Vertex1.BoundBlock.basepoint.Z)
                                                                        If pt3.DistanceTo(pt1) <= pt2.DistanceTo(pt1) Then

                                                                        Else
                                                                            pt2 = pt3
                                                                        End If
                                                                    End If

                                                                End If
                                                            End If
                                                        End With
                                                    Next

                                                End If
                                            End If

                                        End If

                                        ' Each result entry is an ordered pair: the start point,
                                        ' then the end point, after any extension.
                                        ptz = New List(Of Point3d)
                                        ptz.Add(pt1)
                                        ptz.Add(pt2)

                                        BaseEdges.Add(ptz)
                                    End If
                                End If

                            End Using
                            ed2.Dispose()
                        Next
                    End Using
                    ed1.Dispose()
                Next

            End If


            ' Fallback: each OtherFaces item must be a KeyValuePair(Of Integer, Integer). The Key
            ' names which face (FaceIndex or FaceIndex2) to replace, and the Value is the index of
            ' the substitute face.
            If BaseEdges.Count = 0 And Not OtherFaces Is Nothing Then

                ' edgs1 and edgs2 are overwritten in place, so a substitution made by an earlier
                ' pair stays in effect for later pairs. Once any edge is found, the remaining
                ' pairs are still enumerated but do nothing.
                For Each cl In OtherFaces
                    Dim kvp As KeyValuePair(Of Integer, Integer) = DirectCast(cl, KeyValuePair(Of Integer, Integer))

                    If BaseEdges.Count = 0 Then


                        ' The substitute replaces the second face and is compared against the
                        ' first face's edges, with the same Z filter but no extension.
                        If kvp.Key = FaceIndex2 Then
                            fc = brp.Faces.ElementAtOrDefault(kvp.Value)
                            For Each lp In fc.Loops
                                If lp.LoopType = Autodesk.AutoCAD.BoundaryRepresentation.LoopType.LoopExterior Then

                                    edgs2 = lp.Edges

                                End If
                            Next
                            For Each ed1 In edgs1
                                Using ed1
                                    For Each ed2 In edgs2
                                        Using ed2
                                            If ed1.Equals(ed2) Then


                                                If Math.Abs(ed1.Vertex1.BoundBlock.basepoint.Z - ed1.Vertex2.BoundBlock.basepoint.Z) < 0.01 Or AnyEdge Then
                                                    ptz = New List(Of Point3d)
                                                    ptz.Add(New Point3d(ed1.Vertex1.BoundBlock.basepoint.X, ed1.Vertex1.BoundBlock.basepoint.Y, ed1.Vertex1.BoundBlock.basepoint.Z))
                                                    ptz.Add(New Point3d(ed1.Vertex2.BoundBlock.basepoint.X, ed1.Vertex2.BoundBlock.basepoint.Y, ed1.Vertex2.BoundBlock.basepoint.Z))
                                                    BaseEdges.Add(ptz)


                                                End If
                                            End If

                                        End Using
                                        ed2.Dispose()
                                    Next
                                End Using
                                ed1.Dispose()
                            Next
                        ElseIf kvp.Key = FaceIndex Then
                            ' The substitute replaces the first face and is compared against
                            ' edgs2, which may already hold a substitute from an earlier pair.
                            fc = brp.Faces.ElementAtOrDefault(kvp.Value)
                            For Each lp In fc.Loops
                                If lp.LoopType = Autodesk.AutoCAD.BoundaryRepresentation.LoopType.LoopExterior Then

                                    edgs1 = lp.Edges

                                End If
                            Next

                            For Each ed1 In edgs1
                                Using ed1
                                    For Each ed2 In edgs2
                                        Using ed2
                                            If ed1.Equals(ed2) Then


                                                If Math.Abs(ed1.Vertex1.BoundBlock.basepoint.Z - ed1.Vertex2.BoundBlock.basepoint.Z) < 0.01 Or AnyEdge Then
                                                    ptz = New List(Of Point3d)
                                                    ptz.Add(New Point3d(ed1.Vertex1.BoundBlock.basepoint.X, ed1.Vertex1.BoundBlock.basepoint.Y, ed1.Vertex1.BoundBlock.basepoint.Z))
                                                    ptz.Add(New Point3d(ed1.Vertex2.BoundBlock.basepoint.X, ed1.Vertex2.BoundBlock.basepoint.Y, ed1.Vertex2.BoundBlock.basepoint.Z))
                                                    BaseEdges.Add(ptz)


                                                End If
                                            End If

                                        End Using
                                        ed2.Dispose()
                                    Next
                                End Using
                                ed1.Dispose()
                            Next


                        End If


                    End If
                Next
            End If
        End Using
        brp.Dispose()
        fc.Dispose()
        lp.Dispose()
        ' An empty Collection means no qualifying shared edge was found, either directly or
        ' through any substitute.
        Return BaseEdges

    End Function

    ''' <summary>
    ''' Subtracts one full turn only when ang exceeds 2π by more than 0.001. For example, 7.0
    ''' becomes about 0.7168, and 6.2835 is left as is. A single subtraction means 13.0 only drops
    ''' to about 6.7168. Negative angles are returned unchanged.
    ''' </summary>
    Public Function Geonormarc(ByVal ang As Double) As Double
        If ang > 2 * Math.PI And Math.Abs(ang) - 2 * Math.PI > 0.001 Then
            ang -= 2 * Math.PI
        End If
        Return ang

    End Function

    ''' <summary>
    ''' Offsets the point (x, y) by Dist along Angle (radians, counter-clockwise from +X). For
    ''' example, (1, 2) with π/2 and 3 gives about (1, 5). The result is a two-element Double array
    ''' returned as Array.
    ''' </summary>
    Public Function GeoPolar(ByVal x As Double, ByVal y As Double, ByVal Angle As Double, ByVal Dist As Double) As Array
        Return New Double() {x + Math.Cos(Angle) * Dist, y + Math.Sin(Angle) * Dist}

    End Function
    ''' <summary>
    ''' Returns the direction from point 1 to point 2 as an angle in [0, 2π), measured
    ''' counter-clockwise from +X.
    ''' </summary>
    Public Function GeoAngle2Points(ByVal x1 As Double, ByVal y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Double
        Dim ang As Double
        Dim dx As Double = X2 - x1
        Dim dy As Double = Y2 - y1
        ' Differences under 1e-8 count as zero, which avoids dividing by a near-zero dx.
        ' Coincident points fall into this branch with dy not above zero, so they return 3π/2.
        If Math.Abs(dx) < 0.00000001 Then
            If dy > 0 Then ang = (Math.PI / 2) Else ang = ((3 * Math.PI) / 2)
        ElseIf Math.Abs(dy) < 0.00000001 Then
            If dx > 0 Then ang = 0 Else ang = Math.PI
        Else
            ' Atan's magnitude is folded into the right quadrant. For example, (0,0)→(1,-1) gives
            ' 2π − π/4 = 7π/4, and (0,0)→(-1,-1) reaches the final branch and gives π + π/4 =
            ' 5π/4.
            If dx > 0 And dy > 0 Then
                ang = Math.Abs(Math.Atan(dy / dx))
            ElseIf dx > 0 And dy < 0 Then
                ang = 2 * Math.PI - Math.Abs(Math.Atan(dy / dx))
            ElseIf dx < 0 And dy > 0 Then
                ang = Math.PI - Math.Abs(Math.Atan(dy / dx))
            Else
                ang = Math.PI + Math.Abs(Math.Atan(dy / dx))

            End If

        End If
        Return ang

    End Function
    ''' <summary>
    ''' bulge is the polyline bulge of the segment from startpoint to endpoint; a positive value
    ''' means counter-clockwise. Only X and Y are read. The returned array has three elements, and
    ''' its third (Z) stays 0.
    ''' </summary>
    Public Function GeoFind_Arc_Center(ByVal bulge As Double, ByVal startpoint As Double(), ByVal endpoint As Double()) As Double()

        Dim center(2) As Double
        ' The centre lies on the chord's perpendicular bisector, offset from the midpoint by half
        ' this factor times the chord vector turned 90° counter-clockwise. A bulge of 1 (a
        ' semicircle) gives a factor of 0, so the centre is the midpoint. A bulge of zero divides
        ' by zero, and the centre comes back non-finite.
        Dim centerOffsetFactor As Double = (1 / bulge - bulge) / 2
        Dim X1 As Double = startpoint(0)
        Dim Y1 As Double = startpoint(1)
        Dim X2 As Double = endpoint(0)
        Dim Y2 As Double = endpoint(1)
        ' Worked case: bulge tan(π/8) ≈ 0.4142 gives a factor of 1. From (1,0) to (0,1), this line
        ' gives (1 + 0 − 1)/2 = 0 and the next gives (0 + 1 + (−1))/2 = 0, so the centre is the
        ' origin.
        center(0) = (X1 + X2 + (Y2 - Y1) * centerOffsetFactor * (-1)) / 2
        center(1) = (Y1 + Y2 + (X2 - X1) * centerOffsetFactor) / 2

        Return center

    End Function

    ''' <summary>
    ''' Plane Euclidean distance; for example, (0,0) to (3,4) gives 5.
    ''' </summary>
    Public Function GeoDistance(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Double

        Return Math.Sqrt((X1 - X2) * (X1 - X2) + (Y1 - Y2) * (Y1 - Y2))
    End Function
    ''' <summary>
    ''' Builds a new, non-database-resident polyline that traces Pline backwards. The caller must
    ''' add it to a database to keep it. Pline is disposed before returning, so the caller must not
    ''' use it afterwards. At least one vertex is needed, because VerticesPt(0) is read on both the
    ''' closed and the open path.
    ''' </summary>
    Public Function PlineReverseDirection(ByVal Pline As Polyline) As Polyline

        Dim Rpline As New Polyline
        Dim VerticesPt As New Point3dCollection
        Dim VerticesBulge As New DoubleCollection
        Dim i As Integer
        Dim u As Integer

        For i = 0 To Pline.NumberOfVertices - 1

            VerticesPt.Add(Pline.GetPoint3dAt(i))
            VerticesBulge.Add(Pline.GetBulgeAt(i))

        Next
        ' Database defaults are applied first, then the layer, colour, linetype, normal,
        ' elevation, thickness and closed flag are copied over them. Vertex widths are not copied
        ' and are written as 0, and vertex Z is dropped in favour of Elevation.
        Rpline.SetDatabaseDefaults()

        Rpline.Closed = Pline.Closed
        Rpline.Layer = Pline.Layer
        Rpline.Normal = Pline.Normal()
        Rpline.Elevation = Pline.Elevation
        Rpline.Thickness = Pline.Thickness
        Rpline.Color = Pline.Color
        Rpline.Linetype = Pline.Linetype
        u = 0
        ' The bulge at a vertex describes the segment leaving it. Reversing a segment negates its
        ' bulge and moves it to the segment's other end. A closed polyline therefore starts at its
        ' original first vertex, which takes the negated bulge of the closing segment.
        If Pline.Closed = True Then
            Rpline.AddVertexAt(u, New Point2d(VerticesPt(0).X, VerticesPt(0).Y), -VerticesBulge(VerticesBulge.Count - 1), 0, 0)
            u += 1
        End If

        ' Vertex i takes −bulge(i−1), because its outgoing segment is the original segment from
        ' i−1 to i, run backwards. For example, open A, B, C with bulges b0, b1 becomes C(−b1),
        ' B(−b0), A(0), and closed adds A(−b2) at the front.
        For i = VerticesPt.Count - 1 To 1 Step -1

            Rpline.AddVertexAt(u, New Point2d(VerticesPt(i).X, VerticesPt(i).Y), -VerticesBulge(i - 1), 0, 0)
            u += 1

        Next
        ' An open polyline ends at its original first vertex. The last vertex has no outgoing
        ' segment, so its bulge is 0.
        If Pline.Closed = False Then
            Rpline.AddVertexAt(u, New Point2d(VerticesPt(0).X, VerticesPt(0).Y), 0, 0, 0)


        End If
        Pline.Dispose()
        Return Rpline

    End Function

End Module
