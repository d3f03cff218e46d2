' Normalizes machining features drawn on cabinet parts and prepares per-part layout data for a
' selected assembly. ExpandPartsParms measures the assembly solids in PSR in inch units, keeps
' half the largest box side and screen-pixel scales, and stores each part's vector and distance
' from the box centre. FeatureFixForZALRELIO rewrites a polyline or circle to face +Z with
' negative thickness and moves back-side features to BOTTOM layers, while IsFeatureOnBottom
' repeats its side tests without changing anything. ReverseFeatureSideUp moves a full-depth circle
' to the opposite face. The feature methods rely on the shared Trans and LT fields already being
' open.
Imports System.Math
Partial Public Class CabRec

#Region "Class fields and constants declarations"

#End Region


#Region "Class methods"
    ''' <summary>
    ''' Does its work only while _EXPANDED is False and sets it True, so repeat calls are no-ops
    ''' until the flag is cleared elsewhere. It makes two passes over PSR.Value: the first builds
    ''' the bounding box, the second needs that box's centre.
    ''' </summary>
    Private Sub ExpandPartsParms()
        Dim objID As Autodesk.AutoCAD.DatabaseServices.ObjectId
        Dim solid As Autodesk.AutoCAD.DatabaseServices.Solid3d
        Dim inx As Integer
        Dim value As Autodesk.AutoCAD.EditorInput.SelectedObject
        Dim massProps As Autodesk.AutoCAD.DatabaseServices.Solid3dMassProperties
        Dim extents As Autodesk.AutoCAD.DatabaseServices.Extents3d
        Dim pnt1 As Autodesk.AutoCAD.Geometry.Point3d
        Dim pnt2 As Autodesk.AutoCAD.Geometry.Point3d
        Dim cen As Autodesk.AutoCAD.Geometry.Point3d
        ' Sentinel bounds that the first real extent replaces; if no selected solid passes
        ' IsMemberOfAssembly they stay as they are.
        Dim xmin As Double = 999999999.0
        Dim ymin As Double = 999999999.0
        Dim zmin As Double = 999999999.0
        Dim xmax As Double = -999999999.0
        Dim ymax As Double = -999999999.0
        Dim zmax As Double = -999999999.0
        Dim multipliyer As Double
        Dim horzpix As Integer
        If _EXPANDED = False Then
            DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            ' The lock is held for the whole method and released only after the transaction is
            ' committed.
            Dim docLock As Autodesk.AutoCAD.ApplicationServices.DocumentLock = DWG.LockDocument(Autodesk.AutoCAD.ApplicationServices.DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
            DB = DWG.Database
            ED = DWG.Editor


            ' All lengths are divided by this factor, so metric drawings are measured in inches:
            ' 254 mm becomes 10.
            multipliyer = 1
            Dim system_val As Integer
            system_val = Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("MEASUREMENT")
            If system_val = MeasureSetting.Imperial Then
                multipliyer = 1
            ElseIf system_val = MeasureSetting.Metric Then
                multipliyer = 25.4
            End If

            pnt1 = New Autodesk.AutoCAD.Geometry.Point3d(0, 0, 0)
            ' One inch expressed in drawing units, later projected to the screen to measure how
            ' many pixels an inch spans.
            pnt2 = New Autodesk.AutoCAD.Geometry.Point3d(1 * multipliyer, 0, 0)

            ' Trans is a shared field; this method both starts it and disposes it.
            Trans = DB.TransactionManager.StartTransaction
            BT = DB.BlockTableId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
            BTR = BT(Autodesk.AutoCAD.DatabaseServices.BlockTableRecord.ModelSpace).GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)

            ' Each selected object is assigned to a Solid3d, so any non-solid in the selection
            ' makes the conversion throw.
            For inx = 1 To PSR.Value.Count
                value = PSR.Value(inx - 1)
                objID = value.ObjectId
                solid = Trans.GetObject(objID, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)

                If IsMemberOfAssembly(solid) Then
                    massProps = solid.MassProperties
                    extents = solid.GeometricExtents
                    If extents.MinPoint.X / multipliyer < xmin Then xmin = extents.MinPoint.X / multipliyer
                    If extents.MinPoint.Y / multipliyer < ymin Then ymin = extents.MinPoint.Y / multipliyer
                    If extents.MinPoint.Z / multipliyer < zmin Then zmin = extents.MinPoint.Z / multipliyer

                    If extents.MaxPoint.X / multipliyer > xmax Then xmax = extents.MaxPoint.X / multipliyer
                    If extents.MaxPoint.Y / multipliyer > ymax Then ymax = extents.MaxPoint.Y / multipliyer
                    If extents.MaxPoint.Z / multipliyer > zmax Then zmax = extents.MaxPoint.Z / multipliyer
                End If
                solid.Dispose()
            Next

            Dim minPnt As Autodesk.AutoCAD.Geometry.Point3d = New Autodesk.AutoCAD.Geometry.Point3d(xmin, ymin, zmin)
            Dim maxPnt As Autodesk.AutoCAD.Geometry.Point3d = New Autodesk.AutoCAD.Geometry.Point3d(xmax, ymax, zmax)
            ' Centre of the bounding box, in inch units, used as the origin for every part's
            ' vector.
            cen = New Autodesk.AutoCAD.Geometry.Point3d(xmin + (xmax - xmin) / 2, ymin + (ymax - ymin) / 2, zmin + (zmax - zmin) / 2)

            ' Half of the largest box side: a box of 10 x 4 x 2 inches gives 5.
            _DRAGMAXDIST = 0
            If Abs(maxPnt.X - minPnt.X) > _DRAGMAXDIST Then _DRAGMAXDIST = Abs(maxPnt.X - minPnt.X)
            If Abs(maxPnt.Y - minPnt.Y) > _DRAGMAXDIST Then _DRAGMAXDIST = Abs(maxPnt.Y - minPnt.Y)
            If Abs(maxPnt.Z - minPnt.Z) > _DRAGMAXDIST Then _DRAGMAXDIST = Abs(maxPnt.Z - minPnt.Z)
            _DRAGMAXDIST /= 2

            Dim viewportNum As Integer = Autodesk.AutoCAD.Internal.ViewUtil.GetCurrentViewportNumber()
            ' Screen positions of the two points one inch apart; their X difference becomes
            ' _PIXELUNIT.
            Dim screenPt1 As Object = ED.PointToScreen(pnt1, viewportNum)
            Dim screenPt2 As Object = ED.PointToScreen(pnt2, viewportNum)

            ' From major version 19 the returned point is treated as System.Windows.Point with
            ' Double coordinates, hence CInt; older versions get System.Drawing.Point.
            If Autodesk.AutoCAD.ApplicationServices.Core.Application.Version.Major >= 19 Then
                Dim sPt1 As System.Windows.Point = screenPt1
                Dim sPt2 As System.Windows.Point = screenPt2
                _PIXELUNIT = CInt(Abs(sPt2.X - sPt1.X))
            Else
                Dim sPt1 As System.Drawing.Point = screenPt1
                Dim sPt2 As System.Drawing.Point = screenPt2
                _PIXELUNIT = Abs(sPt2.X - sPt1.X)
            End If


            ' SCREENSIZE comes back as text like "(1600,900)"; the brackets are stripped and the
            ' first value, the width in pixels, is kept.
            horzpix = CInt(Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("SCREENSIZE").ToString.TrimStart("(").TrimEnd(")").Split(",")(0))
            ' Screen width per half-extent: 1600 / 5 = 320.
            horzpix = CInt(horzpix / _DRAGMAXDIST)

            ' Example: a metric drawing with 40 pixels per 25.4 units and horzpix 320 gives 40 *
            ' (320 / 25.4), about 503.9.
            XPIXELSPERUNIT = _PIXELUNIT * (horzpix / multipliyer)

            ' Set before the second pass, so an exception there still leaves the method marked as
            ' done.
            _EXPANDED = True

            Dim cnt = 0

            ' Recreated on each run; Collection is 1-based, so item n of both collections belongs
            ' to the n-th assembly member.
            _PartsVecCol = New Collection
            _PartsDistCol = New Collection

            For inx = 1 To PSR.Value.Count
                value = PSR.Value(inx - 1)
                objID = value.ObjectId
                solid = Trans.GetObject(objID, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)

                If IsMemberOfAssembly(solid) Then
                    cnt += 1
                    massProps = solid.MassProperties
                    Dim centroid As Autodesk.AutoCAD.Geometry.Point3d = massProps.Centroid

                    ' Scaled like the bounding box so the vector and distance from cen share inch
                    ' units.
                    centroid = New Autodesk.AutoCAD.Geometry.Point3d(centroid.X / multipliyer, centroid.Y / multipliyer, centroid.Z / multipliyer)
                    Dim dist As Double = cen.DistanceTo(centroid)
                    Dim vec = cen.GetVectorTo(centroid)
                    _PartsVecCol.Add(vec)
                    _PartsDistCol.Add(dist)
                    ' Grown by one per member so _PartsDispCol(cnt) lines up with collection item
                    ' cnt; index 0 is never filled.
                    ReDim Preserve _PartsDispCol(cnt)
                    _PartsDispCol(cnt) = 0
                End If
                solid.Dispose()
            Next
            Trans.Commit()
            Trans.Dispose()
            docLock.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Brings a feature polyline or circle to the form normal +Z, elevation or centre Z 0, negative
    ''' thickness, and moves back-face features to BOTTOM layers. ent is ByRef and returns the same,
    ''' now modified, object.
    ''' </summary>
    Private Sub FeatureFixForZALRELIO(ByRef ent As Autodesk.AutoCAD.DatabaseServices.Entity, thickness As Double)
        Dim pline As Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim cir As Autodesk.AutoCAD.DatabaseServices.Circle

        Dim pnt2d As Autodesk.AutoCAD.Geometry.Point2d
        Dim pnt As Autodesk.AutoCAD.Geometry.Point3d
        Dim bulge As Double
        Dim inx As Integer

        Dim pntCol As New Collection
        Dim bulgeCol As New Collection
        Dim isBack As Boolean

        Dim layerName As String = ""
        Dim layer As Autodesk.AutoCAD.DatabaseServices.LayerTableRecord
        Dim entLayer As String
        Dim ind As Integer

        If ent.GetType.Name.ToUpper = "POLYLINE" Then
            pline = ent
            ' Colour 7 entities are left untouched, and a normal with Z near 0 (a plane standing
            ' on edge) is not handled.
            If pline.ColorIndex <> 7 Then
                If Not (Abs(pline.Normal.Z - 0.0) < 0.001) Then
                    ' Already in the target form (normal up, elevation 0, negative thickness), so
                    ' running the method twice changes nothing.
                    If pline.Normal.Z > 0.0 And Abs(pline.Elevation - 0.0) < 0.001 And pline.Thickness < 0.0 Then GoTo skipThis
                    ' Skips a raised, downward-extruded profile whose elevation plus depth stays
                    ' short of the part thickness by more than 0.01.
                    If pline.Normal.Z > 0.0 And Abs(pline.Elevation) - 0.0 > 0.01 And pline.Thickness < 0.0 And Abs(pline.Elevation) + Abs(pline.Thickness) < thickness And Abs(Abs(pline.Elevation) + Abs(pline.Thickness) - thickness) > 0.01 Then GoTo skipThis

                    isBack = False

                    ' A feature counts as back-side if it is colour 8, or lies on the far side of
                    ' the plane from its normal with a depth short of the part thickness, or sits
                    ' on a BEVEL layer there.
                    If pline.ColorIndex = 8 Then isBack = True
                    If (pline.Normal.Z > 0.0 And pline.Elevation < 0.0 And Abs(Abs(pline.Thickness) - thickness) > 0.01 And Abs(pline.Thickness) < thickness) Or
                    (pline.Normal.Z > 0.0 And pline.Elevation < 0.0 And pline.Layer.ToUpper.StartsWith("BEVEL")) Then isBack = True
                    If (pline.Normal.Z < 0.0 And pline.Elevation > 0.0 And Abs(Abs(pline.Thickness) - thickness) > 0.01 And Abs(pline.Thickness) < thickness) Or
                    (pline.Normal.Z < 0.0 And pline.Elevation > 0.0 And pline.Layer.ToUpper.StartsWith("BEVEL")) Then isBack = True

                    ' Normalization is skipped entirely when ForceBacksideToBottom is set, and the
                    ' side tests above then see the entity unchanged.
                    If Not Settings.ForceBacksideToBottom Then
                        If pline.Normal.Z < 0.0 Then
                            ' Vertices and bulges are copied first because changing Normal
                            ' reinterprets the stored 2D coordinates.
                            For inx = 0 To pline.NumberOfVertices - 1
                                pnt = pline.GetPoint3dAt(inx)
                                pntCol.Add(pnt)
                                bulge = pline.GetBulgeAt(inx)
                                bulgeCol.Add(bulge)

                            Next

                            pline.Normal = New Autodesk.AutoCAD.Geometry.Vector3d(0.0, 0.0, 1.0)

                            ' With normal +Z the OCS matches WCS, so reusing the world X and Y
                            ' keeps each vertex where it was.
                            For inx = 0 To pline.NumberOfVertices - 1
                                pnt = pntCol(inx + 1)
                                pnt2d = New Autodesk.AutoCAD.Geometry.Point2d(pnt.X, pnt.Y)
                                pline.SetPointAt(inx, pnt2d)
                                ' Bulge sign is measured around the normal, so reversing the
                                ' normal requires negating it to keep each arc curving the same
                                ' way.
                                pline.SetBulgeAt(inx, -bulgeCol(inx + 1))
                            Next
                        End If

                        pline.Thickness = -Abs(pline.Thickness)
                        pline.Elevation = 0.0
                    End If

                    ' A back-side feature cut through the full thickness becomes colour 7, and a
                    ' PKT-prefixed layer loses its first three characters, the new layer being
                    ' created if missing.
                    If isBack = True And Abs(Abs(pline.Thickness) - thickness) < 0.001 Then
                        pline.ColorIndex = 7
                        If pline.Layer.ToUpper.StartsWith("PKT") Then
                            layerName = pline.Layer.Substring(3)
                            If LT.Has(layerName) = False Then
                                layer = New Autodesk.AutoCAD.DatabaseServices.LayerTableRecord
                                layer.Name = layerName
                                LT.Add(layer)
                                Trans.AddNewlyCreatedDBObject(layer, True)
                            End If
                            pline.Layer = layerName
                        End If
                    End If

                    ' Other back-side features, and full-depth BEVEL or MITER ones, go to a layer
                    ' with BOTTOM inserted before the first underscore: POCKET_10 becomes
                    ' POCKETBOTTOM_10. The layer name must contain an underscore, or Substring
                    ' throws.
                    If (isBack = True And Abs(Abs(pline.Thickness) - thickness) > 0.001) Or
                   (isBack = True And (pline.Layer.ToUpper.StartsWith("BEVEL") Or pline.Layer.ToUpper.StartsWith("MITER")) And Abs(Abs(pline.Thickness) - thickness) < 0.001 * Units) Then
                        entLayer = pline.Layer

                        ind = entLayer.IndexOf("_")
                        layerName = entLayer.Substring(0, ind) & "BOTTOM" & entLayer.Substring(ind)

                        ' LT must be open for write in Trans for Add and AddNewlyCreatedDBObject
                        ' to work.
                        If LT.Has(layerName) = False Then
                            layer = New Autodesk.AutoCAD.DatabaseServices.LayerTableRecord
                            layer.Name = layerName
                            LT.Add(layer)
                            Trans.AddNewlyCreatedDBObject(layer, True)
                        End If
                        ent.Layer = layerName
                    End If

                    ent = pline

skipThis:
                End If
            End If
        ElseIf ent.GetType.Name.ToUpper = "CIRCLE" Then
            cir = ent
            If cir.ColorIndex <> 7 Then
                If Not (Abs(cir.Normal.Z - 0.0) < 0.001) Then
                    ' Circle already in the target form; jumping to nextEnt simply ends the
                    ' method.
                    If cir.Normal.Z > 0.0 And Abs(cir.Center.Z - 0.0) < 0.001 And cir.Thickness < 0.0 Then GoTo nextEnt

                    isBack = False
                    If cir.ColorIndex = 8 Then isBack = True
                    ' A circle raised off Z 0 with normal up counts as back-side when its depth
                    ' differs from the part thickness but centre height plus depth equals it.
                    If Abs(cir.Center.Z - 0.0) > 0.001 And Abs(Abs(cir.Thickness) - thickness) > 0.001 And
                    (cir.Normal.Z > 0.0 And Abs(Abs(cir.Center.Z) + Abs(cir.Thickness) - thickness) < 0.001) Then isBack = True

                    If Not Settings.ForceBacksideToBottom Then
                        ' Circles need no bulge handling; the centre keeps its X and Y and drops
                        ' to Z 0.
                        cir.Normal = New Autodesk.AutoCAD.Geometry.Vector3d(0.0, 0.0, 1.0)
                        cir.Center = New Autodesk.AutoCAD.Geometry.Point3d(cir.Center.X, cir.Center.Y, 0.0)
                        cir.Thickness = -Abs(cir.Thickness)
                    End If

                    If isBack Then
                        entLayer = cir.Layer

                        ind = entLayer.IndexOf("_")
                        layerName = entLayer.Substring(0, ind) & "BOTTOM" & entLayer.Substring(ind)

                        If LT.Has(layerName) = False Then
                            layer = New Autodesk.AutoCAD.DatabaseServices.LayerTableRecord
                            layer.Name = layerName
                            LT.Add(layer)
                            Trans.AddNewlyCreatedDBObject(layer, True)
                        End If
                        ent.Layer = layerName
                    End If

                    ent = cir
                End If
            End If
        End If

nextEnt:

    End Sub
    ''' <summary>
    ''' Read-only side test; the polyline conditions must stay in step with FeatureFixForZALRELIO. A
    ''' Solid3d always counts as bottom.
    ''' </summary>
    Private Function IsFeatureOnBottom(ent As Autodesk.AutoCAD.DatabaseServices.Entity, thickness As Double) As Boolean
        Dim pline As Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim cir As Autodesk.AutoCAD.DatabaseServices.Circle

        ' Once FeatureFixForZALRELIO has normalized an entity, the early exits below return False
        ' even for colour 8, so this test reads correctly only before that step.
        IsFeatureOnBottom = False
        If ent.GetType.Name.ToUpper = "SOLID3D" Then IsFeatureOnBottom = True

        If ent.GetType.Name.ToUpper = "POLYLINE" Then
            pline = ent
            If pline.ColorIndex = 7 Then Exit Function
            If Abs(pline.Normal.Z - 0.0) < 0.001 Then Exit Function
            If pline.Normal.Z > 0.0 And Abs(pline.Elevation - 0.0) < 0.001 And pline.Thickness < 0.0 Then Exit Function
            If pline.Normal.Z > 0.0 And Abs(pline.Elevation) - 0.0 > 0.01 And pline.Thickness < 0.0 And Abs(pline.Elevation) + Abs(pline.Thickness) < thickness And Abs(Abs(pline.Elevation) + Abs(pline.Thickness) - thickness) > 0.01 Then Exit Function

            IsFeatureOnBottom = False
            If pline.ColorIndex = 8 Then IsFeatureOnBottom = True
            If (pline.Normal.Z > 0.0 And pline.Elevation < 0.0 And Abs(Abs(pline.Thickness) - thickness) > 0.01 And Abs(pline.Thickness) < thickness) Or
                (pline.Normal.Z > 0.0 And pline.Elevation < 0.0 And pline.Layer.ToUpper.StartsWith("BEVEL")) Then IsFeatureOnBottom = True
            If (pline.Normal.Z < 0.0 And pline.Elevation > 0.0 And Abs(Abs(pline.Thickness) - thickness) > 0.01 And Abs(pline.Thickness) < thickness) Or
                (pline.Normal.Z < 0.0 And pline.Elevation > 0.0 And pline.Layer.ToUpper.StartsWith("BEVEL")) Then IsFeatureOnBottom = True

        ElseIf ent.GetType.Name.ToUpper = "CIRCLE" Then
            cir = ent
            If cir.ColorIndex = 7 Then Exit Function
            If Abs(cir.Normal.Z - 0.0) < 0.001 Then Exit Function
            If cir.Normal.Z > 0.0 And Abs(cir.Center.Z - 0.0) < 0.001 And cir.Thickness < 0.0 Then Exit Function

            IsFeatureOnBottom = False
            If cir.ColorIndex = 8 Then IsFeatureOnBottom = True
            ' This circle test is broader than the one in FeatureFixForZALRELIO: any raised circle
            ' whose depth is not the part thickness counts, whatever the normal's direction.
            If Abs(cir.Center.Z - 0.0) > 0.001 And Abs(Abs(cir.Thickness) - thickness) > 0.001 Then IsFeatureOnBottom = True
        End If

    End Function
    ''' <summary>
    ''' Acts only on circles whose normal is within 0.01 of plus or minus Z; every other entity is
    ''' returned unchanged. Colour 7 and 8 are swapped for such circles, and only full-depth ones
    ''' are also moved.
    ''' </summary>
    Private Function ReverseFeatureSideUp(ent As Autodesk.AutoCAD.DatabaseServices.Entity, partthick As Double) As Autodesk.AutoCAD.DatabaseServices.Entity
        Dim cir As Autodesk.AutoCAD.DatabaseServices.Circle = Nothing
        Dim pnt As Autodesk.AutoCAD.Geometry.Point3d
        Dim vec As Autodesk.AutoCAD.Geometry.Vector3d
        Dim trns As Autodesk.AutoCAD.Geometry.Matrix3d
        Dim rev As Boolean = False
        ' Reopened for write in the shared Trans, so the caller's transaction must be active.
        ent = Trans.GetObject(ent.ObjectId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)

        Dim thickness As Double

        Select Case ent.GetType.Name.ToUpper
            Case "CIRCLE"
                cir = ent
                thickness = Abs(cir.Thickness)

                If Abs(Abs(cir.Normal.Z) - 1.0) > 0.01 Then Return ent
            Case Else
                Return ent
        End Select

        ' Full depth means the circle's absolute thickness equals the part thickness within
        ' 0.0001.
        If Abs(partthick - thickness) < 0.0001 Then
            rev = True
        End If


        If ent.ColorIndex = 7 Then
            ent.ColorIndex = 8
        ElseIf ent.ColorIndex = 8 Then
            ent.ColorIndex = 7
        End If

        If rev Then
            Select Case ent.GetType.Name.ToUpper
                Case "CIRCLE"
                    cir = ent
                    thickness = cir.Thickness
                    vec = cir.Normal
                    pnt = cir.Center

                    cir = Trans.GetObject(cir.Id, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                    ' Scaling the normal by the signed thickness gives the far-face offset: normal
                    ' (0,0,1), thickness -18 and centre Z 0 move the centre to Z -18, and the
                    ' flipped normal makes the same -18 extrusion rise back to Z 0.
                    trns = Autodesk.AutoCAD.Geometry.Matrix3d.Scaling(thickness, New Autodesk.AutoCAD.Geometry.Point3d(0.0, 0.0, 0.0))
                    trns = Autodesk.AutoCAD.Geometry.Matrix3d.Displacement(vec.TransformBy(trns))
                    pnt = pnt.TransformBy(trns)

                    cir.Center = pnt
                    cir.Normal = -cir.Normal
            End Select
        End If

        Return ent
    End Function
#End Region

End Class
