' Recognises a solid whose top face has four straight edges and four or twelve arcs of radius
' 0.125 units, on a solid about 4 by 4 units or more in plan, and draws that outline as a
' downward-thickened polyline through the AutoCAD context. CanExecute gates on completion, an
' empty cut-plane layer name, a top at the solid's maximum Z, a depth window and the
' Settings.ZALVEBEX_Casegoods switch. Execute forwards the context to IsFeatureTabbingFeature,
' which checks plan size, depth and contact with the outside shape, then scans a ten- or
' eighteen-face Brep for the top face, rebuilds its edges as an entity and sets completed.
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
Public Class Feature_Tabbing
    Implements IFeatureAlgorithm


    ''' <summary>
    ''' The context supplies Units at construction and receives the finished cutout entity.
    ''' </summary>
    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Units scales the tab radius, width, depth and the 0.001-unit tolerances, but not the
    ''' constants 1 and 0.6 in CanExecute.
    ''' </summary>
    Private ReadOnly Units As Double

    Public Sub New(acad As AutoCADContext)

        _acad = acad
        Units = acad.Units

    End Sub

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Feature Tabbing"
        End Get
    End Property

    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        ' Because ctx.Completed is a property passed ByRef, Visual Basic writes the assigned value
        ' back into the context after the call.
        IsFeatureTabbingFeature(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.SolExtents, ctx.Mat, ctx.Completed)
    End Sub

    Public Function CanExecute(ctx As FeatureContext) As Boolean _
    Implements IFeatureAlgorithm.CanExecute

        If ctx.Completed = False Then ' If neighbour is not completed, process
            If ctx.CutPlaneLayerName = "" Then
                ' With Units 1 and depth topZ minus minZ, the two depth checks admit depths
                ' strictly between 0.601 and 0.999: 0.75 passes, 0.5 fails the later check and 1.0
                ' fails this one.
                If 1 - Abs(ctx.TopZ - ctx.MinPt.Z) > 0.001 * Units Then
                    If Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units Then
                        If Abs(ctx.TopZ - ctx.MinPt.Z) - 0.6 > 0.001 * Units Then
                            ' Even when the geometry fits, the result is
                            ' Settings.ZALVEBEX_Casegoods, so that setting can switch this
                            ' algorithm off.
                            Return Settings.ZALVEBEX_Casegoods
                        End If
                    End If
                End If
            End If
        End If
        Return False

    End Function


    Private Sub IsFeatureTabbingFeature(ByRef solt As Solid3d,
                                        topZ As Double,
                                        botZ As Double,
                                        maxPt As Point3d,
                                        minPt As Point3d,
                                        solextents As Extents3d,
                                        mat As Matrix3d, ByRef completed As Boolean)
        Dim defTab As Double = 0.125 * Units 'Define Tab Radius
        Dim defTabWidth As Double = 4 * Units 'Define Tab width
        Dim defTabDepth As Double = 4 * Units 'Define Tab depth
        Dim nurbs As NurbSurface = Nothing
        Dim brp As Brep
        Dim fc As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim lp As BoundaryLoop
        Dim ed As Edge
        Dim epnt As Point3d
        Dim ed_degree As Integer
        Dim nc As NurbCurve3d
        Dim x2 As Extents3d
        Dim i As Integer
        ' x1 becomes 10^-(Decs-1), e.g. 0.01 for Decs 3; it is the unscaled coordinate tolerance
        ' used below.
        Dim x1 As Double = 1
        For i = 1 To Settings.Decs - 1
            x1 = x1 * 0.1
        Next
        Dim minp As Point3d
        Dim ln As Double
        Dim ht As Double
        Dim lnpl As Plane = Nothing
        Dim linv As Collection
        Dim vrt As Point3d
        Dim strLNm As String = ""
        Dim xpe As ExternalCurve3d
        Dim vc As Vector3d
        Dim ame As Entity = Nothing
        Dim mrt As Integer
        Dim c1 As Boolean
        Dim c3 As Boolean = False
        Dim fndFacNum As Integer
        Dim prev As Boolean
        ' completed starts False so each early return leaves the feature unhandled.
        completed = False
        ''''

        x2 = solt.GeometricExtents 'Get solid extents
        ' ln and ht hold the plan size here; ln is reused later for the feature depth.
        ln = Abs(x2.MaxPoint.X - x2.MinPoint.X) 'Get X length
        ht = Abs(x2.MaxPoint.Y - x2.MinPoint.Y) 'Get Y length
        ' Both branches set c3 only when ht exceeds defTabDepth minus x1 and ln exceeds
        ' defTabWidth minus x1, e.g. with Units 1 and x1 0.01 a 3.995 by 5 solid passes while 3.98
        ' by 5 does not.
        If ht > defTabDepth - x1 Then
            If ln > defTabWidth - x1 Then
                c3 = True ' solid length flag
            End If
        Else
            If ln > defTabWidth - x1 Then
                If ht > defTabDepth - x1 Then
                    c3 = True ' solid length flag
                End If
            End If
        End If
        ''''

        If Abs(Abs(topZ - botZ)) - Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z) < 0.001 * Units Then
        Else
            ' c3 is cleared when the requested depth exceeds the solid's own Z height by 0.001
            ' units or more, e.g. depth 0.75 on a solid 0.7 tall.
            c3 = False
        End If
        '''''
        If SupportFunctions.IsFeatureTouchingOutsideShape(solt) Then 'Check if feature is touching outside solid
            ' A solid that touches the outside shape is never turned into a tab cutout.
            c3 = False
        End If
        ''''''
        If c3 Then
            brp = New Brep(solt) 'Convert sold to brep
            Using brp
                prev = False
                ' Only solids with ten or eighteen faces are scanned; any other count leaves prev
                ' False.
                If brp.Faces.Count = 10 Or brp.Faces.Count = 18 Then
                    c1 = False
                    ' i counts faces so the matching face can be fetched again by index after the
                    ' loop.
                    i = 0
                    For Each fc In brp.Faces
                        Using fc
                            If fc.Loops.Count = 1 Then
                                nurbs = fc.GetSurfaceAsNurb() 'Convert surface parts to nurb
                                Using nurbs
                                    If nurbs.DegreeInU = 1 And nurbs.DegreeInV = 1 Then 'Check if the nurb surface is linear in U and V
                                        lp = fc.Loops(0) 'Get face loop

                                        Using lp
                                            If lp.LoopType = LoopType.LoopExterior Then 'Check if loop is outer of face
                                                Call SupportFunctions.GetMinMaxOfLoop(lp, minp, vrt) 'Get min/max points of loop
                                                If Abs(minp.Z - topZ) < x1 And Abs(vrt.Z - topZ) < x1 Then 'Check top-height of faces
                                                    ' And binds tighter than Or: a ten-face solid needs
                                                    ' an eight-edge top loop and an eighteen-face solid
                                                    ' a sixteen-edge one.
                                                    If brp.Faces.Count = 10 And lp.Edges.Count = 8 Or brp.Faces.Count = 18 And lp.Edges.Count = 16 Then
                                                        ' mrt counts straight edges; fndFacNum first counts
                                                        ' arcs of the tab radius and is overwritten with the
                                                        ' face index on a match.
                                                        mrt = 0
                                                        fndFacNum = 0
                                                        For Each ed In lp.Edges
                                                            Using ed
                                                                nc = ed.GetCurveAsNurb()
                                                                Using nc
                                                                    ed_degree = nc.Degree
                                                                    If ed_degree = 1 Then 'Check for linear edges
                                                                        mrt += 1
                                                                    ElseIf ed_degree = 2 Then 'Check arc edges
                                                                        xpe = ed.Curve
                                                                        Using xpe
                                                                            If xpe.IsCircularArc Then 'Check if arc

                                                                                Dim ar As CircularArc3d = xpe.NativeCurve 'Check if arc has correct radius
                                                                                Using ar
                                                                                    ' fndFacNum here counts arc edges whose radius
                                                                                    ' is within x1 of defTab; arcs of other
                                                                                    ' radii are not counted.
                                                                                    If Abs(ar.Radius - defTab) < x1 Then
                                                                                        fndFacNum += 1
                                                                                    End If
                                                                                End Using
                                                                            End If
                                                                        End Using
                                                                    End If
                                                                End Using
                                                            End Using
                                                        Next
                                                        ' Four straight edges with four or twelve tab-radius
                                                        ' arcs fill the eight- or sixteen-edge loop exactly;
                                                        ' from here fndFacNum holds the face position i
                                                        ' instead of the arc count.
                                                        If mrt = 4 And fndFacNum = 4 Or mrt = 4 And fndFacNum = 12 Then
                                                            prev = True
                                                            fndFacNum = i
                                                            c1 = True
                                                            Exit For 'End of face loop
                                                        End If
                                                        ' The first top face with the expected edge count
                                                        ' ends the scan even without a match; prev then
                                                        ' stays False and nothing is drawn.
                                                        c1 = True
                                                    End If
                                                End If
                                            End If
                                        End Using
                                    End If
                                End Using
                            End If
                        End Using
                        ' c1 carries the stop out of the nested Using blocks so the face loop also
                        ' ends.
                        If c1 Then
                            Exit For
                        End If
                        i += 1
                    Next
                End If
                ' Only prev marks a real match, since c1 is also set for a rejected face.
                If prev Then
                    fc = brp.Faces(fndFacNum)
                    Using fc

                        lp = fc.Loops(0)
                        ' Depth from topZ to botZ, e.g. topZ=0.75 and botZ=0 give 0.75.
                        ln = Abs(topZ - botZ)
                        ' epnt has not been assigned, so the plane passes through (0, 0, topZ)
                        ' with a +Z normal, the horizontal plane at the top height.
                        epnt = New Point3d(epnt.X, epnt.Y, topZ)
                        vc = New Vector3d(0.0, 0.0, 1.0)
                        lnpl = New Plane(epnt, vc)

                        ' linv holds cloned edge curves so they outlive disposal of each Edge and
                        ' its Curve3d; degenerate curves are skipped.
                        linv = New Collection

                        'make up polyline
                        Try
                            For Each ed In lp.Edges
                                Using ed
                                    Using crv As Curve3d = ed.Curve
                                        If Not IsNothing(crv) Then
                                            If (Not crv.IsDegenerate(crv)) Then
                                                linv.Add(crv.Clone())
                                            End If
                                        End If
                                    End Using
                                End Using
                            Next
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            ' On a Brep exception the plane and clones made so far are disposed
                            ' and the method returns with completed still False.
                            lnpl.Dispose()
                            For Each cx As Curve3d In linv
                                cx.Dispose()
                            Next
                            Return
                        End Try
                        'Convert loop to entity
                        ame = SupportFunctions.ConvertLoopToEntity(linv, lnpl, False)
                        ' The plane and clones are only inputs to ConvertLoopToEntity, so they are
                        ' disposed once the entity exists.
                        lnpl.Dispose()
                        For Each cx As Curve3d In linv
                            cx.Dispose()
                        Next

                        ' The name carries the converted depth formatted to Settings.Decs
                        ' decimals, e.g. a converted depth of 0.75 with Decs 3 gives
                        ' ZALVEBEXFeatTabCutout_0.750.
                        strLNm = "ZALVEBEXFeatTabCutout_" & FormatNumber(SupportFunctions.ConvertToMeasure(ln), Settings.Decs)
                        ' This implicit conversion needs ConvertLoopToEntity to return a Polyline;
                        ' any other entity type raises an InvalidCastException at run time.
                        Dim plinex As Polyline = ame
                        With plinex
                            ' Negative thickness extrudes the outline downward from topZ by the
                            ' depth; setting it before TransformBy lets mat move profile and
                            ' extrusion together.
                            .Thickness = -ln
                            .TransformBy(mat)
                        End With
                        _acad.AddEntity(plinex, strLNm, False)
                        ' completed is set only after the entity has been added, and flows back
                        ' into ctx.Completed through Execute.
                        completed = True
                    End Using
                End If
            End Using
        End If
        ''''''
    End Sub
End Class
