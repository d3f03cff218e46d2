' Finds the flat face of a boundary-representation solid to treat as its top and the one to treat
' as its bottom, then reports each face's index in face enumeration order, its perimeter, its area
' and a plane built from the extents and the face normal. The work runs as sequential passes over
' brp.Faces. The first pass picks the top, unless appearance recognition already supplies its
' index. The second picks the bottom while skipping that index, and both passes record the levels
' of inset flat faces touching the top or bottom Z, which then drive the boss flag. A last pass
' turns near-flat face outlines into polylines for _CurrentFlatEntities. Indices are enumeration
' positions, so the ElementAtOrDefault lookups rely on brp.Faces yielding faces in the same order
' every time.
Imports System.Linq
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports ACBR = Autodesk.AutoCAD.BoundaryRepresentation

Partial Public Class CabRec

#Region "Variables, public"

#Region "JoinPlateExtract"
#End Region

#Region "Bend"
#End Region

#Region "Appearance recognition"
#End Region

#End Region

#Region "Code"

    ''' <summary>
    ''' Returns False when no top or bottom candidate is found or a non-brep exception escapes, and
    ''' True otherwise. hasBoss is only ever set to True here, so a caller's earlier value survives
    ''' when no boss is found.
    ''' </summary>
    Private Function GetTopBotFceIndices(ByRef brp As ACBR.Brep, ByVal extents As Extents3d, ByRef topFceIndex As Integer, ByRef botFceIndex As Integer, ByRef TopFcePlane As Plane, ByRef BotFcePlane As Plane, ByRef TopPerimeter As Double, ByRef TopArea As Double, ByRef BotPerimeter As Double, ByRef BotArea As Double, ByRef hasBoss As Boolean, ByVal Rounded As Boolean) As Boolean
        Dim fce As ACBR.Face = Nothing
        Dim topFce, botFce As ACBR.Face
        Dim faceLoop As ACBR.BoundaryLoop
        Dim edg As ACBR.Edge
        Dim loopCurves As Collection
        ' These sentinels sit far below any real area or perimeter, so the first candidate face or
        ' loop always wins its comparison.
        Dim maxTopPerimeter As Double = -999999999.9
        Dim maxBotPerimeter As Double = -999999999.9
        Dim fceInx As Integer
        Dim maxTopArea As Double = -999999999.9
        Dim maxBotArea As Double = -999999999.9
        Dim maxZ, minZ As Double
        Dim atTop, atBottom As Boolean
        Dim planePoint As Point3d
        Dim normal As Vector3d
        Dim bb As BoundBlock3d = Nothing
        Dim fceMaxZ, fceMinZ As Double
        Dim topLevelCount As Integer = 0
        Dim botLevelCount As Integer = 0
        ' This plane is used only by the last pass, where each flat face outline is handed to
        ' ConvertLoopToEntity.
        Dim xyPlane As New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1))
        Dim loopEntity As Entity
        Dim topFound As Boolean = False
        Dim botFound As Boolean = False
        Dim srf As Autodesk.AutoCAD.Geometry.Surface
        Dim envelope() As Interval
        Dim midU, midV As Double
        Dim midParam As Point2d
        Dim pos As PointOnSurface
        Dim nextBelowTop, nextAboveBottom As Double
        Dim isFlat As Boolean
        Dim topLevels As New Collection
        Dim botLevels As New Collection

        Try
            maxZ = extents.MaxPoint.Z
            minZ = extents.MinPoint.Z
            fceInx = 0
            nextBelowTop = maxZ
            nextAboveBottom = minZ

            ' With an appearance-recognition result, the first pass is skipped, and the second
            ' pass records no levels either. Both counts then stay 0, so the boss test is never
            ' run.
            If globalfoundByAppearanceRec Then
                topFceIndex = globalfoundByAppearanceRecFaceInx
                topFound = True
            Else
                For Each fce In brp.Faces
                    Using fce
                        Try
                            ' The previous BoundBlock is disposed before it is replaced, so only
                            ' one is alive at a time; the last one is released after the final
                            ' pass.
                            If Not IsNothing(bb) Then
                                bb.Dispose()
                            End If
                            bb = fce.BoundBlock
                            fceMaxZ = bb.GetMaximumPoint().Z
                            fceMinZ = bb.GetMinimumPoint().Z
                            ' Faces whose Z span is under 0.0099*Units are collapsed to one level,
                            ' so the flatness test below effectively uses that looser tolerance.
                            ' For example, with Units 1, a span of 0.005 becomes 0 and the face
                            ' counts as flat.
                            If Math.Abs(fceMaxZ - fceMinZ) < 0.0099 * Units Then
                                fceMinZ = fceMaxZ
                            End If
                            isFlat = False
                            If Math.Abs(fceMaxZ - fceMinZ) < 0.001 * Units Then
                                isFlat = True
                                ' A flat face lying at the solid's bottom level is cleared from
                                ' isFlat here, so it can never be chosen as the top.
                                If Math.Abs(fceMinZ - minZ) > 0.001 * Units Then
                                    If Math.Abs(fceMinZ - nextAboveBottom) < 0.001 * Units Or fceMinZ > nextAboveBottom Then
                                        nextAboveBottom = fceMinZ
                                    End If
                                Else
                                    isFlat = False
                                End If
                            End If
                            If isFlat Then
                                atTop = False
                                ' A face counts as at the top if it lies within 0.01*Units of
                                ' maxZ, a looser band than the 0.001*Units flatness test.
                                If Math.Abs(maxZ - fceMaxZ) < 0.01 * Units Then
                                    atTop = True
                                End If
                                If atTop Then
                                    ' The face's bounding box must sit inside all four XY sides of
                                    ' the extents by more than 0.001*Units, and its area must
                                    ' exceed 1 (not scaled by Units). Such island faces at the top
                                    ' level are counted, and their Z is kept for the boss test.
                                    If Math.Abs(extents.MinPoint.X - bb.GetMinimumPoint().X) > 0.001 * Units And Math.Abs(extents.MinPoint.Y - bb.GetMinimumPoint().Y) > 0.001 * Units And Math.Abs(extents.MaxPoint.X - bb.GetMaximumPoint().X) > 0.001 * Units And Math.Abs(extents.MaxPoint.Y - bb.GetMaximumPoint().Y) > 0.001 * Units And fce.GetArea(0.000001, _tolAchieved) > 1 And Not Rounded And Not globalfoundByAppearanceRec Then
                                        topLevelCount += 1
                                        ' A level within 0.001*Units of zero is stored as exactly
                                        ' 0.
                                        If Math.Abs(fceMaxZ) < 0.001 * Units Then
                                            fceMaxZ = 0
                                        End If
                                        topLevels.Add(fceMaxZ)
                                    End If
                                End If
                                ' Any flat face not on the bottom level competes, not only faces
                                ' at maxZ, and the largest area wins. A face must beat the current
                                ' best by more than 0.001*Units, so with Units 1, areas of 500
                                ' then 500.0005 keep the earlier face.
                                If Math.Abs(fce.GetArea(0.000001, _tolAchieved) - maxTopArea) > 0.001 * Units And fce.GetArea(0.000001, _tolAchieved) > maxTopArea Then
                                    maxTopArea = fce.GetArea(0.000001, _tolAchieved)
                                    maxTopPerimeter = -999999999.9
                                    ' Because maxTopPerimeter was just reset to the sentinel, the
                                    ' first loop always passes, so this face becomes the top as
                                    ' soon as it has any loop. Later loops only raise
                                    ' maxTopPerimeter.
                                    For Each faceLoop In fce.Loops
                                        Using faceLoop
                                            If Math.Abs(faceLoop.GetPerimeterLength() - maxTopPerimeter) > 0.01 * Units And faceLoop.GetPerimeterLength() > maxTopPerimeter Then
                                                maxTopPerimeter = faceLoop.GetPerimeterLength()
                                                topFceIndex = fceInx
                                                topFound = True
                                            End If
                                        End Using
                                    Next
                                End If
                            End If
                        Catch ex As ACBR.Exception
                        End Try
                        ' The increment sits outside the Try, so a face that throws a brep
                        ' exception still advances the count, and fceInx stays equal to the face's
                        ' enumeration position.
                        fceInx += 1
                    End Using
                Next
            End If

            If Not topFound Then
                Return False
            End If

            ' The chosen face is fetched again by position from a fresh enumeration of the faces.
            topFce = brp.Faces.ElementAtOrDefault(topFceIndex)
            Using topFce
                ' The reported perimeter and area come from the whole face, not from the loop
                ' values used during selection.
                TopPerimeter = topFce.GetPerimeterLength()
                TopArea = topFce.GetSurfaceArea(0.000001, _tolAchieved)
                faceLoop = topFce.Loops.ElementAtOrDefault(0)
                Using faceLoop
                    ' The plane is anchored at the extents' maximum corner rather than on the face
                    ' itself.
                    planePoint = extents.MaxPoint
                    srf = topFce.Surface
                    Using srf
                        envelope = srf.GetEnvelope()
                        ' The normal is sampled at the middle of the surface's parameter envelope.
                        ' For example, a U range of [0,10] and a V range of [-2,4] give midParam
                        ' (5,1).
                        midU = envelope(0).LowerBound + envelope(0).Length / 2
                        midV = envelope(1).LowerBound + envelope(1).Length / 2
                        midParam = New Point2d(midU, midV)
                        pos = New PointOnSurface(srf, midParam)
                        Using pos
                            normal = pos.GetNormal(midParam)
                        End Using
                    End Using
                    ' The surface normal is flipped when the face runs against its surface, so the
                    ' result follows the face's orientation.
                    If Not topFce.IsOrientToSurface Then
                        normal = normal.Negate()
                    End If
                    ' A nearly upward normal is snapped to exact +Z. For example, (0.05, 0,
                    ' 0.9987) differs from 1 by 0.0013 in Z, so it is replaced.
                    If Math.Abs(normal.Z - 1) < 0.01 Then
                        normal = New Vector3d(0, 0, 1)
                    End If
                    TopFcePlane = New Plane(planePoint, normal)
                End Using
            End Using

            ' The level trackers are reset so the bottom pass starts from the extents again.
            fceInx = 0
            nextBelowTop = maxZ
            nextAboveBottom = minZ

            For Each fce In brp.Faces
                Using fce
                    Try
                        If Not IsNothing(bb) Then
                            bb.Dispose()
                        End If
                        bb = fce.BoundBlock
                        fceMaxZ = bb.GetMaximumPoint().Z
                        fceMinZ = bb.GetMinimumPoint().Z
                        If Math.Abs(fceMaxZ - fceMinZ) < 0.0099 * Units Then
                            fceMinZ = fceMaxZ
                        End If
                        isFlat = False
                        If Math.Abs(fceMaxZ - fceMinZ) < 0.001 * Units Then
                            isFlat = True
                            ' This mirrors the top pass: flat faces at the top level are excluded
                            ' from bottom candidacy.
                            If Math.Abs(fceMaxZ - maxZ) > 0.001 * Units Then
                                If Math.Abs(fceMaxZ - nextBelowTop) < 0.001 * Units Or fceMinZ < nextBelowTop Then
                                    nextBelowTop = fceMaxZ
                                End If
                            Else
                                isFlat = False
                            End If
                        End If
                        If isFlat Then
                            atBottom = False
                            ' For a flat face fceMaxZ equals fceMinZ, so comparing it with minZ
                            ' tests the face's single level.
                            If Math.Abs(minZ - fceMaxZ) < 0.01 * Units Then
                                atBottom = True
                            End If
                            If atBottom Then
                                If Math.Abs(extents.MinPoint.X - bb.GetMinimumPoint().X) > 0.001 * Units And Math.Abs(extents.MinPoint.Y - bb.GetMinimumPoint().Y) > 0.001 * Units And Math.Abs(extents.MaxPoint.X - bb.GetMaximumPoint().X) > 0.001 * Units And Math.Abs(extents.MaxPoint.Y - bb.GetMaximumPoint().Y) > 0.001 * Units And fce.GetArea(0.000001, _tolAchieved) > 1 And Not Rounded And Not globalfoundByAppearanceRec Then
                                    botLevelCount += 1
                                    If Math.Abs(fceMaxZ) < 0.001 * Units Then
                                        fceMaxZ = 0
                                    End If
                                    botLevels.Add(fceMaxZ)
                                End If
                            End If
                            If fceInx <> topFceIndex And Math.Abs(fce.GetArea(0.000001, _tolAchieved) - maxBotArea) > 0.001 * Units And fce.GetArea(0.000001, _tolAchieved) > maxBotArea Then
                                maxBotArea = fce.GetArea(0.000001, _tolAchieved)
                                maxBotPerimeter = -999999999.9
                                For Each faceLoop In fce.Loops
                                    Using faceLoop
                                        If Math.Abs(faceLoop.GetPerimeterLength() - maxBotPerimeter) > 0.01 * Units And faceLoop.GetPerimeterLength() > maxBotPerimeter Then
                                            maxBotPerimeter = faceLoop.GetPerimeterLength()
                                            botFceIndex = fceInx
                                            botFound = True
                                        End If
                                    End Using
                                Next
                            End If
                        End If
                    Catch ex As ACBR.Exception
                    End Try
                    fceInx += 1
                End Using
            Next

            If Not botFound Then
                Return False
            End If

            ' As with the top face, this lookup depends on the same enumeration order as the pass.
            botFce = brp.Faces.ElementAtOrDefault(botFceIndex)
            Using botFce
                BotPerimeter = botFce.GetPerimeterLength()
                BotArea = botFce.GetSurfaceArea(0.000001, _tolAchieved)
                faceLoop = botFce.Loops.ElementAtOrDefault(0)
                Using faceLoop
                    ' The bottom plane is anchored at the extents' minimum corner.
                    planePoint = extents.MinPoint
                    srf = botFce.Surface
                    Using srf
                        envelope = srf.GetEnvelope()
                        midU = envelope(0).LowerBound + envelope(0).Length / 2
                        midV = envelope(1).LowerBound + envelope(1).Length / 2
                        midParam = New Point2d(midU, midV)
                        pos = New PointOnSurface(srf, midParam)
                        Using pos
                            normal = pos.GetNormal(midParam)
                        End Using
                    End Using
                    If Not botFce.IsOrientToSurface Then
                        normal = normal.Negate()
                    End If
                    ' Only normals close to +Z are snapped, so a downward bottom normal stays
                    ' exactly as computed.
                    If Math.Abs(normal.Z - 1) < 0.01 Then
                        normal = New Vector3d(0, 0, 1)
                    End If
                    BotFcePlane = New Plane(planePoint, normal)
                End Using
            End Using

            ' The boss test runs only when more than one inset face was recorded at the top or
            ' bottom level.
            If topLevelCount > 1 Or botLevelCount > 1 Then
                Dim bossFound As Boolean = False
                Dim topZ As Double = TopFcePlane.PointOnPlane.Z
                Dim botZ As Double = BotFcePlane.PointOnPlane.Z
                Dim level As Double
                For Each level In topLevels
                    ' And binds tighter than Or, so a level counts when it is above topZ by more
                    ' than 0.001*Units, or below botZ by the same margin. For example, with Units
                    ' 1 and topZ 18, a level of 18.005 counts.
                    If level > topZ And Math.Abs(level - topZ) > 0.001 * Units Or level < botZ And Math.Abs(level - botZ) > 0.001 * Units Then
                        bossFound = True
                    End If
                Next
                For Each level In botLevels
                    If level > topZ And Math.Abs(level - topZ) > 0.001 * Units Or level < botZ And Math.Abs(level - botZ) > 0.001 * Units Then
                        bossFound = True
                    End If
                Next
                If bossFound Then
                    hasBoss = True
                End If
            End If

            ' This pass collects flat outlines from every face with a Z span under 0.01*Units,
            ' including the chosen top and bottom.
            fceInx = 0
            For Each fce In brp.Faces
                Using fce
                    Try
                        If Not IsNothing(bb) Then
                            bb.Dispose()
                        End If
                        bb = fce.BoundBlock
                        fceMaxZ = bb.GetMaximumPoint().Z
                        fceMinZ = bb.GetMinimumPoint().Z
                        If Math.Abs(fceMinZ - fceMaxZ) < 0.01 * Units Then
                            For Each faceLoop In fce.Loops
                                Using faceLoop
                                    ' Only exterior loops with at least three edges are converted.
                                    If faceLoop.LoopType = ACBR.LoopType.LoopExterior AndAlso faceLoop.Edges.Count() > 2 Then
                                        loopCurves = New Collection
                                        Try
                                            For Each edg In faceLoop.Edges
                                                Using edg
                                                    Using edgeCurve As Curve3d = edg.Curve
                                                        If Not IsNothing(edgeCurve) Then
                                                            ' Degenerate curves are dropped. Each kept curve is
                                                            ' cloned because the edge's own curve is disposed
                                                            ' when its Using block ends.
                                                            If Not edgeCurve.IsDegenerate(edgeCurve) Then
                                                                loopCurves.Add(edgeCurve.Clone())
                                                            End If
                                                        End If
                                                    End Using
                                                End Using
                                            Next
                                        Catch ex As ACBR.Exception
                                        End Try
                                        loopEntity = SupportFunctions.ConvertLoopToEntity(loopCurves, xyPlane, True)
                                        ' The clones are disposed once converted and the
                                        ' collection is cleared, so no curve outlives this loop.
                                        For Each loopCurve As Curve3d In loopCurves
                                            loopCurve.Dispose()
                                        Next
                                        loopCurves.Clear()
                                        ' The type-name check matches the Polyline class only.
                                        ' Outlines of 0.1 area or less are disposed instead of
                                        ' kept.
                                        If Not IsNothing(loopEntity) AndAlso loopEntity.GetType().Name.ToUpper() = "POLYLINE" Then
                                            If CType(loopEntity, Polyline).Area > 0.1 Then
                                                ' From here on, the entity is held by
                                                ' _CurrentFlatEntities.
                                                _CurrentFlatEntities.Add(loopEntity)
                                            Else
                                                loopEntity.Dispose()
                                            End If
                                        End If
                                    End If
                                End Using
                            Next
                        End If
                        fceInx += 1
                    Catch ex As ACBR.Exception
                    End Try
                End Using
            Next

            ' This disposes the last BoundBlock left from the final pass.
            If Not IsNothing(bb) Then
                bb.Dispose()
            End If
        Catch ex As System.Exception
            ' Any other exception is shown in a message box and the method returns False. Some
            ' ByRef outputs may already have been written by then.
            MsgBox("Exception. CabRec.GetTopBotFceIndices: " & ex.Message, MsgBoxStyle.Critical, "Solid-CIM 3D")
            Return False
        End Try
        Return True
    End Function

#End Region
End Class
