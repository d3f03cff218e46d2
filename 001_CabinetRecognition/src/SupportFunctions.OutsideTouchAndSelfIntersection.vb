' Two geometric checks on profile outlines and solids. IsFeatureTouchingOutsideShape tests whether
' a flat, single-loop face of a 3D solid has an edge vertex lying on the current profile held in
' _CurrentProfileEnt; a circle profile is first turned into an equivalent four-arc polyline. The
' two IsPolylineSelfIntersecting overloads explode a lightweight polyline and look for crossings
' between non-adjacent segments. When they find any, they split the outline there, keep the
' largest-area piece and write it to model space in place of the original entity. The collection
' overload works in the frame given by the inverse of omat and moves the result back with omat
' before adding it to Features.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.BoundaryRepresentation

Partial Module SupportFunctions

    ''' <summary>
    ''' Returns True at the first edge start vertex, on a horizontal single-loop face, that lies on
    ''' the profile outline, and False once all faces are checked; the solid is only read.
    ''' </summary>
    Public Function IsFeatureTouchingOutsideShape(ByRef solt As Solid3d) As Boolean

        Dim bReturn As Boolean
        Dim tface As Autodesk.AutoCAD.BoundaryRepresentation.Face = Nothing
        Dim bodyBrep As Brep
        Dim vPoly As Polyline = Nothing

        ' For a circle profile, builds a closed polyline tracing the same circle, so the on-curve
        ' test below always runs against a polyline.
        If _CurrentProfileEnt.GetType().Name.ToUpper() = "CIRCLE" Then
            Dim ctrcir As Circle = _CurrentProfileEnt.Clone()
            vPoly = New Polyline()
            vPoly.SetDatabaseDefaults()
            vPoly.Normal = ctrcir.Normal
            Dim Pln As Plane = New Plane(New Point3d(0, 0, 0), ctrcir.Normal)
            ' Bulge is the tangent of a quarter of an arc's included angle, so tan(pi/8) gives
            ' 90-degree arcs, and four vertices at the right, top, left and bottom points make a
            ' full circle. Example: center (0,0,0) with radius 2 gives vertices (2,0), (0,2),
            ' (-2,0), (0,-2), each joined by a quarter arc of bulge about 0.414.
            Dim b As Double = Math.Tan(Math.PI / 8)
            Dim pt As Point3d = New Point3d(ctrcir.Center.X + ctrcir.Radius, ctrcir.Center.Y, ctrcir.Center.Z)
            ' Vertices live in the polyline's own 2D plane: Convert2d projects onto a plane
            ' through the origin with the circle's normal, and Elevation below restores the offset
            ' along that normal.
            Dim pt2d As Point2d = pt.Convert2d(Pln)
            vPoly.AddVertexAt(vPoly.NumberOfVertices, pt2d, b, 0, 0)


            pt = New Point3d(ctrcir.Center.X, ctrcir.Center.Y + ctrcir.Radius, ctrcir.Center.Z)
            pt2d = pt.Convert2d(Pln)
            vPoly.AddVertexAt(vPoly.NumberOfVertices, pt2d, b, 0, 0)

            pt = New Point3d(ctrcir.Center.X - ctrcir.Radius, ctrcir.Center.Y, ctrcir.Center.Z)
            pt2d = pt.Convert2d(Pln)
            vPoly.AddVertexAt(vPoly.NumberOfVertices, pt2d, b, 0, 0)

            pt = New Point3d(ctrcir.Center.X, ctrcir.Center.Y - ctrcir.Radius, ctrcir.Center.Z)
            pt2d = pt.Convert2d(Pln)
            vPoly.AddVertexAt(vPoly.NumberOfVertices, pt2d, b, 0, 0)

            ' Distance of the circle's plane from the origin along the normal; a center at Z=5
            ' with normal (0,0,1) gives 5.
            vPoly.Elevation = ctrcir.Center.GetAsVector().DotProduct(ctrcir.Normal)
            vPoly.Thickness = ctrcir.Thickness
            vPoly.Closed = True
            ctrcir.Dispose()
        Else
            vPoly = _CurrentProfileEnt
        End If

        bodyBrep = New Brep(solt)

        Using bodyBrep
            For Each tface In bodyBrep.Faces
                Dim BoundBox As BoundBlock3d = tface.BoundBlock
                Dim pnt1 As Point3d = BoundBox.GetMinimumPoint()
                Dim pn2 As Point3d = BoundBox.GetMaximumPoint

                ' Only faces whose bounding box has a Z extent under 0.001 are examined, such as
                ' min Z 10.0 and max Z 10.0004. They must also have exactly one boundary loop, so
                ' faces with holes are skipped.
                If Math.Abs(pn2.Z - pnt1.Z) < 0.001 AndAlso tface.Loops.Count = 1 Then
                    Dim bloop As Autodesk.AutoCAD.BoundaryRepresentation.BoundaryLoop = tface.Loops.ElementAtOrDefault(0)
                    Using bloop
                        For Each bEdge As Autodesk.AutoCAD.BoundaryRepresentation.Edge In bloop.Edges
                            Using bEdge
                                Dim pt As Point3d = bEdge.Vertex1.Point

                                Try
                                    ' GetDistAtPoint throws when the point is not on the curve, so
                                    ' reaching the next step means this vertex lies on the
                                    ' profile; the exception moves on to the next edge.
                                    Dim a As Double = vPoly.GetDistAtPoint(pt)
                                    ' Returning here leaves the Using blocks, which dispose the
                                    ' edge, the loop and the Brep.
                                    bReturn = True
                                    Return bReturn
                                Catch ex As Exception
                                    Continue For
                                End Try
                            End Using
                        Next
                    End Using
                    bloop.Dispose()
                End If

            Next
        End Using
        bReturn = False

        Return bReturn

    End Function

    ''' <summary>
    ''' Works on Features.Item(1) only, since Collection indexes from 1. Returns True whenever
    ''' crossing points are found, even if no split piece with positive area is kept; in that case
    ''' Features keeps its original entity.
    ''' </summary>
    Public Function IsPolylineSelfIntersecting(ByRef Features As Collection, ByVal omat As Matrix3d) As Boolean
        Dim vFeatPline As Polyline = Nothing
        Dim oSplitPline As Polyline = Nothing
        Dim pofsetEnt As Entity
        Dim ofsetENtOrg As Entity
        Dim cloneent As Entity
        Dim db As Database
        Dim t As Transaction
        Dim modelSpace As BlockTableRecord
        Dim layertable As LayerTable
        Dim blr As BlockTable
        Dim bReturn As Boolean = False
        Dim dbObjCollInternal As New DBObjectCollection()
        Dim ctr1 As Integer
        Dim ctr2 As Integer
        Dim crvPlCurve As Curve
        Dim crvPlCurve2 As Curve
        Dim poly As Polyline
        Dim pnts3d As Point3dCollection
        Dim pntCollSp As New Point3dCollection()
        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument

        ' The document lock and the transaction are needed because the original entity is erased
        ' and the new outline is appended to model space.
        Using doc.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)

        db = doc.Database
        t = db.TransactionManager.StartTransaction()

        layertable = t.GetObject(db.LayerTableId, OpenMode.ForRead)
        blr = t.GetObject(db.BlockTableId, OpenMode.ForRead)
        modelSpace = blr(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
        pofsetEnt = Features.Item(1)
        ofsetENtOrg = pofsetEnt
        ' The clone, not the original, is moved by the inverse of omat into the frame where the
        ' tests and the split are done; the original stays untouched until it is erased.
        cloneent = ofsetENtOrg.Clone()

        '*******************************************
        ' IF PLINE IS SELF INTERSECTING
        cloneent.TransformBy(omat.Inverse())

        ' The type name must be exactly Polyline, the lightweight polyline class; Polyline2d and
        ' Polyline3d names differ, so those skip the test and the method returns False.
        If cloneent.GetType().Name.ToUpper() = "POLYLINE" Then
            vFeatPline = cloneent

            ' Explode yields one segment per polyline span in vertex order, so segments i and i+1
            ' share a vertex; the adjacency test below relies on this order.
            vFeatPline.Explode(dbObjCollInternal)

            For ctr1 = 0 To dbObjCollInternal.Count - 1
                For ctr2 = ctr1 + 1 To dbObjCollInternal.Count - 1
                    crvPlCurve = dbObjCollInternal.Item(ctr1)
                    crvPlCurve2 = dbObjCollInternal.Item(ctr2)
                    pnts3d = New Point3dCollection()
                    crvPlCurve.IntersectWith(crvPlCurve2, Intersect.OnBothOperands, pnts3d, IntPtr.Zero, IntPtr.Zero)

                    For Each pt3d As Point3d In pnts3d
                        ' Points that are an endpoint of both segments are shared vertices, not
                        ' crossings, and are skipped; this also covers the closing segment meeting
                        ' the first one.
                        If ((pt3d = crvPlCurve.StartPoint OrElse pt3d = crvPlCurve.EndPoint) AndAlso
                            (pt3d = crvPlCurve2.StartPoint OrElse pt3d = crvPlCurve2.EndPoint)) Then
                            Continue For
                        End If
                        ' Adjacent segments are never counted. Example: in a bow-tie with segments
                        ' 0 to 3, where 0 and 2 cross mid-length, ctr1=0 and ctr2=2 give a point
                        ' at neither end, so it is collected.
                        If ctr2 <> ctr1 + 1 Then pntCollSp.Add(pt3d)
                    Next
                Next
                ' Segment ctr1 can be disposed here because later passes only read higher indices.
                dbObjCollInternal.Item(ctr1).Dispose()
            Next

            ' ok split this polygon using pnts3d and add it to Features and dispose the initial polygon
            If pntCollSp.Count > 0 Then
                bReturn = True

                Dim dbossplit As DBObjectCollection
                Dim tarea As Double = 0

                ' GetSplitCurves cuts the clone at every collected point. The loop keeps the piece
                ' with the largest Area, and because tarea starts at 0, a piece with zero area is
                ' never picked.
                dbossplit = vFeatPline.GetSplitCurves(pntCollSp)

                For ctr1 = 0 To dbossplit.Count - 1
                    poly = dbossplit.Item(ctr1)
                    If poly.Area > tarea Then
                        oSplitPline = poly
                        tarea = poly.Area
                    End If
                Next

                If Not oSplitPline Is Nothing Then
                    pofsetEnt = Features.Item(1)
                    If Not IsNothing(pofsetEnt) Then
                        ' The original entity is erased from the drawing and dropped from the
                        ' collection; the kept piece takes its layer, elevation and thickness from
                        ' the clone.
                        pofsetEnt.Erase()
                        If Not pofsetEnt.IsDisposed Then pofsetEnt.Dispose()
                    End If
                    Features.Remove(1)
                    oSplitPline.Layer = vFeatPline.Layer
                    oSplitPline.Elevation = vFeatPline.Elevation

                    oSplitPline.Thickness = vFeatPline.Thickness
                    oSplitPline.Closed = True
                    modelSpace.AppendEntity(oSplitPline)
                    t.AddNewlyCreatedDBObject(oSplitPline, True)
                    ' Once the piece is in the database it is moved back by omat into the original
                    ' frame. It is then appended, so it becomes the last item of Features rather
                    ' than the first.
                    oSplitPline.TransformBy(omat)
                    Features.Add(oSplitPline)
                End If
            End If
        End If


        ' The commit also runs when no crossing was found, in which case the drawing is left
        ' unchanged.
        t.Commit()
        t.Dispose()
        End Using
        Return bReturn

    End Function

    ''' <summary>
    ''' Runs the same test on the given polyline without any frame change. The original is erased
    ''' and the largest piece appended to model space, but the caller only learns whether crossings
    ''' were found, not which new entity was added.
    ''' </summary>
    Public Function IsPolylineSelfIntersecting(ByVal pline As Polyline) As Boolean
        Dim oSplitPline As Polyline = Nothing
        Dim pofsetEnt As Entity
        Dim ofsetENtOrg As Entity
        Dim cloneent As Entity
        Dim db As Database
        Dim t As Transaction
        Dim modelSpace As BlockTableRecord
        Dim layertable As LayerTable
        Dim blr As BlockTable
        Dim bReturn As Boolean = False
        Dim dbObjCollInternal As New DBObjectCollection()
        Dim ctr1 As Integer
        Dim ctr2 As Integer
        Dim crvPlCurve As Curve
        Dim crvPlCurve2 As Curve
        Dim poly As Polyline
        Dim pnts3d As Point3dCollection
        Dim pntCollSp As New Point3dCollection()
        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument

        Using doc.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)

        db = doc.Database
        t = db.TransactionManager.StartTransaction()

        layertable = t.GetObject(db.LayerTableId, OpenMode.ForRead)
        blr = t.GetObject(db.BlockTableId, OpenMode.ForRead)
        modelSpace = blr(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
        pofsetEnt = pline
        ofsetENtOrg = pofsetEnt
        cloneent = ofsetENtOrg.Clone()

        '*******************************************
        ' IF PLINE IS SELF INTERSECTING

        If cloneent.GetType().Name.ToUpper() = "POLYLINE" Then
            ' From here pline names the clone, while ofsetENtOrg still refers to the caller's
            ' polyline, which is the one erased below.
            pline = cloneent

            pline.Explode(dbObjCollInternal)

            For ctr1 = 0 To dbObjCollInternal.Count - 1
                For ctr2 = ctr1 + 1 To dbObjCollInternal.Count - 1
                    crvPlCurve = dbObjCollInternal.Item(ctr1)
                    crvPlCurve2 = dbObjCollInternal.Item(ctr2)
                    pnts3d = New Point3dCollection()
                    crvPlCurve.IntersectWith(crvPlCurve2, Intersect.OnBothOperands, pnts3d, IntPtr.Zero, IntPtr.Zero)

                    For Each pt3d As Point3d In pnts3d
                        If ((pt3d = crvPlCurve.StartPoint OrElse pt3d = crvPlCurve.EndPoint) AndAlso
                            (pt3d = crvPlCurve2.StartPoint OrElse pt3d = crvPlCurve2.EndPoint)) Then
                            Continue For
                        End If
                        If ctr2 <> ctr1 + 1 Then pntCollSp.Add(pt3d)
                    Next
                Next
                dbObjCollInternal.Item(ctr1).Dispose()
            Next

            ' ok split this polygon using pnts3d and dispose the initial polygon
            If pntCollSp.Count > 0 Then
                bReturn = True

                Dim dbossplit As DBObjectCollection
                Dim tarea As Double = 0

                ' Split and largest-area choice work as in the collection overload; if every piece
                ' has zero area, nothing is replaced although True is still returned.
                dbossplit = pline.GetSplitCurves(pntCollSp)

                For ctr1 = 0 To dbossplit.Count - 1
                    poly = dbossplit.Item(ctr1)
                    If poly.Area > tarea Then
                        oSplitPline = poly
                        tarea = poly.Area
                    End If
                Next

                If Not oSplitPline Is Nothing Then
                    pofsetEnt = ofsetENtOrg
                    If Not IsNothing(pofsetEnt) Then
                        pofsetEnt.Erase()
                        If Not pofsetEnt.IsDisposed Then pofsetEnt.Dispose()
                    End If

                    ' These are read from the clone, which carries the original polyline's layer,
                    ' elevation and thickness.
                    oSplitPline.Layer = pline.Layer
                    oSplitPline.Elevation = pline.Elevation

                    oSplitPline.Thickness = pline.Thickness
                    oSplitPline.Closed = True
                    modelSpace.AppendEntity(oSplitPline)
                    t.AddNewlyCreatedDBObject(oSplitPline, True)
                End If
            End If
        End If


        t.Commit()
        t.Dispose()
        End Using
        Return bReturn

    End Function

End Module
