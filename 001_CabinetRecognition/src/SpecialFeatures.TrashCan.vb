' Recognizes one specific trash-can solid from its face layout and measurements and, on a match,
' draws the outline of its top face as a polyline in model space. The solid's horizontal faces are
' first reduced to one entry per Z level in FaceInxZAll, keeping the largest face at each level
' and ordering the entries from highest to lowest. That list must show exactly three levels whose
' spacing fits the expected proportions. The top face's outline must then match fixed dimensions
' in either orientation. The outline is rebuilt from the top face's edge curves, placed on a layer
' named after the type id, transformed by the caller's matrix and added to Features.
Option Strict Off
Option Explicit On

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Partial Public Class SpecialFeatures

    ''' <summary>
    ''' Sets completed to True only after the outline entity has been created and added to Features.
    ''' The solid's height is the absolute difference of topZ and botZ, and mat is applied to the
    ''' finished entity.
    ''' </summary>
    Private Sub IsTrashCan(ByRef Features As Collection, ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByRef completed As Boolean)

        Dim pt1 As Point3d
        Dim pt2 As Point3d

        ' The total height must fall between 0.7 and 0.8 within eps, and the middle level must lie
        ' 0.4 below the height value within 0.001.
        Const cantertopwidthDg As Double = 0.4
        Const cantertopwidthUpg As Double = 0.7
        Const cantertopwidthUpUpg As Double = 0.8
        ' The top face's exterior loop must measure these two values within 0.001, with either one
        ' along X and the other along Y.
        Const truncdimension As Double = 4.0513
        Const truncheight As Double = 9.3019

        ' Also becomes the suffix of the layer that receives the outline.
        Dim Typeid As String = "ZR120CP"
        Dim Cabinetnames As String = ""
        Dim pline As Polyline

        Dim FirstRec As Entity = Nothing

        Dim basePlane As Plane = Nothing
        Dim ptm1 As Point3d = New Point3d(0, 0, 0)
        Dim vecm1 As Vector3d
        Dim FirstRecBase As Collection

        Dim Point1 As Point3d
        Dim layerName As String = ""
        Dim lt1 As LayerTableRecord
        Dim solBrep As Brep
        Dim brepFace As Autodesk.AutoCAD.BoundaryRepresentation.Face

        Dim loop1 As BoundaryLoop

        Dim edge1 As Edge

        Dim Distance As Double
        Dim Bndblk1 As BoundBlock3d = Nothing
        Dim FaceInxZAll As New Collection
        Dim FaceInxZAll1 As New Collection
        Dim LoopCount As Integer = 0
        Dim FaceZ As Double
        Dim FaceZ1 As Double
        Dim FaceZEval As FaceInxZ
        Dim FaceNeedReplaced As Boolean
        Dim isGoodArea As Boolean
        Const eps As Double = 0.001

        completed = False

        ' Tolerance of 10^-(Decs-1): Decs = 4 gives 0.001, while Decs = 1 skips the loop and
        ' leaves 1.
        Distance = 1
        For indx As Integer = 1 To (Settings.Decs - 1)
            Distance *= 0.1
        Next

        Dim heightComponent As Double = Math.Abs(topZ - botZ)

        solBrep = New Brep(solt)
        Dim ToBeBreak As Boolean
        Dim ptArea As Double
        Dim inx As Integer
        Dim FaceZEval11 As FaceInxZ

        Using solBrep
            ' Solids with any other face count are rejected here, and completed stays False.
            If solBrep.Faces.Count = 30 Then
                ToBeBreak = False
                LoopCount = 0
                For Each brepFace In solBrep.Faces
                    Using brepFace
                        Try

                            Bndblk1 = brepFace.BoundBlock
                            ' Only faces that are flat in Z (horizontal) are collected.
                            If (Math.Abs(Bndblk1.GetMaximumPoint.Z - Bndblk1.GetMinimumPoint.Z) < Distance) Then

                                ' Slivers and point-like faces are ignored so they cannot claim a
                                ' Z level.
                                If (brepFace.GetArea(eps, ptArea) < Distance Or (Math.Abs(Bndblk1.GetMaximumPoint.X - Bndblk1.GetMinimumPoint.X) < Distance _
                                    And Math.Abs(Bndblk1.GetMaximumPoint.Y - Bndblk1.GetMinimumPoint.Y) < Distance _
                                    And Math.Abs(Bndblk1.GetMaximumPoint.Z - Bndblk1.GetMinimumPoint.Z) < Distance)) Then
                                    ' Skip (too small)
                                Else
                                    isGoodArea = True
                                    FaceNeedReplaced = False
                                    ' The level is the face's bounding-box top, which equals its
                                    ' bottom because the face is flat.
                                    FaceZ = Bndblk1.GetMaximumPoint.Z

                                    FaceZEval = New FaceInxZ
                                    FaceZEval.FaceInx = LoopCount
                                    FaceZEval.FaceZ = FaceZ
                                    FaceZEval.Area = brepFace.GetArea(eps, ptArea)

                                    ' Only the first exterior loop's extents are recorded; inner
                                    ' loops are not considered.
                                    For Each loop1 In brepFace.Loops
                                        If loop1.LoopType = LoopType.LoopExterior Then
                                            'Process exterior loop only
                                            SupportFunctions.GetMinMaxOfLoop(loop1, pt1, pt2)
                                            FaceZEval.minpt = pt1
                                            FaceZEval.maxpt = pt2
                                            Exit For
                                        End If
                                    Next
                                    FaceZEval.BndBox = CType(Bndblk1.Clone, BoundBlock3d)

                                    ' FaceInxZAll holds at most one face per Z level and is kept
                                    ' sorted from highest Z to lowest.
                                    If (FaceInxZAll.Count = 0) Then
                                        FaceInxZAll.Add(FaceZEval)
                                    Else
                                        For inx = 1 To FaceInxZAll.Count
                                            FaceZEval11 = CType(FaceInxZAll(inx), FaceInxZ)
                                            FaceZ1 = FaceZEval11.FaceZ
                                            ' Levels within 0.01 * Units count as the same, and
                                            ' only the larger-area face is kept at that level.
                                            If Math.Abs(FaceZ - FaceZ1) < 0.01 * Units Then
                                                If FaceZEval.Area > FaceZEval11.Area Then
                                                    ' Inserting at inx and then removing inx + 1 swaps
                                                    ' in the larger face without changing the order.
                                                    FaceInxZAll.Add(FaceZEval, Before:=inx)
                                                    FaceInxZAll.Remove(inx + 1)
                                                End If
                                                isGoodArea = False
                                                Exit For
                                            End If
                                        Next

                                        ' A new level is inserted before the first stored level
                                        ' that is lower, which keeps the descending order.
                                        If isGoodArea Then
                                            For inx = 1 To FaceInxZAll.Count
                                                FaceZEval11 = CType(FaceInxZAll(inx), FaceInxZ)
                                                FaceZ1 = FaceZEval11.FaceZ
                                                If FaceZ > FaceZ1 Then
                                                    FaceInxZAll.Add(FaceZEval, Before:=inx)
                                                    FaceNeedReplaced = True
                                                    Exit For
                                                End If
                                            Next
                                            ' No stored level is lower, so the new one goes to the
                                            ' end.
                                            If Not FaceNeedReplaced Then
                                                FaceInxZAll.Add(FaceZEval)
                                            End If
                                        End If

                                    End If
                                End If
                            End If
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        End Try
                    End Using
                    If ToBeBreak Then
                        Exit For
                    Else
                        ' Advances for every face, including skipped or failed ones, so FaceInx
                        ' matches the face's position in solBrep.Faces.
                        LoopCount = LoopCount + 1

                    End If
                Next
            End If
        End Using

        ' Exactly three distinct horizontal levels are required: a top level and two lower ones.
        If (FaceInxZAll.Count = 3) Then
            If cantertopwidthUpg <= heightComponent + eps And cantertopwidthUpUpg >= heightComponent - eps Then
                FaceZEval = CType(FaceInxZAll(2), FaceInxZ)
                ' Entry 2 is the middle level. For example, a height of 0.75 with a middle Z of
                ' 0.35 gives 0.75 - 0.35 - 0.4 = 0, which passes.
                If Math.Abs(Math.Abs(heightComponent) - Math.Abs(FaceZEval.FaceZ) - cantertopwidthDg) < 0.001 Then
                    ' The first Brep was disposed when its Using block ended, so a new one is
                    ' opened to read the face again by index.
                    solBrep = New Brep(solt)
                    Using solBrep
                        ' Entry 1 is the highest level, which is the top face whose outline is
                        ' measured.
                        FaceZEval = CType(FaceInxZAll(1), FaceInxZ)
                        brepFace = solBrep.Faces(FaceZEval.FaceInx)
                        'the octagon surface should have only one loop
                        Using brepFace
                            Try
                                If brepFace.Loops.Count = 1 Then
                                    loop1 = brepFace.Loops(0)
                                    Dim length As Double
                                    Dim width As Double
                                    If loop1.LoopType = LoopType.LoopExterior Then
                                        ' minPt and maxPt are passed ByVal, so overwriting them
                                        ' affects only this method.
                                        minPt = loop1.BoundBlock.GetMinimumPoint
                                        maxPt = loop1.BoundBlock.GetMaximumPoint

                                        length = Math.Abs(maxPt.X - minPt.X)
                                        width = Math.Abs(maxPt.Y - minPt.Y)

                                        ' Checks both orientations so a solid rotated 90 degrees
                                        ' in plan still matches.
                                        If Math.Abs(length - truncdimension) < 0.001 Then
                                            If Math.Abs(width - truncheight) < 0.001 Then
                                                Cabinetnames = Typeid
                                            End If
                                        ElseIf Math.Abs(width - truncdimension) < 0.001 Then
                                            If Math.Abs(length - truncheight) < 0.001 Then
                                                Cabinetnames = Typeid
                                            End If
                                        End If

                                        If Cabinetnames <> "" Then
                                            ' A horizontal plane at topZ, which the edge curves
                                            ' are projected onto or built in when they are
                                            ' converted.
                                            ptm1 = New Point3d(ptm1.X, ptm1.Y, topZ)
                                            vecm1 = New Vector3d(0, 0, 1)
                                            basePlane = New Plane(ptm1, vecm1)

                                            FirstRecBase = New Collection

                                            Try
                                                For Each edge1 In loop1.Edges
                                                    Using edge1
                                                        Using crv = edge1.Curve
                                                            If Not IsNothing(crv) Then
                                                                'To remove all the empty records:empty curve, radial edges
                                                                If Not crv.IsDegenerate(crv) Then
                                                                    FirstRecBase.Add(crv.Clone)
                                                                End If
                                                            End If
                                                        End Using
                                                    End Using
                                                Next
                                            Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                                                ' On an edge-reading failure, the plane and any
                                                ' curves already cloned are disposed before leaving
                                                ' without a result.
                                                basePlane.Dispose()
                                                For Each crv As Curve3d In FirstRecBase
                                                    crv.Dispose()
                                                Next
                                                Exit Sub
                                            End Try

                                            ' The cloned curves become a single entity, which is
                                            ' treated as a Polyline below.
                                            FirstRec = SupportFunctions.ConvertLoopToEntity(FirstRecBase, basePlane, False)

                                            ' The plane and the cloned curves are needed only for
                                            ' the conversion, so they are released straight after.
                                            basePlane.Dispose()
                                            For Each crv As Curve3d In FirstRecBase
                                                crv.Dispose()
                                            Next

                                            'starting pointer should be at the longest segment of the pline
                                            'FirstRec should not be nothing so far
                                            pline = CType(FirstRec, Polyline)
                                            'Only the pline without arc can do for the followings
                                            Point1 = SupportFunctions.GetMidPointofLongestSegment(pline)
                                            ' Moves the polyline's start vertex to the midpoint of
                                            ' its longest segment, so the start point does not
                                            ' depend on edge order.
                                            SupportFunctions.NewStartPoint(pline, Point1)

                                            DWG = Core.Application.DocumentManager.MdiActiveDocument
                                            ' The document is locked for writing because the
                                            ' database is changed from this code path.
                                            Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                                            DB = DWG.Database

                                            Trans = DB.TransactionManager.StartTransaction
                                            Try
                                            LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                                            BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                                            ' Model space is opened for write because the new
                                            ' outline is appended to it.
                                            BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)


                                            layerName = "HMITrashCan" & "_" & Cabinetnames


                                            ' The layer is created only once; the layer table is
                                            ' upgraded to write only when a new record must be
                                            ' added.
                                            If Not LT.Has(layerName) Then
                                                lt1 = New LayerTableRecord
                                                lt1.Name = layerName
                                                LT.UpgradeOpen()
                                                LT.Add(lt1)
                                                Trans.AddNewlyCreatedDBObject(lt1, True)
                                            End If

                                            FirstRec.Layer = layerName
                                            BTR.AppendEntity(FirstRec)
                                            Trans.AddNewlyCreatedDBObject(FirstRec, True)

                                            ' The entity is reopened for write through the
                                            ' transaction before it is moved into place by mat.
                                            FirstRec = Trans.GetObject(FirstRec.ObjectId, OpenMode.ForWrite)
                                            FirstRec.TransformBy(mat)
                                            ' The caller receives the transformed entity through
                                            ' Features.
                                            Features.Add(FirstRec)

                                            ' completed is set before Commit, inside the same Try
                                            ' block.
                                            completed = True
                                            Trans.Commit()
                                            Finally
                                            ' The transaction is disposed whether the steps
                                            ' succeed or throw.
                                            Trans.Dispose()
                                            End Try
                                            End Using

                                        End If
                                    End If
                                End If
                            Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            End Try
                        End Using
                    End Using
                End If
            End If
        End If
    End Sub

End Class
