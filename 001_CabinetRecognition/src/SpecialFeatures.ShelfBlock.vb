' Recognises one particular shelf-block shape in a 3D solid and, when it matches, draws a marker
' polyline for it in model space. IsShelfBlock first walks the solid's Brep faces once. It sorts
' the horizontal faces into distinct Z levels and counts the cylindrical faces. It then needs
' exactly three levels and one such cylinder. It checks the top level's outline against a fixed
' size pair, takes the midpoint of an arc on that outline, and finds a circle outline on the
' bottom level. It joins the circle centre to the arc midpoint with a polyline on a layer named
' after the matched code, using the class-level DWG, DB, Trans, BT, BTR and LT fields, and reports
' the result through Features and completed.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices.Core

Partial Public Class SpecialFeatures
    '     Dim DWG As Document ' declared in SpecialFeatures.vb
    '     Dim Trans As Transaction ' declared in SpecialFeatures.vb
    '     Dim BT As BlockTable ' declared in SpecialFeatures.vb
    '     Dim BTR As BlockTableRecord ' declared in SpecialFeatures.vb
    '     Dim LT As LayerTable ' declared in SpecialFeatures.vb


    Private Sub IsShelfBlock(ByRef Features As Collection, ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByRef completed As Boolean)
        ' Outline sizes that the top face's X and Y extents must match within 0.001, in either
        ' orientation. A match selects PushButtons as the suffix of the layer name.
        Dim PushButtonStanley As Double = 0.731
        Dim PushButtonSquare As Double = 0.562
        Dim PushButtons As String = "ZR125MG"
        Dim PushButtonChar As String = ""
        Dim PLine As Polyline
        Dim CL As Entity = Nothing
        Dim Pln As Plane = Nothing
        Dim cntr As New Point3d
        Dim Vect As Vector3d
        Dim TheColl As Collection
        Dim crnr1, crnr2 As Point3d
        Dim PosX, PosY As Double
        Dim fld As Autodesk.AutoCAD.BoundaryRepresentation.Face

        Dim BndBox As Autodesk.AutoCAD.Geometry.BoundBlock3d = Nothing
        ' FaceCandidateZ holds one FaceInxZ per distinct Z level of horizontal faces, kept in
        ' descending Z order. FaceinZ holds the bounding blocks of the cylindrical faces that
        ' qualify.
        Dim FaceCandidateZ As New Collection
        Dim FaceinZ As New Collection
        Dim CurFacInx As Integer = 0
        Dim ce1, BFZ, CFACz As Double
        Dim aa As Integer
        Dim Face As SpecialFeatures.FaceInxZ
        Dim Face1 As SpecialFeatures.FaceInxZ
        Dim MovingBlockDown As Boolean
        Dim NewFace As Boolean
        Dim HasCylinders As Boolean = False
        ' Becomes True only after the marker polyline is built and the transaction is about to
        ' commit, so every rejection path leaves it False.
        completed = False

        ' ce1 is 10^-(Decs-1). For example, Decs = 4 gives 0.001. If Decs is 1 or less the loop
        ' does not run and ce1 stays 1.
        ce1 = 1
        For aa = 1 To Settings.Decs - 1
            ce1 *= 0.1
        Next
        Dim sh = Math.Abs(topZ - botZ)
        ' The first Brep is disposed after this pass. The second pass builds a new Brep over the
        ' same solid and looks faces up by the stored FaceInx.
        Dim brp = New Brep(solt)
        Using brp

            ' Only eight-face solids are examined. For any other count both collections stay
            ' empty, and the count test further down rejects the solid.
            If brp.Faces.Count = 8 Then
                Dim BreakFaceLoop As Boolean = False
                CurFacInx = 0
                ' A Brep exception on one face is swallowed, so that face is skipped and the walk
                ' continues.
                For Each fld In brp.Faces
                    Dim fld1 = fld
                    Using fld1
                        Try
                            BndBox = fld.BoundBlock
                            ' A face whose bounding box has a Z extent under ce1 is treated as
                            ' horizontal. Every other face goes to the cylinder test in the Else
                            ' branch.
                            If Math.Abs(BndBox.GetMaximumPoint.Z - BndBox.GetMinimumPoint.Z) < ce1 Then
                                ' Horizontal faces with almost no area, or whose box is collapsed
                                ' in X, Y and Z, fall into the empty Then branch and are ignored.
                                If fld.GetArea(0.001, 0.001) < ce1 Or (Math.Abs(BndBox.GetMaximumPoint.X - BndBox.GetMinimumPoint.X) < ce1 And Math.Abs(BndBox.GetMaximumPoint.Y - BndBox.GetMinimumPoint.Y) < ce1 And Math.Abs(BndBox.GetMaximumPoint.Z - BndBox.GetMinimumPoint.Z) < ce1) Then
                                Else
                                    NewFace = True
                                    MovingBlockDown = False
                                    CFACz = BndBox.GetMaximumPoint.Z
                                    Face = New FaceInxZ
                                    Face.FaceInx = CurFacInx
                                    Face.FaceZ = CFACz
                                    Face.Area = fld.GetArea(0.001, 0.001)
                                    ' Only the first exterior loop supplies the face's corner
                                    ' points.
                                    For Each loopinface In fld.Loops
                                        If loopinface.LoopType = LoopType.LoopExterior Then
                                            SupportFunctions.GetMinMaxOfLoop(loopinface, crnr1, crnr2)
                                            Face.minpt = crnr1
                                            Face.maxpt = crnr2
                                            Exit For
                                        End If
                                    Next

                                    Face.BndBox = BndBox.Clone

                                    If FaceCandidateZ.Count = 0 Then
                                        FaceCandidateZ.Add(item:=Face)
                                    Else
                                        ' Faces within 0.01 * Units in Z count as the same level.
                                        ' The one with the larger area replaces the stored entry
                                        ' in the same position; either way, no new level is added.
                                        For aa = 1 To FaceCandidateZ.Count
                                            Face1 = FaceCandidateZ.Item(aa)
                                            BFZ = Face1.FaceZ
                                            If Math.Abs(CFACz - BFZ) < 0.01 * Units Then
                                                If Face.Area > Face1.Area Then
                                                    FaceCandidateZ.Remove(aa)
                                                    ' After Remove, the old position aa may now be past
                                                    ' the end. For example, replacing item 3 of 3 leaves
                                                    ' 2 items, so Add appends and the face lands back at
                                                    ' position 3.
                                                    If aa > FaceCandidateZ.Count Then
                                                        FaceCandidateZ.Add(item:=Face)
                                                    Else
                                                        FaceCandidateZ.Add(item:=Face, before:=aa)
                                                    End If
                                                End If
                                                NewFace = False
                                                Exit For
                                            End If
                                        Next
                                        ' A new level is inserted before the first stored level
                                        ' with a lower Z. For example, with stored levels 5 and 2,
                                        ' a face at 3 goes to position 2. If no stored level is
                                        ' lower, the face is appended, which keeps the order
                                        ' descending.
                                        If NewFace Then
                                            For aa = 1 To FaceCandidateZ.Count
                                                Face1 = FaceCandidateZ.Item(aa)
                                                BFZ = Face1.FaceZ
                                                If CFACz > BFZ Then
                                                    FaceCandidateZ.Add(item:=Face, before:=aa)
                                                    MovingBlockDown = True
                                                    Exit For
                                                End If
                                            Next
                                            If Not MovingBlockDown Then
                                                FaceCandidateZ.Add(item:=Face)
                                            End If
                                        End If
                                    End If
                                End If
                            Else
                                ' For a non-horizontal face, only a cylindrical surface with
                                ' exactly two loops, neither of them interior, is recorded, by its
                                ' bounding block.
                                BndBox = fld.BoundBlock
                                CFACz = BndBox.GetMaximumPoint.Z
                                BFZ = BndBox.GetMinimumPoint.Z
                                Using ex3d As ExternalBoundedSurface = fld.Surface.Clone
                                    If (ex3d.IsCylinder And fld.Loops.Count = 2) Then
                                        If fld.Loops(0).LoopType <> LoopType.LoopInterior And fld.Loops(1).LoopType <> LoopType.LoopInterior Then
                                            FaceinZ.Add(item:=BndBox)
                                        End If
                                    End If
                                End Using
                            End If


                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        End Try
                    End Using
                    If BreakFaceLoop Then Exit For
                    ' The index advances even for faces that were skipped or threw, so CurFacInx
                    ' matches the face's position in brp.Faces.
                    CurFacInx += 1
                Next
            End If

        End Using
        ' Because the levels are sorted by descending Z, item 1 is the top level and item 3 is the
        ' bottom.
        If FaceCandidateZ.Count = 3 And FaceinZ.Count = 1 Then
            brp = New Brep(solt)
            Using brp
                Face = FaceCandidateZ(1)
                fld = brp.Faces(Face.FaceInx)
                Using fld
                    Try
                        ' The top face must have a single exterior loop, meaning no inner loops.
                        If fld.Loops.Count = 1 Then
                            Dim lop = fld.Loops(0)
                            If lop.LoopType = LoopType.LoopExterior Then
                                ' minPt and maxPt are ByVal, so reassigning them only changes
                                ' local copies.
                                minPt = lop.BoundBlock.GetMinimumPoint
                                maxPt = lop.BoundBlock.GetMaximumPoint
                                ' H is the X extent and w the Y extent. For example, H = 0.7312
                                ' and w = 0.5615 both fall within tolerance. Any other size leaves
                                ' PushButtonChar empty, skips the arc search, and leaves
                                ' HasCylinders False, so nothing is drawn.
                                Dim H = Math.Abs(maxPt.X - minPt.X)
                                Dim w = Math.Abs(maxPt.Y - minPt.Y)
                                If Math.Abs(H - PushButtonStanley) < 0.001 Then
                                    If Math.Abs(w - PushButtonSquare) < 0.001 Then
                                        PushButtonChar = PushButtons
                                    End If
                                ElseIf Math.Abs(w - PushButtonStanley) < 0.001 Then
                                    If Math.Abs(H - PushButtonSquare) < 0.001 Then
                                        PushButtonChar = PushButtons
                                    End If
                                End If
                                If PushButtonChar <> "" Then
                                    cntr = New Point3d(cntr.X, cntr.Y, topZ)
                                    Vect = New Vector3d(0, 0, 1)
                                    Pln = New Plane(cntr, Vect)
                                    ' Each non-degenerate circular-arc edge overwrites PosX and
                                    ' PosY, so when the outline has several arcs the last one
                                    ' enumerated wins.
                                    For Each edg In lop.Edges
                                        Dim edg1 = edg
                                        Using edg1
                                            Using crv = edg.Curve
                                                If Not IsNothing(crv) Then
                                                    Dim crv1 = crv
                                                    Dim e3d As Entity3d = crv
                                                    If Not crv1.IsDegenerate(e3d) Then
                                                        Dim ecrv3d = CType(crv, ExternalCurve3d)
                                                        If ecrv3d.IsCircularArc Then
                                                            Dim arc3d = CType(ecrv3d.NativeCurve, CircularArc3d)
                                                            Dim ctrpt = arc3d.Center
                                                            Dim startAng = arc3d.StartAngle
                                                            ' The sweep is in radians. A negative difference is
                                                            ' wrapped by adding 2π; for example, start 3π/2 and
                                                            ' end π/2 give -π, which becomes π.
                                                            Dim angleindegs = arc3d.EndAngle - startAng
                                                            If (angleindegs < 0) Then angleindegs += 2 * Math.PI
                                                            ' Bulge is tan(sweep/4): a quarter arc gives about
                                                            ' 0.414 and a half circle gives 1. The arc is
                                                            ' flattened to XY by dropping Z from its end points.
                                                            Dim bulge = Math.Tan(angleindegs / 4)
                                                            PLine = New Polyline()
                                                            PLine.AddVertexAt(0, New Point2d(arc3d.StartPoint.X, arc3d.StartPoint.Y), bulge, 0, 0)
                                                            PLine.AddVertexAt(1, New Point2d(arc3d.EndPoint.X, arc3d.EndPoint.Y), bulge, 0, 0)

                                                            Dim crv2 = CType(PLine, Curve)
                                                            ' LH is the distance at the start parameter (0) and
                                                            ' LA is the full length, so mpt is half the length
                                                            ' and cntr becomes the arc's midpoint. The temporary
                                                            ' polyline is disposed without ever entering the
                                                            ' database.
                                                            Dim LH = crv2.GetDistanceAtParameter(crv2.StartParam)
                                                            Dim LA = crv2.GetDistanceAtParameter(crv2.EndParam)
                                                            Dim mpt = LH + (LA - LH) / 2
                                                            cntr = crv2.GetPointAtDist(mpt)
                                                            PLine.Dispose()


                                                            PosX = cntr.X
                                                            PosY = cntr.Y
                                                            HasCylinders = True
                                                        End If
                                                    End If
                                                End If
                                            End Using
                                        End Using
                                    Next
                                End If
                            End If
                        End If
                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                    End Try
                End Using

                ' True only if an arc midpoint was found, which also implies the size matched.
                If HasCylinders Then
                    Face = FaceCandidateZ(3)
                    fld = brp.Faces(Face.FaceInx)
                    Using fld
                        ' Only the bottom face's first loop is used, and only if it is exterior.
                        Dim lop = fld.Loops(0)
                        If lop.LoopType = LoopType.LoopExterior Then
                            ' Because the normal is +Z, only topZ fixes the plane; the X and Y of
                            ' cntr do not change it.
                            cntr = New Point3d(cntr.X, cntr.Y, topZ)
                            Vect = New Vector3d(0, 0, 1)
                            Pln = New Plane(cntr, Vect)
                            TheColl = New Microsoft.VisualBasic.Collection

                            Try
                                For Each edg In lop.Edges
                                    Using edg
                                        Using crv = edg.Curve
                                            If Not IsNothing(crv) Then
                                                Dim crv1 = crv
                                                Dim e3d As Entity3d = crv
                                                If Not crv1.IsDegenerate(e3d) Then
                                                    ' Clones are stored so TheColl keeps usable curves
                                                    ' after the Using blocks dispose each edge and its
                                                    ' curve. The clones are disposed once the loop has
                                                    ' been converted.
                                                    TheColl.Add(item:=crv.Clone)
                                                End If
                                            End If
                                        End Using
                                    End Using
                                Next
                                CL = SupportFunctions.ConvertLoopToEntity(TheColl, Pln, False)
                                Pln.Dispose()
                                For Each crv As Curve3d In TheColl
                                    crv.Dispose()
                                Next

                                ' The code continues only when the bottom outline converts to a
                                ' Circle, judged by its upper-cased type name.
                                If CL.GetType.Name.ToUpper = "CIRCLE" Then
                                    DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                                    ' The document is locked before the transaction starts and
                                    ' released at End Using, after Finally has disposed the
                                    ' transaction.
                                    Using DWG.LockDocument(Autodesk.AutoCAD.ApplicationServices.DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                                    DB = DWG.Database

                                    ' The transaction is held in the shared Trans field. Finally
                                    ' disposes it whether or not Commit ran, and disposing an
                                    ' uncommitted AutoCAD transaction aborts its changes.
                                    Trans = DB.TransactionManager.StartTransaction
                                    Try
                                    LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForRead), LayerTable)
                                    BT = CType(Trans.GetObject(DB.BlockTableId, OpenMode.ForRead), BlockTable)
                                    BTR = CType(BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite), BlockTableRecord)

                                    Dim clctr = CType(CL, Circle)
                                    CFACz = CType(FaceinZ(1), BoundBlock3d).GetMaximumPoint.Z
                                    PLine = New Polyline()
                                    ' The marker runs straight, with bulge 0, from the bottom
                                    ' circle's centre to the top arc's midpoint, both taken in XY.
                                    PLine.AddVertexAt(0, New Point2d(clctr.Center.X, clctr.Center.Y), 0, 0, 0)
                                    PLine.AddVertexAt(1, New Point2d(PosX, PosY), 0, 0, 0)

                                    ' For example, the layer name is "HMIShelfBlock_ZR125MG". The
                                    ' layer is created on first use by upgrading the read-opened
                                    ' layer table and registering the new record with the
                                    ' transaction.
                                    Dim LayToSetName = "HMIShelfBlock_" & PushButtonChar
                                    If Not LT.Has(LayToSetName) Then
                                        Dim ObjLayTblRec = New LayerTableRecord
                                        ObjLayTblRec.Name = LayToSetName
                                        LT.UpgradeOpen()
                                        LT.Add(ObjLayTblRec)
                                        Trans.AddNewlyCreatedDBObject(ObjLayTblRec, True)
                                    End If
                                    PLine.Layer = LayToSetName

                                    ' The polyline must be appended to model space and added to
                                    ' the transaction before it can be reopened through
                                    ' Trans.GetObject.
                                    BTR.AppendEntity(PLine)
                                    Trans.AddNewlyCreatedDBObject(PLine, True)
                                    ' CL now refers to the database polyline, not the circle. It
                                    ' is moved by mat and then handed back through Features.
                                    CL = CType((Trans.GetObject(PLine.ObjectId, OpenMode.ForWrite)), Entity)
                                    CL.TransformBy(mat)
                                    Features.Add(item:=CL)


                                    completed = True
                                    Trans.Commit()
                                    Finally
                                    Trans.Dispose()
                                    End Try
                                    End Using
                                End If
                            Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            End Try
                        End If
                    End Using
                End If
            End Using
        End If


    End Sub

End Class
