' Module routines for recognizing cabinet solids and features. DefineFourAxis walks a solid's
' boundary faces and picks one side face, or a sloped face along the current profile. It then
' rotates the solid so that face points up, and returns the new extents, sizes, top and bottom Z
' and a combined matrix. OrderSolids and OrderFeatures reorder collections of IDs or reporting
' records. IsPolylineALine and IsPointInside are polyline geometry tests, and EnableSecondShifts
' turns a settings code list into Settings flags. DefineFourAxis and OrderSolids both read the
' module-level _CurrentProfileEnt, so it must be set before either is called.
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices.Filters
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime

Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Acad = Autodesk.AutoCAD
Imports System.Diagnostics
Imports Autodesk.AutoCAD.Windows
Imports System.Text.RegularExpressions.Regex
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Internal
Imports System.Math
Imports System.Reflection
Imports Autodesk
Imports Autodesk.AutoCAD

Partial Module SupportFunctions

    ''' <summary>
    ''' Parameters prefixed "o" carry the solid's current extents, sizes and matrix. The ByRef
    ''' outputs from extents through minpt, plus mat, are written only when a face is chosen.
    ''' CutPlaneLayerName is always reset and gets the side name; it stays empty if no face
    ''' qualifies. The Flipped, IsGroove and ptmat parameters are not read here.
    ''' </summary>
    Public Sub DefineFourAxis(ByRef solt As Autodesk.AutoCAD.DatabaseServices.Solid3d, _
                         ByVal oextents As Autodesk.AutoCAD.DatabaseServices.Extents3d, _
                         ByVal olength As System.Double, _
                         ByVal owidth As System.Double, _
                         ByVal oheight As System.Double, _
                         ByVal otopZ As System.Double, _
                         ByVal obotZ As System.Double, _
                         ByVal othickness As System.Double, _
                         ByVal omat As Autodesk.AutoCAD.Geometry.Matrix3d, _
                         ByRef extents As Autodesk.AutoCAD.DatabaseServices.Extents3d, _
                         ByRef length As System.Double, _
                         ByRef width As System.Double, _
                         ByRef height As System.Double, _
                         ByRef topZ As System.Double, _
                         ByRef botZ As System.Double, _
                         ByRef thickness As System.Double, _
                         ByRef mat As Autodesk.AutoCAD.Geometry.Matrix3d, _
                         ByRef maxpt As Autodesk.AutoCAD.Geometry.Point3d, _
                         ByRef minpt As Autodesk.AutoCAD.Geometry.Point3d, _
                         ByRef CutPlaneLayerName As String, _
                         ByVal Flipped As Boolean, Optional ByRef IsGroove As Boolean = False, Optional ByRef ptmat As Autodesk.AutoCAD.Geometry.Matrix3d = Nothing)

        Dim msolbbx As Autodesk.AutoCAD.Geometry.BoundBlock3d = Nothing

        Dim minFacePt As Geometry.Point3d
        Dim maxFacePt As Geometry.Point3d

        Dim tmat As Autodesk.AutoCAD.Geometry.Matrix3d

        Dim right As Boolean = False
        Dim left As Boolean = False
        Dim back As Boolean = False
        Dim front As Boolean = False
        Dim YesAngle As Boolean = False
        Dim CutFaceFound As Boolean = False

        ' Start far below any real area so the first qualifying side face always wins. The value
        ' is shared by all four side tests, so the largest side face of any direction is kept.
        Dim pslargest As Double = -999999999
        Dim plline As Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim midptd2d As Autodesk.AutoCAD.Geometry.Point2d
        Dim midpt As Autodesk.AutoCAD.Geometry.Point3d
        Dim closestptd2d As Autodesk.AutoCAD.Geometry.Point2d
        Dim TopPLineElev As Double
        Dim closestpt As Autodesk.AutoCAD.Geometry.Point3d
        Dim firstDeriv As Autodesk.AutoCAD.Geometry.Vector3d
        Dim rorientvec As Autodesk.AutoCAD.Geometry.Vector3d
        Dim sideAngle As Double

        Try
            Dim brp As Autodesk.AutoCAD.BoundaryRepresentation.Brep = _
              New Autodesk.AutoCAD.BoundaryRepresentation.Brep(solt)


            Using brp

                Dim CutFaceRight As Autodesk.AutoCAD.BoundaryRepresentation.Face
                Dim profileArea As Double

                For Each CutFaceRight In brp.Faces()

                    Try

                        ' Each face is disposed as soon as it is measured. A
                        ' boundary-representation error on one face skips only that face.
                        Using CutFaceRight

                            msolbbx = CutFaceRight.BoundBlock
                            minFacePt = msolbbx.GetMinimumPoint
                            maxFacePt = msolbbx.GetMaximumPoint
                            profileArea = CutFaceRight.GetArea(0.000001, _tolAchieved)


                            ' This test reads the minpt and maxpt arguments as passed in, not this
                            ' face's bounds. Only when that box lies strictly inside the original
                            ' extents in X and Y, by more than 0.001*Units on every side, is the
                            ' face tried as a sloped cut along the profile. Otherwise it is tried
                            ' as one of the four axis-aligned sides.
                            If minpt.X > oextents.MinPoint.X _
                               And Math.Abs(minpt.X - oextents.MinPoint.X) > 0.001 * Units _
                               And maxpt.X < oextents.MaxPoint.X _
                               And Math.Abs(maxpt.X - oextents.MaxPoint.X) > 0.001 * Units _
                               And minpt.Y > oextents.MinPoint.Y _
                               And Math.Abs(minpt.Y - oextents.MinPoint.Y) > 0.001 * Units _
                               And maxpt.Y < oextents.MaxPoint.Y _
                               And Math.Abs(maxpt.Y - oextents.MaxPoint.Y) > 0.001 * Units Then

                                ' The face must sit strictly between the original bottom and top
                                ' Z, compared by absolute value, and the profile entity must be a
                                ' Polyline. AndAlso makes the type check run last.
                                If minFacePt.Z > oextents.MinPoint.Z _
                                   And Math.Abs(Math.Abs(minFacePt.Z) - Math.Abs(oextents.MinPoint.Z)) > 0.001 * Units _
                                   And maxFacePt.Z < oextents.MaxPoint.Z _
                                   And Math.Abs(Math.Abs(maxFacePt.Z) - Math.Abs(oextents.MaxPoint.Z)) > 0.001 * Units _
                                   AndAlso _CurrentProfileEnt.GetType.Name.ToUpper = "POLYLINE" Then

                                    'check to see if it's a YesAngle

                                    plline = _CurrentProfileEnt
                                    TopPLineElev = plline.StartPoint.Z

                                    ' The midpoint is placed at the polyline's start elevation so
                                    ' the distance test below depends only on X and Y.
                                    midpt = New Geometry.Point3d(((minFacePt.X + maxFacePt.X) / 2),
                                                             ((minFacePt.Y + maxFacePt.Y) / 2),
                                                             TopPLineElev)


                                    closestpt = plline.GetClosestPointTo(midpt, False)
                                    midptd2d = New Geometry.Point2d(midpt.X, midpt.Y)
                                    closestptd2d = New Geometry.Point2d(closestpt.X, closestpt.Y)


                                    ' The face counts as lying on the profile only when its
                                    ' bounding-box centre is within 0.001*Units of the polyline in
                                    ' plan. A later matching face overwrites sideAngle and
                                    ' closestpt.
                                    If midptd2d.GetDistanceTo(closestptd2d) < 0.001 * Units Then

                                        firstDeriv = plline.GetFirstDerivative(closestpt)
                                        ' Turning the tangent by -90 degrees about Z gives the
                                        ' normal on the right of the drawing direction. For a
                                        ' tangent along +X it gives (0,-1,0).
                                        rorientvec = firstDeriv.RotateBy(-1.5707963267948966, Vector3d.ZAxis)

                                        sideAngle = rorientvec.AngleOnPlane(New Geometry.Plane(closestpt, Vector3d.ZAxis))
                                        ' Radians to degrees. Values that round to 360, such as
                                        ' 359.96, are folded to 0 so they map to RIGHT below.
                                        sideAngle = sideAngle * 57.29577951308232
                                        If Math.Round(sideAngle, 1) >= 360 Then sideAngle = 0

                                        YesAngle = True
                                        front = False
                                        back = False
                                        left = False
                                        right = False

                                    End If
                                End If
                            Else


                                ' A face whose X span is under 0.001 is a flat face normal to X;
                                ' this tolerance is not scaled by Units. Being nearer max X than
                                ' min X picks the right side. Once this branch matches, the left
                                ' test is not tried for the same face, even when the area test
                                ' inside fails.
                                If Math.Abs(minFacePt.X - maxFacePt.X) < 0.001 _
                                AndAlso (Math.Abs(minFacePt.X - oextents.MaxPoint.X) < Math.Abs(minFacePt.X - oextents.MinPoint.X) _
                                         Or Math.Abs(minFacePt.X - oextents.MaxPoint.X) < 0.001 * Units) Then

                                    ' Only a face lying on max X within 0.001*Units is accepted,
                                    ' and only if it beats the current largest area by more than
                                    ' 0.001*Units. A near-tie keeps the earlier face.
                                    If Math.Abs(minFacePt.X - oextents.MaxPoint.X) < 0.001 * Units _
                                    AndAlso profileArea > pslargest _
                                    AndAlso Math.Abs(profileArea - pslargest) > 0.001 * Units Then

                                        pslargest = CutFaceRight.GetArea(0.000001, _tolAchieved)

                                        right = True
                                        left = False
                                        back = False
                                        front = False
                                        YesAngle = False

                                    End If


                                ElseIf Math.Abs(minFacePt.X - maxFacePt.X) < 0.001 _
                                AndAlso (Math.Abs(minFacePt.X - oextents.MinPoint.X) < Math.Abs(minFacePt.X - oextents.MaxPoint.X) _
                                             Or Math.Abs(minFacePt.X - oextents.MinPoint.X) < 0.001 * Units) Then

                                    ' Mirror of the right-side test for the min X face.
                                    If Math.Abs(minFacePt.X - oextents.MinPoint.X) < 0.001 * Units _
                                    AndAlso profileArea > pslargest _
                                    AndAlso Math.Abs(profileArea - pslargest) > 0.001 * Units Then

                                        pslargest = CutFaceRight.GetArea(0.000001, _tolAchieved)

                                        left = True
                                        right = False
                                        back = False
                                        front = False
                                        YesAngle = False

                                    End If


                                ElseIf Math.Abs(minFacePt.Y - maxFacePt.Y) < 0.001 _
                            AndAlso (Math.Abs(minFacePt.Y - oextents.MaxPoint.Y) < Math.Abs(minFacePt.Y - oextents.MinPoint.Y) _
                                         Or Math.Abs(minFacePt.Y - oextents.MaxPoint.Y) < 0.001 * Units) _
                                         Then

                                    ' Same rule for a face normal to Y at max Y, named BACK.
                                    If Math.Abs(minFacePt.Y - oextents.MaxPoint.Y) < 0.001 * Units AndAlso profileArea > pslargest _
                                    AndAlso Math.Abs(profileArea - pslargest) > 0.001 * Units Then

                                        pslargest = CutFaceRight.GetArea(0.000001, _tolAchieved)

                                        back = True
                                        left = False
                                        right = False
                                        front = False
                                        YesAngle = False


                                    End If


                                ElseIf Math.Abs(minFacePt.Y - maxFacePt.Y) < 0.001 _
                                AndAlso (Math.Abs(minFacePt.Y - oextents.MinPoint.Y) < Math.Abs(minFacePt.Y - oextents.MaxPoint.Y) _
                                             Or Math.Abs(minFacePt.Y - oextents.MinPoint.Y) < 0.001 * Units) Then

                                    ' Same rule for a face normal to Y at min Y, named FRONT.
                                    If Math.Abs(minFacePt.Y - oextents.MinPoint.Y) < 0.001 * Units AndAlso profileArea > pslargest _
                                    AndAlso Math.Abs(profileArea - pslargest) > 0.001 * Units Then

                                        pslargest = CutFaceRight.GetArea(0.000001, _tolAchieved)

                                        front = True
                                        right = False
                                        back = False
                                        left = False
                                        YesAngle = False

                                    End If
                                End If

                            End If

                        End Using

                    Catch Ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                    End Try
                Next

            End Using

            ' Each branch above clears the other flags, so at most one of these is true here.
            CutPlaneLayerName = ""
            If right Then
                CutPlaneLayerName = "RIGHT"
                ' A -90 degree turn about +Y maps the +X face normal to +Z. Example: an original
                ' box of 600 by 400 by 18 in X, Y and Z becomes 18 long, 400 wide and 600 high.
                tmat = Autodesk.AutoCAD.Geometry.Matrix3d.Rotation(-1.5707963267948966, New Vector3d(0, 1, 0), New Point3d(oextents.MaxPoint.X, oextents.MinPoint.Y, oextents.MaxPoint.Z))
                CutFaceFound = True
            ElseIf left Then
                CutPlaneLayerName = "LEFT"
                ' Each of the other three rotations likewise lifts its side's outward normal (-X,
                ' +Y, -Y) to +Z, pivoting about a top edge of the original box.
                tmat = Autodesk.AutoCAD.Geometry.Matrix3d.Rotation(-1.5707963267948966, New Vector3d(0, -1, 0), New Point3d(oextents.MinPoint.X, oextents.MaxPoint.Y, oextents.MaxPoint.Z))
                CutFaceFound = True
            ElseIf back Then
                CutPlaneLayerName = "BACK"
                tmat = Autodesk.AutoCAD.Geometry.Matrix3d.Rotation(-1.5707963267948966, New Vector3d(-1, 0, 0), New Point3d(oextents.MaxPoint.X, oextents.MaxPoint.Y, oextents.MaxPoint.Z))
                CutFaceFound = True
            ElseIf front Then
                CutPlaneLayerName = "FRONT"
                tmat = Autodesk.AutoCAD.Geometry.Matrix3d.Rotation(-1.5707963267948966, New Vector3d(1, 0, 0), New Point3d(oextents.MinPoint.X, oextents.MinPoint.Y, oextents.MaxPoint.Z))
                CutFaceFound = True
            ElseIf YesAngle Then

                ' A sloped face whose normal lands on an axis direction gets the plain side name.
                ' The 270 to FRONT mapping agrees with the (0,-1,0) normal example above.
                If Math.Round(sideAngle, 1) = 270 Then
                    CutPlaneLayerName = "FRONT"
                ElseIf Math.Round(sideAngle, 1) = 90 Then
                    CutPlaneLayerName = "BACK"
                ElseIf Math.Round(sideAngle, 1) = 0 Then
                    CutPlaneLayerName = "RIGHT"
                ElseIf Math.Round(sideAngle, 1) = 180 Then
                    CutPlaneLayerName = "LEFT"
                Else
                    ' Any other angle is named with one decimal, so 45 gives ANGLE_45.0 under a
                    ' culture that uses a period as the decimal separator.
                    CutPlaneLayerName = "ANGLE_" & FormatNumber(Math.Round(sideAngle, 1), 1)
                End If
                ' Rotating about the profile tangent through the contact point lifts the
                ' right-hand normal to +Z, matching the side rotations. For (0,-1,0) with a +X
                ' tangent the result is (0,0,1).
                tmat = Autodesk.AutoCAD.Geometry.Matrix3d.Rotation(-1.5707963267948966, firstDeriv, closestpt)
                CutFaceFound = True

            End If


            If CutFaceFound Then

                ' The solid is changed in place. maxpt and minpt then take the rotated solid's
                ' geometric extents, while extents below comes from the original box.
                solt.TransformBy(tmat)
                Dim vmi = solt.MassProperties
                Dim bbx As Autodesk.AutoCAD.DatabaseServices.Extents3d = solt.GeometricExtents

                maxpt = bbx.MaxPoint
                minpt = bbx.MinPoint
                'recalc extents, etc.

                extents = oextents
                ' Transforming the old extents gives the axis-aligned box around its rotated
                ' corners. Length, width and height are read from that box.
                extents.TransformBy(tmat)
                length = Math.Abs(extents.MaxPoint.X - extents.MinPoint.X)
                width = Math.Abs(extents.MaxPoint.Y - extents.MinPoint.Y)
                height = Math.Abs(extents.MaxPoint.Z - extents.MinPoint.Z)
                ' The contact point lies on the rotation axis, so it keeps its Z. For a sloped
                ' face the top is taken there rather than at the box top.
                If YesAngle Then
                    topZ = closestpt.Z
                Else
                    topZ = extents.MaxPoint.Z
                End If
                botZ = extents.MinPoint.Z
                thickness = Math.Abs(topZ - botZ)

                ' omat is passed by value, so these reassignments are local. The result is mat =
                ' omat times the inverse of tmat: a point in the rotated frame is turned back
                ' first, then taken through the original matrix. Swapping the multiplication order
                ' gives a different matrix.
                omat = omat.Inverse 'we switch to undo the operations
                omat = omat.PreMultiplyBy(tmat) '} order is important in this case

                mat = omat.Inverse 'and we undo because the matrix is the
                'transform from and never to



            End If


            ' Only the bounding block of the last face visited is still referenced here.
            If Not IsNothing(msolbbx) Then
                msolbbx.Dispose()
            End If

        Catch ex As System.Exception
            ' Any other error is reported in a message box and swallowed. Outputs may then be
            ' partly updated.
            MsgBox("Exception. CabRec.DefineFourthAxis: " & ex.Message, _
                MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Solid-CIM 3D")
        End Try

    End Sub

    ''' <summary>
    ''' This routine checks which second shifts are enabled in the settings. Depending on each code
    ''' that is found, various flags are set to true.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub EnableSecondShifts()

        Dim arOfSUntilStrings As String()
        ' Codes are comma separated. Spaces are removed and case ignored before matching, so "hmi,
        ' trap" sets the HMI and TRAP flags. An empty setting yields one empty entry that matches
        ' nothing.
        If Settings.SecondShift.Contains(",") Then
            arOfSUntilStrings = Settings.SecondShift.Split(","c)
        Else
            arOfSUntilStrings = New String(0) {}
            arOfSUntilStrings(0) = Settings.SecondShift.ToUpper
        End If
        For Each ast As String In arOfSUntilStrings

            ' Flags are only ever set to True here, so a repeated call never clears a flag set
            ' earlier. TRAP and LOS both set SuppressPanels.
            Select Case ast.ToUpper.Replace(" ", "")

                Case "HMI"
                    Settings.HMIApplication = True

                Case "TRAP"
                    Settings.HMITrap_Part = True
                    Settings.SuppressPanels = True

                Case "LOS"
                    Settings.SuppressPanels = True

                Case "BAM"
                    Settings.LorroriaSS = True

                Case "FMN"
                    Settings.FreemanSS = True

                Case "ADF"
                    Settings.CutriteLayers = True

                Case "THM"
                    Settings.ThermwoodLayers = True

                Case "HWH"
                    Settings.ZalvovexSS = True
                    Settings.MoveBevelsToTopEdge = True

                Case "1937", "1535"
                    Settings.HMI_PanelizationToggleCheck = True

                Case "SB"
                    Settings.RetainSketchData = True 'hopefully will retain sketch data.

                Case "CASE"
                    Settings.HMI_Casegoods = True

                Case "PSF" ' Preserve Subtraction Features
                    Settings.ExtendedNestSymbolOnly = True

            End Select
        Next

    End Sub

    ''' <summary>
    ''' Reorders BoolSolIDs so that solids whose plan footprint crosses the current profile come
    ''' first, and adds the number of such solids to OutsideIntersectingFeatureCount without
    ''' resetting it.
    ''' </summary>
    Public Sub OrderSolids(ByRef BoolSolIDs As Autodesk.AutoCAD.DatabaseServices.ObjectId(), _
                                                    ByVal BoolSolCnt As Integer, _
                            ByRef OutsideIntersectingFeatureCount As Integer)

        Dim dummyColl As New Collection


        Dim acdoc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Autodesk.AutoCAD.DatabaseServices.Database = acdoc.Database

        ' The document lock and transaction keep the solids readable while their extents are
        ' taken; the transaction is committed at the end.
        Using acdoc.LockDocument(Autodesk.AutoCAD.ApplicationServices.DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        Dim acdoctrans As Autodesk.AutoCAD.DatabaseServices.Transaction = _
                            db.TransactionManager.StartTransaction()

        Dim acltbl As LayerTable = DirectCast(acdoctrans.GetObject(db.LayerTableId, _
                            OpenMode.ForRead), LayerTable)
        Dim msId As ObjectId = DirectCast(acdoctrans.GetObject(db.BlockTableId, _
                            OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace)
        Dim moSpRec As BlockTableRecord = DirectCast(msId.GetObject(OpenMode.ForWrite), BlockTableRecord)


        Dim ival As Integer

        For Each idBool As ObjectId In BoolSolIDs
            Dim entBool As Autodesk.AutoCAD.DatabaseServices.Solid3d = _
            DirectCast(acdoctrans.GetObject(idBool, OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.Solid3d)
            Dim extslvl2 As Autodesk.AutoCAD.DatabaseServices.Extents3d = entBool.GeometricExtents

            ' A closed rectangle is built from the solid's X and Y extents to stand for its plan
            ' footprint. The rectangle is not added to the drawing.
            Dim pline As New Autodesk.AutoCAD.DatabaseServices.Polyline
            pline.AddVertexAt(pline.NumberOfVertices, New Autodesk.AutoCAD.Geometry.Point2d(extslvl2.MinPoint.X, extslvl2.MinPoint.Y), 0, 0, 0)
            pline.AddVertexAt(pline.NumberOfVertices, New Autodesk.AutoCAD.Geometry.Point2d(extslvl2.MaxPoint.X, extslvl2.MinPoint.Y), 0, 0, 0)
            pline.AddVertexAt(pline.NumberOfVertices, New Autodesk.AutoCAD.Geometry.Point2d(extslvl2.MaxPoint.X, extslvl2.MaxPoint.Y), 0, 0, 0)
            pline.AddVertexAt(pline.NumberOfVertices, New Autodesk.AutoCAD.Geometry.Point2d(extslvl2.MinPoint.X, extslvl2.MaxPoint.Y), 0, 0, 0)
            pline.Closed = True


            Dim pt3dCol = New Geometry.Point3dCollection
            ' Any crossing between the profile and the footprint, including a touch on an edge,
            ' marks the solid as crossing.
            _CurrentProfileEnt.IntersectWith(pline, Intersect.OnBothOperands, pt3dCol, IntPtr.Zero, IntPtr.Zero)

            If pt3dCol.Count > 0 Then
                ' Inserting before position 1 puts each crossing solid ahead of earlier ones; an
                ' empty collection has no position 1, so the first is appended. The key is the
                ' ObjectId text, so a repeated ID makes Collection.Add throw.
                If dummyColl.Count = 0 Then dummyColl.Add(idBool, idBool.ToString) Else dummyColl.Add(idBool, idBool.ToString, 1)
                ' Example: for solids A (no crossing), B (crossing), C (no) and D (crossing) the
                ' collection ends as D, B, A, C, and the count rises by 2.
                OutsideIntersectingFeatureCount += 1
            Else
                dummyColl.Add(idBool, idBool.ToString)
            End If


        Next

        ' ReDim without Preserve clears the array to BoolSolCnt entries. BoolSolCnt must be at
        ' least the number of IDs, and any extra slots stay as the default ObjectId. BoolSolCnt is
        ' by value, so reusing it as the fill index does not reach the caller.
        ReDim BoolSolIDs(BoolSolCnt - 1)

        BoolSolCnt = 0
        For Each tBoolSolID As Autodesk.AutoCAD.DatabaseServices.ObjectId In dummyColl
            BoolSolIDs(BoolSolCnt) = tBoolSolID
            BoolSolCnt += 1
        Next


        acdoctrans.Commit()
        acdoctrans.Dispose()
        End Using

    End Sub

    ''' <summary>
    ''' Returns True when every run of three consecutive points turns in the same direction, with no
    ''' bend or reversal. In that case both arguments are replaced by a two-point version built from
    ''' the first and last points.
    ''' </summary>
    Private Function IsPolylineALine(ByRef plinePoints As Point3dCollection, ByRef pline As Autodesk.AutoCAD.DatabaseServices.Polyline) As Boolean

        Dim IsaLine As Boolean = True

        Dim ptStartSeg As Geometry.Point3d
        Dim ptMidSeg As Geometry.Point3d
        Dim ptEndSeg As Geometry.Point3d
        Dim vecA As Geometry.Vector3d
        Dim vecB As Geometry.Vector3d

        ' With fewer than three points the loop does not run and the points count as a line.
        For ipt As Integer = 0 To plinePoints.Count - 3

            'pick three consecutive points
            ptStartSeg = plinePoints.Item(ipt)
            ptMidSeg = plinePoints.Item(ipt + 1)
            ptEndSeg = plinePoints.Item(ipt + 2)

            vecA = ptStartSeg.GetVectorTo(ptMidSeg)
            vecB = ptMidSeg.GetVectorTo(ptEndSeg)

            ' Codirectional means parallel and pointing the same way, so a point that doubles
            ' back, as in (0,0), (5,0), (2,0), makes the result False.
            If vecA.IsCodirectionalTo(vecB) Then
                IsaLine = True
            Else
                IsaLine = False
                Exit For
            End If

        Next


        If IsaLine Then

            Dim pplane As New Autodesk.AutoCAD.Geometry.Plane(New Point3d(0, 0, 0), pline.Normal)

            Dim newplinevertices As New Point3dCollection
            newplinevertices.Add(plinePoints.Item(0))
            newplinevertices.Add(plinePoints.Item(plinePoints.Count - 1))
            plinePoints = newplinevertices

            Dim nplineline As New Autodesk.AutoCAD.DatabaseServices.Polyline
            nplineline.SetDatabaseDefaults()
            nplineline.Normal = pline.Normal
            Dim p3d As Geometry.Point3d
            Dim p2d As Geometry.Point2d
            Dim plineelev As Double = 0%

            ' End points are flattened to Z 0 and projected onto a plane through the origin with
            ' the old polyline's normal. The copied Elevation then sets the height.
            p3d = New Geometry.Point3d(plinePoints.Item(0).X, plinePoints.Item(0).Y, plineelev)
            p2d = p3d.Convert2d(pplane)
            nplineline.AddVertexAt(0, p2d, 0, 0, 0)
            p3d = New Geometry.Point3d(plinePoints.Item(plinePoints.Count - 1).X, plinePoints.Item(plinePoints.Count - 1).Y, plineelev)
            p2d = p3d.Convert2d(pplane)
            nplineline.AddVertexAt(1, p2d, 0, 0, 0)

            nplineline.Layer = pline.Layer
            nplineline.Thickness = pline.Thickness
            nplineline.Elevation = pline.Elevation

            pline = nplineline

        End If

        Return IsaLine

    End Function

    ''' <summary>
    ''' Returns True only when the point is strictly inside the polyline's single loop. A point on
    ''' the boundary within 0.001, a point outside, or any failure building the MPolygon gives
    ''' False.
    ''' </summary>
    Public Function IsPointInside(ByVal pline As Autodesk.AutoCAD.DatabaseServices.Polyline, _
                                  ByVal point As Geometry.Point3d) As Boolean

        Dim fuzz As Double = 0.001
        Dim mpoly As New Autodesk.AutoCAD.DatabaseServices.MPolygon
        Try
            mpoly.AppendLoopFromBoundary(pline, False, fuzz)
            Dim colObjId = mpoly.IsPointInsideMPolygon(point, fuzz)

            ' IsPointInsideMPolygon lists the loops that contain the point. With one loop
            ' appended, a count of 1 means inside.
            If colObjId.Count = 1 Then
                'point is inside
                Return True
            Else
                'point is outside or on the boundary
                Return False
            End If
        Catch ex As System.Exception
            Return False
        End Try

    End Function


    Public Sub OrderFeatures(ByRef EntityInformation As Microsoft.VisualBasic.Collection)

        'Here, we order all of the feature types so that we can recognize them in the correct logical order

        Dim val(EntityInformation.Count - 1) As Double
        Dim key(EntityInformation.Count - 1) As Integer
        Dim RepDataRead As CabRec.ReportingData
        Dim NewEntColl As New Microsoft.VisualBasic.Collection

        For I = 1 To EntityInformation.Count

            RepDataRead = EntityInformation.Item(I)

            val(I - 1) = RepDataRead.Distance
            key(I - 1) = I

        Next

        ' Sorting the distances also permutes the keys the same way. Example: distances 5, 2, 9
        ' give keys 2, 1, 3. Array.Sort is not stable, so records with equal Distance may change
        ' their relative order.
        Call Array.Sort(val, key)

        For I = 0 To key.Length - 1

            ' Records are re-added without keys, ascending by Distance. An empty input gives
            ' zero-length arrays and an empty collection.
            NewEntColl.Add(EntityInformation.Item(key(I)))

        Next

        ' The caller's collection reference is replaced by the new ordered collection.
        EntityInformation = NewEntColl

    End Sub


End Module
