' Builds an edge-banded outline of a part from its polyline. Each edge band entry is matched to
' the polyline segment nearest its reference point. That segment, and every segment joined
' smoothly to it, is offset by the band's offset, and the offset segments are rejoined at their
' corners into a new polyline. A round edge entry either replaces this by offsetting the whole
' outline at once or, when other offset bands are present, is applied to the segments no band
' claimed. Along the way each band's covered length is written back into the shared collection,
' and when Settings asks for it a description label is placed beside the banded edge through
' CreateOptionalText.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry


Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Colors


Imports System.Runtime.InteropServices

Imports acadApp = Autodesk.AutoCAD.ApplicationServices.Application


Partial Public Class CabRec

    ''' <summary>
    ''' Returns either an offset of the whole outline (round edge on its own) or a polyline rebuilt
    ''' from per-segment offsets. EdgeBandCol is changed in place: the extended-nest entry is
    ''' removed and each entry's TotalLength is set or accumulated. The source polyline may be
    ''' reversed. Reference points go through mat for upright assemblies, through
    ''' Part.OriginToFlatMat when AssemblyIsLayingDown is True and EdgebandRefPtModified is False,
    ''' and are used unchanged otherwise.
    ''' </summary>
    Private Function AdjustPlineForEdgeBands(ByVal pline As Polyline, ByVal mat As Matrix3d, ByRef EdgeBandCol As Collection, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newTST As TextStyleTable, ByVal Part As CabPart, ByVal AssemblyIsLayingDown As Boolean, ByVal EdgebandRefPtModified As Boolean) As Polyline

        Dim points3dc As New Point3dCollection
        Dim bulgeCollection As New DoubleCollection

        Dim numVertices As Integer

        ' When a closed polyline also repeats its first point as its last vertex, numVertices is
        ' 2, so the loop stops one vertex early and skips the duplicate; e.g. a closed square
        ' stored with 5 vertices copies indices 0 to 3. Otherwise every vertex is copied.
        If pline.Closed = True And pline.GetPoint3dAt(0).DistanceTo(pline.GetPoint3dAt(pline.NumberOfVertices - 1)) < 0.0001 Then
            numVertices = 2
        Else
            numVertices = 1
        End If

        For i As Integer = 0 To pline.NumberOfVertices - numVertices
            points3dc.Add(pline.GetPoint3dAt(i))
            bulgeCollection.Add(pline.GetBulgeAt(i))
        Next


        ' Closing the point list with the first point and a zero bulge gives PlineDirection a
        ' complete loop to measure orientation from.
        If pline.Closed = True Then
            points3dc.Add(pline.GetPoint3dAt(0))
            bulgeCollection.Add(0)

        End If


        'FORCE THE EDGEBAND TO BE ON THE INSIDE OF THE PLINE
        If SupportFunctions.PlineDirection(points3dc, bulgeCollection) < 0 Then
            ' Reversing the source polyline itself means every later segment read and offset works
            ' against one winding, so a band's offset sign points to a consistent side of the
            ' edge.
            pline.ReverseCurve()
        End If


        Dim EdgeBandParams As CabRec_EdgeBand

        Dim EdgeBandCount As Integer

        Dim NestedParentOffset As Double

        Dim TextHeight As Double

        Dim DescString As String

        'THESE ARE THE VARIABLES THAT ARE SET FOR CREATING THE TEXT STRING

        Dim BasePoint As Point2d
        Dim StrRotation As Double
        Dim Point1_2D As Point2d
        Dim Point4_2D As Point2d

        Dim RoundEdgeOffset As Double
        Dim RoundEdgeFound As Boolean
        Dim Entry As Integer
        'IF A ROUND EDGEBAND IS DETECTED - DO NOT SEARCH OTHER EDGEBANDS

        Dim ApplyRoundEdgeGlobally As Boolean

        Dim RoundEdgeLocation As Integer

        Dim ClearApertureIsOnly As Boolean
        Dim EXNENum As Integer

        Dim RoundEdgePline As Polyline

        ' RoundEdgePline starts as an empty polyline; the non-round path later fills it vertex by
        ' vertex. ClearApertureIsOnly stays True only if every scanned entry has a zero offset.
        DescString = ""
        RoundEdgeFound = False
        RoundEdgePline = New Polyline
        ClearApertureIsOnly = True
        ApplyRoundEdgeGlobally = False

        'CHECK TO SEE IF AN EXTNEST IS PRESENT - THIS IS ESSENTIALLY AN EXISTING MODIFICATION AND WILL NOT BE DISPLAYED. IT SHOULD ALWAYS BE EXCLUDED FROM EDGEBANDCOL
        EXNENum = -1


        ' Scans entries in order and stops at the first whose type contains ROUND, recording its
        ' offset, description and position. An EXTENDEDNEST entry is remembered only if it comes
        ' before that stop, and if several appear the last one seen is kept.
        For Entry = 1 To EdgeBandCol.Count
            Dim obj As Object = EdgeBandCol(Entry)

            EdgeBandParams = CType(obj, CabRec_EdgeBand)

            'CHECK FOR CLEAR APERTURE PARAMETERS
            If EdgeBandParams.Offset <> 0 Then
                ClearApertureIsOnly = False
            End If


            'CHECK FOR ONLY ROUND EDGEBAND
            If EdgeBandParams.Type.ToUpper.Contains("ROUND") Then
                RoundEdgeFound = True
                RoundEdgeOffset = EdgeBandParams.Offset
                DescString = EdgeBandParams.Description
                RoundEdgeLocation = Entry
                Exit For
            ElseIf EdgeBandParams.Type.ToUpper.Contains("EXTENDEDNEST") Then
                EXNENum = Entry
            End If
        Next

        'ONCE EXTNESTED EXSITS, EXCLUDE IT FROM EDGEBANDCOL WE DON'T WANT IT IN THE DRAWING
        If EXNENum <> -1 Then
            ' Removing an entry shifts every later index down by one, so a round entry found after
            ' it must have its recorded position lowered to keep pointing at the same item.
            EdgeBandCol.Remove(EXNENum)
            If RoundEdgeFound = True And EXNENum < RoundEdgeLocation Then
                RoundEdgeLocation = RoundEdgeLocation - 1
            End If
        End If


        ' The round edge goes global only with a nonzero offset and at least one other entry left.
        ' The offset test runs before the round test on the same entry, so a nonzero round offset
        ' already makes ClearApertureIsOnly False and the last condition then holds whenever the
        ' second does.
        If RoundEdgeFound = True And Math.Abs(RoundEdgeOffset) > 0 And EdgeBandCol.Count > 1 And ClearApertureIsOnly = False Then
            ApplyRoundEdgeGlobally = True
        End If


        ' A round edge that is not global replaces the whole per-segment path: the polyline is
        ' offset as one curve, or cloned when the offset is zero.
        If RoundEdgeFound = True And ApplyRoundEdgeGlobally = False Then

            If Math.Abs(RoundEdgeOffset) > 0 Then
                ' GetOffsetCurves returns an array of curves; only the first is kept.
                RoundEdgePline = pline.GetOffsetCurves(RoundEdgeOffset)(0)

            Else
                RoundEdgePline = pline.Clone
            End If

            EdgeBandParams = EdgeBandCol(RoundEdgeLocation)
            ' TotalLength is overwritten, not added to, with the full length of the resulting
            ' outline.
            EdgeBandParams.TotalLength = RoundEdgePline.Length
            ' Add with Before, then Remove of the shifted original, puts the updated item back at the same position.
            EdgeBandCol.Add(EdgeBandParams, , RoundEdgeLocation)
            EdgeBandCol.Remove(RoundEdgeLocation + 1)

            If Settings.DisplayText = True Then
                Dim tempExtents As Extents3d = RoundEdgePline.Bounds.Value


                Dim Point1 As Point3d = tempExtents.MinPoint
                Dim Point4 As Point3d = tempExtents.MaxPoint


                'CONVERT TO 2D POINTS
                Point1_2D = New Point2d(Point1.X, Point1.Y)
                ' Point4_2D takes the maximum X but the minimum Y, so the two points span the
                ' bottom edge of the bounding box and the direction vector below is horizontal.
                Point4_2D = New Point2d(Point4.X, Point1.Y)
                ' The label sits 1.25 text heights from that bottom edge; e.g. a text height of
                ' 0.2 gives 0.25, moved up for inside text and down for outside text.
                TextHeight = Settings.TextHeight + Settings.TextHeight / 4
                If Settings.TextLocation.ToUpper.Trim = "OUTSIDE" Then 'INSIDE AND OUTSIDE ARE RELATIVE TO THE PARTS NORMAL NOT THE SHEETS NORMAl
                    TextHeight = -TextHeight
                End If
                BasePoint = New Point2d((Point1_2D.X + Point4_2D.X) / 2, (Point1_2D.Y + Point4_2D.Y) / 2 + TextHeight) 'THIS CENTERS THE TEXT - - ONLY WORKS IF THE PLINE SIDES ARE FLAT
                Dim DirVect2d As Vector2d

                DirVect2d = New Vector2d(Point4_2D.X - Point1_2D.X, Point4_2D.Y - Point1_2D.Y)


                ' Since the maximum X is never below the minimum X and both points share Y, the
                ' angle is zero for any outline with width, so the label lies along the X axis.
                StrRotation = DirVect2d.Angle
                CreateOptionalText(DescString, BasePoint, StrRotation, BTR2, newDB, newBTR, newTST, True)
            End If


            Return RoundEdgePline


        Else

            ' Each polyline segment becomes one 2D curve at the same index, with its length at
            ' that index in EdgeBandCurveLength. Later steps replace entries in place so each
            ' index keeps matching the polyline vertex and its bulge.
            Dim EdgeBandCurve2D As Curve2dCollection
            Dim EdgeBandCurveLength As DoubleCollection

            Dim LineSeg As LineSegment2d

            Dim ArcSeg As CircularArc2d
            Dim ArcSegArray() As Point2d

            EdgeBandCurve2D = New Curve2dCollection
            EdgeBandCurveLength = New DoubleCollection

            ' The duplicate-closing-vertex test is repeated on the possibly reversed polyline,
            ' giving the same segment count as the first pass.
            If pline.Closed = True And pline.GetPoint3dAt(0).DistanceTo(pline.GetPoint3dAt(pline.NumberOfVertices - 1)) < 0.0001 Then
                numVertices = 2
            Else
                numVertices = 1

            End If

            Dim bval As Double

            Dim currBulgeDir As Double
            Dim prevBulgeDir As Double

            Dim StartOuterVertice As Integer

            'THIS BIT USED TO FIND THE RIGHT SIDE TO START FULL FLUTING ALONG SINCE THERE MAY BE X NUMBER OF STRAIGHT LINE SEGMENTS ALONG THE PLINE.
            If Settings.SideDetection = True Then
                ' Seeds prevBulgeDir with the heading, in degrees, at the end of the last segment,
                ' so the first segment is compared against its wrap-around neighbour.
                bval = pline.GetBulgeAt(pline.NumberOfVertices - numVertices)

                If bval = 0 Then
                    LineSeg = pline.GetLineSegment2dAt(pline.NumberOfVertices - numVertices)
                    Dim tempvect2d = New Vector2d(LineSeg.EndPoint.X - LineSeg.StartPoint.X, LineSeg.EndPoint.Y - LineSeg.StartPoint.Y)


                    ' Vector2d.Angle is in radians from 0 up to 2π. Converting to degrees and
                    ' snapping values within 0.01 of 360 to 0 keeps a line pointing along +X at 0.
                    prevBulgeDir = tempvect2d.Angle * (180 / Math.PI)


                    If Math.Abs(360 - prevBulgeDir) < 0.01 Then
                        prevBulgeDir = 0
                    End If
                Else
                    ' For an arc, the end heading is the radius direction at its end point turned
                    ' 90 degrees: minus 90 when clockwise, plus 90 when counterclockwise. E.g. a
                    ' counterclockwise arc ending straight above its center (radius angle 90)
                    ' leaves heading 180.
                    ArcSeg = pline.GetArcSegment2dAt(pline.NumberOfVertices - numVertices)

                    Dim tempvect2d = New Vector2d(ArcSeg.EndPoint.X - ArcSeg.Center.X, ArcSeg.EndPoint.Y - ArcSeg.Center.Y)

                    prevBulgeDir = tempvect2d.Angle * (180 / Math.PI)

                    If ArcSeg.IsClockWise = True Then

                        prevBulgeDir = prevBulgeDir - 90

                    Else


                        prevBulgeDir = prevBulgeDir + 90
                    End If

                    If Math.Abs(360 - prevBulgeDir) < 0.01 Then
                        prevBulgeDir = 0
                    End If


                End If
            End If
            ' StartOuterVertice holds the index of the segment before the current one, starting at
            ' the last segment for the wrap-around.
            StartOuterVertice = pline.NumberOfVertices - numVertices

            'CALCULATE THE BULGEDIR AND CHECK STARTPOINT ON EACH SIDE

            Dim collsegments As Collection

            Dim OuterBrandNewCollectCol As Collection

            Dim RowNum As Integer
            Dim UBcollsegments As Integer

            collsegments = New Collection


            ' Builds the segment lists. With side detection on, it also groups neighbouring
            ' segments that meet without a real corner, so one edge band can cover the whole run.
            For i As Integer = 0 To pline.NumberOfVertices - numVertices
                bval = pline.GetBulgeAt(i)
                If bval = 0 Then
                    LineSeg = pline.GetLineSegment2dAt(i)
                    EdgeBandCurve2D.Add(LineSeg)
                    EdgeBandCurveLength.Add(LineSeg.Length)

                    If Settings.SideDetection = True Then

                        Dim TempVect2D As Vector2d
                        TempVect2D = New Vector2d(LineSeg.EndPoint.X - LineSeg.StartPoint.X, LineSeg.EndPoint.Y - LineSeg.StartPoint.Y)

                        currBulgeDir = TempVect2D.Angle * (180 / Math.PI)

                        If Math.Abs(360 - currBulgeDir) < 0.01 Then
                            currBulgeDir = 0
                        End If

                    End If

                Else
                    ArcSeg = pline.GetArcSegment2dAt(i)
                    EdgeBandCurve2D.Add(ArcSeg)
                    ' Arc length is measured between the parameters of the arc's own start and end
                    ' points.
                    EdgeBandCurveLength.Add(ArcSeg.GetLength(ArcSeg.GetParameterOf(ArcSeg.StartPoint), ArcSeg.GetParameterOf(ArcSeg.EndPoint)))


                    If Settings.SideDetection = True Then
                        Dim TempVect2D As Vector2d

                        ' The current arc is measured at its start point, while prevBulgeDir comes
                        ' from the previous segment's end, so the two angles compare the headings
                        ' on each side of the shared vertex.
                        TempVect2D = New Vector2d(ArcSeg.StartPoint.X - ArcSeg.Center.X, ArcSeg.StartPoint.Y - ArcSeg.Center.Y)

                        currBulgeDir = TempVect2D.Angle * (180 / Math.PI)

                        If ArcSeg.IsClockWise = True Then

                            currBulgeDir = currBulgeDir - 90
                        Else
                            currBulgeDir = currBulgeDir + 90
                        End If

                        If Math.Abs(360.0 - currBulgeDir) < 0.01 Then
                            currBulgeDir = 0

                        End If

                        ' Subtracting or adding 90 can leave the angle outside 0 to 360; e.g. a
                        ' clockwise arc whose start radius angle is 30 gives -60, brought back to
                        ' 300.
                        If currBulgeDir > 360 Then
                            currBulgeDir = currBulgeDir - 360
                        ElseIf currBulgeDir < 0 Then
                            currBulgeDir = currBulgeDir + 360
                        End If


                    End If

                End If

            Dim AddtoSameCol As Boolean

            AddtoSameCol = False

            If Settings.SideDetection = True Then
                Dim brandnewcollectSeg As Boolean
                brandnewcollectSeg = False

                ' A change of heading under 5 degrees counts as a smooth join. E.g. a line heading
                ' 0 followed by a tangent arc starting at 0 goes into a group, while a 90 degree
                ' corner skips the grouping entirely.
                If Math.Abs(prevBulgeDir - currBulgeDir) Mod 360 < 5 Then
                    AddtoSameCol = False


                    Dim notfound As Boolean
                    notfound = False

                    Dim AddSameColNum As Integer

                    ' Looks for an existing group holding the previous segment or this one. Group
                    ' keys are the segment index turned into text, so Contains with an integer
                    ' looks up that key.
                    If collsegments.Count > 0 Then

                        For RowNum = 1 To collsegments.Count

                            OuterBrandNewCollectCol = collsegments(RowNum)
                            ' If a group already holds the previous segment, this segment joins
                            ' it. If that group already holds both, nothing is added and the flag
                            ' stops a new group from being made.
                            If OuterBrandNewCollectCol.Contains(StartOuterVertice) Then
                                If Not OuterBrandNewCollectCol.Contains(i) Then
                                    AddSameColNum = RowNum

                                    AddtoSameCol = True
                                    Exit For
                                Else

                                    brandnewcollectSeg = True
                                End If

                            ElseIf OuterBrandNewCollectCol.Contains(i) Then

                                ' A group that holds this segment but not the previous one
                                ' (reached through the wrap-around) gets the previous segment
                                ' added to it.
                                AddSameColNum = RowNum
                                notfound = True
                                Exit For

                            End If

                        Next



                    End If

                    ' The group is a reference object, so the Add already updates it inside
                    ' collsegments; removing and re-adding only moves it to the end of the list.
                    If AddtoSameCol = True Then
                        OuterBrandNewCollectCol = collsegments.Item(AddSameColNum)
                        OuterBrandNewCollectCol.Add(i, i)

                        collsegments.Remove(AddSameColNum)
                        collsegments.Add(OuterBrandNewCollectCol)

                    ElseIf notfound = True Then
                        OuterBrandNewCollectCol = collsegments.Item(AddSameColNum)
                        OuterBrandNewCollectCol.Add(StartOuterVertice, StartOuterVertice)
                        collsegments.Remove(AddSameColNum)
                        collsegments.Add(OuterBrandNewCollectCol)

                    ElseIf brandnewcollectSeg = False Then
                        ' Neither segment belongs to a group yet, so the two start a new group.
                        OuterBrandNewCollectCol = New Collection
                        OuterBrandNewCollectCol.Add(StartOuterVertice, StartOuterVertice)
                        OuterBrandNewCollectCol.Add(i, i)
                        collsegments.Add(OuterBrandNewCollectCol)


                    End If

                End If
                ' The current segment becomes the previous one, and prevBulgeDir becomes its
                ' outgoing heading: for a line that is the same heading, and for an arc the
                ' heading at its end point.
                StartOuterVertice = i
                If bval = 0 Then
                    prevBulgeDir = currBulgeDir
                Else
                    ArcSeg = pline.GetArcSegment2dAt(StartOuterVertice)

                    Dim tempvect2d = New Vector2d(ArcSeg.EndPoint.X - ArcSeg.Center.X, ArcSeg.EndPoint.Y - ArcSeg.Center.Y)

                    prevBulgeDir = tempvect2d.Angle * (180 / Math.PI)

                    If ArcSeg.IsClockWise = True Then

                        prevBulgeDir = prevBulgeDir - 90
                    Else

                        prevBulgeDir = prevBulgeDir + 90
                    End If

                    If Math.Abs(360 - currBulgeDir) < 0.01 Then
                        currBulgeDir = 0
                    End If
                    ' Brings the arc's end heading into 0 to 360 and snaps 360 to 0, matching the
                    ' convention used for currBulgeDir.
                    If prevBulgeDir > 360 Then
                        prevBulgeDir = prevBulgeDir - 360
                    End If
                    If prevBulgeDir < 0 Then
                        prevBulgeDir = prevBulgeDir + 360
                    End If

                    If Math.Abs(prevBulgeDir - 360) < 0.01 Then
                        prevBulgeDir = 0
                    End If
                End If

            End If

        Next i


            ' FilledVertices records segments already claimed by a band, keyed by Str(index). Str
            ' puts a leading space before non-negative numbers (Str(3) is " 3"), so these keys
            ' differ from the plain-text keys used in the groups.
            Dim FilledVertices As Collection

            FilledVertices = New Collection

            Dim RowHolder As Integer
            Dim HoleOffset As Double

            Dim BrandNewCollect As Boolean

            Dim BasePt As Point3d
            Dim PrevDist As Double

            Dim ClosestColVertice As Integer

            Dim EdgeBandCurveTemp As Curve2d
            Dim NewDist As Double
            Dim LineSegOffset() As Curve2d
            Dim NewEdgeBandCurve2D As Curve2d

            ' HoleOffset tracks the largest absolute band offset applied; it later widens the
            ' intersection tolerance when corners are rejoined.
            HoleOffset = 0

            ' Bands are processed in collection order. A segment taken by one band is skipped by
            ' every later band, so earlier entries win when two reference points are nearest the
            ' same segment.
            For EdgeBandCount = 1 To EdgeBandCol.Count

                Dim obj As Object = EdgeBandCol(EdgeBandCount)

                EdgeBandParams = CType(obj, CabRec_EdgeBand)


                BasePt = EdgeBandParams.RefPt3D


                ' Reference points are brought into the plane of the polyline. When the assembly
                ' lies down, the part's flat matrix is used unless the point was already adjusted,
                ' in which case it is left as is. Otherwise mat is used.
                If AssemblyIsLayingDown = True Then

                    If EdgebandRefPtModified = False Then
                        BasePt = BasePt.TransformBy(Part.OriginToFlatMat)
                    End If

                Else
                    BasePt = BasePt.TransformBy(mat)
                End If

                'CONVERT THE REFPOINT 3D INTO A POINT2D SO IT CAN BE COMPARED WITH THE EDGEBAND AND FIGURE OUT WHICH SIDE TO FLUTE
                BasePoint = New Point2d(BasePt.X, BasePt.Y)

                NestedParentOffset = EdgeBandParams.Offset

                DescString = EdgeBandParams.Description

                'FIND THE CURVE SEGMENT CLOSEST TO THE REFERENCE POINT OF THE EDGEBAND
                PrevDist = 999999.9

                ' The segment with the smallest distance to the reference point is chosen. On a
                ' tie the lower index wins, because only a strictly smaller distance replaces it.
                ClosestColVertice = -1

                For i As Integer = 0 To EdgeBandCurve2D.Count - 1

                    EdgeBandCurveTemp = EdgeBandCurve2D(i)

                    NewDist = EdgeBandCurveTemp.GetDistanceTo(BasePoint)

                    If NewDist < PrevDist Then
                        PrevDist = NewDist
                        ClosestColVertice = i
                    End If

                Next

                'BEFORE CONTINUING, CHECK THAT THE VERTEX HASN"T BEEN FILLED ALREADY
                If ClosestColVertice <> -1 AndAlso Not FilledVertices.Contains(Str(ClosestColVertice)) Then

                    BrandNewCollect = False

                    ' If the nearest segment belongs to a smoothly joined group, the whole group
                    ' gets this band; otherwise a one-segment group is made on the spot.
                    If collsegments.Count > 0 Then

                        For RowNum = 1 To collsegments.Count
                            OuterBrandNewCollectCol = collsegments(RowNum)

                            If OuterBrandNewCollectCol.Contains(ClosestColVertice) Then
                                RowHolder = RowNum

                                BrandNewCollect = True
                                Exit For
                            End If
                        Next
                    End If

                    If BrandNewCollect = True Then
                        OuterBrandNewCollectCol = collsegments.Item(RowHolder)
                    Else
                        OuterBrandNewCollectCol = New Collection
                        OuterBrandNewCollectCol.Add(ClosestColVertice, ClosestColVertice)
                    End If

                    ' Remembers the segment nearest the reference point, so the label below is
                    ' placed only on that segment of the group.
                    UBcollsegments = ClosestColVertice


                    ' The loop variable reuses ClosestColVertice, stepping through every segment
                    ' index in the group.
                    For Each ClosestColVertice In OuterBrandNewCollectCol

                        If FilledVertices.Contains(Str(ClosestColVertice)) = False Then
                            FilledVertices.Add(ClosestColVertice, Str(ClosestColVertice))

                        End If


                        EdgeBandCurveTemp = EdgeBandCurve2D.Item(ClosestColVertice)

                        ' The band's running TotalLength gains each covered segment's original,
                        ' unoffset length, and the updated entry is written back at its own index.
                        EdgeBandParams = EdgeBandCol.Item(EdgeBandCount)

                        EdgeBandParams.TotalLength = EdgeBandParams.TotalLength + EdgeBandCurveLength(ClosestColVertice)
                        EdgeBandCol.Remove(EdgeBandCount)


                        EdgeBandCol.Add(EdgeBandParams, , EdgeBandCount)

                        If Math.Abs(NestedParentOffset) > 0 Then

                            ' GetTrimmedOffset with Extend shifts the segment by the negated band
                            ' offset; the first result replaces the segment at the same index.
                            LineSegOffset = EdgeBandCurveTemp.GetTrimmedOffset(-NestedParentOffset, OffsetCurveExtensionType.Extend)
                            NewEdgeBandCurve2D = LineSegOffset(0)

                            If Math.Abs(NestedParentOffset) > HoleOffset Then
                                HoleOffset = Math.Abs(NestedParentOffset)

                            End If

                            EdgeBandCurve2D.RemoveAt(ClosestColVertice)
                            EdgeBandCurve2D.Insert(ClosestColVertice, NewEdgeBandCurve2D)
                        End If


                        ' And binds tighter than Or, so text is skipped in two cases: when a
                        ' global round edge is active and this band has zero offset, or when this
                        ' is not the segment nearest the reference point.
                        If Settings.DisplayText = True AndAlso Not (ApplyRoundEdgeGlobally = True And NestedParentOffset = 0 Or UBcollsegments <> ClosestColVertice) Then

                            EdgeBandCurveTemp = EdgeBandCurve2D.Item(ClosestColVertice)

                            'PARAMETERS ARE FOR THE TEXT TO BE CREATED THROUGH THE SUBROUTINE CREATEOPTIONALTEXT


                            If EdgeBandCurveTemp.GetType.Name.ToUpper = "CIRCULARARC2D" Then

                                ' For an arc, the text direction comes from its chord, ordered
                                ' from smaller to larger X so the vector points rightward. A chord
                                ' within 0.001 of vertical is ordered by Y so it points up.
                                If Math.Abs(EdgeBandCurveTemp.StartPoint.X - EdgeBandCurveTemp.EndPoint.X) > 0.001 Then

                                    If EdgeBandCurveTemp.StartPoint.X < EdgeBandCurveTemp.EndPoint.X Then

                                        Point1_2D = EdgeBandCurveTemp.StartPoint
                                        Point4_2D = EdgeBandCurveTemp.EndPoint

                                    Else
                                        Point1_2D = EdgeBandCurveTemp.EndPoint
                                        Point4_2D = EdgeBandCurveTemp.StartPoint

                                    End If
                                Else

                                    If EdgeBandCurveTemp.StartPoint.Y < EdgeBandCurveTemp.EndPoint.Y Then

                                        Point1_2D = EdgeBandCurveTemp.StartPoint
                                        Point4_2D = EdgeBandCurveTemp.EndPoint
                                    Else

                                        Point1_2D = EdgeBandCurveTemp.EndPoint
                                        Point4_2D = EdgeBandCurveTemp.StartPoint

                                    End If

                                End If
                            Else

                                ' For a line, the direction runs from the minimum to the maximum
                                ' corner of its bound block.
                                Dim CurveBounds As BoundBlock2d
                                CurveBounds = EdgeBandCurveTemp.BoundBlock

                                Point1_2D = CurveBounds.GetMinimumPoint()

                                Point4_2D = CurveBounds.GetMaximumPoint()

                            End If


                            Dim DirVect2d As Vector2d

                            DirVect2d = New Vector2d(Point4_2D.X - Point1_2D.X, Point4_2D.Y - Point1_2D.Y)

                            StrRotation = DirVect2d.Angle

                            DescString = EdgeBandParams.Description


                            'THETEXTHEIGHT ADDS ON A SPACER TO THE TEXTHEIGHT BECAUSE THE FUNCTION THAT PLACES THE TEXTT TAKES THE BOTTOM OF THE TEXT AS THE POINT LINE UP ,WHERE'S THIS ONE IS THE MID POINT AND SO THE MIP POINT IS NEEDED TO LINE TEXT WITH
                            TextHeight = Settings.TextHeight + Settings.TextHeight / 4
                            If Settings.TextLocation.ToUpper.Trim = "OUTSIDE" Then 'INSIDE AND OUTSIDE ARE RELATIVE TO THE PARTS NORMAL NOT THE SHEETS NORMAl
                                ' The label line is the segment offset by the padded text height,
                                ' to the opposite side for outside text. When the offset yields
                                ' nothing, the segment itself is used.
                                LineSegOffset = EdgeBandCurveTemp.GetTrimmedOffset(-TextHeight, OffsetCurveExtensionType.Extend)

                                If LineSegOffset.Count > 0 Then
                                    NewEdgeBandCurve2D = LineSegOffset(0)
                                Else
                                    NewEdgeBandCurve2D = EdgeBandCurveTemp
                                End If

                                TextHeight = -TextHeight
                            Else
                                LineSegOffset = EdgeBandCurveTemp.GetTrimmedOffset(TextHeight, OffsetCurveExtensionType.Extend)

                                If LineSegOffset.Count > 0 Then
                                    NewEdgeBandCurve2D = LineSegOffset(0)
                                Else
                                    NewEdgeBandCurve2D = EdgeBandCurveTemp
                                End If
                            End If

                            ' The label's base point is the center of the offset curve's bound
                            ' block; e.g. an offset line from (0,0.25) to (10,0.25) gives
                            ' (5,0.25).
                            Dim boundblock2d1 As BoundBlock2d
                            boundblock2d1 = NewEdgeBandCurve2D.BoundBlock

                            Point1_2D = boundblock2d1.GetMinimumPoint()

                            Point4_2D = boundblock2d1.GetMaximumPoint()

                            BasePoint = New Point2d((Point1_2D.X + Point4_2D.X) / 2, (Point1_2D.Y + Point4_2D.Y) / 2) 'THIS CENTERS THE TEXT - - ONLY WORKS IF THE PLINE SIDES ARE FLAT

                            CreateOptionalText(DescString, BasePoint, StrRotation, BTR2, newDB, newBTR, newTST, False)

                        End If

                    Next ClosestColVertice

                    ' Dropping the used group keeps a later band from finding it; its segments are
                    ' also listed in FilledVertices.
                    If BrandNewCollect = True Then
                        collsegments.Remove(RowHolder)

                    End If
                End If

            Next EdgeBandCount


            ' With a global round edge, every segment no band claimed is offset by the round
            ' edge's offset, using the same negated sign as the band offsets.
            If ApplyRoundEdgeGlobally = True Then


                'APPLY THE ROUND EDGE OFFSET TO EVERY SEGMENT NOT ALREADY FILLED BY AN EDGEBAND
                For i As Integer = 0 To EdgeBandCurve2D.Count - 1

                    If FilledVertices.Contains(Str(i)) = False Then
                        EdgeBandCurveTemp = EdgeBandCurve2D.Item(i)

                        LineSegOffset = EdgeBandCurveTemp.GetTrimmedOffset(-RoundEdgeOffset, OffsetCurveExtensionType.Extend)
                        NewEdgeBandCurve2D = LineSegOffset(0)
                        EdgeBandCurve2D.RemoveAt(i)
                        EdgeBandCurve2D.Insert(i, NewEdgeBandCurve2D)
                    End If

                Next i

            End If

            'REJOIN THE CORNERS OF THE OFFSET SEGMENTS

            Dim NewEndPlinePt As Point2d
            Dim IntersectPts() As Point2d

            Dim MidPointArray() As Point2d

            Dim MidPoint As Point2d

            Dim CurrLine As LineSegment2d
            Dim CurrArc As CircularArc2d
            Dim NextLine As LineSegment2d
            Dim NextArc As CircularArc2d
            Dim CurrBulge As Double
            Dim NextBulge As Double
            Dim NextVertex As Integer

            CurrLine = Nothing
            CurrArc = Nothing
            NextLine = Nothing
            NextArc = Nothing

            ' Offsetting each segment separately leaves gaps or overlaps at the corners. So each
            ' segment and the next one (wrapping from the last back to the first) are intersected,
            ' and both are cut or extended to the intersection point. The original polyline's
            ' bulge decides whether an entry is a line or an arc.
            For i As Integer = 0 To EdgeBandCurve2D.Count - 1

                ' Segment i is read back from the list, so its start already carries the corner
                ' set when it was the next segment in the previous pass.
                CurrBulge = pline.GetBulgeAt(i)

                If CurrBulge = 0 Then
                    CurrLine = EdgeBandCurve2D(i)
                Else
                    CurrArc = EdgeBandCurve2D(i)
                End If

                NextVertex = i + 1
                If NextVertex > EdgeBandCurve2D.Count - 1 Then
                    NextVertex = 0
                End If

                NextBulge = pline.GetBulgeAt(NextVertex)

                If NextBulge = 0 Then
                    NextLine = EdgeBandCurve2D(NextVertex)
                Else
                    NextArc = EdgeBandCurve2D(NextVertex)
                End If

                If CurrBulge = 0 And NextBulge = 0 Then
                    ' The intersection tolerance is built from twice HoleOffset, so it grows with
                    ' the largest offset applied. With no intersection, the current end point is
                    ' kept.
                    IntersectPts = CurrLine.IntersectWith(NextLine, New Tolerance(0, HoleOffset * 2))

                    If Not IsNothing(IntersectPts) Then
                        NewEndPlinePt = IntersectPts(0)
                    Else
                        NewEndPlinePt = CurrLine.EndPoint
                    End If

                ElseIf CurrBulge <> 0 And NextBulge = 0 Then
                    IntersectPts = CurrArc.IntersectWith(NextLine, New Tolerance(0, HoleOffset * 2))

                    If Not IsNothing(IntersectPts) Then
                        If IntersectPts.Count > 1 Then
                            ' When the curves cross twice, the crossing nearer the current
                            ' segment's end point becomes the corner.
                            If IntersectPts.First.GetDistanceTo(CurrArc.EndPoint) < IntersectPts.Last.GetDistanceTo(CurrArc.EndPoint) Then
                                NewEndPlinePt = IntersectPts.First
                            Else
                                NewEndPlinePt = IntersectPts.Last
                            End If
                        Else
                            NewEndPlinePt = IntersectPts(0)
                        End If
                    ElseIf Not FilledVertices.Contains(Str(i)) And FilledVertices.Contains(Str(NextVertex)) Then
                        ' With no crossing, an unclaimed arc next to a claimed line is pulled to
                        ' the line's start; in any other case the arc's own end is used.
                        NewEndPlinePt = NextLine.StartPoint
                    Else
                        NewEndPlinePt = CurrArc.EndPoint
                    End If

                ElseIf CurrBulge = 0 And NextBulge <> 0 Then
                    IntersectPts = NextArc.IntersectWith(CurrLine, New Tolerance(0, HoleOffset * 2))

                    If Not IsNothing(IntersectPts) Then
                        If IntersectPts.Count > 1 Then
                            If IntersectPts.First.GetDistanceTo(CurrLine.EndPoint) < IntersectPts.Last.GetDistanceTo(CurrLine.EndPoint) Then
                                NewEndPlinePt = IntersectPts.First
                            Else
                                NewEndPlinePt = IntersectPts.Last
                            End If
                        Else
                            NewEndPlinePt = IntersectPts(0)
                        End If
                    Else
                        NewEndPlinePt = CurrLine.EndPoint
                    End If

                ElseIf CurrBulge <> 0 And NextBulge <> 0 Then
                    IntersectPts = CurrArc.IntersectWith(NextArc, New Tolerance(0, HoleOffset * 2))

                    If Not IsNothing(IntersectPts) Then
                        If IntersectPts.Count > 1 Then
                            If IntersectPts.First.GetDistanceTo(CurrArc.EndPoint) < IntersectPts.Last.GetDistanceTo(CurrArc.EndPoint) Then
                                NewEndPlinePt = IntersectPts.First
                            Else
                                NewEndPlinePt = IntersectPts.Last
                            End If
                        Else
                            NewEndPlinePt = IntersectPts(0)
                        End If
                    Else
                        ' When two arcs do not meet, both fall back to the original polyline arcs
                        ' and the corner is the original vertex, so any offset on these two arcs
                        ' is dropped for this corner.
                        CurrArc = pline.GetArcSegment2dAt(i)
                        NewEndPlinePt = CurrArc.EndPoint
                        NextArc = pline.GetArcSegment2dAt(NextVertex)
                    End If
                End If

                If CurrBulge = 0 Then
                    CurrLine = New LineSegment2d(CurrLine.StartPoint, NewEndPlinePt)
                Else
                    ' GetSamplePoints(3) returns start, middle and end. The new arc passes through
                    ' the old start and middle and ends at the corner point.
                    MidPointArray = CurrArc.GetSamplePoints(3)
                    MidPoint = MidPointArray(1)
                    CurrArc = New CircularArc2d(CurrArc.StartPoint, MidPoint, NewEndPlinePt)
                End If

                If NextBulge = 0 Then
                    NextLine = New LineSegment2d(NewEndPlinePt, NextLine.EndPoint)
                Else
                    ' The next arc is rebuilt the same way, starting at the corner and keeping its
                    ' old middle and end.
                    MidPointArray = NextArc.GetSamplePoints(3)
                    MidPoint = MidPointArray(1)
                    NextArc = New CircularArc2d(NewEndPlinePt, MidPoint, NextArc.EndPoint)
                End If

                ' Both rewritten segments go back at their indexes. On the final pass NextVertex
                ' is 0, so the first segment's start is updated to close the loop.
                EdgeBandCurve2D.RemoveAt(i)
                If CurrBulge = 0 Then
                    EdgeBandCurve2D.Insert(i, CurrLine)
                Else
                    EdgeBandCurve2D.Insert(i, CurrArc)
                End If

                EdgeBandCurve2D.RemoveAt(NextVertex)
                If NextBulge = 0 Then
                    EdgeBandCurve2D.Insert(NextVertex, NextLine)
                Else
                    EdgeBandCurve2D.Insert(NextVertex, NextArc)
                End If
            Next

            Dim StartPtArray(1) As Double
            Dim MidPtArray(1) As Double
            Dim EndPtArray(1) As Double

            ' In this path RoundEdgePline is still the empty polyline created at the start. It
            ' takes database defaults and then the source polyline's layer, normal, thickness and
            ' elevation.
            RoundEdgePline.SetDatabaseDefaults()


            RoundEdgePline.Layer = pline.Layer
            RoundEdgePline.Normal = pline.Normal
            RoundEdgePline.Thickness = pline.Thickness
            RoundEdgePline.Elevation = pline.Elevation


            ' Each segment contributes its start point as vertex i. Lines get zero bulge, and arcs
            ' get a bulge recomputed by Bulge3pts from three sample points, because the rebuilt
            ' arcs can differ from the originals.
            For i As Integer = 0 To EdgeBandCurve2D.Count - 1

                bval = pline.GetBulgeAt(i)

                If bval = 0 Then
                    LineSeg = EdgeBandCurve2D(i)
                    RoundEdgePline.AddVertexAt(i, LineSeg.StartPoint, 0, 0, 0)

                Else
                    ArcSeg = EdgeBandCurve2D(i)

                    ArcSegArray = ArcSeg.GetSamplePoints(3)

                    StartPtArray(0) = ArcSegArray(0).X
                    StartPtArray(1) = ArcSegArray(0).Y

                    MidPtArray(0) = ArcSegArray(1).X
                    MidPtArray(1) = ArcSegArray(1).Y

                    EndPtArray(0) = ArcSegArray(2).X
                    EndPtArray(1) = ArcSegArray(2).Y

                    bval = SupportFunctions.Bulge3pts(StartPtArray, MidPtArray, EndPtArray)
                    RoundEdgePline.AddVertexAt(i, ArcSeg.StartPoint, bval, 0, 0)

                End If
            Next

            ' Copying the closed flag makes the last segment run back to the first vertex; no
            ' separate end vertex is added.
            If pline.Closed = True Then
                RoundEdgePline.Closed = True
            End If

            Return RoundEdgePline
        End If


    End Function

End Class
