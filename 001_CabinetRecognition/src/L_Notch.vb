' Detects an L-shaped notch on the top face of a solid and adds its cutout outline, extended and
' given the solid's depth as thickness, to the drawing. CreateHMILNotch needs an 11-face brep and
' scans for the first planar, single-loop face lying at the top Z whose outer loop has nine edges.
' That loop must have six straight edges and three arcs of the notch radius, with a total length
' near one of two spacings. The matching face's edges then become a profile on a top-Z plane,
' which is extended, thickened, transformed by the context matrix and handed to the AutoCAD
' context.
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

<AlgorithmCode("HMI")>
Public Class L_Notch
    Implements IFeatureAlgorithm

    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Unit scale taken from the context; all notch dimensions and tolerances below are base
    ''' figures multiplied by it.
    ''' </summary>
    Private ReadOnly Units As Double

    Public Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "L Notch"
        End Get
    End Property

    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        ' ctx.Completed is passed to a ByRef parameter, so the value set inside is copied back
        ' into the context when the call returns.
        CreateHMILNotch(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt,
                            ctx.SolExtents, ctx.Mat, ctx.Completed)

    End Sub

    Public Function CanExecute(ctx As FeatureContext) As Boolean _
        Implements IFeatureAlgorithm.CanExecute

        ' The gate matches the glove box check: nothing has completed the solid, no cut-plane
        ' layer is named, and TopZ and BotZ equal the solid's Z extremes within 0.001 units.
        Return Not ctx.Completed AndAlso ctx.CutPlaneLayerName = "" AndAlso
               Math.Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units AndAlso
               Math.Abs(ctx.BotZ - ctx.MinPt.Z) < 0.001 * Units

    End Function

    Private Sub CreateHMILNotch(ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d,
                            ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByRef completed As Boolean)
        Dim cutoutProfile As Polyline
        Dim cutoutEntity As Entity = Nothing
        Dim plnPlane As Plane = Nothing
        Dim ptCenter As Point3d
        Dim vDirection As Vector3d
        Dim clsCurves As Collection

        Dim bp(3) As Point3d
        ' Base figures scaled by Units: the notch arc radius and the two loop perimeters that
        ' identify a notch.
        Dim hmiNotch As Double = 0.13 * Units
        Dim hmiHoleSpacing2 As Double = 5.8 * Units
        Dim hmiHoleSpacing3 As Double = 6.2 * Units
        Dim eb As Brep
        Dim fc As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim lp As BoundaryLoop
        Dim NotchFaceFound As Boolean
        Dim TopFaceID As Integer
        Dim ed As Edge

        Dim faceCount As Integer
        Dim visited As Boolean
        Dim j As Integer
        Dim nrurbsurf As NurbSurface
        Dim SquareAmt As Integer
        Dim ConcaveArcs As Integer
        ' The tolerance is 10^-(Decs-1), for example 0.001 when Settings.Decs is 4, and it stays 1
        ' when Decs is 1 or less. It is used for the radius match and the top-Z test.
        Dim multiplyFactor As Double = 1.0
        For j = 1 To Settings.Decs - 1
            multiplyFactor *= 0.1
        Next
        eb = New Brep(CType(solt, Autodesk.AutoCAD.DatabaseServices.Entity))
        Using eb
            NotchFaceFound = False
            ' Only an 11-face brep is searched; otherwise NotchFaceFound stays False and nothing
            ' is added.
            If eb.Faces.Count = 11 Then
                faceCount = 0
                visited = False
                For Each fc In eb.Faces
                    Using fc
                        If fc.Loops.Count = 1 Then
                            nrurbsurf = fc.GetSurfaceAsNurb
                            Using nrurbsurf
                                If nrurbsurf.DegreeInU = 1 And nrurbsurf.DegreeInV = 1 Then ' This surface must be a plane
                                    lp = fc.Loops(0)

                                    Using lp
                                        If lp.LoopType = LoopType.LoopExterior Then
                                            GetMinMaxOfLoop(lp, bp(0), bp(2))
                                            ' Both ends of the loop's Z range must lie at topZ, so
                                            ' only a face in the top plane is considered.
                                            If Math.Abs(bp(0).Z - topZ) < multiplyFactor And Math.Abs(bp(2).Z - topZ) < multiplyFactor Then

                                                Dim dblTotalLength As Double = 0.0
                                                ' dblTotalLength sums the loop's perimeter: lines
                                                ' add the distance between their vertices, and
                                                ' matching arcs add their arc length.
                                                If lp.Edges.Count = 9 Then
                                                    SquareAmt = 0
                                                    ConcaveArcs = 0
                                                    For Each ed In lp.Edges
                                                        Using ed
                                                            Using nc As NurbCurve3d = ed.GetCurveAsNurb
                                                                ' The NURB degree sorts the edges: degree 1 is a
                                                                ' straight line, and degree 2 is checked as a
                                                                ' circular arc. Arcs of another radius and edges of
                                                                ' any other degree add nothing and are not counted.
                                                                Select Case nc.Degree
                                                                    Case 1
                                                                        dblTotalLength = dblTotalLength + ed.Vertex1.Point.DistanceTo(ed.Vertex2.Point)
                                                                        SquareAmt += 1
                                                                    Case 2
                                                                        Dim simpleArc = CType(ed.Curve, ExternalCurve3d)
                                                                        Using simpleArc
                                                                            If simpleArc.IsCircularArc Then
                                                                                Dim lpeArc As CircularArc3d = CType(simpleArc.NativeCurve, CircularArc3d)
                                                                                Using lpeArc
                                                                                    ' All should be HMI if they are concave arcs of a notch being detected
                                                                                    If Math.Abs(lpeArc.Radius - hmiNotch) < multiplyFactor Then
                                                                                        dblTotalLength = dblTotalLength + lpeArc.GetLength(lpeArc.GetParameterOf(lpeArc.StartPoint), lpeArc.GetParameterOf(lpeArc.EndPoint), 0.0001 * Units)
                                                                                        ConcaveArcs += 1
                                                                                    End If
                                                                                End Using
                                                                            End If
                                                                        End Using
                                                                End Select
                                                            End Using
                                                        End Using
                                                    Next

                                                    ' The loop passes with exactly six lines, three
                                                    ' notch-radius arcs and a perimeter within 0.1 units
                                                    ' of 5.8 or 6.2. For example, lines summing to 5.19
                                                    ' plus three quarter arcs of radius 0.13 (about
                                                    ' 0.204 each) give about 5.80, a match.
                                                    If SquareAmt = 6 And ConcaveArcs = 3 And (Math.Abs(dblTotalLength - hmiHoleSpacing2) < 0.1 * Units _
                                                        Or Math.Abs(dblTotalLength - hmiHoleSpacing3) < 0.1 * Units) Then
                                                        NotchFaceFound = True
                                                        TopFaceID = faceCount
                                                        ' visited is set on both branches, so the first
                                                        ' nine-edge loop at the top Z ends the search
                                                        ' whether or not it matched.
                                                        visited = True
                                                    Else
                                                        visited = True '  This closed edge is part of another loop
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End Using
                                End If
                            End Using
                        End If  ' fc.loopcount = 1     
                    End Using
                    If visited Then Exit For
                    ' faceCount grows for every face, so TopFaceID indexes eb.Faces directly.
                    faceCount += 1
                Next
            End If
            If NotchFaceFound Then
                ' The same brep is still open, so the saved index refers to the face that was
                ' tested.
                fc = eb.Faces(TopFaceID)
                Using fc
                    lp = fc.Loops(0)
                    ' Full solid depth, used later as the profile's thickness and in its name.
                    Dim dcHalvesZ As Double = Math.Abs(topZ - botZ)
                    ptCenter = New Point3d(ptCenter.X, ptCenter.Y, topZ)
                    vDirection = New Vector3d(0, 0, 1)
                    ' The plane passes through the top Z with a +Z normal; ptCenter's X and Y are
                    ' still zero.
                    plnPlane = New Plane(ptCenter, vDirection)
                    clsCurves = New Collection
                    Try
                        ' Clones of the non-degenerate edge curves are gathered. A brep failure
                        ' disposes what was made so far and returns with completed still False.
                        For Each ed In lp.Edges
                            Using ed
                                Using nc As Curve3d = ed.Curve
                                    If Not IsNothing(nc) Then
                                        If Not nc.IsDegenerate(nc) Then
                                            clsCurves.Add(nc.Clone)
                                        End If
                                    End If
                                End Using
                            End Using
                        Next
                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        plnPlane.Dispose()
                        For Each c As Curve3d In clsCurves
                            c.Dispose()
                        Next
                        Return
                    End Try

                    cutoutEntity = ConvertLoopToEntity(clsCurves, plnPlane, False)
                    ' The plane and the curve clones are released once the entity is built.
                    plnPlane.Dispose()
                    For Each c As Curve3d In clsCurves
                        c.Dispose()
                    Next
                    cutoutProfile = CType(cutoutEntity, Polyline)
                    ' ExtendCutOutUsingProfile is given the profile and two 0.1 values, and its
                    ' result must again be a Polyline for the cast to succeed.
                    cutoutProfile = CType(ExtendCutOutUsingProfile(cutoutProfile, 0.1, 0.1, False, Nothing), Polyline)
                    ' A negative thickness extrudes the outline opposite its normal through the
                    ' full depth of the solid, and this is applied before the matrix.
                    cutoutProfile.Thickness = -dcHalvesZ
                    ' Need to have Face Matrix in order to rotate the cuttout plane profile
                    cutoutProfile.TransformBy(mat)

                    ' The name suffix is the depth passed through ConvertToMeasure and formatted
                    ' to Settings.Decs decimals.
                    _acad.AddEntity(cutoutProfile, "HMILNotch_" &
                                    FormatNumber(ConvertToMeasure(dcHalvesZ), Settings.Decs), False)
                    ' completed is set only after the profile has been added, and Exit Sub then
                    ' skips the rest of the method.
                    completed = True
                    Exit Sub
                End Using
            End If
        End Using
    End Sub


End Class
