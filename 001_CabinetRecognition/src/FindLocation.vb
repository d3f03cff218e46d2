' Finds a spot for a rectangular label inside a closed outline in the active drawing, keeping it
' clear of other features. FindTextBlockLocation is the entry point: it opens a transaction on
' model space, stores it in the class fields and tries the outline's centre first. When the centre
' fails, ShootRays casts rays from it and turns the parts of each ray that lie inside the outline
' into segments. CreatePointPossibilities spreads candidate points along those segments, and
' FindNewLocation tests a label rectangle at each candidate, first unrotated and then tilted,
' against every feature. The private helpers use the fields DB, ED, Trans and BTR, so they only
' work while FindTextBlockLocation's transaction is open; that transaction is committed at the
' end, which keeps any debug geometry drawn.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Public Class FindLocation

    ''' <summary>
    ''' Drawing state shared by the methods; FindTextBlockLocation fills DWG, DB, ED, Trans, BT and
    ''' BTR before any helper runs, and the helpers read features and append debug geometry through
    ''' Trans and BTR.
    ''' </summary>
    Dim DB As Database
    Dim DWG As Document
    Dim ED As Editor
    Dim Trans As Transaction
    Dim BT As BlockTable
    Dim BTR As BlockTableRecord
    Dim PSR As PromptSelectionResult
    Dim PSO As PromptSelectionOptions
    ''' <summary>
    ''' Inch multiplier from the MEASUREMENT system variable: 1 for imperial and 25.4 for metric; it
    ''' is only used to size the candidate spacing when a label side is zero.
    ''' </summary>
    Dim Units As Double

    ''' <summary>
    ''' Variant of ShootRays that casts only two opposite rays along the outline's longer axis, then
    ''' re-sorts all candidate points by distance from StartPoint so the nearest positions are
    ''' tested first. The angle found by FindNewLocation is not passed back, because Nothing is
    ''' given for its Rotation argument. Returns whether a clear location was found; LocationPoint
    ''' receives the label's corner, or a zero point when none fits.
    ''' </summary>
    Private Function ShootRaysZigZag(ByVal ent As Entity, ByVal StartPoint As Point3d, ByVal MaxLength As Double, _
                            ByVal LabelSize_X As Double, ByVal LabelSize_Y As Double, ByVal FeatureIDs() As ObjectId, _
                            ByVal PointInside As Boolean, ByRef LocationPoint As Point2d, _
                            ByVal DrawLabel As Boolean, ByVal DrawRays As Boolean, ByVal DrawPoints As Boolean, ByVal BoundaryLayer As String, ByVal LongerInX As Boolean) As Boolean


        Dim ReturnBoolean As Boolean
        'Get Intersection points and then find all possible locations

        Dim Ray As Ray
        Dim RayPoints As Point3dCollection
        Dim IntersectionPoints As IntPtr
        Dim SegmentList() As KeyValuePair(Of Point3d, Point3d)
        Dim SegmentList2 As New List(Of KeyValuePair(Of Point3d, Point3d))
        Dim RayVector As Vector3d
        Dim XPoint As Point3d
        Dim YPoint As Point3d
        Dim ReturnPline As Polyline
        Dim CosValue As Double
        Dim SinValue As Double
        Dim KeySect As KeyValuePair(Of Point3d, Point3d)
        Dim ListOfAngles As New List(Of Double)

        ' Horizontal rays (0° and 180°) when the outline is wider than it is tall, vertical rays
        ' (90° and 270°) otherwise.
        If LongerInX = True Then
            ListOfAngles = New List(Of Double) From {0, 180}
        Else
            ListOfAngles = New List(Of Double) From {90, 270}
        End If

        For Each D In ListOfAngles

            Ray = New Ray
            Ray.BasePoint = StartPoint
            ' Direction from the angle in degrees: for 90° the cosine is about 0 and the sine 1,
            ' so the ray points up; the vector is then normalised and scaled to MaxLength.
            CosValue = Math.Cos((D * (Math.PI / 180)))
            SinValue = Math.Sin((D * (Math.PI / 180)))
            XPoint = New Point3d(StartPoint.X + CosValue, StartPoint.Y + SinValue, 0)
            RayVector = StartPoint.GetVectorTo(XPoint)
            RayVector = RayVector.DivideBy(RayVector.Length)
            RayVector = RayVector.MultiplyBy(MaxLength)
            Ray.UnitDir = RayVector

            RayPoints = New Point3dCollection
            Call ent.IntersectWith(Ray, Intersect.OnBothOperands, RayPoints, IntersectionPoints, IntersectionPoints)

            ' Segment rules by crossing count. Even counts are paired. An odd multiple of 3 with
            ' the start inside keeps the stretch between the second and third crossing, in the
            ' order IntersectWith returned them. Any other odd count with the start inside keeps
            ' the stretch from the start point to the first crossing, since Mod 1 is zero for
            ' every integer. With the start outside, odd counts add nothing.
            If RayPoints.Count > 0 Then
                ' Pairs are entry and exit points; with more than two crossings they are first
                ' sorted by distance, so crossings at distances 2, 5, 7 and 9 give the segments
                ' 2–5 and 7–9.
                If RayPoints.Count Mod 2 = 0 Then '0 , 2, 4, 6
                    'Whole Segments


                    If RayPoints.Count > 2 Then OrderPoints(StartPoint, RayPoints)
                    For C = 0 To RayPoints.Count - 1 Step 2
                        SegmentList2.Add(New KeyValuePair(Of Point3d, Point3d)(RayPoints.Item(0 + C), RayPoints.Item(1 + C)))
                    Next


                ElseIf RayPoints.Count Mod 3 = 0 And PointInside = True Then
                    'Triangle Corners

                    SegmentList2.Add(New KeyValuePair(Of Point3d, Point3d)(RayPoints.Item(1), RayPoints.Item(2)))

                ElseIf RayPoints.Count Mod 1 = 0 And PointInside = True Then
                    'Point on curve but not edge

                    SegmentList2.Add(New KeyValuePair(Of Point3d, Point3d)(Ray.BasePoint, RayPoints.Item(0)))
                End If

            End If

            ' Each ray is a temporary object that is never added to the drawing, so it is disposed
            ' here.
            Ray.Dispose()

        Next

        'Order Segments based on Length low to high
        SegmentList = SegmentList2.ToArray
        ' Sized to match SegmentList; with no segments UBound is -1, which gives an empty array,
        ' so the later steps produce no candidates.
        Dim SegmentLengths(UBound(SegmentList)) As Double
        ' OrderSegments fills SegmentLengths and leaves both arrays with the longest segment
        ' first.
        Call OrderSegments(SegmentList, SegmentLengths)

        Dim FoundPoints As List(Of Point2d) = CreatePointPossibilities(LabelSize_X, LabelSize_Y, SegmentList, SegmentLengths, DrawPoints)

        Dim PointCollection As New Point3dCollection
        ' Copied into a Point3dCollection only so that OrderPoints can sort the candidates by
        ' distance from StartPoint; the sorted points are then copied back into FoundPoints.
        For Each D In FoundPoints
            PointCollection.Add(New Point3d(D.X, D.Y, 0))
        Next

        'Order points based on start point
        Call OrderPoints(StartPoint, PointCollection)

        'Put order points into list of Point2ds
        FoundPoints.Clear()
        Dim PointValue As New Point3d
        For Each PointValue1 As Point3d In PointCollection
            PointValue = PointValue1
            FoundPoints.Add(New Point2d(PointValue.X, PointValue.Y))
        Next

        '________________________
        ReturnBoolean = False

        ' FindNewLocation sets ReturnBoolean through its ByRef FoundPoint argument.
        LocationPoint = FindNewLocation(LabelSize_X, LabelSize_Y, FeatureIDs, FoundPoints, ReturnBoolean, _
                                            DrawLabel, BoundaryLayer, Nothing)


        ' Debug view: each segment becomes a red (colour 1) polyline in model space; both vertices
        ' are inserted at index 0, so the segment's Value end becomes the start.
        If DrawRays = True Then

            For Each KeySect In SegmentList

                ReturnPline = New Polyline
                ReturnPline.AddVertexAt(0, New Point2d(KeySect.Key.X, KeySect.Key.Y), 0, 0, 0)
                ReturnPline.AddVertexAt(0, New Point2d(KeySect.Value.X, KeySect.Value.Y), 0, 0, 0)
                ReturnPline.ColorIndex = 1
                BTR.AppendEntity(ReturnPline)
                Trans.AddNewlyCreatedDBObject(ReturnPline, True)

            Next

        End If

        If ReturnBoolean = True Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Casts NumberOfRays rays from StartPoint at equal angles and turns their crossings with the
    ''' outline into segments. The candidate points along those segments go to FindNewLocation in
    ''' segment order: longest segment first, and each segment's midpoint before its evenly spaced
    ''' points. Returns whether a clear spot was found; LocationPoint gets the label's corner and
    ''' Rotation the angle of its first edge.
    ''' </summary>
    Private Function ShootRays(ByVal ent As Entity, ByVal StartPoint As Point3d, ByVal MaxLength As Double, _
                               ByVal LabelSize_X As Double, ByVal LabelSize_Y As Double, ByVal FeatureIDs() As ObjectId, _
                               ByVal PointInside As Boolean, ByRef LocationPoint As Point2d, _
                               ByVal DrawLabel As Boolean, ByVal DrawRays As Boolean, ByVal DrawPoints As Boolean, ByVal BoundaryLayer As String, _
                               Optional ByRef Rotation As Double = 0) As Boolean


        Dim ReturnBoolean As Boolean
        'Get Intersection points and then find all possible locations

        Dim Ray As Ray
        Dim RayPoints As Point3dCollection
        Dim IntersectionPoints As IntPtr
        ' 48 rays leave 360 / 48 = 7.5° between neighbours; ray 12 points along 90°.
        Dim NumberOfRays As Integer = 48
        Dim SegmentList() As KeyValuePair(Of Point3d, Point3d)
        Dim SegmentList2 As New List(Of KeyValuePair(Of Point3d, Point3d))
        Dim RayVector As Vector3d
        Dim XPoint As Point3d
        Dim YPoint As Point3d
        Dim ReturnPline As Polyline
        Dim CosValue As Double
        Dim SinValue As Double
        Dim KeySect As KeyValuePair(Of Point3d, Point3d)

        For A = 0 To NumberOfRays - 1

            Ray = New Ray
            Ray.BasePoint = StartPoint
            ' Angle of ray A in radians; for example, A = 4 gives 30°, so the unscaled direction
            ' is about (0.866, 0.5).
            CosValue = Math.Cos((Math.PI / 180) * ((360 / NumberOfRays) * A))
            SinValue = Math.Sin((Math.PI / 180) * ((360 / NumberOfRays) * A))
            XPoint = New Point3d(StartPoint.X + CosValue, StartPoint.Y + SinValue, 0)
            RayVector = StartPoint.GetVectorTo(XPoint)
            RayVector = RayVector.DivideBy(RayVector.Length)
            RayVector = RayVector.MultiplyBy(MaxLength)
            Ray.UnitDir = RayVector

            RayPoints = New Point3dCollection
            Call ent.IntersectWith(Ray, Intersect.OnBothOperands, RayPoints, IntersectionPoints, IntersectionPoints)

            ' Same crossing-count rules as ShootRaysZigZag, except that a three-crossing case is
            ' sorted by distance first and produces two segments. Example with the start inside
            ' and crossings at distances 1, 4 and 6: segments 0–1 and 4–6.
            If RayPoints.Count > 0 Then
                If RayPoints.Count Mod 2 = 0 Then '0 , 2, 4, 6
                    'Whole Segments

                    If RayPoints.Count > 2 Then OrderPoints(StartPoint, RayPoints)
                    For C = 0 To RayPoints.Count - 1 Step 2
                        SegmentList2.Add(New KeyValuePair(Of Point3d, Point3d)(RayPoints.Item(0 + C), RayPoints.Item(1 + C)))
                    Next

                ElseIf RayPoints.Count Mod 3 = 0 And PointInside = True Then
                    'Triangle Corners
                    OrderPoints(StartPoint, RayPoints)
                    SegmentList2.Add(New KeyValuePair(Of Point3d, Point3d)(Ray.BasePoint, RayPoints.Item(0)))
                    SegmentList2.Add(New KeyValuePair(Of Point3d, Point3d)(RayPoints.Item(1), RayPoints.Item(2)))

                ElseIf RayPoints.Count Mod 1 = 0 And PointInside = True Then
                    'Point on curve but not edge

                    SegmentList2.Add(New KeyValuePair(Of Point3d, Point3d)(Ray.BasePoint, RayPoints.Item(0)))

                End If

            End If

            ' The ray is temporary and never added to the drawing.
            Ray.Dispose()

        Next

        'Order Segments based on Length low to high
        SegmentList = SegmentList2.ToArray
        Dim SegmentLengths(UBound(SegmentList)) As Double
        ' Leaves the segments with the longest first, together with their lengths.
        Call OrderSegments(SegmentList, SegmentLengths)

        ' Candidates keep the order that CreatePointPossibilities produced, so points on the
        ' longest segment are tried first.
        Dim FoundPoints As List(Of Point2d) = CreatePointPossibilities(LabelSize_X, LabelSize_Y, SegmentList, SegmentLengths, DrawPoints)

        '________________________
        ReturnBoolean = False
        ' Rotation is passed ByRef straight through, so the caller receives the angle that
        ' FindNewLocation chose.
        LocationPoint = FindNewLocation(LabelSize_X, LabelSize_Y, FeatureIDs, FoundPoints, ReturnBoolean, _
                                            DrawLabel, BoundaryLayer, Rotation)


        ' Debug view: the segments are drawn as red polylines.
        If DrawRays = True Then

            For Each KeySect In SegmentList

                ReturnPline = New Polyline
                ReturnPline.AddVertexAt(0, New Point2d(KeySect.Key.X, KeySect.Key.Y), 0, 0, 0)
                ReturnPline.AddVertexAt(0, New Point2d(KeySect.Value.X, KeySect.Value.Y), 0, 0, 0)
                ReturnPline.ColorIndex = 1
                BTR.AppendEntity(ReturnPline)
                Trans.AddNewlyCreatedDBObject(ReturnPline, True)

            Next

        End If

        If ReturnBoolean = True Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Spreads candidate points along each segment: first its midpoint, then points every
    ''' CheckValue from the segment's Key end, where CheckValue is half the label's shorter side.
    ''' Example: a 4 by 2 label gives CheckValue 1, and a segment 3.5 long yields its midpoint at
    ''' 1.75 and points at 1, 2 and 3. The list keeps the segment order, with each midpoint ahead of
    ''' that segment's other points.
    ''' </summary>
    Private Function CreatePointPossibilities(ByVal LabelSize_X As Double, ByVal LabelSize_Y As Double, ByVal Segments() As KeyValuePair(Of Point3d, Point3d), _
                                ByVal SegmentLengths() As Double, ByVal DrawPoints As Boolean) As List(Of Point2d)

        Dim KeyPoint As KeyValuePair(Of Point3d, Point3d)
        Dim CountY As Integer
        Dim CountX As Integer
        Dim LoopLength As Double
        Dim TempPoint As New Point2d()
        Dim TempCount As Integer
        Dim CurrentSegmentVector As Vector3d
        Dim CurrentVector As Vector3d
        Dim CurrentSegmentPoint As Point3d
        Dim CurrentEndPoint As Point3d
        Dim ReturnList As New List(Of Point2d)
        Dim MidPoint As Point2d
        Dim TempPoint2 As Point2d
        Dim PlineList As List(Of KeyValuePair(Of Point2d, Double))
        Dim IntersectionPoints As IntPtr
        ' Divisor for the spacing, so that steps are half the shorter label side.
        Dim Tolerance As Double = 2
        Dim CheckValue As Double
        Dim MinValue As Double

        ' A zero width or height would give zero spacing, so the inch unit is used instead: 25.4 /
        ' 2 = 12.7 with metric and 0.5 with imperial.
        If LabelSize_X * LabelSize_Y = 0 Then
            CheckValue = Units / Tolerance
        Else
            If LabelSize_X >= LabelSize_Y Then
                CheckValue = LabelSize_Y / Tolerance
            Else
                CheckValue = LabelSize_X / Tolerance
            End If
        End If

        For CountY = 0 To Segments.Length - 1
            KeyPoint = Segments(CountY)
            LoopLength = SegmentLengths(CountY)
            CurrentSegmentPoint = KeyPoint.Key
            CurrentEndPoint = KeyPoint.Value
            ' Number of spaced points; Int truncates, so no point lands beyond the segment's end.
            TempCount = Int(LoopLength / CheckValue)

            ' Unit direction from Key to Value.
            CurrentVector = CurrentSegmentPoint.GetVectorTo(CurrentEndPoint)
            CurrentVector = CurrentVector.DivideBy(CurrentVector.Length)
            CurrentSegmentVector = CurrentVector.MultiplyBy(LoopLength / 2)

            'MiddlePoint
            ReturnList.Add(New Point2d(CurrentSegmentPoint.X + CurrentSegmentVector.X, CurrentSegmentPoint.Y + CurrentSegmentVector.Y))


            For CountX = 1 To TempCount

                CurrentSegmentVector = CurrentVector.MultiplyBy(CheckValue * CountX)
                ReturnList.Add(New Point2d(CurrentSegmentPoint.X + CurrentSegmentVector.X, CurrentSegmentPoint.Y + CurrentSegmentVector.Y))

            Next


        Next

        ' Debug view: candidates become cyan (colour 4) points; PDMODE 3 and PDSIZE 0.1 change the
        ' drawing-wide point style so the points show.
        If DrawPoints = True Then
            DB.Pdmode = 3
            DB.Pdsize = 0.1
            Dim treg As DBPoint

            For Each TempPoint1 As Point2d In ReturnList
                TempPoint = TempPoint1
                treg = New DBPoint(New Point3d(TempPoint.X, TempPoint.Y, 0))
                treg.ColorIndex = 4
                BTR.AppendEntity(treg)
                Trans.AddNewlyCreatedDBObject(treg, True)
            Next
        End If

        Return ReturnList

    End Function

    ''' <summary>
    ''' Tries a label rectangle centred on each candidate point, first with no rotation and then
    ''' rotated about its centre from -45° to 45° in 5° steps, which makes 20 passes in all. The
    ''' first rectangle that crosses no feature and passes the containment checks wins: FoundPoint
    ''' becomes True, Rotation gets the angle of its first edge, and its first vertex is returned.
    ''' If every pass fails, the function ends without a Return and yields a zero Point2d;
    ''' FoundPoint is then False, unless PointList is empty, in which case it keeps the caller's
    ''' value.
    ''' </summary>
    Private Function FindNewLocation( _
            ByVal LabelSize_X As Double, ByVal LabelSize_Y As Double, ByVal FeatureIDs() As ObjectId, ByVal PointList As List(Of Point2d), _
            ByRef FoundPoint As Boolean, ByVal DrawLabel As Boolean, ByVal BoundaryLayer As String, ByRef Rotation As Double) As Point2d
        '______________Variable Declarations__________________

        Dim Iteration As Integer
        Dim IterationPoint As Point2d
        Dim PointToAdd As Point2d
        Dim ReturnPline As Polyline
        Dim IntersectionPoints As Point3dCollection
        Dim Returntext As DBText
        Dim ent As Entity
        Dim PSR As PromptSelectionResult
        Dim PSO As PromptSelectionOptions
        Dim ReturnValue As Boolean = False
        Dim TempEntity As Entity
        Dim TempPoints As IntPtr
        Dim MaxP As Point3d
        Dim MinP As Point3d
        Dim LabelDot As DBPoint
        ' Current tilt in degrees; it starts at 0 but is only applied once SkipBoolean turns
        ' False.
        Dim rotationAngle As Integer = 0
        ' True during the first, unrotated pass over all points.
        Dim SkipBoolean As Boolean = True
        Dim IncrementAngle As Integer = 5
        Dim MaxAngle As Integer = 45
        Dim RotationMidPoint As Point3d
        ' The rotation axis is the Z axis of the current UCS.
        Dim CSS As Matrix3d = ED.CurrentUserCoordinateSystem
        Dim CCS As CoordinateSystem3d = CSS.CoordinateSystem3d
        Dim LoopCount As Integer = 1
        Dim MaxLoopCount As Integer = 1
        Dim UserOption As String
        Dim PSOPP As PromptStringOptions
        Dim Prompt1 As String
        Dim ChangeRotation As Boolean = False
        '______________________________________

        Prompt1 = "Enter an Option [Change increment/Skip/eXit/Next] <Next>: "

        PSOPP = New PromptStringOptions(vbNewLine & Prompt1)

        PSOPP.AllowSpaces = False

        ' After the unrotated pass, the loop runs at -45, -40, … up to 45 and stops when the angle
        ' reaches 50.
        Do Until rotationAngle > MaxAngle
            If ChangeRotation = True Then ChangeRotation = False

            For Iteration = 0 To PointList.Count - 1

                FoundPoint = True
                IterationPoint = PointList.Item(Iteration)
                ' Lower-left corner of a label centred on the candidate; for example, centre (10,
                ' 5) and a 4 by 2 label give (8, 4).
                PointToAdd = New Point2d(IterationPoint.X - (LabelSize_X / 2), IterationPoint.Y - (LabelSize_Y / 2))
                ReturnPline = New Polyline
                ReturnPline.AddVertexAt(0, PointToAdd, 0, 0, 0)
                ReturnPline.AddVertexAt(1, New Point2d(PointToAdd.X + LabelSize_X, PointToAdd.Y), 0, 0, 0)
                ReturnPline.AddVertexAt(2, New Point2d(PointToAdd.X + LabelSize_X, PointToAdd.Y + LabelSize_Y), 0, 0, 0)
                ReturnPline.AddVertexAt(3, New Point2d(PointToAdd.X, PointToAdd.Y + LabelSize_Y), 0, 0, 0)
                ReturnPline.Closed = True

                ' Centre of the unrotated rectangle, taken from its extents, used as the pivot for
                ' the rotation.
                RotationMidPoint = New Point3d(ReturnPline.GeometricExtents.MinPoint.X + LabelSize_X / 2, ReturnPline.GeometricExtents.MinPoint.Y + LabelSize_Y / 2, 0)

                If SkipBoolean = False Then
                    ' After rotating, the returned corner is the rotated first vertex, so it
                    ' matches the rectangle that was tested.
                    ReturnPline.TransformBy(Matrix3d.Rotation(rotationAngle * (Math.PI / 180), CCS.Zaxis, RotationMidPoint))
                    PointToAdd = New Point2d(ReturnPline.StartPoint.X, ReturnPline.StartPoint.Y)
                End If

                '_____________________________Check If Point is In___________________________
                If FeatureIDs IsNot Nothing Then

                    ' Any AutoCAD error while testing the features counts as a collision for this
                    ' candidate.
                    Try
                        For Each FeatureID In FeatureIDs

                            ReturnValue = False
                            TempEntity = DirectCast(Trans.GetObject(FeatureID, OpenMode.ForRead), Entity)
                            IntersectionPoints = New Point3dCollection
                            ' Any crossing between the feature and the rectangle blocks this
                            ' candidate. This is the only test applied to features on the boundary
                            ' layer or on NC_OUTSIDE, and those include the outline itself.
                            TempEntity.IntersectWith(ReturnPline, Intersect.OnBothOperands, IntersectionPoints, TempPoints, TempPoints)

                            ' For other features, the candidate is blocked if the label's corner
                            ' lies inside the feature. When the label has area, it is also blocked
                            ' if the centre of the feature's extents lies inside the label, which
                            ' catches a small feature covered by the label.
                            If TempEntity.Layer.ToUpper() <> BoundaryLayer And TempEntity.Layer.ToUpper() <> "NC_OUTSIDE" Then
                                ReturnValue = IsPointInside(TempEntity, New Point3d(PointToAdd.X, PointToAdd.Y, 0))

                                If ReturnValue = False And ReturnPline.Area > 0 Then

                                    ' MaxP holds the extents' minimum and MinP their maximum; the
                                    ' expression below is still their midpoint.
                                    MaxP = TempEntity.GeometricExtents.MinPoint
                                    MinP = TempEntity.GeometricExtents.MaxPoint

                                    ' If this check fails with an error, ReturnValue stays False,
                                    ' so the error does not block the candidate.
                                    Try
                                        ReturnValue = IsPointInside(ReturnPline, New Point3d(MaxP.X + (MinP.X - MaxP.X) / 2, MaxP.Y + (MinP.Y - MaxP.Y) / 2, 0))
                                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                                    End Try

                                End If

                            End If

                            If IntersectionPoints.Count > 0 Or ReturnValue = True Then
                                FoundPoint = False
                                Exit For
                            End If

                        Next
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        FoundPoint = False
                    End Try

                End If

                '_______________________________________________________________
                If FoundPoint = True Then

                    '_______________Draw Pline______________________________
                    If DrawLabel = True And ReturnPline.Area > 0 Then
                        ' Debug view: a yellow (colour 2) rectangle, or a single point when the
                        ' label has zero area.
                        ReturnPline.ColorIndex = 2
                        BTR.AppendEntity(ReturnPline)
                        Trans.AddNewlyCreatedDBObject(ReturnPline, True)
                    ElseIf DrawLabel = True Then
                        LabelDot = New DBPoint(New Point3d(ReturnPline.StartPoint.X, ReturnPline.StartPoint.Y, 0))
                        DB.Pdmode = 3
                        DB.Pdsize = 0.1
                        LabelDot.ColorIndex = 2
                        BTR.AppendEntity(LabelDot)
                        Trans.AddNewlyCreatedDBObject(LabelDot, True)

                    End If
                    '______________________________________
                    Rotation = (ReturnPline.GetPoint3dAt(1) - ReturnPline.GetPoint3dAt(0)).AngleOnPlane(New Plane(Point3d.Origin, Vector3d.ZAxis))
                    ' Rotation above is the angle of the first edge on the world XY plane, from 0
                    ' to 2π radians, so a -45° tilt comes back as 7π/4. The rectangle is disposed
                    ' only when it was not added to the drawing.
                    If ReturnPline.ObjectId.IsNull Then ReturnPline.Dispose()

                    Return PointToAdd

                Else
                    ' Rejected rectangles are never added to the drawing, so they are disposed
                    ' here.
                    ReturnPline.Dispose()
                    LoopCount += 1
                    If LoopCount > MaxLoopCount Or MaxLoopCount = 1 Then LoopCount = 1
                End If

            Next

            ' After the unrotated pass, jump to -45°; each later pass adds IncrementAngle.
            If SkipBoolean = True Then
                rotationAngle = -45
                SkipBoolean = False
            Else
                rotationAngle += IncrementAngle
            End If

        Loop


    End Function

    ''' <summary>
    ''' Fills SegmentLengths with each segment's length, sorts both arrays together by length and
    ''' then reverses them, leaving the longest first. Example: lengths 3, 10 and 6 end as 10, 6 and
    ''' 3, with their segments. SegmentLengths must already be the same size as Segments.
    ''' </summary>
    Private Sub OrderSegments(ByRef Segments() As KeyValuePair(Of Point3d, Point3d), ByRef SegmentLengths() As Double)
        Dim keyval As KeyValuePair(Of Point3d, Point3d)
        Dim loopcountup As Integer
        Dim loopcountdown As Integer
        'Loops and finds the widths and sorts
        For loopcountup = 0 To UBound(Segments)
            keyval = Segments(loopcountup)
            SegmentLengths(loopcountup) = keyval.Key.DistanceTo(keyval.Value)
        Next

        ' Array.Sort with a keys array reorders Segments in step with SegmentLengths.
        Array.Sort(SegmentLengths, Segments)

        Array.Reverse(SegmentLengths)
        Array.Reverse(Segments)

    End Sub

    ''' <summary>
    ''' Replaces IntersectionPoints with a new collection sorted by distance from StartPoint,
    ''' nearest first. Example: from (0,0), the points (5,0), (2,0) and (-3,0) become (2,0), (-3,0)
    ''' and (5,0). The caller's variable is pointed at the new collection; the old one is not sorted
    ''' in place.
    ''' </summary>
    Private Sub OrderPoints(ByVal StartPoint As Point3d, ByRef IntersectionPoints As Point3dCollection)
        Dim loopcount As Integer
        Dim SortingList_x() As Double
        Dim SortingList As Integer()
        Dim d_collect As Point3dCollection
        ReDim SortingList_x(IntersectionPoints.Count - 1)
        ReDim SortingList(IntersectionPoints.Count - 1)
        d_collect = New Point3dCollection()
        'Sort list into low to high

        For loopcount = 0 To IntersectionPoints.Count - 1

            SortingList_x(loopcount) = StartPoint.DistanceTo(IntersectionPoints(loopcount))
            ' The index array lets Array.Sort carry each point's original position along with its
            ' distance.
            SortingList(loopcount) = loopcount

        Next

        Array.Sort(SortingList_x, SortingList)

        For loopcount = 0 To SortingList.Length - 1
            d_collect.Add(IntersectionPoints(SortingList(loopcount)))
        Next

        IntersectionPoints = d_collect

    End Sub


    ''' <summary>
    ''' Tests a point against a closed outline by copying the outline into an MPolygon loop and
    ''' asking which loops contain the point; the result is True only when exactly one loop index
    ''' comes back. Circles, 2D and 3D polylines and lightweight polylines are handled. Lines, open
    ''' polylines, other class names and any AutoCAD error give False.
    ''' </summary>
    Function IsPointInside(ByVal ent As Entity, ByVal point As Point3d) As Boolean

        '----------------------CONFIGURATION---------------------------
        Dim tol As Double = 0.0001 'tolerance for inquiry and bounbdary inclusion
        '-----------------------------------------------

        Dim mpoly As New MPolygon
        Dim bnd As Polyline = Nothing

        Try

            If ent.GetType.Name.ToUpper() = "CIRCLE" Then
                bnd = SupportFunctions.ConvertCircleToPline(ent)
            ElseIf ent.GetType.Name.ToUpper() = "LINE" Then
                Return False
            ElseIf ent.GetType.Name.ToUpper() = "POLYLINE2D" Then
                bnd = New Polyline
                Dim p3dl As Polyline2d = ent
                ' Polyline2d and Polyline3d are converted into a new lightweight polyline, and the
                ' source is opened for write first.
                p3dl.UpgradeOpen()
                bnd.ConvertFrom(p3dl, False)
                If bnd.Closed = False Then Return False
            ElseIf ent.GetType.Name.ToUpper() = "POLYLINE3D" Then
                bnd = New Polyline
                Dim p3dl As Polyline3d = ent
                p3dl.UpgradeOpen()
                bnd.ConvertFrom(p3dl, False)
                If bnd.Closed = False Then Return False
            ElseIf ent.GetType.Name.ToUpper() = "POLYLINE" Then
                ' A lightweight polyline is used directly, which is why the Finally block only
                ' disposes bnd when it is a separate object.
                bnd = ent
                If bnd.Closed = False Then Return False
            Else
                Return False
            End If

            mpoly.AppendLoopFromBoundary(bnd, False, tol)
            Dim presu As IntegerCollection = mpoly.IsPointInsideMPolygon(point, tol)


            ' One loop holds the point; an empty result means the point is outside.
            If presu.Count = 1 Then Return True

            Return False

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            Return False
        Finally
            ' The MPolygon and any converted boundary are temporary, so they are disposed on every
            ' exit; the caller's entity is left alone.
            mpoly.Dispose()
            If bnd IsNot Nothing AndAlso bnd IsNot ent Then bnd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Entry point: finds where a LabelSize_X by LabelSize_Y label fits inside OutsideEntity
    ''' without touching any entity in FeatureIDs. LocationPoint receives the label's lower-left
    ''' corner, Rotation receives the label's angle when ShootRays finds the spot, and the result is
    ''' True on success. The transaction is committed on normal exit and after swallowed AutoCAD
    ''' errors; for other errors it is disposed and the error rethrown.
    ''' </summary>
    Public Function FindTextBlockLocation(ByVal OutsideEntity As Entity, ByVal FeatureIDs() As ObjectId, ByVal LabelSize_X As Double, ByVal LabelSize_Y As Double, _
                                          ByRef LocationPoint As Point2d, ByRef Rotation As Double) As Boolean


        Dim FoundPoint As Boolean = False
        ' Debug switches: set them to True to draw accepted labels, ray segments or candidate
        ' points into model space.
        Dim DrawLabel As Boolean = False
        Dim DrawRays As Boolean = False
        Dim DrawPoints As Boolean = False
        Dim LongestSide As Double
        Dim BoundaryLayer As String = ""
        Dim CenterPoint As Point3d
        Dim SegmentList() As KeyValuePair(Of Point3d, Point3d)
        Dim IntersectionPoints As Point3dCollection

        Dim DrawRay As Polyline
        Dim TempReturnPoint As Boolean
        Dim TempEntity As Entity
        Dim TempCount As Integer
        Dim CurrentStartPoint As Point3d
        Dim CurrentEndPoint As Point3d
        Dim TempPolyLine As Polyline
        Dim TempDBpoint As DBPoint

        ' Fills the shared fields that the private helpers depend on.
        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        DB = DWG.Database
        ED = DWG.Editor
        Trans = DB.TransactionManager.StartTransaction
        Try
            BT = DirectCast(Trans.GetObject(DB.BlockTableId, OpenMode.ForRead), BlockTable)
            ' Model space is opened for write because accepted labels and debug geometry may be
            ' appended to it.
            BTR = DirectCast(BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite), BlockTableRecord)
        Catch ex As System.Exception
            Trans.Dispose()
            Throw
        End Try

        ' Units is only used by CreatePointPossibilities when a label side is zero; any other
        ' MEASUREMENT value leaves Units unchanged.
        Select Case CInt(Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("MEASUREMENT"))
            Case MeasureSetting.Imperial 'Imperial (inches)
                Units = 1
            Case MeasureSetting.Metric 'Metric (mm)
                Units = 25.4
        End Select

        Try


            ' With no outline nothing is searched, and the function returns False.
            If OutsideEntity IsNot Nothing Then

                Dim StartPoint As Point3d = OutsideEntity.GeometricExtents.MinPoint
                Dim EndPoint As Point3d = OutsideEntity.GeometricExtents.MaxPoint

                BoundaryLayer = OutsideEntity.Layer.ToUpper()

                ' Circles and lightweight polylines use the area centroid of a region built from
                ' them; if creating the region or reading the centroid fails with an AutoCAD
                ' error, the centre of the extents is used instead.
                If OutsideEntity.GetType.Name.ToUpper() = "CIRCLE" Or OutsideEntity.GetType.Name.ToUpper() = "POLYLINE" Then
                    Dim dbobjcoll As New DBObjectCollection()
                    Dim dbobjcollout As New DBObjectCollection()
                    Dim ORIGIN As Point3d = Point3d.Origin
                    Dim XAX As Vector3d = Vector3d.XAxis
                    Dim YAX As Vector3d = Vector3d.YAxis

                    Try
                        Dim objID As ObjectId
                        Dim tempCenterPoint As Point2d

                        dbobjcoll.Add(OutsideEntity)

                        Dim regions As DBObjectCollection = Region.CreateFromCurves(dbobjcoll)
                        Try
                            tempCenterPoint = DirectCast(regions(0), Region).AreaProperties(ORIGIN, XAX, YAX).Centroid
                        Finally
                            ' The regions are temporary and are disposed even when the centroid
                            ' call fails.
                            For Each regionObj As DBObject In regions
                                regionObj.Dispose()
                            Next
                        End Try
                        CenterPoint = New Point3d(tempCenterPoint.X, tempCenterPoint.Y, 0)

                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        CenterPoint = New Point3d(StartPoint.X + (EndPoint.X - StartPoint.X) / 2, StartPoint.Y + (EndPoint.Y - StartPoint.Y) / 2, 0)
                    End Try

                Else
                    ' Other outline types use the centre of their extents.
                    CenterPoint = New Point3d(StartPoint.X + (EndPoint.X - StartPoint.X) / 2, StartPoint.Y + (EndPoint.Y - StartPoint.Y) / 2, 0)
                End If

                'Shoot Rays and find possible points

                If Math.Abs(EndPoint.X - StartPoint.X) > Math.Abs(EndPoint.Y - StartPoint.Y) Then
                    ' The larger extents dimension becomes the length given to each ray; for
                    ' example, extents 30 wide and 12 tall give 30.
                    LongestSide = Math.Abs(EndPoint.X - StartPoint.X)
                Else
                    LongestSide = Math.Abs(EndPoint.Y - StartPoint.Y)
                End If

                ' Grows the array by one slot, or creates a one-slot array when there is none, and
                ' puts the outline last, so every placement test also checks the label against the
                ' outline. ReDim Preserve builds a new array bound to this ByVal parameter, so the
                ' caller's array is unchanged.
                ReDim Preserve FeatureIDs(If(FeatureIDs Is Nothing, 0, FeatureIDs.Length))
                FeatureIDs(FeatureIDs.Length - 1) = OutsideEntity.Id

                ' If the centre point lies inside the outline, the label is first tried there
                ' unrotated; otherwise rays are cast with PointInside False.
                FoundPoint = IsPointInside(OutsideEntity, CenterPoint)

                If FoundPoint = True Then

                    'If we found a point we will still trye to rotate
                    LocationPoint = New Point2d(CenterPoint.X - (LabelSize_X / 2), CenterPoint.Y - (LabelSize_Y / 2))

                    ' Label rectangle centred on CenterPoint; LocationPoint already holds its
                    ' lower-left corner, which is kept if the centre is accepted.
                    TempPolyLine = New Polyline
                    TempPolyLine.AddVertexAt(0, LocationPoint, 0, 0, 0)
                    TempPolyLine.AddVertexAt(1, New Point2d(LocationPoint.X + LabelSize_X, LocationPoint.Y), 0, 0, 0)
                    TempPolyLine.AddVertexAt(2, New Point2d(LocationPoint.X + LabelSize_X, LocationPoint.Y + LabelSize_Y), 0, 0, 0)
                    TempPolyLine.AddVertexAt(3, New Point2d(LocationPoint.X, LocationPoint.Y + LabelSize_Y), 0, 0, 0)
                    TempPolyLine.Closed = True
                    TempReturnPoint = True

                    IntersectionPoints = New Point3dCollection
                    ' A label that crosses the outline falls back to ShootRays.
                    OutsideEntity.IntersectWith(TempPolyLine, Intersect.OnBothOperands, IntersectionPoints, Nothing, Nothing)

                    If IntersectionPoints.Count <= 0 Then
                        If FeatureIDs IsNot Nothing Then

                            ' Same feature tests as in FindNewLocation, except that the
                            ' containment check uses CenterPoint instead of the label corner.
                            FoundPoint = False

                            For Each FeatureID In FeatureIDs

                                TempEntity = DirectCast(Trans.GetObject(FeatureID, OpenMode.ForRead), Entity)
                                IntersectionPoints = New Point3dCollection
                                TempEntity.IntersectWith(TempPolyLine, Intersect.OnBothOperands, IntersectionPoints, Nothing, Nothing)

                                If TempEntity.Layer.ToUpper() <> "NC_OUTSIDE" And TempEntity.Layer.ToUpper() <> BoundaryLayer Then
                                    FoundPoint = IsPointInside(TempEntity, CenterPoint)

                                    If FoundPoint = False And TempPolyLine.Area > 0 Then

                                        StartPoint = TempEntity.GeometricExtents.MinPoint
                                        EndPoint = TempEntity.GeometricExtents.MaxPoint
                                        Try
                                            FoundPoint = IsPointInside(TempPolyLine, New Point3d(StartPoint.X + (EndPoint.X - StartPoint.X) / 2, StartPoint.Y + (EndPoint.Y - StartPoint.Y) / 2, 0))
                                        Catch ex As Autodesk.AutoCAD.Runtime.Exception
                                        End Try
                                    End If
                                End If


                                ' Any hit sets TempReturnPoint to False and sends the search on to
                                ' ShootRays.
                                If IntersectionPoints.Count > 0 Or FoundPoint = True Then
                                    TempReturnPoint = False
                                    Exit For
                                End If
                            Next

                            ' Rotation is only set by ShootRays; when the centre is accepted,
                            ' Rotation keeps the caller's value.
                            If TempReturnPoint = False Then
                                'Try to shoot rays
                                TempReturnPoint = ShootRays(OutsideEntity, CenterPoint, LongestSide, LabelSize_X, LabelSize_Y, FeatureIDs, True, LocationPoint, _
                                                            DrawLabel, DrawRays, DrawPoints, BoundaryLayer, Rotation)
                            Else
                                ' Debug view: the accepted centred label is drawn as a yellow
                                ' rectangle, or as a point when it has zero area.
                                If DrawLabel = True And TempPolyLine.Area > 0 Then
                                    TempPolyLine.ColorIndex = 2
                                    BTR.AppendEntity(TempPolyLine)
                                    Trans.AddNewlyCreatedDBObject(TempPolyLine, True)
                                ElseIf DrawLabel = True Then
                                    TempDBpoint = New DBPoint(New Point3d(TempPolyLine.StartPoint.X, TempPolyLine.StartPoint.Y, 0))
                                    DB.Pdmode = 3
                                    DB.Pdsize = 0.1
                                    TempDBpoint.ColorIndex = 2
                                    BTR.AppendEntity(TempDBpoint)
                                    Trans.AddNewlyCreatedDBObject(TempDBpoint, True)
                                End If
                            End If
                        Else

                            If DrawLabel = True And TempPolyLine.Area > 0 Then
                                TempPolyLine.ColorIndex = 2
                                BTR.AppendEntity(TempPolyLine)
                                Trans.AddNewlyCreatedDBObject(TempPolyLine, True)
                            ElseIf DrawLabel = True Then
                                TempDBpoint = New DBPoint(New Point3d(TempPolyLine.StartPoint.X, TempPolyLine.StartPoint.Y, 0))
                                DB.Pdmode = 3
                                DB.Pdsize = 0.1
                                TempDBpoint.ColorIndex = 2
                                BTR.AppendEntity(TempDBpoint)
                                Trans.AddNewlyCreatedDBObject(TempDBpoint, True)
                            End If

                        End If
                    Else
                        'Try to shoot rays
                        TempReturnPoint = ShootRays(OutsideEntity, CenterPoint, LongestSide, LabelSize_X, LabelSize_Y, FeatureIDs, True, LocationPoint, _
                                                            DrawLabel, DrawRays, DrawPoints, BoundaryLayer, Rotation)

                    End If
                Else
                    'Try to shoot rays
                    TempReturnPoint = ShootRays(OutsideEntity, CenterPoint, LongestSide, LabelSize_X, LabelSize_Y, FeatureIDs, False, LocationPoint, _
                                                DrawLabel, DrawRays, DrawPoints, BoundaryLayer, Rotation)
                End If

            End If

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        Catch ex As System.Exception
            Trans.Dispose()
            Throw
        End Try


        ' Reached after success, after failure, or after a swallowed AutoCAD error; the commit
        ' keeps any geometry drawn while DrawLabel, DrawRays or DrawPoints is on.
        Trans.Commit()
        Trans.Dispose()
        Return TempReturnPoint
    End Function

End Class
