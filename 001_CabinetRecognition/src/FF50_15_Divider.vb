' Recognises a solid whose top face has four straight edges and two circular arcs, with at least
' one straight edge on the solid's XY bounding box and about 2.5 units long, and turns that top
' outline into a downward-thickened polyline added through the AutoCAD context. CanExecute screens
' the feature context first, then Execute forwards its fields to CreateHMIFF50_15_Divider. That
' method reads the solid as a Brep, finds the top face, rebuilds its edges as an entity and sets
' completed. Tolerances come from Settings.Decs and from the Units value copied at construction.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.DatabaseServices.TransactionManager
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports System.Math
Imports Autodesk.AutoCAD.Internal

<AlgorithmCode("ZALVEBEX")>
Public Class FF50_15_Divider
    Implements IFeatureAlgorithm


    ''' <summary>
    ''' The context supplies Units at construction, receives the finished entity and provides the
    ''' Features passed to toe-kick trimming.
    ''' </summary>
    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Units scales each absolute size and tolerance in this class, e.g. the 0.001-unit height
    ''' checks and the 2.5-unit edge length.
    ''' </summary>
    Private ReadOnly Units As Double

    Public Sub New(acad As AutoCADContext)

        _acad = acad
        Units = acad.Units

    End Sub

    Public ReadOnly Property Name As String _
    Implements IFeatureAlgorithm.Name
        Get
            Return "FF50_15_Divider"
        End Get
    End Property

    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        ' Because ctx.Completed is a property passed ByRef, Visual Basic copies the value the
        ' method assigns back into the context after the call, so a later CanExecute sees the
        ' feature as done.
        CreateHMIFF50_15_Divider(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.SolExtents, ctx.Mat, ctx.Completed)
    End Sub

    Public Function CanExecute(ctx As FeatureContext) As Boolean _
    Implements IFeatureAlgorithm.CanExecute

        ' The nested checks accept only an unfinished feature with no cut-plane layer whose top
        ' and bottom Z match the solid's max and min Z within 0.001 units, e.g. with Units 1, topZ
        ' 0.75 against MaxPt.Z 0.7505 passes.
        If ctx.Completed = False Then ' If neighbour is not completed, process
            If (ctx.CutPlaneLayerName = "") Then ' If cutting plane layername is EMPTY
                If Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units Then ' Maximum height condition
                    If Abs(ctx.BotZ - ctx.MinPt.Z) < 0.001 * Units Then ' Minimum height condition
                        Return True
                    End If
                End If
            End If
        End If
        Return False

    End Function
    Private Sub CreateHMIFF50_15_Divider(ByRef solt As Solid3d,
                                            topZ As Double,
                                            botZ As Double,
                                            maxPt As Point3d,
                                            minPt As Point3d,
                                            solextents As Extents3d,
                                            mat As Matrix3d, ByRef completed As Boolean)

        Dim brp As Brep
        Dim fc As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim lp As BoundaryLoop
        Dim ed As Edge
        Dim nc As NurbCurve3d
        Dim ed_degree As Integer
        Dim i As Integer
        Dim nurbs As NurbSurface = Nothing
        Dim xpe As ExternalCurve3d
        Dim ply As Polyline
        Dim ame As Entity = Nothing
        Dim x1 As Double
        Dim minp As Point3d
        Dim vrt As Point3d
        Dim pnt As Point3d
        Dim ln As Double
        Dim lnorm As Vector3d
        Dim lnpl As Plane = Nothing
        Dim linv As Collection
        Dim reqD As Double
        Dim vo As Boolean
        Dim mrt As Integer
        Dim mrt2 As Integer
        Dim c1 As Boolean
        Dim fndFacNum As Integer
        Dim foundPoly As Boolean
        Dim max As Double
        ' completed starts False so each early exit, including the Brep exception path, reports
        ' the feature as not handled.
        completed = False

        max = 2.5 * Units
        foundPoly = False
        x1 = 1

        ' x1 becomes 10^-(Decs-1): with Decs 3 the loop runs twice and gives 0.01, with Decs 1 it
        ' stays 1; it is used unscaled as the coordinate tolerance.
        For i = 1 To Settings.Decs - 1
            x1 = x1 * 0.1
        Next

        brp = New Brep(solt)
        Using brp

            c1 = False
            ' Only a solid with exactly eight faces is examined; otherwise c1 stays False and
            ' nothing is drawn.
            If brp.Faces.Count = 8 Then
                vo = False
                ' i tracks the position of the current face so the matching face can be fetched
                ' again by index after the loop.
                i = 0
                For Each fc In brp.Faces
                    Using fc
                        If fc.Loops.Count = 1 Then
                            nurbs = fc.GetSurfaceAsNurb()

                            Using nurbs
                                ' Requiring degree 1 in both U and V skips curved faces.
                                If nurbs.DegreeInU = 1 And nurbs.DegreeInV = 1 Then
                                    lp = fc.Loops(0)

                                    Using lp
                                        If lp.LoopType = LoopType.LoopExterior Then
                                            ' minp and vrt receive the loop's lowest and highest
                                            ' points; both Z values within x1 of topZ means the
                                            ' face lies flat at the top height.
                                            Call SupportFunctions.GetMinMaxOfLoop(lp, minp, vrt)

                                            'Check if all height faces
                                            If Abs(minp.Z - topZ) < x1 And Abs(vrt.Z - topZ) < x1 Then
                                                If lp.Edges.Count = 6 Then ' Linear
                                                    ' mrt counts straight edges and mrt2 circular-arc
                                                    ' edges of this six-edge loop.
                                                    mrt = 0
                                                    mrt2 = 0
                                                    For Each ed In lp.Edges
                                                        Using ed
                                                            nc = ed.GetCurveAsNurb()
                                                            Using nc
                                                                ed_degree = nc.Degree
                                                                If ed_degree = 1 Then
                                                                    mrt = mrt + 1
                                                                    ' And binds tighter than Or, so each pair tests both
                                                                    ' vertices against one side: the edge matches when
                                                                    ' it lies along the minimum Y, maximum X, maximum Y
                                                                    ' or minimum X side of the solid's extents within
                                                                    ' x1.
                                                                    If Abs(ed.Vertex1.Point.Y - solextents.MinPoint.Y) < x1 And Abs(ed.Vertex2.Point.Y - solextents.MinPoint.Y) < x1 Or
                                                                   Abs(ed.Vertex1.Point.X - solextents.MaxPoint.X) < x1 And Abs(ed.Vertex2.Point.X - solextents.MaxPoint.X) < x1 Or
                                                                   Abs(ed.Vertex1.Point.Y - solextents.MaxPoint.Y) < x1 And Abs(ed.Vertex2.Point.Y - solextents.MaxPoint.Y) < x1 Or
                                                                   Abs(ed.Vertex1.Point.X - solextents.MinPoint.X) < x1 And Abs(ed.Vertex2.Point.X - solextents.MinPoint.X) < x1 Then
                                                                        foundPoly = True

                                                                        ' reqD keeps the length of the last matching
                                                                        ' boundary edge; it is later compared with max.
                                                                        reqD = ed.Vertex1.Point.DistanceTo(ed.Vertex2.Point)
                                                                    End If
                                                                ElseIf ed_degree = 2 Then
                                                                    xpe = ed.Curve

                                                                    Using xpe
                                                                        ' Arcs are counted whatever their radius.
                                                                        If xpe.IsCircularArc Then
                                                                            Dim ar As CircularArc3d = xpe.NativeCurve

                                                                            Using ar
                                                                                mrt2 += 1
                                                                            End Using
                                                                        End If
                                                                    End Using
                                                                End If
                                                            End Using
                                                        End Using
                                                    Next
                                                    ' A match needs four straight edges, two arcs and at
                                                    ' least one straight edge on the bounding box; the
                                                    ' face position is saved in fndFacNum.
                                                    If mrt = 4 And mrt2 = 2 And foundPoly = True Then
                                                        c1 = True
                                                        fndFacNum = i
                                                        vo = True
                                                        Exit For
                                                    End If
                                                    ' The first top-height face with six edges ends the
                                                    ' scan whether or not it matched, leaving c1 False
                                                    ' on a mismatch.
                                                    vo = True
                                                    Exit For
                                                End If
                                            End If

                                        End If
                                    End Using
                                End If
                            End Using

                        End If
                    End Using


                    ' vo carries the inner Exit For out of the nested Using blocks so the face
                    ' loop also stops.
                    If vo Then
                        Exit For
                    End If
                    i = i + 1
                Next

            End If
            If c1 Then
                ' With Units 1 and Decs 3, reqD must lie within 0.01 of 2.5, so 2.505 passes and
                ' 2.52 does not.
                If Abs(reqD - max) <= (x1 * Units) Then
                    fc = brp.Faces(fndFacNum)

                    Using fc
                        lp = fc.Loops(0)
                        ' Depth from the difference of the Z values, e.g. topZ=0.75 and botZ=0 give 0.75.
                        ln = Abs(topZ - botZ)

                        ' pnt has not been assigned, so the plane passes through (0, 0, topZ);
                        ' with the +Z normal it is the horizontal plane at the top height.
                        pnt = New Point3d(pnt.X, pnt.Y, topZ)
                        lnorm = New Vector3d(0.0, 0.0, 1.0)
                        lnpl = New Plane(pnt, lnorm)
                        ' linv collects cloned edge curves so they outlive the disposal of each
                        ' Edge and its Curve3d.
                        linv = New Collection

                        'make up polyline
                        Try
                            For Each ed In lp.Edges
                                Using ed
                                    Using crv As Curve3d = ed.Curve
                                        If Not IsNothing(crv) Then
                                            If (Not crv.IsDegenerate(crv)) Then
                                                ' Curves that IsDegenerate reports as degenerate are
                                                ' left out of the outline.
                                                linv.Add(crv.Clone())
                                            End If
                                        End If
                                    End Using
                                End Using
                            Next
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            ' On a Brep exception the plane and any clones made so far are
                            ' disposed and the method returns with completed still False.
                            lnpl.Dispose()
                            For Each cx As Curve3d In linv
                                cx.Dispose()
                            Next
                            Return
                        End Try
                        'Convert loop to entity
                        ame = SupportFunctions.ConvertLoopToEntity(linv, lnpl, False)
                        ' The plane and the clones are only inputs to ConvertLoopToEntity, so they
                        ' are disposed once the entity exists.
                        lnpl.Dispose()
                        For Each cx As Curve3d In linv
                            cx.Dispose()
                        Next


                        ' This implicit conversion needs ConvertLoopToEntity to return a Polyline;
                        ' any other entity type raises an InvalidCastException at run time.
                        ply = ame
                        Dim cutout_a As Double = 0.1
                        Dim cutout_b As Double = 0.1
                        ply = SupportFunctions.ExtendCutOutUsingProfile(ply, cutout_a, cutout_b, False, Nothing)
                        With ply
                            ' Negative thickness extrudes the outline downward from topZ by the
                            ' feature depth; setting it before TransformBy lets mat move the
                            ' profile and its extrusion together.
                            .Thickness = -ln
                            .TransformBy(mat)
                        End With

                        ' The name passed to AddEntity carries the converted depth formatted to
                        ' Settings.Decs decimals, e.g. a converted depth of 0.75 with Decs 3 gives
                        ' HMIFF50-15-Divider_0.750.
                        _acad.AddEntity(ply, "HMIFF50-15-Divider_" & FormatNumber(SupportFunctions.ConvertToMeasure(ln), Settings.Decs), False)
                        completed = True
                        ' Toe kicks are trimmed only when reqD is not strictly inside 0.75 to 3.5
                        ' units by more than 0.001 units, i.e. it lies at or within 0.001 units of
                        ' either bound or outside that range.
                        If Not (Abs(reqD - (0.75 * Units)) > (0.001 * Units) And Abs(reqD - (3.5 * Units)) > (0.001 * Units) And
                                reqD >= (0.75 * Units) And reqD <= (3.5 * Units)) Then
                            SupportFunctions.TrimToeKicksWithOutside(_acad.Features, mat, True, False)
                        End If
                    End Using
                End If
            End If

        End Using

    End Sub

End Class
