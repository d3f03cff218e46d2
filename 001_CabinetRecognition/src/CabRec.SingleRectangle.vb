' Looks at the boundary representation of a Solid3d to decide whether it is a plain six-faced box,
' and if so draws polylines for it in the drawing. A box whose XY footprint sits in one corner of
' the given extents gets an open three-vertex polyline along its two inner sides. That polyline is
' optionally split at its midpoint into left and right pieces. A box lying wholly inside the
' extents gets a closed rectangle. Each polyline is extruded downward by a negative thickness, put
' on a layer named from a prefix, CutPlaneLayerName and the formatted depth, appended to BTR
' inside Trans, transformed by mat and added to Features. The class's Trans, BTR and LT must
' already hold an open transaction, the target block table record and a layer table open for
' write, because new layers and entities are added through them.
Imports Autodesk.AutoCad
Imports Autodesk.AutoCAD.PlottingServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices.Core.Application
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Colors

Partial Public Class CabRec
    'stores the current transaction
    'stores the blocktablerecord
    'stores the layertable
    ''' <summary>
    ''' Creates a rectangle
    ''' </summary>
    ''' <param name="Features">   Collection to add new Features to.  Pass by reference.</param>
    ''' <param name="solt">       Solid3d being processed. Pass by reference.</param>
    ''' <param name="topZ">       Upper Z value for solt.</param>
    ''' <param name="botZ">       Lower Z value for solt.</param>
    ''' <param name="maxPt">      Maximum extents point for solt.</param>
    ''' <param name="minPt">      Minimum extents point of solt.</param>
    ''' <param name="solextents">Extents of solt.</param>
    ''' <param name="length">     Total Length of box.</param>
    ''' <param name="width">      Total Width of box.</param>
    ''' <param name="mat">        World to UCS transformation matrix</param>
    ''' <param name="completed">  Flag if a rectangle could be made.</param>
    ''' <remarks>Geometry can be created  in this method.  Also, this method can set the completed flag to true.
    ''' </remarks>
    Private Sub CreateSingleRectangle(ByRef Features As Collection, ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, _
  ByVal maxPt As Point3d, ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal length As Double, ByVal width As Double, _
  ByVal mat As Matrix3d, ByRef completed As Boolean, ByRef hasToeKick As Boolean, ByVal FeatInFeat As Boolean)
        ' Reassigned for every face tested in the top or bottom search, and only the block
        ' assigned last is disposed after the Brep is released.
        Dim bbox As BoundBlock3d = Nothing
        Dim height As Double = Math.Abs(topZ - botZ)
        ' Set when an examined edge is slanted in XY or opposite edges differ by more than 0.001.
        ' It is never reset between faces, so one bad face ends the first scan.
        Dim toekickfound As Boolean = False
        ' The Using disposes the Brep, and each face, loop, edge and vertex taken from it is
        ' wrapped in its own Using.
        Dim brep2 As New Autodesk.AutoCAD.BoundaryRepresentation.Brep(solt)
        Using brep2
            With brep2
                'check for single Rectangular front
                If .Faces.Count = 6 Then 'should be a cube
                    ' A solid with any face count other than six skips all work, leaving completed
                    ' and hasToeKick exactly as the caller passed them.
                    Dim RectangleFound As Boolean = True
                    ' Set on the first rejected face so the scan below exits at once instead of
                    ' visiting the remaining faces.
                    Dim stopasking As Boolean = False
                    'check for 6 faces before asking for surface information
                    For Each face In .Faces
                        Using face
                            ' A face with a hole has more than one loop and is rejected here, as
                            ' is a face with no loop.
                            If face.Loops.Count = 1 Then
                                Dim surf = face.GetSurfaceAsNurb
                                Using surf
                                    ' A NURBS surface of degree 1 in both U and V is a bilinear
                                    ' patch, so any curved face (degree 2 or more) rejects the
                                    ' solid.
                                    If surf.DegreeInU <> 1 Or surf.DegreeInV <> 1 Then
                                        RectangleFound = False
                                        stopasking = True
                                    Else
                                    End If
                                End Using
                            Else
                                RectangleFound = False
                                stopasking = True
                            End If
                            If RectangleFound Then
                                ' Safe to take index 0 because the check above already required
                                ' exactly one loop on this face.
                                Dim loop_brep As Autodesk.AutoCAD.BoundaryRepresentation.BoundaryLoop = face.Loops(0) 'should only be one
                                Using loop_brep
                                    ' A loop with any other edge count is not measured and does
                                    ' not by itself reject the face.
                                    If loop_brep.Edges.Count = 4 Then 'should be a rectangle
                                        Dim edgelen As Double = 0
                                        'The length of each side of the rectangle should be the same.  The sum of each edge should be equal to either the height or the width
                                        Dim count = 0
                                        Dim length1 As Double
                                        Dim length2 As Double
                                        For Each brepentity In loop_brep.Edges
                                            count += 1
                                            Using brepentity
                                                Dim vertexpoint1 = brepentity.Vertex1.Point
                                                Dim vertexpoint2 = brepentity.Vertex2.Point
                                                ' An edge passes when its endpoints share X or share
                                                ' Y within 0.001, so edges along X, Y or Z all pass.
                                                ' An edge from (0,0,0) to (10,5,0) differs in both
                                                ' and fails.
                                                If Math.Abs(vertexpoint1.X - vertexpoint2.X) < 0.001 Or Math.Abs(vertexpoint1.Y - vertexpoint2.Y) < 0.001 Then
                                                Else
                                                    toekickfound = True
                                                    RectangleFound = False
                                                End If
                                                If RectangleFound Then
                                                    ' Edges are paired by their position in the loop:
                                                    ' edge 3 is checked against edge 1 and edge 4
                                                    ' against edge 2. A 600 by 18 face walked in order
                                                    ' gives 600, 18, 600, 18 and passes.
                                                    If count = 1 Or count = 3 Then
                                                        'first pair of sides
                                                        If count = 1 Then
                                                            length1 = brepentity.GetPerimeterLength
                                                        Else
                                                            If Math.Abs(length1 - brepentity.GetPerimeterLength) > 0.001 Then
                                                                toekickfound = True
                                                            End If
                                                        End If
                                                    ElseIf count = 2 Then
                                                        'second pair of sides
                                                        length2 = brepentity.GetPerimeterLength
                                                    Else
                                                        If Math.Abs(length2 - brepentity.GetPerimeterLength) > 0.001 Then
                                                            toekickfound = True
                                                        End If
                                                    End If
                                                End If
                                            End Using
                                        Next

                                        ' Either a slanted edge or unequal opposite sides rejects
                                        ' the face and stops the scan.
                                        If toekickfound Then
                                            RectangleFound = False
                                            stopasking = True
                                        End If
                                    End If
                                End Using
                            End If
                        End Using
                        ' Clearing the flag here covers rejections from the loop-count and
                        ' surface-degree checks too, before leaving the face loop.
                        If stopasking Then
                            RectangleFound = False
                            Exit For
                        End If
                    Next
                    If RectangleFound Then
                        ' faceI ends as the index of the first face lying flat at topZ or botZ,
                        ' for use with .Faces(faceI) below.
                        Dim faceI As Integer = 0
                        ' Reused as a found-it flag for the top or bottom face search.
                        RectangleFound = False
                        'Check for a face that is parallel to the XY at the top and bottom of the solid
                        For Each face In .Faces
                            If Not RectangleFound Then
                                'Check for XY parallel face
                                Using face
                                    bbox = face.BoundBlock
                                    Dim minPt1 = bbox.GetMinimumPoint
                                    Dim maxPt1 = bbox.GetMaximumPoint
                                    ' The face's bounding block must have zero Z span, meaning it
                                    ' is parallel to XY, and lie at topZ. The next test does the
                                    ' same for botZ.
                                    If Math.Abs(minPt1.Z - maxPt1.Z) < 0.001 And Math.Abs(maxPt1.Z - topZ) < 0.001 Then
                                        RectangleFound = True
                                        ' The decrement cancels the increment below, so faceI
                                        ' keeps the index of the matching face.
                                        faceI -= 1
                                    End If
                                    If Math.Abs(minPt1.Z - maxPt1.Z) < 0.001 And Math.Abs(maxPt1.Z - botZ) < 0.001 Then
                                        RectangleFound = True
                                        faceI -= 1
                                    End If
                                End Using
                                faceI += 1
                            End If
                            ' Stops at the first matching face, so any later flat face is never
                            ' checked.
                            If RectangleFound Then Exit For
                        Next
                        If RectangleFound Then
                            ' Fetches the matching face again by index, because the search loop's
                            ' face was already disposed.
                            Dim face = .Faces(faceI)
                            Using face
                                Dim ll As Autodesk.AutoCAD.BoundaryRepresentation.BoundaryLoop = face.Loops(0) 'we should alwasy be one loop per face
                                Using ll
                                    ' Cleared so that it stays False unless at least one box
                                    ' corner is found on this face's edges.
                                    RectangleFound = False
                                    ' Only a four-edge top or bottom face is walked, and any other
                                    ' count leaves RectangleFound False.
                                    If ll.Edges.Count = 4 Then 'should be a rectangle
                                        stopasking = False
                                        Dim PerimeterLen1 As Double = 0
                                        'The length of each side of the rectangle should be the same.  The sum of each edge should be equal to either the height or the width
                                        For Each brepentity In ll.Edges
                                            'for some width fringe drawers, we may have a face that looks rectangular but isnt.
                                            'This next test will be to sum the edge lengths and test if the front is actually a rectangle.
                                            Using brepentity
                                                ' Each edge's first vertex is treated as a corner of
                                                ' the face.
                                                Dim brepvert1 As Autodesk.AutoCAD.BoundaryRepresentation.Vertex = brepentity.Vertex1
                                                Using brepvert1
                                                    Dim lenSum As Double = 0

                                                    ' A box corner joins three edges, and their lengths
                                                    ' add to length plus width plus height. A 600 by 400
                                                    ' by 18 box gives 1018 at every corner.
                                                    If brepvert1.Edges.Count = 3 Then
                                                        For Each brepe In brepvert1.Edges
                                                            Using brepe
                                                                ' The first three-edge corner fills PerimeterLen1 as
                                                                ' the reference sum, and each later corner fills
                                                                ' lenSum to compare against it.
                                                                If RectangleFound Then
                                                                    lenSum += brepe.GetPerimeterLength
                                                                Else
                                                                    PerimeterLen1 += brepe.GetPerimeterLength
                                                                End If
                                                            End Using
                                                        Next
                                                        ' A later corner whose sum differs from the
                                                        ' reference by more than 0.001 sets stopasking,
                                                        ' which ends the walk at the check after this edge.
                                                        If RectangleFound And Math.Abs(PerimeterLen1 - lenSum) > 0.001 Then
                                                            RectangleFound = False
                                                            stopasking = True
                                                        End If
                                                        ' Set after every three-edge corner, which also
                                                        ' marks that the reference sum now exists. The walk
                                                        ' therefore yields True whenever at least one such
                                                        ' corner was seen.
                                                        RectangleFound = True
                                                    End If
                                                End Using
                                            End Using
                                            If stopasking Then Exit For
                                        Next
                                    End If
                                End Using
                            End Using
                        End If
                        If RectangleFound Then
                            ' Cleared again so that from here on True means a polyline was
                            ' actually added to Features.
                            RectangleFound = False
                            ' The box must span the full Z range of solextents while being
                            ' strictly smaller than length in X and width in Y. So a box covering
                            ' the whole footprint draws nothing.
                            If (Math.Abs(maxPt.Z - solextents.MaxPoint.Z) < 0.001 And _
                               Math.Abs(minPt.Z - solextents.MinPoint.Z) < 0.001) AndAlso _
                               (Math.Abs(maxPt.X - minPt.X) < length And _
                               Math.Abs(maxPt.Y - minPt.Y) < width) Then
                                Dim Left As Boolean = False
                                Dim Right As Boolean = False
                                Dim Bottom As Boolean = False
                                Dim Top As Boolean = False
                                ' Decides which corner of solextents the box touches. With extents
                                ' from (0,0) to (600,400), a box from (0,0) to (100,50) is Left,
                                ' and one from (500,0) to (600,50) is Bottom. Only the first
                                ' matching case is taken.
                                If Math.Abs(minPt.X - solextents.MinPoint.X) < 0.001 And _
                                   Math.Abs(minPt.Y - solextents.MinPoint.Y) < 0.001 Then
                                    Left = True
                                ElseIf Math.Abs(maxPt.X - solextents.MaxPoint.X) < 0.001 And _
                                       Math.Abs(minPt.Y - solextents.MinPoint.Y) < 0.001 Then
                                    Bottom = True
                                ElseIf Math.Abs(maxPt.X - solextents.MaxPoint.X) < 0.001 And _
                                   Math.Abs(maxPt.Y - solextents.MaxPoint.Y) < 0.001 Then
                                    Right = True
                                ElseIf Math.Abs(minPt.X - solextents.MinPoint.X) < 0.001 And _
                                       Math.Abs(maxPt.Y - solextents.MaxPoint.Y) < 0.001 Then
                                    Top = True
                                End If
                                ' When FeatInFeat is True, even a corner box skips to the Else
                                ' branch, whose interior test it cannot pass.
                                If (Left Or Bottom Or Right Or Top) And Not FeatInFeat Then
                                    ' The open polyline traces only the two sides of the box that
                                    ' face into the extents, since its other two sides lie on the
                                    ' outer boundary.
                                    Dim pl As New Polyline
                                    pl.SetDatabaseDefaults()
                                    pl.Normal = New Vector3d(0, 0, 1)
                                    If Left Then
                                        ' For the Left example, box (0,0) to (100,50), the
                                        ' vertices run (100,0), (100,50), (0,50).
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(maxPt.X, minPt.Y), 0.0, 0.0, 0.0)
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(maxPt.X, maxPt.Y), 0.0, 0.0, 0.0)
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(minPt.X, maxPt.Y), 0.0, 0.0, 0.0)
                                    ElseIf Bottom Then
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(maxPt.X, maxPt.Y), 0.0, 0.0, 0.0)
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(minPt.X, maxPt.Y), 0.0, 0.0, 0.0)
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(minPt.X, minPt.Y), 0.0, 0.0, 0.0)
                                    ElseIf Right Then
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(minPt.X, maxPt.Y), 0.0, 0.0, 0.0)
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(minPt.X, minPt.Y), 0.0, 0.0, 0.0)
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(maxPt.X, minPt.Y), 0.0, 0.0, 0.0)
                                    ElseIf Top Then
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(minPt.X, minPt.Y), 0.0, 0.0, 0.0)
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(maxPt.X, minPt.Y), 0.0, 0.0, 0.0)
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(maxPt.X, maxPt.Y), 0.0, 0.0, 0.0)
                                    End If
                                    'HeaderToesToeKick
                                    Dim lname As String = "ToeKick" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(topZ - botZ)), Settings.Decs, , , TriState.False)
                                    ' A layer is created only when absent, so repeat calls with
                                    ' the same depth reuse it.
                                    If Not LT.Has(lname) Then
                                        Dim ltr As New LayerTableRecord With {
                                            .Name = lname
                                        }
                                        LT.Add(ltr)
                                        Trans.AddNewlyCreatedDBObject(ltr, True)
                                    End If
                                    pl.Layer = lname
                                    Dim thcknss As Double = Math.Abs(topZ - botZ)
                                    ' A negative thickness extrudes the polyline by the box depth
                                    ' opposite its +Z normal.
                                    pl.Thickness = -thcknss
                                    ' In split mode the open polyline becomes two pieces at its
                                    ' midpoint, each on its own left or right layer.
                                    If Settings.OutSideSplitOpenShape Then
                                        Dim intPt As New Point3d
                                        SupportFunctions.MakePlineInCCWDir(pl, intPt)
                                        Dim pCol As New Point3dCollection
                                        Dim pName As String = lname
                                        ' The split point sits at half the polyline's length. For
                                        ' sides of 50 and 100 the length is 150, and from either
                                        ' end the split lands at (75,50) in the Left example.
                                        Dim param As Double = pl.GetParameterAtDistance(pl.Length / 2)
                                        Dim pt1 As Point3d = pl.GetPointAtParameter(param)
                                        pCol.Add(pt1)
                                        ' One split point gives two curves, index 0 and index 1,
                                        ' which become the left and right pieces.
                                        Dim acDbObjColl As DBObjectCollection = pl.GetSplitCurves(pCol)
                                        'create a new polyline for each split
                                        pl = DirectCast(acDbObjColl(0), Polyline)
                                        ' The name is uppercased before Replace so the mixed-case
                                        ' prefix matches. Replace changes every occurrence of
                                        ' TOEKICK in the name.
                                        lname = pName.ToUpper.Replace("TOEKICK", "TOEKICK_LEFT")
                                        If Not LT.Has(lname) Then
                                            Dim ltr As New LayerTableRecord With {
                                                .Name = lname
                                            }
                                            LT.Add(ltr)
                                            Trans.AddNewlyCreatedDBObject(ltr, True)
                                        End If
                                        pl.Layer = lname
                                        ' Layer and thickness are set explicitly on each split
                                        ' piece before it is appended.
                                        pl.Thickness = -thcknss
                                        BTR.AppendEntity(pl)
                                        Trans.AddNewlyCreatedDBObject(pl, True)
                                        ' After appending, the polyline is fetched back through
                                        ' the transaction by its ObjectId, transformed by mat and
                                        ' recorded in Features.
                                        pl = DirectCast(Trans.GetObject(pl.ObjectId, OpenMode.ForWrite), Polyline)
                                        pl.TransformBy(mat)
                                        Features.Add(pl)

                                        pl = DirectCast(acDbObjColl(1), Polyline)
                                        lname = pName.ToUpper.Replace("TOEKICK", "TOEKICK_RIGHT")
                                        If Not LT.Has(lname) Then
                                            Dim ltr As New LayerTableRecord With {
                                          .Name = lname
                                      }
                                            LT.Add(ltr)
                                            Trans.AddNewlyCreatedDBObject(ltr, True)
                                        End If
                                        pl.Layer = lname
                                        pl.Thickness = -thcknss
                                        BTR.AppendEntity(pl)
                                        Trans.AddNewlyCreatedDBObject(pl, True)
                                        pl = DirectCast(Trans.GetObject(pl.ObjectId, OpenMode.ForWrite), Polyline)
                                        pl.TransformBy(mat)
                                        Features.Add(pl)
                                        ' The split pieces report hasToeKick as False, while the
                                        ' unsplit path below reports True.
                                        hasToeKick = False
                                    Else
                                        ' Unless Settings.TrimToeKick is set, the open ends are
                                        ' passed to ExtendOpenGeometry with
                                        ' Settings.CutOutExtension, in the world XY plane.
                                        If Not Settings.TrimToeKick Then
                                            'extend curves
                                            Dim plane As New Autodesk.AutoCAD.Geometry.Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1))
                                            ExtendOpenGeometry(pl, Settings.CutOutExtension, plane)
                                        End If

                                        BTR.AppendEntity(pl)
                                        Trans.AddNewlyCreatedDBObject(pl, True)
                                        pl = DirectCast(Trans.GetObject(pl.ObjectId, OpenMode.ForWrite), Polyline)
                                        pl.TransformBy(mat)
                                        Features.Add(pl)
                                        ' Whenever this method draws a corner polyline, hasToeKick
                                        ' is left False by the split path and True by this path.
                                        hasToeKick = True
                                    End If
                                    RectangleFound = True
                                Else
                                    'we want the polyline to be the size of the emptyspace
                                    If minPt.X > solextents.MinPoint.X And minPt.Y > solextents.MinPoint.Y _
                                        And Math.Abs(minPt.X - solextents.MinPoint.X) > 0.001 _
                                        And Math.Abs(minPt.Y - solextents.MinPoint.Y) > 0.001 _
                                        And maxPt.X < solextents.MaxPoint.X And maxPt.Y < solextents.MaxPoint.Y _
                                        And Math.Abs(maxPt.X - solextents.MaxPoint.X) > 0.001 _
                                        And Math.Abs(maxPt.Y - solextents.MaxPoint.Y) > 0.001 Then
                                        'create a rectangle
                                        height = Math.Abs(topZ - botZ)
                                        Dim pl As New Polyline
                                        pl.SetDatabaseDefaults()
                                        pl.Normal = New Vector3d(0, 0, 1)
                                        ' Five vertices are used, with the start point repeated at
                                        ' the end, and the polyline is also marked Closed.
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(minPt.X, minPt.Y), 0.0, 0.0, 0.0)
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(maxPt.X, minPt.Y), 0.0, 0.0, 0.0)
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(maxPt.X, maxPt.Y), 0.0, 0.0, 0.0)
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(minPt.X, maxPt.Y), 0.0, 0.0, 0.0)
                                        pl.AddVertexAt(pl.NumberOfVertices, New Point2d(minPt.X, minPt.Y), 0.0, 0.0, 0.0)
                                        pl.Closed = True
                                        Dim lname As String
                                        ' For a feature inside another feature, the depth comes
                                        ' from the full Z span of solextents rather than from topZ
                                        ' minus botZ.
                                        If FeatInFeat Then
                                            height = Math.Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)
                                            lname = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(height), Settings.Decs)
                                        Else
                                            lname = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(height), Settings.Decs)
                                        End If
                                        If Not LT.Has(lname) Then
                                            Dim ltr As New LayerTableRecord With {
                                                .Name = lname
                                            }
                                            LT.Add(ltr)
                                            Trans.AddNewlyCreatedDBObject(ltr, True)
                                        End If
                                        pl.Layer = lname
                                        ' Extrudes downward by the chosen depth, matching the
                                        ' negative thickness used for the corner polylines.
                                        pl.Thickness = -height
                                        BTR.AppendEntity(pl)
                                        Trans.AddNewlyCreatedDBObject(pl, True)
                                        pl = DirectCast(Trans.GetObject(pl.ObjectId, OpenMode.ForWrite), Polyline)
                                        pl.TransformBy(mat)
                                        Features.Add(pl)
                                        RectangleFound = True
                                    End If
                                End If
                            End If
                        End If
                        ' completed is only ever set to True here, and only when a polyline was
                        ' added, so a False passed in stays False otherwise.
                        If RectangleFound Then completed = True
                    End If
                End If
            End With
        End Using
        ' bbox stays Nothing when the top or bottom search never ran.
        If IsNothing(bbox) = False Then
            bbox.Dispose()
        End If
    End Sub

End Class
