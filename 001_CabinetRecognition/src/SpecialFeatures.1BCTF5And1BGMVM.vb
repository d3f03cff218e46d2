' Recognizes two kinds of cutout in a cabinet part solid and turns each one it finds into a
' layered, thickened polyline in model space. Each recognizer first checks that the solid's XY
' footprint matches a fixed pair of sizes, in either orientation. It then walks the solid's
' boundary representation to find the flat top face at topZ and counts that face's straight and
' circular edges. On a match, the face's exterior loop is cloned into curves, converted to a
' polyline on a horizontal plane at topZ, extended, given the depth as thickness and put on a
' layer named from the feature code and depth. The polyline is committed to the active drawing,
' transformed by mat and added to Features, and completed is set True. Both methods overwrite the
' class-level DWG, DB, Trans, LT, BT and BTR fields each time they write.
Imports System.Math
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.GraphicsSystem
Imports Autodesk.AutoCAD.DatabaseServices.Filters
Imports Autodesk.AutoCAD.Windows
Imports Autodesk.AutoCAD
Imports System.Data.OleDb
Imports Autodesk.AutoCAD.BoundaryRepresentation

Partial Public Class SpecialFeatures

    ''' <summary>
    ''' Recognizes the 1BCTF5 cutout on solt and, on a match, adds one polyline to Features and sets
    ''' completed. The top face is found by comparing Brep vertex Z values with topZ, so topZ and
    ''' botZ must be given in the same frame as the solid's geometry; mat then maps the result back.
    ''' </summary>
    Private Sub Create1BCTF5Feature(ByRef Features As Collection, ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByRef completed As Boolean)
        'Cabinet with drawers and a single hole for outlet placment. The hole has chamfered edges
        'and there are 12 faces
        Dim sBrep As Brep = Nothing
        Dim bface As BoundaryRepresentation.Face
        Dim bloop As BoundaryLoop
        Dim bedge As BoundaryRepresentation.Edge
        Dim planar As Boolean
        Dim j As Integer
        Dim curve As NurbCurve3d
        Dim surf As Geometry.NurbSurface = Nothing
        Dim pointA As Geometry.Point3d
        Dim pointB As Geometry.Point3d
        Dim extents As Extents3d
        Dim x As Double
        Dim xsize, ysize As Double
        Dim b As Integer
        Dim au As Integer
        Dim loopnr As Integer
        Dim result As Boolean
        Dim extcurve As ExternalCurve3d
        Dim bpoly As Polyline
        Dim index As Integer
        Dim loopentity As Entity = Nothing
        Dim tplane As Plane = Nothing
        Dim bloopcentercord As Geometry.Point3d
        bloopcentercord = New Geometry.Point3d
        Dim tvector As Geometry.Vector3d
        Dim height As Double
        Dim bloopcoll As Microsoft.VisualBasic.Collection
        Dim tlayer As LayerTableRecord
        Dim horstepfound As Boolean = False
        Dim layerstring As String
        Dim d As Integer
        Dim size As Double
        ' These are the expected footprint dimensions: the solid must measure one of them along X
        ' and the other along Y.
        Dim ztop As Double = 12.45
        Dim zbot As Double = 5.276
        Dim Zfeature As Boolean = False
        Dim partofcode As String = "1BCTF5"
        ' Builds the tolerance 0.1^(Decs-1) that every comparison below uses. Decs = 3 gives 0.01,
        ' while Decs = 1 or less skips the loop and leaves 1.0.
        x = 1.0
        For d = 1 To Settings.Decs - 1
            x = x * 0.1
        Next
        ' Reset first, so a failed size test, a failed face match or the Brep error exit all
        ' report that no feature was made.
        completed = False


        ' The footprint comes from the solid's own extents; solextents is used separately, later,
        ' for the test of edges on the part boundary.
        extents = solt.GeometricExtents
        ysize = Abs(extents.MaxPoint.Y - extents.MinPoint.Y)
        xsize = Abs(extents.MaxPoint.X - extents.MinPoint.X)
        ' Either orientation is accepted. With tolerance 0.01, a footprint of 5.276 in X by 12.45
        ' in Y matches through this branch, and 12.45 in X by 5.276 in Y matches through the
        ' ElseIf.
        If Abs(ysize - ztop) < x Then 'Z feature aanname
            If Abs(xsize - zbot) < x Then 'Z feature aanname
                Zfeature = True
            End If
        ElseIf Abs(xsize - ztop) < x Then 'Z feature aanname
            If Abs(ysize - zbot) < x Then 'Z feature aanname
                Zfeature = True
            End If
        End If
        height = Abs(topZ - botZ)
        If Zfeature = True Then   'Z feature aanname
            ' The Brep is only built after the cheap size test passes, and the Using disposes it
            ' once recognition and output are finished.
            sBrep = New Brep(solt)
            Using (sBrep)
                result = False
                ' Topology gate: a solid that does not have exactly 12 faces is rejected before
                ' any face is examined.
                If sBrep.Faces.Count = 12 Then
                    planar = False
                    loopnr = 0
                    ' Searches for the top face: a face with one loop, whose NURBS surface has
                    ' degree 1 in both directions, and whose exterior loop lies entirely at topZ
                    ' within tolerance.
                    For Each bface In sBrep.Faces
                        Using (bface)
                            If bface.Loops.Count = 1 Then
                                surf = bface.GetSurfaceAsNurb
                                Using surf
                                    If surf.DegreeInU = 1 And surf.DegreeInV = 1 Then
                                        bloop = bface.Loops(0)
                                        Using bloop
                                            If bloop.LoopType = BoundaryRepresentation.LoopType.LoopExterior Then
                                                ' GetMinMaxOfLoop returns the loop's bounding
                                                ' corners in pointA and pointB. Requiring both Z
                                                ' values at topZ means the whole loop is flat at the
                                                ' top height.
                                                Call SupportFunctions.GetMinMaxOfLoop(bloop, pointA, pointB)
                                                If ((Abs(pointA.Z - topZ)) < x) And ((Abs(pointB.Z - topZ)) < x) Then
                                                    ' The top face must have exactly 10 edges. Any other
                                                    ' count leaves planar False, and the search moves on
                                                    ' to the next face.
                                                    If bloop.Edges.Count = 10 Then
                                                        b = 0
                                                        au = 0
                                                        ' Classifies each edge by NURBS degree. Degree 1
                                                        ' counts as a line in b. Degree 2 counts in au only
                                                        ' when the underlying curve is a circular arc. Edges
                                                        ' of any other degree are counted in neither.
                                                        For Each bedge In bloop.Edges
                                                            Using (bedge)
                                                                curve = bedge.GetCurveAsNurb
                                                                Using (curve)
                                                                    j = curve.Degree
                                                                    If j = 1 Then
                                                                        b = b + 1
                                                                        'check if this edge is part of the exterior loop
                                                                        If ((Abs(bedge.Vertex1.Point.Y - solextents.MinPoint.Y)) < x And (Abs(bedge.Vertex2.Point.Y - solextents.MinPoint.Y)) < x) Or
                                                                                                       ((Abs(bedge.Vertex1.Point.X - solextents.MaxPoint.X)) < x And (Abs(bedge.Vertex2.Point.X - solextents.MaxPoint.X)) < x) Or
                                                                                                       ((Abs(bedge.Vertex1.Point.Y - solextents.MaxPoint.Y)) < x And (Abs(bedge.Vertex2.Point.Y - solextents.MaxPoint.Y)) < x) Or
                                                                                                       ((Abs(bedge.Vertex1.Point.X - solextents.MinPoint.X)) < x And (Abs(bedge.Vertex2.Point.X - solextents.MinPoint.X)) < x) Then
                                                                            ' Set when a straight edge has both its ends on the
                                                                            ' same side of solextents (min Y, max X, max Y or
                                                                            ' min X), meaning the top loop runs along the part's
                                                                            ' outer boundary there.
                                                                            horstepfound = True
                                                                        End If
                                                                    ElseIf j = 2 Then
                                                                        extcurve = bedge.Curve
                                                                        Using (extcurve)
                                                                            If extcurve.IsCircularArc Then
                                                                                ' The native arc is only taken so that it can be
                                                                                ' disposed; only the count au is used.
                                                                                Using cirarc As Geometry.CircularArc3d = extcurve.NativeCurve
                                                                                    au = au + 1
                                                                                End Using
                                                                            End If
                                                                        End Using
                                                                    End If
                                                                End Using
                                                            End Using
                                                        Next
                                                        ' A match needs exactly 6 lines and 4 arcs, which
                                                        ' accounts for all 10 edges, plus at least one
                                                        ' straight edge on the outer boundary. index holds
                                                        ' the position of the current face.
                                                        If b = 6 And au = 4 And horstepfound Then
                                                            result = True
                                                            loopnr = index
                                                        End If
                                                        ' This is set even when the counts fail, so the
                                                        ' first top face with 10 edges ends the search
                                                        ' either way.
                                                        planar = True
                                                    End If
                                                End If
                                            End If
                                        End Using
                                    End If
                                End Using
                            End If
                        End Using
                        ' index only advances for faces that did not end the search, so it equals
                        ' the enumeration position of the face being examined.
                        If planar Then Exit For
                        index = index + 1
                    Next
                End If
                If result Then
                    ' Re-fetches the matched face by its position, relying on Faces keeping the
                    ' same order as in the search loop.
                    bface = sBrep.Faces(loopnr)
                    Using (bface)
                        bloop = bface.Loops(0)   ' Exterior loop
                        ' This is the cutout depth from botZ to topZ. For example,
                        ' topZ = 18 and botZ = 6 give 12. It also gives the layer suffix and the
                        ' thickness.
                        size = Abs(topZ - botZ)
                        ' bloopcentercord starts at the origin, so the plane passes through (0, 0,
                        ' topZ) with a +Z normal. For a horizontal loop, only that height and
                        ' direction matter.
                        bloopcentercord = New Geometry.Point3d(bloopcentercord.X, bloopcentercord.Y, topZ)
                        tvector = New Geometry.Vector3d(0.0, 0.0, 1.0)
                        tplane = New Geometry.Plane(bloopcentercord, tvector)
                        bloopcoll = New Microsoft.VisualBasic.Collection
                        Try
                            ' Clones each edge curve so the collection outlives the Brep edges
                            ' disposed by the Using blocks. Degenerate curves are left out.
                            For Each bedge In bloop.Edges
                                Using (bedge)
                                    Using edgecurve As Geometry.Curve3d = bedge.Curve
                                        If Not IsNothing(edgecurve) Then
                                            If Not edgecurve.IsDegenerate(edgecurve) Then  'Test if the curve is degenerate or not
                                                bloopcoll.Add(edgecurve.Clone)    ' Add clone of curve so that bedge is free to dispose
                                            End If
                                        End If
                                    End Using
                                End Using
                            Next
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            ' On a Brep error, the plane and the clones gathered so far are
                            ' disposed, and the method returns with completed still False.
                            tplane.Dispose()
                            For Each objcur As Geometry.Curve3d In bloopcoll
                                objcur.Dispose()
                            Next
                            Exit Sub
                        End Try
                        ' ConvertLoopToEntity builds the outline from the cloned curves on tplane.
                        ' The result is cast to Polyline below, so any other entity type would
                        ' make that cast throw.
                        loopentity = SupportFunctions.ConvertLoopToEntity(bloopcoll, tplane, False)
                        tplane.Dispose()

                        ' The clones are only needed as input to the conversion and are released
                        ' right after it.
                        For Each objcur As Geometry.Curve3d In bloopcoll
                            objcur.Dispose()
                        Next


                        ' Locks the active document for writing while the layer and the polyline
                        ' are added through a fresh transaction.
                        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                        Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                        DB = DWG.Database
                        ' The Finally always disposes the transaction. If an exception escapes
                        ' before Commit, the new layer and polyline are not kept.
                        Trans = DB.TransactionManager.StartTransaction
                        Try
                        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                        BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
                        ' The layer name joins HMI, the feature code and the depth converted by
                        ' ConvertToMeasure and formatted to Decs decimals. Cutouts of different
                        ' depths therefore land on separate layers.
                        layerstring = "HMI" & partofcode & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(size), Settings.Decs)
                        ' Creates the layer only once per name. LT is opened for read and upgraded
                        ' only when a new record has to be added.
                        If Not LT.Has(layerstring) Then
                            tlayer = New LayerTableRecord
                            tlayer.Name = layerstring
                            LT.UpgradeOpen()
                            LT.Add(tlayer)
                            Trans.AddNewlyCreatedDBObject(tlayer, True)
                        End If

                        ' The Using disposes the object bpoly held when the block began, which is
                        ' the converted loop. The reassigned bpoly returned by
                        ' ExtendCutOutUsingProfile, called with 0.1 and 0.1, is what the rest of
                        ' the method uses.
                        bpoly = CType(loopentity, Polyline)
                        Using (bpoly)
                            bpoly = SupportFunctions.ExtendCutOutUsingProfile(bpoly, 0.1, 0.1, False)
                        End Using
                        bpoly.Layer = layerstring
                        ' Negative thickness extrudes the outline downward from topZ by the cutout
                        ' depth. With topZ 18 and botZ 6, the wire runs from 18 down to 6.
                        bpoly.Thickness = -size

                        BTR.AppendEntity(bpoly) 'Append the entity to the model space
                        Trans.AddNewlyCreatedDBObject(bpoly, True) 'Add the new object to the transaction

                        'Transform the polyline to the same ucs used by the solid
                        bpoly = Trans.GetObject(bpoly.ObjectId, OpenMode.ForWrite)
                        bpoly.TransformBy(mat)
                        ' Features receives the polyline that now lives in model space, so it is
                        ' committed together with this transaction.
                        Features.Add(bpoly)
                        completed = True
                        Trans.Commit()
                        Finally
                        Trans.Dispose()
                        End Try
                        End Using
                    End Using
                End If
            End Using
        End If


    End Sub 'End 1BCTF5 feature

    ''' <summary>
    ''' Recognizes the 1BGMVM cutout the same way as the 1BCTF5 method, but on an 8-face solid with
    ''' a 6-edge top face. CustomOutsideShape removes the need for a boundary edge and switches the
    ''' output layer to the finish code.
    ''' </summary>
    Private Sub Create1BGMVMFeature(ByRef Features As Collection, ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByRef completed As Boolean, ByVal CustomOutsideShape As Boolean)

        Dim sBrep As Brep = Nothing
        Dim bface As BoundaryRepresentation.Face
        Dim bloop As BoundaryLoop
        Dim bedge As BoundaryRepresentation.Edge
        Dim planar As Boolean
        Dim j As Integer
        Dim curve As NurbCurve3d
        Dim surf As Geometry.NurbSurface = Nothing
        Dim pointA As Geometry.Point3d
        Dim pointB As Geometry.Point3d
        Dim extents As Extents3d
        Dim x As Double
        Dim xsize, ysize As Double
        Dim b As Integer
        Dim au As Integer
        Dim loopnr As Integer
        Dim result As Boolean
        Dim extcurve As ExternalCurve3d
        Dim bpoly As Polyline
        Dim index As Integer
        Dim loopentity As Entity = Nothing
        Dim tplane As Plane = Nothing
        Dim bloopcentercord As Geometry.Point3d
        bloopcentercord = New Geometry.Point3d
        Dim tvector As Geometry.Vector3d
        Dim height As Double
        Dim bloopcoll As Microsoft.VisualBasic.Collection
        Dim tlayer As LayerTableRecord
        Dim horstepfound As Boolean = False
        Dim layerstring As String
        Dim d As Integer
        Dim size As Double
        ' These are the expected footprint dimensions for this feature, checked in either
        ' orientation below.
        Dim zTop As Double = 12.98
        Dim zBot As Double = 4.49
        Dim Zfeature As Boolean = False
        Dim partofcode As String = "1BGMVM"
        ' The hole doesn't have the step which makes this feature come up with the same entity
        ' The finish part is to also create a 1BH9KR, adjusting the surrouding solid's dimensions
        Dim finishpartofcode As String = "1BH9KR"
        ' The tolerance is 0.1^(Decs-1), so Decs = 2 gives 0.1; Decs = 1 or less leaves it at 1.0.
        x = 1.0
        For d = 1 To Settings.Decs - 1
            x = x * 0.1
        Next
        ' Reset first, so every path that makes no polyline reports False.
        completed = False


        extents = solt.GeometricExtents
        xsize = Abs(extents.MaxPoint.X - extents.MinPoint.X)
        ysize = Abs(extents.MaxPoint.Y - extents.MinPoint.Y)
        ' With tolerance 0.01, a footprint of 4.49 in X by 12.98 in Y matches here, and 12.98 in X
        ' by 4.49 in Y matches through the ElseIf.
        If Abs(ysize - zTop) < x Then 'Z feature aanname
            If Abs(xsize - zBot) < x Then 'Z feature aanname
                Zfeature = True
            End If
        ElseIf Abs(xsize - zTop) < x Then 'Z feature aanname
            If Abs(ysize - zBot) < x Then 'Z feature aanname
                Zfeature = True
            End If
        End If
        height = Abs(topZ - botZ)
        If Zfeature = True Then   'Z feature aanname
            sBrep = New Brep(solt)
            Using (sBrep)
                result = False
                ' Only solids with exactly 8 faces go on to the face search.
                If sBrep.Faces.Count = 8 Then
                    planar = False
                    loopnr = 0
                    ' Same search for the flat, single-loop top face at topZ as in the 1BCTF5
                    ' method.
                    For Each bface In sBrep.Faces
                        Using (bface)
                            If bface.Loops.Count = 1 Then
                                surf = bface.GetSurfaceAsNurb
                                Using surf
                                    If surf.DegreeInU = 1 And surf.DegreeInV = 1 Then
                                        bloop = bface.Loops(0)
                                        Using bloop
                                            If bloop.LoopType = BoundaryRepresentation.LoopType.LoopExterior Then
                                                Call SupportFunctions.GetMinMaxOfLoop(bloop, pointA, pointB)
                                                If ((Abs(pointA.Z - topZ)) < x) And ((Abs(pointB.Z - topZ)) < x) Then
                                                    ' The top face must have exactly 6 edges, or the
                                                    ' search continues with the next face.
                                                    If bloop.Edges.Count = 6 Then
                                                        b = 0
                                                        au = 0
                                                        For Each bedge In bloop.Edges
                                                            Using (bedge)
                                                                curve = bedge.GetCurveAsNurb
                                                                Using (curve)
                                                                    j = curve.Degree
                                                                    If j = 1 Then
                                                                        b = b + 1
                                                                        'check if this edge is part of the exterior loop
                                                                        If ((Abs(bedge.Vertex1.Point.Y - solextents.MinPoint.Y)) < x And (Abs(bedge.Vertex2.Point.Y - solextents.MinPoint.Y)) < x) Or
                                                                                                       ((Abs(bedge.Vertex1.Point.X - solextents.MaxPoint.X)) < x And (Abs(bedge.Vertex2.Point.X - solextents.MaxPoint.X)) < x) Or
                                                                                                       ((Abs(bedge.Vertex1.Point.Y - solextents.MaxPoint.Y)) < x And (Abs(bedge.Vertex2.Point.Y - solextents.MaxPoint.Y)) < x) Or
                                                                                                       ((Abs(bedge.Vertex1.Point.X - solextents.MinPoint.X)) < x And (Abs(bedge.Vertex2.Point.X - solextents.MinPoint.X)) < x) Then
                                                                            ' Set when a straight edge has both its ends on one
                                                                            ' side of solextents, meaning the loop touches the
                                                                            ' part's outer boundary.
                                                                            horstepfound = True
                                                                        End If
                                                                    ElseIf j = 2 Then
                                                                        extcurve = bedge.Curve
                                                                        Using (extcurve)
                                                                            If extcurve.IsCircularArc Then
                                                                                Using cirarc As Geometry.CircularArc3d = extcurve.NativeCurve
                                                                                    au = au + 1
                                                                                End Using
                                                                            End If
                                                                        End Using
                                                                    End If
                                                                End Using
                                                            End Using
                                                        Next
                                                        ' Exactly 4 lines and 2 arcs account for all 6
                                                        ' edges. A loop with those counts but no boundary
                                                        ' edge still matches when CustomOutsideShape is
                                                        ' True.
                                                        If b = 4 And au = 2 And (horstepfound Or CustomOutsideShape) Then
                                                            result = True
                                                            loopnr = index
                                                        End If
                                                        ' Set whatever the counts were, so only the first
                                                        ' 6-edge top face is ever tested.
                                                        planar = True
                                                    End If
                                                End If
                                            End If
                                        End Using
                                    End If
                                End Using
                            End If
                        End Using
                        If planar Then Exit For
                        index = index + 1
                    Next
                End If
                If result Then
                    ' The face is re-fetched by the position recorded in loopnr during the search.
                    bface = sBrep.Faces(loopnr)
                    Using (bface)
                        bloop = bface.Loops(0)   ' Exterior loop
                        size = Abs(topZ - botZ)
                        ' The plane sits at topZ with a +Z normal; the zero X and Y of
                        ' bloopcentercord do not change a horizontal plane.
                        bloopcentercord = New Geometry.Point3d(bloopcentercord.X, bloopcentercord.Y, topZ)
                        tvector = New Geometry.Vector3d(0.0, 0.0, 1.0)
                        tplane = New Geometry.Plane(bloopcentercord, tvector)
                        bloopcoll = New Microsoft.VisualBasic.Collection
                        Try
                            ' The curves are cloned because the Brep edges are disposed at the end
                            ' of each Using, and the clones must survive until the conversion.
                            For Each bedge In bloop.Edges
                                Using (bedge)
                                    Using edgecurve As Geometry.Curve3d = bedge.Curve
                                        If Not IsNothing(edgecurve) Then
                                            If Not edgecurve.IsDegenerate(edgecurve) Then  'Test if the curve is degenerate or not
                                                bloopcoll.Add(edgecurve.Clone)    ' Add clone of curve so that bedge is free to dispose
                                            End If
                                        End If
                                    End Using
                                End Using
                            Next
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            ' A Brep error cleans up the plane and clones and returns with
                            ' completed False and nothing added to the drawing.
                            tplane.Dispose()
                            For Each objcur As Geometry.Curve3d In bloopcoll
                                objcur.Dispose()
                            Next
                            Exit Sub
                        End Try
                        ' The loop becomes one entity on tplane, and the disposable clones are
                        ' freed right after.
                        loopentity = SupportFunctions.ConvertLoopToEntity(bloopcoll, tplane, False)
                        tplane.Dispose()

                        For Each objcur As Geometry.Curve3d In bloopcoll
                            objcur.Dispose()
                        Next


                        ' The document is locked and a transaction is started on the class-level
                        ' fields for the layer and polyline writes.
                        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                        Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                        DB = DWG.Database
                        Trans = DB.TransactionManager.StartTransaction
                        Try
                        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                        BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                        ' With CustomOutsideShape, the cutout goes on a 1BH9KR layer instead of a
                        ' 1BGMVM one, still suffixed with the converted depth.
                        If CustomOutsideShape Then
                            layerstring = "HMI" & finishpartofcode & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(size), Settings.Decs)
                        Else
                            layerstring = "HMI" & partofcode & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(size), Settings.Decs)
                        End If

                        ' The layer is added only if no layer of that name exists yet.
                        If Not LT.Has(layerstring) Then
                            tlayer = New LayerTableRecord
                            tlayer.Name = layerstring
                            LT.UpgradeOpen()
                            LT.Add(tlayer)
                            Trans.AddNewlyCreatedDBObject(tlayer, True)
                        End If

                        ' The converted loop is disposed at the end of the Using, and the extended
                        ' profile returned into bpoly is the one appended.
                        bpoly = CType(loopentity, Polyline)
                        Using (bpoly)
                            bpoly = SupportFunctions.ExtendCutOutUsingProfile(bpoly, 0.1, 0.1, False)
                        End Using
                        bpoly.Layer = layerstring
                        bpoly.Thickness = -size 'extends the wire downwards to represent the cutout depth.


                        BTR.AppendEntity(bpoly) 'Append the entity to the model space
                        Trans.AddNewlyCreatedDBObject(bpoly, True) 'Add the new object to the transaction


                        ' The polyline is reopened for write through the transaction before mat
                        ' moves it into the solid's coordinate system.
                        bpoly = Trans.GetObject(bpoly.ObjectId, OpenMode.ForWrite)
                        bpoly.TransformBy(mat)
                        ' Features gets the committed polyline, and completed is set before Commit
                        ' inside the same Try.
                        Features.Add(bpoly)
                        completed = True
                        Trans.Commit()
                        Finally
                        Trans.Dispose()
                        End Try
                        End Using
                    End Using
                End If
            End Using
        End If


    End Sub 'End 1BGMVM feature
End Class
