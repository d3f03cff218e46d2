' Turns one face loop of a 3D solid into a closed 2D polyline that describes a machining feature,
' and puts it on a layer whose name encodes the feature type and its measured sizes. The loop is
' read from a boundary representation of the solid, and its base point is shifted to the face the
' tool starts from. Its edge curves become a polyline, and a circle is rebuilt as four arcs. The
' cut depth, elevation, thickness, layer and colour are then settled from the feature data, the
' part extents and the corner radius or chamfer found on the loop. The polyline is returned, or
' Nothing when the loop is dropped. An extra inside-pocket copy may also be appended to BTR and
' added to Features.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports System.Math
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports BR = Autodesk.AutoCAD.BoundaryRepresentation

Partial Public Class CabRec

    ''' <summary>
    ''' Returns the feature polyline, or Nothing when the loop cannot be read, has no usable depth
    ''' or area, or is replaced by an extended full-thickness cutout. LoopFeature's ToolDir,
    ''' DepthDir, depth, DepthZ and FaceZ can be rewritten along the way. The polyline stays in the
    ''' solid's own coordinates, and mat is applied only to the inside-pocket copy added to
    ''' Features.
    ''' </summary>
    Private Function BuildFeatureInFeature(ByVal solt As Solid3d, ByVal LoopFeature As FeatureLoop, ByVal thickness As Double,
    ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByRef Features As Collection, ByVal HMIApp As Boolean) As Object
        Dim FoundDepth, HoleDia, elev As Double
        Dim FaceNormal As Vector3d
        Dim minpt, maxpt As Point3d
        Dim FaceBrep As BR.Brep
        Dim FaceOfIdx As BR.Face
        Dim LoopOfIdx As BR.BoundaryLoop
        Dim EdgeOfLoop As BR.Edge
        Dim BrepBasePoint As Point3d
        Dim FacePlane As Plane
        Dim ToolDirVec, DepthVec As Vector3d
        Dim CurveLst As Collection
        Dim Profil As Polyline
        Dim keepFeature As Boolean
        Dim LayName As String = ""
        Dim ltr As LayerTableRecord
        Dim cuttingDepth As Double
        Dim ProfileOut As Polyline
        Dim ent As Entity
        Dim circ As Circle
        Dim pt2d As Point2d
        Dim ppt As Point3d
        Dim bulge As Double
        Dim result As Object = Nothing
        Dim IsHoleLoop, isEmbossed As Boolean
        Dim measureMultiFactor As Double = 1.0
        Dim featMin, featMax As Point3d
        Dim CornerRadius As Double = 0
        Dim ChamferAngle As Double = 0
        Dim ChamferWidth As Double = 0
        Dim Suffix As String = ""
        Dim extended As Boolean
        Dim SolExt As Extents3d
        Dim SolMax, SolMin As Point3d
        Dim IsInsideSolid As Boolean = False
        Dim savedThickness As Double
        Dim TaperAngle As Double = 0
        Dim offsetCurves As DBObjectCollection
        Dim offsetDone As Boolean
        Dim vx As Integer
        Dim VertPts, VertBulges As Collection

        ' The solid's own extents are compared with the part extents passed in, so the code can
        ' tell whether this feature solid touches the part's outer sides.
        SolExt = solt.GeometricExtents
        SolMax = SolExt.MaxPoint
        SolMin = SolExt.MinPoint

        'solid lies inside the part extents
        If SolMin.X > solextents.MinPoint.X And SolMin.Y > solextents.MinPoint.Y And Abs(SolMin.X - solextents.MinPoint.X) > 0.001 And Abs(SolMin.Y - solextents.MinPoint.Y) > 0.001 And
            SolMax.X < solextents.MaxPoint.X And SolMax.Y < solextents.MaxPoint.Y And Abs(SolMax.X - solextents.MaxPoint.X) > 0.001 And Abs(SolMax.Y - solextents.MaxPoint.Y) > 0.001 Then
            IsInsideSolid = True
        End If

        ' Every tolerance below is 0.001 or 0.01 times measureMultiFactor. With MEASUREMENT
        ' reporting metric the factor is 25.4, so 0.001 becomes 0.0254. With imperial it stays
        ' 1.0.
        Settings.Measurement = Application.GetSystemVariable("MEASUREMENT")
        If Settings.Measurement = MeasureSetting.Imperial Then 'fixed to mm
            measureMultiFactor = 1.0
        ElseIf Settings.Measurement = MeasureSetting.Metric Then 'metric
            measureMultiFactor = 25.4
        End If

        ' The Brep, the face and the loop are each wrapped in Using, so they are disposed on every
        ' exit, including the early returns inside.
        Using FaceBrep1 As New BR.Brep(solt)
            FaceBrep = FaceBrep1
            Using FaceOfIdx1 As BR.Face = FaceBrep.Faces(LoopFeature.FaceInx)
                FaceOfIdx = FaceOfIdx1
                LoopOfIdx = FaceOfIdx.Loops(LoopFeature.LoopInx)
                Using LoopOfIdx
                    ' The first vertex of the loop supplies X and Y for the sketch plane origin.
                    ' Its Z is what the branches below adjust.
                    BrepBasePoint = LoopOfIdx.Vertices(0).Point
                    SupportFunctions.GetMinMaxOfLoop(LoopOfIdx, minpt, maxpt)

                    ' Top features with DepthDir 1 sit on the material, so the base is raised by
                    ' the depth.
                    If LoopFeature.ToolDir = 1 Then 'Top Features
                        If LoopFeature.DepthDir = 1 Then
                            'this is an on top face of the material
                            BrepBasePoint = New Point3d(BrepBasePoint.X, BrepBasePoint.Y, BrepBasePoint.Z + LoopFeature.depth)
                        ElseIf Not IsInsideSolid And Abs(LoopFeature.depth - thickness) > 0.001 * measureMultiFactor And Abs(Abs(Abs(BrepBasePoint.Z) + Abs(LoopFeature.depth)) - thickness) < 0.001 * measureMultiFactor Then
                            'this cutout only brings solid up to top of the outer face, make the depth direction negative
                            LoopFeature.ToolDir = -1
                            BrepBasePoint = New Point3d(BrepBasePoint.X, BrepBasePoint.Y, -thickness)
                        ElseIf Abs(Abs(LoopFeature.depth) - thickness) < 0.001 * measureMultiFactor And Abs(LoopFeature.FaceZ - solextents.MaxPoint.Z) < 0.001 * measureMultiFactor Then
                            'just move toolpath from bottom of top face to top of top face
                            BrepBasePoint = New Point3d(BrepBasePoint.X, BrepBasePoint.Y, LoopFeature.FaceZ)
                        End If
                    ElseIf LoopFeature.DepthDir = -1 Then
                        'downward hole
                        If Abs(LoopFeature.depth - thickness) < 0.001 * measureMultiFactor Then 'special case
                            LoopFeature.DepthDir = 1
                            LoopFeature.ToolDir = 1
                        ElseIf LoopFeature.FaceZ > LoopFeature.DepthZ And Abs(Abs(LoopFeature.DepthZ) - thickness) < 0.001 * measureMultiFactor Then
                            BrepBasePoint = New Point3d(BrepBasePoint.X, BrepBasePoint.Y, -thickness) ' must be on underside of part
                        Else
                            BrepBasePoint = New Point3d(BrepBasePoint.X, BrepBasePoint.Y, BrepBasePoint.Z - LoopFeature.depth)
                        End If
                    End If

                    ' The plane normal is +Z or -Z from ToolDir. Each 2D point below is expressed
                    ' in this plane.
                    ToolDirVec = New Vector3d(0, 0, LoopFeature.ToolDir)
                    FacePlane = New Plane(BrepBasePoint, ToolDirVec)
                    CurveLst = New Collection

                    'collect the edge curves of the loop
                    Try
                        ' If a BR exception occurs, the loop is dropped.
                        For Each EdgeOfLoop In LoopOfIdx.Edges
                            Using EdgeOfLoop
                                Using EdgeCurve As Curve3d = EdgeOfLoop.Curve
                                    If Not IsNothing(EdgeCurve) Then
                                        If Not EdgeCurve.IsDegenerate(EdgeCurve) Then
                                            CurveLst.Add(EdgeCurve.Clone)
                                        End If
                                    End If
                                End Using
                            End Using
                        Next
                    Catch ex As BR.Exception
                        ' On a boundary-representation error, the plane and the clones collected
                        ' so far are released before the loop is dropped. The enclosing Using
                        ' blocks release the Brep objects.
                        FacePlane.Dispose()
                        For Each EdgeCrv As Curve3d In CurveLst
                            EdgeCrv.Dispose()
                        Next
                        CurveLst.Clear()
                        Return Nothing
                    End Try

                    IsHoleLoop = LoopFeature.isHole
                    ' After the branch below, IsHoleLoop is true exactly when the converted loop
                    ' is a Circle, whatever LoopFeature.isHole held.
                    ent = SupportFunctions.ConvertLoopToEntity(CurveLst, FacePlane, False)

                    If ent.GetType.Name.ToUpper = "CIRCLE" Then
                        IsHoleLoop = True
                        elev = FacePlane.PointOnPlane.Z
                        ' A circle drawn on a plane facing -Z gets its elevation sign flipped in
                        ' three cases. The first is when its face lies on the part's bottom or
                        ' top. The second is when it has a hole type and its face is nearer the
                        ' bottom. The third is when it is cut from the underside and its elevation
                        ' sits at the part's bottom.
                        If FacePlane.Normal.Z < 0 And (Abs(LoopFeature.FaceZ - solextents.MinPoint.Z) < 0.001 * measureMultiFactor Or Abs(LoopFeature.FaceZ - solextents.MaxPoint.Z) < 0.001 * measureMultiFactor) Then
                            elev = -elev
                        ElseIf FacePlane.Normal.Z < 0 And LoopFeature.HoleTyp <> "" And Abs(LoopFeature.FaceZ - solextents.MinPoint.Z) < Abs(LoopFeature.FaceZ - solextents.MaxPoint.Z) Then
                            elev = -elev
                        ElseIf LoopFeature.FaceZ > LoopFeature.DepthZ And Abs(Abs(LoopFeature.DepthZ) - thickness) < 0.001 * measureMultiFactor And Abs(elev - solextents.MinPoint.Z) < 0.001 * measureMultiFactor And FacePlane.Normal.Z < 0 Then
                            elev = -elev
                        End If

                        'convert the circle to a closed polyline of four arcs
                        circ = CType(ent, Circle)
                        Profil = New Polyline
                        Profil.SetDatabaseDefaults()
                        Profil.Normal = FacePlane.Normal
                        HoleDia = circ.Radius * 2
                        ' A bulge of tan(PI/8), about 0.4142, gives a 90 degree arc between
                        ' consecutive vertices. Its sign follows ToolDir, which sets whether the
                        ' arcs turn counter-clockwise or clockwise. For example, a circle of
                        ' radius 5 at (0,0) gives vertices (5,0), (0,5), (-5,0) and (0,-5), and
                        ' HoleDia is 10.
                        bulge = Tan(PI / 8) * LoopFeature.ToolDir

                        ppt = New Point3d(circ.Center.X + circ.Radius, circ.Center.Y, elev)
                        pt2d = ppt.Convert2d(FacePlane)
                        Profil.AddVertexAt(Profil.NumberOfVertices, pt2d, bulge, 0, 0)

                        ppt = New Point3d(circ.Center.X, circ.Center.Y + circ.Radius, elev)
                        pt2d = ppt.Convert2d(FacePlane)
                        Profil.AddVertexAt(Profil.NumberOfVertices, pt2d, bulge, 0, 0)

                        ppt = New Point3d(circ.Center.X - circ.Radius, circ.Center.Y, elev)
                        pt2d = ppt.Convert2d(FacePlane)
                        Profil.AddVertexAt(Profil.NumberOfVertices, pt2d, bulge, 0, 0)

                        ppt = New Point3d(circ.Center.X, circ.Center.Y - circ.Radius, elev)
                        pt2d = ppt.Convert2d(FacePlane)
                        Profil.AddVertexAt(Profil.NumberOfVertices, pt2d, bulge, 0, 0)

                        ' Closing the polyline adds the fourth arc, from the last vertex back to
                        ' the first. The source Circle is disposed once it has been copied.
                        Profil.Elevation = elev
                        Profil.Closed = True
                        ent.Dispose()
                    Else
                        Profil = CType(ent, Polyline)
                        IsHoleLoop = False
                    End If

                    ' The plane and the cloned edge curves are needed only for the conversion
                    ' above, so they are released here on the normal path as well.
                    FacePlane.Dispose()
                    For Each EdgeCrv As Curve3d In CurveLst
                        EdgeCrv.Dispose()
                    Next
                    CurveLst.Clear()

                    keepFeature = True
                    ' A circle whose area is below 0.001 is discarded at once. keepFeature makes
                    ' later steps skip the polyline that was already disposed.
                    If IsHoleLoop AndAlso Profil.Area < 0.001 Then
                        Profil.Dispose()
                        keepFeature = False
                    End If

                    cuttingDepth = LoopFeature.depth
                    DepthVec = ToolDirVec
                    ' When the face lies below a non-zero depth plane and the tool points up,
                    ' depth is measured downward, against the tool direction.
                    If LoopFeature.FaceZ < LoopFeature.DepthZ And Abs(LoopFeature.DepthZ) > 0.001 * measureMultiFactor And LoopFeature.ToolDir = 1 Then
                        DepthVec = New Vector3d(0, 0, -LoopFeature.ToolDir)
                    End If

                    If Not IsHoleLoop Then
                        ' FoundDepth is seeded with the full Z height of the part before the call.
                        ' Afterwards the code reads FoundDepth, CornerRadius, FaceNormal,
                        ' ChamferAngle, ChamferWidth and TaperAngle from it.
                        FoundDepth = Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)
                        GetDepthCornerRadiusChamferAngleWidth(LoopOfIdx, FoundDepth, CornerRadius, FaceNormal, ChamferAngle, ChamferWidth, DepthVec, True, TaperAngle)

                        ' A loop at Z near 0 whose face distance equals its depth uses that depth.
                        ' Otherwise any non-zero FoundDepth replaces the feature's own depth.
                        If LoopFeature.DepthZ < 0.001 * measureMultiFactor And LoopFeature.DepthDir = 1 And Not IsHoleLoop And Abs(Abs(LoopFeature.FaceZ) - Abs(LoopFeature.depth)) < 0.001 * measureMultiFactor Then
                            cuttingDepth = Abs(LoopFeature.depth)
                        ElseIf Abs(FoundDepth) > 0.001 * measureMultiFactor Then
                            cuttingDepth = FoundDepth
                        End If

                        ' For a plain pocket whose face is below its depth plane, the elevation
                        ' rises by cuttingDepth minus the face-to-depth gap. For example, with
                        ' cuttingDepth 10, FaceZ -15 and DepthZ -8, the gap is 7, so the elevation
                        ' rises by 3.
                        If LoopFeature.FaceZ < LoopFeature.DepthZ And Abs(LoopFeature.DepthZ) > 0.001 * measureMultiFactor And LoopFeature.ToolDir = 1 And (Abs(LoopFeature.FaceZ - LoopFeature.DepthZ) < cuttingDepth Or Abs(Abs(LoopFeature.FaceZ - LoopFeature.DepthZ) - cuttingDepth) < 0.001 * measureMultiFactor) And CornerRadius = 0 And ChamferAngle = 0 Then
                            elev = Profil.Elevation + (cuttingDepth - Abs(LoopFeature.FaceZ - LoopFeature.DepthZ))
                            Profil.Elevation = elev
                        End If

                        Suffix = ""
                        ' A rounded edge cuts to the radius depth and adds _RND_ and the radius to
                        ' the layer name. A chamfer is checked second, so it wins when both are
                        ' found, giving for example _CHF_45.00_ followed by the width.
                        If CornerRadius > 0 Then
                            cuttingDepth = CornerRadius
                            Suffix = "_RND_" & FormatNumber(SupportFunctions.ConvertToMeasure(CornerRadius), Settings.Decs)
                        End If
                        If ChamferAngle > 0 Then
                            cuttingDepth = ChamferWidth
                            Suffix = "_CHF_" & FormatNumber(ChamferAngle, 2) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(ChamferWidth), Settings.Decs)
                        End If

                        ' A loop with no radius, chamfer or taper falls back to the feature depth.
                        ' A loop at elevation 0 cut upward from below uses |FaceZ| instead.
                        If CornerRadius = 0 And ChamferAngle = 0 And TaperAngle = 0 Then
                            cuttingDepth = LoopFeature.depth
                            If LoopFeature.DepthDir = 1 And Abs(Profil.Elevation - 0) < 0.001 * measureMultiFactor And LoopFeature.DepthZ < Profil.Elevation And LoopFeature.FaceZ < LoopFeature.DepthZ Then
                                cuttingDepth = Abs(LoopFeature.FaceZ)
                            End If
                        End If

                        ' A radius or chamfer depth that exceeds the part thickness by more than
                        ' the tolerance is zeroed, so the check below drops the feature.
                        If (CornerRadius > 0 Or ChamferAngle > 0) AndAlso (Abs(cuttingDepth - thickness) > 0.001 * measureMultiFactor And cuttingDepth > thickness) Then
                            cuttingDepth = 0
                        End If
                    End If

                    ' The depth is compared after the same rounding used in layer names. For
                    ' example, with two decimals a converted depth of 0.004 formats as 0.00 and
                    ' the loop is dropped. The guard keeps a polyline already disposed for a tiny
                    ' hole from being disposed twice.
                    If CDbl(FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs)) = 0 Then
                        If keepFeature Then Profil.Dispose()
                        keepFeature = False
                    End If

                    If keepFeature Then
                        ' A negative thickness extrudes the polyline against its normal by the cut
                        ' depth.
                        Profil.Thickness = -cuttingDepth
                        offsetDone = False

                        ' A rounded or chamfered edge on a downward-facing face, cut upward from
                        ' inside the part, becomes a ball-end feature. Only a radius changes the
                        ' geometry here. The elevation becomes FaceZ + FoundDepth, and the depth
                        ' works out to |FaceZ|. For example, FaceZ -12 and FoundDepth 6 give
                        ' elevation -6 and depth 12.
                        If (CornerRadius > 0 Or ChamferAngle > 0) And Abs(LoopFeature.DepthZ) > 0.001 * measureMultiFactor And LoopFeature.ToolDir = 1 And LoopFeature.FaceZ < LoopFeature.DepthZ And LoopFeature.FaceZ > solextents.MinPoint.Z And FaceNormal.Z < 0 Then
                            If CornerRadius > 0 Then
                                Suffix = Suffix.Replace("RND", "BALL")
                                elev = LoopFeature.FaceZ + FoundDepth
                                Profil.Elevation = elev
                                cuttingDepth = Abs(elev - FoundDepth)
                                Profil.Thickness = -cuttingDepth
                            End If
                        ElseIf (CornerRadius > 0 Or ChamferAngle > 0) And Abs(LoopFeature.DepthZ) > 0.001 * measureMultiFactor And LoopFeature.ToolDir = -1 And LoopFeature.FaceZ > LoopFeature.DepthZ And LoopFeature.FaceZ < solextents.MaxPoint.Z And FaceNormal.Z > 0 Then
                            If CornerRadius > 0 Then
                                Suffix = Suffix.Replace("RND", "BALL")
                                elev = LoopFeature.FaceZ + FoundDepth
                                Profil.Elevation = -elev
                                cuttingDepth = Abs(elev - FoundDepth)
                                Profil.Thickness = cuttingDepth
                            End If
                        ElseIf Settings.CutOutExtension > 0 And Not IsHoleLoop AndAlso _CurrentProfileEnt.GetType.Name.ToUpper = "POLYLINE" Then
                            'extend the cutout using the current profile
                            ProfileOut = CType(_CurrentProfileEnt, Polyline)
                            elev = Profil.Elevation
                            savedThickness = Profil.Thickness
                            Profil.Elevation = ProfileOut.Elevation
                            extended = False
                            Dim ExtendedEnt As Entity = SupportFunctions.ExtendCutOutUsingProfile(Profil, 0, 0, extended)
                            Profil = CType(ExtendedEnt.Clone, Polyline)
                            ExtendedEnt.Dispose()
                            Profil.Elevation = elev
                            Profil.Thickness = savedThickness
                            If extended And Abs(thickness - Abs(savedThickness)) < 0.001 * measureMultiFactor Then
                                Profil.Dispose()
                                Return Nothing
                            End If
                        End If

                        isEmbossed = False
                        ' A non-hole loop counts as embossed when its area times depth is below
                        ' 0.001, its depth is below the thickness, and its depth is below 0.1, all
                        ' scaled by the unit factor.
                        If Not IsHoleLoop And Profil.Area * cuttingDepth < 0.001 * measureMultiFactor And cuttingDepth < thickness And cuttingDepth < 0.1 * measureMultiFactor Then
                            isEmbossed = True
                        End If

                        'layer name from feature type
                        If IsHoleLoop Then
                            ' A circle wider than Settings.MaxDrillDiameter is named as a pocket
                            ' or a cutout instead of a drilled hole. It counts as a pocket when it
                            ' stops inside the part or is shallower than the thickness, and as a
                            ' cutout when it goes through.
                            If HoleDia > Settings.MaxDrillDiameter And Abs(HoleDia - Settings.MaxDrillDiameter) > 0.001 Then
                                If Abs(elev) - Abs(cuttingDepth) < Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z) And Abs(Abs(Abs(elev) - Abs(cuttingDepth)) - Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)) > 0.01 And Abs(elev + cuttingDepth - solextents.MaxPoint.Z) > 0.01 And Abs(elev + cuttingDepth - solextents.MinPoint.Z) > 0.01 Then
                                    LayName = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs) & Suffix
                                ElseIf Abs(thickness - Abs(cuttingDepth)) > 0.01 * measureMultiFactor Then
                                    LayName = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs) & Suffix
                                Else
                                    LayName = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs) & Suffix
                                End If
                            ElseIf LoopFeature.HoleTyp = "" Then
                                ' A plain hole whose elevation plus depth spans the part height is
                                ' a through hole, named with _Thru. The exception is when it ends
                                ' on the bottom face with a depth short of the full height. Any
                                ' other plain hole is named with its diameter and depth.
                                If Abs(Abs(elev) + Abs(cuttingDepth) - Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)) < 0.001 * measureMultiFactor Then
                                    If Abs(elev - cuttingDepth - solextents.MinPoint.Z) < 0.01 * measureMultiFactor And Abs(cuttingDepth - Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)) > 0.001 * measureMultiFactor Then
                                        LayName = "Hole" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(HoleDia), Settings.Decs) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs)
                                    Else
                                        LayName = "Hole" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(HoleDia), Settings.Decs) & "_Thru"
                                    End If
                                Else
                                    LayName = "Hole" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(HoleDia), Settings.Decs) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs)
                                End If
                            ElseIf LoopFeature.sinkAngle > 0 Then
                                ' A typed hole is named with its hole type, diameter and depth. It
                                ' also carries the sink angle when that angle is positive.
                                LayName = LoopFeature.HoleTyp & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(HoleDia), Settings.Decs) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs) & "_" & FormatNumber(LoopFeature.sinkAngle, 2)
                            Else
                                LayName = LoopFeature.HoleTyp & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(HoleDia), Settings.Decs) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs)
                            End If
                        ElseIf Abs(Abs(Profil.Elevation) + Abs(cuttingDepth) - thickness) < 0.001 Then
                            If Abs(elev) - Abs(cuttingDepth) < Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z) And Abs(Abs(elev) - Abs(cuttingDepth)) - Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z) > 0.01 And elev + cuttingDepth - solextents.MaxPoint.Z > 0.01 And elev + cuttingDepth - solextents.MinPoint.Z > 0.01 Then
                                If Suffix.ToUpper.Contains("RND") Or Suffix.ToUpper.Contains("CHF") Then
                                    LayName = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs) & Suffix
                                Else
                                    LayName = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs) & Suffix
                                End If
                            ElseIf Suffix.ToUpper.Contains("BALL") Then
                                LayName = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs) & Suffix
                            ElseIf Abs(cuttingDepth - thickness) > 0.01 Then
                                If Suffix.ToUpper.Contains("RND") Or Suffix.ToUpper.Contains("CHF") Then
                                    LayName = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs) & Suffix
                                Else
                                    LayName = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs) & Suffix
                                End If
                            Else
                                LayName = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs) & Suffix
                            End If
                        ElseIf isEmbossed Then
                            LayName = "EmBossed" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs)
                        Else
                            ' A loop cut from below that ends on the top face is a cutout. A loop
                            ' with a suffix is a Profile when it touches the part sides and a
                            ' pocket or cutout when inside. Any other loop is a pocket.
                            If LoopFeature.ToolDir = -1 And Abs(elev - cuttingDepth - solextents.MaxPoint.Z) < 0.01 Then
                                LayName = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs) & Suffix
                            ElseIf Suffix <> "" Then
                                If Suffix.ToUpper.Contains("BALL") Then
                                    If Not IsInsideSolid Then
                                        LayName = "Profile" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs) & Suffix
                                    Else
                                        LayName = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs) & Suffix
                                    End If

                                    ' A ball-end pocket also gets a clone on a matching PktInside
                                    ' layer. The clone is appended to BTR, transformed by mat and
                                    ' added to Features. The main layer name then loses everything
                                    ' from _BALL on, so PktCutOut…_6.00_BALL_3.00 becomes
                                    ' PktCutOut…_6.00.
                                    If LayName.ToUpper.Contains("PKTCUTOUT") And LayName.ToUpper.Contains("_BALL") Then
                                        'add an inside pocket copy of the profile
                                        Dim InsideLayName As String = LayName
                                        InsideLayName = InsideLayName.Replace("PktCutOut", "PktInside")
                                        If Not LT.Has(InsideLayName) Then
                                            ltr = New LayerTableRecord
                                            ltr.Name = InsideLayName
                                            LT.Add(ltr)
                                            Trans.AddNewlyCreatedDBObject(ltr, True)
                                        End If
                                        Dim InsidePline As Polyline = CType(Profil.Clone, Polyline)
                                        InsidePline.Layer = InsideLayName
                                        BTR.AppendEntity(InsidePline)
                                        Trans.AddNewlyCreatedDBObject(InsidePline, True)
                                        ' The appended clone is fetched through Trans for write
                                        ' before it is transformed.
                                        InsidePline = Trans.GetObject(InsidePline.ObjectId, OpenMode.ForWrite)
                                        InsidePline.TransformBy(mat)
                                        Features.Add(InsidePline)
                                        LayName = LayName.Substring(0, LayName.ToUpper.IndexOf("_BALL"))
                                    End If
                                Else
                                    If Not IsInsideSolid Then
                                        LayName = "Profile" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs) & Suffix
                                    Else
                                        LayName = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs) & Suffix
                                    End If

                                    ' A rounded loop whose depth is within 0.1 of its radius is
                                    ' offset by the radius. Duplicate points are scrubbed first
                                    ' and the winding is made counter-clockwise, with a reverse
                                    ' when the normal points down, so the sign of the offset picks
                                    ' a consistent side. Profile layers use +CornerRadius and
                                    ' others use -CornerRadius. Only the first offset curve is
                                    ' kept, and offsetDone stops the repeat near the end.
                                    If cuttingDepth > 0 And CornerRadius > 0 And Abs(cuttingDepth - CornerRadius) < 0.1 * measureMultiFactor And LayName.ToUpper.Contains("_RND") Then
                                        ScrubPlineForDuplicatePoints(Profil)
                                        SupportFunctions.MakePlineInCCWDir(Profil, Nothing)
                                        If Profil.Normal.Z < 0 Then
                                            Profil.ReverseCurve()
                                        End If
                                        If LayName.ToUpper.Contains("PROFILE") Then
                                            offsetCurves = Profil.GetOffsetCurves(CornerRadius)
                                            If offsetCurves.Count > 0 Then
                                                Profil.Dispose()
                                                Profil = CType(offsetCurves(0).Clone, Polyline)
                                                offsetCurves.Dispose()
                                                offsetDone = True
                                            End If
                                        Else
                                            offsetCurves = Profil.GetOffsetCurves(-CornerRadius)
                                            If offsetCurves.Count > 0 Then
                                                Profil.Dispose()
                                                Profil = CType(offsetCurves(0).Clone, Polyline)
                                                offsetCurves.Dispose()
                                                offsetDone = True
                                            End If
                                        End If
                                    End If
                                End If
                            Else
                                LayName = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cuttingDepth), Settings.Decs)
                            End If
                        End If

                        ' The layer record is created and added to LT only when no layer of that
                        ' name exists yet, so repeated features share one layer.
                        If Not LT.Has(LayName) Then
                            ltr = New LayerTableRecord
                            ltr.Name = LayName
                            LT.Add(ltr)
                            Trans.AddNewlyCreatedDBObject(ltr, True)
                        End If
                        Profil.Layer = LayName

                        'feature starting on the bottom face
                        If (Abs(LoopFeature.FaceZ - solextents.MinPoint.Z) < 0.01 * measureMultiFactor Or Abs(LoopFeature.FaceZ - LoopFeature.depth * LoopFeature.DepthDir - solextents.MinPoint.Z) < 0.001 * measureMultiFactor) And LoopFeature.DepthZ < solextents.MaxPoint.Z And LoopFeature.FaceZ < LoopFeature.DepthZ And LoopFeature.ToolDir = 1 Then
                            featMin = LoopFeature.minpt
                            featMax = LoopFeature.maxpt
                            ' If this loop's box lies within the feature's recorded box, either
                            ' inset by more than 0.01 or flush within 0.001 on each side, only a
                            ' counterbore flips to cutting from below.
                            If (minpt.X > featMin.X And Abs(minpt.X - featMin.X) > 0.01 * measureMultiFactor Or Abs(minpt.X - featMin.X) < 0.001 * measureMultiFactor) And
                                (maxpt.X < featMax.X And Abs(maxpt.X - featMax.X) > 0.01 * measureMultiFactor Or Abs(maxpt.X - featMax.X) < 0.001 * measureMultiFactor) And
                                (minpt.Y > featMin.Y And Abs(minpt.Y - featMin.Y) > 0.01 * measureMultiFactor Or Abs(minpt.Y - featMin.Y) < 0.001 * measureMultiFactor) And
                                (maxpt.Y < featMax.Y And Abs(maxpt.Y - featMax.Y) > 0.01 * measureMultiFactor Or Abs(maxpt.Y - featMax.Y) < 0.001 * measureMultiFactor) Then
                                If LoopFeature.HoleTyp.ToUpper = "CBORE" Then
                                    LoopFeature.ToolDir = -1
                                End If
                            Else
                                ' Any other bottom-face loop is cut from below, with one
                                ' exception: when HMIApp is false, a plain blind hole at
                                ' full-thickness DepthZ, clear of all four part sides, keeps
                                ' ToolDir 1.
                                If Not (Not HMIApp And LoopFeature.isHole And LoopFeature.HoleTyp = "" And LoopFeature.DepthDir = 1 And LoopFeature.depth < thickness And Abs(thickness - Abs(LoopFeature.DepthZ)) < 0.01 * measureMultiFactor And
                                    minpt.X > solextents.MinPoint.X And Abs(minpt.X - solextents.MinPoint.X) > 0.01 * measureMultiFactor And
                                    maxpt.X < solextents.MaxPoint.X And Abs(maxpt.X - solextents.MaxPoint.X) > 0.01 * measureMultiFactor And
                                    minpt.Y > solextents.MinPoint.Y And Abs(minpt.Y - solextents.MinPoint.Y) > 0.01 * measureMultiFactor And
                                    maxpt.Y < solextents.MaxPoint.Y And Abs(maxpt.Y - solextents.MaxPoint.Y) > 0.01 * measureMultiFactor) Then
                                    LoopFeature.ToolDir = -1
                                End If
                            End If
                        End If

                        ' Colour index 7 marks loops cut from above, full-depth cutouts without
                        ' radius or chamfer, and the cases converted below. Colour index 8 marks
                        ' the remaining loops cut from below.
                        If LoopFeature.ToolDir = 1 Then
                            Profil.ColorIndex = 7
                        ElseIf Profil.Layer.ToUpper.StartsWith("CUTOUT") And Not Profil.Layer.ToUpper.Contains("RND") And Not Profil.Layer.ToUpper.Contains("CHF") Then
                            Profil.ColorIndex = 7
                        ElseIf LoopFeature.isHole And LoopFeature.HoleTyp = "" Then
                            ' This applies to a plain hole whose depth, DepthZ and FaceZ are all
                            ' short of the thickness, in a solid spanning Z 0 down to -thickness.
                            ' The hole is kept at the solid's top only when it starts there
                            ' cutting down. Otherwise it becomes a through hole from Z 0.
                            If Abs(LoopFeature.depth) < thickness And Abs(Abs(LoopFeature.depth) - thickness) > 0.001 * measureMultiFactor And
                                (Abs(LoopFeature.DepthZ) < thickness And Abs(Abs(LoopFeature.DepthZ) - thickness) > 0.001 * measureMultiFactor) And
                                (Abs(LoopFeature.FaceZ) < thickness And Abs(Abs(LoopFeature.FaceZ) - thickness) > 0.001 * measureMultiFactor) And
                                Abs(Abs(SolMax.Z) - 0) < 0.001 * measureMultiFactor And Abs(Abs(SolMin.Z) - thickness) < 0.001 * measureMultiFactor Then
                                If LoopFeature.DepthDir = -1 And LoopFeature.ToolDir = -1 And LoopFeature.Exterior And Abs(LoopFeature.FaceZ - SolMax.Z) < 0.001 * measureMultiFactor Then
                                    Profil.Elevation = SolMax.Z
                                Else
                                    'make it a through hole
                                    Dim UsPos As Integer = Profil.Layer.IndexOf("_")
                                    UsPos = Profil.Layer.IndexOf("_", UsPos + 1)
                                    If UsPos < 0 Then UsPos = Profil.Layer.IndexOf("_")
                                    LayName = Profil.Layer.Substring(0, UsPos)
                                    LayName &= "_Thru"
                                    If Not LT.Has(LayName) Then
                                        ltr = New LayerTableRecord
                                        ltr.Name = LayName
                                        LT.Add(ltr)
                                        Trans.AddNewlyCreatedDBObject(ltr, True)
                                    End If
                                    Profil.Layer = LayName
                                    LoopFeature.depth = thickness
                                    LoopFeature.DepthZ = -thickness
                                    LoopFeature.FaceZ = 0
                                    Profil.Thickness = -thickness
                                    Profil.Elevation = 0
                                End If

                                VertPts = New Collection
                                VertBulges = New Collection
                                ' A polyline facing -Z is turned to face +Z. Its points are
                                ' captured as world 3D points and 1-based bulges before the normal
                                ' changes, then written back as X and Y. The bulges are negated
                                ' because arcs seen from the opposite side turn the other way.
                                If Profil.Normal.Z < 0 Then
                                    For vx = 0 To Profil.NumberOfVertices - 1
                                        ppt = Profil.GetPoint3dAt(vx)
                                        VertPts.Add(ppt)
                                        bulge = Profil.GetBulgeAt(vx)
                                        VertBulges.Add(bulge)
                                    Next
                                    Profil.Normal = New Vector3d(0, 0, 1)
                                    For vx = 0 To Profil.NumberOfVertices - 1
                                        ppt = VertPts(vx + 1)
                                        pt2d = New Point2d(ppt.X, ppt.Y)
                                        Profil.SetPointAt(vx, pt2d)
                                        Profil.SetBulgeAt(vx, -VertBulges(vx + 1))
                                    Next
                                End If
                                Profil.ColorIndex = 7
                            Else
                                Profil.ColorIndex = 8
                            End If
                        Else
                            ' A non-hole loop placed above the part's top becomes a full-thickness
                            ' cutout from Z 0. For a loop facing -Z, this also requires its face
                            ' strictly between the part's top and bottom and DepthZ short of the
                            ' thickness. The loop is then flipped to +Z as above.
                            If (Not LoopFeature.isHole And Profil.Elevation > solextents.MaxPoint.Z And Profil.Normal.Z > 0 And Abs(Profil.Elevation - solextents.MaxPoint.Z) > 0.001 * measureMultiFactor) Or
                                (Not LoopFeature.isHole And Profil.Elevation > solextents.MaxPoint.Z And Profil.Normal.Z < 0 And Abs(Profil.Elevation - solextents.MaxPoint.Z) > 0.001 * measureMultiFactor And
                                LoopFeature.FaceZ < solextents.MaxPoint.Z And Abs(LoopFeature.FaceZ - solextents.MaxPoint.Z) > 0.001 * measureMultiFactor And
                                LoopFeature.FaceZ > solextents.MinPoint.Z And Abs(LoopFeature.FaceZ - solextents.MinPoint.Z) > 0.001 * measureMultiFactor And
                                Abs(LoopFeature.DepthZ) < thickness) Then
                                LayName = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(thickness), Settings.Decs)
                                If Not LT.Has(LayName) Then
                                    ltr = New LayerTableRecord
                                    ltr.Name = LayName
                                    LT.Add(ltr)
                                    Trans.AddNewlyCreatedDBObject(ltr, True)
                                End If
                                Profil.Layer = LayName
                                LoopFeature.depth = thickness
                                LoopFeature.DepthZ = -thickness
                                LoopFeature.FaceZ = 0
                                Profil.Thickness = -thickness
                                Profil.Elevation = 0

                                VertPts = New Collection
                                VertBulges = New Collection
                                If Profil.Normal.Z < 0 Then
                                    For vx = 0 To Profil.NumberOfVertices - 1
                                        ppt = Profil.GetPoint3dAt(vx)
                                        VertPts.Add(ppt)
                                        bulge = Profil.GetBulgeAt(vx)
                                        VertBulges.Add(bulge)
                                    Next
                                    Profil.Normal = New Vector3d(0, 0, 1)
                                    For vx = 0 To Profil.NumberOfVertices - 1
                                        ppt = VertPts(vx + 1)
                                        pt2d = New Point2d(ppt.X, ppt.Y)
                                        Profil.SetPointAt(vx, pt2d)
                                        Profil.SetBulgeAt(vx, -VertBulges(vx + 1))
                                    Next
                                End If
                                Profil.ColorIndex = 7
                            Else
                                Profil.ColorIndex = 8
                            End If
                        End If

                        'offset a rounded profile by its corner radius
                        If Not offsetDone And cuttingDepth > 0 And CornerRadius > 0 And Abs(cuttingDepth - CornerRadius) < 0.1 * measureMultiFactor And LayName.ToUpper.Contains("_RND") Then
                            ScrubPlineForDuplicatePoints(Profil)
                            SupportFunctions.MakePlineInCCWDir(Profil, Nothing)
                            If Profil.Normal.Z < 0 Then
                                Profil.ReverseCurve()
                            End If
                            If LayName.ToUpper.Contains("PROFILE") Then
                                offsetCurves = Profil.GetOffsetCurves(CornerRadius)
                                If offsetCurves.Count > 0 Then
                                    Profil.Dispose()
                                    Profil = CType(offsetCurves(0).Clone, Polyline)
                                    offsetCurves.Dispose()
                                End If
                            Else
                                offsetCurves = Profil.GetOffsetCurves(-CornerRadius)
                                If offsetCurves.Count > 0 Then
                                    Profil.Dispose()
                                    Profil = CType(offsetCurves(0).Clone, Polyline)
                                    offsetCurves.Dispose()
                                End If
                            End If
                        End If

                        ' result stays Nothing whenever keepFeature is false, so a dropped loop
                        ' returns Nothing without an exception.
                        result = Profil
                    End If
                End Using
            End Using
        End Using

        Return result
    End Function

End Class
