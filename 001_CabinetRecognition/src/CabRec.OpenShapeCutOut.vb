' Compares a drawn polyline with the current profile outline, finds the stretches of it that lie
' on that outline, and returns an off-profile piece of it, with its ends joined to the profile
' pieces after they are offset by Settings.CutOutExtension. ExtendCutOutForOpenShape first turns a
' circular profile into an equivalent four-arc polyline. It then walks the shape's segments to
' collect the points where runs of shared edges begin and end, splits an oriented copy of the
' shape at those points, and sorts the pieces into profile pieces and off-profile pieces.
' Settings.CutOutExtension may be negated for one orientation case, and every later exit makes it
' non-negative again. IsPlineProfilePL is a separate quick test of whether a polyline matches the
' profile in vertex count, length, area and closure.
Imports System.Math

Imports System.Windows.Forms

#If progLang = "2012" Then
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
#Else
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
#End If

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.GraphicsSystem
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Imports ACSMComponents.ACSMCarParams
Imports ACSMComponents.ACSMPart
Imports ACSMComponents.ACSMComponentProperty.ACSMSheetPartProperty
Imports ACSMComponents.ACSMComponentProperty.ACSMCarcassPartProperty
Imports ACSMComponents.ACSMPartProperty
Imports ACSMComponents.ACSMBHPartProperty
Imports ACSMComponents.Support
Imports ACSMComponents

Imports CabinetRecognition.SupportFunctions.BottomPanelType
Imports ACSMComponents.ACSMPartProperty.MachinePartType

Imports System.Runtime.InteropServices
Imports System.ServiceModel.Channels
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates
Imports Autodesk.AutoCAD.Colors

#If progLang = "2012" Then
Imports CADSupportFunctions2013.CADSupportFunctions
#Else
Imports CADSupportFunctions2018.CADSupportFunctions
#End If

Partial Public Class CabRec

    ''' <summary>
    ''' The profile outline that shapes are compared with. ExtendCutOutForOpenShape accepts a Circle
    ''' or a Polyline here; IsPlineProfilePL accepts only a Polyline.
    ''' </summary>
    '     Private _CurrentProfileEnt As Entity ' declared in CabRec.vb

    Private Function ExtendCutOutForOpenShape(ByVal ent As Entity) As Object

        ' StartPt2d and EndPt2d hold the end vertices of the first profile piece; they are set in
        ' the piece loop and later attached to the off-profile piece.
        Dim StartPt2d, EndPt2d As Point2d
        Dim tmpPoly As Polyline = Nothing
        ' True only when tmpPoly was built here from a circular profile, so the early
        ' degenerate-shape return below must dispose it itself.
        Dim NeedToRemoveTmpPolyline As Boolean = False

        ' A circular shape is never processed, and it returns before any temporary object exists.
        If ent.GetType.Name.ToUpper = "CIRCLE" Then
            Return Nothing
        End If

        ' A circular profile is rebuilt as a closed polyline of four quarter arcs, so the
        ' closest-point tests below can treat every profile as a Polyline.
        If _CurrentProfileEnt.GetType.Name.ToUpper = "CIRCLE" Then
            NeedToRemoveTmpPolyline = True
            Dim tmpCircle As Circle = _CurrentProfileEnt.Clone
            tmpPoly = New Polyline
            tmpPoly.SetDatabaseDefaults()
            tmpPoly.Normal = tmpCircle.Normal
            Dim jigPlane As New Plane(New Point3d(0, 0, 0), tmpCircle.Normal)
            ' Bulge is tan of a quarter of the arc's angle, so tan(PI/8) gives 90-degree arcs; a
            ' radius 10 circle at (5,5) gets vertices (15,5), (5,15), (-5,5), (5,-5), each
            ' starting a counter-clockwise quarter arc.
            Dim _bulge As Double = Tan(PI / 8)
            Dim tmpPoint3d As Point3d = New Point3d(tmpCircle.Center.X + tmpCircle.Radius, tmpCircle.Center.Y, tmpCircle.Center.Z)
            Dim tmpPoint2d As Point2d = tmpPoint3d.Convert2d(jigPlane)
            tmpPoly.AddVertexAt(tmpPoly.NumberOfVertices, tmpPoint2d, _bulge, 0, 0)

            tmpPoint3d = New Point3d(tmpCircle.Center.X, tmpCircle.Center.Y + tmpCircle.Radius, tmpCircle.Center.Z)
            tmpPoint2d = tmpPoint3d.Convert2d(jigPlane)
            tmpPoly.AddVertexAt(tmpPoly.NumberOfVertices, tmpPoint2d, _bulge, 0, 0)

            tmpPoint3d = New Point3d(tmpCircle.Center.X - tmpCircle.Radius, tmpCircle.Center.Y, tmpCircle.Center.Z)
            tmpPoint2d = tmpPoint3d.Convert2d(jigPlane)
            tmpPoly.AddVertexAt(tmpPoly.NumberOfVertices, tmpPoint2d, _bulge, 0, 0)

            tmpPoint3d = New Point3d(tmpCircle.Center.X, tmpCircle.Center.Y - tmpCircle.Radius, tmpCircle.Center.Z)
            tmpPoint2d = tmpPoint3d.Convert2d(jigPlane)
            tmpPoly.AddVertexAt(tmpPoly.NumberOfVertices, tmpPoint2d, _bulge, 0, 0)

            ' The 2D vertices come from a plane through the origin, so the elevation is the
            ' center's distance along the normal, which puts the polyline at the circle's height.
            tmpPoly.Elevation = tmpCircle.Center.GetAsVector().DotProduct(tmpCircle.Normal)
            tmpPoly.Thickness = tmpCircle.Thickness
            tmpPoly.Closed = True

            tmpCircle.Dispose()
        End If

        ' partProfilePoints collects the points where a run of segments lying on the profile
        ' begins or ends; ans is True while the previous segment was on the profile, Touched marks
        ' that segment 0 was on it, IsTouch that a run reached the shape's end point, and Counter
        ' counts on-profile segments.
        Dim partProfilePoints As New Collection
        Dim ans, Touched, IsTouch, ending As Boolean
        Dim Counter As Integer
        Dim j, i, v As Integer
        Dim PtPline, PtFaceProj, MidPoint, PtPlineSuccSucc, PtPlineSucc, PtPlinePrevPrev As Point3d
        Dim PtFaceNext, PtFaceNextProj, PtFaceEndProj, PtFaceEnd As Point3d
        Dim distMin, distMid2, avgDist1, tmpLength As Double

        ans = False : Touched = False : IsTouch = False : ending = False : Counter = 0

        Dim PlineCopy As Polyline = Nothing
        Dim TmpPline As Polyline = Nothing
        Dim plineColl As DBObjectCollection = Nothing
        Dim mPoly As Polyline = ent

        ' Degenerate shapes (near-zero length, or closed with near-zero area) give Nothing.
        If mPoly.Length < 0.001 Or (mPoly.Closed = True And mPoly.Area < 0.001) Then
            If NeedToRemoveTmpPolyline Then tmpPoly.Dispose()
            Return Nothing
        End If

        Try

            If Not NeedToRemoveTmpPolyline Then
                ' A profile that is not a Polyline fails here and the Catch returns Nothing.
                tmpPoly = _CurrentProfileEnt.Clone
            End If
            Dim pElevation As Double = tmpPoly.Elevation
            Dim elevation As Double = mPoly.Elevation
            ' Every tested point is flattened to the Z of the profile's first vertex, so only X
            ' and Y decide whether a point lies on the profile.
            Dim FaceZ As Double = tmpPoly.GetPoint3dAt(0).Z

            i = 0

            Dim IsClosed As Boolean = mPoly.Closed

            Dim q As Integer = mPoly.NumberOfVertices
            ' The two middle vertices are used: 4 vertices give halfQ 2 and vertices 1 and 2; 5
            ' vertices give CInt(2.5) = 2 by banker's rounding, so again vertices 1 and 2.
            Dim halfQ As Integer = CInt(q / 2)
            q = halfQ - 1
            PtPline = mPoly.GetPoint3dAt(q)
            distMin = mPoly.GetDistAtPoint(PtPline)
            PtPlineSucc = mPoly.GetPoint3dAt(halfQ)
            distMid2 = mPoly.GetDistAtPoint(PtPlineSucc)
            avgDist1 = (distMin + distMid2) / 2
            If Math.Abs(avgDist1) > 0.0001 Then
                MidPoint = mPoly.GetPointAtDist(avgDist1)
                NewStartPoint(mPoly, MidPoint)
            End If

            'For Shape center
            MidPoint = SupportFunctions.GetMidPointofLongestSegment(mPoly)
            ' OldMidPoint is kept so NewStartPoint can be called with the same point after the
            ' copy below is reversed.
            Dim OldMidPoint As Point3d = MidPoint
            NewStartPoint(mPoly, MidPoint)

            ' Each pass tests one segment from vertex i to its successor, and the pass on the last
            ' segment ends the loop.
            Do Until ending
                Dim considerTouched As Boolean = False
                PtPline = mPoly.GetPoint3dAt(i)

                PtPline = New Point3d(PtPline.X, PtPline.Y, FaceZ)
                distMin = mPoly.GetDistAtPoint(PtPline)
                PtFaceProj = tmpPoly.GetClosestPointTo(PtPline, False)

                ' A point 0.01 past the vertex, clamped to 0.01 before the curve's end, tests the
                ' start of the segment without resting only on the vertex.
                tmpLength = mPoly.GetDistAtPoint(PtPline) + 0.01
                If tmpLength > mPoly.Length Then
                    tmpLength = mPoly.Length - 0.01
                End If
                PtFaceNext = mPoly.GetPointAtDist(tmpLength)
                PtFaceNext = mPoly.GetClosestPointTo(PtFaceNext, False)
                PtFaceNext = New Point3d(PtFaceNext.X, PtFaceNext.Y, FaceZ)
                PtFaceNextProj = tmpPoly.GetClosestPointTo(PtFaceNext, False)

                ' The last segment is the closing one (back to vertex 0) on a closed shape, or the
                ' one ending at the last vertex on an open shape.
                If IsClosed And (i + 1) > (mPoly.NumberOfVertices - 1) Then
                    PtPlineSucc = mPoly.GetPoint3dAt(0)
                    considerTouched = True
                Else
                    PtPlineSucc = mPoly.GetPoint3dAt(i + 1)
                    If Not (IsClosed) And i + 1 = mPoly.NumberOfVertices - 1 Then
                        considerTouched = True
                    End If
                End If

                PtPlineSucc = New Point3d(PtPlineSucc.X, PtPlineSucc.Y, FaceZ)


                If PtPline.DistanceTo(PtPlineSucc) > 0.001 Then
                    ' sinon la boucle tourne
                    distMid2 = mPoly.GetDistAtPoint(PtPlineSucc)
                    ' On a closed shape the closing segment ends at vertex 0, whose distance is 0,
                    ' so the full length is used; for a closed 40-unit square with the last
                    ' segment starting at 30, the midpoint is taken at 35, not 15.
                    If distMid2 < 0.0001 Then
                        distMid2 = mPoly.Length
                    End If
                    PtPlinePrevPrev = tmpPoly.GetClosestPointTo(PtPlineSucc, False)


                    avgDist1 = (distMin + distMid2) / 2
                    MidPoint = mPoly.GetPointAtDist(avgDist1)
                    MidPoint = New Point3d(MidPoint.X, MidPoint.Y, FaceZ)
                    PtPlineSuccSucc = tmpPoly.GetClosestPointTo(MidPoint, False)


                    tmpLength = mPoly.GetDistAtPoint(PtPlineSucc) - 0.01
                    ' The same wrap for the point 0.01 before the segment's end: a negative
                    ' distance means the segment ends at the start, so the point is taken 0.01
                    ' before the full length.
                    If tmpLength < 0 Then
                        tmpLength = mPoly.Length - 0.01
                    End If
                    PtFaceEnd = mPoly.GetPointAtDist(tmpLength)

                    PtFaceEnd = mPoly.GetClosestPointTo(PtFaceEnd, False)
                    PtFaceEnd = New Point3d(PtFaceEnd.X, PtFaceEnd.Y, FaceZ)
                    PtFaceEndProj = tmpPoly.GetClosestPointTo(PtFaceEnd, False)

                    ' A segment counts as lying on the profile only when its start, inset start,
                    ' midpoint, inset end and end all lie within 0.0001 of it.
                    If PtPline.DistanceTo(PtFaceProj) < 0.0001 And
                          MidPoint.DistanceTo(PtPlineSuccSucc) < 0.0001 And
                          PtPlineSucc.DistanceTo(PtPlinePrevPrev) < 0.0001 And
                          PtFaceNext.DistanceTo(PtFaceNextProj) < 0.0001 And
                          PtFaceEnd.DistanceTo(PtFaceEndProj) < 0.0001 Then

                        Counter = Counter + 1
                        ' When the on-profile segments reach both polylines' vertex counts, the
                        ' shape is taken as coinciding with the whole profile, and no boundary
                        ' points are kept.
                        If Counter >= tmpPoly.NumberOfVertices And Counter >= mPoly.NumberOfVertices Then
                            'ac360 mean circle
                            partProfilePoints.Clear()
                            Touched = False
                            IsTouch = False
                            Exit Do
                        End If
                        ' The first on-profile segment after an off-profile one opens a run at its
                        ' start vertex.
                        If ans = False Then
                            partProfilePoints.Add(PtPline)
                        End If
                        ' An on-profile last segment closes the run at its end vertex, unless
                        ' segment 0 was also on the profile and the run therefore wraps around.
                        If considerTouched = True And Touched = False Then
                            partProfilePoints.Add(PtPlineSucc)
                        End If

                        If i = 0 Then
                            Touched = True
                        End If
                        If PtPlineSucc.DistanceTo(mPoly.EndPoint) < 0.0001 Then
                            IsTouch = True
                        End If

                        ans = True

                    Else
                        ' An off-profile segment after a run closes that run at its own start
                        ' vertex.
                        If ans = True Then
                            partProfilePoints.Add(PtPline)
                        End If
                        ans = False

                    End If

                End If

                If considerTouched = True Then
                    ending = True
                Else
                    i = i + 1
                End If
            Loop

            ' When the shared run covers both the start and the end of the shape, its first point
            ' (vertex 0) is dropped; the pieces on both sides of the start are joined back
            ' together in the piece loop.
            If Touched And IsTouch Then
                partProfilePoints.Remove(1)
            End If

            If partProfilePoints.Count < 2 Then
                tmpPoly.Dispose()
                Return Nothing
            End If

            Dim CurvePoints As Point3dCollection = Nothing
            Dim CurvePointsBulge As DoubleCollection = Nothing
            Dim DirCW As Double
            Dim TmpPlineNew As Polyline = Nothing
            Dim TmpPlineJoin As Polyline = Nothing
            Dim tmpMidPoint As Point3d
            Dim dist As Double

            Dim tmpRes As New Collection
            Dim JoinCurvePts As New Point3dCollection
            Dim RegulatedCurvePts As New Point3dCollection
            CurvePoints = New Point3dCollection
            CurvePointsBulge = New DoubleCollection

            Dim tmpPcurve As DBObjectCollection

            ' The extra copy of vertex 0 with bulge 0 on closed shapes only feeds PlineDirection;
            ' TmpPline takes just the first NumberOfVertices points.
            For j = 0 To mPoly.NumberOfVertices - 1
                tmpMidPoint = mPoly.GetPoint3dAt(j)
                CurvePoints.Add(New Point3d(tmpMidPoint.X, tmpMidPoint.Y, tmpMidPoint.Z))
                CurvePointsBulge.Add(mPoly.GetBulgeAt(j))
            Next
            If mPoly.Closed Then
                tmpMidPoint = mPoly.GetPoint3dAt(0)
                CurvePoints.Add(New Point3d(tmpMidPoint.X, tmpMidPoint.Y, tmpMidPoint.Z))
                CurvePointsBulge.Add(0)
            End If

            TmpPline = New Polyline
            TmpPline.SetDatabaseDefaults()
            TmpPline.Elevation = mPoly.Elevation
            TmpPline.Normal = mPoly.Normal
            TmpPline.Closed = mPoly.Closed

            For j = 0 To mPoly.NumberOfVertices - 1
                tmpMidPoint = CurvePoints.Item(j)
                tmpMidPoint = tmpMidPoint.TransformBy(mPoly.Ecs)
                TmpPline.AddVertexAt(j, New Point2d(tmpMidPoint.X, tmpMidPoint.Y), CurvePointsBulge.Item(j), 0, 0)
            Next

            DirCW = SupportFunctions.PlineDirection(CurvePoints, CurvePointsBulge)

            ' The copy is reversed by the sign of DirCW and of the normal's Z; a zero Z or a zero
            ' DirCW falls into the last Else and is always reversed.
            If TmpPline.Normal.Z > 0 Then
                ' clockwise
                If DirCW < 0 Then
                    ' anti clockwise
                    TmpPline.ReverseCurve()
                    NewStartPoint(TmpPline, OldMidPoint)
                End If
            Else
                ' A Z négatvinél fordítva érvényesek a szabályok!
                If DirCW > 0 And TmpPline.Normal.Z < 0 Then

                ElseIf DirCW < 0 And TmpPline.Normal.Z < 0 Then
                    TmpPline.ReverseCurve()
                    NewStartPoint(TmpPline, OldMidPoint)
                    ' Negating the extension moves the offset to the other side for this case;
                    ' every later exit makes it non-negative again.
                    Settings.CutOutExtension = -Settings.CutOutExtension
                Else
                    TmpPline.ReverseCurve()
                    NewStartPoint(TmpPline, OldMidPoint)
                End If
            End If


            ' Each boundary point is snapped onto TmpPline and given its curve parameter, and
            ' these parameters decide the split order.
            For Each PtProj As Point3d In partProfilePoints
                tmpMidPoint = PtProj
                tmpMidPoint = TmpPline.GetClosestPointTo(tmpMidPoint, False)
                RegulatedCurvePts.Add(tmpMidPoint)
                dist = TmpPline.GetParameterAtPoint(tmpMidPoint)

                If tmpRes.Count > 0 Then
                    ' A later point snapped to the start of a closed curve gets parameter 0; using
                    ' the end parameter instead (4 on a closed 4-vertex polyline) sorts it last.
                    If Abs(dist) < 0.0001 Then
                        dist = TmpPline.GetParameterAtDistance(TmpPline.Length)
                    End If
                End If

                tmpRes.Add(dist)
            Next

            If tmpRes.Count < 2 Then
                TmpPline.Dispose()
                If Settings.CutOutExtension < 0 Then Settings.CutOutExtension = -Settings.CutOutExtension

                tmpPoly.Dispose()
                Return Nothing
            End If

            'The maximum number of values = tmpRes - 1
            Dim tmpKeyArray(tmpRes.Count - 1) As Double
            ' Parameters are sorted with their original indexes, so keys {2.0, 0.5} give indexes
            ' {1, 0} and the points are visited along the curve.
            Dim tmpValueArray(tmpRes.Count - 1) As Integer
            For i = 0 To tmpRes.Count - 1
                tmpKeyArray(i) = tmpRes.Item(i + 1)
                tmpValueArray(i) = i
            Next
            Array.Sort(tmpKeyArray, tmpValueArray)

            For i = 0 To tmpRes.Count - 1
                Dim checkPt As Point3d = RegulatedCurvePts.Item(tmpValueArray(i))
                ' Points at TmpPline's start are skipped, because the curve already begins there
                ' and a split at that point would add nothing.
                If TmpPline.StartPoint.DistanceTo(checkPt) > 0.001 * Units Then
                    JoinCurvePts.Add(RegulatedCurvePts.Item(tmpValueArray(i)))
                End If
            Next

            ' Only one or two split points are accepted, meaning a single shared run; none or more
            ' than two gives Nothing.
            If JoinCurvePts.Count = 0 Or JoinCurvePts.Count > 2 Then
                TmpPline.Dispose()

                If Settings.CutOutExtension < 0 Then Settings.CutOutExtension = -Settings.CutOutExtension

                tmpPoly.Dispose()
                Return Nothing
            End If

            plineColl = TmpPline.GetSplitCurves(JoinCurvePts)

            If plineColl.Count > 0 Then
                TmpPlineNew = plineColl.Item(0)
                ' A first piece as long as the whole curve means no split happened, and a
                ' near-zero first piece is degenerate; both give Nothing.
                If Abs(TmpPline.Length - TmpPlineNew.Length) < 0.001 Then
                    TmpPlineNew.Dispose()

                    plineColl.RemoveAt(0)
                    plineColl.Dispose()

                    TmpPline.Dispose()
                    If Settings.CutOutExtension < 0 Then Settings.CutOutExtension = -Settings.CutOutExtension

                    tmpPoly.Dispose()
                    Return Nothing

                End If


                If TmpPlineNew.Length < 0.001 Then
                    TmpPlineNew.Dispose()

                    plineColl.RemoveAt(0)
                    plineColl.Dispose()

                    TmpPline.Dispose()
                    If Settings.CutOutExtension < 0 Then Settings.CutOutExtension = -Settings.CutOutExtension

                    tmpPoly.Dispose()
                    Return Nothing
                End If
            End If
            TmpPline.Dispose()

            Dim IsProfile As Boolean = False

            i = 0
            j = 0
            ' j counts the pieces longer than 0.0001 that have been handled, and the first such
            ' piece decides which branches run below.
            Do While i <= plineColl.Count - 1
                TmpPlineNew = plineColl.Item(i)

                If TmpPlineNew.Length > 0.0001 Then
                    IsProfile = True
                    ' Pieces are re-tested with a looser 0.005 tolerance, and only the midpoint
                    ' and the two 0.01 inset points of each segment are checked, because the split
                    ' ends were snapped onto the curve.
                    For v = 0 To TmpPlineNew.NumberOfVertices - 2

                        PtPline = TmpPlineNew.GetPoint3dAt(v)
                        PtPline = New Point3d(PtPline.X, PtPline.Y, FaceZ)

                        tmpLength = TmpPlineNew.GetDistAtPoint(PtPline) + 0.01
                        If tmpLength > TmpPlineNew.Length Then
                            tmpLength = TmpPlineNew.Length - 0.01
                        End If
                        PtFaceNext = TmpPlineNew.GetPointAtDist(tmpLength)
                        PtFaceNext = TmpPlineNew.GetClosestPointTo(PtFaceNext, False)
                        PtFaceNext = New Point3d(PtFaceNext.X, PtFaceNext.Y, FaceZ)
                        PtFaceNextProj = tmpPoly.GetClosestPointTo(PtFaceNext, False)

                        distMin = TmpPlineNew.GetDistAtPoint(PtPline)
                        PtFaceProj = tmpPoly.GetClosestPointTo(PtPline, False)

                        PtPlineSucc = TmpPlineNew.GetPoint3dAt(v + 1)
                        PtPlineSucc = New Point3d(PtPlineSucc.X, PtPlineSucc.Y, FaceZ)
                        distMid2 = TmpPlineNew.GetDistAtPoint(PtPlineSucc)
                        If distMid2 < 0.0001 Then
                            distMid2 = TmpPlineNew.Length
                        End If
                        PtPlinePrevPrev = tmpPoly.GetClosestPointTo(PtPlineSucc, False)


                        avgDist1 = (distMin + distMid2) / 2
                        MidPoint = TmpPlineNew.GetPointAtDist(avgDist1)
                        MidPoint = New Point3d(MidPoint.X, MidPoint.Y, FaceZ)
                        PtPlineSuccSucc = tmpPoly.GetClosestPointTo(MidPoint, False)

                        tmpLength = TmpPlineNew.GetDistAtPoint(PtPlineSucc) - 0.01
                        If tmpLength < 0 Then
                            tmpLength = TmpPlineNew.Length - 0.01
                        End If

                        PtFaceEnd = TmpPlineNew.GetPointAtDist(tmpLength)
                        PtFaceEnd = TmpPlineNew.GetClosestPointTo(PtFaceEnd, False)
                        PtFaceEnd = New Point3d(PtFaceEnd.X, PtFaceEnd.Y, FaceZ)
                        PtFaceEndProj = tmpPoly.GetClosestPointTo(PtFaceEnd, False)

                        If MidPoint.DistanceTo(PtPlineSuccSucc) > 0.005 Or
                                PtFaceNext.DistanceTo(PtFaceNextProj) > 0.005 Or
                                PtFaceEnd.DistanceTo(PtFaceEndProj) > 0.005 Then

                            'Next Polyline point not parallel with Face next projected point
                            IsProfile = False
                            Exit For

                        End If
                    Next

                    If IsProfile = True Then

                        'to join first and second splited curves
                        If j = 0 AndAlso (Touched And IsTouch) Then

                            TmpPlineJoin = plineColl.Item(plineColl.Count - 1)

                            If TmpPlineNew.EndPoint.DistanceTo(TmpPlineJoin.StartPoint) < 0.001 Then

                                SupportFunctions.PolylineJoin2D(TmpPlineNew, TmpPlineJoin)
                                plineColl.RemoveAt(plineColl.Count - 1)
                                TmpPlineJoin.Dispose()

                            End If


                        End If

                        ' Only the first offset curve is kept, and it replaces the piece.
                        If Abs(Settings.CutOutExtension) > 0 Then
                            tmpPcurve = TmpPlineNew.GetOffsetCurves(Settings.CutOutExtension)
                            If tmpPcurve.Count > 0 Then
                                TmpPlineNew.Dispose()
                                TmpPlineNew = tmpPcurve.Item(0)
                            End If

                            For v = 0 To tmpPcurve.Count - 1
                                tmpPcurve.RemoveAt(0)
                            Next

                            tmpPcurve.Dispose()
                        End If

                        ' The first piece's end vertices are recorded so that a later off-profile
                        ' piece can be joined to them.
                        If j = 0 Then
                            TmpPlineNew.Elevation = elevation
                            StartPt2d = TmpPlineNew.GetPoint2dAt(0)
                            EndPt2d = TmpPlineNew.GetPoint2dAt(TmpPlineNew.NumberOfVertices - 1)

                        ElseIf Abs(Settings.CutOutExtension) > 0 Then
                            ' A later profile piece extends PlineCopy at each end with whichever
                            ' end of the piece lies nearer to it; plain vertices with bulge 0 are
                            ' added.
                            If Not IsNothing(PlineCopy) And Abs(Settings.CutOutExtension) > 0 Then
                                TmpPlineNew.Elevation = elevation

                                If PlineCopy.StartPoint.DistanceTo(TmpPlineNew.StartPoint) < PlineCopy.StartPoint.DistanceTo(TmpPlineNew.EndPoint) Then
                                    PlineCopy.AddVertexAt(0, TmpPlineNew.GetPoint2dAt(0), 0, 0, 0)
                                Else
                                    PlineCopy.AddVertexAt(0, TmpPlineNew.GetPoint2dAt(TmpPlineNew.NumberOfVertices - 1), 0, 0, 0)

                                End If

                                If PlineCopy.EndPoint.DistanceTo(TmpPlineNew.StartPoint) < PlineCopy.EndPoint.DistanceTo(TmpPlineNew.EndPoint) Then
                                    PlineCopy.AddVertexAt(PlineCopy.NumberOfVertices, TmpPlineNew.GetPoint2dAt(0), 0, 0, 0)
                                Else
                                    PlineCopy.AddVertexAt(PlineCopy.NumberOfVertices, TmpPlineNew.GetPoint2dAt(TmpPlineNew.NumberOfVertices - 1), 0, 0, 0)
                                End If
                            Else
                                TmpPlineNew.Elevation = elevation
                                StartPt2d = TmpPlineNew.GetPoint2dAt(0)
                                EndPt2d = TmpPlineNew.GetPoint2dAt(TmpPlineNew.NumberOfVertices - 1)

                            End If
                        End If
                    Else
                        ' An off-profile piece becomes the result: its last bulge is zeroed and a
                        ' clone is stored in PlineCopy.
                        TmpPlineNew.SetBulgeAt(TmpPlineNew.NumberOfVertices - 1, 0)
                        TmpPlineNew.Elevation = elevation
                        PlineCopy = TmpPlineNew.Clone


                        ' With an extension set and a profile piece already handled, the recorded
                        ' start and end points are added to whichever end of PlineCopy is nearer,
                        ' bridging the gap to the offset profile.
                        If Abs(Settings.CutOutExtension) > 0 AndAlso j > 0 Then
                            If PlineCopy.GetPoint2dAt(0).GetDistanceTo(StartPt2d) < PlineCopy.GetPoint2dAt(PlineCopy.NumberOfVertices - 1).GetDistanceTo(StartPt2d) Then
                                PlineCopy.AddVertexAt(0, StartPt2d, 0, 0, 0)
                            Else
                                PlineCopy.AddVertexAt(PlineCopy.NumberOfVertices, StartPt2d, 0, 0, 0)

                            End If

                            If PlineCopy.GetPoint2dAt(0).GetDistanceTo(EndPt2d) < PlineCopy.GetPoint2dAt(PlineCopy.NumberOfVertices - 1).GetDistanceTo(EndPt2d) Then
                                PlineCopy.AddVertexAt(0, EndPt2d, 0, 0, 0)
                            Else
                                PlineCopy.AddVertexAt(PlineCopy.NumberOfVertices, EndPt2d, 0, 0, 0)

                            End If
                        End If

                    End If
                    j = j + 1
                End If

                TmpPlineNew.Dispose()
                i = i + 1
            Loop

            ' The input polyline is disposed here, so the caller must not use the entity it passed
            ' in. If no off-profile piece was found, PlineCopy is still Nothing, the Clone fails
            ' and the Catch returns Nothing.
            mPoly.Dispose()
            ent = PlineCopy.Clone

            v = plineColl.Count - 1
            ' Each remaining piece is taken from the front of the collection and disposed.
            For i = 0 To v
                mPoly = plineColl.Item(0)
                plineColl.RemoveAt(0)
                mPoly.Dispose()
            Next
            plineColl.Dispose()

            PlineCopy.Dispose()
            TmpPlineNew.Dispose()

            If Not tmpPoly.IsDisposed Then
                tmpPoly.Dispose()
            End If
            If Settings.CutOutExtension < 0 Then Settings.CutOutExtension = -Settings.CutOutExtension

        Catch ex As System.Exception
            ' Any failure gives Nothing, restores the extension's sign and disposes the
            ' temporaries that still exist.
            ent = Nothing
            If Settings.CutOutExtension < 0 Then Settings.CutOutExtension = -Settings.CutOutExtension
            If tmpPoly IsNot Nothing AndAlso Not tmpPoly.IsDisposed Then tmpPoly.Dispose()
            If TmpPline IsNot Nothing AndAlso Not TmpPline.IsDisposed Then TmpPline.Dispose()
            If PlineCopy IsNot Nothing AndAlso Not PlineCopy.IsDisposed Then PlineCopy.Dispose()
            If plineColl IsNot Nothing Then
                For Each obj As DBObject In plineColl
                    If Not obj.IsDisposed Then obj.Dispose()
                Next
                plineColl.Clear()
                plineColl.Dispose()
            End If
        End Try
        Return ent
    End Function


    ''' <summary>
    ''' Matches when the vertex counts differ by at most one, length and area are within 0.01 and
    ''' closure is the same; a closed rectangle with one duplicated vertex still matches the
    ''' four-vertex profile.
    ''' </summary>
    Private Function IsPlineProfilePL(ByVal ent As Entity) As Boolean
        Dim mPoly As Polyline = ent
        Dim modelPoly As Polyline = _CurrentProfileEnt

        'check enti irregolari
        If Abs(mPoly.NumberOfVertices - modelPoly.NumberOfVertices) < 2 And Abs(mPoly.Length - modelPoly.Length) < 0.01 And
          Abs(mPoly.Area - modelPoly.Area) < 0.01 And mPoly.Closed = modelPoly.Closed Then
            Return True
        Else
            Return False
        End If
    End Function


End Class
