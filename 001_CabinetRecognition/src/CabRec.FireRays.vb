' Decides geometric relations between solids in a cabinet model and adjusts them, using AutoCAD
' boundary representations of their faces. The ray test turns a face loop from each of two solids
' into planar curves and checks, by counting how often rays from points near one loop cross the
' other loop, whether the first lies inside the second. The other routines order solid IDs by the
' height of their tops, extrude a horizontal top or bottom face to a target height, and recognise
' one fixed face layout of cylinders and single-edge planes. All of them read the shared members
' Trans, Units and Settings.Decs.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports acApp = Autodesk.AutoCAD.ApplicationServices.Application
Imports acDb = Autodesk.AutoCAD.DatabaseServices
Imports System
Imports System.Collections.Generic
Imports System.Runtime.InteropServices.Marshal
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Application = Autodesk.AutoCAD.ApplicationServices.Application
Imports Line = Autodesk.AutoCAD.DatabaseServices.Line
Imports Point = Autodesk.AutoCAD.Geometry.Point
Imports Vector = Autodesk.AutoCAD.Geometry.Vector2d
Imports Exception = Autodesk.AutoCAD.BoundaryRepresentation.Exception
Imports Face = Autodesk.AutoCAD.BoundaryRepresentation.Face


Partial Public Class CabRec

#Region "Fire Ray Between Solids"


    ''' <summary>
    ''' Returns True only when every vertex of a slightly offset copy of every loop of the current
    ''' face lies inside the exterior loop of the given face of Top_Solid. Both loops are converted
    ''' on the XY plane and the rays run along +Y, so the test works in plan view. Any failure, or a
    ''' loop that yields no offset, gives False.
    ''' </summary>
    Private Function FireRaysBetweenSolids(ByVal Current_Solid As acDb.Solid3d, ByVal Current_Face_Index As Integer, ByVal Top_Solid As acDb.Solid3d, ByVal Previous_Face_Index As Integer) As Boolean

        Try
            Dim brep As New Brep(Top_Solid)

            'Create entity from top solid in order to fire rays onto
            Dim entityFromTop As acDb.Entity
            Using brep

                Dim brepFace As Face = brep.Faces(Previous_Face_Index)

                For Each loop1 As BoundaryLoop In brepFace.Loops
                    If loop1.LoopType = LoopType.LoopExterior Then
                        Using loop1
                            'CREATE BOUNDARY LOOP COLLECTION
                            Dim boundaryLoopCollection_Top As Collection
                            ' Exception here is the BoundaryRepresentation alias, so only BRep
                            ' errors are swallowed, and whatever curves were gathered before the
                            ' error are still converted.
                            Try
                                boundaryLoopCollection_Top = New Collection
                                For Each bedge As Edge In loop1.Edges
                                    Using (bedge)
                                        Using tmpcurve As Curve3d = bedge.Curve
                                            If IsNothing((tmpcurve)) Then
                                            Else
                                                If tmpcurve.IsDegenerate(tmpcurve) Then
                                                Else
                                                    ' Clones are stored because each edge and its curve
                                                    ' are disposed when their Using blocks end.
                                                    boundaryLoopCollection_Top.Add(tmpcurve.Clone)
                                                End If
                                            End If
                                        End Using
                                    End Using
                                Next
                            Catch ex5 As Exception
                            End Try
                            'CONVERT TO ENTITCY
                            entityFromTop = SupportFunctions.ConvertLoopToEntity(boundaryLoopCollection_Top, New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)), False)
                            ' Only the first exterior loop is used. If the face has none,
                            ' entityFromTop stays Nothing, the later IntersectWith call throws,
                            ' and the outer Catch returns False.
                            Exit For
                        End Using
                    End If
                Next
            End Using


            'Create new BREP Object and get the right face
            Dim brep1 As New Brep(Current_Solid)
            Using brep1

                Dim face1 As Face = brep1.Faces(Current_Face_Index)

                'SAVE FIRST POLYGON LOOP
                For Each bLoop As BoundaryLoop In face1.Loops
                    ' Hole loops are tested as well as the exterior loop, so each of them must
                    ' also fall inside the top outline.
                    Using bLoop

                        'Create entity from current solid to fire rays from
                        Dim entityFromCurrent As acDb.Entity
                        Dim boundaryLoopCollection_Current As Collection
                        Try
                            boundaryLoopCollection_Current = New Collection
                            For Each bedge As Edge In bLoop.Edges
                                Using (bedge)
                                    Using tmpcurve As Curve3d = bedge.Curve
                                        If IsNothing((tmpcurve)) Then
                                        Else
                                            If tmpcurve.IsDegenerate(tmpcurve) Then
                                            Else
                                                boundaryLoopCollection_Current.Add(tmpcurve.Clone)
                                            End If
                                        End If
                                    End Using
                                End Using
                            Next
                        Catch ex5 As Exception
                        End Try
                        'CONVERT TO ENTITCY
                        entityFromCurrent = SupportFunctions.ConvertLoopToEntity(boundaryLoopCollection_Current, New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)), False)

                        'If was circle then use
                        Dim currentPline As Polyline
                        ' Circular loops come back as a Circle, which is turned into a Polyline so
                        ' the offset and vertex walk below work the same for every loop.
                        If entityFromCurrent.GetType().Name.ToUpper.Contains("CIRCLE") Then
                            Dim circleLoop As Circle = entityFromCurrent
                            circleLoop.SetDatabaseDefaults()
                            currentPline = SupportFunctions.ConvertCircleToPline(circleLoop)
                        Else
                            currentPline = entityFromCurrent
                        End If

                        Dim SP_Offsets As DBObjectCollection
                        ' The 0.01 offset keeps the test points off the loop itself. Hole loops
                        ' use the opposite sign from the exterior loop.
                        If bLoop.LoopType = LoopType.LoopExterior Then
                            SP_Offsets = currentPline.GetOffsetCurves(0.01)
                        Else
                            SP_Offsets = currentPline.GetOffsetCurves(-0.01)
                        End If

                        'Ads new tempsolid to drawing
                        If SP_Offsets.Count > 0 Then

                            'Create new offset 
                            Dim offSetLoop As Polyline = SP_Offsets(0)
                            ' Appends a copy of the first vertex so the list ends where it starts.
                            ' That point is then tested twice.
                            offSetLoop.AddVertexAt(offSetLoop.NumberOfVertices, offSetLoop.GetPoint2dAt(0), 0, 0, 0)


                            For i = 0 To offSetLoop.NumberOfVertices - 1

                                Dim pt1 As Point3d = New Point3d()
                                pt1 = offSetLoop.GetPoint3dAt(i)

                                Dim vray As Ray = New Ray()
                                vray.BasePoint = pt1
                                vray.UnitDir = New Vector3d(0, 1, 0)

                                Dim pts4 As New Point3dCollection
                                Dim x As IntPtr
                                ' Every crossing of the ray with the top outline is collected in
                                ' pts4.
                                entityFromTop.IntersectWith(vray, Intersect.OnBothOperands, pts4, x, x)

                                ' Even-odd rule: an odd number of crossings means the point is
                                ' inside. For a point inside a rectangle, the +Y ray crosses the
                                ' top edge once. For a point beside it, the count is 0, and the
                                ' function returns False.
                                If pts4.Count Mod 2 = 0 Then
                                    FireRaysBetweenSolids = False
                                    Exit Function
                                End If

                            Next
                        Else
                            ' An offset that produced no curve cannot be tested, so it counts as
                            ' failure.
                            FireRaysBetweenSolids = False
                            Exit Function
                        End If

                    End Using
                Next

            End Using
        Catch ex As System.Exception
            FireRaysBetweenSolids = False
            Exit Function
        End Try
        ' Reached only after every vertex of every loop passed the parity test.
        FireRaysBetweenSolids = True

    End Function

#End Region
    ''' <summary>
    ''' Reorders the array in place so the solid with the highest top comes first.
    ''' </summary>
    Private Sub OrderNewSolids(ByRef newSolIDs() As ObjectId)
        'Sort List based on Z value
        Dim Dists(newSolIDs.Length - 1) As Double
        Dim ext As Extents3d
        For i = 0 To UBound(newSolIDs)
            ' Each solid's top Z, taken from its geometric extents, becomes its sort key.
            ext = CType(Trans.GetObject(newSolIDs(i), OpenMode.ForWrite), acDb.Solid3d).GeometricExtents
            Dists(i) = ext.MaxPoint.Z
        Next


        ' Array.Sort(keys, items) moves the IDs together with their keys in ascending order, and
        ' the reverse then makes it descending. Tops at 10, 30 and 20 give IDs ordered 30, 20, 10.
        Array.Sort(Dists, newSolIDs)
        Array.Reverse(newSolIDs)

    End Sub

#Region "ExtrudeSolidFace"

    ''' <summary>
    ''' Extrudes the solid's bottom face, or its top face when Flip is set, unless that face's
    ''' reference Z already matches Thickness within tolerance.
    ''' </summary>
    Private Sub ExtrudeSolidFace(ByRef sol As Solid3d, Thickness As Double, Optional Flip As Boolean = False)

        Dim bb As BoundBlock3d = Nothing
        Dim path5 As FullSubentityPath = Nothing
        Dim objectIds As ObjectId()
        Dim subentIds(0) As SubentityId
        Dim eps As Double = 1
        ' With Decs = 3 the loop runs twice, so eps = 0.01 × 0.01 = 0.0001, and this is then
        ' scaled by Units.
        For i = 1 To Settings.Decs - 1
            eps *= 0.01
        Next i
        Dim sol_Ext = sol.GeometricExtents
        'Check if current height is the same as thickness
        Dim aPt1 As Point3d
        ' Flip measures from the top of the extents, otherwise from the bottom.
        If Flip = True Then
            aPt1 = sol_Ext.MaxPoint
        Else
            aPt1 = sol_Ext.MinPoint
        End If

        If Math.Abs(aPt1.Z - Thickness) > eps * Units Then
            objectIds = New ObjectId() {sol.ObjectId}

            ' The Brep is built through the solid's ObjectId path, so the solid must already be in
            ' the database.
            path5 = New FullSubentityPath(objectIds, New SubentityId(SubentityType.Null, IntPtr.Zero))
            Dim Nbrep2 As New Brep(path5)

            Using Nbrep2
                For Each Nface2 As Face In Nbrep2.Faces
                    Using Nface2
                        Try
                            bb = Nface2.BoundBlock
                            ' A face with no Z span is horizontal. It is kept only if it sits at
                            ' the reference height. If several match, the last one found is the
                            ' one extruded.
                            If (Math.Abs((bb.GetMaximumPoint().Z - bb.GetMinimumPoint().Z)) < eps * Units) Then
                                If Math.Abs(bb.GetMaximumPoint().Z - aPt1.Z) < (eps * Units) Then
                                    subentIds(0) = Nface2.SubentityPath.SubentId
                                End If
                            End If
                        Catch exp As Exception
                        End Try
                    End Using
                Next
            End Using
            Try
                If subentIds.Count > 0 Then
                    ' With Flip set, the distance is |Thickness|. Otherwise it is the gap from the
                    ' bottom: MinPoint.Z = 5 and Thickness = 18 give 13.
                    If Flip Then
                        sol.ExtrudeFaces(subentIds, Math.Abs(Thickness), 0)
                    Else
                        sol.ExtrudeFaces(subentIds, Math.Abs(Thickness - sol_Ext.MinPoint.Z), 0)
                    End If
                End If
            Catch ex As System.Exception
            End Try
        End If
    End Sub

#End Region

#Region "Check if Solid is Hole Cutter"

    ''' <summary>
    ''' Returns True only for a solid of exactly seven faces made of three cylindrical faces and
    ''' four planar faces that each have one loop of one edge.
    ''' </summary>
    Private Function IsIntersectingHoles(ByRef solt As Solid3d) As Boolean
        Dim acfc As New Collection
        Dim acfc2 As New Collection
        Dim cylinderCount As Integer = 0
        Dim planeCount As Integer = 0
        Dim circleCutter As Boolean = False
        Dim eps As Double = 1
        For i = 1 To Settings.Decs - 1
            eps *= 0.1
        Next i
        Dim brep As New Brep(solt)
        Using brep
            'Check if solid is a Circle Cutter solid
            If brep.Faces.Count = 7 Then
                For Each face1 As Face In brep.Faces
                    Using face1
                        ' The face surface is cloned as an ExternalBoundedSurface to query its
                        ' kind. The clone is disposed after each face.
                        Using ebs As ExternalBoundedSurface = CType(face1.Surface.Clone, ExternalBoundedSurface)
                            If ebs.IsCylinder = True Then
                                cylinderCount += 1
                            ElseIf ebs.IsCone = True Then
                                Exit For
                            ElseIf ebs.IsPlane = True Then
                                ' A plane counts only when bounded by a single loop with a single
                                ' edge. Any other plane stops the scan.
                                If face1.Loops.Count = 1 Then
                                    If face1.Loops(0).Edges.Count = 1 Then
                                        planeCount += 1
                                    Else
                                        Exit For
                                    End If
                                Else
                                    Exit For
                                End If
                            ElseIf ebs.IsNurbs = True Then
                                Exit For
                            Else
                                Exit For
                            End If
                        End Using
                    End Using
                Next

                ' Because the solid has exactly seven faces, any early exit leaves the two counts
                ' summing to less than seven. The result is therefore True only when every face
                ' qualified.
                If planeCount = 4 And cylinderCount = 3 Then
                    circleCutter = True
                End If
            End If
        End Using
        Return circleCutter
    End Function

#End Region
End Class
