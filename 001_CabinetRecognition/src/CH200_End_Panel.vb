' Recognizes a solid whose top face is one flat loop of four lines and two circular arcs with a
' 4.5 by 0.5 (times Units) footprint, and adds an extruded polyline profile for it as an end
' panel. CanExecute checks the context first: not yet completed, no cut-plane layer, and top and
' bottom Z matching the solid's bounds. Execute then hands the context fields to the private
' routine, which scans the solid's B-rep faces for that top face and copies its edges into a loop.
' It turns the loop into a polyline at topZ, widens it, gives it downward thickness, transforms it
' by the context matrix and adds it on a height-named layer. The completed flag is set only after
' that entity is added.
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices

<AlgorithmCode("HMI")> _
Public Class CH200_End_Panel : Implements IFeatureAlgorithm


    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Drawing-unit scale read once from the context; every length tolerance and target footprint
    ''' size in this class is multiplied by it.
    ''' </summary>
    Private ReadOnly Units As Double
    Public Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "CH200_End_Panel"
        End Get
    End Property

    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        ' completed is passed ByRef, so the routine's success flag ends up back in ctx.Completed;
        ' the other context values are only read.
        CreateHMICH200_End_Panel(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.SolExtents, ctx.Mat, ctx.Completed)
    End Sub

    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        ' Runs only when no earlier algorithm completed the part, no cut-plane layer is set, and
        ' the context's top and bottom Z agree with the solid bounds within 0.001 * Units.
        Return Not ctx.Completed AndAlso ctx.CutPlaneLayerName = "" AndAlso Math.Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units AndAlso Math.Abs(ctx.BotZ - ctx.MinPt.Z) < 0.001 * Units
    End Function

    ' this subroutine shall recognize and build profile of CH200 end panel with single side of the panel is completely cut off.
    Private Sub CreateHMICH200_End_Panel(ByRef solt As Solid3d, ByVal topZ As Double,
                                         ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d,
                                         ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByRef completed As Boolean)
        Dim k As Integer
        Dim crvs As NurbCurve3d
        Dim nsurf As NurbSurface = Nothing
        Dim limit As Double
        Dim i, m As Integer
        Dim found1 As Boolean
        Dim curve As ExternalCurve3d
        Dim lastEnt As Entity = Nothing, pPlane As Plane = Nothing
        Dim ptStart As Point3d = New Point3d
        Dim nrm As Vector3d
        Dim Height As Double
        Dim cLoop As Collection
        Dim pline As Polyline
        Dim fa As Boolean
        Dim found As Boolean = False
        ' Target footprint sides of the top face; a match needs one side near 4.5 * Units and the
        ' other near 0.5 * Units, in either orientation.
        Dim shortDepth As Double = 4.5 * Units, longDepth As Double = 0.5 * Units
        Dim m1 As Integer
        'get limit
        limit = 1
        ' limit becomes 10^-(Decs-1), e.g. Decs = 4 gives 0.001; with Decs of 1 or less the loop
        ' does not run and limit stays 1.
        For m1 = 1 To Settings.Decs - 1
            limit *= 0.1
        Next
        'check to see if basic conditions exist for recognizing end panel
        Dim hgt As Double = Math.Abs(topZ - botZ)

        'explode solid into faces
        Dim brp As New Brep(solt)
        Using brp
            fa = False
            ' Only solids with exactly eight faces are searched; any other count leaves fa False
            ' and nothing is built.
            If brp.Faces.Count = 8 Then
                found1 = False
                i = 0
                For Each fce As Autodesk.AutoCAD.BoundaryRepresentation.Face In brp.Faces
                    Using fce
                        If fce.Loops.Count = 1 Then
                            nsurf = fce.GetSurfaceAsNurb
                            Using nsurf
                                ' Degree 1 in both U and V picks faces with a bilinear surface;
                                ' curved faces are skipped.
                                If nsurf.DegreeInU = 1 And nsurf.DegreeInV = 1 Then
                                    Dim lp As BoundaryLoop = fce.Loops(0)
                                    Using lp
                                        If lp.LoopType = LoopType.LoopExterior Then
                                            'we have obtained the top face
                                            Dim minp1, maxp1 As Point3d
                                            SupportFunctions.GetMinMaxOfLoop(lp, minp1, maxp1)
                                            ' The face counts as the top face only if its whole
                                            ' loop lies at topZ within limit.
                                            If (Math.Abs(minp1.Z - topZ) < limit And Math.Abs(maxp1.Z - topZ) < limit) Then
                                                ' Top faces without exactly six edges are skipped
                                                ' and the search goes on to the next face.
                                                If lp.Edges.Count = 6 Then
                                                    Dim cnt1 As Integer = 0
                                                    Dim cnt2 As Integer = 0
                                                    For Each edg As Edge In lp.Edges
                                                        Using edg
                                                            crvs = edg.GetCurveAsNurb
                                                            Using crvs
                                                                k = crvs.Degree
                                                                ' Every straight edge is counted in cnt1, even ones
                                                                ' that fail the extents test below.
                                                                If k = 1 Then
                                                                    cnt1 += 1
                                                                    'validate to see if this is a valid shorter line
                                                                    If Not ((Math.Abs(edg.Vertex1.Point.Y - solextents.MinPoint.Y) < limit And Math.Abs(edg.Vertex2.Point.Y - solextents.MinPoint.Y) < limit) Or
                                                                        (Math.Abs(edg.Vertex1.Point.X - solextents.MaxPoint.X) < limit And Math.Abs(edg.Vertex2.Point.X - solextents.MaxPoint.X) < limit) Or
                                                                        (Math.Abs(edg.Vertex1.Point.Y - solextents.MaxPoint.Y) < limit And Math.Abs(edg.Vertex2.Point.Y - solextents.MaxPoint.Y) < limit) Or
                                                                        (Math.Abs(edg.Vertex1.Point.X - solextents.MinPoint.X) < limit And Math.Abs(edg.Vertex2.Point.X - solextents.MinPoint.X) < limit)) Then
                                                                        ' Continue For moves to the next edge, so a line
                                                                        ' lying on none of the four sides of the solid's
                                                                        ' extents adds nothing more.
                                                                        Continue For
                                                                    End If

                                                                    ' found records that at least one straight edge lies
                                                                    ' on an extents side; it is required together with
                                                                    ' the edge counts below.
                                                                    found = True
                                                                    Dim ln As Double = edg.Vertex1.Point.DistanceTo(edg.Vertex2.Point)
                                                                ElseIf k = 2 Then
                                                                    'As ExternalCurve3d
                                                                    curve = edg.Curve
                                                                    Using curve
                                                                        ' Degree-2 edges are counted in cnt2 only when they
                                                                        ' are true circular arcs.
                                                                        If curve.IsCircularArc Then
                                                                            Using cirArc As CircularArc3d = curve.NativeCurve
                                                                                cnt2 += 1
                                                                            End Using
                                                                        End If
                                                                    End Using
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                    ' Exit For in both branches leaves the face loop,
                                                    ' not the finished edge loop, with m holding the
                                                    ' matched face's index.
                                                    If cnt1 = 4 And cnt2 = 2 And found Then
                                                        ' Example with Units = 1: spans X = 4.5, Y = 0.5
                                                        ' match here; X = 0.5, Y = 4.5 match in the Else
                                                        ' branch.
                                                        If ((Math.Abs(Math.Abs(maxp1.X - minp1.X) - shortDepth) < 0.001 * Units And
                                                        Math.Abs(Math.Abs(maxp1.Y - minp1.Y) - longDepth) < 0.001 * Units)) Then
                                                            found1 = True
                                                            m = i
                                                            fa = True
                                                            Exit For
                                                        Else
                                                            If ((Math.Abs(Math.Abs(maxp1.X - minp1.X) - longDepth) < 0.001 * Units And
                                                        Math.Abs(Math.Abs(maxp1.Y - minp1.Y) - shortDepth) < 0.001 * Units)) Then
                                                                found1 = True
                                                                m = i
                                                                fa = True
                                                                Exit For
                                                            End If
                                                        End If
                                                        ' A six-edge top face with the right edge mix but
                                                        ' wrong footprint ends the search with fa still
                                                        ' False.
                                                        found1 = True
                                                        GoTo Nextf
                                                    End If
                                                    ' Any six-edge top face stops the search, so only
                                                    ' the first such face is ever tested.
                                                    found1 = True
                                                End If
                                            End If
                                        End If
                                    End Using
                                End If
                            End Using
                        End If
                    End Using
Nextf:
                    ' i is advanced only after this check, so it stays equal to the current face's
                    ' position in brp.Faces.
                    If found1 Then Exit For
                    i += 1
                Next
            End If
            ' fa is set only on a full match, so a rejected part returns with completed unchanged.
            If fa Then
                Dim fce1 As Autodesk.AutoCAD.BoundaryRepresentation.Face = brp.Faces(m)
                Using fce1
                    Dim lp As BoundaryLoop = fce1.Loops(0)
                    Height = Math.Abs(topZ - botZ)
                    ' ptStart starts at the origin, so the profile plane passes through (0, 0,
                    ' topZ) with a +Z normal.
                    ptStart = New Point3d(ptStart.X, ptStart.Y, topZ)
                    nrm = New Vector3d(0, 0, 1)
                    pPlane = New Plane(ptStart, nrm)
                    cLoop = New Collection
                    ' Non-degenerate edge curves are cloned, so the loop outlives the disposal of
                    ' the edges and face.
                    Try
                        For Each edg As Edge In lp.Edges
                            Using edg
                                Using crv As Curve3d = edg.Curve
                                    If Not IsNothing(crv) Then
                                        If Not crv.IsDegenerate(crv) Then
                                            cLoop.Add(crv.Clone)
                                        End If
                                    End If
                                End Using
                            End Using
                        Next
                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        ' On a B-rep failure the plane and any clones made so far are disposed and
                        ' the routine leaves without adding anything.
                        pPlane.Dispose()
                        For Each crv As Curve3d In cLoop
                            crv.Dispose()
                        Next
                        Return
                    End Try

                    ' Once the entity is made, the plane and cloned curves are no longer needed
                    ' and are disposed.
                    lastEnt = SupportFunctions.ConvertLoopToEntity(cLoop, pPlane, False)
                    pPlane.Dispose()
                    For Each crv As Curve3d In cLoop
                        crv.Dispose()
                    Next

                    'added code here to extend the endcut solid boundary in x-y plane by 0.1 unit
                    pline = lastEnt
                    ' The profile is widened in X and Y by 0.1 in each direction before use.
                    pline = SupportFunctions.ExtendCutOutUsingProfile(pline, 0.1, 0.1, False, Nothing)
                    ' end extend routine

                    pline.Thickness = -Height
                    ' The negative thickness set above extrudes the profile from topZ down by the
                    ' full part height; the transform then maps it from the solid's frame into its
                    ' placement.
                    pline.TransformBy(mat)

                    ' The layer name ends with the height converted to measure and formatted to
                    ' Settings.Decs decimals, so parts of different heights land on different
                    ' layers.
                    _acad.AddEntity(pline, "HMICH200_END_PANEL_" & FormatNumber(SupportFunctions.ConvertToMeasure(Height), Settings.Decs), False)
                    ' Setting completed here marks the part as handled, which CanExecute then
                    ' reports as no longer runnable.
                    completed = True
                End Using
            End If
        End Using
    End Sub

End Class
