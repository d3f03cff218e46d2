' Recognises two kinds of part in a solid's boundary representation and draws each one as a
' profile polyline on a layer named for the part's depth. Each routine works only on a solid with
' exactly eight faces. It looks for the face that lies flat at topZ and whose loop has four
' straight edges, two circular arcs and a straight edge along one side of the solid's extents. It
' then checks a size: the length of that side edge for the divider, and the loop's X and Y extent
' for the end panel. The matched loop becomes a polyline with a thickness running down to botZ,
' appended to model space, moved by mat and added to Features. Both routines set and use the
' class's shared document, database, transaction and table fields, and set completed only when an
' entity is committed.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports System.Math
Imports Autodesk.AutoCAD.BoundaryRepresentation

Partial Public Class SpecialFeatures

#Region " New Solid Based Part Functions "

    ''' <summary>
    ''' Finds the top face of a divider solid whose side edge measures 2.5 and draws its outline as
    ''' a thick polyline on a depth-named layer. It may then trim toe kicks through
    ''' TrimToeKicksWithOutside. Features and completed change only on the path that reaches the
    ''' commit.
    ''' </summary>
    Private Sub CreateHMIFF50_15_Divider(ByRef Features As Collection, ByRef solt As Solid3d, _
                                                    ByVal topZ As Double, _
                                                    ByVal botZ As Double, _
                                                    ByVal maxPt As Point3d, _
                                                    ByVal minPt As Point3d, _
                                                    ByVal solextents As Extents3d, _
                                                    ByVal mat As Matrix3d, _
                                                    ByRef completed As Boolean)



        Dim profilepline As Entity = Nothing
        Dim myplane As Plane = Nothing
        Dim PLStart As New Point3d
        Dim FaceNormal As Vector3d
        Dim LayerName As String = ""
        Dim NewLayer As LayerTableRecord
        Dim sidefound As Boolean = False



        ' Length of the straight top-face edge that lies on a side of the solid's extents,
        ' compared with gap below. It stays 0 when no such edge is found.
        Dim OA As Double = 0
        ' The side edge length a divider must have.
        Dim gap As Double = 2.5

        Dim RL As Double
        Dim tval As Double
        Dim tmp As Integer
        Dim t As Integer

        ' tval is the matching tolerance, 10 to the power of 1 minus Settings.Decs. Decs 3 runs
        ' the loop twice and gives 0.01, and Decs 1 or less leaves it at 1.
        tval = 1
        Dim dp As Integer
        For dp = 1 To Settings.Decs - 1
            tval = tval * 0.1
        Next

        RL = Abs(topZ - botZ)

        ' The Using block disposes the Brep after both the search and the drawing, so the face
        ' picked later by index still comes from the same Brep.
        Dim myBrep As New Brep(solt)
        Using myBrep
            Dim squarefound As Boolean = False
            ' A solid with any other face count is skipped, and then nothing is drawn and
            ' completed keeps the value it came in with.
            If myBrep.Faces.Count = 8 Then
                Dim BrepComplete As Boolean = False
                ' tmp counts faces already passed over and is not incremented for the face that
                ' stops the search, so t ends up as that face's index in myBrep.Faces.
                tmp = 0
                Dim brepface As Autodesk.AutoCAD.BoundaryRepresentation.Face
                For Each brepface In myBrep.Faces
                    Using brepface
                        ' Only faces with a single loop can be the flat top. A face with a hole or
                        ' cut has more than one loop.
                        If brepface.Loops.Count = 1 Then
                            Dim surf As NurbSurface = brepface.GetSurfaceAsNurb
                            Using surf
                                ' Degree 1 in both U and V keeps faces whose surface is flat-sided
                                ' in its NURBS form and rules out curved faces.
                                If surf.DegreeInU = 1 And surf.DegreeInV = 1 Then
                                    Dim tloop As BoundaryLoop = brepface.Loops(0)
                                    Using tloop
                                        If tloop.LoopType = LoopType.LoopExterior Then
                                            Dim minp As Point3d
                                            Dim maxp As Point3d
                                            GetMinMaxOfLoop(tloop, minp, maxp)
                                            ' The lowest and highest points of the loop must both
                                            ' lie within tval of topZ, so only a face lying flat
                                            ' at the top height qualifies.
                                            If Abs(minp.Z - topZ) < tval And Abs(maxp.Z - topZ) < tval Then
                                                ' The wanted outline has six edges: four lines and
                                                ' two arcs.
                                                If tloop.Edges.Count = 6 Then
                                                    Dim lc As Integer = 0
                                                    Dim al As Integer = 0
                                                    Dim ed As Edge
                                                    For Each ed In tloop.Edges
                                                        Using ed
                                                            Dim crv As NurbCurve3d = ed.GetCurveAsNurb
                                                            Using crv
                                                                ' Lines come back as degree 1 NURBS curves and
                                                                ' circular arcs as degree 2. Edges of any other
                                                                ' degree are counted in neither lc nor al, so the
                                                                ' shape test below fails.
                                                                Select Case crv.Degree
                                                                    Case 1
                                                                        lc = lc + 1
                                                                        ' VB evaluates And before Or, so each of the four
                                                                        ' pairs is a unit: an edge qualifies when both of
                                                                        ' its ends lie on the same face of solextents (min
                                                                        ' Y, max X, max Y or min X).
                                                                        If Abs(ed.Vertex1.Point.Y - solextents.MinPoint.Y) < tval And Abs(ed.Vertex2.Point.Y - solextents.MinPoint.Y) < tval Or _
                                                                           Abs(ed.Vertex1.Point.X - solextents.MaxPoint.X) < tval And Abs(ed.Vertex2.Point.X - solextents.MaxPoint.X) < tval Or _
                                                                           Abs(ed.Vertex1.Point.Y - solextents.MaxPoint.Y) < tval And Abs(ed.Vertex2.Point.Y - solextents.MaxPoint.Y) < tval Or _
                                                                           Abs(ed.Vertex1.Point.X - solextents.MinPoint.X) < tval And Abs(ed.Vertex2.Point.X - solextents.MinPoint.X) < tval Then
                                                                            sidefound = True
                                                                            ' If more than one edge qualifies, the last one
                                                                            ' checked sets OA.
                                                                            OA = ed.Vertex1.Point.DistanceTo(ed.Vertex2.Point)

                                                                        End If
                                                                    Case 2
                                                                        ' The arc is only counted. The edge's external curve
                                                                        ' and its native arc are opened only to test
                                                                        ' IsCircularArc and are then disposed.
                                                                        Dim myextcurv As ExternalCurve3d = ed.Curve
                                                                        Using myextcurv
                                                                            If myextcurv.IsCircularArc = True Then
                                                                                Using myarc As CircularArc3d = myextcurv.NativeCurve
                                                                                    al = al + 1
                                                                                End Using
                                                                            End If
                                                                        End Using
                                                                End Select
                                                            End Using
                                                        End Using
                                                    Next

                                                    ' Any outcome here ends the face search. The first
                                                    ' flat top face with six edges decides the result,
                                                    ' whether or not it matches.
                                                    If lc = 4 And al = 2 And sidefound = True Then
                                                        BrepComplete = True
                                                        t = tmp
                                                        squarefound = True
                                                        Exit For
                                                    Else
                                                        BrepComplete = True

                                                    End If
                                                End If
                                            End If
                                        End If
                                    End Using

                                End If
                            End Using
                        End If
                    End Using
                    ' The mismatch branch sets BrepComplete without leaving the loop, so the exit
                    ' happens here, after the current face has been disposed.
                    If BrepComplete = True Then
                        Exit For
                    End If
                    tmp = tmp + 1
                Next
            End If

            ' With Decs 3 and Units 1, tval times Units is 0.01, so an OA between 2.49 and 2.51
            ' passes and 2.6 does not.
            If squarefound = True AndAlso Abs(OA - gap) <= (tval * Units) Then
                ' The face is fetched again by the index found in the search, because the
                ' enumerated face was disposed when its Using block ended.
                Dim tempface As Autodesk.AutoCAD.BoundaryRepresentation.Face = myBrep.Faces(t)
                Using tempface
                    Dim lp As BoundaryLoop = tempface.Loops(0)
                    Dim leng As Double
                    ' The span from botZ to topZ. For example, topZ 0.75 and botZ 0.25 give 0.5.
                    leng = Abs(topZ - botZ)
                    ' PLStart starts at the origin, so the drawing plane passes through (0, 0,
                    ' topZ) with a +Z normal, the height of the matched face.
                    PLStart = New Point3d(PLStart.X, PLStart.Y, topZ)
                    FaceNormal = New Vector3d(0, 0, 1)
                    myplane = New Plane(PLStart, FaceNormal)
                    Dim profilecurvecol As New Collection

                    ' A boundary-representation error ends the routine here without an outline.
                    Try
                        ' Each edge's curve is cloned because the edge and its curve are disposed
                        ' at the end of each pass. The clones outlive the loop and are released
                        ' after the conversion.
                        For Each myedge As Edge In lp.Edges
                            Using myedge
                                Using tmpcrv As Curve3d = myedge.Curve
                                    If IsNothing(tmpcrv) = False Then
                                        ' Curves that collapse to a degenerate form are left out,
                                        ' so only real segments reach ConvertLoopToEntity.
                                        If tmpcrv.IsDegenerate(tmpcrv) = False Then
                                            profilecurvecol.Add(tmpcrv.Clone())
                                        End If
                                    End If
                                End Using
                            End Using
                        Next
                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        ' The plane and any clones already collected are disposed before leaving,
                        ' and completed is not touched.
                        myplane.Dispose()
                        For Each c As Curve3d In profilecurvecol
                            c.Dispose()
                        Next
                        Exit Sub
                    End Try

                    ' The clones and the plane are needed only for this conversion and are
                    ' disposed straight after it.
                    profilepline = ConvertLoopToEntity(profilecurvecol, myplane, False)
                    myplane.Dispose()
                    For Each c As Curve3d In profilecurvecol
                        c.Dispose()
                    Next

                    DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                    ' The document lock covers the whole transaction, so the layer and entity are
                    ' added while the active document is locked.
                    Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                    DB = DWG.Database

                    ' Start a transaction and switch tp
                    Trans = DB.TransactionManager.StartTransaction
                    Try
                    ' The layer table is opened for read and upgraded only when a layer must be
                    ' added. Model space is opened for write so that the polyline can be appended.
                    LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                    BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                    BTR = BT.Item(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                    ' Parts with the same depth share one layer. The depth is converted by
                    ' ConvertToMeasure and formatted to Settings.Decs decimals.
                    LayerName = "HMIFF50-15-Divider_" + FormatNumber(ConvertToMeasure(leng), Settings.Decs)

                    If LT.Has(LayerName) = False Then
                        NewLayer = New LayerTableRecord
                        NewLayer.Name = LayerName
                        LT.UpgradeOpen()
                        LT.Add(NewLayer)
                        ' Registering the new layer with the transaction makes it commit with the
                        ' transaction, or be discarded if the transaction is disposed without a
                        ' commit.
                        Trans.AddNewlyCreatedDBObject(NewLayer, True)
                    End If

                    ' ConvertLoopToEntity's result is used directly as a Polyline here.
                    Dim pl2 As Polyline = profilepline
                    ' The polyline returned by ExtendCutOutUsingProfile replaces the converted one
                    ' and is the only one added to the drawing.
                    pl2 = ExtendCutOutUsingProfile(pl2, 0.1, 0.1, False)
                    pl2.Layer = LayerName
                    ' The negative thickness extends the outline against its +Z normal by the
                    ' depth. For example, topZ 18 and botZ 17.25 give a thickness of -0.75 that
                    ' reaches down to 17.25.
                    pl2.Thickness = -leng
                    BTR.AppendEntity(pl2)
                    Trans.AddNewlyCreatedDBObject(pl2, True)
                    ' The entity is opened for write through the transaction after being appended.
                    ' mat is then applied to the outline and its thickness together, after both
                    ' were built from the solid's coordinates.
                    pl2 = Trans.GetObject(pl2.ObjectId, OpenMode.ForWrite)
                    pl2.TransformBy(mat)
                    ' Features receives the database-resident polyline, and completed is set
                    ' before the commit.
                    Features.Add(pl2)
                    completed = True
                    Trans.Commit()
                    Finally
                    ' Disposing a transaction that was never committed aborts it, so the layer and
                    ' polyline are rolled back if any step above throws.
                    Trans.Dispose()
                    End Try
                    End Using

                    ' Toe kicks are trimmed when OA is within 0.001 of 0.75 or 3.5, or lies
                    ' outside that range. For OA 2.5, all four tests hold, the Not makes the
                    ' condition false and the trim is skipped.
                    If Not (Abs(OA - 0.75) > 0.001 And Abs(OA - 3.5) > 0.001 And OA >= 0.75 And OA <= 3.5) Then
                        TrimToeKicksWithOutside(Features, mat, True, False)
                    End If
                End Using
            End If


        End Using
    End Sub

    ''' <summary>
    ''' Finds the top face of an end panel solid whose outline spans 4.5 by 0.5 in X and Y, in
    ''' either orientation, and draws it as a thick polyline on a depth-named layer. It uses the
    ''' same face search and drawing steps as the divider but has no side-length test and no toe
    ''' kick trimming.
    ''' </summary>
    Private Sub CreateHMICH200_End_Panel(ByRef Features As Collection, ByRef solt As Solid3d, _
                                                        ByVal topZ As Double, _
                                                        ByVal botZ As Double, _
                                                        ByVal maxPt As Point3d, _
                                                        ByVal minPt As Point3d, _
                                                        ByVal solextents As Extents3d, _
                                                        ByVal mat As Matrix3d, _
                                                        ByRef completed As Boolean)



        Dim profilepline As Entity = Nothing
        Dim myplane As Plane = Nothing
        Dim PLStart As New Point3d
        Dim FaceNormal As Vector3d
        Dim LayerName As String = ""
        Dim NewLayer As LayerTableRecord
        Dim sidefound As Boolean = False



        ' Width and gap are the two plan dimensions the matched loop must have. X and Y may take
        ' either one.
        Dim Width As Double = 4.5
        Dim gap As Double = 0.5

        Dim RL As Double
        Dim tval As Double
        Dim tmp As Integer
        Dim t As Integer

        ' The tolerance for face and edge matching is 10 to the power of 1 minus Settings.Decs, so
        ' Decs 3 gives 0.01.
        tval = 1
        Dim dp As Integer
        For dp = 1 To Settings.Decs - 1
            tval = tval * 0.1
        Next

        RL = Abs(topZ - botZ)

        Dim myBrep As New Brep(solt)
        Using myBrep
            Dim squarefound As Boolean = False
            ' Only eight-faced solids are searched. Any other count leaves completed unchanged and
            ' draws nothing.
            If myBrep.Faces.Count = 8 Then
                Dim BrepComplete As Boolean = False
                ' tmp becomes the index of the face that stops the search, because it is
                ' incremented only after a face is passed over.
                tmp = 0
                Dim brepface As Autodesk.AutoCAD.BoundaryRepresentation.Face
                For Each brepface In myBrep.Faces
                    Using brepface
                        If brepface.Loops.Count = 1 Then
                            Dim surf As NurbSurface = brepface.GetSurfaceAsNurb
                            Using surf
                                If surf.DegreeInU = 1 And surf.DegreeInV = 1 Then
                                    Dim tloop As BoundaryLoop = brepface.Loops(0)
                                    Using tloop
                                        If tloop.LoopType = LoopType.LoopExterior Then
                                            Dim minp As Point3d
                                            Dim maxp As Point3d
                                            GetMinMaxOfLoop(tloop, minp, maxp)
                                            ' Both Z bounds of the loop must sit within tval of
                                            ' topZ, which limits the search to the flat top face.
                                            If Abs(minp.Z - topZ) < tval And Abs(maxp.Z - topZ) < tval Then
                                                If tloop.Edges.Count = 6 Then
                                                    Dim lc As Integer = 0
                                                    Dim al As Integer = 0
                                                    Dim ed As Edge
                                                    For Each ed In tloop.Edges
                                                        Using ed
                                                            Dim crv As NurbCurve3d = ed.GetCurveAsNurb
                                                            Using crv
                                                                Select Case crv.Degree
                                                                    Case 1
                                                                        lc = lc + 1
                                                                        ' Because And binds tighter than Or, this needs both
                                                                        ' ends of the line on one side of solextents. Only
                                                                        ' sidefound affects the outcome.
                                                                        If Abs(ed.Vertex1.Point.Y - solextents.MinPoint.Y) < tval And Abs(ed.Vertex2.Point.Y - solextents.MinPoint.Y) < tval Or _
                                                                           Abs(ed.Vertex1.Point.X - solextents.MaxPoint.X) < tval And Abs(ed.Vertex2.Point.X - solextents.MaxPoint.X) < tval Or _
                                                                           Abs(ed.Vertex1.Point.Y - solextents.MaxPoint.Y) < tval And Abs(ed.Vertex2.Point.Y - solextents.MaxPoint.Y) < tval Or _
                                                                           Abs(ed.Vertex1.Point.X - solextents.MinPoint.X) < tval And Abs(ed.Vertex2.Point.X - solextents.MinPoint.X) < tval Then
                                                                            sidefound = True
                                                                            Dim mydist As Double = ed.Vertex1.Point.DistanceTo(ed.Vertex2.Point)

                                                                        End If
                                                                    ' Degree 2 edges are counted as arcs only when their
                                                                    ' underlying curve is a circular arc.
                                                                    Case 2
                                                                        Dim myextcurv As ExternalCurve3d = ed.Curve
                                                                        Using myextcurv
                                                                            If myextcurv.IsCircularArc = True Then
                                                                                Using myarc As CircularArc3d = myextcurv.NativeCurve
                                                                                    al = al + 1
                                                                                End Using
                                                                            End If
                                                                        End Using
                                                                End Select
                                                            End Using
                                                        End Using
                                                    Next

                                                    ' A loop with four lines, two arcs and a side edge
                                                    ' must still pass the size test below before it is
                                                    ' accepted.
                                                    If lc = 4 And al = 2 And sidefound = True Then

                                                        ' The sizes are the differences between the loop's
                                                        ' min and max points, with a tolerance of 0.001
                                                        ' times Units. With Units 1, a loop 4.5 wide in X
                                                        ' and 0.5 in Y matches here, 0.5 by 4.5 matches the
                                                        ' next branch, and 4.5 by 0.6 matches neither.
                                                        If Abs(Abs(maxp.X - minp.X) - Width) < 0.001 * Units And Abs(Abs(maxp.Y - minp.Y) - gap) < 0.001 * Units Then
                                                            BrepComplete = True
                                                            t = tmp
                                                            squarefound = True
                                                            Exit For

                                                        ElseIf Abs(Abs(maxp.X - minp.X) - gap) < 0.001 * Units And Abs(Abs(maxp.Y - minp.Y) - Width) < 0.001 * Units Then
                                                            BrepComplete = True
                                                            t = tmp
                                                            squarefound = True
                                                            Exit For
                                                        Else
                                                            ' A loop of the right shape but the wrong size still
                                                            ' ends the search, with squarefound left false.
                                                            BrepComplete = True
                                                        End If

                                                    Else
                                                        ' Any other six-edged flat top face also ends the
                                                        ' search without a match.
                                                        BrepComplete = True

                                                    End If
                                                End If
                                            End If

                                        End If
                                    End Using

                                End If
                            End Using
                        End If
                    End Using
                    ' Faces that stop the search without a match leave here, after their Using
                    ' block has disposed them.
                    If BrepComplete = True Then
                        Exit For
                    End If
                    tmp = tmp + 1
                Next
            End If

            If squarefound = True Then
                ' The face is retrieved again by index from the same Brep, because the one
                ' enumerated earlier has been disposed.
                Dim tempface As Autodesk.AutoCAD.BoundaryRepresentation.Face = myBrep.Faces(t)
                Using tempface
                    Dim lp As BoundaryLoop = tempface.Loops(0)
                    Dim leng As Double
                    leng = Abs(topZ - botZ)
                    ' The plane passes through (0, 0, topZ) with a +Z normal, level with the
                    ' matched face.
                    PLStart = New Point3d(PLStart.X, PLStart.Y, topZ)
                    FaceNormal = New Vector3d(0, 0, 1)
                    myplane = New Plane(PLStart, FaceNormal)
                    Dim profilecurvecol As New Collection

                    ' Edge curves are cloned because the originals are disposed with each edge. A
                    ' boundary representation error disposes the plane and clones and returns
                    ' without drawing.
                    Try
                        For Each myedge As Edge In lp.Edges
                            Using myedge
                                Using tmpcrv As Curve3d = myedge.Curve
                                    If IsNothing(tmpcrv) = False Then
                                        If tmpcrv.IsDegenerate(tmpcrv) = False Then
                                            profilecurvecol.Add(tmpcrv.Clone())
                                        End If
                                    End If
                                End Using
                            End Using
                        Next
                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        myplane.Dispose()
                        For Each c As Curve3d In profilecurvecol
                            c.Dispose()
                        Next
                        Exit Sub
                    End Try

                    ' The plane and the cloned curves serve only this conversion and are disposed
                    ' right after it.
                    profilepline = ConvertLoopToEntity(profilecurvecol, myplane, False)
                    myplane.Dispose()
                    For Each c As Curve3d In profilecurvecol
                        c.Dispose()
                    Next

                    DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                    ' The active document stays locked for the whole transaction that adds the
                    ' layer and the entity.
                    Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                    DB = DWG.Database

                    ' Start a transaction and switch tp
                    Trans = DB.TransactionManager.StartTransaction
                    Try
                    LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                    BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                    BTR = BT.Item(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                    ' The layer name carries the depth formatted to Settings.Decs decimals, so end
                    ' panels of equal depth share a layer.
                    LayerName = "HMICH200_END_PANEL_" + FormatNumber(ConvertToMeasure(leng), Settings.Decs)

                    If LT.Has(LayerName) = False Then
                        NewLayer = New LayerTableRecord
                        NewLayer.Name = LayerName
                        ' The layer table is switched to write only when the layer is new.
                        LT.UpgradeOpen()
                        LT.Add(NewLayer)
                        Trans.AddNewlyCreatedDBObject(NewLayer, True)
                    End If

                    Dim pl2 As Polyline = profilepline
                    ' The polyline returned by ExtendCutOutUsingProfile, with arguments 0.1 and
                    ' 0.1, is the one placed on the layer and appended.
                    pl2 = ExtendCutOutUsingProfile(pl2, 0.1, 0.1, False)
                    pl2.Layer = LayerName
                    ' The negative thickness runs the outline from topZ down by the depth, so it
                    ' reaches botZ.
                    pl2.Thickness = -leng
                    BTR.AppendEntity(pl2)
                    Trans.AddNewlyCreatedDBObject(pl2, True)
                    pl2 = Trans.GetObject(pl2.ObjectId, OpenMode.ForWrite)
                    ' mat is applied after appending, so the outline and its thickness move
                    ' together to their final placement.
                    pl2.TransformBy(mat)
                    Features.Add(pl2)
                    ' completed is set just before the commit. On the paths that return earlier,
                    ' it is left as the caller passed it.
                    completed = True
                    Trans.Commit()
                    Finally
                    ' Disposing the transaction without a commit aborts it, which discards the new
                    ' layer and polyline if an earlier step threw.
                    Trans.Dispose()
                    End Try
                    End Using

                End Using
            End If


        End Using
    End Sub

#End Region

End Class
