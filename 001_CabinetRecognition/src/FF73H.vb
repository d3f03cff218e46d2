' Looks for a rounded-slot top face on a flat solid and, when one matches a known size, adds a
' polyline outlining it to the drawing. CanExecute admits a part only when it is not yet
' completed, no cut-plane layer is set, and the context's top and bottom Z equal the solid's
' extents. Execute passes the context's fields to CreateFF73HFeatures. That method scans the B-rep
' for the top face, measures its straight side and its other extent, and takes the first GetRules
' entry whose length, width and thickness fit. The face loop is then turned into a polyline, given
' a downward thickness and transformed by the context matrix.
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Face = Autodesk.AutoCAD.BoundaryRepresentation.Face

<AlgorithmCode("ZALVEBEX")>
Public Class FF73H
    Implements IFeatureAlgorithm

    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Scale factor read once from the AutoCAD context. Every size and tolerance below is
    ''' multiplied by it, so rule values are stated in base units.
    ''' </summary>
    Private ReadOnly Units As Double

    Public Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "FF73H"
        End Get
    End Property

    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        ' Solc and Completed go to ByRef parameters, so setting completed inside the method is how
        ' the result reaches the caller.
        CreateFF73HFeatures(
            ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt,
            ctx.SolExtents, ctx.Mat, ctx.Completed)
    End Sub

    ''' <summary>
    ''' Both Z checks use a tolerance of 0.001*Units. With Units = 1, a TopZ of 10.0005 against
    ''' MaxPt.Z of 10 still passes, but 10.002 does not.
    ''' </summary>
    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        If ctx.Completed Then Return False
        If ctx.CutPlaneLayerName <> "" Then Return False
        If Not (Math.Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units) Then Return False
        If Not (Math.Abs(ctx.BotZ - ctx.MinPt.Z) < 0.001 * Units) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Returns without adding anything unless it finds a matching top face and a rule fits. On
    ''' success it adds one polyline and sets completed to True.
    ''' </summary>
    Private Sub CreateFF73HFeatures(ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d, minPt As Point3d, solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)

        Dim minP As New Point3d
        Dim maxP As New Point3d
        Dim idexBottomBfceFaceToBeProccessed As Integer
        Dim faceF As Face
        Dim loopL As BoundaryLoop
        Dim edge As Edge
        Dim cNurbs3o As NurbCurve3d
        Dim degree As Integer
        Dim nSrf As NurbSurface = Nothing
        Dim unit As Double = Units
        Dim roundUnit As Double
        Dim decimalCutoff As Integer
        Dim planeCutout As Integer
        Dim planeBaseProfile As Double
        Dim found As Boolean
        Dim acceptProfile As Boolean
        Dim nEdges As Integer
        Dim nArcs As Integer
        Dim thebcurve As ExternalCurve3d
        Dim polyline As Polyline
        Dim Ent As Entity = Nothing
        Dim pln As Plane = Nothing
        Dim pnt As New Point3d
        Dim vect As New Vector3d
        Dim plineThickness As Double
        Dim EdgeCollection As Collection
        Dim isBottom As Boolean = False
        Dim cutOutFaceArea As Double = 0
        Dim maxLengthBase As Double

        ' roundUnit becomes 10^-(Decs-1). With Decs = 3 the loop runs twice and gives 0.01. With
        ' Decs of 1 or less it stays 1. It is the Z and extents tolerance for the face scan.
        roundUnit = 1
        For decimalCutoff = 1 To Settings.Decs - 1
            roundUnit *= 0.1
        Next

        Dim solidThickness As Double = Math.Abs(topZ - botZ)

        Using br As New Brep(solt)
            isBottom = False
            Dim num = br.Faces.Count
            ' Only two shapes are examined. A 6-face solid is a stadium prism: top, bottom, two
            ' flat sides and two curved ends. An 8-face solid has four flat sides between its arcs
            ' instead.
            If num = 8 Or num = 6 Then
                found = False
                ' decimalCutoff is reused here as the index of the current face. It is advanced at
                ' the bottom of the loop so that it equals the position of the face where the scan
                ' stops.
                decimalCutoff = 0
                For Each faceF In br.Faces
                    Using face As Face = faceF
                        If face.Loops.Count = 1 Then
                            nSrf = face.GetSurfaceAsNurb()
                            Using surface As NurbSurface = nSrf
                                If nSrf.DegreeInU = 1 And nSrf.DegreeInV = 1 Then   'Same DOF as bottom face in ZALVEBEX Base
                                    loopL = face.Loops(0)
                                    Using loop1 As BoundaryLoop = loopL
                                        If loopL.LoopType = LoopType.LoopExterior Then
                                            Call SupportFunctions.GetMinMaxOfLoop(loopL, minP, maxP)
                                            ' The whole exterior loop must lie within roundUnit of
                                            ' topZ, which selects the flat face at the top of the
                                            ' part.
                                            If Math.Abs(minP.Z - topZ) < roundUnit And Math.Abs(maxP.Z - topZ) < roundUnit Then
                                                nEdges = loopL.Edges.Count
                                                ' The loop's edge count must match the solid's face
                                                ' count: 6 edges for 8 faces, 4 edges for 6 faces.
                                                If (num = 8 And nEdges = 6) Or (num = 6 And nEdges = 4) Then
                                                    planeCutout = 0
                                                    nArcs = 0
                                                    For Each edge In loopL.Edges
                                                        Using edge1 As Edge = edge
                                                            cNurbs3o = edge.GetCurveAsNurb
                                                            Using cNurbs3d As NurbCurve3d = cNurbs3o
                                                                degree = cNurbs3d.Degree
                                                                If degree = 1 Then ' line segment
                                                                    planeCutout += 1
                                                                    ' A straight edge counts as the profile side when
                                                                    ' both of its vertices lie on the same side of the
                                                                    ' solid's extents box (min Y, max X, max Y or min
                                                                    ' X).
                                                                    If (Math.Abs(edge.Vertex1.Point.Y - solextents.MinPoint.Y) < roundUnit And Math.Abs(edge.Vertex2.Point.Y - solextents.MinPoint.Y) < roundUnit) Or
                                                                      (Math.Abs(edge.Vertex1.Point.X - solextents.MaxPoint.X) < roundUnit And Math.Abs(edge.Vertex2.Point.X - solextents.MaxPoint.X) < roundUnit) Or
                                                                      (Math.Abs(edge.Vertex1.Point.Y - solextents.MaxPoint.Y) < roundUnit And Math.Abs(edge.Vertex2.Point.Y - solextents.MaxPoint.Y) < roundUnit) Or
                                                                      (Math.Abs(edge.Vertex1.Point.X - solextents.MinPoint.X) < roundUnit And Math.Abs(edge.Vertex2.Point.X - solextents.MinPoint.X) < roundUnit) Then
                                                                        acceptProfile = True
                                                                        ' If several straight edges lie on the box sides,
                                                                        ' the last one visited sets planeBaseProfile.
                                                                        planeBaseProfile = edge.Vertex1.Point.DistanceTo(edge.Vertex2.Point)
                                                                    End If
                                                                ElseIf degree = 2 Then    ' arc
                                                                    thebcurve = edge.Curve
                                                                    Using thebc As ExternalCurve3d = thebcurve
                                                                        ' Only degree-2 edges whose underlying curve is a
                                                                        ' true circular arc are counted. The arc itself is
                                                                        ' just disposed.
                                                                        If thebc.IsCircularArc = True Then
                                                                            Using cir As CircularArc3d = thebc.NativeCurve
                                                                                nArcs += 1
                                                                            End Using
                                                                        End If
                                                                    End Using
                                                                End If
                                                            End Using
                                                        End Using

                                                    Next
                                                    ' The first top face with a matching edge count ends
                                                    ' the scan either way. The face index is kept and
                                                    ' isBottom is set only when the line count, the two
                                                    ' arcs and the box-side edge all agree.
                                                    If num = 8 And nEdges = 6 Then
                                                        If planeCutout = 4 And nArcs = 2 And acceptProfile = True Then
                                                            found = True
                                                            idexBottomBfceFaceToBeProccessed = decimalCutoff
                                                            isBottom = True
                                                            Exit For
                                                        Else
                                                            found = True
                                                            Exit For
                                                        End If
                                                    End If
                                                    If num = 6 And nEdges = 4 Then
                                                        If planeCutout = 2 And nArcs = 2 And acceptProfile = True Then
                                                            found = True
                                                            idexBottomBfceFaceToBeProccessed = decimalCutoff
                                                            isBottom = True
                                                            Exit For
                                                        Else
                                                            found = True
                                                            Exit For
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End Using
                                End If
                            End Using
                        End If
                    End Using
                    If found Then Exit For
                    ' Runs only when the face did not stop the scan, so the index keeps pace with
                    ' the Faces enumeration.
                    decimalCutoff += 1
                Next
            End If

            If isBottom = True Then

                faceF = br.Faces(idexBottomBfceFaceToBeProccessed)
                Dim dSum1 = faceF.BoundBlock.Direction1
                ' BoundBlock gives the face's bounding box as two direction vectors. Whichever one
                ' does not match the profile side length (within 0.01*Units) is taken as the other
                ' extent. For example, directions of 6.241 and 5.692 with a profile of 6.241 give
                ' maxLengthBase = 5.692.
                If Math.Abs(dSum1.Length - planeBaseProfile) < 0.01 * Units Then
                    dSum1 = faceF.BoundBlock.Direction2
                    maxLengthBase = dSum1.Length
                Else
                    dSum1 = faceF.BoundBlock.Direction1
                    maxLengthBase = dSum1.Length
                End If
                ' The face is disposed here and fetched again by index below, only if a rule
                ' matches.
                faceF.Dispose()

                Dim rules = GetRules()
                Dim featureName As String = ""
                For Each rule In rules
                    ' Casegoods-only rules are skipped unless the ZALVEBEX_Casegoods setting is
                    ' on.
                    If rule.RequiresZALVEBEXCasegoods AndAlso Not Settings.ZALVEBEX_Casegoods Then
                        Continue For
                    End If

                    ' Rules are tried in list order and the first one that fits wins. Length is
                    ' compared with the straight side and width with the other extent, both within
                    ' 0.01*Units. With Units = 1, 6.241 by 5.692 at thickness 0.3 gives WOYA302,
                    ' while thickness 1.1 gives ZR1B804 only when the casegoods setting is on.
                    If HelperFunctions.IsWithin(planeBaseProfile, rule.Length, 0.01 * Units) AndAlso
                       HelperFunctions.IsWithin(maxLengthBase, rule.Width, 0.01 * Units) Then

                        ' Thickness is compared with the rule's range using a tolerance of
                        ' 0.001*Units.
                        If HelperFunctions.IsThicknessBetween(solidThickness, rule.ThicknessMin.Value, rule.ThicknessMax.Value, 0.001 * Units) Then
                            featureName = rule.Name
                            Exit For
                        End If
                    End If
                Next


                If featureName <> "" Then
                    faceF = br.Faces(idexBottomBfceFaceToBeProccessed)

                    Using face As Face = faceF
                        loopL = face.Loops(0)

                        Dim ZtopMaxZ As Double
                        ZtopMaxZ = Math.Abs(topZ - botZ)

                        ' pnt starts as the origin, so the sketch plane passes through (0, 0,
                        ' topZ) with normal +Z, matching the top face.
                        pnt = New Point3d(pnt.X, pnt.Y, topZ)
                        vect = New Vector3d(0.0, 0.0, 1.0)
                        Dim pln2 As New Plane(pnt, vect)


                        ' Each non-degenerate edge curve is cloned into the collection. The edges
                        ' and their original curves are disposed by the Using blocks, and the
                        ' clones are disposed after conversion.
                        EdgeCollection = New Collection
                        ' A B-rep error abandons the cutout; the plane and the edges gathered
                        ' before it are disposed and nothing is converted.
                        Try
                            For Each edge In loopL.Edges
                                Using edge
                                    Using crv As Curve3d = edge.Curve
                                        If Not IsNothing(crv) Then
                                            If (Not crv.IsDegenerate(crv)) Then
                                                EdgeCollection.Add(crv.Clone)
                                            End If
                                        End If
                                    End Using
                                End Using
                            Next
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            pln2.Dispose()
                            For Each Cur As Curve3d In EdgeCollection
                                Cur.Dispose()
                            Next
                            Return
                        End Try

                        ' The loop curves, projected on the top plane, become an entity that is
                        ' treated as a Polyline on the next lines.
                        Ent = SupportFunctions.ConvertLoopToEntity(EdgeCollection, pln2, False)
                        pln2.Dispose()
                        For Each Cur As Curve3d In EdgeCollection
                            Cur.Dispose()
                        Next
                        polyline = Ent
                        polyline = SupportFunctions.ExtendCutOutUsingProfile(polyline, 0.1, 0.1, False, Nothing)
                        ' Thickness extrudes along the polyline's normal. A negative value of the
                        ' part thickness makes it run from the top face down to the bottom.
                        polyline.Thickness = -ZtopMaxZ
                        ' Coordinates so far are in the frame of the context matrix, and mat
                        ' places the polyline in drawing space.
                        polyline.TransformBy(mat)
                        ' The name joins the feature and the thickness formatted to Decs decimals.
                        ' For example, WOYA302 with a converted thickness of 0.5 and Decs = 3
                        ' gives ZALVEBEX_FF73H_WOYA302_0.500.
                        _acad.AddEntity(polyline, "ZALVEBEX_FF73H_" & featureName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(ZtopMaxZ), Settings.Decs), False)
                        completed = True
                    End Using
                End If
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Builds the rule table on every call, with sizes scaled by Units through FeatureRule. Order
    ''' matters because the first fitting rule is chosen. CS0804T0 and CS0804S0 share length and
    ''' thickness and differ only in width.
    ''' </summary>
    Private Function GetRules() As List(Of FeatureRule)
        Dim rules As New List(Of FeatureRule)()

        Dim VL30 As Double = 6.241
        Dim VL34 As Double = 4.5
        Dim VL35 As Double = 4.25

        Dim decimalCutoff As Integer
        Dim roundUnit As Double = 1
        For decimalCutoff = 1 To Settings.Decs - 1
            roundUnit *= 0.1
        Next

        rules.Add(New FeatureRule("CS0804M0", VL30, 4.872, 0.7, 0.8, Units))
        rules.Add(New FeatureRule("WOYA302", VL30, 5.692, 0.0, 0.5, Units))
        ' The trailing True marks rules that apply only when the ZALVEBEX_Casegoods setting is on.
        rules.Add(New FeatureRule("ZR1B804", VL30, 5.692, 1.0, 1.21, Units, True))
        rules.Add(New FeatureRule("CS0804T0", VL34, 4.622, 0.7, 0.8, Units))
        rules.Add(New FeatureRule("CS0804S0", VL34, 0.125, 0.7, 0.8, Units))
        rules.Add(New FeatureRule("ZR1GX9F", VL35, 2.35, 1.0, 1.21, Units, True))

        Return rules
    End Function


    ''' <summary>
    ''' Holds one size rule: the face's straight-side length, its other extent, and a thickness
    ''' range, all stored already multiplied by Units.
    ''' </summary>
    Public Class FeatureRule
        Public Property Name As String
        Public Property Length As Double
        Public Property Width As Double
        Public Property ThicknessMin As Double?
        Public Property ThicknessMax As Double?
        Public Property RequiresZALVEBEXCasegoods As Boolean

        Public Sub New(name As String, length As Double, width As Double, thicknessMin As Double?, thicknessMax As Double?, Units As Double, Optional requiresZALVEBEXCasegoods As Boolean = False)
            Me.Name = name
            Me.Length = length * Units
            Me.Width = width * Units
            ' The range bounds are nullable. Multiplying Nothing by Units leaves Nothing, while
            ' every rule built in GetRules supplies both bounds.
            Me.ThicknessMin = thicknessMin * Units
            Me.ThicknessMax = thicknessMax * Units
            Me.RequiresZALVEBEXCasegoods = requiresZALVEBEXCasegoods
        End Sub
    End Class


End Class
