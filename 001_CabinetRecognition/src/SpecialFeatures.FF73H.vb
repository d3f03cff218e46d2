' Recognises one kind of machined pocket on a cabinet part and draws it as a thick polyline on a
' layer named after the profile it matched. CreateFF73HFeatures walks the solid's boundary
' representation for a planar face at topZ whose straight and arc edge counts fit a six- or
' eight-face solid. It takes two measurements from that face: the length of a straight edge lying
' on the solid's outer extents, and the face's other bounding-box side. It then checks both, with
' the depth, against fixed values to pick a layer suffix. On a match it rebuilds the face outline
' as an entity, writes it to model space in one transaction, moves it by mat, and records it in
' Features.
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports System.Runtime.InteropServices.Marshal

Partial Public Class SpecialFeatures

    ''' <summary>
    ''' Features and completed are changed only when a suffix is found and the polyline is
    ''' committed; on every other path the method returns with both as they came in.
    ''' </summary>
    Private Sub CreateFF73HFeatures(ByRef Features As Collection, ByRef solt As Solid3d, topZ As Double, botZ As Double,
                                       maxPt As Point3d, minPt As Point3d, solextents As Extents3d, mat As Matrix3d,
                                        ByRef completed As Boolean)
        ' The tolerance is ten to the power of one minus Settings.Decs. Decs = 3 runs the loop
        ' twice and gives 0.01; Decs of 1 or less leaves it at 1.
        Dim tolerance As Double = 1
        Dim decimalPoints As Integer = Settings.Decs - 1
        Dim i As Integer
        For i = 1 To decimalPoints
            tolerance *= 0.1
        Next
        Dim HFround As Boolean
        Dim midAccres As Double
        Dim accres As Integer
        Dim depth As Double = Math.Abs(topZ - botZ)
        Dim brp As New Autodesk.AutoCAD.BoundaryRepresentation.Brep(solt)

        Using brp
            Dim found As Boolean = False
            Dim count As Integer = brp.Faces.Count
            Dim face As Autodesk.AutoCAD.BoundaryRepresentation.Face
            Dim loop0 As Autodesk.AutoCAD.BoundaryRepresentation.BoundaryLoop
            Dim edg As Autodesk.AutoCAD.BoundaryRepresentation.Edge
            ' Only solids with exactly 8 or 6 faces are searched. For any other count, found stays
            ' False and nothing is drawn.
            If count = 8 Or count = 6 Then
                HFround = False
                i = 0

                ' i counts faces in enumeration order so a match can be read back later with
                ' brp.Faces(accres).
                For Each face In brp.Faces
                    Using face
                        If face.Loops.Count = 1 Then
                            Dim Surf As NurbSurface = face.GetSurfaceAsNurb
                            Using Surf
                                ' A NURBS surface of degree 1 in both directions is flat, so only
                                ' planar single-loop faces go on.
                                If Surf.DegreeInU = 1 And Surf.DegreeInV = 1 Then
                                    loop0 = face.Loops(0)
                                    Using loop0
                                        If loop0.LoopType = LoopType.LoopExterior Then
                                            Dim loopMin As Point3d
                                            Dim loopMax As Point3d
                                            SupportFunctions.GetMinMaxOfLoop(loop0, loopMin, loopMax)
                                            ' Both the lowest and highest loop points must lie at
                                            ' topZ, so the face is the horizontal top face rather
                                            ' than a side face touching it.
                                            If Math.Abs(loopMin.Z - topZ) < tolerance And Math.Abs(loopMax.Z - topZ) < tolerance Then
                                                Dim edges As Integer = loop0.Edges.Count
                                                ' The edge count must fit the face count: 6 top
                                                ' edges on an 8-face solid, 4 on a 6-face solid.
                                                If (count = 8 And edges = 6) Or (count = 6 And edges = 4) Then
                                                    Dim nbline As Integer = 0
                                                    Dim nbArcs As Integer = 0

                                                    Dim nurb As NurbCurve3d
                                                    Dim degree As Integer
                                                    Dim arc As ExternalCurve3d

                                                    For Each edg In loop0.Edges
                                                        Using edg
                                                            nurb = edg.GetCurveAsNurb
                                                            Using nurb
                                                                degree = nurb.Degree

                                                                If degree = 1 Then
                                                                    nbline += 1
                                                                    ' A straight edge counts when both its ends lie on
                                                                    ' the same side of the solid's extents (min Y, max
                                                                    ' X, max Y or min X), which makes it part of the
                                                                    ' outer boundary.
                                                                    If Math.Abs(edg.Vertex1.Point.Y - solextents.MinPoint.Y) < tolerance And Math.Abs(edg.Vertex2.Point.Y - solextents.MinPoint.Y) < tolerance Or
                                                                            Math.Abs(edg.Vertex1.Point.X - solextents.MaxPoint.X) < tolerance And Math.Abs(edg.Vertex2.Point.X - solextents.MaxPoint.X) < tolerance Or
                                                                            Math.Abs(edg.Vertex1.Point.Y - solextents.MaxPoint.Y) < tolerance And Math.Abs(edg.Vertex2.Point.Y - solextents.MaxPoint.Y) < tolerance Or
                                                                            Math.Abs(edg.Vertex1.Point.X - solextents.MinPoint.X) < tolerance And Math.Abs(edg.Vertex2.Point.X - solextents.MinPoint.X) < tolerance Then

                                                                        HFround = True
                                                                        ' When several straight edges lie on the extents,
                                                                        ' the last one visited sets midAccres.
                                                                        midAccres = edg.Vertex1.Point.DistanceTo(edg.Vertex2.Point)
                                                                    End If

                                                                ElseIf degree = 2 Then
                                                                    arc = edg.Curve
                                                                    Using arc
                                                                        ' Degree-2 edges are counted as arcs only when they
                                                                        ' are true circular arcs.
                                                                        If arc.IsCircularArc = True Then
                                                                            Using CircArc As CircularArc3d = arc.NativeCurve
                                                                                nbArcs += 1
                                                                            End Using
                                                                        End If
                                                                    End Using
                                                                End If

                                                            End Using
                                                        End Using
                                                    Next
                                                    ' An 8-face match needs 4 straight edges, 2 arcs and
                                                    ' at least one edge on the extents; a 6-face match
                                                    ' needs 2 straight edges and 2 arcs.
                                                    If count = 8 And edges = 6 Then
                                                        If nbline = 4 And nbArcs = 2 And HFround = True Then
                                                            found = True
                                                            accres = i
                                                            HFround = True
                                                            Exit For
                                                        Else
                                                            ' HFround is set even on a failed match, so the
                                                            ' first top face with the right edge count ends the
                                                            ' search whether or not it matched.
                                                            HFround = True
                                                        End If

                                                    ElseIf count = 6 And edges = 4 Then
                                                        If nbline = 2 And nbArcs = 2 And HFround = True Then
                                                            found = True
                                                            accres = i
                                                            HFround = True
                                                        Else
                                                            HFround = True
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End Using
                                End If
                            End Using
                        End If
                    End Using
                    ' i is incremented only after this exit check, so accres still holds the
                    ' matched face's position.
                    If HFround = True Then Exit For
                    i += 1
                Next

            End If

            If found = True Then
                Dim AccresPersonalize As Double = 6.241
                Dim AccresStand As Double = 4.5
                Dim depthTolerance As Double = 0.001
                Dim profileLength As Double
                Dim layerSuffix As String = ""
                ' midAccres picks one of two families by its length, within tolerance scaled by
                ' Units. A length that fits neither leaves layerSuffix empty and nothing is drawn.
                If Math.Abs(midAccres - AccresPersonalize) <= tolerance * Units Then
                    ' The face is fetched by index rather than kept from the loop, because each
                    ' enumerated face was disposed when its Using block ended.
                    Dim acface As Autodesk.AutoCAD.BoundaryRepresentation.Face = brp.Faces(accres)
                    ' The side of the bounding block that matches midAccres within 0.01 is skipped
                    ' and the other side becomes profileLength. For example, sides of 6.241 and
                    ' 4.872 give a profileLength of 4.872.
                    If Math.Abs(acface.BoundBlock.Direction1.Length - midAccres) < 0.01 Then
                        profileLength = acface.BoundBlock.Direction2.Length
                    Else
                        profileLength = acface.BoundBlock.Direction1.Length
                    End If
                    ' This face is not in a Using block, so it is disposed here by hand.
                    acface.Dispose()

                    If Math.Abs(profileLength - 4.872) < 0.01 Then
                        ' The 0.001 allowance widens the depth window to 0.699–0.801. A depth of
                        ' 0.8005 passes; 0.802 does not.
                        If depth + depthTolerance >= 0.7000 And depth - depthTolerance <= 0.8000 Then
                            layerSuffix = "CS0804M0"
                        End If
                    ElseIf Math.Abs(profileLength - 5.692) < 0.01 Then
                        ' This profile has only an upper depth limit, so any depth up to 0.501 is
                        ' accepted.
                        If depth - depthTolerance <= 0.5000 Then
                            layerSuffix = "WOYA302"
                        End If
                    End If
                ElseIf Math.Abs(midAccres - AccresStand) <= tolerance * Units Then
                    Dim acface As Autodesk.AutoCAD.BoundaryRepresentation.Face = brp.Faces(accres)
                    If Math.Abs(acface.BoundBlock.Direction1.Length - midAccres) < 0.01 Then
                        profileLength = acface.BoundBlock.Direction2.Length
                    Else
                        profileLength = acface.BoundBlock.Direction1.Length
                    End If
                    acface.Dispose()

                    ' Both profiles in this family use the same 0.7–0.8 depth window as the first
                    ' family's 4.872 profile.
                    If Math.Abs(profileLength - 4.622) < 0.01 Then
                        If depth + depthTolerance >= 0.7000 And depth - depthTolerance <= 0.8000 Then
                            layerSuffix = "CS0804T0"
                        End If
                    ElseIf Math.Abs(profileLength - 0.125) < 0.01 Then
                        If depth + depthTolerance >= 0.7000 And depth - depthTolerance <= 0.8000 Then
                            layerSuffix = "CS0804S0"
                        End If
                    End If
                End If

                If layerSuffix <> "" Then
                    Dim acFace As Autodesk.AutoCAD.BoundaryRepresentation.Face = brp.Faces(accres)
                    Using acFace
                        ' Only the first loop is traced; the search accepted only faces with
                        ' exactly one loop.
                        loop0 = acFace.Loops(0)
                        ' The span from botZ to topZ: topZ 0.4 and botZ -0.35 give 0.75. The
                        ' layer name and thickness use this value.
                        Dim layerDepth As Double = Math.Abs(topZ - botZ)
                        ' The plane passes through (0, 0, topZ) with a +Z normal, so it holds the
                        ' top face outline for ConvertLoopToEntity.
                        Dim fixedPoint As New Point3d
                        fixedPoint = New Point3d(fixedPoint.X, fixedPoint.Y, topZ)
                        Dim direct As New Vector3d(0, 0, 1)
                        Dim pln As New Plane(fixedPoint, direct)
                        Dim coll As New Collection

                        ' A BRep exception abandons the cutout. The plane and the edges gathered
                        ' before it are disposed and nothing is built.
                        Try
                            For Each edg In loop0.Edges
                                Using edg
                                    Using cur As Curve3d = edg.Curve
                                        If IsNothing(cur) = False Then
                                            ' Degenerate curves are left out, and each kept curve
                                            ' is cloned so it stays valid after its edge and curve
                                            ' are disposed.
                                            If cur.IsDegenerate(cur) = False Then
                                                coll.Add(CType(cur, Entity3d).Clone)
                                            End If
                                        End If
                                    End Using

                                End Using
                            Next
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            pln.Dispose()
                            For Each curv As Curve3d In coll
                                curv.Dispose()
                            Next
                            Exit Sub
                        End Try

                        ' The conversion gets its own copies of the edge curves, so the plane and
                        ' the clones are disposed straight after it.
                        Dim cutOutPl As Entity = SupportFunctions.ConvertLoopToEntity(coll, pln, False)
                        pln.Dispose()
                        For Each curv As Curve3d In coll
                            curv.Dispose()
                        Next

                        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                        ' The document lock wraps the whole transaction, so the layer and model
                        ' space writes happen while the document is locked.
                        Using DWG.LockDocument(Autodesk.AutoCAD.ApplicationServices.DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                        DB = DWG.Database
                        Trans = DB.TransactionManager.StartTransaction
                        Try
                        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                        BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                        Dim Decs As Integer = Settings.Decs
                        Dim valueD As String = FormatNumber(SupportFunctions.ConvertToMeasure(layerDepth), Decs)
                        ' The layer name joins a fixed prefix, the suffix and the formatted depth.
                        ' If ConvertToMeasure returns 0.75 and Decs is 3, the name becomes
                        ' HMI_FF73H_CS0804M0_0.750.
                        layerSuffix = "HMI_FF73H_" & layerSuffix & "_" & valueD
                        ' The layer table is opened for write only when the layer does not exist
                        ' yet, so a repeat run reuses the existing layer.
                        If LT.Has(layerSuffix) = False Then
                            Dim TR As New Autodesk.AutoCAD.DatabaseServices.LayerTableRecord
                            TR.Name = layerSuffix
                            LT.UpgradeOpen()
                            LT.Add(TR)
                            Trans.AddNewlyCreatedDBObject(TR, True)
                        End If

                        ' The cast assumes ConvertLoopToEntity returned a Polyline.
                        ' ExtendCutOutUsingProfile then returns the shape that is stored from here
                        ' on.
                        Dim pLine = CType(cutOutPl, Polyline)
                        pLine = SupportFunctions.ExtendCutOutUsingProfile(pLine, 0.1, 0.1, False)
                        pLine.Layer = layerSuffix
                        ' The thickness is negative so that the extrusion runs opposite the
                        ' polyline's normal, through the full span from topZ to botZ.
                        pLine.Thickness = -layerDepth
                        BTR.AppendEntity(pLine)
                        Trans.AddNewlyCreatedDBObject(pLine, True)

                        ' The polyline is opened again for write through the transaction before
                        ' mat moves it. It is then transformed while already in model space.
                        pLine = Trans.GetObject(pLine.ObjectId, OpenMode.ForWrite)
                        pLine.TransformBy(mat)

                        Features.Add(pLine)
                        ' completed is set before Commit. If Commit throws, the Finally block
                        ' still disposes the transaction, but the polyline has already been added
                        ' to Features.
                        completed = True
                        Trans.Commit()
                        Finally
                        Trans.Dispose()
                        End Try
                        End Using
                    End Using
                End If
            End If
        End Using

    End Sub

End Class
