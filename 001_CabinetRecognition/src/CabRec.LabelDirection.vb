' Finds a horizontal label face on a panel solid and turns its outline into a polyline on the
' LABEL_DIRECTION layer. CreateLabelDirection scans the solid's B-rep faces for a single-loop
' horizontal face at the top or bottom elevation whose edges are all straight and match the
' expected count, then passes that loop to BuildLabelDirection. BuildLabelDirection flattens the
' loop into a polyline, orients it and picks its start corner from the longest straight segment.
' It then commits the polyline through the shared transaction, layer table and block table record,
' transforms it by mat and adds it to Features, so each call adds at most one polyline.
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Partial Public Class CabRec

#Region "Variables"
#End Region


#Region "     F2: Label Direction"


    ''' <summary>
    ''' BadN doubles as a stop flag: once set, the face loop exits, whether a polyline was built or
    ''' the candidate was rejected.
    ''' </summary>
    Private Sub CreateLabelDirection(ByRef Features As Collection,
                                     solt As Solid3d, topZ As Double, botZ As Double, ByVal mat As Matrix3d)
        'Features= Horizontal Features

        Dim BadN As Boolean = False

        ' The Brep wraps solt and is disposed by the Using block, along with each face and loop
        ' taken from it.
        Dim solidBrep As New Brep(solt)

        Using solidBrep
            ' Only solids with exactly nine faces are examined; any other count adds nothing to
            ' Features.
            If solidBrep.Faces.Count = 9 Then
                For Each face As Autodesk.AutoCAD.BoundaryRepresentation.Face In solidBrep.Faces
                    Using face
                        Try
                            ' A face counts as horizontal when its bounding box spans less than
                            ' 0.001 * Units in Z.
                            With face.BoundBlock
                                Dim pmin As Point3d = .GetMinimumPoint
                                Dim pmax As Point3d = .GetMaximumPoint

                                If Math.Abs(pmax.Z - pmin.Z) < 0.001 * Units Then 'horizontal

                                    ' A horizontal face with holes (more than one loop) ends the
                                    ' whole search, not just this face.
                                    If face.Loops.Count = 1 Then
                                        Dim lp As BoundaryLoop = face.Loops(0)
                                        Using lp
                                            Dim pt As Point3d, mxpt As Point3d
                                            GetMinMaxOfLoop(lp, pt, mxpt)

                                            ' Accepts the face only when its loop's highest
                                            ' point lies at the panel's top or bottom elevation.
                                            If Math.Abs(topZ - mxpt.Z) < 0.001 * Units _
                                            Or Math.Abs(botZ - mxpt.Z) < 0.001 * Units Then 'Label Direction face is at the top

                                                ' A face at the right elevation but with the wrong
                                                ' edge count also stops the search, so only the
                                                ' first such face is ever tried.
                                                If lp.Edges.Count = _LabelAppearance.SymElementCnt Then

                                                    'Check if face is not an n-gon!
                                                    For Each e As Edge In lp.Edges
                                                        ' Any curved edge marks the face as rejected, but
                                                        ' the remaining edges are still visited before the
                                                        ' check below.
                                                        Using HE As ExternalCurve3d = e.Curve
                                                            If Not HE.IsLine And Not HE.IsLineSegment Then BadN = True
                                                        End Using
                                                    Next

                                                    If Not BadN Then
                                                        Dim lpNormal As New Vector3d(0.0, 0.0, 1.0)
                                                        BuildLabelDirection(lp, Features, mat, lpNormal, mxpt)
                                                        ' Setting BadN here stops the scan after the first
                                                        ' successful build.
                                                        BadN = True
                                                    End If
                                                Else
                                                    BadN = True
                                                End If
                                            End If  'On ElevZ

                                        End Using
                                    Else    'lp.Count <> 1
                                        BadN = True
                                    End If

                                End If
                            End With
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        End Try
                        ' Brep exceptions on a face are swallowed above, so an unreadable face is
                        ' skipped unless BadN was already set.
                        If BadN Then Exit For
                    End Using
                Next
            End If
        End Using
    End Sub


    Private Sub BuildLabelDirection(ByRef lp As BoundaryLoop,
                                    ByRef Features As Collection, ByVal mat As Matrix3d, ByVal normal As Vector3d, mxpt As Point3d)
        'Features= Horizontal Features

        Dim Loops As New Collection
        Dim pBCurve As Polyline = Nothing, vBCurve As Polyline = Nothing
        Dim OorientedSolidBrep As Entity

        ' A Brep exception here leaves Loops holding only the edges read so far.
        Try
            For Each e As Edge In lp.Edges
                Using e
                    Using EE As Curve3d = e.Curve
                        If Not IsNothing(EE) Then
                            Dim CL As Curve3d = EE
                            If Not CL.IsDegenerate(EE) Then
                                ' Edges are cloned because the originals are disposed by the Using
                                ' blocks; the clones are disposed after conversion.
                                Loops.Add(EE.Clone, Nothing, Nothing, Nothing)
                            End If
                        End If
                    End Using
                End Using
            Next
        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
        End Try

        Dim MaxZ As Double = mxpt.Z

        ' An elevation within 0.15 * Units of zero is snapped to exactly 0 for the projection
        ' plane.
        If Math.Abs(mxpt.Z) < 0.15 * Units Then MaxZ = 0.0

        Dim pln As New Autodesk.AutoCAD.Geometry.Plane(New Point3d(0.0, 0.0, MaxZ), normal)

        ' The curves are turned into one entity on the plane and then cast to Polyline, so the
        ' conversion must yield a polyline.
        OorientedSolidBrep = ConvertLoopToEntity(Loops, pln, False)

        For Each EE In Loops
            EE.Dispose()
        Next
        Loops.Clear()

        pBCurve = CType(OorientedSolidBrep, Polyline)

        Dim Points As New Point3dCollection
        Dim bulges As New DoubleCollection

        Dim i As Integer

        For i = 0 To pBCurve.NumberOfVertices - 1
            Dim pt As Point3d = pBCurve.GetPoint3dAt(i)

            Points.Add(New Point3d(pt.X, pt.Y, pt.Z))
            bulges.Add(pBCurve.GetBulgeAt(i))
        Next

        ' For a closed polyline the first point is repeated with a zero bulge, so the direction
        ' test sees the closing segment.
        If pBCurve.Closed Then
            Dim pt As Point3d = pBCurve.GetPoint3dAt(0)
            Points.Add(New Point3d(pt.X, pt.Y, pt.Z))
            bulges.Add(0)
        End If

        vBCurve = New Polyline
        vBCurve.SetDatabaseDefaults()
        vBCurve.Elevation = pBCurve.Elevation
        vBCurve.Normal = pBCurve.Normal
        vBCurve.Closed = pBCurve.Closed

        For i = 0 To Points.Count - 1
            Dim pt As Point3d = Points.Item(i)

            vBCurve.AddVertexAt(i, New Point2d(pt.X, pt.Y),
                                 0, 0, 0)
        Next

        ' A negative result from PlineDirection reverses the polyline, giving every outline the
        ' same winding.
        Dim dir As Double = PlineDirection(Points, bulges)
        If dir < 0.0 Then pBCurve.ReverseCurve()

        vBCurve.Dispose()


        'Find longest vector
        Dim DmaxLg As Double = -9999999.9#
        ' An index of -1 means no straight segment was found, and nothing is created or added.
        Dim dmaxLgNum As Integer = -1

        For i = 0 To pBCurve.NumberOfVertices - 1
            ' Only straight segments (bulge 0) compete; with equal lengths the earliest index wins
            ' because the test is strictly greater.
            If Math.Abs(pBCurve.GetBulgeAt(i)) = 0.0 Then
                Dim dLg As Double

                dLg = pBCurve.GetLineSegment2dAt(i).Length
                If dLg > DmaxLg Then
                    dmaxLgNum = i
                    DmaxLg = dLg
                End If
            End If
        Next

        'dmaxLgNum-1 - previous vector number
        If dmaxLgNum >= 0 Then
            ' This segment is read before any reversal, so StartPoint and EndPoint below refer to
            ' its original direction.
            Dim line As LineSegment3d = pBCurve.GetLineSegmentAt(dmaxLgNum)
            Dim lineS2 As LineSegment2d, pt As Point3d

            'Check the previous/next lines start or end
            Dim dmaxLgNumPrev As Integer = dmaxLgNum - 1
            ' Neighbour indices wrap around, so segment 0's predecessor is the last vertex's
            ' segment.
            If dmaxLgNumPrev < 0 Then dmaxLgNumPrev = pBCurve.NumberOfVertices - 1
            lineS2 = pBCurve.GetLineSegment2dAt(dmaxLgNumPrev)
            Dim dmaxLgNumNext As Integer = dmaxLgNum + 1
            If dmaxLgNumNext > pBCurve.NumberOfVertices - 1 Then dmaxLgNumNext = 0

            Dim lineSNext = pBCurve.GetLineSegment2dAt(dmaxLgNumNext)
            ' pt becomes the corner between the longest segment and its longer neighbour, with
            ' ties going to the previous one. Example: lengths 10, 4, 10, 4 pick segment 0; both
            ' neighbours are 4, so the curve is reversed and pt is segment 0's original start.
            If lineSNext.Length > lineS2.Length Then
                pt = line.EndPoint
            Else
                pBCurve.ReverseCurve()
                pt = line.StartPoint
            End If

            ' pt is passed as the new start point of the oriented polyline.
            NewStartPoint(pBCurve, pt)

            Dim DimLayerName = "LABEL_DIRECTION"

            ' The layer is created on first use inside the current transaction and reused
            ' afterwards.
            If Not LT.Has(DimLayerName) Then

                Dim ltr = New LayerTableRecord With {
                    .Name = DimLayerName
                }

                LT.Add(ltr)

                Trans.AddNewlyCreatedDBObject(ltr, True)
            End If

            pBCurve.Layer = DimLayerName
            pBCurve.Thickness = 0
            ' The polyline is appended and registered with the transaction before it is
            ' transformed, so mat maps the finished local outline into place.
            BTR.AppendEntity(pBCurve)
            Trans.AddNewlyCreatedDBObject(pBCurve, True)

            pBCurve = Trans.GetObject(pBCurve.ObjectId, OpenMode.ForWrite)
            pBCurve.TransformBy(mat)

            ' Features receives the database-resident, transformed polyline.
            Features.Add(pBCurve, Nothing, Nothing, Nothing)

        End If
    End Sub

#End Region

End Class
