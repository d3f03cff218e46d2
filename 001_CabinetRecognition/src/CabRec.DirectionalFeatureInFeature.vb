' Splits a 3D solid that reaches otopZ or obotZ into stacked pieces at the depths of its
' intermediate horizontal faces, re-unites pieces that line up again, and records what is left as
' separate features. One Brep pass over the faces gathers flags (top and bottom faces with their
' largest areas, loop edge counts, a tilted planar face spanning the full thickness) and a list of
' intermediate depths ordered from highest to lowest Z. Those flags decide whether the method
' exits untouched and whether slicing runs from the top or from the bottom. Every new solid goes
' through the class's shared BTR and Trans, and its ID is kept in NewBoolSolIDs so later steps, or
' a failure, can reopen or erase it. When more than one piece remains, each survivor is appended
' to the caller's BoolSolIDs with one FeatureInfo in FeatInFeatTopCol, and the ByRef inx,
' BoolSolCnt and solt all move on to the next solid.
Imports System.Math
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports System
Imports System.Runtime.InteropServices
Imports System.Collections.Generic
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Colors

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Collections.ObjectModel

Partial Public Class CabRec
    ''' <summary>
    ''' Needs Trans and BTR to be open, since every piece is appended to them. Each early Exit Sub
    ''' before slicing leaves solt, BoolSolIDs, BoolSolCnt, inx and FeatInFeatTopCol untouched. Only
    ''' the path where two or more pieces survive changes the ByRef arguments: BoolSolIDs grows,
    ''' BoolSolCnt counts up, inx advances by one and solt is disposed and reopened as
    ''' BoolSolIDs(inx).
    ''' </summary>
    Private Sub MakeDirectionalFeatureInFeature(ByRef inx As Integer, ByRef BoolSolIDs() As ObjectId, ByRef BoolSolCnt As Integer, ByRef solt As Solid3d, _
                                                            ByVal otopZ As Double, ByVal obotZ As Double, ByVal mat As Matrix3d, ByVal CutPlaneLayerName As String, _
                                                            ByRef FeatInFeatTopCol As Collection)

        Dim plnDepth As Double
        Dim depth As Double
        Dim brp3d As Brep
        Dim brpFc As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim brpLp As BoundaryLoop
        Dim DirectionalFeature As Boolean = False
        Dim SolidOK As Boolean
        Dim Bbox3d As Autodesk.AutoCAD.Geometry.BoundBlock3d = Nothing
        ' Holds one FaceInxZ per distinct intermediate depth. The insertion code keeps it ordered
        ' by FaceZ from highest to lowest, and the slicing loop depends on that order.
        Dim faceDepthCollect As New Collection
        Dim FaceInx As Integer = 0
        Dim faceItem As New FaceInxZ
        Dim faceInxTST As New FaceInxZ
        Dim Area As Double
        ' A sentinel far below any real area. It stays at this value when no top face is found, so
        ' the later AreaFaceBOT > AreaFaceTOP test picks slicing from the bottom only when a
        ' bottom face was actually measured.
        Dim AreaFaceTOP As Double = -9999999.9
        Dim AreaFaceBOT As Double = -9999999.9
        Dim Add As Boolean
        Dim factor As Double = 1.0
        Dim mult As Double
        Dim DepthLoops As Integer
        Dim DepthEdges As Integer
        Dim TOPDepth As Boolean = False
        Dim BOTDepth As Boolean = False
        Dim TwoUnEqualAreasFaces As Boolean = False
        ' Starts True and is cleared as soon as any top, bottom or intermediate face loop checked
        ' below has other than exactly one edge. A loop with a single edge is one closed curve,
        ' such as a full circle.
        Dim OneTOPSkewLine As Boolean = True
        Dim loopInx As Integer
        Dim FromTop As Boolean
        Dim SolExtents As Extents3d
        Dim SolMaxPt, SolMinPt As Point3d

        mult = 1.0
        ' mult becomes 10^-(Decs-1). For example, Decs = 4 gives 0.1 × 0.1 × 0.1 = 0.001. With
        ' Decs = 1 the loop does not run and mult stays 1.0.
        For loopInx = 1 To Settings.Decs - 1
            mult = mult * 0.1
        Next

        ' factor scales the inch-based tolerances below for metric drawings. With metric and Decs
        ' = 3 the usual tolerance mult*factor is 0.01 × 25.4 = 0.254. Any MEASUREMENT value other
        ' than the two handled leaves factor at 1.0.
        Settings.Measurement = Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("MEASUREMENT")
        If Settings.Measurement = MeasureSetting.Imperial Then 'imperial
            factor = 1.0
        ElseIf Settings.Measurement = MeasureSetting.Metric Then 'metric
            factor = 25.4
        End If

        DepthLoops = 0
        DepthEdges = 0

        SolExtents = solt.GeometricExtents
        SolMaxPt = SolExtents.MaxPoint
        SolMinPt = SolExtents.MinPoint

        ' Exits when the solid stays more than 0.001 below otopZ and more than 0.001 above obotZ,
        ' so only solids that reach the top or the bottom are split. For example, with otopZ =
        ' 0.75 and obotZ = 0, a solid spanning Z 0.2 to 0.5 is skipped.
        If (Abs(SolMaxPt.Z - otopZ) > 0.001 And SolMaxPt.Z < otopZ) And (Abs(SolMinPt.Z - obotZ) > 0.001 And SolMinPt.Z > obotZ) Then
            Exit Sub
        End If

        brp3d = New Brep(solt)
        Using brp3d
            brp3d.Faces.Count()
            ' FaceInx counts faces in enumeration order, so it matches a face's position in
            ' brp3d.Faces. The insertion step uses that to look a face up again.
            For Each brpFc In brp3d.Faces
                Using brpFc
                    Try
                        Bbox3d = brpFc.BoundBlock
                        ' Only faces whose Z span is under the tolerance, meaning flat horizontal
                        ' faces, are classified by depth. Every other face is tested below as a
                        ' possible tilted face.
                        If Abs(Bbox3d.GetMaximumPoint.Z - Bbox3d.GetMinimumPoint.Z) < (mult * factor) Then

                            plnDepth = Bbox3d.GetMaximumPoint.Z 'arbitrary plane
                            Area = brpFc.GetArea(0.001, 0.001) 'Get face area
                            ' Skips slivers: faces with area below the tolerance, or whose
                            ' bounding box is tiny in X, Y and Z alike.
                            If Not (Area < (mult * factor) Or (Abs(Bbox3d.GetMaximumPoint.X - Bbox3d.GetMinimumPoint.X) < (mult * factor) And Abs(Bbox3d.GetMaximumPoint.Y - Bbox3d.GetMinimumPoint.Y) < (mult * factor) And Abs(Bbox3d.GetMaximumPoint.Z - Bbox3d.GetMinimumPoint.Z) < (mult * factor))) Then
                                ' A face within 0.004*factor of otopZ or obotZ is handled as a top
                                ' or bottom face. When mult is smaller than 0.004, a face that
                                ' lies, say, 0.002 from the bottom passes this test but neither
                                ' inner test, so it is ignored rather than listed as an
                                ' intermediate depth.
                                If (Abs(plnDepth - otopZ)) < (0.004) * factor Or (Abs(plnDepth - obotZ)) < (0.004) * factor Then
                                    If Abs(plnDepth - otopZ) < (mult * factor) Then
                                        'TOP face of EXTRUSION
                                        TOPDepth = True
                                        If Area > AreaFaceTOP Then
                                            AreaFaceTOP = Area
                                        End If
                                        ' Each interior loop of the top face is an opening into
                                        ' the solid. GetNumberOfDepthsForLoop is run per opening
                                        ' and the largest result is kept in DepthEdges.
                                        For Each brpLp In brpFc.Loops
                                            Using brpLp
                                                If brpLp.LoopType = LoopType.LoopInterior Then
                                                    DepthLoops = GetNumberOfDepthsForLoop(brpLp)
                                                    If DepthLoops > DepthEdges Then
                                                        DepthEdges = DepthLoops
                                                    End If
                                                    If brpLp.Edges.Count <> 1 Then
                                                        OneTOPSkewLine = False
                                                    End If
                                                ElseIf brpLp.LoopType = LoopType.LoopExterior Then
                                                    If brpLp.Edges.Count <> 1 Then
                                                        OneTOPSkewLine = False
                                                    End If
                                                End If
                                            End Using
                                        Next
                                        ' DepthLoops is left holding the largest depth count over
                                        ' this top face's openings. The single-record decision
                                        ' further down compares it with 0 and 1.
                                        DepthLoops = DepthEdges
                                    ElseIf Abs(plnDepth - obotZ) < (mult * factor) Then
                                        'BOT face of EXTRUSION
                                        BOTDepth = True
                                        ' Tracks the largest bottom face area, which is later
                                        ' compared with the top area to choose the slicing
                                        ' direction.
                                        If Area > AreaFaceBOT Then
                                            AreaFaceBOT = Area
                                        End If
                                        For Each brpLp In brpFc.Loops
                                            Using brpLp
                                                If brpLp.LoopType = LoopType.LoopExterior Or brpLp.LoopType = LoopType.LoopInterior Then
                                                    If brpLp.Edges.Count <> 1 Then
                                                        OneTOPSkewLine = False
                                                    End If
                                                End If
                                            End Using
                                        Next
                                    End If
                                Else
                                    ' Any other horizontal face is an intermediate step inside the
                                    ' solid. Only its exterior loop produces a FaceInxZ record,
                                    ' and interior loops only affect OneTOPSkewLine.
                                    For Each brpLp In brpFc.Loops
                                        Using brpLp
                                            If brpLp.LoopType = LoopType.LoopExterior Then
                                                faceInxTST = New FaceInxZ
                                                With faceInxTST
                                                    .FaceInx = FaceInx
                                                    .FaceZ = plnDepth
                                                    .Area = Area
                                                    .BndBox = Bbox3d
                                                    .NumOfEdges = brpLp.Edges.Count
                                                End With
                                                Add = True
                                                If faceDepthCollect.Count = 0 Then
                                                    ' Drops tiny faces close to the solid's lowest
                                                    ' point. The test compares absolute Z values.
                                                    ' Example: SolMinPt.Z = 0.25 and a face at 0.30 with
                                                    ' area 0.08 differ by 0.05, which is inside (0.001,
                                                    ' 0.1), and 0.08 < 0.1, so the face is not recorded.
                                                    ' A face within 0.001 of the bottom is dropped if
                                                    ' its area is under 0.05.
                                                    If (Abs(Abs(plnDepth) - Abs(SolMinPt.Z)) > (0.001 * factor) And Abs(Abs(plnDepth) - Abs(SolMinPt.Z)) < 0.1 * factor And Area < 0.1) Or (Abs(Abs(plnDepth) - Abs(SolMinPt.Z)) < (0.001 * factor) And Area < 0.05) Then
                                                        Add = False
                                                    End If
                                                    If Add Then
                                                        faceDepthCollect.Add(faceInxTST)
                                                    End If
                                                    If faceInxTST.NumOfEdges <> 1 Then
                                                        OneTOPSkewLine = False
                                                    End If
                                                Else
                                                    Add = True
                                                    If (Abs(Abs(plnDepth) - Abs(SolMinPt.Z)) > (0.001 * factor) And Abs(Abs(plnDepth) - Abs(SolMinPt.Z)) < 0.1 * factor And Area < 0.1) Or (Abs(Abs(plnDepth) - Abs(SolMinPt.Z)) < (0.001 * factor) And Area < 0.05) Then
                                                        Add = False
                                                    End If
                                                    ' A depth already in the list, within 0.005*factor,
                                                    ' is never added twice. While the list holds a
                                                    ' single record, a second face at that depth sets
                                                    ' TwoUnEqualAreasFaces. It does so either when the
                                                    ' areas differ by more than 0.09*factor or when the
                                                    ' match comes from a different face index.
                                                    For loopInx = 1 To faceDepthCollect.Count
                                                        faceItem = faceDepthCollect(loopInx)
                                                        depth = faceItem.FaceZ
                                                        If Abs(plnDepth - depth) < (0.005) * factor Then
                                                            If Abs(faceItem.Area - Area) > (0.09) * factor And faceDepthCollect.Count = 1 Then
                                                                TwoUnEqualAreasFaces = True
                                                            ElseIf Not faceInxTST.FaceInx = faceItem.FaceInx And faceDepthCollect.Count = 1 Then
                                                                TwoUnEqualAreasFaces = True
                                                            End If
                                                            Add = False
                                                            Exit For
                                                        End If
                                                    Next
                                                    If Add Then
                                                        Dim AddedDepthZ As Boolean = False
                                                        ' Inserts the record before the first stored record
                                                        ' with lower Z, which keeps the list ordered from
                                                        ' highest to lowest. If no such record exists, it is
                                                        ' appended at the end.
                                                        For loopInx = 1 To faceDepthCollect.Count
                                                            faceItem = faceDepthCollect(loopInx)
                                                            depth = faceItem.FaceZ
                                                            If plnDepth > depth Then
                                                                ' A new depth whose face has one loop made of one
                                                                ' edge is not inserted. AddedDepthZ is still set, so
                                                                ' the fallback append is skipped as well. The Count
                                                                ' > 0 part always holds here, because this branch
                                                                ' runs only when the list is not empty.
                                                                If Not (faceDepthCollect.Count > 0 And brp3d.Faces(faceInxTST.FaceInx).Loops.Count = 1 And brpLp.Edges.Count = 1) Then
                                                                    faceDepthCollect.Add(faceInxTST, Before:=loopInx)
                                                                End If
                                                                AddedDepthZ = True
                                                                Exit For
                                                            End If
                                                        Next
                                                        If Not AddedDepthZ Then
                                                            If Not (faceDepthCollect.Count > 0 And brp3d.Faces(faceInxTST.FaceInx).Loops.Count = 1 And brpLp.Edges.Count = 1) Then
                                                                faceDepthCollect.Add(faceInxTST)
                                                            End If
                                                        End If
                                                    End If
                                                    If faceInxTST.NumOfEdges <> 1 Then
                                                        OneTOPSkewLine = False
                                                    End If
                                                End If

                                            ElseIf brpLp.LoopType = LoopType.LoopInterior Then
                                                If brpLp.Edges.Count <> 1 Then
                                                    OneTOPSkewLine = False
                                                End If
                                            End If
                                        End Using
                                    Next

                                End If
                            End If
                        Else
                            'Test for the Top Circular face of a Directional feature in Directional feature
                            If BoolSolCnt = 1 Then
                                ' The clone is taken only to ask IsPlane. The normal is then
                                ' evaluated on the face's own surface.
                                Using surfExtBounSurf As ExternalBoundedSurface = brpFc.Surface.Clone
                                    If surfExtBounSurf.IsPlane Then
                                        Dim surfExterBoundSurface As Autodesk.AutoCAD.Geometry.Surface = brpFc.Surface
                                        Using surfExterBoundSurface
                                            Dim faceEnvelope() As Autodesk.AutoCAD.Geometry.Interval = surfExterBoundSurface.GetEnvelope()
                                            ' Evaluates the normal at the midpoint of the
                                            ' surface's U and V parameter ranges. For a plane the
                                            ' direction is the same everywhere.
                                            Dim ParamU As Double = faceEnvelope(0).LowerBound + faceEnvelope(0).Length / 2.0
                                            Dim ParamV As Double = faceEnvelope(1).LowerBound + faceEnvelope(1).Length / 2.0
                                            Dim facePoint2d As New Point2d(ParamU, ParamV)
                                            Dim normal As Vector3d
                                            Using pointOnSurf As New PointOnSurface(surfExterBoundSurface, facePoint2d)
                                                normal = pointOnSurf.GetNormal(facePoint2d)
                                            End Using
                                            ' When the face runs against its surface, the surface
                                            ' normal points the other way, so it is flipped to
                                            ' give the face's outward direction.
                                            If Not brpFc.IsOrientToSurface Then
                                                normal = normal.Negate
                                            End If
                                            ' A Z component strictly between 0.001 and 0.999 means
                                            ' the plane is neither horizontal nor vertical. Such a
                                            ' face marks a directional feature only when its Z
                                            ' span equals the full otopZ - obotZ thickness, within
                                            ' mult with no factor applied.
                                            If Abs(normal.Z) > 0.001 And Abs(normal.Z) < 0.999 Then
                                                If Abs(Abs(Bbox3d.GetMaximumPoint.Z - Bbox3d.GetMinimumPoint.Z) - Abs(otopZ - obotZ)) < mult Then
                                                    DirectionalFeature = True
                                                End If
                                            End If
                                        End Using
                                    End If
                                End Using
                            End If
                        End If
                    Catch exBrep As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                    End Try
                End Using
                FaceInx = FaceInx + 1

                ' Once a directional face is found, the remaining faces are not examined, and the
                ' method exits further down without slicing.
                If DirectionalFeature Then
                    Exit For
                End If
            Next
        End Using

        SolidOK = True
        ' Several cases leave the solid unsplit. Two faces share an intermediate depth and every
        ' recorded depth and loop is a single closed curve. A directional face was found. There
        ' are no intermediate depths. Several depths exist, but all are single closed curves.
        If TwoUnEqualAreasFaces And Not DirectionalFeature Then
            For Each faceItem In faceDepthCollect
                If faceItem.NumOfEdges > 1 Or Not OneTOPSkewLine Then
                    SolidOK = False
                    Exit For
                End If
            Next
            If SolidOK Then
                Exit Sub

            End If
        ElseIf DirectionalFeature Then
            Exit Sub
        ElseIf faceDepthCollect.Count < 2 Then
            ' With exactly one intermediate depth, slicing goes ahead only for a multi-edge
            ' outline that meets one of the conditions whose branches are empty. It proceeds if
            ' the outline touches the solid's X or Y extent while neither a top nor a bottom face
            ' was seen. It proceeds if its area differs from both the top and the bottom areas,
            ' which also differ from each other. It proceeds if top and bottom faces both exist
            ' with more than one depth, or with none, in the openings. Anything else exits.
            If faceDepthCollect.Count = 1 Then
                faceItem = faceDepthCollect(1)
                If faceItem.NumOfEdges = 1 Then
                    For Each faceItem In faceDepthCollect
                        If faceItem.NumOfEdges > 1 Or Not OneTOPSkewLine Then
                            SolidOK = False
                            Exit For
                        End If
                    Next
                    If SolidOK Then
                        Exit Sub
                    End If
                Else
                    If ((Abs(SolMinPt.X - faceItem.BndBox.GetMinimumPoint.X) < (mult * factor)) Or (Abs(SolMinPt.Y - faceItem.BndBox.GetMinimumPoint.Y) < (mult * factor)) Or (Abs(SolMaxPt.X - faceItem.BndBox.GetMaximumPoint.X) < (mult * factor)) Or (Abs(SolMaxPt.Y - faceItem.BndBox.GetMaximumPoint.Y) < (mult * factor))) And (Not TOPDepth And Not BOTDepth) Then
                    ElseIf (Abs(faceItem.Area - AreaFaceTOP) > mult * factor And Abs(faceItem.Area - AreaFaceBOT) > mult * factor And Abs(AreaFaceTOP - AreaFaceBOT) > mult * factor) Then
                    ElseIf TOPDepth And BOTDepth And DepthLoops > 1 Then
                    ElseIf TOPDepth And BOTDepth And DepthLoops = 0 Then
                    Else
                        Exit Sub
                    End If
                End If
            Else
                Exit Sub
            End If
        Else
            For Each faceItem In faceDepthCollect
                If faceItem.NumOfEdges > 1 Or Not OneTOPSkewLine Then
                    SolidOK = False
                    Exit For
                End If
            Next
            If SolidOK Then
                Exit Sub
            End If
        End If

        Dim faceInxZLW As Integer = 1
        Dim faceInxZUP As Integer = 1
        Dim faceInxCnt As Integer = faceDepthCollect.Count
        Dim inc As Double = 1.0

        FromTop = True
        ' The direction follows the larger end face. By default the list is walked from its first
        ' (highest) record with an upward normal. If the bottom face is bigger, the walk runs from
        ' the last (lowest) record upward with a downward normal, and FromTop records the choice
        ' for the feature data.
        If AreaFaceBOT > AreaFaceTOP Then
            faceInxZUP = faceDepthCollect.Count
            faceInxCnt = 1
            faceInxZLW = -1
            inc = -1.0
            FromTop = False
        End If

        Dim PartSolid As Solid3d = Nothing
        Dim PartSolCollect As Solid3d = Nothing

        Dim NewSolid As Solid3d = Nothing

        Dim NewSolidSep As Solid3d = Nothing
        Dim NewBoolSolIDs() As ObjectId = Nothing
        Dim NewBoolSolCnt As Integer = 0

        Dim sliceFuncError As Boolean

        Dim tranArray() As Autodesk.AutoCAD.DatabaseServices.Solid3d

        Dim inx2 As Integer

        ' PartSolCollect is the remainder still to be cut. It starts as a copy of solt, and each
        ' pass replaces it with what lies beyond the current plane.
        PartSolCollect = solt.Clone

        For loopInx = faceInxZUP To faceInxCnt Step faceInxZLW

            faceItem = faceDepthCollect(loopInx)
            depth = faceItem.FaceZ
            ' A horizontal plane at the recorded depth whose normal sign (inc) sets which side
            ' Slice keeps.
            Dim slicePlane As New Autodesk.AutoCAD.Geometry.Plane(New Point3d(0, 0, depth), New Vector3d(0, 0, inc))
            PartSolid = PartSolCollect.Clone
            sliceFuncError = True
            Try
                ' Slice cuts the copy at the plane and keeps one side in PartSolid. A throw, or a
                ' result with volume under 0.000001, counts as a failed piece.
                PartSolid.Slice(slicePlane)
            Catch ex As System.Exception
                sliceFuncError = False
                SolidOK = False
            End Try
            If sliceFuncError Then
                SolidOK = True
                Try
                    If PartSolid.MassProperties.Volume < (0.000001) Then
                        SolidOK = False
                    End If
                Catch ex As System.Exception
                    SolidOK = False
                End Try
            End If

            If SolidOK Then
                Using PartBrep As New Autodesk.AutoCAD.BoundaryRepresentation.Brep(PartSolid)

                    ' More than one complex means the cut piece is made of disconnected lumps. The
                    ' whole piece is stored, and then each lump from SeparateBody with a real
                    ' volume is stored as its own entry. Lumps with no volume are disposed instead
                    ' of being appended.
                    If PartBrep.Complexes.Count > 1 Then

                        BTR.AppendEntity(PartSolid)
                        Trans.AddNewlyCreatedDBObject(PartSolid, True)

                        ReDim Preserve NewBoolSolIDs(NewBoolSolCnt)
                        NewBoolSolIDs(NewBoolSolCnt) = PartSolid.ObjectId
                        NewBoolSolCnt = NewBoolSolCnt + 1

                        tranArray = PartSolid.SeparateBody()
                        For inx2 = 0 To UBound(tranArray)
                            NewSolidSep = tranArray(inx2)
                            SolidOK = True
                            Try
                                If NewSolidSep.MassProperties.Volume < (0.000001) Then
                                    SolidOK = False
                                End If
                            Catch ex As System.Exception
                                SolidOK = False
                            End Try
                            If SolidOK Then
                                BTR.AppendEntity(NewSolidSep)
                                Trans.AddNewlyCreatedDBObject(NewSolidSep, True)

                                ReDim Preserve NewBoolSolIDs(NewBoolSolCnt)
                                NewBoolSolIDs(NewBoolSolCnt) = NewSolidSep.ObjectId
                                NewBoolSolCnt = NewBoolSolCnt + 1
                            Else
                                NewSolidSep.Dispose()
                            End If
                        Next

                    Else

                        BTR.AppendEntity(PartSolid)
                        Trans.AddNewlyCreatedDBObject(PartSolid, True)

                        ReDim Preserve NewBoolSolIDs(NewBoolSolCnt)
                        NewBoolSolIDs(NewBoolSolCnt) = PartSolid.ObjectId
                        NewBoolSolCnt = NewBoolSolCnt + 1
                    End If
                End Using

                If Not IsNothing(PartSolid) Then
                    If Not PartSolid.IsDisposed Then
                        PartSolid.Dispose()
                    End If
                End If
            Else
                PartSolid.Dispose()
                ' A failure at the first depth abandons the whole split: the remainder is released
                ' and nothing has been appended yet. A failure at a later depth only skips that
                ' piece, and slicing continues.
                If loopInx = faceInxZUP Then
                    PartSolCollect.Dispose()

                    Exit Sub
                End If
            End If

            ' At the last depth, what lies beyond the plane becomes the final piece. If the
            ' remainder's lowest Z already equals the plane's Z within 0.001*factor, nothing lies
            ' beyond, so no final piece is made.
            If loopInx = faceInxCnt Then
                Dim ExtentPoint As Point3d
                ExtentPoint = PartSolCollect.GeometricExtents.MinPoint
                Dim BackPoint As Point3d
                BackPoint = slicePlane.PointOnPlane

                sliceFuncError = True
                If Abs(ExtentPoint.Z - BackPoint.Z) < (0.001 * factor) Then
                    sliceFuncError = False
                    If Not IsNothing(PartSolCollect) Then
                        If Not PartSolCollect.IsDisposed Then
                            PartSolCollect.Dispose()
                        End If
                    End If
                Else
                    Try
                        ' Slice with True returns the other half as a new solid, which becomes the
                        ' final piece. The remainder is then no longer needed.
                        PartSolid = PartSolCollect.Slice(slicePlane, True)
                        If Not IsNothing(PartSolCollect) Then
                            If Not PartSolCollect.IsDisposed Then
                                PartSolCollect.Dispose()
                            End If
                        End If
                    Catch ex As System.Exception
                        sliceFuncError = False
                        If Not IsNothing(PartSolid) Then
                            If Not PartSolid.IsDisposed Then
                                PartSolid.Dispose()
                            End If
                        End If
                        If Not IsNothing(PartSolCollect) Then
                            If Not PartSolCollect.IsDisposed Then
                                PartSolCollect.Dispose()
                            End If
                        End If
                    End Try
                End If

                If sliceFuncError Then
                    SolidOK = True
                    Try
                        If PartSolid.MassProperties.Volume < (0.000001) Then
                            SolidOK = False
                        End If
                    Catch ex As System.Exception
                        SolidOK = False
                    End Try
                    If SolidOK Then
                        Using PartBrep As New Autodesk.AutoCAD.BoundaryRepresentation.Brep(PartSolid)

                            If PartBrep.Complexes.Count > 1 Then

                                BTR.AppendEntity(PartSolid)
                                Trans.AddNewlyCreatedDBObject(PartSolid, True)

                                ReDim Preserve NewBoolSolIDs(NewBoolSolCnt)
                                NewBoolSolIDs(NewBoolSolCnt) = PartSolid.ObjectId
                                NewBoolSolCnt = NewBoolSolCnt + 1

                                tranArray = PartSolid.SeparateBody()
                                For inx2 = 0 To UBound(tranArray)
                                    NewSolidSep = tranArray(inx2)
                                    SolidOK = True
                                    Try
                                        If NewSolidSep.MassProperties.Volume < (0.000001) Then
                                            SolidOK = False
                                        End If
                                    Catch ex As System.Exception
                                        SolidOK = False
                                    End Try
                                    If SolidOK Then
                                        BTR.AppendEntity(NewSolidSep)
                                        Trans.AddNewlyCreatedDBObject(NewSolidSep, True)

                                        ReDim Preserve NewBoolSolIDs(NewBoolSolCnt)
                                        NewBoolSolIDs(NewBoolSolCnt) = NewSolidSep.ObjectId
                                        NewBoolSolCnt = NewBoolSolCnt + 1
                                    Else
                                        NewSolidSep.Dispose()
                                    End If
                                Next

                            Else
                                BTR.AppendEntity(PartSolid)
                                Trans.AddNewlyCreatedDBObject(PartSolid, True)

                                ReDim Preserve NewBoolSolIDs(NewBoolSolCnt)
                                NewBoolSolIDs(NewBoolSolCnt) = PartSolid.ObjectId
                                NewBoolSolCnt = NewBoolSolCnt + 1
                            End If
                        End Using
                    Else
                        ' A final piece with no usable volume is disposed without being appended.
                        PartSolid.Dispose()
                    End If
                End If
                If Not IsNothing(PartSolid) Then
                    If Not PartSolid.IsDisposed Then
                        PartSolid.Dispose()
                    End If
                End If
            Else

                'separates out each solid in the primary solid
                PartSolid = PartSolCollect.Clone
                If Not IsNothing(PartSolCollect) Then
                    If Not PartSolCollect.IsDisposed Then
                        PartSolCollect.Dispose()
                    End If
                End If

                Try
                    PartSolCollect = PartSolid.Slice(slicePlane, True)
                    ' When AllHolesCheck returns True for the new remainder, slicing stops before
                    ' the remaining depths. The method gives AllHolesCheck the piece list and
                    ' count.
                    If AllHolesCheck(PartSolCollect, NewBoolSolIDs, NewBoolSolCnt) Then
                        PartSolid.Dispose()
                        Exit For
                    End If
                Catch ex As System.Exception
                    ' If the cut throws, every piece appended so far is erased and the method
                    ' exits, leaving solt as it was.
                    For inx2 = 0 To UBound(NewBoolSolIDs)
                        PartSolid = Trans.GetObject(NewBoolSolIDs(inx2), OpenMode.ForWrite)
                        PartSolid.Erase()
                    Next
                    Exit Sub
                End Try

                If Not IsNothing(PartSolid) Then
                    If Not PartSolid.IsDisposed Then
                        PartSolid.Dispose()
                    End If
                End If

            End If
        Next
        If Not IsNothing(PartSolCollect) Then
            If Not PartSolCollect.IsDisposed Then
                PartSolCollect.Dispose()
            End If
        End If

        'compares the solids for common areas and unions together the common areas
        Dim EntCompCollect As New Collection
        Dim PartSolExt, CompSolExt As Extents3d
        Dim GoodUnion As Boolean
        GoodUnion = True
        Dim SepSolDict As New Dictionary(Of Integer, ObjectId)

        loopInx = 0
        ' A While loop is used because unions found below are appended to NewBoolSolIDs, and
        ' UBound is read again on each pass, so new union solids are compared too.
        While loopInx <= UBound(NewBoolSolIDs)
            ' EntCompCollect is keyed by each index written as text. An index in it belongs to a
            ' piece already consumed by a union and is never used again.
            If Not EntCompCollect.Contains(loopInx) Then
                PartSolid = Trans.GetObject(NewBoolSolIDs(loopInx), OpenMode.ForWrite)
                For inx2 = 0 To UBound(NewBoolSolIDs)
                    If Not loopInx = inx2 Then
                        If Not EntCompCollect.Contains(inx2) Then
                            NewSolid = Trans.GetObject(NewBoolSolIDs(inx2), OpenMode.ForWrite)
                            PartSolExt = PartSolid.GeometricExtents
                            CompSolExt = NewSolid.GeometricExtents
                            ' Two pieces are candidates when their X and Y extents match within
                            ' mult*factor. On top of that, they must either be stacked (one's
                            ' bottom Z equals the other's top Z within 0.000001) or be duplicates
                            ' with the same Z range and volumes equal within mult.
                            If Abs(PartSolExt.MinPoint.X - CompSolExt.MinPoint.X) < (mult * factor) And Abs(PartSolExt.MinPoint.Y - CompSolExt.MinPoint.Y) < (mult * factor) And Abs(PartSolExt.MaxPoint.X - CompSolExt.MaxPoint.X) < (mult * factor) And Abs(PartSolExt.MaxPoint.Y - CompSolExt.MaxPoint.Y) < (mult * factor) Then
                                If (Abs(PartSolExt.MinPoint.Z - CompSolExt.MaxPoint.Z) < 0.000001 Or Abs(PartSolExt.MaxPoint.Z - CompSolExt.MinPoint.Z) < 0.000001) Or (Abs(PartSolExt.MinPoint.Z - CompSolExt.MinPoint.Z) < (mult * factor) And Abs(PartSolExt.MaxPoint.Z - CompSolExt.MaxPoint.Z) < (mult * factor) And Abs(PartSolid.MassProperties.Volume - NewSolid.MassProperties.Volume) < mult) Then
                                    ' The centroids must also match in X and Y, and
                                    ' CheckSolidFaceAreas must accept the pair. AndAlso skips that
                                    ' call whenever the centroid test fails.
                                    If Abs(PartSolid.MassProperties.Centroid.X - NewSolid.MassProperties.Centroid.X) < (mult * factor) And Abs(PartSolid.MassProperties.Centroid.Y - NewSolid.MassProperties.Centroid.Y) < (mult * factor) AndAlso CheckSolidFaceAreas(PartSolid, NewSolid) Then
                                        'perfom boolean operation

                                        Dim PartSolid2 As Solid3d = PartSolid.Clone
                                        ' Both pieces are cloned and appended first, so a union
                                        ' the test below rejects can be erased without touching
                                        ' the originals.
                                        Dim NewSolCopy As Solid3d = NewSolid.Clone

                                        BTR.AppendEntity(PartSolid2)
                                        Trans.AddNewlyCreatedDBObject(PartSolid2, True)
                                        BTR.AppendEntity(NewSolCopy)
                                        Trans.AddNewlyCreatedDBObject(NewSolCopy, True)
                                        PartSolid2.BooleanOperation(BooleanOperationType.BoolUnite, NewSolCopy)

                                        ' The union is kept when its volume exceeds 10/1000 =
                                        ' 0.01, or when it is larger than both inputs. Example:
                                        ' pieces of 0.004 and 0.003 joining into 0.007 still pass
                                        ' the second condition.
                                        If PartSolid2.MassProperties.Volume > (10.0000000# / 1000) Or (PartSolid2.MassProperties.Volume > PartSolid.MassProperties.Volume And PartSolid2.MassProperties.Volume > NewSolid.MassProperties.Volume) Then

                                            ReDim Preserve NewBoolSolIDs(NewBoolSolCnt)
                                            NewBoolSolIDs(NewBoolSolCnt) = PartSolid2.ObjectId
                                            NewBoolSolCnt = NewBoolSolCnt + 1

                                            If Not EntCompCollect.Contains(loopInx) And Not EntCompCollect.Contains(inx2) Then
                                                EntCompCollect.Add(loopInx, loopInx, , )
                                                EntCompCollect.Add(inx2, inx2, , )
                                                ' SepSolDict collects the IDs of the two erased
                                                ' source pieces. Later steps skip any ID found in
                                                ' it.
                                                SepSolDict.Add(SepSolDict.Count, PartSolid.ObjectId)
                                                SepSolDict.Add(SepSolDict.Count, NewSolid.ObjectId)
                                            Else
                                                GoodUnion = False
                                            End If

                                            PartSolid.Erase()
                                            NewSolid.Erase()
                                            If Not NewSolCopy.IsDisposed Then
                                                If NewSolCopy.IsErased = False Then
                                                    NewSolCopy.Erase()
                                                End If
                                            End If
                                            ' After a successful union the outer index's piece is
                                            ' gone, so scanning stops and the While loop moves on
                                            ' to the next index.
                                            Exit For

                                        Else

                                            If Not PartSolid2.IsDisposed Then
                                                If PartSolid2.IsErased = False Then
                                                    PartSolid2.Erase()
                                                End If
                                            End If
                                            If Not NewSolCopy.IsDisposed Then
                                                If NewSolCopy.IsErased = False Then
                                                    NewSolCopy.Erase()
                                                End If
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                Next
            End If
            loopInx = loopInx + 1
        End While

        ' When GoodUnion is False, every piece that is not already erased is erased, and the
        ' method exits with solt and the caller's lists unchanged.
        If Not GoodUnion Then
            'Cleanup and exit the sub
            For inx2 = 0 To UBound(NewBoolSolIDs)
                If Not NewBoolSolIDs(inx2).IsErased Then
                    PartSolid = Trans.GetObject(NewBoolSolIDs(inx2), OpenMode.ForWrite)
                    PartSolid.Erase()
                End If
            Next

            Exit Sub
        End If

        ' Sorts each surviving piece by which ends it reaches: top (max Z within 0.001 of otopZ),
        ' bottom (min Z within 0.001 of obotZ), or neither. A piece reaching both ends goes into
        ' both the top and the bottom dictionaries. Each value is the insertion position within
        ' its dictionary. FeatureInfoCheck receives all three.
        Dim SepSolColDictZatBot As New Dictionary(Of ObjectId, Integer)
        Dim SepSolColDictZatTop As New Dictionary(Of ObjectId, Integer)
        Dim SepSolColDictZatAtBoth As New Dictionary(Of ObjectId, Integer)

        Dim atTop1 As Boolean = False
        Dim atBottom1 As Boolean = False

        For Each entid As ObjectId In NewBoolSolIDs
            If Not SepSolDict.ContainsValue(entid) Then
                atTop1 = False
                atBottom1 = False

                PartSolid = Trans.GetObject(entid, OpenMode.ForRead)
                If Abs(PartSolid.GeometricExtents.MaxPoint.Z - otopZ) < 0.001 Then
                    SepSolColDictZatTop.Add(entid, SepSolColDictZatTop.Count)
                    atTop1 = True
                End If
                If Abs(PartSolid.GeometricExtents.MinPoint.Z - obotZ) < 0.001 Then
                    SepSolColDictZatBot.Add(entid, SepSolColDictZatBot.Count)
                    atBottom1 = True
                End If
                If Not atBottom1 And Not atTop1 Then
                    SepSolColDictZatAtBoth.Add(entid, SepSolColDictZatAtBoth.Count)
                End If
            End If
        Next
        ' Splitting produced something only if more than one piece exists. A single piece is
        ' erased in the Else branch.
        If NewBoolSolIDs.Length > 1 Then
            'Order the Features for below From Top to the Bottom
            OrderNewSolids(NewBoolSolIDs)
            Dim featInfo As New FeatureInfo
            'handles whether the solid is at the top, bottom or somewhere in between and whether or not the solid will touch the bottom
            For loopInx = 0 To UBound(NewBoolSolIDs)
                If Not SepSolDict.ContainsValue(NewBoolSolIDs(loopInx)) Then
                    featInfo = New FeatureInfo
                    PartSolid = Trans.GetObject(NewBoolSolIDs(loopInx), OpenMode.ForWrite)
                    ' Each survivor grows the caller's BoolSolIDs by one slot at index BoolSolCnt.
                    ' BoolSolCnt is incremented only once the matching FeatureInfo has been added.
                    ReDim Preserve BoolSolIDs(BoolSolCnt)
                    BoolSolIDs(BoolSolCnt) = PartSolid.ObjectId
                    'Handle Directional feature in Directional Feature
                    CompSolExt = PartSolid.GeometricExtents
                    ' A piece whose top lies at Z = 0, within 0.001*factor, only gets the
                    ' cut-plane data here. Pieces above zero may be reshaped first.
                    If Abs(CompSolExt.MaxPoint.Z) < (0.001) * factor Then
                        If Not CutPlaneLayerName = "" Then
                            featInfo.Solid_Matrix = mat
                            featInfo.CutPlaneLayerName = CutPlaneLayerName
                        Else
                            featInfo.CutPlaneLayerName = ""
                        End If
                    Else
                        If Not FromTop Then

                            ' When slicing ran from the bottom and the solid has a bottom face but
                            ' no top face, ExtrudeSolidFace is applied to the piece with obotZ.
                            If BOTDepth And Not TOPDepth Then
                                ExtrudeSolidFace(PartSolid, obotZ, False)
                            End If
                        Else
                            ' When slicing ran from the top, with one intermediate depth and both
                            ' top and bottom faces, every piece after the first in NewBoolSolIDs
                            ' order is passed to CreateNewSolid. The touch flags are then read
                            ' from the resulting extents.
                            If faceDepthCollect.Count = 1 And TOPDepth And BOTDepth Then
                                If Not loopInx = 0 Then
                                    CreateNewSolid(NewBoolSolIDs, loopInx, PartSolid)
                                    If Abs(PartSolid.GeometricExtents.MaxPoint.Z - otopZ) < 0.001 Then
                                        featInfo.TouchesTop = True
                                    End If
                                    If Abs(PartSolid.GeometricExtents.MinPoint.Z - obotZ) < 0.001 Then
                                        featInfo.TouchesBottom = True
                                    End If
                                End If
                            End If
                        End If
                    End If

                    FeatureInfoCheck(TOPDepth, BOTDepth, PartSolid, featInfo, SepSolColDictZatTop, SepSolColDictZatBot, SepSolColDictZatAtBoth)

                    ' OnTop follows whichever single end the piece touches. Touching both ends or
                    ' neither falls back to the slicing direction.
                    If Not featInfo.TouchesTop And featInfo.TouchesBottom Then
                        featInfo.OnTop = False
                    ElseIf featInfo.TouchesTop And Not featInfo.TouchesBottom Then
                        featInfo.OnTop = True
                    Else

                        featInfo.OnTop = FromTop
                    End If

                    If Not CutPlaneLayerName = "" Then

                        featInfo.Solid_Matrix = mat
                        featInfo.CutPlaneLayerName = CutPlaneLayerName
                    Else
                        featInfo.CutPlaneLayerName = ""

                    End If
                    ' FeatInFeatTopCol receives one entry per survivor, in the same order as the
                    ' survivors in NewBoolSolIDs. The pass below relies on that order.
                    FeatInFeatTopCol.Add(featInfo)
                    _CurrentSolidEntities.Add(BoolSolIDs(UBound(BoolSolIDs)))
                    BoolSolCnt = BoolSolCnt + 1
                End If
            Next
            Dim InxLast As Integer
            Dim CheckAll As Boolean = True
            InxLast = 0
            Dim FeatInfoTOP As New FeatureInfo
            While CheckAll
                CheckAll = False
                InxLast = 0
                ' Entries are matched to pieces by position starting at 1. The pairing therefore
                ' lines up with the records added above only when FeatInFeatTopCol was empty on
                ' entry. Pieces already touching both ends are not re-checked.
                For loopInx = 0 To UBound(NewBoolSolIDs)
                    If Not SepSolDict.ContainsValue(NewBoolSolIDs(loopInx)) Then
                        FeatInfoTOP = FeatInFeatTopCol(InxLast + 1)
                        PartSolid = Trans.GetObject(NewBoolSolIDs(loopInx), OpenMode.ForRead)

                        If FeatInfoTOP.TouchesBottom = False Or FeatInfoTOP.TouchesTop = False Then
                            ' CheckAll takes the result of the last FeatureInfoCheck call in a
                            ' pass. Another full pass runs only when that call returned True.
                            CheckAll = FeatureInfoCheck(TOPDepth, BOTDepth, PartSolid, FeatInfoTOP, SepSolColDictZatTop, SepSolColDictZatBot, SepSolColDictZatAtBoth)
                            ' Inserting before the same 1-based position and then removing the old
                            ' entry, now one further on, writes the updated FeatureInfo back in place.
                            FeatInFeatTopCol.Add(FeatInfoTOP, , InxLast + 1)
                            FeatInFeatTopCol.Remove(InxLast + 2)
                        End If
                        InxLast = InxLast + 1

                    End If
                Next
            End While
            ' The original solid is disposed, and solt is reopened for write as the next entry of
            ' BoolSolIDs, so the caller continues with that solid. CleanBody is then run on it.
            If Not IsNothing(solt) Then
                If Not solt.IsDisposed Then
                    solt.Dispose()
                End If
            End If
            inx = inx + 1
            ' This ID may already have been added to _CurrentSolidEntities when its piece was
            ' recorded in the loop above.
            _CurrentSolidEntities.Add(BoolSolIDs(inx))
            solt = Trans.GetObject(BoolSolIDs(inx), OpenMode.ForWrite)
            solt.CleanBody()
        Else
            ' With only one piece, the split achieved nothing. That piece is erased, and solt and
            ' the caller's lists are left as they were.
            PartSolid = Trans.GetObject(NewBoolSolIDs(0), OpenMode.ForWrite)
            PartSolid.Erase()
            PartSolid.Dispose()
            Exit Sub
        End If
    End Sub

End Class
