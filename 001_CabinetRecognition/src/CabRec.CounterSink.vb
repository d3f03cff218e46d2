' Detects a plain or counter-sunk drilled hole in a four-faced solid and, when found, adds a
' circle for each of its two ends to the drawing and to the Features collection. The Z values
' passed in first decide which side of the part the feature opens on. The solid's boundary
' representation is then read twice: the first pass sorts its flat faces by height and measures
' the cone and the cylinder, and the second turns each flat face's rim into a circle. Each circle
' is moved to the top or bottom of the given extents and put on a layer named from its type,
' diameter, depth and angle. It is then mapped through mat, using the class's shared LT, BTR,
' Trans, OnSide and CutPlaneLayerName, so an open transaction with these set is needed.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Windows

Partial Public Class CabRec

#Region "Variables"


#End Region

#Region "Methods"

    ''' <summary>
    ''' Sets completed to True once circles are written, and to False when the faces do not fit a
    ''' hole or a write step throws; if the faces fit but fewer than two circles come out, completed
    ''' keeps the caller's value. Solextents, not solt's own extents, gives the Z range the circles
    ''' are placed on and the full depth a through hole is measured against.
    ''' </summary>
    Private Sub IsCounterSink(ByRef Features As Collection,
                        ByRef solt As Solid3d,
                        ByVal topZ As Double,
                        ByVal botZ As Double,
                        ByVal maxPt As Point3d,
                        ByVal minPt As Point3d,
                        ByVal solextents As Extents3d,
                        ByVal length As Double,
                        ByVal width As Double,
                        ByVal mat As Matrix3d,
                        ByRef completed As Boolean,
                        ByRef CamLock As Boolean,
                        ByVal FeatInFeat As Boolean,
                        ByVal FeatureInFeatureInfo As FeatureInfo,
                        ByRef HasBoss As Boolean)
        Dim rval As Integer = 1
        Dim holecount As Integer = 0
        Dim minFacePt As Point3d
        Dim maxFacePt As Point3d
        Dim bndbox As BoundBlock3d = Nothing
        Dim CSinkHoleEntity As Entity
        Dim holeBoundaries As Collection
        Dim holesurface As ExternalBoundedSurface
        Dim surf As Autodesk.AutoCAD.Geometry.Surface
        Dim tempdiff As Double = 0.0
        Dim tmpBnds As New Collection
        Dim hole As Circle
        Dim HoleInfo As EntityInfo
        Dim lay As LayerTableRecord
        Dim CutPlaneOutLine As String = ""
        Dim FeatType As String
        Dim holdiam As Double
        Dim holedepth As Double
        Dim ang As Double = 0.0
        Dim holebndbox As BoundBlock3d = Nothing
        Dim topFace As Boolean = False
        Dim botface As Boolean = False
        Dim SingleFace As Boolean = False
        Dim ConeUp As Boolean
        Dim tmpval As Double = 1
        Dim brp As Autodesk.AutoCAD.BoundaryRepresentation.Brep
        Dim face As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim bb As BoundBlock3d
        Dim FaceList As Collection
        Dim FaceInx As Integer
        Dim tmpFaceInz As FaceInxZ
        Dim added As Boolean
        ' tmpval becomes the tolerance 10^-(Decs-1): with Decs = 3 the loop runs twice, giving
        ' 0.01; with Decs = 1 or less it does not run and tmpval stays 1.
        For rval = 1 To Settings.Decs - 1

            tmpval = tmpval * 0.1
        Next

        ' Refreshes the shared unit setting from the MEASUREMENT system variable; both branches
        ' below are empty, so only Settings changes.
        Settings.Measurement = CInt(Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("MEASUREMENT"))
        'in english units
        If Settings.Measurement = MeasureSetting.Imperial Then
        Else
        End If

        Dim maxpoint1 As Double = solt.GeometricExtents.MaxPoint.Z
        Dim minpoint1 As Double = solt.GeometricExtents.MinPoint.Z
        Dim HoleEntList As New Collection
        ' scNet is the solid's own Z height and becomes the depth of a plain hole end, while
        ' holedepth is the height of the passed extents, the full thickness a through hole must
        ' match.
        Dim scNet As Double = Math.Abs(maxpoint1 - minpoint1)
        holedepth = Math.Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)
        ' If the part's topZ..botZ span equals the feature's maxPt..minPt span within 0.01, the
        ' feature runs right through and is single-face; if only the tops coincide it opens on
        ' top; anything else counts as the bottom.
        If OnSide Then
            topFace = True
            'Counter Sink only from top
        ElseIf Math.Abs(Math.Abs(topZ - botZ) - Math.Abs(maxPt.Z - minPt.Z)) < 0.01 Then
            SingleFace = True
            'already marked as one face
        ElseIf Math.Abs(topZ - maxPt.Z) < 0.01 And Math.Abs(botZ - minPt.Z) > 0.01 Then
            'top face
            topFace = True
        Else
            'bottom face
            botface = True

        End If
        ' For a feature inside another feature the outer feature's touch flags win, and tempdiff
        ' holds the gap between the solid's end and the extents' end on that side, added later to
        ' each depth. TouchesBottom does not clear topFace, so both flags can end up set.
        If FeatInFeat Then
            If FeatureInFeatureInfo.TouchesTop Then
                topFace = True
                botface = False
                tempdiff = Math.Abs(maxpoint1 - solextents.MaxPoint.Z)
            ElseIf FeatureInFeatureInfo.TouchesBottom Then
                botface = True
                tempdiff = Math.Abs(minpoint1 - solextents.MinPoint.Z)
            End If
        End If

        bb = Nothing
        FaceList = New Collection
        FaceInx = 0
        brp = New Autodesk.AutoCAD.BoundaryRepresentation.Brep(solt)

        Using ware As Autodesk.AutoCAD.BoundaryRepresentation.Brep = brp
            ' A counter-sunk hole body has exactly four faces: two flat ends, a cone and a
            ' cylinder; any other count leaves FaceList empty and fails the check after this
            ' block.
            If brp.Faces.Count = 4 Then
                For Each face In brp.Faces
                    Using ware1 As Autodesk.AutoCAD.BoundaryRepresentation.Face = face
                        Try
                            bb = face.BoundBlock
                            Dim minFaceptz As Double
                            Dim maxFaceptz As Double
                            ' A face whose Z span is under tmpval is flat and horizontal, so it is
                            ' taken as a hole end; the others are tested as cone or cylinder.
                            If Math.Abs(bb.GetMaximumPoint.Z - bb.GetMinimumPoint.Z) < tmpval Then
                                Dim ArMin = 0.001

                                ' Tiny faces are skipped, either by area or by a box under tmpval
                                ' on all three axes; And binds tighter than Or here, so either
                                ' test alone skips the face.
                                If face.GetArea(ArMin, ArMin) < tmpval Or Math.Abs(bb.GetMaximumPoint.X - bb.GetMinimumPoint.X) < tmpval And Math.Abs(bb.GetMaximumPoint.Y - bb.GetMinimumPoint.Y) < tmpval And Math.Abs(bb.GetMaximumPoint.Z - bb.GetMinimumPoint.Z) < tmpval Then
                                    'skip it its on the side
                                Else
                                    ' When the part has a boss and is not on its side, flat faces
                                    ' lying at the part's top or bottom Z are not counted as hole
                                    ' ends.
                                    If HasBoss And OnSide = False And Math.Abs(bb.GetMaximumPoint.Z - topZ) < tmpval Then
                                        'skip this one

                                    Else
                                        If HasBoss And OnSide = False And Math.Abs(bb.GetMinimumPoint.Z - botZ) < tmpval Then
                                            'skip this one

                                        Else
                                            ' Despite its name, minFaceptz holds the face's
                                            ' highest Z, which is the sort key.
                                            minFaceptz = bb.GetMaximumPoint.Z
                                            tmpFaceInz = New FaceInxZ

                                            tmpFaceInz.FaceInx = FaceInx
                                            tmpFaceInz.FaceZ = minFaceptz
                                            For Each faceLoop1 As BoundaryLoop In face.Loops
                                                If faceLoop1.LoopType = LoopType.LoopExterior Then
                                                    SupportFunctions.GetMinMaxOfLoop(faceLoop1, minFacePt, maxFacePt)
                                                    tmpFaceInz.minpt = minFacePt
                                                    tmpFaceInz.maxpt = maxFacePt
                                                    Exit For
                                                End If
                                            Next

                                            Dim ingMaxZ As Double = 0.0

                                            tmpFaceInz.BndBox = CType(bb.Clone, BoundBlock3d)

                                            ' FaceList is kept in descending FaceZ order: a new
                                            ' entry goes before the first one with a lower Z, and
                                            ' ties go after. With Zs [18, 0], a face at 9 lands
                                            ' between them and one at -2 is appended.
                                            If FaceList.Count = 0 Then
                                                FaceList.Add(tmpFaceInz)
                                            Else
                                                added = False
                                                For rval = 1 To FaceList.Count
                                                    ingMaxZ = CType(FaceList.Item(rval), FaceInxZ).FaceZ
                                                    If minFaceptz > ingMaxZ Then
                                                        FaceList.Add(tmpFaceInz, Before:=rval)
                                                        added = True
                                                        Exit For
                                                    End If
                                                Next
                                                If added = False Then
                                                    FaceList.Add(tmpFaceInz)
                                                End If
                                            End If

                                        End If
                                    End If
                                End If
                            Else
                                'this is prob one of the side Surfaces
                                'check its curvature
                                bb = face.BoundBlock
                                minFaceptz = bb.GetMaximumPoint.Z
                                maxFaceptz = bb.GetMinimumPoint.Z
                                holesurface = CType(face.Surface.Clone, ExternalBoundedSurface)
                                Using holesurface
                                    ' Only a cone bounded by two classified loops, its two rims,
                                    ' gives the countersink angle; if several faces qualify, the
                                    ' last cone or cylinder seen wins.
                                    If holesurface.IsCone And face.Loops.Count = 2 Then
                                        'get the first loop

                                        Dim PointOnFace As PointOnSurface
                                        Dim interVal As Interval()
                                        Dim GetPt As Point2d
                                        Dim uParam As Double
                                        Dim vParam As Double
                                        If face.Loops(0).LoopType <> LoopType.LoopUnclassified And face.Loops(1).LoopType <> LoopType.LoopUnclassified Then
                                            'get the face vec
                                            Using face
                                                surf = face.Surface
                                                Using surf
                                                    interVal = surf.GetEnvelope
                                                    ' The normal is taken at the middle of the surface's
                                                    ' parameter range and negated when the face runs
                                                    ' against its surface, so it follows the face's own
                                                    ' orientation.
                                                    uParam = interVal(0).LowerBound + (interVal(0).Length / 2)
                                                    vParam = interVal(1).LowerBound + (interVal(1).Length / 2)
                                                    GetPt = New Point2d(uParam, vParam)
                                                    PointOnFace = New PointOnSurface(surf, GetPt)
                                                    Using PointOnFace
                                                        Dim tmpnorm As Vector3d = PointOnFace.GetNormal(GetPt)
                                                        If face.IsOrientToSurface = False Then
                                                            tmpnorm = tmpnorm.Negate
                                                        End If

                                                        ' ang is first the angle between that normal and +Z
                                                        ' in degrees, then folded into the cone's included
                                                        ' angle. A normal 49 degrees from +Z gives (90 - 49)
                                                        ' * 2 = 82, and one at 131 degrees gives (131 - 90)
                                                        ' * 2 = 82, so the cone's direction does not change
                                                        ' the angle.
                                                        ang = System.Math.Acos(tmpnorm.DotProduct(New Vector3d(0, 0, 1)))

                                                        ang = System.Math.Abs(ang * (180 / Math.PI))
                                                        If ang > 90 Then
                                                            ang = (ang - 90) * 2
                                                        Else
                                                            ang = (90 - ang) * 2
                                                        End If

                                                        ' ConeUp records whether the normal leans toward +Z.
                                                        ' It is set only for a slanted normal, not a nearly
                                                        ' level or nearly vertical one, and matters later
                                                        ' only for single-face parts.
                                                        If Math.Abs(tmpnorm.Z) > tmpval And Math.Abs(tmpnorm.Z) < 0.999 Then

                                                            If tmpnorm.Z > 0.0 Then
                                                                ConeUp = True
                                                            Else
                                                                ConeUp = False
                                                            End If
                                                            Dim pointonsurf As Point3d = PointOnFace.GetPoint(GetPt)
                                                            Dim HoleBtm As Double = pointonsurf.Z
                                                            Dim HoleTop As Double = pointonsurf.Z - 0.01
                                                        End If

                                                        ' The Z height of the cone's bound block becomes the
                                                        ' countersink depth.
                                                        holebndbox = face.BoundBlock
                                                    End Using
                                                End Using
                                            End Using
                                        End If
                                    ElseIf holesurface.IsCylinder Then
                                        ' The cylinder's bound block later tells which flat face
                                        ' is the plain hole end.
                                        bndbox = face.BoundBlock
                                    End If
                                End Using
                            End If
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        End Try
                    End Using
                    ' FaceInx advances for every face, skipped or not, so it stays equal to the
                    ' face's position in brp.Faces.
                    FaceInx = FaceInx + 1
                Next
            End If
        End Using
        ' The shape is rejected unless it had two usable flat ends, a cone giving a nonzero angle
        ' and a cylinder.
        If FaceList.Count <> 2 Or ang = 0.0 Or bndbox Is Nothing Then
            completed = False
            Exit Sub
        End If
        ' A new Brep is built because the first was disposed; faces are looked up by the index
        ' saved in FaceList, highest end first.
        brp = New Autodesk.AutoCAD.BoundaryRepresentation.Brep(solt)
        Using ware As Autodesk.AutoCAD.BoundaryRepresentation.Brep = brp
            For Each tmpFaceInz In FaceList

                face = brp.Faces(tmpFaceInz.FaceInx)
                Dim lpEdge As Autodesk.AutoCAD.BoundaryRepresentation.Edge
                ' Only a flat face with a single loop, a plain rim, yields an outline.
                If face.Loops.Count = 1 Then
                    Dim loopz As BoundaryLoop
                    loopz = face.Loops(0)
                    Dim minbox As Autodesk.AutoCAD.Geometry.Point3d = loopz.BoundBlock.GetMinimumPoint
                    Dim maxbox As Autodesk.AutoCAD.Geometry.Point3d = loopz.BoundBlock.GetMaximumPoint
                    Dim LoopMaxZ As Double = maxbox.Z
                    Dim boxmaxz As Double = bndbox.GetMaximumPoint.Z
                    Dim boxminz As Double = bndbox.GetMinimumPoint.Z
                    ' A rim whose top Z meets the cylinder's top or bottom within 0.01 * tmpval is
                    ' the plain hole end and takes the solid's full height as depth. The other rim
                    ' sits at the cone's wide end and takes the cone's height. holdiam carries
                    ' this depth, not a diameter.
                    If Math.Abs((LoopMaxZ) - (boxmaxz)) < 0.01 * tmpval Or Math.Abs((LoopMaxZ) - (boxminz)) < 0.01 * tmpval Then
                        FeatType = "Hole"
                        holdiam = scNet

                    Else
                        FeatType = "CSink"
                        holdiam = Math.Abs(holebndbox.GetMaximumPoint.Z - holebndbox.GetMinimumPoint.Z)
                    End If
                    holeBoundaries = New Collection
                    ' Each non-degenerate edge curve is cloned before its edge is disposed; a Brep
                    ' error stops the collection but keeps the curves already gathered.
                    Try
                        Using brpedgesENum = loopz.Edges.GetEnumerator

                            While brpedgesENum.MoveNext

                                lpEdge = brpedgesENum.Current

                                ' At this point, get extents, geometry, etc.
                                Using lpEdge
                                    Using tmpCurve As Curve3d = lpEdge.Curve
                                        If IsNothing(tmpCurve) Then

                                        Else
                                            If tmpCurve.IsDegenerate(tmpCurve) = False Then
                                                holeBoundaries.Add(tmpCurve.Clone)
                                            End If
                                        End If
                                    End Using
                                End Using
                            End While
                        End Using
                    Catch exx As Autodesk.AutoCAD.BoundaryRepresentation.Exception

                    End Try
                    ' The rim is flattened onto the world XY plane, and only a result of type
                    ' Circle is kept, so any other outline adds nothing.
                    Dim targplane As New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1))
                    CSinkHoleEntity = SupportFunctions.ConvertLoopToEntity(holeBoundaries, targplane, False)

                    If CSinkHoleEntity.GetType.Name.ToUpper = "CIRCLE" Then
                        hole = CType(CSinkHoleEntity, Circle)
                        HoleInfo = New EntityInfo
                        HoleInfo.TouchesBottom = botface
                        HoleInfo.TouchesTop = topFace
                        HoleInfo.EntityType = "CIRCLE"
                        ' Depth adds tempdiff, the gap found for a feature inside another feature,
                        ' which stays zero otherwise.
                        HoleInfo.Depth = holdiam + tempdiff
                        HoleInfo.Entity = hole
                        HoleInfo.HoleType = FeatType
                        HoleInfo.Angle = ang
                        holecount = holecount + 1

                        HoleEntList.Add(HoleInfo)
                    End If
                End If
            Next
        End Using

        ' Circles are written only when both ends came out as circles.
        If holecount = 2 Then
            ' Any error while writing a circle ends the loop and sets completed to False.
            Try

                For rval = 1 To HoleEntList.Count
                    HoleInfo = CType(HoleEntList.Item(rval), EntityInfo)
                    CSinkHoleEntity = HoleInfo.Entity
                    hole = CType(CSinkHoleEntity, Circle)
                    ' Bottom ends, and ends of single-face parts whose cone leans up, move to the
                    ' extents' bottom Z and are flipped to face -Z; the rest go to the top Z with
                    ' their normal unchanged. Because And binds before Or, every bottom circle
                    ' turns grey (color 8) except a plain hole end of a single-face part.
                    If HoleInfo.TouchesBottom Or (SingleFace And ConeUp) Then
                        hole.Center = New Point3d(hole.Center.X, hole.Center.Y, solextents.MinPoint.Z)
                        hole.Normal = New Vector3d(0, 0, -1)
                        If HoleInfo.HoleType <> "Hole" Or HoleInfo.HoleType = "Hole" And SingleFace = False Then
                            hole.ColorIndex = 8
                        End If
                    Else
                        hole.Center = New Point3d(hole.Center.X, hole.Center.Y, solextents.MaxPoint.Z)
                    End If


                    ' A plain hole wider than MaxDrillDiameter by more than 0.01 becomes a
                    ' cut-out, named CutOut when its depth matches holedepth within 0.01 * tmpval
                    ' and PktCutOut otherwise. A drillable hole is tagged _Thru at full depth and
                    ' is given its depth otherwise.
                    If HoleInfo.HoleType = "Hole" Then
                        If (hole.Diameter - Settings.MaxDrillDiameter) > 0.01 Then
                            If Math.Abs(HoleInfo.Depth - holedepth) < 0.01 * tmpval Then
                                CutPlaneOutLine = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(hole.Diameter), Settings.Decs) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(HoleInfo.Depth), Settings.Decs)
                            Else
                                CutPlaneOutLine = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(hole.Diameter), Settings.Decs) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(HoleInfo.Depth), Settings.Decs)
                            End If
                        Else
                            If Math.Abs(HoleInfo.Depth - holedepth) < 0.01 * tmpval Then
                                CutPlaneOutLine = "Hole" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(hole.Diameter), Settings.Decs) & "_Thru"
                            Else
                                CutPlaneOutLine = "Hole" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(hole.Diameter), Settings.Decs) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(HoleInfo.Depth), Settings.Decs)
                            End If
                        End If
                    ElseIf HoleInfo.HoleType = "CSink" Then
                        ' A countersink layer name carries the diameter, the depth and the
                        ' included angle to two decimal places.
                        CutPlaneOutLine = "CSink" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(hole.Diameter), Settings.Decs) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(HoleInfo.Depth), Settings.Decs) & "_" & FormatNumber(HoleInfo.Angle, 2)

                    End If

                    ' A negative thickness extrudes the circle against its normal by the feature
                    ' depth, so a bottom circle facing -Z extends upward.
                    hole.Thickness = -HoleInfo.Depth

                    ' The named layer is created in the shared layer table the first time it is
                    ' needed and registered with the open transaction.
                    If CutPlaneOutLine <> "" Then
                        If LT.Has(CutPlaneOutLine) = False Then
                            lay = New LayerTableRecord
                            lay.Name = CutPlaneOutLine
                            LT.Add(lay)
                            Trans.AddNewlyCreatedDBObject(lay, True)

                        End If
                        hole.Layer = CutPlaneOutLine


                    End If
                    ' The circle is appended in flat coordinates, then reopened for write and
                    ' mapped by mat into the part's real position before it goes into Features.
                    BTR.AppendEntity(hole)
                    Trans.AddNewlyCreatedDBObject(hole, True)
                    hole = CType(Trans.GetObject(hole.ObjectId, OpenMode.ForWrite), Circle)
                    hole.TransformBy(mat)


                    Features.Add(hole)

                    completed = True
                Next
            Catch ex As System.Exception
                'don't care just throw it away
                completed = False

            End Try
        End If

    End Sub

#End Region

End Class
