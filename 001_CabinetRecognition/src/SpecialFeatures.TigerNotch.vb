' Recognizes a notch-shaped cutout solid from its footprint size and face topology, then rebuilds
' its top profile as an extruded polyline on a layer named after its depth. The solid's X and Y
' spans must match a fixed length and width in either orientation; then a Brep with twelve faces
' must contain, at topZ, a flat face bounded by one straight edge and five circular arcs, with the
' straight edge on the outer extents. That face's edges are cloned, joined into an entity by
' SupportFunctions, extended, given depth as thickness, transformed by mat and added to Features.
' Database work goes through the class's shared DWG, DB, Trans, LT, BT and BTR fields.
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Color = Autodesk.AutoCAD.Colors.Color
Imports Exception = Autodesk.AutoCAD.Runtime.Exception

Partial Public Class SpecialFeatures
#Region " Variables "

#End Region

#Region " Tiger Notch 57 "

    ''' <summary>
    ''' completed is cleared at entry and set True only once the polyline has been appended and
    ''' transformed; every rejection path leaves it False and adds nothing to Features.
    ''' </summary>
    Private Sub CreateTigerNotchFeature(ByRef Features As Collection, ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d, minPt As Point3d, solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)
        Dim loopMin, loopMax As Point3d
        Dim faceIndex As Integer
        Dim brep As Brep
        Dim face As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim boundLoop As BoundaryLoop
        Dim edge As Edge
        Dim degree As Integer
        Dim nurbCurve As NurbCurve3d
        Dim nurbSurf As NurbSurface = Nothing
        Dim tolerance As Double
        Dim counter As Integer
        Dim found, isTigerNotch As Boolean
        Dim lineCount, arcCount As Integer
        Dim extCurve As ExternalCurve3d
        Dim pline As Polyline
        Dim ent As Entity = Nothing
        Dim plane As Plane = Nothing
        Dim origin As Point3d = New Point3d
        Dim normal As Vector3d
        Dim depth As Double
        Dim curves As Collection
        Dim layerName As String = ""
        Dim layerRec As LayerTableRecord
        Dim onOuterEdge As Boolean = False
        Dim featureName As String = "TigerNotch"
        Dim sizeMatch As Boolean = False
        Dim notchLength As Double = 5.254
        Dim notchWidth As Double = 1.796
        tolerance = 1.0
        Dim ext As Extents3d
        Dim height, width As Double

        ' Tolerance is ten to the power of one minus Settings.Decs: with Decs = 4 the loop runs
        ' three times and gives 0.001, while a Decs of 1 or less leaves it at 1.0.
        For counter = 1 To Settings.Decs - 1
            tolerance *= 0.1
        Next

        completed = False
        ' The size test uses the solid's own extents, while the outer-edge test further down uses
        ' solextents passed in by the caller.
        ext = solt.GeometricExtents
        width = Math.Abs(ext.MaxPoint.X - ext.MinPoint.X)
        height = Math.Abs(ext.MaxPoint.Y - ext.MinPoint.Y)

        ' The notch may lie either way round: height about 5.254 with width about 1.796, or width
        ' about 5.254 with height about 1.796.
        If Math.Abs(height - notchLength) < tolerance Then
            If Math.Abs(width - notchWidth) < tolerance Then
                sizeMatch = True
            End If
        ElseIf Math.Abs(width - notchLength) < tolerance AndAlso Math.Abs(height - notchWidth) < tolerance Then
            sizeMatch = True
        End If

        If sizeMatch Then
            brep = New Brep(solt)
            Using brep
                isTigerNotch = False
                ' Only a solid with exactly twelve faces is inspected further.
                If brep.Faces.Count() = 12 Then
                    found = False
                    counter = 0
                    ' counter tracks the position of the current face so the matching face can be
                    ' fetched again by index once this loop's Using blocks have released it.
                    For Each face In brep.Faces
                        Using face
                            If face.Loops.Count() = 1 Then
                                nurbSurf = face.GetSurfaceAsNurb()
                                Using nurbSurf
                                    ' A NURBS surface of degree one in both directions, combined
                                    ' with the later check that the whole loop sits at topZ,
                                    ' selects the flat top face.
                                    If nurbSurf.DegreeInU = 1 And nurbSurf.DegreeInV = 1 Then
                                        boundLoop = face.Loops.ElementAtOrDefault(0)
                                        Using boundLoop
                                            If boundLoop.LoopType = LoopType.LoopExterior Then
                                                SupportFunctions.GetMinMaxOfLoop(boundLoop, loopMin, loopMax)
                                                ' The loop's Z range must lie entirely at topZ and
                                                ' it must have exactly six edges; VB's And here
                                                ' evaluates every operand, unlike AndAlso.
                                                If Math.Abs(loopMin.Z - topZ) < tolerance And Math.Abs(loopMax.Z - topZ) < tolerance AndAlso boundLoop.Edges.Count() = 6 Then
                                                    lineCount = 0
                                                    arcCount = 0
                                                    For Each edge In boundLoop.Edges
                                                        Using edge
                                                            nurbCurve = edge.GetCurveAsNurb()
                                                            Using nurbCurve
                                                                degree = nurbCurve.Degree
                                                                If degree = 1 Then
                                                                    lineCount += 1
                                                                    ' And binds tighter than Or, so each pair of vertex
                                                                    ' tests checks that both ends of the straight edge
                                                                    ' lie on the same side of solextents, meaning the
                                                                    ' notch opens onto the outer boundary.
                                                                    If Math.Abs(edge.Vertex1.Point.Y - solextents.MinPoint.Y) < tolerance And Math.Abs(edge.Vertex2.Point.Y - solextents.MinPoint.Y) < tolerance Or
                                                                       Math.Abs(edge.Vertex1.Point.X - solextents.MaxPoint.X) < tolerance And Math.Abs(edge.Vertex2.Point.X - solextents.MaxPoint.X) < tolerance Or
                                                                       Math.Abs(edge.Vertex1.Point.Y - solextents.MaxPoint.Y) < tolerance And Math.Abs(edge.Vertex2.Point.Y - solextents.MaxPoint.Y) < tolerance Or
                                                                       Math.Abs(edge.Vertex1.Point.X - solextents.MinPoint.X) < tolerance And Math.Abs(edge.Vertex2.Point.X - solextents.MinPoint.X) < tolerance Then
                                                                        onOuterEdge = True
                                                                    End If
                                                                ElseIf degree = 2 Then
                                                                    ' Degree-two edges count as arcs only when the
                                                                    ' underlying curve is a true circular arc.
                                                                    extCurve = CType(edge.Curve, ExternalCurve3d)
                                                                    Using extCurve
                                                                        If extCurve.IsCircularArc Then
                                                                            Using CType(extCurve.NativeCurve, CircularArc3d)
                                                                                arcCount += 1
                                                                            End Using
                                                                        End If
                                                                    End Using
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                    ' Example: a loop of one line on the outer edge plus
                                                    ' five arcs passes; a loop of two lines and four
                                                    ' arcs fails.
                                                    If lineCount = 1 And arcCount = 5 And onOuterEdge Then
                                                        isTigerNotch = True
                                                        faceIndex = counter
                                                    End If
                                                    ' found is set for the first face that passes the
                                                    ' topZ and six-edge test even if its edges fail, so
                                                    ' only that one face is ever judged.
                                                    found = True
                                                End If
                                            End If
                                        End Using
                                    End If
                                End Using
                            End If
                        End Using
                        If found Then Exit For
                        counter += 1
                    Next
                End If

                If isTigerNotch Then
                    face = brep.Faces.ElementAtOrDefault(faceIndex)
                    Using face
                        boundLoop = face.Loops.ElementAtOrDefault(0)
                        depth = Math.Abs(topZ - botZ)
                        ' origin starts at zero X and Y, so the plane is horizontal through topZ.
                        origin = New Point3d(origin.X, origin.Y, topZ)
                        normal = New Vector3d(0, 0, 1)
                        plane = New Plane(origin, normal)
                        curves = New Collection
                        ' A BRep exception abandons the feature. The plane and the curves
                        ' gathered before it are disposed and nothing is converted.
                        Try
                            For Each edge In boundLoop.Edges
                                Using edge
                                    Using edgeCurve As Curve3d = edge.Curve
                                        If Not IsNothing(edgeCurve) Then
                                            ' Degenerate edges are skipped, and clones are stored
                                            ' because each edge's curve is disposed when its Using
                                            ' block ends.
                                            If Not edgeCurve.IsDegenerate(edgeCurve) Then
                                                curves.Add(edgeCurve.Clone())
                                            End If
                                        End If
                                    End Using
                                End Using
                            Next
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            plane.Dispose()
                            For Each crv As Curve3d In curves
                                crv.Dispose()
                            Next
                            Exit Sub
                        End Try

                        ' The clones and plane are only needed for the conversion, so they are
                        ' disposed straight after it.
                        ent = SupportFunctions.ConvertLoopToEntity(curves, plane, False)
                        plane.Dispose()
                        For Each crv As Curve3d In curves
                            crv.Dispose()
                        Next

                        DWG = Application.DocumentManager.MdiActiveDocument
                        ' The document is locked for exclusive write because layers and
                        ' model-space entities are added below.
                        Using DWG.LockDocument(DocumentLockMode.ExclusiveWrite, Nothing, Nothing, True)
                        DB = DWG.Database
                        Trans = DB.TransactionManager.StartTransaction()
                        Try
                        LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForRead), LayerTable)
                        BT = CType(Trans.GetObject(DB.BlockTableId, OpenMode.ForRead), BlockTable)
                        BTR = CType(BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite), BlockTableRecord)

                        ' Measured depths are snapped to nominal values, first match winning; with
                        ' tolerance 0.001 a depth of 1.1815 falls in the second band (1.178 to
                        ' 1.1849) and becomes 1.18, while 1.1795 still falls in the first band and
                        ' becomes 1.176. Depths outside every band keep their measured value.
                        If 1.173 - tolerance < Math.Abs(depth) And Math.Abs(depth) < 1.1789 + tolerance Then
                            depth = 1.176
                        ElseIf 1.179 - tolerance < Math.Abs(depth) And Math.Abs(depth) < 1.1839 + tolerance Then
                            depth = 1.18
                        ElseIf 1.184 - tolerance < Math.Abs(depth) And Math.Abs(depth) < 1.1889 + tolerance Then
                            depth = 1.185
                        ElseIf 1.189 - tolerance < Math.Abs(depth) And Math.Abs(depth) < 1.1969 + tolerance Then
                            depth = 1.192
                        ElseIf 1.197 - tolerance < Math.Abs(depth) And Math.Abs(depth) < 1.2039 + tolerance Then
                            depth = 1.2
                        ElseIf 1.204 - tolerance < Math.Abs(depth) And Math.Abs(depth) < 1.2089 + tolerance Then
                            depth = 1.205
                        End If

                        ' One layer per depth, formatted to Settings.Decs decimals, so notches of
                        ' the same depth share a layer.
                        layerName = "HMI" & featureName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(depth), Settings.Decs)
                        If Not LT.Has(layerName) Then
                            layerRec = New LayerTableRecord
                            layerRec.Name = layerName
                            ' The layer table was opened for read, so it is upgraded only when a
                            ' new layer has to be added.
                            LT.UpgradeOpen()
                            LT.Add(layerRec)
                            Trans.AddNewlyCreatedDBObject(layerRec, True)
                        End If

                        ' The cast requires ConvertLoopToEntity to have returned a Polyline;
                        ' ExtendCutOutUsingProfile then returns the polyline that is actually
                        ' stored.
                        pline = CType(ent, Polyline)
                        pline = CType(SupportFunctions.ExtendCutOutUsingProfile(pline, 0.1, 0.1, False), Polyline)
                        pline.Layer = layerName
                        ' A negative thickness extrudes the profile opposite its normal, giving
                        ' the cutout its depth.
                        pline.Thickness = -depth
                        BTR.AppendEntity(pline)
                        Trans.AddNewlyCreatedDBObject(pline, True)
                        ' The polyline is reopened for write through its ObjectId after being
                        ' appended, and mat is applied last, so all Z tests and depth snapping
                        ' happen in untransformed coordinates.
                        pline = CType(Trans.GetObject(pline.ObjectId, OpenMode.ForWrite), Polyline)
                        pline.TransformBy(mat)
                        Features.Add(pline)
                        completed = True
                        Trans.Commit()
                        Finally
                        ' Disposing the transaction after Commit ends it; if an exception occurs
                        ' before Commit, disposal discards the layer and polyline.
                        Trans.Dispose()
                        End Try
                        End Using
                        ' Returning here after a successful conversion ends the method once the
                        ' document lock has been released.
                        Exit Sub
                    End Using
                End If
            End Using
        End If
    End Sub

#End Region

End Class
