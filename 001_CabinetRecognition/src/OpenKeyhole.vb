' Detects an open keyhole on a part solid and, when a slot is also found, adds the keyhole circle
' and a slot polyline to the drawing as named entities. Execute passes the FeatureContext to
' CreateOpenKeyhole. That method scans a Brep of a clone of the solid for a top face bounded by
' one straight edge on a side of the solid's extents and one arc of the required diameter. The
' hole depth comes from a cylindrical face of the same diameter. After DefineFourAxis, a non-empty
' Settings.CutPlaneLayerName leads to AnalyzeFaces, which groups flat faces by Z, and then to
' CreateSlotFeature. The circle is added and completed is set only when CreateSlotFeature
' succeeds; otherwise the circle and the clone are disposed.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.BoundaryRepresentation

<AlgorithmCode("HMI")>
Public Class OpenKeyhole
    Implements IFeatureAlgorithm

    ''' <summary>
    ''' Receives the finished circle and slot polyline through AddEntity, and supplies Units once in
    ''' the constructor.
    ''' </summary>
    Private ReadOnly _acad As AutoCADContext
    
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            
            Return "Skyline Open Keyhole"
        End Get
    End Property


    Public Sub New(acad As AutoCADContext)
        _acad = acad
        ' Units is copied once here, so Size1 and every tolerance (0.001, 0.01) scale with the
        ' context's units for the life of this instance.
        Units = acad.Units
    End Sub

    Private ReadOnly Units As Double

    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute

        CreateOpenKeyhole(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.PartExtents, ctx.SolExtents, ctx.Mat, ctx.Completed)

    End Sub

    ''' <summary>
    ''' Accepts only parts not yet marked completed and with no cut plane layer in the context,
    ''' whose TopZ equals MaxPt.Z within 0.001*Units; with Units = 1, TopZ 18.0005 against 18 passes
    ''' and 18.002 fails.
    ''' </summary>
    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        If Not ctx.Completed Then
            If ctx.CutPlaneLayerName = "" Then
                If Math.Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' The keyhole is recognised in the clone's own coordinates, and mat is applied only to the
    ''' resulting circle; completed is written only on the slot path near the end.
    ''' </summary>
    Public Sub CreateOpenKeyhole(sol As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d, minPt As Point3d, partExtents As Extents3d, solExtents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)
        Dim AxYSize, AxXSize As Double
        Dim preccalc As Double
        Dim fc As Integer
        Dim pltline As String = ""

        Dim solc2 As Solid3d
        ' The only diameter accepted, for both the keyhole arc and the cylinder; with Units = 1 a
        ' diameter between 0.42307 and 0.44307 passes the 0.01 tolerance.
        Dim Size1 As Double = 0.43307 * Units

        Dim keyhole As Boolean = False
        Dim sideEdge As Boolean
        Dim FaceNb As Integer
        Dim Cir As Circle = Nothing
        Dim D, thick As Double
        thick = 0

        ' The Brep and DefineFourAxis work on this clone rather than on sol; it is disposed at the
        ' end of the method.
        solc2 = sol.Clone

        Dim solExt As Extents3d = solc2.GeometricExtents
        AxXSize = Math.Abs(solExt.MaxPoint.X - solExt.MinPoint.X)
        AxYSize = Math.Abs(solExt.MaxPoint.Y - solExt.MinPoint.Y)
        ' Tolerance for comparing coordinates, 0.1 raised to Decs - 1; Decs = 3 runs the loop
        ' twice and gives 0.01, and Decs = 1 leaves it at 1.
        preccalc = 1
        For fc = 1 To Settings.Decs - 1
            preccalc = preccalc * 0.1
        Next
        Dim solBrep As New Brep(solc2)

        Using solBrep

            keyhole = False
            ' Any face count other than 16 skips detection, leaving keyhole False and Cir Nothing.
            If solBrep.Faces.Count = 16 Then
                fc = 0
                ' fc must count faces in the same order as solBrep.Faces, because FaceNb later
                ' indexes solBrep.Faces with it.
                For Each fea As Face In solBrep.Faces
                    Using fea
                        ' Faces with more than one loop, such as a face with a hole through it,
                        ' are skipped.
                        If fea.Loops.Count = 1 Then
                            Using nurbface As NurbSurface = fea.GetSurfaceAsNurb
                                ' A surface of degree 1 in both directions is treated as planar;
                                ' degree 2 in one direction is tested for a cylinder below.
                                If nurbface.DegreeInU = 1 And nurbface.DegreeInV = 1 Then 'flat face

                                    Dim faceLoop As BoundaryLoop = fea.Loops(0)
                                    Using faceLoop
                                        If faceLoop.LoopType = LoopType.LoopExterior Then
                                            Dim minPoi As Point3d
                                            Dim maxPoi As Point3d
                                            Dim deg As Integer

                                            'z of maxpt and minpt on the face
                                            GetMinMaxOfLoop(faceLoop, minPoi, maxPoi)

                                            'ignore a little difference
                                            If Math.Abs(minPoi.Z - topZ) < preccalc And Math.Abs(maxPoi.Z - topZ) < preccalc Then 'if z max and min equal to top of part

                                                ' The open keyhole face must be bounded by exactly
                                                ' two edges: one straight edge and one arc.
                                                If faceLoop.Edges.Count = 2 Then

                                                    Dim edge2 As Edge
                                                    Dim nurb As NurbCurve3d
                                                    Dim b, c As Integer
                                                    b = 0

                                                    c = 0
                                                    sideEdge = False
                                                    For Each edge2 In faceLoop.Edges

                                                        Using edge2
                                                            nurb = edge2.GetCurveAsNurb

                                                            Using nurb

                                                                deg = nurb.Degree
                                                                If deg = 1 Then
                                                                    b = b + 1
                                                                    ' And binds tighter than Or, so this holds when both
                                                                    ' vertices lie on one of the four sides of
                                                                    ' solExtents: min Y, max X, max Y or min X.
                                                                    If Math.Abs(edge2.Vertex1.Point.Y - solExtents.MinPoint.Y) < preccalc And Math.Abs(edge2.Vertex2.Point.Y - solExtents.MinPoint.Y) < preccalc Or Math.Abs(edge2.Vertex1.Point.X - solExtents.MaxPoint.X) < preccalc And Math.Abs(edge2.Vertex2.Point.X - solExtents.MaxPoint.X) < preccalc Or Math.Abs(edge2.Vertex1.Point.Y - solExtents.MaxPoint.Y) < preccalc And Math.Abs(edge2.Vertex2.Point.Y - solExtents.MaxPoint.Y) < preccalc Or Math.Abs(edge2.Vertex1.Point.X - solExtents.MinPoint.X) < preccalc And Math.Abs(edge2.Vertex2.Point.X - solExtents.MinPoint.X) < preccalc Then 'edge 1

                                                                        sideEdge = True
                                                                    Else
                                                                        ' b has already counted this line, and sideEdge
                                                                        ' stays False, so the b/c/sideEdge test after the
                                                                        ' edge loop fails for this face.
                                                                        GoTo endLoop 'edge not turning
                                                                    End If
                                                                ElseIf deg = 2 Then
                                                                    ' Resulting keyhole
                                                                    Using extC As ExternalCurve3d = edge2.Curve
                                                                        If extC.IsCircularArc = True Then
                                                                            Dim extC2 As CircularArc3d = extC.NativeCurve
                                                                            ' Only arcs of the Size1 diameter count, and the
                                                                            ' circle is rebuilt flat with normal +Z at the arc's
                                                                            ' centre and radius.
                                                                            If Math.Abs(extC2.Radius * 2 - Size1) < 0.01 * Units Then  'require this diameter
                                                                                ' The previous circle is not owned by the drawing,
                                                                                ' so it is disposed before being replaced.
                                                                                If Cir IsNot Nothing Then Cir.Dispose()
                                                                                Cir = New Circle(extC2.Center, New Vector3d(0, 0, 1), extC2.Radius)
                                                                                c += 1
                                                                            End If
                                                                        End If
                                                                    End Using

                                                                End If
endLoop:
                                                            End Using
                                                        End Using
                                                    Next
                                                    ' One straight side edge and one matching arc mark
                                                    ' this face as the keyhole; fc is its enumeration
                                                    ' index.
                                                    If b = 1 And c = 1 And sideEdge = True Then
                                                        keyhole = True
                                                        FaceNb = fc
                                                    End If

                                                End If
                                            End If
                                        End If
                                    End Using


                                ElseIf nurbface.DegreeInU = 2 And nurbface.DegreeInV = 1 Or nurbface.DegreeInU = 1 And nurbface.DegreeInV = 2 Then 'cylinder surface

                                    ' A cylinder of the same diameter gives the depth; any later
                                    ' matching cylinder overwrites thick.
                                    Using ebs As ExternalBoundedSurface = fea.Surface

                                        If ebs.IsCylinder = True Then
                                            Dim holeCylinder As Cylinder = ebs.BaseSurface
                                            If Math.Abs(holeCylinder.Radius * 2 - Size1) < 0.01 * Units Then
                                                thick = Math.Abs(holeCylinder.Height.UpperBound - holeCylinder.Height.LowerBound)
                                            End If
                                        End If




                                    End Using

                                End If
                            End Using
                        End If
                    End Using
                    ' Scanning stops once both the keyhole face and a nonzero depth are known.
                    If keyhole = True And thick <> 0 Then
                        Exit For
                    End If
                    fc = fc + 1
                Next

            End If

            If keyhole = True Then
                If Not Cir Is Nothing Then

                    Using solBrep.Faces(FaceNb)

                        ' A diameter more than 0.01*Units above Settings.MaxDrillDiameter is named
                        ' as a pocket cutout; anything else is named as a hole.
                        D = Cir.Diameter - Settings.MaxDrillDiameter

                        If Cir.Diameter > 0 Then 'cut Cylinder 

                            If D > 0.01 * Units Then
                                ' The diameter is formatted without digit grouping, while the
                                ' thickness uses FormatNumber's default grouping.
                                pltline = "PktCutOut_" & FormatNumber(ConvertToMeasure(Cir.Diameter), Settings.Decs, , , False) & "_" & FormatNumber(ConvertToMeasure(thick), Settings.Decs)
                            Else
                                pltline = "Hole_" & FormatNumber(ConvertToMeasure(Cir.Diameter), Settings.Decs, , , False) & "_" & FormatNumber(ConvertToMeasure(thick), Settings.Decs)
                            End If

                            ' A negative thickness extrudes the circle downward from the top face
                            ' by the cylinder's height before mat is applied.
                            Cir.Thickness = -thick
                            Cir.TransformBy(mat)
                        End If
                    End Using
                End If
            End If
        End Using
        'select axes and in case of four faces drilling


        Dim axe4 = mat
        ' The decision that follows reads Settings.CutPlaneLayerName, not the context's value that
        ' CanExecute checked.
        DefineFourAxis(solc2, partExtents, 0, 0, 0, 0, 0, 0, mat, solExtents, AxYSize, AxXSize, 0, topZ, botZ, 0, axe4, maxPt, minPt, Settings.CutPlaneLayerName, False, False, Nothing)
        If Settings.CutPlaneLayerName <> "" Then
            ' A fresh Brep is built from the clone because the first one was disposed when its
            ' Using block ended.
            solBrep = New Brep(solc2)
            Using solBrep
                Dim FlatFaces As New Dictionary(Of Double, List(Of Integer))
                AnalyzeFaces(solBrep, FlatFaces, 0.001)
                ' A slot is looked for only when the flat faces fall on exactly three distinct Z
                ' levels.
                If FlatFaces.Count = 3 Then

                    If CreateSlotFeature(solBrep, FlatFaces, axe4, mat) = True Then
                        ' The drawing takes the circle; setting Cir to Nothing keeps the Dispose
                        ' below from destroying the added entity.
                        _acad.AddEntity(Cir, pltline, False)
                        Cir = Nothing
                        completed = True
                    End If

                End If
            End Using
        End If
        ' Reached without adding the circle, this disposes any circle built during detection.
        If Cir IsNot Nothing Then Cir.Dispose()
        solc2.Dispose()

    End Sub

    ''' <summary>
    ''' A face counts as flat when its bounding block spans less than tol*Units in Z. Keys are the
    ''' maximum Z rounded to 4 decimals, so 17.99999 and 18.00001 share the key 18. Indices follow
    ''' brp.Faces enumeration order so callers can index back into the same Brep.
    ''' </summary>
    Private Sub AnalyzeFaces(ByRef brp As Brep, ByRef FlatFaces As Dictionary(Of Double, List(Of Integer)), tol As Double)
        'this function groups flat faces by their Z-component will gather all flat faces of solid in dictionary objects as key and values pairs where key is z-coord 
        'and values are list of faces having this z-coordinates of their bounding block. i.e. 1-key-(0, 4), 2-key-(1, 6)...
        ' tol is a tolerance value for z-coordinates

        Dim fc As Integer = 0
        Dim bbl As BoundBlock3d = Nothing
        Dim filtFcount As Integer = 0
        For Each fea As Face In brp.Faces
            Using fea
                Dim surf As NurbSurface = fea.GetSurfaceAsNurb
                bbl = fea.BoundBlock
                Using surf
                    If Math.Abs(bbl.GetMaximumPoint.Z - bbl.GetMinimumPoint.Z) < tol * Units Then

                        Dim roundZ As Double = Math.Round(bbl.GetMaximumPoint.Z, 4)
                        If Not FlatFaces.ContainsKey(roundZ) Then
                            FlatFaces(roundZ) = New List(Of Integer)()
                        End If
                        FlatFaces(roundZ).Add(fc)

                    End If
                End Using

            End Using
            fc += 1
            filtFcount += 1
        Next
    End Sub

    ''' <summary>
    ''' Treats the first face on the lowest Z level as the slot bottom and accepts it only if its
    ''' first loop has exactly two circular end arcs whose diameter equals the slot width. The
    ''' polyline is transformed by mat2, which receives axe4 from CreateOpenKeyhole.
    ''' </summary>
    Private Function CreateSlotFeature(brp As Brep, flatFaces As Dictionary(Of Double, List(Of Integer)), mat2 As Matrix3d, mat As Matrix3d) As Boolean

        Dim orde As List(Of KeyValuePair(Of Double, List(Of Integer)))



        Dim isSlot As Boolean
        isSlot = True
        Dim pltline As String = ""

        Dim arcpts As New List(Of Point3d)
        ' Keys are sorted in descending order, so orde.Last is the lowest Z level.
        orde = flatFaces.OrderByDescending(Function(kvp) kvp.Key).ToList()

        Dim fac As Face = brp.Faces(orde.Last.Value(0))

        Using fac

            Dim loo1 As BoundaryLoop = fac.Loops(0)
            Using loo1


                Dim maxXy As Point3d = fac.BoundBlock.GetMaximumPoint
                Dim minXy As Point3d = fac.BoundBlock.GetMinimumPoint
                Dim width As Double
                ' The width is the shorter side of the face's bounding block; an 80 by 10 block
                ' gives a width of 10.
                If Math.Abs(maxXy.X - minXy.X) > Math.Abs(maxXy.Y - minXy.Y) Then


                    width = Math.Abs(maxXy.Y - minXy.Y)
                Else

                    width = Math.Abs(maxXy.X - minXy.X)

                End If
                ' The length is the absolute value of the lowest Z level, so a level at -12 gives
                ' 12.
                Dim lengh As Double = Math.Abs(orde.Last.Key)


                ' An exception during the edge scan is swallowed, and the decision below then
                ' rests on the arcs gathered before it.
                Try
                    For Each edge As Edge In loo1.Edges
                        Using edge

                            Dim nurb As NurbCurve3d = edge.GetCurveAsNurb()
                            Using nurb
                                If nurb.Degree = 2 Then
                                    Dim extC As ExternalCurve3d = edge.Curve
                                    Using extC
                                        If extC.IsCircularArc = True Then

                                            Dim extC2 As CircularArc3d = extC.NativeCurve
                                            ' A single end arc whose diameter differs from the
                                            ' width by more than 0.01*Units rejects the slot, even
                                            ' if other arcs match.
                                            If Math.Abs(extC2.Radius * 2 - width) > 0.01 * Units Then
                                                isSlot = False
                                            Else
                                                arcpts.Add(extC2.Center)

                                            End If

                                        End If
                                    End Using
                                End If
                            End Using
                        End Using
                    Next
                Catch e1 As Exception

                End Try

                ' Exactly two matching end arcs are required; one, three or none returns False,
                ' and nothing is added.
                If isSlot = False Or arcpts.Count <> 2 Then
                    Return False
                End If

                pltline = "Slot_End" & Settings.CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(width), Settings.Decs) & "_" & FormatNumber(ConvertToMeasure(lengh), Settings.Decs)

                Dim pl As New Polyline With {.Normal = New Vector3d(0, 0, 1)}
                ' The Z values of the arc centres are dropped, and the two centres become the
                ' slot's centreline.
                pl.AddVertexAt(0, New Point2d(arcpts(0).X, arcpts(0).Y), 0, 0, 0) 'start
                pl.AddVertexAt(1, New Point2d(arcpts(1).X, arcpts(1).Y), 0, 0, 0) 'end
                ' A negative thickness extrudes the centreline downward by the slot length before
                ' mat2 places it.
                pl.Thickness = -lengh
                pl.TransformBy(mat2)
                _acad.AddEntity(pl, pltline, False)

                Return True
            End Using
        End Using


    End Function

End Class
