' Recognizes two fixed solid shapes of series 43426 and draws a marker polyline for them.
' Create43426SeriesFeature compares a solid's X and Y extents, face count and top-face edge
' pattern with two hard-coded descriptors, using a tolerance derived from Settings.Decs. On a
' match it takes the longest top-face edge that lies on the solid's outline and adds a two-vertex
' polyline along it to model space. The polyline gets a thickness equal to the solid's depth and
' goes on a layer named after the series and that depth. FindAngledFeatureSide separately
' classifies a four-vertex polyline as Left, Right, Top or Bottom, starting from its vertex
' nearest to another polyline.
Imports System.Math
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Core.Application
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.DatabaseServices.TransactionManager
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Partial Public Class SpecialFeatures
    'Drawing elements

    Private Function FindAngledFeatureSide(entc As Entity, pline As Polyline, ByRef Reverse As Boolean) As String
        ' Returns the side name found from the vertex of polyline closest to any vertex of pline,
        ' or "" when the entity or its shape cannot be classified.
        Dim polyline As Polyline
        ' The distance starts at 9999.99, so a closer vertex pair replaces it; if no pair is
        ' closer, both indices stay 0.
        Dim distance As Double = 9999.99
        Dim startingind, endingind As Integer
        Dim sp, ep As Point2d
        Dim side As String = ""

        Dim lines As New List(Of Point2d)
        Dim arcs As New List(Of Point2d)

        ' Only entities whose runtime type name is Polyline are handled; any other entity returns
        ' "" and leaves Reverse as passed in.
        If entc.GetType.Name.ToUpper = "POLYLINE" Then
            polyline = DirectCast(entc, Polyline)

            ' Compares every vertex of pline with every vertex of polyline and keeps the closest
            ' pair; the strict test keeps the first pair found on ties.
            For n As Integer = 0 To pline.NumberOfVertices - 1
                sp = pline.GetPoint2dAt(n)
                For i As Integer = 0 To polyline.NumberOfVertices - 1
                    ep = polyline.GetPoint2dAt(i)
                    If ep.GetDistanceTo(sp) < distance Then
                        distance = ep.GetDistanceTo(sp)
                        endingind = i
                        startingind = n
                    End If
                Next
            Next

            ' Reverse is only ever set to True here, so the caller's initial value stands whenever
            ' the nearest pline vertex is not index 1.
            If startingind = 1 Then Reverse = True

            ' Only four-vertex polylines are classified; any other vertex count returns "".
            If polyline.NumberOfVertices = 4 Then
                ' Both lists start at the matched corner; lines takes the previous vertex and arcs
                ' the next one, wrapping between indices 0 and 3.
                If endingind = 0 Then
                    lines.Add(polyline.GetPoint2dAt(endingind))
                    lines.Add(polyline.GetPoint2dAt(3))
                    arcs.Add(polyline.GetPoint2dAt(endingind))
                    arcs.Add(polyline.GetPoint2dAt(endingind + 1))
                ElseIf endingind = 3 Then
                    lines.Add(polyline.GetPoint2dAt(endingind))
                    lines.Add(polyline.GetPoint2dAt(endingind - 1))
                    arcs.Add(polyline.GetPoint2dAt(endingind))
                    arcs.Add(polyline.GetPoint2dAt(0))
                Else
                    lines.Add(polyline.GetPoint2dAt(endingind))
                    lines.Add(polyline.GetPoint2dAt(endingind - 1))
                    arcs.Add(polyline.GetPoint2dAt(endingind))
                    arcs.Add(polyline.GetPoint2dAt(endingind + 1))
                End If

                ' Swaps the lists so lines holds the shorter side leaving the corner and arcs the
                ' longer. Example: for (0,0),(10,0),(10,2),(0,2) with corner 0, lines (0,0)-(0,2)
                ' is 2 long and arcs (0,0)-(10,0) is 10, so no swap.
                If lines(0).GetDistanceTo(lines(1)) > arcs(0).GetDistanceTo(arcs(1)) Then
                    Dim temp As List(Of Point2d)
                    temp = lines
                    lines = arcs
                    arcs = temp
                End If

                ' With a vertical short side, the result depends only on whether the long side's
                ' far end lies left of the short side's far end. In the example 10 is not less
                ' than 0, so the side is "Left".
                If Abs(lines(0).X - lines(1).X) < 0.001 Then
                    If arcs(1).Y < lines(1).Y Then
                        If arcs(1).X < lines(1).X Then
                            side = "Right"
                        Else
                            side = "Left"
                        End If
                    Else
                        If arcs(1).X < lines(1).X Then
                            side = "Right"
                        Else
                            side = "Left"
                        End If
                    End If
                ElseIf Abs(arcs(0).Y - lines(1).Y) < 0.001 Then
                    If arcs(1).X < lines(1).X Then
                        If arcs(1).Y < lines(1).Y Then
                            side = "Top"
                        Else
                            side = "Bottom"
                        End If
                    Else
                        If arcs(1).Y < lines(1).Y Then
                            side = "Top"
                        Else
                            side = "Bottom"
                        End If
                    End If
                End If
            End If
        End If

        Return side

    End Function

    ''' <summary>
    ''' Sets completed to True and adds one polyline to Features only when solt matches a
    ''' descriptor. mat is applied to the new polyline to place it in the drawing.
    ''' </summary>
    Private Sub Create43426SeriesFeature(ByRef Features As Microsoft.VisualBasic.Collection, ByRef solt As Solid3d, topZ As Double, botZ As Double, _
                                         maxPt As Point3d, minPt As Point3d, solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)
        Dim match As Boolean
        Dim pt1 As Point3d
        Dim index As Integer
        Dim bface As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim boundloop As BoundaryLoop
        Dim ed As Edge
        Dim degree As Integer
        Dim nurb As NurbCurve3d
        Dim surf As NurbSurface
        Dim dist As Double
        Dim linecount As Integer
        Dim arccount As Integer
        Dim index2 As Integer
        Dim f2 As ExternalCurve3d
        Dim arc As CircularArc3d
        Dim polyline As Polyline
        Dim distZ As Double
        Dim olayres As LayerTableRecord
        Dim layname As String = ""
        Dim correctradius As Boolean
        Dim solidFaceCount As Integer

        Dim BlockstoCheck As New Series43426
        Dim Filters As New Microsoft.VisualBasic.Collection
        Dim edgestoskip As New Dictionary(Of Integer, Integer)
        Dim leng As Double = -9999.99
        Dim exts As Extents3d
        Dim lentext, widtext As Double
        Dim loopcount As Integer
        Dim point1 As Point3d
        Dim point2 As Point3d

        ' dist is the match tolerance, 10 to the power -(Decs-1). For Decs 3 the loop multiplies
        ' by 0.1 twice, giving 0.01; for Decs of 1 or less it stays 1.
        dist = 1
        For i As Integer = 1 To Settings.Decs - 1
            dist *= 0.1
        Next

        completed = False
        ' lentext and widtext are the X and Y spans of the solid's own extents, checked against
        ' each descriptor's Length and Width.
        exts = solt.GeometricExtents
        lentext = Abs(exts.MaxPoint.X - exts.MinPoint.X)
        widtext = Abs(exts.MaxPoint.Y - exts.MinPoint.Y)
        distZ = Abs(topZ - botZ)

        'Series 43426 - 1
        BlockstoCheck = New Series43426
        BlockstoCheck.Length = 6.5
        BlockstoCheck.Name = "434262"
        BlockstoCheck.FaceCount = 7
        BlockstoCheck.TopEdgeCount = 5
        BlockstoCheck.Width = 0.5
        BlockstoCheck.Radius = 0.25
        BlockstoCheck.LineCount = 4
        BlockstoCheck.ArcCount = 1
        Filters.Add(BlockstoCheck)

        'Series 43426 - 3
        BlockstoCheck = New Series43426
        BlockstoCheck.Length = 6.41
        BlockstoCheck.Name = "434264"
        BlockstoCheck.FaceCount = 6
        BlockstoCheck.TopEdgeCount = 4
        BlockstoCheck.Width = 0.5
        BlockstoCheck.Radius = 2
        BlockstoCheck.LineCount = 3
        BlockstoCheck.ArcCount = 1
        Filters.Add(BlockstoCheck)

        Using brep As New Brep(solt)
            With brep
                match = False
                solidFaceCount = brep.Faces.Count
                ' Descriptors are tried in insertion order and the first match wins. The loop is
                ' left with Exit For, so BlockstoCheck still refers to that descriptor when the
                ' layer name is built.
                For Each BlockstoCheck In Filters

                    ' And binds tighter than Or, so either orientation is accepted: Length along X
                    ' and Width along Y, or the reverse. With Decs 3, a 6.505 by 0.5 solid matches
                    ' 434262 because 0.005 < 0.01.
                    If Abs(lentext - BlockstoCheck.Length) < dist And Abs(widtext - BlockstoCheck.Width) < dist Or _
                        Abs(widtext - BlockstoCheck.Length) < dist And Abs(lentext - BlockstoCheck.Width) < dist Then

                        If solidFaceCount = BlockstoCheck.FaceCount Then

                            match = False
                            index = 0
                            ' index counts faces in enumeration order and is not advanced past the
                            ' matching face, so afterwards it addresses that face in brep.Faces.
                            For Each bface In brep.Faces
                                Using bface
                                    ' A candidate top face has one loop, is planar (degree 1 in U
                                    ' and V as a NURBS surface) and exterior-bounded, and its loop
                                    ' lies entirely at topZ within dist.
                                    If bface.Loops.Count = 1 Then
                                        surf = bface.GetSurfaceAsNurb
                                        Using surf
                                            If surf.DegreeInU = 1 And surf.DegreeInV = 1 Then
                                                boundloop = bface.Loops(0)
                                                Using boundloop
                                                    If boundloop.LoopType = LoopType.LoopExterior Then
                                                        SupportFunctions.GetMinMaxOfLoop(boundloop, minPt, maxPt)
                                                        If Abs(minPt.Z - topZ) < dist And Abs(maxPt.Z - topZ) < dist Then
                                                            If boundloop.Edges.Count = BlockstoCheck.TopEdgeCount Then
                                                                linecount = 0
                                                                arccount = 0
                                                                correctradius = False
                                                                ' The tallies are reset for each candidate face.
                                                                ' After a match, edgestoskip holds only the loop
                                                                ' positions of the matched face's straight edges
                                                                ' that lie on the outline.
                                                                edgestoskip.Clear()
                                                                loopcount = 0
                                                                For Each ed In boundloop.Edges
                                                                    Using ed
                                                                        nurb = ed.GetCurveAsNurb
                                                                        Using nurb
                                                                            degree = nurb.Degree
                                                                            If degree = 1 Then
                                                                                linecount += 1
                                                                                ' A straight edge counts as on the outline when both
                                                                                ' of its vertices share the minimum or maximum X or
                                                                                ' Y of solextents within dist. correctradius becomes
                                                                                ' True once any such edge is found.
                                                                                If (Abs(ed.Vertex1.Point.Y - solextents.MinPoint.Y) < dist And Abs(ed.Vertex2.Point.Y - solextents.MinPoint.Y) < dist) Or _
                                                                                (Abs(ed.Vertex1.Point.X - solextents.MaxPoint.X) < dist And Abs(ed.Vertex2.Point.X - solextents.MaxPoint.X) < dist) Or _
                                                                                    (Abs(ed.Vertex1.Point.Y - solextents.MaxPoint.Y) < dist And Abs(ed.Vertex2.Point.Y - solextents.MaxPoint.Y) < dist) Or _
                                                                                    (Abs(ed.Vertex1.Point.X - solextents.MinPoint.X) < dist And Abs(ed.Vertex2.Point.X - solextents.MinPoint.X) < dist) Then
                                                                                    correctradius = True
                                                                                    edgestoskip.Add(loopcount, loopcount)
                                                                                End If
                                                                            ElseIf degree = 2 Then
                                                                                f2 = ed.Curve
                                                                                Using f2
                                                                                    If f2.IsCircularArc Then
                                                                                        arc = f2.NativeCurve
                                                                                        Using arc
                                                                                            ' Arcs count only when their radius is within a
                                                                                            ' fixed 0.01 of the descriptor radius, independent
                                                                                            ' of Decs.
                                                                                            If Abs(arc.Radius - BlockstoCheck.Radius) < 0.01 Then
                                                                                                arccount += 1
                                                                                            End If
                                                                                        End Using
                                                                                    End If
                                                                                End Using
                                                                            End If
                                                                        End Using
                                                                    End Using
                                                                    loopcount += 1
                                                                Next
                                                                ' This Exit For leaves the face loop before index +=
                                                                ' 1, so index stays on the matching face; the match
                                                                ' check after that loop then leaves the descriptor
                                                                ' loop.
                                                                If linecount = BlockstoCheck.LineCount And arccount = BlockstoCheck.ArcCount And correctradius Then
                                                                    match = True
                                                                    completed = True
                                                                    Exit For
                                                                Else
                                                                    match = False
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End Using
                                            End If
                                        End Using
                                    End If
                                End Using
                                If match Then Exit For
                                index += 1
                            Next
                        End If
                        If match Then Exit For
                    End If
                Next

                If completed Then
                    ' The matched face is fetched again by index, which relies on brep.Faces
                    ' enumerating in the same order as during the search.
                    Using fa As Autodesk.AutoCAD.BoundaryRepresentation.Face = brep.Faces(index)
                        boundloop = fa.Loops(0)
                        distZ = Abs(topZ - botZ)
                        pt1 = New Point3d(pt1.X, pt1.Y, topZ)
                        Dim vec As Vector3d = New Vector3d(0.0, 0.0, 1.0)
                        Dim plane As New Plane(pt1, vec)
                        Dim pts As New Microsoft.VisualBasic.Collection
                        Try
                            index2 = 0
                            ' Walks the edges with the same position numbering as loopcount and,
                            ' among the outline edges, keeps the longest as point1 to point2.
                            For Each edge As Edge In boundloop.Edges
                                Using edge
                                    If edgestoskip.ContainsKey(index2) Then
                                        Dim pp1 As Point3d = edge.Curve.StartPoint
                                        Dim pp2 As Point3d = edge.Curve.EndPoint
                                        Dim d As Double = pp1.DistanceTo(pp2)
                                        If leng < d Then
                                            leng = d
                                            point1 = pp1
                                            point2 = pp2
                                        ElseIf point1.DistanceTo(pp1) < 0.001 Then
                                        ElseIf point2.DistanceTo(pp1) < 0.001 Then
                                            Dim temp As Point3d
                                            temp = point1
                                            point1 = point2
                                            point2 = temp
                                        ElseIf point1.DistanceTo(pp2) < 0.001 Then
                                        ElseIf point2.DistanceTo(pp2) < 0.001 Then
                                            Dim temp As Point3d
                                            temp = point1
                                            point1 = point2
                                            point2 = temp
                                        End If
                                    End If
                                End Using
                                index2 += 1
                            Next
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        End Try

                        ' The shared document, database and transaction variables are reassigned
                        ' here, and the document stays locked for writing for the whole
                        ' transaction.
                        DWG = DocumentManager.MdiActiveDocument
                        Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                        DB = DWG.Database
                        Trans = DB.TransactionManager.StartTransaction()
                        Try

                        ' The layer table is opened for reading and is upgraded only if the layer
                        ' does not exist yet.
                        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                        BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                        BTR = Trans.GetObject(BT(BlockTableRecord.ModelSpace), OpenMode.ForWrite)


                        ' The layer name is ZALVEBEX, the series name, an underscore and the depth
                        ' with Decs decimals. For example, series 434262, converted depth 0.75 and
                        ' Decs 3 give ZALVEBEX434262_0.750.
                        layname = "ZALVEBEX" & BlockstoCheck.Name & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(distZ), Settings.Decs)

                        If Not LT.Has(layname) Then
                            olayres = New LayerTableRecord()
                            olayres.Name = layname
                            ' UpgradeOpen is needed because LT was opened ForRead, and adding a
                            ' record requires write access.
                            LT.UpgradeOpen()
                            LT.Add(olayres)
                            Trans.AddNewlyCreatedDBObject(olayres, True)
                        End If

                        ' Only X and Y of the two points are used. Thickness -distZ extrudes the
                        ' line by the solid's depth opposite to its normal, before mat is applied.
                        polyline = New Polyline
                        polyline.AddVertexAt(0, New Point2d(point1.X, point1.Y), 0, 0, 0)
                        polyline.AddVertexAt(1, New Point2d(point2.X, point2.Y), 0, 0, 0)
                        polyline.Layer = layname
                        polyline.Thickness = -distZ
                        BTR.AppendEntity(polyline)
                        Trans.AddNewlyCreatedDBObject(polyline, True)
                        ' The polyline is reopened for write through its ObjectId after joining
                        ' the transaction, then transformed by mat.
                        polyline = Trans.GetObject(polyline.ObjectId, OpenMode.ForWrite)
                        polyline.TransformBy(mat)
                        ' The new entity is returned to the caller through Features; completed was
                        ' already True from the search.
                        Features.Add(polyline)
                        completed = True
                        Trans.Commit()
                        Finally
                        ' Disposing without reaching Commit, for example after an exception,
                        ' discards both the new layer and the polyline.
                        Trans.Dispose()
                        End Try
                        End Using

                    End Using
                End If
            End With
        End Using
    End Sub

End Class
