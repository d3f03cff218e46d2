' Recognises two kinds of notch on a solid and writes each match into model space as a thickened
' polyline on a layer named after its depth. A notch is recognised by matching the boundary of a
' flat top face against fixed edge counts, arc radii and total edge lengths. Both methods follow
' the same path. They wrap the solid in a Brep, require an exact face count, scan for a
' single-loop planar face lying at topZ, count its straight and circular edges while summing their
' lengths, and accept the face only if the counts and the total match. The accepted face's edges
' are cloned into a Collection, turned into an entity on a plane at topZ by ConvertLoopToEntity,
' passed through ExtendCutOutUsingProfile and appended inside a transaction using the DWG, DB,
' Trans, LT, BT and BTR variables declared outside these methods. Success is reported through
' Features and the ByRef completed flag.
Imports System.Math
Imports ClipperLib
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Runtime
Partial Public Class SpecialFeatures

    ''' <summary>
    ''' Looks for an 11-face solid whose top face at topZ has six straight edges and three arcs of
    ''' radius about 0.13, with a total edge length near 5.8 or 6.2. On a match it adds one polyline
    ''' to Features and sets completed to True. When no face matches, or walking the edges throws a
    ''' BRep exception, it returns without touching Features or completed, so the caller's value
    ''' stays as it was.
    ''' </summary>
    Private Sub CreateHMILNotch(ByRef Features As Collection, ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d, minPt As Point3d, solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)
        Dim MinPoint As Point3d
        Dim MaxPoint As Point3d
        Dim Brp As Brep
        Dim unitvec As Vector3d
        Dim tmpplane As Plane = Nothing
        Dim tmpent As Entity = Nothing
        Dim midpoint As New Point3d
        Dim thickness As Double
        Dim loop_ As Collection
        Dim layer As String = "", index As Integer

        ' decval is the Z and radius tolerance, 10 to the power of minus (Settings.Decs - 1). With
        ' Decs = 3 the loop runs twice and gives 0.01; with Decs of 1 or less it does not run and
        ' the tolerance stays 1.
        Dim decval As Double = 1
        For i = 1 To Settings.Decs - 1
            decval = decval * 0.1
        Next

        Dim depth As Double = System.Math.Abs(topZ - botZ)

        ' The Using block that follows also covers the feature-creation code, so the matched face
        ' can still be fetched again by index after the scan.
        Brp = New Brep(solt)

        Using Brp
            Dim foundit As Boolean = False
            Dim exitloop As Boolean
            Dim ndx As Integer

            'counting faces
            If Brp.Faces.Count = 11 Then
                ' exitloop ends the scan at the first planar top-level face with nine edges,
                ' whether or not that face then passes the checks. Faces with other edge counts
                ' are skipped and the scan goes on.
                exitloop = False
                index = 0
                For Each Facee As Face In Brp.Faces

                    Using Facee
                        ' Only faces with a single loop, that is without holes, are considered.
                        If Facee.Loops.Count = 1 Then
                            Dim SrfNurb As NurbSurface = Facee.GetSurfaceAsNurb
                            Using SrfNurb
                                If SrfNurb.DegreeInU = 1 And SrfNurb.DegreeInV = 1 Then
                                    'planar nurb surface i.e. plane
                                    Dim BrpLoop As BoundaryLoop = Facee.Loops(0)
                                    Using BrpLoop
                                        If BrpLoop.LoopType = LoopType.LoopExterior Then
                                            ' MinPoint and MaxPoint receive the loop's bounding
                                            ' corners. Both Z values must sit within decval of
                                            ' topZ, which holds only for a face lying flat at the
                                            ' top level.
                                            GetMinMaxOfLoop(BrpLoop, MinPoint, MaxPoint)
                                            If System.Math.Abs(MinPoint.Z - topZ) < decval And System.Math.Abs(MaxPoint.Z - topZ) < decval Then
                                                ' thickness is a running perimeter: the sum of the
                                                ' loop's line lengths and counted arc lengths, not a
                                                ' material thickness.
                                                thickness = 0.0
                                                Dim edgcount As Integer

                                                If BrpLoop.Edges.Count = 9 Then
                                                    '6 lines and 3 arcs
                                                    Dim countln As Integer = 0
                                                    Dim countarc As Integer = 0
                                                    For Each edg As Edge In BrpLoop.Edges
                                                        Using edg
                                                            Dim EdgNurb As NurbCurve3d = edg.GetCurveAsNurb
                                                            Using EdgNurb
                                                                ' The NURBS degree sorts the edges. Degree 1 is a
                                                                ' straight edge, measured by the distance between
                                                                ' its end vertices; degree 2 is tested further as a
                                                                ' circular arc.
                                                                edgcount = EdgNurb.Degree
                                                                If edgcount = 1 Then
                                                                    'is line
                                                                    thickness += edg.Vertex1.Point.DistanceTo(edg.Vertex2.Point)
                                                                    countln += 1
                                                                ElseIf edgcount = 2 Then
                                                                    'may be polyarc
                                                                    'is arc
                                                                    Dim ncrv As ExternalCurve3d = edg.Curve
                                                                    Using ncrv
                                                                        If ncrv.IsCircularArc = True Then
                                                                            Dim circarc As CircularArc3d = ncrv.NativeCurve
                                                                            Using circarc
                                                                                ' Only arcs whose radius is within decval of 0.13
                                                                                ' are added to the perimeter and counted. Any other
                                                                                ' arc is ignored, which leaves countarc short and
                                                                                ' makes the face fail the check below.
                                                                                If System.Math.Abs(circarc.Radius - 0.13) < decval Then
                                                                                    ' The arc length is taken between the parameters of
                                                                                    ' the arc's own start and end points, with a
                                                                                    ' tolerance scaled by Units.
                                                                                    thickness += circarc.GetLength(circarc.GetParameterOf(circarc.StartPoint), circarc.GetParameterOf(circarc.EndPoint), 0.0001 * Units)
                                                                                    countarc += 1
                                                                                End If
                                                                            End Using
                                                                        End If
                                                                    End Using
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                    'got HMIL
                                                    'checks if width=5.85+(2*0.171)=6.192 or =5.8
                                                    If countln = 6 And countarc = 3 And (System.Math.Abs(thickness - 5.8) < 0.1 Or System.Math.Abs(thickness - 6.2) < 0.1) Then
                                                        'got it
                                                        foundit = True
                                                        ' The face passes only with exactly six lines, three
                                                        ' matching arcs and a perimeter within 0.1 of 5.8 or
                                                        ' 6.2. For example, lines summing to 5.75 plus arcs
                                                        ' summing to 0.40 give 6.15, which is 0.05 from 6.2
                                                        ' and is accepted.
                                                        ndx = index
                                                        exitloop = True
                                                    Else
                                                        ' A nine-edge top face that fails the counts or the
                                                        ' length still ends the scan, leaving foundit False
                                                        ' so nothing is created.
                                                        exitloop = True
                                                    End If

                                                End If
                                            End If
                                        End If
                                    End Using
                                End If
                            End Using
                        End If
                    End Using
                    If exitloop = True Then Exit For
                    ' index advances only after the exit test, so on a match it still holds the
                    ' matched face's position for Brp.Faces(ndx).
                    index += 1
                Next

            End If

            ' Everything below runs only for a matched face; otherwise the method ends with
            ' Features and completed unchanged.
            If foundit = True Then
                'get the top plane from ndx index in Brp
                Dim Facee As Face = Brp.Faces(ndx)
                Using Facee
                    ' Loops(0) is the face's only loop, as checked during the scan.
                    Dim BrpLoop As BoundaryLoop = Facee.Loops(0)
                    ' Depth is the span between the two Z levels. For example, topZ =
                    ' 0.75 and botZ = 0.25 give 0.5.
                    Dim thick As Double = System.Math.Abs(topZ - botZ)
                    ' midpoint starts as the default point, so the plane passes through (0, 0,
                    ' topZ) with a +Z normal, and the loop's curves are laid out in it.
                    midpoint = New Point3d(midpoint.X, midpoint.Y, topZ)
                    unitvec = New Vector3d(0, 0, 1)
                    tmpplane = New Plane(midpoint, unitvec)
                    'create the outer loop
                    loop_ = New Collection
                    ' A BRep exception while walking the edges ends the method without adding a
                    ' feature.
                    Try
                        For Each ed As Edge In BrpLoop.Edges
                            Using ed
                                Using tmpcrv As Curve3d = ed.Curve
                                    If Not IsNothing(tmpcrv) Then
                                        If Not tmpcrv.IsDegenerate(tmpcrv) Then
                                            ' The curve is cloned because the original is disposed
                                            ' when its Using block ends. loop_ owns the clones,
                                            ' which are disposed explicitly both on the error path
                                            ' and after conversion. Null and degenerate curves are
                                            ' dropped so they do not enter the profile.
                                            loop_.Add(tmpcrv.Clone)
                                        End If
                                    End If
                                End Using
                            End Using
                        Next
                    Catch Ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        ' Disposing the plane and any curves cloned before the exception keeps the
                        ' error path from leaving them undisposed.
                        tmpplane.Dispose()
                        For Each crv As Curve3d In loop_
                            crv.Dispose()
                        Next
                        Exit Sub
                    End Try
                    ' The cloned curves are not needed once ConvertLoopToEntity has built the
                    ' entity, and they are disposed right after.
                    tmpent = ConvertLoopToEntity(loop_, tmpplane, False)
                    tmpplane.Dispose()

                    For Each crv As Curve3d In loop_
                        crv.Dispose()
                    Next

                    DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                    ' The document is locked for writing before the transaction starts. The lock
                    ' outlives the transaction, which the Finally block disposes whether or not
                    ' Commit is reached.
                    Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                    DB = DWG.Database

                    'creates the layer if it does not exist
                    Trans = DB.TransactionManager.StartTransaction
                    Try
                    LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                    BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                    ' Model space is opened for write so the new polyline can be appended to it.
                    BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                    ' The layer name carries the depth formatted to Settings.Decs decimals, so
                    ' notches of equal depth share one layer, created once and reused afterwards.
                    layer = "HMILNotch_" & FormatNumber(ConvertToMeasure(thick), Settings.Decs)
                    If Not LT.Has(layer) Then
                        Dim LTR As New LayerTableRecord
                        LTR.Name = layer
                        ' The layer table was opened for read and is upgraded only when a new
                        ' layer must be added.
                        LT.UpgradeOpen()
                        LT.Add(LTR)
                        Trans.AddNewlyCreatedDBObject(LTR, True)
                    End If

                    ' tmpent is narrowed to Polyline here, and the steps below rely on it being
                    ' one.
                    Dim pline As Polyline = tmpent
                    pline = ExtendCutOutUsingProfile(pline, 0.1, 0.1, False)
                    pline.Layer = layer
                    ' A negative thickness extrudes the outline against its normal by the span
                    ' between topZ and botZ.
                    pline.Thickness = -thick

                    ' The polyline must be appended and registered with the transaction before
                    ' Commit so that it is stored.
                    BTR.AppendEntity(pline)
                    Trans.AddNewlyCreatedDBObject(pline, True)

                    pline = Trans.GetObject(pline.ObjectId, OpenMode.ForWrite)
                    ' The caller's matrix is applied only after the polyline is in the database
                    ' and reopened for write, so the stored entity carries the transform.
                    pline.TransformBy(mat)
                    Features.Add(pline)

                    ' completed and Features change only on this path, after the polyline has been
                    ' created.
                    completed = True
                    Trans.Commit()
                    Finally
                    Trans.Dispose()
                    End Try
                    End Using
                End Using
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Runs the same recognition for a 16-face solid whose top face has fourteen edges: eight lines
    ''' and six arcs of radius about 0.125 or 0.25, with a perimeter near 16.3728 or 16.4928. Before
    ''' it is stored, the output polyline is also opened and its final vertex removed.
    ''' </summary>
    Private Sub CreateHMINarniaNotch(ByRef Features As Collection, ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d, minPt As Point3d, solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)
        Dim MinPoint As Point3d
        Dim MaxPoint As Point3d
        Dim Brp As Brep
        Dim unitvec As Vector3d
        Dim tmpplane As Plane = Nothing
        Dim tmpent As Entity = Nothing
        Dim midpoint As New Point3d
        Dim thickness As Double
        Dim loop_ As Collection
        Dim layer As String = "", index As Integer

        ' Same tolerance as in the first method; for example, Decs = 4 gives 0.001.
        Dim decval As Double = 1
        For i = 1 To Settings.Decs - 1
            decval = decval * 0.1
        Next

        Dim depth As Double = System.Math.Abs(topZ - botZ)

        Brp = New Brep(solt)

        Using Brp
            Dim foundit As Boolean = False
            Dim exitloop As Boolean
            Dim ndx As Integer

            'counting faces
            If Brp.Faces.Count = 16 Then
                ' Only solids with exactly 16 faces are scanned; any other count leaves foundit
                ' False.
                exitloop = False
                index = 0
                For Each Facee As Face In Brp.Faces

                    Using Facee
                        If Facee.Loops.Count = 1 Then
                            Dim SrfNurb As NurbSurface = Facee.GetSurfaceAsNurb
                            Using SrfNurb
                                If SrfNurb.DegreeInU = 1 And SrfNurb.DegreeInV = 1 Then
                                    'planar nurb surface i.e. plane
                                    Dim BrpLoop As BoundaryLoop = Facee.Loops(0)
                                    Using BrpLoop
                                        If BrpLoop.LoopType = LoopType.LoopExterior Then
                                            GetMinMaxOfLoop(BrpLoop, MinPoint, MaxPoint)
                                            ' The face must lie flat at topZ within decval, as in
                                            ' the first method.
                                            If System.Math.Abs(MinPoint.Z - topZ) < decval And System.Math.Abs(MaxPoint.Z - topZ) < decval Then
                                                thickness = 0.0
                                                Dim edgcount As Integer

                                                If BrpLoop.Edges.Count = 14 Then
                                                    '8 lines and 6 arcs
                                                    Dim countln As Integer = 0
                                                    Dim countarc As Integer = 0
                                                    ' lnlen and arclen hold the length of a single edge
                                                    ' before it is added to the perimeter in thickness.
                                                    Dim lnlen As Double = 0
                                                    Dim arclen As Double = 0
                                                    For Each edg As Edge In BrpLoop.Edges
                                                        Using edg
                                                            Dim EdgNurb As NurbCurve3d = edg.GetCurveAsNurb
                                                            Using EdgNurb
                                                                edgcount = EdgNurb.Degree
                                                                If edgcount = 1 Then
                                                                    'is line
                                                                    lnlen = edg.Vertex1.Point.DistanceTo(edg.Vertex2.Point)
                                                                    thickness += lnlen
                                                                    countln += 1
                                                                ElseIf edgcount = 2 Then
                                                                    'may be polyarc
                                                                    'is arc
                                                                    Dim ncrv As ExternalCurve3d = edg.Curve
                                                                    Using ncrv
                                                                        If ncrv.IsCircularArc = True Then
                                                                            Dim circarc As CircularArc3d = ncrv.NativeCurve
                                                                            Using circarc
                                                                                ' Two arc radii are accepted. An arc of any other
                                                                                ' radius is not counted, so the six-arc test below
                                                                                ' fails.
                                                                                If System.Math.Abs(circarc.Radius - 0.125) < decval Or System.Math.Abs(circarc.Radius - 0.25) < decval Then
                                                                                    arclen = circarc.GetLength(circarc.GetParameterOf(circarc.StartPoint), circarc.GetParameterOf(circarc.EndPoint), 0.0001 * Units)
                                                                                    thickness += arclen
                                                                                    countarc += 1
                                                                                End If
                                                                            End Using
                                                                        End If
                                                                    End Using
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                    ' Unlike the first method, the length tolerance here
                                                    ' is scaled by Units. With Units of 1, a perimeter
                                                    ' of 16.45 is 0.04 from 16.4928 and passes, while
                                                    ' 16.2 is more than 0.1 from both targets and fails.
                                                    If countln = 8 And countarc = 6 And (System.Math.Abs(thickness - 16.372796326794898) < 0.1 * Units Or System.Math.Abs(thickness - 16.4927963267949) < 0.1 * Units) Then
                                                        'got it
                                                        foundit = True
                                                        ndx = index
                                                        exitloop = True
                                                    Else
                                                        ' Any fourteen-edge top face ends the scan even when
                                                        ' it fails, so later faces are never tried.
                                                        exitloop = True
                                                    End If

                                                End If
                                            End If
                                        End If
                                    End Using
                                End If
                            End Using
                        End If
                    End Using
                    If exitloop = True Then Exit For
                    ' index advances only after the exit test, so ndx equals the matched face's
                    ' position in Brp.Faces.
                    index += 1
                Next

            End If

            If foundit = True Then
                'get the top plane from ndx index in Brp
                Dim Facee As Face = Brp.Faces(ndx)
                Using Facee
                    Dim BrpLoop As BoundaryLoop = Facee.Loops(0)
                    ' Depth is the span between the two Z levels. For example, 0.75 and
                    ' 0.25 give 0.5.
                    Dim thick As Double = System.Math.Abs(topZ - botZ)
                    ' As in the first method, the plane passes through (0, 0, topZ) with a +Z
                    ' normal.
                    midpoint = New Point3d(midpoint.X, midpoint.Y, topZ)
                    unitvec = New Vector3d(0, 0, 1)
                    tmpplane = New Plane(midpoint, unitvec)
                    'create the outer loop
                    loop_ = New Collection
                    ' A BRep exception here ends the method without adding a feature.
                    Try
                        For Each ed As Edge In BrpLoop.Edges
                            Using ed
                                Using tmpcrv As Curve3d = ed.Curve
                                    If Not IsNothing(tmpcrv) Then
                                        If Not tmpcrv.IsDegenerate(tmpcrv) Then
                                            ' The cloned curves outlive the disposed edges and are
                                            ' disposed after conversion or on the error path.
                                            loop_.Add(tmpcrv.Clone)
                                        End If
                                    End If
                                End Using
                            End Using
                        Next
                    Catch Ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        tmpplane.Dispose()
                        For Each crv As Curve3d In loop_
                            crv.Dispose()
                        Next
                        ' Leaving here returns with completed and Features unchanged.
                        Exit Sub
                    End Try
                    tmpent = ConvertLoopToEntity(loop_, tmpplane, False)
                    tmpplane.Dispose()
                    For Each crv As Curve3d In loop_
                        crv.Dispose()
                    Next

                    DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                    ' The write lock is held for the whole transaction, including the layer check
                    ' and the append.
                    Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
                    DB = DWG.Database

                    'creates the layer if it does not exist
                    Trans = DB.TransactionManager.StartTransaction
                    Try
                    LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                    BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                    BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                    ' Notches of equal depth share one layer, created only when it is absent.
                    layer = "HMINarniaNotch_" & FormatNumber(ConvertToMeasure(thick), Settings.Decs)
                    If Not LT.Has(layer) Then
                        Dim LTR As New LayerTableRecord
                        LTR.Name = layer
                        LT.UpgradeOpen()
                        LT.Add(LTR)
                        Trans.AddNewlyCreatedDBObject(LTR, True)
                    End If

                    Dim pline As Polyline = tmpent
                    ' Settings.CutOutExtension is set to 0.5 for this one ExtendCutOutUsingProfile
                    ' call and restored straight after, so the value other callers see is
                    ' unchanged.
                    Dim tmp As Double = Settings.CutOutExtension
                    Settings.CutOutExtension = 1 / 2
                    pline = ExtendCutOutUsingProfile(pline, 0.0, 0.0, False)
                    Settings.CutOutExtension = tmp

                    ' The last vertex is passed to NewStartPoint. The polyline is then opened and
                    ' its final vertex removed, so this notch is stored as an open outline instead
                    ' of a closed one.
                    midpoint = pline.GetPoint3dAt(pline.NumberOfVertices - 1)
                    NewStartPoint(pline, midpoint)
                    pline.Closed = False
                    pline.RemoveVertexAt(pline.NumberOfVertices - 1)

                    pline.Layer = layer
                    ' The negative thickness extrudes the outline against its normal by the depth,
                    ' as in the first method.
                    pline.Thickness = -thick

                    BTR.AppendEntity(pline)
                    Trans.AddNewlyCreatedDBObject(pline, True)

                    pline = Trans.GetObject(pline.ObjectId, OpenMode.ForWrite)
                    ' The matrix is applied after the polyline is in the database and reopened for
                    ' write.
                    pline.TransformBy(mat)
                    Features.Add(pline)

                    completed = True
                    ' Commit comes after completed is set, and Finally disposes the transaction on
                    ' every path.
                    Trans.Commit()
                    Finally
                    Trans.Dispose()
                    End Try
                    End Using
                End Using
            End If
        End Using

    End Sub

End Class
