' Recognises two kinds of machined feature in a 3D solid by reading its boundary-representation
' faces, edges and bounding boxes. IsPocketScrew looks for a flat top or bottom face outlined by
' one half-circle arc and three straight edges, one of which is a chord as long as the arc's
' diameter. It then looks for a cylindrical side face, and on a match builds a two-vertex polyline
' with thickness on a layer named from the bore size, tags it with xdata, transforms it by mat and
' adds it to Features. IsDoorLatch only answers True or False from face counts, edge counts and
' face shapes. IsPocketScrew writes through the shared Trans, LT, DB and BTR members, so these
' must be ready before it is called.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports BR = Autodesk.AutoCAD.BoundaryRepresentation

Partial Public Class CabRec

#Region "FUNCTIONS - PARRAMETRIC PROCESSOR"

    ''' <summary>
    ''' Returns True once the half-round profile and a cylindrical wall are confirmed. If
    ''' WaitToProcess is True it returns at that point without creating anything. maxPt and minPt
    ''' are the solid's bounds, and topZ and botZ are the heights where the profile face may lie.
    ''' </summary>
    Private Function IsPocketScrew(ByRef Features As Collection, solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d, minPt As Point3d, solextents As Extents3d, mat As Matrix3d, Optional WaitToProcess As Boolean = False) As Boolean

        Dim CYLinder As Boolean = False
        ' The tolerance scales with Units: a Units value of 1 gives 0.001, and a value of 25.4
        ' gives 0.0254.
        Dim TOLERmin As Double = 0.001 * Units
        Dim ARCcount As Integer = 0
        Dim LINcount As Integer = 0
        Dim facecount As Integer = 0
        Dim zflip As Boolean = False
        Dim CYLfound As Boolean
        Dim ARCPoint As Point3d
        Dim LINEPoint As Point3d
        Dim PLANEnormal As Vector3d
        Dim CUTplane As Plane = Nothing
        Dim CYLt As Double
        Dim CYLw As Double
        Dim CYLh As Double
        Dim LINEw As Double
        Dim LINEh As Double
        ' Faces, loops and edges come from this Brep and are disposed with it, so none of them may
        ' be kept after the Using ends.
        Using BRP As New BR.Brep(solt)

            ' Any face count other than 7 or 8 returns False without inspecting any faces.
            If BRP.Faces.Count <> 7 And BRP.Faces.Count <> 8 Then
                CYLinder = False
                Return CYLinder
            End If

            facecount = 0


            For Each FAC As BR.Face In BRP.Faces
                Dim lineMatch As Boolean = False
                Dim arcMatch As Boolean = False
                ' These counters are reset for every face, so the test after the Try describes
                ' only the current face.
                ARCcount = 0
                LINcount = 0
                Using FACButt As BR.Face = FAC
                    ' A Brep exception while reading this face is caught and ignored, so the face
                    ' simply counts as not matching.
                    Try
                        Dim pt1 As Point3d
                        Dim pt2 As Point3d
                        With FAC.BoundBlock
                            pt1 = .GetMinimumPoint
                            pt2 = .GetMaximumPoint
                        End With

                        ' Both Z values of the face's bounding box must equal the solid's top Z or
                        ' its bottom Z, which means the face is flat and lies on one of the two
                        ' ends.
                        If (Math.Abs(pt2.Z - maxPt.Z) < TOLERmin And Math.Abs(pt1.Z - maxPt.Z) < TOLERmin) _
                        Or (Math.Abs(pt1.Z - minPt.Z) < TOLERmin And Math.Abs(pt2.Z - minPt.Z) < TOLERmin) Then
                            If FAC.Loops.Count = 1 Then
                                If FAC.Loops(0).Edges.Count = 4 Then
                                    ' The face must also lie at topZ or botZ, not merely at the
                                    ' solid's extreme.
                                    If (Math.Abs(pt2.Z - topZ) < TOLERmin And Math.Abs(pt1.Z - topZ) < TOLERmin) _
                                        Or (Math.Abs(pt2.Z - botZ) < TOLERmin And Math.Abs(pt1.Z - botZ) < TOLERmin) Then
                                        ' Picks the end that is nearer its expected height. With
                                        ' maxPt.Z=18, topZ=18, minPt.Z=0 and botZ=5, the test is 0
                                        ' < 5, so the normal is +Z. With topZ=15 and botZ=0, the
                                        ' test is 3 < 0, which is false, so zflip is set and the
                                        ' normal is -Z.
                                        If Math.Abs(maxPt.Z - topZ) < Math.Abs(minPt.Z - botZ) Then
                                            zflip = False
                                        Else
                                            zflip = True
                                        End If
                                        If zflip Then
                                            PLANEnormal = New Vector3d(0, 0, -1)
                                        Else
                                            PLANEnormal = New Vector3d(0, 0, 1)
                                        End If
                                        ' This plane passes through the origin with the chosen
                                        ' normal and is used later to turn the 3D points into
                                        ' polyline vertices.
                                        CUTplane = New Plane(New Point3d(0, 0, 0), PLANEnormal)
                                        Using LOOPtrans As BR.BoundaryLoop = FAC.Loops(0)
                                            For Each curedge As BR.Edge In LOOPtrans.Edges
                                                Using eetrans = curedge
                                                    Dim cur3d As ExternalCurve3d = eetrans.Curve
                                                    Using cur3dtrans = cur3d
                                                        If cur3d.IsCircularArc Then
                                                            ' Only arcs whose parameter span is π within
                                                            ' tolerance are accepted, which means half circles.
                                                            If Math.Abs(Math.Abs(cur3d.GetParameterOf(cur3d.StartPoint) - cur3d.GetParameterOf(cur3d.EndPoint)) - Math.PI) < TOLERmin Then
                                                                ARCcount += 1
                                                                Dim carc3d As CircularArc3d = cur3d.NativeCurve
                                                                Using carc3dtemp = carc3d
                                                                    ' CYLt is the diameter. CYLw and CYLh are the X and
                                                                    ' Y spans between the arc's endpoints. A radius-5
                                                                    ' arc from (0,0) to (10,0) gives CYLt=10, CYLw=10
                                                                    ' and CYLh=0. If the loop holds several half-circle
                                                                    ' arcs, the last one wins.
                                                                    CYLt = carc3d.Radius * 2
                                                                    ARCPoint = carc3d.Center
                                                                    CYLw = Math.Abs(carc3d.StartPoint.X - carc3d.EndPoint.X)
                                                                    CYLh = Math.Abs(carc3d.StartPoint.Y - carc3d.EndPoint.Y)
                                                                    arcMatch = True
                                                                End Using
                                                            End If
                                                        End If
                                                    End Using
                                                End Using
                                            Next
                                        End Using

                                        'get a line that is a chord
                                        If arcMatch Then
                                            ' This second pass over the same loop is needed
                                            ' because the chord test compares lengths against
                                            ' CYLt, which is only known after the arc pass.
                                            Using LOOPtrans As BR.BoundaryLoop = FAC.Loops(0)
                                                For Each curedge As BR.Edge In LOOPtrans.Edges
                                                    Using eetrans = curedge
                                                        Dim cur3d As ExternalCurve3d = eetrans.Curve
                                                        Using cur3dtrans = cur3d
                                                            If cur3d.IsLine Or cur3d.IsLineSegment Then   'only one chord on bottom and top
                                                                ' LINcount counts every straight edge of the loop,
                                                                ' not only the chord.
                                                                LINcount += 1
                                                                ' The length measured between the line's start and
                                                                ' end parameters must equal the diameter within
                                                                ' tolerance.
                                                                If Math.Abs(cur3d.GetLength(cur3d.GetParameterOf(cur3d.StartPoint), cur3d.GetParameterOf(cur3d.EndPoint), TOLERmin / 10) - CYLt) < TOLERmin Then
                                                                    ' These spans are absolute values, so a chord
                                                                    ' running in the opposite direction still matches. A
                                                                    ' chord from (10,0) to (0,0) gives LINEw=10 and
                                                                    ' LINEh=0, matching the arc above.
                                                                    LINEw = Math.Abs(cur3d.StartPoint.X - cur3d.EndPoint.X)
                                                                    LINEh = Math.Abs(cur3d.StartPoint.Y - cur3d.EndPoint.Y)
                                                                    'chord has same 2d component of length as cyl face
                                                                    If Math.Abs(CYLw - LINEw) < TOLERmin And Math.Abs(CYLh - LINEh) < TOLERmin Then

                                                                        ' The chord's midpoint becomes the polyline's first
                                                                        ' vertex. For (0,0)-(10,0) it is (5,0) at the
                                                                        ' chord's Z.
                                                                        LINEPoint = New Point3d((cur3d.StartPoint.X + cur3d.EndPoint.X) / 2, (cur3d.StartPoint.Y + cur3d.EndPoint.Y) / 2, cur3d.StartPoint.Z)
                                                                        lineMatch = True
                                                                    End If
                                                                End If
                                                            End If

                                                        End Using
                                                    End Using
                                                Next
                                            End Using
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                    End Try

                    ' ARCcount and LINcount are reset for each face, so this passes when this
                    ' face has exactly one half-circle edge and three straight edges.
                    If ARCcount = 1 And LINcount = 3 And arcMatch And lineMatch Then

                        ' Searches every face of the solid for the cylindrical wall, not only the
                        ' faces next to the profile.
                        CYLfound = False
                        For Each Bface As BR.Face In BRP.Faces
                            Using BfaceButt As BR.Face = Bface
                                Dim ptn1 As Point3d
                                Dim ptn2 As Point3d
                                With Bface.BoundBlock
                                    ptn1 = .GetMinimumPoint
                                    ptn2 = .GetMaximumPoint
                                End With
                                ' Only faces with real height that lie between the solid's top
                                ' and bottom Z, within tolerance, are tested as the cylindrical wall.
                                If Math.Abs(ptn1.Z - ptn2.Z) > TOLERmin And ptn2.Z < maxPt.Z + TOLERmin And ptn1.Z > minPt.Z - TOLERmin Then
                                    ' The surface is cloned so it can be tested and disposed on
                                    ' its own.
                                    Using ex3d As ExternalBoundedSurface = Bface.Surface.Clone()
                                        If ex3d.IsCylinder Then
                                            CYLinder = True
                                            CYLfound = True
                                        End If
                                    End Using
                                End If
                            End Using
                            ' The search stops at the first cylindrical face.
                            If CYLfound Then Exit For
                        Next
                        ' The flag is cleared so the outer loop keeps going unless a polyline is
                        ' created below.
                        CYLfound = False

                        If CYLinder Then
                            CYLinder = True

                            ' Returning here comes before any layer, registered app or entity is
                            ' created, so the database is left untouched.
                            If WaitToProcess Then
                                Return CYLinder
                            End If

                            Dim CYLt1 As Double = CYLt
                            ' The bore depth is the full Z height of the solid.
                            Dim CYLl1 As Double = Math.Abs(maxPt.Z - minPt.Z)
                            'add new entity with these values.

                            Dim PbX As Polyline = New Polyline
                            'add new entity with these values.

                            Dim ltName As String
                            PbX.SetDatabaseDefaults()
                            PbX.Normal = PLANEnormal
                            ' Same-sized bores share a layer. For example, if the converted
                            ' diameter and depth format as 10.00 and 18.00 and CutPlaneLayerName
                            ' is X, the layer is PBoreX_10.00_18.00.
                            ltName = "PBore" + CutPlaneLayerName + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(CYLt1), Settings.Decs) + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(CYLl1), Settings.Decs)
                            ' A layer is created only when the name is new. LT.Add needs LT to be
                            ' open for write already.
                            If LT.Has(ltName) = False Then
                                Dim ltRec As New LayerTableRecord
                                ltRec.Name = ltName
                                LT.Add(ltRec)
                                Trans.AddNewlyCreatedDBObject(ltRec, True)
                            End If
                            PbX.Layer = ltName

                            ' The two vertices, chord midpoint then arc centre, are projected onto
                            ' CUTplane. A bulge of 0 makes the segment between them straight.
                            Dim LINEPoint2d As Point2d = LINEPoint.Convert2d(CUTplane)
                            PbX.AddVertexAt(PbX.NumberOfVertices, LINEPoint2d, 0, 0, 0)
                            Dim ARCPoint2d As Point2d = ARCPoint.Convert2d(CUTplane)
                            PbX.AddVertexAt(PbX.NumberOfVertices, ARCPoint2d, 0, 0, 0)
                            PbX.Closed = False
                            Dim zpos As Double
                            ' Elevation is measured along the normal. With a -Z normal, the bottom
                            ' at minPt.Z therefore has elevation -minPt.Z. In both cases a
                            ' negative thickness extrudes against the normal, back through the
                            ' solid. For example, with a +Z normal, maxPt.Z=18 and minPt.Z=0, the
                            ' polyline spans Z 18 down to 0.
                            If zflip Then
                                zpos = -minPt.Z
                                PbX.Thickness = -CYLl1
                                PbX.Elevation = zpos
                            Else
                                zpos = maxPt.Z
                                PbX.Thickness = -CYLl1
                                PbX.Elevation = zpos
                            End If
                            ' The app name must be registered before xdata can use it. The table
                            ' is upgraded to write only when the record is missing.
                            Dim RAT As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
                            ' Check to see whether it already exists 
                            ' and create it if it doesn't
                            Dim regAppName As String = "ZALRELIO_PREDEF"   'dont change this
                            If Not RAT.Has(regAppName) Then
                                RAT.UpgradeOpen()
                                Dim RAR As New RegAppTableRecord
                                RAR.Name = regAppName
                                RAT.Add(RAR)
                                Trans.AddNewlyCreatedDBObject(RAR, True)
                            End If
                            Dim appNameCode As Integer = 1001 ' xdata code for the application name, always 1001
                            Dim stringCode As Integer = 1000 ' xdata code for a string value, always 1000
                            ' Xdata must start with the 1001 app-name entry, followed by its
                            ' values.
                            Dim rb As New ResultBuffer( _
                                New TypedValue(appNameCode, regAppName), _
                                New TypedValue(stringCode, "PD"))

                            ' The "PD" tag under ZALRELIO_PREDEF marks this polyline as a recognised
                            ' pocket bore.
                            PbX.XData = rb
                            rb.Dispose()

                            ' The polyline is added to BTR and the transaction before it is
                            ' reopened for write by its ObjectId and transformed.
                            BTR.AppendEntity(PbX)
                            Trans.AddNewlyCreatedDBObject(PbX, True)
                            PbX = Trans.GetObject(PbX.ObjectId, OpenMode.ForWrite)
                            ' Vertices and elevation were computed from the given points, and mat
                            ' is applied to the finished entity.
                            PbX.TransformBy(mat)
                            ' Features receives the polyline as it now sits in the database.
                            Features.Add(PbX)


                            ' Setting this flag ends the outer face loop, so at most one polyline
                            ' is created per call.
                            CYLfound = True
                        End If

                        '--------------
                    End If
                    facecount += 1
                End Using
                If CYLfound Then
                    Exit For
                End If

            Next

        End Using

        ' False means no face passed every test. True means a polyline was created, or a match was
        ' found with WaitToProcess set.
        Return CYLinder

    End Function

    ''' <summary>
    ''' Reports whether the solid has 14 faces, a single-loop eight-edged face of constant X or Y,
    ''' and single-loop top and bottom faces whose bounding boxes are square in plan. Nothing is
    ''' created.
    ''' </summary>
    Private Function IsDoorLatch(solt As Solid3d, oextents As Extents3d) As Boolean
        ' This tolerance is ten times looser than the one in IsPocketScrew.
        Dim TOLERmin As Double = 0.01 * Units
        Dim condition As Boolean = False
        Dim topface As Boolean = False
        Dim botface As Boolean = False
        Dim frontface As Boolean = False
        Using BRP As New BR.Brep(solt)
            ' Any other face count returns False before any face is read.
            If BRP.Faces.Count <> 14 Then 'which is 6     8-sided
                condition = False
                Return condition
            End If
            For Each curFace As BR.Face In BRP.Faces
                Using faceUse As BR.Face = curFace
                    Try
                        Dim minpt As Point3d
                        Dim maxpt As Point3d
                        With curFace.BoundBlock
                            minpt = .GetMinimumPoint
                            maxpt = .GetMaximumPoint
                        End With
                        ' For a face of constant X, this branch and the next pick whichever X side
                        ' of the extents is nearer, and both set the same flag. With extents X
                        ' 0..20, a face at X=19 takes this branch because 1 < 19. Faces of
                        ' constant X never reach the Y or Z tests.
                        If Math.Abs(minpt.X - maxpt.X) < TOLERmin And (Math.Abs(minpt.X - oextents.MaxPoint.X) < Math.Abs(minpt.X - oextents.MinPoint.X)) Then
                            If curFace.Loops.Count = 1 And curFace.Loops(0).Edges.Count = 8 Then
                                frontface = True
                            End If
                        ElseIf Math.Abs(minpt.X - maxpt.X) < TOLERmin And (Math.Abs(minpt.X - oextents.MinPoint.X) < Math.Abs(minpt.X - oextents.MaxPoint.X)) Then
                            If curFace.Loops.Count = 1 And curFace.Loops(0).Edges.Count = 8 Then
                                frontface = True
                            End If

                        ElseIf Math.Abs(minpt.Y - maxpt.Y) < TOLERmin And (Math.Abs(minpt.Y - oextents.MaxPoint.Y) < Math.Abs(minpt.Y - oextents.MinPoint.Y)) Then
                            If curFace.Loops.Count = 1 And curFace.Loops(0).Edges.Count = 8 Then
                                frontface = True
                            End If
                        ElseIf Math.Abs(minpt.Y - maxpt.Y) < TOLERmin And (Math.Abs(minpt.Y - oextents.MinPoint.Y) < Math.Abs(minpt.Y - oextents.MaxPoint.Y)) Then
                            If curFace.Loops.Count = 1 And curFace.Loops(0).Edges.Count = 8 Then
                                frontface = True
                            End If

                        ElseIf Math.Abs(minpt.Z - maxpt.Z) < TOLERmin And (Math.Abs(minpt.Z - oextents.MinPoint.Z) < TOLERmin) Then
                            If curFace.Loops.Count = 1 Then
                                If Math.Abs(Math.Abs(maxpt.X - minpt.X) - Math.Abs(maxpt.Y - minpt.Y)) < TOLERmin Then
                                    botface = True

                                End If
                            End If
                        ElseIf Math.Abs(minpt.Z - maxpt.Z) < TOLERmin And (Math.Abs(maxpt.Z - oextents.MaxPoint.Z) < TOLERmin) Then
                            If curFace.Loops.Count = 1 Then
                                If Math.Abs(Math.Abs(maxpt.X - minpt.X) - Math.Abs(maxpt.Y - minpt.Y)) < TOLERmin Then
                                    topface = True

                                End If
                            End If
                        End If


                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                    End Try
                End Using

                ' The flags are never cleared, so once all three are set the result stays True for
                ' the remaining faces.
                If botface And topface And frontface Then condition = True


            Next
        End Using


        ' Errors raised by the Brep on single faces are ignored, so those faces only count as not
        ' matching.
        Return condition


    End Function

#End Region

End Class
