' Builds a nesting outline for a cabinet part that is grown by its edge band offsets, then copies
' that outline into a separate output database. The part outline is first rewound so its winding
' is positive. It is then either offset as a whole by one rounded band's value, or split into
' per-segment 2D curves. In the per-segment case, near-collinear segments are grouped into sides,
' the side nearest each band's reference point is offset, and neighbouring curves are reconnected
' at their intersections. The result goes onto the extended nest layer, is appended through the
' class's BTR and Trans, cloned into newBTR of newDB (the layer is cloned first if newLT lacks it)
' and erased from the source drawing.
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors
Imports System.Drawing
Imports System.Math
Imports System.ServiceModel
Imports AcHelper = Autodesk.AutoCAD.ApplicationServices.Application

Imports Elreno3DCabinet.Support
#If ARCHITECTURE = "x64" Then
Imports Elreno3DCabinet.Support.SecondaryBlast
#End If

Partial Public Class CabRec

    ''' <summary>
    ''' Edge bands are read as CabRec_EdgeBand items from a 1-based Collection. The input polyline
    ''' may be reversed in place, so the caller's pline can come back with its vertex order flipped.
    ''' </summary>
    Private Sub MakePlineForExtendedEdgeBands(ByVal pline As Polyline, ByVal mat As Matrix3d,
                                            ByVal EdgeBandCol As Collection, ByRef BTR2 As BlockTableRecord,
                                          ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable,
                                          ByVal Part As CabPart, ByVal AssemblyIsLayingDown As Boolean)

        ' These two lists only feed the winding test below; the output outline is built from pline
        ' itself.
        Dim Point3dCol As New Point3dCollection
        Dim BulgeCol As New Autodesk.AutoCAD.Geometry.DoubleCollection
        'a closed pline whose last vertex lies on the first one skips that last vertex
        Dim VertexReduction As Integer
        If pline.Closed And pline.GetPoint3dAt(0).DistanceTo(pline.GetPoint3dAt(pline.NumberOfVertices - 1)) < 0.0001 Then
            VertexReduction = 2
        Else
            VertexReduction = 1
        End If
        ' Example: a closed square stored with five vertices whose fifth repeats the first gives
        ' VertexReduction 2, so the loop stops at index 3 and collects four points.
        For i As Integer = 0 To pline.NumberOfVertices - VertexReduction
            Point3dCol.Add(pline.GetPoint3dAt(i))
            BulgeCol.Add(pline.GetBulgeAt(i))
        Next
        ' A closed outline gets its first point appended again with a zero bulge, so the list ends
        ' where it started before the winding is measured; both build variants add the same zero.
        If pline.Closed Then
#If ARCHITECTURE = "x64" Then
            Point3dCol.Add(pline.GetPoint3dAt(0))
            BulgeCol.Add(0.0)
#Else
            Point3dCol.Add(pline.GetPoint3dAt(0))
            BulgeCol.Add(0)
#End If
        End If
        'if Pline is clockwise REVERSE it!
        Dim Area = SupportFunctions.PlineDirection(Point3dCol, BulgeCol)
        ' Reversing here changes the caller's polyline. From this point every segment index, start
        ' and end point, and the side that a given offset sign moves toward follow the normalized
        ' winding.
        If Area < 0 Then
            pline.ReverseCurve()
        End If

        Dim hasRounded As Boolean = False
        Dim OffsetValue As Double
        Dim Newpline As New Polyline
        Dim NoOffsets As Boolean = True
        Dim GreaterThanOne As Boolean = False
        ' The scan stops at the first band whose type contains ROUND in any letter case, so
        ' NoOffsets reflects only bands up to and including that one. When EdgeBandCol is Nothing,
        ' NoOffsets stays True and the clone path is taken, so the later EdgeBandCol.Count uses
        ' are never reached.
        If Not IsNothing(EdgeBandCol) Then
            For i As Integer = 1 To EdgeBandCol.Count
                Dim currentEb As CabRec_EdgeBand = EdgeBandCol.Item(i)
                If currentEb.Offset <> 0 Then NoOffsets = False
                If currentEb.Type.ToUpper.Contains("ROUND") Then
                    hasRounded = True
                    OffsetValue = currentEb.Offset
                    Exit For
                End If
            Next
        End If
        Dim FirstOffsetValue As Double
        FirstOffsetValue = OffsetValue
        ' GreaterThanOne means a rounded band with a nonzero offset sits among several bands.
        ' Sides hit by a band get that band's offset, and every other segment later gets the
        ' rounded band's offset.
        If hasRounded AndAlso System.Math.Abs(FirstOffsetValue) > 0 AndAlso EdgeBandCol.Count > 1 AndAlso Not NoOffsets Then
            GreaterThanOne = True
        End If
        ' When no nonzero offset was seen, the outline is copied unchanged by forcing the
        ' single-curve branch with offset zero.
        If NoOffsets Then
            hasRounded = True
            OffsetValue = 0
        End If
        ' Example: a single band of type ROUND with offset 2 leaves GreaterThanOne False, so the
        ' whole outline is offset by 2 in one call and only the first resulting curve is kept. A
        ' rounded band with offset 0 among other bands also lands here, and then it is cloned with
        ' no band offsets applied.
        If hasRounded And Not GreaterThanOne Then
            If Math.Abs(OffsetValue) > 0 Then
                Newpline = pline.GetOffsetCurves(OffsetValue)(0)
            Else
                Newpline = pline.Clone
            End If
        Else
            ' This branch is reached when no band is rounded, or when GreaterThanOne is set.
            ' OffsetCurves holds one Curve2d per outline segment, and entry i matches pline
            ' segment i. Later steps rely on pline.GetBulgeAt(i) to tell whether entry i is a line
            ' or an arc.
            Dim OffsetCurves As New Curve2dCollection
            If pline.Closed And pline.GetPoint3dAt(0).DistanceTo(pline.GetPoint3dAt(pline.NumberOfVertices - 1)) < 0.0001 Then
                VertexReduction = 2
            Else
                VertexReduction = 1
            End If

            'region to determine if a vertex is on a side (different bulge, different angle, different direction)
            Dim lastAngle As Double
            Dim currentAngle As Double
            Dim arc As CircularArc2d
            Dim line As LineSegment2d
            Dim direction As Vector2d
            ' With Settings.SideDetection on, each segment gets a direction in degrees. For a line
            ' this is its own direction; for an arc it is the center-to-point angle turned 90
            ' degrees according to its sense, which is the tangent there. Values within 0.01 of
            ' 360 snap to 0.
            Dim Sidedetectionfirstpass = False
            'establish the angle of the last vertex
            If Settings.SideDetection Then
                ' The starting value is the end tangent of the last counted segment, so segment 0
                ' is compared with the segment that closes the loop.
                Dim lastBulge = pline.GetBulgeAt(pline.NumberOfVertices - VertexReduction)
                If lastBulge = 0 Then
                    line = pline.GetLineSegment2dAt(pline.NumberOfVertices - VertexReduction)
                    direction = New Vector2d(line.EndPoint.X - line.StartPoint.X, line.EndPoint.Y - line.StartPoint.Y)
                    lastAngle = direction.Angle * (180 / PI)
                    If Math.Abs(360 - lastAngle) < 0.01 Then
                        lastAngle = 0
                    End If
                Else
                    arc = pline.GetArcSegment2dAt(pline.NumberOfVertices - VertexReduction)
                    direction = New Vector2d(arc.EndPoint.X - arc.Center.X, arc.EndPoint.Y - arc.Center.Y)
                    lastAngle = direction.Angle * (180 / PI)
                    If arc.IsClockWise Then
                        lastAngle = lastAngle - 90
                    Else
                        lastAngle = lastAngle + 90
                    End If
                    If Math.Abs(360 - lastAngle) < 0.01 Then
                        lastAngle = 0
                    End If
                End If
            End If

            ' lastIndex starts at the last counted segment for that wrap-around comparison.
            ' foundLine holds side groups; each group is a Collection of segment indices keyed by
            ' the index as a string.
            Dim lastIndex = pline.NumberOfVertices - VertexReduction
            Dim newfoundLine As Collection
            Dim foundLine As New Collection
            Dim lineHasBeenAdded As Boolean
            Dim ClockwiseCollectionKey As Integer
            'find for every vertex if it belongs to an already existing foundline collection with the same clockwise angle
            For i As Integer = 0 To pline.NumberOfVertices - VertexReduction
                If pline.GetBulgeAt(i) = 0 Then
                    line = pline.GetLineSegment2dAt(i)
                    OffsetCurves.Add(line)
                    If Settings.SideDetection Then
                        direction = New Vector2d(line.EndPoint.X - line.StartPoint.X, line.EndPoint.Y - line.StartPoint.Y)
                        currentAngle = direction.Angle * (180 / PI)
                        If Math.Abs(360 - currentAngle) < 0.01 Then
                            currentAngle = 0
                        End If
                    End If
                Else
                    arc = pline.GetArcSegment2dAt(i)
                    OffsetCurves.Add(arc)
                    If Settings.SideDetection Then
                        direction = New Vector2d(arc.StartPoint.X - arc.Center.X, arc.StartPoint.Y - arc.Center.Y)
                        currentAngle = direction.Angle * (180 / PI)
                        If arc.IsClockWise Then
                            currentAngle = currentAngle - 90
                        Else
                            currentAngle = currentAngle + 90
                        End If
                        If Math.Abs(360 - currentAngle) < 0.01 Then
                            currentAngle = 0
                        End If

                    End If
                End If

                If Settings.SideDetection Then
                    ' Two consecutive segments whose directions differ by less than 5 degrees
                    ' belong to one side. A group holding lastIndex gains i, a group holding only
                    ' i gains lastIndex, and otherwise a new two-member group starts. An updated
                    ' group is removed and appended again, so group positions shift. Example: a
                    ' bottom edge split into collinear segments 0 and 1, both at 0 degrees, gives
                    ' the group {0,1}.
                    If Math.Abs(lastAngle - currentAngle) Mod 360 < 5 Then
                        Sidedetectionfirstpass = False
                        lineHasBeenAdded = False
                        If foundLine.Count > 0 Then
                            For j As Integer = 1 To foundLine.Count
                                newfoundLine = foundLine.Item(j)
                                If newfoundLine.Contains(CStr(lastIndex)) Then
                                    If Not newfoundLine.Contains(CStr(i)) Then
                                        'exception
                                        ClockwiseCollectionKey = j
                                        lineHasBeenAdded = True
                                        Exit For
                                    Else
                                        'continue
                                        Continue For
                                    End If
                                Else
                                    If newfoundLine.Contains(CStr(i)) Then
                                        ClockwiseCollectionKey = j
                                        Sidedetectionfirstpass = True
                                        Exit For
                                    Else
                                        Continue For
                                    End If
                                End If
                            Next
                        End If
                        If lineHasBeenAdded Then
                            newfoundLine = foundLine.Item(ClockwiseCollectionKey)
                            newfoundLine.Add(i, CStr(i))
                            foundLine.Remove(ClockwiseCollectionKey)
                            foundLine.Add(newfoundLine)
                        ElseIf Sidedetectionfirstpass Then
                            newfoundLine = foundLine.Item(ClockwiseCollectionKey)
                            newfoundLine.Add(lastIndex, CStr(lastIndex))
                            foundLine.Remove(ClockwiseCollectionKey)
                            foundLine.Add(newfoundLine)
                        Else
                            'start of a new clockwise collection
                            newfoundLine = New Collection
                            newfoundLine.Add(lastIndex, CStr(lastIndex))
                            newfoundLine.Add(i, CStr(i))
                            foundLine.Add(newfoundLine)
                        End If
                    End If
                    ' lastAngle becomes the tangent at the end of segment i. For an arc this is
                    ' the end-point tangent, which differs from the start tangent used for
                    ' currentAngle.
                    lastIndex = i

                    If pline.GetBulgeAt(lastIndex) = 0 Then
                        lastAngle = currentAngle
                    Else
                        arc = pline.GetArcSegment2dAt(lastIndex)
                        direction = New Vector2d(arc.EndPoint.X - arc.Center.X, arc.EndPoint.Y - arc.Center.Y)
                        lastAngle = direction.Angle * (180 / PI)
                        If arc.IsClockWise Then
                            lastAngle = lastAngle - 90
                        Else
                            lastAngle = lastAngle + 90
                        End If
                        If Math.Abs(360 - lastAngle) < 0.01 Then
                            lastAngle = 0
                        End If
                    End If
                End If
            Next
            'end region

            Dim OffsetInfoCollection As New Collection
            Dim Nearest As Integer
            Dim undoneOffset As Double = 0

            ' Each band is matched to the segment nearest its reference point, and through that
            ' segment to the whole side group containing it.
            For i As Integer = 1 To EdgeBandCol.Count
                Dim currentEb As CabRec_EdgeBand = EdgeBandCol.Item(i)
                'Get on which side every EB is
                Dim currentPosition As Point3d
                currentPosition = currentEb.RefPt3D
                ' The reference point is brought into the outline's coordinates with the part's
                ' flat matrix when the assembly lies down, otherwise with mat; only X and Y are
                ' used.
                If AssemblyIsLayingDown Then
                    currentPosition = currentPosition.TransformBy(Part.OriginToFlatMat)
                Else
                    currentPosition = currentPosition.TransformBy(mat)
                End If
                Dim currentPositionPt2D = New Point2d(currentPosition.X, currentPosition.Y)
                OffsetValue = currentEb.Offset

                ' Curves farther away than 999999.9 are never chosen, and if every curve is,
                ' Nearest stays -1 and the band is skipped. Distances are measured to the curves
                ' as they stand, which may already be offset by earlier bands.
                Dim lowerDistance As Double = 999999.9
                Nearest = -1
                'find the nearest edge of all edges to the current edgeband
                For j As Integer = 0 To OffsetCurves.Count - 1
                    Dim currentCurve = OffsetCurves.Item(j)
                    Dim distanceToCurve = currentCurve.GetDistanceTo(currentPositionPt2D)

                    If distanceToCurve < lowerDistance Then
                        lowerDistance = distanceToCurve
                        Nearest = j
                    End If
                Next

                If Nearest <> -1 Then
                    ' A segment already handled by an earlier band is not offset again, so with
                    ' two bands on one side only the first processed counts. Keys are built with
                    ' Str, which prefixes non-negative numbers with a space, and every
                    ' OffsetInfoCollection lookup uses Str too.
                    If Not OffsetInfoCollection.Contains(Str(Nearest)) Then
                        lineHasBeenAdded = False
                        If foundLine.Count > 0 Then
                            For j As Integer = 1 To foundLine.Count
                                newfoundLine = foundLine.Item(j)
                                If newfoundLine.Contains(CStr(Nearest)) Then
                                    ClockwiseCollectionKey = j
                                    lineHasBeenAdded = True
                                    Exit For
                                End If
                            Next
                        End If
                        If lineHasBeenAdded Then
                            newfoundLine = foundLine.Item(ClockwiseCollectionKey)
                        Else
                            'make the foundLine collection with only one item
                            newfoundLine = New Collection
                            newfoundLine.Add(Nearest, CStr(Nearest))
                        End If

                        ' Every segment of the side is recorded as handled and receives this
                        ' band's offset, even when that offset is zero.
                        For Each item In newfoundLine
                            Nearest = item
                            OffsetInfoCollection.Add(Nearest, Str(Nearest))
                            Dim currentLine = OffsetCurves.Item(Nearest)
                            If Math.Abs(OffsetValue) > 0 Then
                                Dim trimmedOffsetCurve As Curve2d
                                Dim ArrayOffsetCurves() As Curve2d
                                'register the biggest offset value to extend remaining non valid lines

                                'trimmed offsetcurve: if lines do not exactly match the polyline an offset extends the whole line
                                'so an offset is used that trims to the first overlapping polyline,
                                'but does not work if the panel is straight and the eb is curved with a negative offset (inwards)
                                If OffsetValue < 0 Then
                                    ' A negative offset leaves the segment in place, but it is
                                    ' still recorded as handled, so the GreaterThanOne pass does
                                    ' not move it either.
                                    trimmedOffsetCurve = currentLine.Clone
                                Else
                                    ' A positive offset moves the segment by the negated distance
                                    ' with extension. undoneOffset keeps the largest such
                                    ' distance, which later sets the corner-matching tolerance;
                                    ' bands of 1 and 2.5 leave 2.5, giving a tolerance of 5.
                                    ArrayOffsetCurves = currentLine.GetTrimmedOffset(-(OffsetValue), OffsetCurveExtensionType.Extend)
                                    If Math.Abs(OffsetValue) > undoneOffset Then undoneOffset = Math.Abs(OffsetValue)
                                    trimmedOffsetCurve = ArrayOffsetCurves(0)
                                End If
                                ' Removing and inserting at the same index keeps entry i aligned
                                ' with pline segment i.
                                OffsetCurves.RemoveAt(Nearest)
                                OffsetCurves.Insert(Nearest, trimmedOffsetCurve)
                            End If
                        Next

                        ' Once applied, the group is dropped from foundLine. Its segments are all
                        ' in OffsetInfoCollection, so later bands nearest to them are skipped by
                        ' the check above.
                        If lineHasBeenAdded Then foundLine.Remove(ClockwiseCollectionKey)
                    End If

                End If
            Next

            ' Segments that no band reached get the rounded band's offset FirstOffsetValue,
            ' negated as above. Here a negative value is applied as well, and undoneOffset is not
            ' raised.
            If GreaterThanOne Then
                For i As Integer = 0 To OffsetCurves.Count - 1
                    If Not OffsetInfoCollection.Contains(Str(i)) Then
                        Dim currentLine = OffsetCurves.Item(i)
                        Dim ArrayOffsetCurves() As Curve2d

                        ArrayOffsetCurves = currentLine.GetTrimmedOffset(-FirstOffsetValue, OffsetCurveExtensionType.Extend)

                        Dim trimmedOffsetCurve As Curve2d = ArrayOffsetCurves(0)

                        OffsetCurves.RemoveAt(i)
                        OffsetCurves.Insert(i, trimmedOffsetCurve)
                    End If
                Next
            End If

            Dim line1 As LineSegment2d = Nothing
            Dim arc1 As CircularArc2d = Nothing
            Dim line2 As LineSegment2d = Nothing
            Dim arc2 As CircularArc2d = Nothing
            ' Each curve is joined to the next, with the last wrapping to curve 0, by moving their
            ' shared end to an intersection. The start of curve 0 is therefore set on the final
            ' pass. Of the line and arc variables, only the one matching the current bulge is
            ' refreshed in each pass.
            For i As Integer = 0 To OffsetCurves.Count - 1
                Dim bulge1 = pline.GetBulgeAt(i)
                If bulge1 = 0 Then
                    line1 = OffsetCurves(i)
                Else
                    arc1 = OffsetCurves(i)
                End If
                Dim NextIndex As Integer = i + 1
                If NextIndex > OffsetCurves.Count - 1 Then NextIndex = 0
                Dim bulge2 = pline.GetBulgeAt(NextIndex)
                If bulge2 = 0 Then
                    line2 = OffsetCurves(NextIndex)
                Else
                    arc2 = OffsetCurves(NextIndex)
                End If
                Dim Intersection As Point2d()
                Dim newPoint2d As Point2d
                If bulge1 = 0 And bulge2 = 0 Then
                    ' The point tolerance is twice the largest positive band offset, or zero when
                    ' none was applied. When two lines do not meet, the first line's end is kept
                    ' as the corner.
                    Intersection = line1.IntersectWith(line2, New Tolerance(0, undoneOffset * 2))
                    If Not IsNothing(Intersection) Then
                        newPoint2d = Intersection(0)
                    Else
                        newPoint2d = line1.EndPoint
                    End If
                ElseIf bulge1 <> 0 And bulge2 = 0 Then
                    ' When an arc and a line meet twice, the hit closer to the end of the first
                    ' curve is taken as the corner.
                    Intersection = arc1.IntersectWith(line2, New Tolerance(0, undoneOffset * 2))
                    If Not IsNothing(Intersection) Then
                        If Intersection.Count > 1 Then
                            If Intersection.First.GetDistanceTo(arc1.EndPoint) < Intersection.Last.GetDistanceTo(arc1.EndPoint) Then
                                newPoint2d = Intersection.First
                            Else
                                newPoint2d = Intersection.Last
                            End If
                        Else
                            newPoint2d = Intersection(0)
                        End If
                    Else
                        newPoint2d = arc1.EndPoint
                    End If
                ElseIf bulge1 = 0 And bulge2 <> 0 Then
                    ' Here the first curve is the line, so the candidate closest to the line's end
                    ' is chosen.
                    Intersection = arc2.IntersectWith(line1, New Tolerance(0, undoneOffset * 2))
                    If Not IsNothing(Intersection) Then
                        If Intersection.Count > 1 Then
                            If Intersection.First.GetDistanceTo(line1.EndPoint) < Intersection.Last.GetDistanceTo(line1.EndPoint) Then
                                newPoint2d = Intersection.First
                            Else
                                newPoint2d = Intersection.Last
                            End If
                        Else
                            newPoint2d = Intersection(0)
                        End If
                    Else
                        newPoint2d = line1.EndPoint
                    End If
                ElseIf bulge1 <> 0 And bulge2 <> 0 Then
                    Intersection = arc1.IntersectWith(arc2, New Tolerance(0, undoneOffset * 2))
                    If Not IsNothing(Intersection) Then
                        If Intersection.Count > 1 Then
                            If Intersection.First.GetDistanceTo(arc1.EndPoint) < Intersection.Last.GetDistanceTo(arc1.EndPoint) Then
                                newPoint2d = Intersection.First
                            Else
                                newPoint2d = Intersection.Last
                            End If
                        Else
                            newPoint2d = Intersection(0)
                        End If
                    Else
                        ' When two arcs do not meet, both revert to the unoffset pline arcs, and
                        ' the corner becomes the first arc's original end point.
                        arc1 = pline.GetArcSegment2dAt(i)
                        newPoint2d = arc1.EndPoint
                        arc2 = pline.GetArcSegment2dAt(NextIndex)
                    End If
                End If

                ' Curve i is rebuilt to end at the corner and the next curve to start there. Arcs
                ' are redrawn through their middle sample point, so their center and radius can
                ' shift when an end moves.
                If bulge1 = 0 Then
                    line1 = New LineSegment2d(line1.StartPoint, newPoint2d)
                Else
                    Dim SampleArray = arc1.GetSamplePoints(3)
                    Dim midPoint = SampleArray(1)
                    arc1 = New CircularArc2d(arc1.StartPoint, midPoint, newPoint2d)
                End If
                If bulge2 = 0 Then
                    line2 = New LineSegment2d(newPoint2d, line2.EndPoint)
                Else
                    Dim SampleArray = arc2.GetSamplePoints(3)
                    Dim midPoint = SampleArray(1)
                    arc2 = New CircularArc2d(newPoint2d, midPoint, arc2.EndPoint)
                End If

                ' Both entries are replaced at their own indices, so they still match the pline
                ' segments used for the bulge tests.
                OffsetCurves.RemoveAt(i)
                If bulge1 = 0 Then
                    OffsetCurves.Insert(i, line1)
                Else
                    OffsetCurves.Insert(i, arc1)
                End If

                OffsetCurves.RemoveAt(NextIndex)
                If bulge2 = 0 Then
                    OffsetCurves.Insert(NextIndex, line2)
                Else
                    OffsetCurves.Insert(NextIndex, arc2)
                End If
            Next

            Dim arcSamplePoints1(1) As Double
            Dim arcSamplePoints2(1) As Double
            Dim arcSamplePoints3(1) As Double

            'here plines can have colinear points
            Newpline.SetDatabaseDefaults()
            ' Layer, normal, thickness and elevation are taken from the input so the 2D vertices
            ' sit in its plane.
            Newpline.Layer = pline.Layer
            Newpline.Normal = pline.Normal
            Newpline.Thickness = pline.Thickness
            Newpline.Elevation = pline.Elevation

            ' One vertex is added per curve, at its start point. Lines get bulge 0, and arcs get a
            ' bulge computed by SupportFunctions.Bulge3pts from their start, middle and end
            ' samples.
            For i As Integer = 0 To OffsetCurves.Count - 1
                Dim bulge = pline.GetBulgeAt(i)
                If bulge = 0 Then
                    line = OffsetCurves(i)
                    Newpline.AddVertexAt(i, line.StartPoint, 0, 0, 0)
                Else
                    arc = OffsetCurves(i)
                    Dim arcSamplePoints = arc.GetSamplePoints(3)
                    arcSamplePoints1(0) = arcSamplePoints(0).X
                    arcSamplePoints1(1) = arcSamplePoints(0).Y
                    arcSamplePoints2(0) = arcSamplePoints(1).X
                    arcSamplePoints2(1) = arcSamplePoints(1).Y
                    arcSamplePoints3(0) = arcSamplePoints(2).X
                    arcSamplePoints3(1) = arcSamplePoints(2).Y

                    bulge = SupportFunctions.Bulge3pts(arcSamplePoints1, arcSamplePoints2, arcSamplePoints3)
                    Newpline.AddVertexAt(i, arc.StartPoint, bulge, 0, 0)
                End If
            Next
            If pline.Closed Then
                Newpline.Closed = True
            End If

        End If

        ' If newDB lacks the extended nest layer, its record is cloned from the source layer table
        ' first, so the copied polyline finds its layer there.
        If Not newLT.Has(Settings.ExtendedNestLayer) Then
            Dim idMap As New IdMapping
            Dim ids As New ObjectIdCollection
            Dim xLayer3 As LayerTableRecord = LT.Item(Settings.ExtendedNestLayer).GetObject(OpenMode.ForRead)
            ids.Add(xLayer3.ObjectId)
            newDB.WblockCloneObjects(ids, newLT.ObjectId, idMap, DuplicateRecordCloning.Replace, False) 'copy from oldDB to newDB
        End If

        Newpline.Layer = Settings.ExtendedNestLayer
        ' The polyline has to be appended through BTR and Trans to obtain an ObjectId that
        ' WblockCloneObjects can copy.
        BTR.AppendEntity(Newpline)
        Trans.AddNewlyCreatedDBObject(Newpline, True)

#If ARCHITECTURE = "x64" Then

        Dim newEntity As Polyline = Newpline

        'copy from oldDB to newDB
        Dim idMap2 As New IdMapping
        Dim ids2 As New ObjectIdCollection
        ids2.Add(newEntity.ObjectId)
        ' The copy goes into newBTR of newDB. The source entity is then erased, so the extended
        ' outline remains only in newDB; both build variants run these same steps.
        newDB.WblockCloneObjects(ids2, newBTR.ObjectId, idMap2, DuplicateRecordCloning.Replace, False)

        newEntity.Erase()

#Else

        Dim newEntity As Polyline = Newpline

        'copy from oldDB to newDB
        Dim idMap2 As New IdMapping
        Dim ids2 As New ObjectIdCollection
        ids2.Add(newEntity.ObjectId)
        newDB.WblockCloneObjects(ids2, newBTR.ObjectId, idMap2, DuplicateRecordCloning.Replace, False)

        newEntity.Erase()

#End If
    End Sub

End Class
