' Rotates a part's solid so that one chosen side face points up along +Z, and reports the part's
' new extents, sizes, top and bottom Z and placement matrix. The single method walks the solid's
' boundary faces in enumeration order. It stops at the first face that qualifies: either a planar
' right, left, back or front face lying on the part's outer extents, or a side face lying on the
' current profile polyline between the part's bottom and top. That choice sets a -90° rotation
' about an axis on the part's top edge and a cut-plane layer name. The rotation is then applied to
' the solid, the original extents and the placement matrix. It reads the class state
' _CurrentProfileEnt, Units, Settings and _tolAchieved.
Imports System
Imports System.Resources
Imports System.Windows
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Data.OleDb
Imports System.Windows.Forms

Imports acApp = Autodesk.AutoCAD.ApplicationServices.Application
Imports acDb = Autodesk.AutoCAD.DatabaseServices
Imports acGeo = Autodesk.AutoCAD.Geometry
Imports acBr = Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Runtime
Imports Exception = System.Exception
Imports acEd = Autodesk.AutoCAD.EditorInput

Imports ciENUM = drareDex.General.ENUM
Imports ciGEN3D = drareDex.General3D.GEN3D
Imports ciHARD = drareDex.Hardware.HARD
Imports pckSOLID3D = cimManufacturingLibrary.PocketingSolid3d.SOLID3D

Imports cimManufacturingCommandInterface.CAD_CIM
Imports cimManufacturingCommandInterface.CAD_CIM.INTFC

Imports DotNetCorners

Imports rCon8_8_6

Partial Public Class CabRec

#Region "Fabrikate"
#Region "PLATTEN"
    ''' <summary>
    ''' The o-prefixed parameters describe the part before rotation; the ByRef ones receive the
    ''' rotated values only when a face is found. IgnoreSideID comes in as a zero-based face index
    ''' to skip and goes out as the index of the chosen face, so passing it back skips that face
    ''' next time. If no face qualifies, the solid and every output except CutPlaneLayerName are
    ''' left untouched.
    ''' </summary>
    Private Sub DefineFourAxisForPocketScrewHole(ByRef solt As acDb.Solid3d,
                                                 ByVal oextents As acDb.Extents3d, ByVal olength As Double, ByVal owidth As Double, ByVal oheight As Double, ByVal otopZ As Double, ByVal obotZ As Double, ByVal othickness As Double, ByVal omat As acGeo.Matrix3d,
                                                   ByRef extents As acDb.Extents3d, ByRef length As Double, ByRef width As Double, ByRef height As Double, ByRef topZ As Double, ByRef botZ As Double, ByRef thickness As Double, ByRef mat As acGeo.Matrix3d,
                                                 ByRef maxpt As acGeo.Point3d, ByRef minpt As acGeo.Point3d, ByRef CutPlaneLayerName As String, ByRef IgnoreSideID As Integer)
        Dim cp As acGeo.Point3d
        Dim v As acGeo.Vector3d
        Dim ang As Double
        Dim pface As acBr.Face
        Dim boundbox As acGeo.BoundBlock3d = Nothing
        Dim bbminpoint, bbmaxpoint As acGeo.Point3d
        Dim current_extents As acDb.Extents3d
        Dim front_found, back_found, right_found, left_found, top_found As Boolean
        Dim find_face_count As Double
        Dim found_face As Boolean
        Dim side_found As Boolean
        Dim pline As acDb.Polyline
        Dim pt As acGeo.Point3d
        Dim pt2d As acGeo.Point2d, inpt2d As acGeo.Point2d
        ' Largest face area accepted so far. It starts far below any real area, so the first
        ' qualifying planar side passes the area test.
        Dim my as double=-999999999.9
        Dim cvlenz as double
        Dim max_face_area As Double
        
        find_face_count = 1
        For n As Integer = 1 To Settings.Decs - 1
            find_face_count = find_face_count * 0.1
        Next
        Try

            Dim solbrep As New acBr.Brep(solt)
            ' Counts faces from zero in Brep enumeration order, so an IgnoreSideID value only
            ' matches the same solid's face order.
            Dim fcCount As Integer = -1
            Using solbrep
                For Each pface In solbrep.Faces
                    fcCount += 1
                    If fcCount <> IgnoreSideID Then
                        ' A face whose bounding block or area raises a BREP exception is simply
                        ' skipped.
                        Try
                            Using pface
                                ' The face's axis-aligned bounding block decides which side it
                                ' lies on: a planar face normal to X or Y has almost no extent
                                ' along that axis.
                                boundbox = CType(pface, acBr.BrepEntity).BoundBlock
                                bbminpoint = boundbox.GetMinimumPoint
                                bbmaxpoint = boundbox.GetMaximumPoint
                                max_face_area = pface.GetArea(1.0E-06, _tolAchieved)

                                ' True for a face lying strictly inside the part's Z range, more
                                ' than 0.001*Units above the bottom and below the top. Only such
                                ' faces are tested against the profile outline.
                                If bbminpoint.Z > oextents.MinPoint.Z And Math.Abs(Math.Abs(bbminpoint.Z) - Math.Abs(oextents.MinPoint.Z)) > (0.001 * Units) And bbmaxpoint.Z < oextents.MaxPoint.Z And Math.Abs(Math.Abs(bbmaxpoint.Z) - Math.Abs(oextents.MaxPoint.Z)) > (0.001 * Units) Then
                                    ' Only a Polyline profile is handled; with any other profile
                                    ' entity these faces stay unmatched and the loop continues.
                                    If _CurrentProfileEnt.GetType.Name.ToUpper = "POLYLINE" Then
                                        pline = _CurrentProfileEnt
                                        cvlenz = pline.StartPoint.Z
                                        ' Centre of the face's bounding block, placed at the
                                        ' polyline's elevation so the closest-point test works in
                                        ' the profile's plane.
                                        pt = New acGeo.Point3d((bbminpoint.X + bbmaxpoint.X) / 2, (bbminpoint.Y + bbmaxpoint.Y) / 2, cvlenz)
                                        cp = pline.GetClosestPointTo(pt, False)
                                        pt2d = New acGeo.Point2d(pt.X, pt.Y)
                                        inpt2d = New acGeo.Point2d(cp.X, cp.Y)
                                        ' The face counts as lying on the profile only if that
                                        ' centre is within 0.001*Units of the polyline in XY. For
                                        ' example, a face on a straight segment from (0,0) to
                                        ' (100,0) has its centre at (50,0), at distance 0.
                                        If pt2d.GetDistanceTo(inpt2d) < (0.001 * Units) Then
                                            v = pline.GetFirstDerivative(cp)
                                            ' Turning the tangent by -90° about Z gives the
                                            ' in-plane normal to the right of the travel
                                            ' direction. A tangent of (1,0,0) gives (0,-1,0),
                                            ' whose angle of 270° is later mapped to FRONT.
                                            Dim v2 As acGeo.Vector3d = v.RotateBy(angle:=-90 * Math.PI / 180, axis:=New acGeo.Vector3d(0, 0, 1))
                                            ang = v2.AngleOnPlane(plane:=New acGeo.Plane(cp, New acGeo.Vector3d(0, 0, 1)))
                                            ang *= 180 / Math.PI
                                            ' An angle that rounds to 360.0, such as 359.97, is
                                            ' folded to 0 so it maps to RIGHT rather than to an
                                            ' ANGLE_ layer.
                                            If Math.Round(ang, 1) >= 360 Then ang = 0
                                            top_found = True
                                            front_found = False
                                            back_found = False
                                            left_found = False
                                            right_found = False
                                            IgnoreSideID = fcCount
                                            ' A profile face ends the search at once, without the
                                            ' area comparison used for the planar sides.
                                            Exit For
                                        End If
                                    End If
                                ElseIf Math.Abs(bbminpoint.X - bbmaxpoint.X) < 0.001 And (Math.Abs(bbminpoint.X - oextents.MaxPoint.X) < Math.Abs(bbminpoint.X - oextents.MinPoint.X) Or Math.Abs(bbminpoint.X - oextents.MaxPoint.X) < (0.001 * Units)) Then
                                    ' The area must beat the best so far by more than 0.001*Units.
                                    ' All other flags are cleared so that only one side stays set.
                                    If Math.Abs(bbminpoint.X - oextents.MaxPoint.X) < (0.001 * Units) And (max_face_area > my And Math.Abs(max_face_area - my) > (0.001 * Units)) Then
                                        my = pface.GetArea(1.0E-06, _tolAchieved)
                                        right_found = True
                                        left_found = False
                                        back_found = False
                                        front_found = False
                                        top_found = False
                                        IgnoreSideID = fcCount
                                        found_face = True
                                    End If
                                ElseIf Math.Abs(bbminpoint.X - bbmaxpoint.X) < 0.001 And (Math.Abs(bbminpoint.X - oextents.MinPoint.X) < Math.Abs(bbminpoint.X - oextents.MaxPoint.X) Or Math.Abs(bbminpoint.X - oextents.MinPoint.X) < (0.001 * Units)) Then
                                    If Math.Abs(bbminpoint.X - oextents.MinPoint.X) < (0.001 * Units) And (max_face_area > my And Math.Abs(max_face_area - my) > (0.001 * Units)) Then
                                        my = pface.GetArea(1.0E-06, _tolAchieved)
                                        left_found = True
                                        right_found = False
                                        back_found = False
                                        front_found = False
                                        top_found = False
                                        IgnoreSideID = fcCount
                                        found_face = True
                                    End If
                                ElseIf Math.Abs(bbminpoint.Y - bbmaxpoint.Y) < 0.001 And (Math.Abs(bbminpoint.Y - oextents.MaxPoint.Y) < Math.Abs(bbminpoint.Y - oextents.MinPoint.Y) Or Math.Abs(bbminpoint.Y - oextents.MaxPoint.Y) < (0.001 * Units)) Then
                                    If Math.Abs(bbminpoint.Y - oextents.MaxPoint.Y) < (0.001 * Units) And (max_face_area > my And Math.Abs(max_face_area - my) > (0.001 * Units)) Then
                                        my = pface.GetArea(1.0E-06, _tolAchieved)
                                        back_found = True
                                        left_found = False
                                        right_found = False
                                        front_found = False
                                        top_found = False
                                        IgnoreSideID = fcCount
                                        found_face = True
                                    End If
                                ElseIf Math.Abs(bbminpoint.Y - bbmaxpoint.Y) < 0.001 And (Math.Abs(bbminpoint.Y - oextents.MinPoint.Y) < Math.Abs(bbminpoint.Y - oextents.MaxPoint.Y) Or Math.Abs(bbminpoint.Y - oextents.MinPoint.Y) < (0.001 * Units)) Then
                                    If Math.Abs(bbminpoint.Y - oextents.MinPoint.Y) < (0.001 * Units) And (max_face_area > my And Math.Abs(max_face_area - my) > (0.001 * Units)) Then
                                        my = pface.GetArea(1.0E-06, _tolAchieved)
                                        front_found = True
                                        back_found = False
                                        left_found = False
                                        right_found = False
                                        top_found = False
                                        IgnoreSideID = fcCount
                                        found_face = True
                                    End If
                                End If

                            End Using
                        Catch exx As acBr.Exception

                        End Try


                        ' The first planar side that passes ends the search, so later and even
                        ' larger faces are never compared.
                        If found_face Then
                            Exit For
                        End If
                    End If

                Next
            End Using
            ' Stays empty when no face was found.
            CutPlaneLayerName = ""
            Dim trns As acGeo.Matrix3d
            If right_found Then
                CutPlaneLayerName = "RIGHT"
                ' A -90° turn about +Y through (maxX, minY, maxZ) maps an offset (dx, dz) to (-dz,
                ' dx). The right face (dx = 0) therefore lands flat at z = maxZ and extends toward
                ' +X, and the rest of the part (dx < 0) lies below it.
                trns = acGeo.Matrix3d.Rotation(-90 * Math.PI / 180, New acGeo.Vector3d(0, 1, 0), New acGeo.Point3d(oextents.MaxPoint.X, oextents.MinPoint.Y, oextents.MaxPoint.Z))
                side_found = True
            ElseIf left_found Then
                CutPlaneLayerName = "LEFT"
                ' A -90° turn about -Y through the opposite top corner turns the -X face up the
                ' same way.
                trns = acGeo.Matrix3d.Rotation(-90 * Math.PI / 180, New acGeo.Vector3d(0, -1, 0), New acGeo.Point3d(oextents.MinPoint.X, oextents.MaxPoint.Y, oextents.MaxPoint.Z))
                side_found = True
            ElseIf back_found Then
                CutPlaneLayerName = "BACK"
                ' A -90° turn about -X turns the +Y face up, pivoting on the top back edge.
                trns = acGeo.Matrix3d.Rotation(-90 * Math.PI / 180, New acGeo.Vector3d(-1, 0, 0), New acGeo.Point3d(oextents.MaxPoint.X, oextents.MaxPoint.Y, oextents.MaxPoint.Z))
                side_found = True
            ElseIf front_found Then
                CutPlaneLayerName = "FRONT"
                ' A -90° turn about +X turns the -Y face up, pivoting on the top front edge.
                trns = acGeo.Matrix3d.Rotation(-90 * Math.PI / 180, New acGeo.Vector3d(1, 0, 0), New acGeo.Point3d(oextents.MinPoint.X, oextents.MinPoint.Y, oextents.MaxPoint.Z))
                side_found = True
            ElseIf top_found Then

                ' Whole-degree directions reuse the side names; for example, a normal at 90° (+Y)
                ' gives BACK.
                If Math.Round(ang, 1) = 270 Then
                    CutPlaneLayerName = "FRONT"
                ElseIf Math.Round(ang, 1) = 90 Then
                    CutPlaneLayerName = "BACK"
                ElseIf Math.Round(ang, 1) = 0 Then
                    CutPlaneLayerName = "RIGHT"
                ElseIf Math.Round(ang, 1) = 180 Then
                    CutPlaneLayerName = "LEFT"
                Else
                    ' Any other direction is named from the angle with one decimal and no digit
                    ' grouping; for example, 45° gives ANGLE_45.0.
                    CutPlaneLayerName = "ANGLE_" & FormatNumber(Math.Round(ang, 1), 1, TriState.UseDefault, TriState.UseDefault, TriState.False)
                End If

                ' Turning -90° about the profile tangent through the contact point brings the
                ' normal v2 up to +Z. For example, a tangent of (1,0,0) turns (0,-1,0) into
                ' (0,0,1).
                trns = acGeo.Matrix3d.Rotation(-90 * Math.PI / 180, v, cp)
                side_found = True
            End If
            If side_found Then
                ' The caller's solid is modified in place.
                solt.TransformBy(trns)
                Dim mp As acDb.MassProperties = solt.MassProperties
                current_extents = solt.GeometricExtents
                ' maxpt and minpt come from the rotated solid itself, whereas extents below is the
                ' original box rotated.
                maxpt = current_extents.MaxPoint
                minpt = current_extents.MinPoint

                extents = oextents
                extents.TransformBy(trns)
                ' Lengths are measured along world X, Y and Z after the rotation, so the chosen
                ' face's size appears in X and Y.
                length = Math.Abs(extents.MaxPoint.X - extents.MinPoint.X)
                width = Math.Abs(extents.MaxPoint.Y - extents.MinPoint.Y)
                height = Math.Abs(extents.MaxPoint.Z - extents.MinPoint.Z)
                If top_found Then
                    topZ = cp.Z

                Else
                    topZ = extents.MaxPoint.Z
                End If
                ' topZ ends up as the rotated extents' maximum Z in every case, so thickness is
                ' the full height along the new Z.
                topZ = extents.MaxPoint.Z
                botZ = extents.MinPoint.Z
                thickness = Math.Abs(topZ - botZ)

                ' Taken together, these steps give mat = omat × trns⁻¹: applied to a point of the
                ' rotated solid, mat first undoes the rotation and then applies the part's
                ' original matrix.
                omat = omat.Inverse

                omat = omat.PreMultiplyBy(trns)
                mat = omat.Inverse

            End If
            ' Only the bounding block from the last face visited is still referenced here.
            If Not IsNothing(boundbox) Then
                boundbox.Dispose()
            End If


        Catch ex As Exception
            ' Any other failure is reported in a critical message box, and the outputs keep
            ' whatever values were already set.
            MsgBox("Exception. CabRec.DefineFourthAxis: " & ex.Message, MsgBoxStyle.Critical, "Solid-CIM 3D")
        End Try
    End Sub
#End Region

#End Region

End Class
