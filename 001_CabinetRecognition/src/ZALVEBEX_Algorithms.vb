' Recognizes two fixed-size shapes on a Solid3d by inspecting its boundary representation. On a
' match, it turns one planar face's outer loop into a polyline placed on a layer named from the
' shared code. Each class gates work in CanExecute and then forwards the FeatureContext fields to
' a private routine that writes ctx.Completed back through a ByRef argument. Both routines derive
' a tolerance from Settings.Decs, compare geometry in the Brep's own coordinates, and clone loop
' edges into a Collection for SupportFunctions.ConvertLoopToEntity. Only after that do they
' transform the result by the context matrix and hand it to the shared AutoCADContext.
Imports System.Linq.Expressions
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry


''' <summary>
''' Both feature classes share the code "ZALVEBEX", and each prefixes its layer names with it so
''' the two stay grouped downstream.
''' </summary>
<AlgorithmCode("ZALVEBEX")>
Public Class Tiger_Notch
    Implements IFeatureAlgorithm
    ''' <summary>
    ''' The context is used only to add the finished entity, and Units scales every size and
    ''' tolerance constant below.
    ''' </summary>
    Private ReadOnly _acad As AutoCADContext
    Private ReadOnly Units As Double

    Public Sub New(acad As AutoCADContext)
        _acad = acad
        ' Units is cached once, so with Units = 25.4 the width constant 5.254 becomes 133.4516 and
        ' the 0.001 tolerance becomes 0.0254.
        Units = acad.Units
    End Sub

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Tiger Notch"
        End Get
    End Property

    ''' <summary>
    ''' VB passes the properties ctx.Solc and ctx.Completed ByRef through temporaries and copies
    ''' them back, so the routine's completed flag lands in ctx.Completed.
    ''' </summary>
    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        CreateTigerNotchFeature(ctx.Solc, ctx.TopZ, ctx.BotZ,
                                   ctx.MaxPt, ctx.MinPt,
                                   ctx.SolExtents, ctx.Mat, ctx.Completed)
    End Sub

    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        ' The feature runs only when no earlier algorithm completed, no cut-plane layer is set,
        ' and TopZ and BotZ sit on the solid's Z extents within 0.001*Units, so the solid spans
        ' the full top-to-bottom depth.
        If Not ctx.Completed _
                   AndAlso ctx.CutPlaneLayerName = "" _
                   AndAlso Math.Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units _
                   AndAlso Math.Abs(ctx.BotZ - ctx.MinPt.Z) < 0.001 * Units _
                Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The routine first filters by the solid's XY size and a 12-face Brep. It then looks for the
    ''' first planar, single-loop face lying at topZ with a six-edge exterior loop. That face
    ''' qualifies only if the loop has one straight edge off the solid's outer sides and five
    ''' circular arcs, and its loop then becomes the output polyline.
    ''' </summary>
    Private Sub CreateTigerNotchFeature(ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d, minPt As Point3d,
                    solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)
        Dim TopMin, TopMax As Point3d
        Dim inx As Int32
        Dim FaceIndex As Int32
        Dim FFace As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim BoundLoop As BoundaryLoop
        Dim edg1 As Autodesk.AutoCAD.BoundaryRepresentation.Edge
        Dim ncurve As NurbCurve3d
        Dim nsurf As NurbSurface = Nothing
        Dim decsmin1 As Double
        Dim LineCount, ArcCount As Int32
        Dim extcurve As ExternalCurve3d
        Dim plyline As Polyline
        Dim ent1 As Autodesk.AutoCAD.DatabaseServices.Entity = Nothing
        Dim cutPlane As Autodesk.AutoCAD.Geometry.Plane = Nothing
        Dim centerpt As New Point3d
        Dim vect As Vector3d
        Dim plylinethickness As Double
        Dim edgecoll As Collection
        Dim FeatName As String = ""
        Dim TigerNotchLine As Boolean = False
        Dim TigerNotchLayer As String = "TigerNotch"
        Dim updownval As Double = 0.1
        Dim IsTigerNotch As Boolean = False
        Dim width As Double = 5.254 * Units
        Dim height As Double = 1.796 * Units
        ' The loop yields decsmin1 = 10^-(Decs-1): Decs = 4 gives 0.001, and Decs of 1 or less
        ' leaves it at 1.
        decsmin1 = 1
        Dim i As Int32
        For i = 1 To Settings.Decs - 1
            decsmin1 = decsmin1 * 0.1
        Next
        ' The flag is reset up front, so every early exit reports no match.
        completed = False

        Dim surfleng, surfheight As Double
        Dim extents1 As Extents3d = solt.GeometricExtents
        surfleng = Math.Abs(extents1.MaxPoint.X - extents1.MinPoint.X)
        surfheight = Math.Abs(extents1.MaxPoint.Y - extents1.MinPoint.Y)
        ' Either orientation is accepted: width along Y with height along X, or width along X with
        ' height along Y.
        If Math.Abs(surfheight - width) < decsmin1 Then
            If Math.Abs(surfleng - height) < decsmin1 Then
                IsTigerNotch = True
            End If
        ElseIf Math.Abs(surfleng - width) < decsmin1 Then
            If Math.Abs(surfheight - height) < decsmin1 Then
                IsTigerNotch = True
            End If
        End If
        Dim wthick As Double = Math.Abs(topZ - botZ)
        If IsTigerNotch = True Then
            Dim brp As New Brep(solt)
            Using (brp)
                Dim Solstartbrp As Boolean = False
                ' Only a Brep with exactly 12 faces is examined, and any other count leaves
                ' completed False.
                If brp.Faces.Count = 12 Then
                    Dim MatchFace As Boolean = False
                    inx = 0
                    For Each FFace In brp.Faces
                        Using (FFace)
                            If FFace.Loops.Count = 1 Then
                                nsurf = FFace.GetSurfaceAsNurb()
                                Using (nsurf)
                                    ' A NURBS surface of degree 1 in both U and V is planar, which
                                    ' limits the search to flat faces.
                                    If nsurf.DegreeInU = 1 And nsurf.DegreeInV = 1 Then
                                        BoundLoop = FFace.Loops(0)
                                        Using (BoundLoop)
                                            If BoundLoop.LoopType = LoopType.LoopExterior Then
                                                SupportFunctions.GetMinMaxOfLoop(BoundLoop, TopMin, TopMax)
                                                ' Both the lowest and highest loop points must lie
                                                ' at topZ, so the face is the horizontal top face.
                                                If Math.Abs(TopMin.Z - topZ) < decsmin1 And Math.Abs(TopMax.Z - topZ) < decsmin1 Then
                                                    If BoundLoop.Edges.Count = 6 Then
                                                        LineCount = 0
                                                        ArcCount = 0
                                                        For Each edg1 In BoundLoop.Edges
                                                            Using (edg1)
                                                                ncurve = edg1.GetCurveAsNurb
                                                                Using (ncurve)
                                                                    Select Case ncurve.Degree
                                                                        Case 1
                                                                            LineCount += 1
                                                                            ' A straight edge whose two vertices lie on the same
                                                                            ' side of solextents (min Y, max X, max Y or min X)
                                                                            ' counts as an outer edge. Any other straight edge
                                                                            ' sets TigerNotchLine.
                                                                            If Math.Abs(edg1.Vertex1.Point.Y - solextents.MinPoint.Y) < decsmin1 And Math.Abs(edg1.Vertex2.Point.Y - solextents.MinPoint.Y) < decsmin1 _
                                                                         Or Math.Abs(edg1.Vertex1.Point.X - solextents.MaxPoint.X) < decsmin1 And Math.Abs(edg1.Vertex2.Point.X - solextents.MaxPoint.X) < decsmin1 _
                                                                         Or Math.Abs(edg1.Vertex1.Point.Y - solextents.MaxPoint.Y) < decsmin1 And Math.Abs(edg1.Vertex2.Point.Y - solextents.MaxPoint.Y) < decsmin1 _
                                                                         Or Math.Abs(edg1.Vertex1.Point.X - solextents.MinPoint.X) < decsmin1 And Math.Abs(edg1.Vertex2.Point.X - solextents.MinPoint.X) < decsmin1 Then
                                                                            Else
                                                                                TigerNotchLine = True
                                                                            End If
                                                                        Case 2
                                                                            extcurve = edg1.Curve
                                                                            Using (extcurve)
                                                                                ' Degree-2 edges count as arcs only when circular.
                                                                                ' Other curve degrees are counted as neither lines
                                                                                ' nor arcs, so they make the 1+5 test fail.
                                                                                If extcurve.IsCircularArc Then
                                                                                    Using (extcurve.NativeCurve)
                                                                                        ArcCount += 1
                                                                                    End Using
                                                                                End If
                                                                            End Using
                                                                    End Select
                                                                End Using
                                                            End Using
                                                        Next
                                                        ' The face qualifies only with exactly one straight
                                                        ' edge and five circular arcs, and at least one of
                                                        ' the straight edges seen must lie off the solid's
                                                        ' outer sides.
                                                        If LineCount = 1 And ArcCount = 5 And TigerNotchLine Then
                                                            Solstartbrp = True
                                                            FaceIndex = inx
                                                        End If
                                                        ' MatchFace is set for any six-edge top face,
                                                        ' whether or not the pattern held, so the scan stops
                                                        ' at the first such face and later faces are never
                                                        ' checked.
                                                        MatchFace = True
                                                    End If
                                                End If
                                            End If
                                        End Using
                                    End If
                                End Using
                            End If
                        End Using
                        If MatchFace Then
                            Exit For
                        End If
                        ' inx counts faces in enumeration order, so FaceIndex can be passed to
                        ' ElementAt on the same Brep below.
                        inx += 1
                    Next
                End If
                If Solstartbrp Then
                    FFace = brp.Faces.ElementAt(FaceIndex)
                    Using (FFace)
                        BoundLoop = FFace.Loops.ElementAt(0)
                        plylinethickness = Math.Abs(topZ - botZ)
                        ' centerpt is still the origin, so the cut plane passes through (0, 0,
                        ' topZ) with a +Z normal.
                        centerpt = New Point3d(centerpt.X, centerpt.Y, topZ)
                        vect = New Vector3d(0, 0, 1)
                        cutPlane = New Autodesk.AutoCAD.Geometry.Plane(centerpt, vect)
                        edgecoll = New Collection()
                        ' A boundary exception abandons the feature. The plane and the edges
                        ' gathered so far are disposed and nothing is converted.
                        Try
                            For Each edg1 In BoundLoop.Edges
                                Using (edg1)
                                    Using crv As Curve3d = edg1.Curve
                                        If Not IsNothing(crv) Then
                                            Dim degent As Entity3d = crv
                                            ' Edges that collapse to a point are skipped, so they
                                            ' add no zero-length segment to the loop.
                                            If Not crv.IsDegenerate(degent) Then
                                                ' The edge curve is disposed when its Using ends, so
                                                ' a clone is stored, and edgecoll owns the clones
                                                ' until they are disposed after conversion.
                                                edgecoll.Add(crv.Clone())
                                            End If
                                        End If
                                    End Using
                                End Using
                            Next
                        Catch bex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            cutPlane.Dispose()
                            For Each ent In edgecoll
                                ent.Dispose()
                            Next
                            Return
                        End Try
                        ' The converted entity is built on the cut plane before the cloned curves
                        ' are released just below.
                        ent1 = SupportFunctions.ConvertLoopToEntity(edgecoll, cutPlane, False)
                        cutPlane.Dispose()
                        For Each ent In edgecoll
                            ent.Dispose()
                        Next
                        ' if wall thickness matches a specific value; set thickness amount to the tolerance value range. This is because, tolerance between dwg's

                        If HelperFunctions.IsThicknessBetween(plylinethickness, 1.173, 1.1789, decsmin1) Then
                            plylinethickness = 1.176
                        ElseIf HelperFunctions.IsThicknessBetween(plylinethickness, 1.179, 1.1839, decsmin1) Then
                            plylinethickness = 1.18
                        ElseIf HelperFunctions.IsThicknessBetween(plylinethickness, 1.184, 1.1889, decsmin1) Then
                            plylinethickness = 1.185
                        ElseIf HelperFunctions.IsThicknessBetween(plylinethickness, 1.189, 1.1969, decsmin1) Then
                            plylinethickness = 1.192
                        ElseIf HelperFunctions.IsThicknessBetween(plylinethickness, 1.197, 1.2039, decsmin1) Then
                            plylinethickness = 1.2
                        ElseIf HelperFunctions.IsThicknessBetween(plylinethickness, 1.204, 1.2089, decsmin1) Then
                            plylinethickness = 1.205
                        End If
                        ' With Settings.Decs = 3 and a converted thickness of 1.18, the layer
                        ' becomes "ZALVEBEXTigerNotch_1.180", with the decimal separator following
                        ' the current culture.
                        FeatName = "ZALVEBEX" + TigerNotchLayer + "_" + FormatNumber(SupportFunctions.ConvertToMeasure(plylinethickness), Settings.Decs)
                        ' The converted loop entity is treated as a Polyline from here on.
                        plyline = ent1
                        ' The extension amounts of 0.1 are plain numbers that are not multiplied
                        ' by Units.
                        plyline = SupportFunctions.ExtendCutOutUsingProfile(plyline, updownval, updownval, False, Nothing)
                        ' A negative thickness extrudes the outline opposite its normal by the
                        ' wall thickness measured between topZ and botZ.
                        plyline.Thickness = -plylinethickness
                        ' The transform is applied last, so every earlier comparison uses the
                        ' Brep's coordinates.
                        plyline.TransformBy(mat)
                        _acad.AddEntity(plyline, FeatName, False)
                        completed = True
                        ' Leaving here still runs the enclosing Using blocks, which disposes FFace
                        ' and brp.
                        Exit Sub
                    End Using
                End If
            End Using
        End If
    End Sub

End Class

<AlgorithmCode("ZALVEBEX")>
Public Class Trash_Can
    Implements IFeatureAlgorithm
    Private ReadOnly _acad As AutoCADContext
    Private ReadOnly Units As Double

    Public Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Trash Can"
        End Get
    End Property

    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        IsTrashCan(ctx.Solc, ctx.TopZ, ctx.BotZ,
                            ctx.MaxPt, ctx.MinPt,
                            ctx.SolExtents, ctx.Mat, ctx.Completed)
    End Sub

    ''' <summary>
    ''' This uses the same gate as the Tiger Notch: not yet completed, no cut-plane layer, and TopZ
    ''' and BotZ matching the solid's Z extents within 0.001*Units.
    ''' </summary>
    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        If Not ctx.Completed _
                   AndAlso ctx.CutPlaneLayerName = "" _
                   AndAlso Math.Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units _
                   AndAlso Math.Abs(ctx.BotZ - ctx.MinPt.Z) < 0.001 * Units _
                Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The routine collects the horizontal faces of a 30-face Brep and keeps the largest per Z
    ''' level, ordered from highest to lowest. It requires exactly three levels, a depth between the
    ''' front and rear offsets, and the middle level at TC_length from the depth. It then checks the
    ''' top face's loop against the opening size in either orientation and emits that loop.
    ''' </summary>
    Private Sub IsTrashCan(ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d, minPt As Point3d,
                    solextents As Extents3d, mat As Matrix3d, ByRef completed As Boolean)
        Dim TC_length As Double = 0.4 * Units
        Dim TC_front_zoffset As Double = 0.7 * Units ' depth between Notch and front opening plane
        Dim TC_rear_zoffset As Double = 0.8 * Units ' depth between Notch and rear opening plane
        Dim TC_opening_length As Double = 4.0513 * Units
        Dim TC_opening_width As Double = 9.3019 * Units
        Dim TC_mark As String = "ZR120CP"
        Dim FeatFullName As String = ""
        Dim plyline As Polyline
        Dim ent1 As Autodesk.AutoCAD.DatabaseServices.Entity = Nothing
        Dim cutPlane As Autodesk.AutoCAD.Geometry.Plane = Nothing
        Dim centerpt As New Point3d
        Dim vect As Vector3d
        Dim edgecoll As Collection
        Dim pt2, pt3 As Point3d
        Dim FFace As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim BoundLoop As BoundaryLoop
        Dim bndblock As BoundBlock3d = Nothing
        Dim FacesCollection As New Microsoft.VisualBasic.Collection
        Dim sepFacesCollection As New Microsoft.VisualBasic.Collection
        Dim FaceCount As Int32 = 0
        Dim faceinfo1, faceinfo2 As FaceInfo
        Dim addnow, findupperface As Boolean
        Dim facez, facez2 As Double
        ' This tolerance widens only the depth range check, while the face-level matching uses
        ' decsmin1 and 0.01*Units.
        Dim tolerance As Double = 0.001 * Units
        Dim i As Int32
        Dim decsmin1 As Double

        completed = False
        decsmin1 = 1
        ' As in the Tiger Notch, decsmin1 = 10^-(Decs-1), so Decs = 3 gives 0.01.
        For i = 1 To Settings.Decs - 1
            decsmin1 = decsmin1 * 0.1
        Next

        Dim distance As Double = Math.Abs(topZ - botZ)
        Dim brp As New Brep(solt)
        Using (brp)
            ' Only a Brep with exactly 30 faces is scanned. Otherwise FacesCollection stays empty
            ' and the count test below fails.
            If brp.Faces.Count = 30 Then
                Dim FoundTC As Boolean = False
                FaceCount = 0
                For Each face In brp.Faces
                    Using face
                        Try
                            bndblock = face.BoundBlock
                            ' A face whose bounding block has a Z extent below decsmin1 is treated
                            ' as horizontal.
                            If Math.Abs(bndblock.GetMaximumPoint().Z - bndblock.GetMinimumPoint().Z) < decsmin1 Then
                                ' Faces are dropped when their area is below decsmin1 or when
                                ' their bounding block is tiny in all three axes.
                                If Not (face.GetArea(0.001, 0.001) < decsmin1 Or Math.Abs(bndblock.GetMaximumPoint().X - bndblock.GetMinimumPoint().X) < decsmin1 And Math.Abs(bndblock.GetMaximumPoint().Y - bndblock.GetMinimumPoint().Y) < decsmin1 And Math.Abs(bndblock.GetMaximumPoint().Z - bndblock.GetMinimumPoint().Z) < decsmin1) Then
                                    findupperface = True
                                    addnow = False
                                    facez = bndblock.GetMaximumPoint().Z
                                    ' FaceInx records the face's position in enumeration order, so
                                    ' the same face can be fetched again from a fresh Brep.
                                    faceinfo1 = New FaceInfo()
                                    faceinfo1.FaceInx = FaceCount
                                    faceinfo1.FaceZ = facez
                                    faceinfo1.Area = face.GetArea(0.001, 0.001)
                                    For Each lp In face.Loops
                                        If lp.LoopType = Autodesk.AutoCAD.BoundaryRepresentation.LoopType.LoopExterior Then
                                            SupportFunctions.GetMinMaxOfLoop(lp, pt2, pt3)
                                            faceinfo1.MinPt = pt2
                                            faceinfo1.MaxPt = pt3
                                            Exit For
                                        End If
                                    Next
                                    ' The bound block is cloned because the face it came from is
                                    ' disposed when the Using ends.
                                    faceinfo1.BndBox = bndblock.Clone
                                    If FacesCollection.Count = 0 Then
                                        FacesCollection.Add(faceinfo1)
                                    Else

                                        ' Faces whose Z lies within 0.01*Units of an existing
                                        ' entry share a level. A larger face is inserted before
                                        ' the entry at index i, which moves the old entry to i+1
                                        ' where it is removed, and a smaller face is discarded.
                                        For i = 1 To FacesCollection.Count
                                            faceinfo2 = FacesCollection.Item(i)
                                            facez2 = faceinfo2.FaceZ
                                            If Math.Abs(facez - facez2) < 0.01 * Units Then
                                                If faceinfo1.Area > faceinfo2.Area Then
                                                    FacesCollection.Add(faceinfo1, , i)
                                                    FacesCollection.Remove(i + 1)
                                                End If
                                                findupperface = False
                                                Exit For
                                            End If
                                        Next
                                        If findupperface Then
                                            ' A new level is inserted before the first entry with
                                            ' a lower Z, or appended if none is lower. With levels
                                            ' 5 and 2 stored, a face at 3 yields 5, 3, 2, so
                                            ' Item(1) is always the highest level.
                                            For i = 1 To FacesCollection.Count
                                                faceinfo2 = FacesCollection.Item(i)
                                                facez2 = faceinfo2.FaceZ
                                                If facez > facez2 Then
                                                    FacesCollection.Add(faceinfo1, , i)
                                                    addnow = True
                                                    Exit For
                                                End If
                                            Next
                                            If addnow = False Then
                                                FacesCollection.Add(faceinfo1)
                                            End If
                                        End If
                                    End If

                                End If
                            End If
                        Catch extb As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        End Try
                    End Using
                    ' FaceCount advances for every face, including skipped and rejected ones, so
                    ' FaceInx keeps matching the enumeration position.
                    If FoundTC Then
                        Exit For
                    Else
                        FaceCount += 1
                    End If
                Next
            End If
        End Using


        ' Exactly three distinct horizontal levels must remain after merging.
        If FacesCollection.Count = 3 Then
            ' The depth must lie between 0.7 and 0.8 Units, with tolerance on both ends. With
            ' Units = 1, a depth of 0.6995 is accepted.
            If TC_front_zoffset <= distance + tolerance And TC_rear_zoffset >= distance - tolerance Then
                faceinfo2 = FacesCollection.Item(2)
                ' Item(2) is the middle level. With a depth of 0.75 and a middle FaceZ of 0.35,
                ' 0.75 - 0.35 - 0.4 = 0 passes the test.
                If Math.Abs(Math.Abs(distance) - Math.Abs(faceinfo2.FaceZ) - TC_length) < 0.001 * Units Then

                    ' The first Brep was disposed, so a new one is built from the same solid, and
                    ' FaceInx is relied on to address the same face in it.
                    brp = New Brep(solt)
                    Using (brp)
                        ' Item(1) is the highest level, and its face supplies the opening outline.
                        faceinfo2 = FacesCollection.Item(1)

                        FFace = brp.Faces.ElementAt(faceinfo2.FaceInx)
                        Using FFace
                            Try
                                If FFace.Loops.Count = 1 Then
                                    BoundLoop = FFace.Loops.ElementAt(0)
                                    If BoundLoop.LoopType = Autodesk.AutoCAD.BoundaryRepresentation.LoopType.LoopExterior Then
                                        ' minPt and maxPt are ByVal parameters, so overwriting
                                        ' them here affects only this call.
                                        minPt = BoundLoop.BoundBlock.GetMinimumPoint()
                                        maxPt = BoundLoop.BoundBlock.GetMaximumPoint()

                                        Dim zlengthDiff As Double = Math.Abs(maxPt.X - minPt.X)
                                        Dim zwidthDiff As Double = Math.Abs(maxPt.Y - minPt.Y)

                                        ' The opening's X and Y spans must match the length and
                                        ' width in either order, each within 0.001*Units.
                                        If Math.Abs(zlengthDiff - TC_opening_length) < 0.001 * Units Then
                                            If Math.Abs(zwidthDiff - TC_opening_width) < 0.001 * Units Then
                                                FeatFullName = TC_mark
                                            End If
                                        ElseIf Math.Abs(zwidthDiff - TC_opening_length) < 0.001 * Units Then
                                            If Math.Abs(zlengthDiff - TC_opening_width) < 0.001 * Units Then
                                                FeatFullName = TC_mark
                                            End If
                                        End If
                                        If Not FeatFullName = "" Then
                                            ' As in the Tiger Notch, the plane passes through (0,
                                            ' 0, topZ) with a +Z normal.
                                            centerpt = New Point3d(centerpt.X, centerpt.Y, topZ)
                                            vect = New Vector3d(0, 0, 1)
                                            cutPlane = New Autodesk.AutoCAD.Geometry.Plane(centerpt, vect)
                                            edgecoll = New Collection()
                                            Try
                                                For Each edg1 In BoundLoop.Edges
                                                    Using (edg1)
                                                        Using crv As Curve3d = edg1.Curve
                                                            If Not IsNothing(crv) Then
                                                                Dim degent As Entity3d = crv
                                                                If Not crv.IsDegenerate(degent) Then
                                                                    ' Clones are kept because each edge's curve is
                                                                    ' disposed at the end of its Using, and the clones
                                                                    ' are disposed after conversion.
                                                                    edgecoll.Add(crv.Clone())
                                                                End If
                                                            End If
                                                        End Using
                                                    End Using
                                                Next
                                            Catch bex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                                                cutPlane.Dispose()
                                                For Each ent In edgecoll
                                                    ent.Dispose()
                                                Next
                                                Exit Sub
                                            End Try

                                            ent1 = SupportFunctions.ConvertLoopToEntity(edgecoll, cutPlane, False)
                                            cutPlane.Dispose()

                                            For Each ent In edgecoll
                                                ent.Dispose()
                                            Next
                                            plyline = ent1
                                            ' This start-point change runs before TransformBy, so
                                            ' both helpers see the polyline in the Brep's
                                            ' coordinates.
                                            SupportFunctions.NewStartPoint(plyline, SupportFunctions.GetMidPointofLongestSegment(plyline))
                                            ' ent1 and plyline refer to the same object, so the
                                            ' start-point change carries through to the
                                            ' transformed entity.
                                            ent1.TransformBy(mat)
                                            ' Every match goes to the single layer
                                            ' "ZALVEBEXTrashCan_ZR120CP".
                                            _acad.AddEntity(ent1, "ZALVEBEX" + "TrashCan_" + FeatFullName, False)
                                            completed = True
                                        End If
                                    End If
                                End If
                                ' The routine returns after examining the top face whether or not
                                ' it matched. A Brep exception raised inside is swallowed and
                                ' leaves completed False.
                                Exit Sub
                            Catch fex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            End Try
                        End Using
                    End Using
                End If
            End If
        End If
    End Sub

End Class
