' Looks for a solid whose top face is bounded by exactly one straight edge, lying on a side of the
' feature extents, and one circular arc, and marks it as a hole by adding a circle to the drawing.
' The pipeline first asks CanExecute, then calls Execute, which unpacks the FeatureContext into
' CreateRafix. CreateRafix opens a B-rep of the solid, finds that top face, and builds the circle
' from the arc's centre and radius. It then picks a height and a layer name from the diameter and
' depth, and adds the circle through AutoCADContext. On success it also refreshes the caller's
' features collection and sets the completed flag.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Public Class StandardRafix
    Implements IFeatureAlgorithm

    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Captured once from the context; every tolerance and size limit in this class is scaled by
    ''' it.
    ''' </summary>
    Private ReadOnly Units As Double
    Public Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Rafix"
        End Get
    End Property

    ''' <summary>
    ''' Completed is bound to the ByRef completed parameter, so VB copies the value set inside
    ''' CreateRafix back to the context property when the call returns; this is how the pipeline
    ''' learns it can stop.
    ''' </summary>
    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        CreateRafix(_acad.Features, ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.SolExtents, ctx.Mat, ctx.FeatInFeat, ctx.Info, ctx.Completed)
    End Sub

    ''' <summary>
    ''' Runs only while nothing has completed, no cut-plane layer name is set, and TopZ matches
    ''' MaxPt.Z within 0.001 * Units, so the feature must reach the top of the solid.
    ''' </summary>
    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        Return Not ctx.Completed AndAlso ctx.CutPlaneLayerName = "" AndAlso
               Math.Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units
    End Function

    ''' <summary>
    ''' The face search only sets flags and the face index; the circle is added only after the
    ''' search, once a match is confirmed and the diameter limit is met, and only then is completed
    ''' set.
    ''' </summary>
    Public Sub CreateRafix(ByRef Features As Collection, ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d,
                         minPt As Point3d, solextents As Extents3d, mat As Matrix3d, FeatInFeat As Boolean,
                         Info As FeatureInfo, ByRef completed As Boolean)
        Dim solbrep As Brep
        Dim Thickness As Double
        Dim solface As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim solloop As BoundaryLoop
        Dim nlps As Integer
        Dim nedg As Integer
        Dim minPt1 As Point3d
        Dim maxPt1 As Point3d
        Dim okrafix As Boolean
        Dim inx As Integer
        Dim soledge As Edge
        Dim xn As Integer
        Dim curve As NurbCurve3d
        Dim feathght As Double
        Dim exit1, newRafix As Boolean
        Dim vline As Boolean
        Dim edgelength As Double
        Dim exedge As ExternalCurve3d
        Dim arcsegm As CircularArc3d
        Dim acircle1 As Circle = Nothing
        Dim outLayerName As String = ""
        Dim extents As Extents3d
        Dim htNew As Double

        ' Z span of the feature extents passed in; it is later compared with the hole height to
        ' decide between a through hole and a blind one.
        feathght = Math.Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)
        extents = solt.GeometricExtents
        ' decc equals 10^-(Decs-1): with Decs = 3 the loop runs twice and gives 0.01, while a Decs
        ' of 1 or less leaves it at 1.0.
        Dim decc As Double = 1.0
        For i = 1 To Settings.Decs - 1
            decc = decc * 0.1
        Next
        solbrep = New Brep(solt)
        Using solbrep
            newRafix = False
            ' Only solids with exactly four faces are examined; any other count leaves okrafix
            ' False, so nothing is added.
            If solbrep.Faces.Count = 4 Then
                exit1 = False
                inx = 0
                For Each solface In solbrep.Faces
                    Using solface
                        If solface.Loops.Count = 1 Then
                            Using surface1 As NurbSurface = solface.GetSurfaceAsNurb()
                                With surface1
                                    ' Requiring degree 1 in both directions excludes curved faces,
                                    ' such as the cylindrical wall, from the top-face search.
                                    If surface1.DegreeInU = 1 And surface1.DegreeInV = 1 Then
                                        solloop = solface.Loops.ElementAtOrDefault(0)
                                        Using solloop
                                            If solloop.LoopType = LoopType.LoopExterior Then
                                                GetMinMaxOfLoop(solloop, minPt1, maxPt1)
                                                ' Both extremes of the loop lie at topZ within decc,
                                                ' so the whole face lies in the top plane.
                                                If Math.Abs(minPt1.Z - topZ) < decc And Math.Abs(maxPt1.Z - topZ) < decc Then
                                                    Thickness = 0.0
                                                    ' Only a two-edge loop is analysed; other edge
                                                    ' counts leave exit1 False, so the next face is
                                                    ' tried.
                                                    If solloop.Edges.Count = 2 Then
                                                        nlps = 0
                                                        nedg = 0
                                                        For Each soledge In solloop.Edges
                                                            Using soledge
                                                                curve = soledge.GetCurveAsNurb
                                                                Using curve
                                                                    With curve
                                                                        xn = curve.Degree
                                                                        Select Case xn
                                                                            Case Is = 1 'segment
                                                                                nlps += 1
                                                                                ' And binds tighter than Or, so each line pairs the
                                                                                ' two vertex tests for one side: the segment must
                                                                                ' run along the minimum Y, maximum X, maximum Y or
                                                                                ' minimum X of solextents.
                                                                                If Math.Abs(soledge.Vertex1.Point.Y - solextents.MinPoint.Y) < decc And Math.Abs(soledge.Vertex2.Point.Y - solextents.MinPoint.Y) < decc Or
                                                                    Math.Abs(soledge.Vertex1.Point.X - solextents.MaxPoint.X) < decc And Math.Abs(soledge.Vertex2.Point.X - solextents.MaxPoint.X) < decc Or
                                                                    Math.Abs(soledge.Vertex1.Point.Y - solextents.MaxPoint.Y) < decc And Math.Abs(soledge.Vertex2.Point.Y - solextents.MaxPoint.Y) < decc Or
                                                                    Math.Abs(soledge.Vertex1.Point.X - solextents.MinPoint.X) < decc And Math.Abs(soledge.Vertex2.Point.X - solextents.MinPoint.X) < decc Then
                                                                                    ' vline is never reset, but the face loop ends after
                                                                                    ' the first two-edge top loop, so the flag only ever
                                                                                    ' reflects that loop.
                                                                                    vline = True
                                                                                    edgelength = soledge.Vertex1.Point.DistanceTo(soledge.Vertex2.Point)
                                                                                    Dim vec1 As Vector3d = soledge.Vertex1.Point.GetVectorTo(soledge.Vertex2.Point)
                                                                                    vec1 = vec1.MultiplyBy(1 / vec1.Length)
                                                                                    vec1 = vec1.MultiplyBy(edgelength / 2)
                                                                                    Dim ptmid As Point3d = New Point3d(soledge.Vertex1.Point.X + vec1.X,
                                                                                                                       soledge.Vertex1.Point.Y + vec1.Y, 0.0)
                                                                                End If
                                                                                Continue For
                                                                            Case Is = 2 'arc
                                                                                ' Degree-2 edges count only when the external curve
                                                                                ' is a true circular arc; a later arc replaces the
                                                                                ' earlier circle after disposing it.
                                                                                exedge = CType(soledge.Curve, ExternalCurve3d)
                                                                                Using exedge
                                                                                    If exedge.IsCircularArc Then
                                                                                        arcsegm = exedge.NativeCurve
                                                                                        If Not IsNothing(acircle1) Then acircle1.Dispose()
                                                                                        ' The circle takes the arc's centre and radius with
                                                                                        ' a +Z normal, so a partial arc still gives the full
                                                                                        ' circle.
                                                                                        acircle1 = New Circle(arcsegm.Center, New Vector3d(0, 0, 1), arcsegm.Radius)
                                                                                        nedg += 1
                                                                                    End If
                                                                                End Using
                                                                                Continue For
                                                                        End Select
                                                                    End With
                                                                End Using
                                                            End Using
                                                        Next
                                                        ' One boundary segment plus one arc confirms the
                                                        ' match; this exit skips the inx increment at the
                                                        ' end of the face loop, so inx keeps this face's
                                                        ' index.
                                                        If nlps = 1 And nedg = 1 And vline = True Then
                                                            okrafix = True
                                                            exit1 = True
                                                            Exit For
                                                        End If
                                                        ' Any other pair of edges also ends the search, so
                                                        ' later faces are never checked.
                                                        exit1 = True
                                                    End If
                                                    If exit1 Then Exit For
                                                End If
                                            End If
                                        End Using
                                    End If
                                End With
                            End Using
                        End If
                    End Using
                    If exit1 Then Exit For
                    inx += 1
                Next
            End If
            If okrafix Then
                If Not IsNothing(acircle1) Then
                    solface = solbrep.Faces.ElementAtOrDefault(inx)
                    Using solface
                        ' Inside another feature that touches both top and bottom, the centre is
                        ' flattened to Z = 0 and the height is the feature's Z span; inside one
                        ' that does not, htNew stays 0; otherwise the solid's own Z span is used.
                        If FeatInFeat Then
                            If Info.TouchesBottom = True And Info.TouchesTop = True Then
                                acircle1.Center = New Point3d(acircle1.Center.X, acircle1.Center.Y, 0.0)
                                htNew = Math.Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)
                            End If
                        Else
                            htNew = Math.Abs(extents.MaxPoint.Z - extents.MinPoint.Z)
                        End If
                        ' The diameter may exceed MaxDrillDiameter by less than 0.01 * Units; a
                        ' larger circle is not added, completed is left unchanged, and the circle
                        ' is disposed at the end.
                        If acircle1.Diameter - Settings.MaxDrillDiameter < 0.01 * Units Then
                            ' A height that differs from feathght by more than 0.001 * Units is a
                            ' blind hole. For example, with Decs = 2 and converted values 8 and
                            ' 12, the name ends in _8.00_12.00; a matching height ends in
                            ' _8.00_Thru. The diameter is formatted without digit grouping.
                            If Math.Abs(feathght - Math.Abs(htNew)) > 0.001 * Units Then
                                outLayerName = "Hole" & Settings.CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(acircle1.Diameter), Settings.Decs, , , TriState.False) &
                                                                         "_" & FormatNumber(SupportFunctions.ConvertToMeasure(htNew), Settings.Decs)
                            Else
                                outLayerName = "Hole" & Settings.CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(acircle1.Diameter), Settings.Decs, , , TriState.False) & "_Thru"
                            End If
                            ' A negative thickness extrudes the circle downward from its plane by
                            ' the hole height.
                            acircle1.Thickness = -htNew
                            acircle1.TransformBy(mat)
                            _acad.AddEntity(acircle1, outLayerName, False)
                            ' Dropping the reference hands the circle to the drawing, so the
                            ' Dispose at the end of the method skips it.
                            acircle1 = Nothing
                            Features = _acad.Features 'aggiorno la collezione remota al client
                            completed = True
                        End If
                    End Using
                End If
            End If
            ' Disposes a circle that was built but never added, for example when the match failed
            ' or the diameter was too large.
            If Not IsNothing(acircle1) Then acircle1.Dispose()
        End Using
    End Sub
End Class
