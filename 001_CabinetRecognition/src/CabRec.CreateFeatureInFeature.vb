' Finds hole, counterbore, countersink, pocket and cutout outlines on the flat horizontal faces of
' a Solid3d, and adds them to the drawing and to Features. A first brep pass keeps one flat face
' per Z level, sorted from highest to lowest. A second pass walks those levels from the top or
' from the bottom, judges each chosen loop by the faces that border its edges, and queues
' FeatureLoop records in totdrill. Each record is turned into a Polyline by BuildFeatureInFeature.
' The outlines then go through pocket nesting, duplicate grouping, cutout merging and depth-based
' layer naming, and are appended through Trans, transformed by mat and collected. Settings, LT,
' BTR, Trans and CutPlaneLayerName are shared with the rest of the class, completed is False only
' when no flat level exists, and a bevel pass may follow.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports System.Math

Partial Public Class CabRec

    ''' <summary>
    ''' topZ and botZ bound the Z span being searched, and maxPt.Z and minPt.Z are the reference top
    ''' and bottom it is compared with. solextents gives the XY sides used by the full-through test.
    ''' HasBoss is read and may be set to True here. completed reports whether any flat level was
    ''' found. Every entity added is transformed by mat and appended to Features. HMIApp is only
    ''' handed on to BuildFeatureInFeature.
    ''' </summary>
    Private Sub CreateFeatureInFeature(ByRef Features As Collection,
                                       ByRef solt As Solid3d,
                                       ByVal OnSide As Boolean,
                                       ByVal topZ As Double, ByVal botZ As Double,
                                       ByVal maxPt As Point3d, ByVal minPt As Point3d,
                                       ByVal solextents As Extents3d, ByVal length As Double, ByVal width As Double,
                                       ByVal mat As Matrix3d, ByRef completed As Boolean,
                                       ByRef HasBoss As Boolean, ByVal Rounded As Boolean, ByVal HMIApp As Boolean)

        Dim topFace As Boolean = False
        Dim spansFullThickness As Boolean = False
        ' unitbig scales the fixed tolerances used below (0.001, 0.01, 0.1) so that they keep one
        ' physical size. They are treated as inch values and multiplied by 25.4 when the drawing
        ' is metric.
        Dim unitbig As Double = 1
        ' thou becomes 10 to the power (1 - Settings.Decs). With Decs = 3 the loop multiplies
        ' twice and thou is 0.01; with Decs = 1 the loop never runs and thou stays 1. It is the
        ' main equality tolerance for Z levels, areas and sizes throughout the method.
        Dim thou As Double = 1
        ' stepDir is the walk direction through collbrepfaces: 1 walks top-down and -1 walks
        ' bottom-up. toolDir starts equal to it and is recomputed only for intermediate levels of
        ' a full-thickness part. It is not reset for other faces, so a flipped value carries into
        ' the faces walked after it.
        Dim stepDir As Integer
        Dim toolDir As Integer
        Dim bevelz As Integer
        Dim reversed As Boolean
        Dim sfNrmVec As Vector3d
        ' plexternal and pcylindrical record whether the last slanted or conical neighbour
        ' examined faces upward or downward. Unlike plexternalB, ptol and dtol, they are not reset
        ' per loop, so a loop with no such neighbour sees the values left by an earlier loop or
        ' face.
        Dim plexternal As Boolean
        Dim pcylindrical As Boolean
        ' sinkangle holds a countersink's included angle in degrees. It is reset to 0 whenever a
        ' hole is recognised, and it is copied into a record only for a hole that has a slanted
        ' neighbour.
        Dim sinkangle As Double
        ' bevelFaceFound is set when a non-hole loop borders a planar slanted face, and it triggers
        ' the bevel pass at the end.
        Dim bevelFaceFound As Boolean = False
        ' totdrill collects one FeatureLoop per accepted loop, in walk order. The later phases
        ' index it in step with totdrillinvolumewall, so entry n of one list always belongs to
        ' entry n of the other.
        Dim totdrill As New Collection
        Dim lpeBound As BoundBlock3d = Nothing
        Dim minptf As Point3d
        Dim maxptf As Point3d

        For i = 1 To Settings.Decs - 1
            thou *= 0.1
        Next

        ' The MEASUREMENT system variable is read on every call and written into the shared
        ' Settings.Measurement, so the setting matches the current drawing once this line has run.
        Settings.Measurement = CInt(Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("MEASUREMENT"))
        '0 is imperial, 1 is metric
        If Settings.Measurement = MeasureSetting.Imperial Then
            unitbig = 1
        ElseIf Settings.Measurement = MeasureSetting.Metric Then
            ' With metric units a tolerance such as 0.001 * unitbig becomes 0.0254 drawing units,
            ' which is the metric size of 0.001 inch.
            unitbig = 25.4
        End If

        ' depth is the thickness being searched: for example, topZ 18 and botZ 0 give 18. It is
        ' the starting value and upper limit for measured step depths, and the through-depth given
        ' to full-thickness features.
        Dim depth As Double = Math.Abs(topZ - botZ)
        ' This picks the walk direction. OnSide always walks from the top. spansFullThickness means
        ' the topZ to botZ span matches the whole maxPt to minPt span within 0.01; the
        ' direction is then decided from face areas further down. Otherwise the walk starts at
        ' the top only when topZ is at maxPt.Z and botZ is not at minPt.Z.
        If OnSide Then
            topFace = True
        ElseIf Math.Abs(Math.Abs(topZ - botZ) - Math.Abs(maxPt.Z - minPt.Z)) < 0.01 Then
            spansFullThickness = True
        ElseIf Math.Abs(topZ - maxPt.Z) < 0.01 And Math.Abs(botZ - minPt.Z) > 0.01 Then
            topFace = True
        End If

        Dim zface As Double

        Dim boundblock As BoundBlock3d = Nothing

        Dim brepfaces As Autodesk.AutoCAD.BoundaryRepresentation.Face

        ' collbrepfaces holds one FaceInxZ per distinct Z level of the flat faces, ordered by
        ' descending FaceZ. Item 1 is therefore the highest level and the last item the lowest.
        Dim collbrepfaces As New Collection

        ' rindex counts every face enumerated, including skipped ones, so FaceInx is the face's
        ' position in brep.Faces. The second pass opens a new Brep of the same solid and fetches
        ' faces by that position, so it depends on both enumerations listing faces in the same
        ' order.
        Dim rindex As Integer = 0

        Dim polyFace As Polyline = Nothing
        Dim polyFaceF As Polyline = Nothing
        Dim newloop As FeatureLoop
        Dim secondary As FeatureLoop
        Dim savelength As Double
        Dim currentloop As Integer
        Dim nloop As Integer
        Dim Size As Double

        Dim newfc As FaceInxZ
        Dim currfc As FaceInxZ

        Using brep As New Brep(solt)

            For Each brepface As Autodesk.AutoCAD.BoundaryRepresentation.Face In brep.Faces
                Dim brfac As Autodesk.AutoCAD.BoundaryRepresentation.Face = brepface

                Try
                    ' A face counts as flat only when its bound block spans less than thou in Z.
                    ' Slanted and vertical faces are skipped here and are met later only as
                    ' neighbours of a flat face's loops.
                    boundblock = brepface.BoundBlock
                    zface = boundblock.GetMaximumPoint.Z
                    If Math.Abs(zface - boundblock.GetMinimumPoint.Z) < thou Then

                        ' Faces with an area below thou, or whose bound block is smaller than thou
                        ' along all three axes, are treated as degenerate and ignored.
                        If Not (brepface.GetArea(0.001, Size) < thou Or (Math.Abs(boundblock.GetMaximumPoint.X - boundblock.GetMinimumPoint.X) < thou And Math.Abs(boundblock.GetMaximumPoint.Y - boundblock.GetMinimumPoint.Y) < thou And Math.Abs(boundblock.GetMaximumPoint.Z - boundblock.GetMinimumPoint.Z) < thou)) Then
                            ' When a boss has been reported and the part is not processed on its
                            ' side, faces at topZ and faces at botZ are both left out. Only
                            ' intermediate levels are then searched.
                            If Not (HasBoss And Not OnSide And Math.Abs(boundblock.GetMaximumPoint.Z - topZ) < thou) Then
                                If Not (HasBoss And Not OnSide And Math.Abs(boundblock.GetMinimumPoint.Z - botZ) < thou) Then

                                    zface = boundblock.GetMaximumPoint.Z

                                    currfc = New FaceInxZ
                                    currfc.FaceInx = rindex
                                    currfc.FaceZ = zface
                                    ' The exterior loop's XY box is stored for the level. The
                                    ' full-through test later checks whether a loop's box sits
                                    ' inside the box of the bottom level.
                                    For Each lp As BoundaryLoop In brepface.Loops
                                        If lp.LoopType = LoopType.LoopExterior Then
                                            SupportFunctions.GetMinMaxOfLoop(lp, minptf, maxptf)
                                            currfc.minpt = minptf
                                            currfc.maxpt = maxptf
                                            Exit For
                                        End If
                                    Next
                                    ' The bound block is cloned because boundblock is reassigned
                                    ' on the next face. The clone feeds the top and bottom area
                                    ' comparison.
                                    currfc.BndBox = CType(boundblock.Clone(), BoundBlock3d)

                                    ' Keeps the list sorted by descending Z and unique per level.
                                    ' A new face goes before the first stored level it is higher
                                    ' than, is dropped when it is within thou of a level it meets,
                                    ' and is appended when it is lower than all of them. Faces at
                                    ' 18, 0 and 10 give [18], then [18, 0], then [18, 10, 0]. Only
                                    ' the first face found at a height is kept, so several
                                    ' separate flat faces at one height are represented by one of
                                    ' them.
                                    If collbrepfaces.Count = 0 Then
                                        collbrepfaces.Add(currfc)
                                    Else
                                        Dim zm As Boolean = False
                                        Dim alreadexist As Boolean = False
                                        nloop = collbrepfaces.Count
                                        For i = 1 To nloop
                                            Dim curr = collbrepfaces.Item(i)
                                            ' An empty slot is read as a blank FaceInxZ instead of
                                            ' failing the cast.
                                            newfc = If(curr Is Nothing, New FaceInxZ, DirectCast(curr, FaceInxZ))
                                            savelength = newfc.FaceZ
                                            If zface > savelength Then
                                                If Math.Abs(zface - savelength) < thou Then
                                                    alreadexist = True
                                                    Exit For
                                                End If
                                                collbrepfaces.Add(currfc, , i)
                                                zm = True
                                                Exit For
                                            Else
                                                If Math.Abs(zface - savelength) < thou Then 'exist already
                                                    alreadexist = True
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                        If Not alreadexist And Not zm Then
                                            collbrepfaces.Add(currfc)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                Finally
                    If brfac IsNot Nothing Then brfac.Dispose()
                End Try
                ' rindex advances after the Try, so a face skipped by a boundary-representation
                ' error still uses up its position and later positions stay aligned with
                ' brep.Faces.
                rindex = rindex + 1
            Next
        End Using

        ' Without any flat level there is nothing to search: completed is set to False and the
        ' method returns before any entity is created.
        If collbrepfaces.Count = 0 Then
            completed = False
            Exit Sub
        End If

        Dim collbrepfacmp1 As BoundBlock3d = Nothing
        Dim collbrepfacmp2 As BoundBlock3d = Nothing

        ' For a full-thickness span, the walk starts at the end whose flat level has the larger XY
        ' bounding area, or at the top when the two areas are within thou. A top box of 600 by 400
        ' (240000) against a bottom box of 580 by 380 (220400) selects the top.
        If spansFullThickness Then
            Dim curr = collbrepfaces.Item(1)
            currfc = If(curr Is Nothing, New FaceInxZ, DirectCast(curr, FaceInxZ))
            collbrepfacmp1 = currfc.BndBox
            Dim areamp1 = Math.Abs(collbrepfacmp1.GetMaximumPoint.X - collbrepfacmp1.GetMinimumPoint.X) * Math.Abs(collbrepfacmp1.GetMaximumPoint.Y - collbrepfacmp1.GetMinimumPoint.Y)
            Dim curr2 = collbrepfaces.Item(collbrepfaces.Count)
            currfc = If(curr2 Is Nothing, New FaceInxZ, DirectCast(curr2, FaceInxZ))

            collbrepfacmp2 = currfc.BndBox
            Dim areamp2 = Math.Abs(collbrepfacmp2.GetMaximumPoint.X - collbrepfacmp2.GetMinimumPoint.X) * Math.Abs(collbrepfacmp2.GetMaximumPoint.Y - collbrepfacmp2.GetMinimumPoint.Y)
            If Math.Abs(areamp1 - areamp2) > thou Then
                If areamp1 >= areamp2 Or Math.Abs(areamp1 - areamp2) < thou Then
                    topFace = True
                End If
            Else
                topFace = True
            End If
            collbrepfacmp2.Dispose() : collbrepfacmp2 = Nothing
            collbrepfacmp1.Dispose() : collbrepfacmp1 = Nothing
        End If
        ' mintopedge and maxtopedge remember the XY box of an earlier recorded loop, and
        ' precedentlp says whether such a box is held. Later records may copy this box, and the
        ' bottom-up through test compares against it.
        Dim maxtopedge As Point3d
        Dim mintopedge As Point3d
        Dim precedentlp As Boolean = False
        ' Because item 1 is the highest level, topFace walks indices 1 to Count with stepDir 1.
        ' Otherwise the walk runs from Count down to 1 with stepDir -1.
        If topFace Then
            currentloop = 1
            nloop = collbrepfaces.Count
            stepDir = 1
        Else
            currentloop = collbrepfaces.Count
            nloop = 1
            stepDir = -1
        End If
        toolDir = stepDir

        ' collminimax and collmaximin hold the XY minimum and maximum corners of the inner loops
        ' already queued. They live across faces, so an inner loop on a later face with matching
        ' corners, within 0.001 * unitbig, is skipped. Both are cleared whenever a face with a
        ' single loop is met.
        Dim collminimax As New Collection
        Dim collmaximin As New Collection

        Using brep As New Brep(solt)
            For check = currentloop To nloop Step stepDir
                Dim curr = collbrepfaces.Item(check)
                currfc = If(curr Is Nothing, New FaceInxZ, DirectCast(curr, FaceInxZ))

                ' The face is fetched by its enumeration position. brepfaces, and every loop taken
                ' from it, are disposed in Finally blocks at the end of their iteration.
                brepfaces = brep.Faces.ElementAtOrDefault(currfc.FaceInx)
                zface = currfc.FaceZ
                Dim _brepfaces = brepfaces
                Try

                    ' For an intermediate level of a full-thickness part, toolDir is recomputed
                    ' from this face's own normal. The normal is sampled at the centre of the
                    ' surface's parameter envelope and negated when the face is not oriented with
                    ' its surface.
                    If spansFullThickness And Math.Abs(zface - topZ) > 0.01 And Math.Abs(zface - botZ) > 0.01 Then

                        Using srf = brepfaces.Surface
                            Dim _env = srf.GetEnvelope()
                            Dim umin = _env(0).LowerBound + (_env(0).Length / 2)
                            Dim vmin = _env(1).LowerBound + (_env(1).Length / 2)
                            Dim uv As New Point2d(umin, vmin)
                            Using _ptOnSrf As New PointOnSurface(srf, uv)
                                sfNrmVec = _ptOnSrf.GetNormal(uv)
                            End Using
                        End Using
                        reversed = False
                        If Not brepfaces.IsOrientToSurface Then
                            reversed = True
                            sfNrmVec = sfNrmVec.Negate()
                        End If
                        ' bevelz takes the sign opposite to the normal's Z. toolDir flips when
                        ' bevelz differs from stepDir and the normal was not negated. Walking
                        ' top-down (stepDir 1) over an upward-facing face (bevelz -1) gives
                        ' toolDir -1.
                        If sfNrmVec.Z > 0 Then
                            bevelz = -1
                        Else
                            bevelz = 1
                        End If
                        toolDir = stepDir
                        If Not stepDir = bevelz And Not reversed Then
                            toolDir = -toolDir
                        End If
                    End If

                    Dim countlp As Integer = 0
                    Dim minmaxcolfirst_p1 As New Collection
                    ' A face with inner loops contributes only its non-exterior loops, each
                    ' recorded by its position in Loops. A face with a single loop contributes
                    ' that loop at position 0.
                    If brepfaces.Loops.Count > 1 Then

                        For Each lp As BoundaryLoop In brepfaces.Loops
                            Using lp
                                Select Case lp.LoopType
                                    Case LoopType.LoopExterior
                                End Select
                            End Using
                            countlp = countlp + 1
                        Next

                        countlp = 0
                        For Each lp As BoundaryLoop In brepfaces.Loops
                            Dim _lp = lp
                            Try

                                ' countlp counts every loop, the exterior one included, so the
                                ' stored index stays valid for ElementAtOrDefault on the same face
                                ' later.
                                If Not lp.LoopType = LoopType.LoopExterior Then

                                    Dim nextloop As Boolean = True

                                    SupportFunctions.GetMinMaxOfLoop(lp, minptf, maxptf)

                                    Dim foundp1 As Boolean = False
                                    Dim foundp2 As Boolean = False

                                    ' The duplicate test needs one stored minimum corner that
                                    ' matches and one stored maximum corner that matches. The two
                                    ' are searched separately, so they may come from different
                                    ' stored entries.
                                    If collminimax.Count > 0 Then

                                        Dim minp1 As New Point2d(minptf.X, minptf.Y)
                                        For Each itm As Point2d In collminimax
                                            If minp1.GetDistanceTo(itm) < 0.001 * unitbig Then
                                                foundp1 = True
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    If foundp1 And collmaximin.Count > 0 Then
                                        Dim maxp1 As New Point2d(maxptf.X, maxptf.Y)
                                        For Each itm As Point2d In collmaximin
                                            If maxp1.GetDistanceTo(itm) < 0.001 * unitbig Then
                                                foundp2 = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    If foundp1 And foundp2 Then
                                        nextloop = False
                                    End If
                                    ' A newly queued inner loop clears precedentlp, so a box
                                    ' remembered from an earlier face no longer feeds the records
                                    ' made after it.
                                    If nextloop Then

                                        minmaxcolfirst_p1.Add(countlp)
                                        SupportFunctions.GetMinMaxOfLoop(lp, minptf, maxptf)
                                        collminimax.Add(New Point2d(minptf.X, minptf.Y))
                                        collmaximin.Add(New Point2d(maxptf.X, maxptf.Y))

                                        precedentlp = False
                                    End If
                                End If
                            Finally
                                If _lp IsNot Nothing Then _lp.Dispose()
                            End Try
                            countlp = countlp + 1

                        Next

                    Else
                        ' With a single loop, the face's outer boundary itself is the candidate.
                        ' The duplicate lists are emptied so that later inner loops are compared
                        ' afresh.
                        minmaxcolfirst_p1.Add(0)
                        collminimax.Clear() : collmaximin.Clear()
                    End If

                    ' Each queued loop is fetched again by its stored index. refx and refy are its
                    ' X and Y extents, used by the degenerate test and by the hole size test.
                    For Each countlp In minmaxcolfirst_p1

                        Dim lp As BoundaryLoop = brepfaces.Loops.ElementAtOrDefault(countlp)
                        zface = currfc.FaceZ
                        Dim _lp = lp
                        Try

                            SupportFunctions.GetMinMaxOfLoop(lp, minptf, maxptf)
                            Dim refx As Double = Math.Abs(maxptf.X - minptf.X)
                            Dim refy As Double = Math.Abs(maxptf.Y - minptf.Y)

                            Dim min As Point3d = minptf
                            Dim max As Point3d = maxptf

                            Dim processpocket As Boolean = True

                            ' A loop with almost no X and Y extent (both below 1e-6) produces no
                            ' record.
                            If refx < 0.000001 And refy < 0.000001 Then processpocket = False

                            ' When _Rounded is set, the first face walked that has inner loops
                            ' yields no records and reports a boss through HasBoss instead.
                            If _Rounded And check = currentloop And brepfaces.Loops.Count > 1 Then
                                processpocket = False
                                HasBoss = True
                            End If

                            If processpocket Then

                                ' This is per-loop state. maxminsurface and minmaxsurface count
                                ' neighbour walls reaching above and below zface, and fdflt and
                                ' bdflt keep the shortest such rise and drop. Both start at depth,
                                ' so a loop with no measured wall gets the full depth. ptol and
                                ' dtol mark a slanted neighbour sampled above or below the face.
                                Dim validloop As Boolean = False
                                Dim depthup As Boolean = False
                                Dim depthdown As Boolean = False
                                Dim plexternalB As Boolean = False
                                Dim ptol As Boolean = False
                                Dim dtol As Boolean = False
                                Dim updepth As Double = 0.0
                                Dim downdepth As Double = 0.0
                                Dim maxminsurface As Integer = 0
                                Dim minmaxsurface As Integer = 0
                                Dim fdflt As Double = depth
                                Dim bdflt As Double = depth
                                Dim holedetected As Boolean = False
                                Dim typeholedetected As String = ""
                                Try
                                    ' Every edge of the loop is visited, and for each edge every
                                    ' loop that uses it other than lp, which is the neighbouring
                                    ' face's loop across that edge. A boundary-representation
                                    ' error anywhere in this walk leaves validloop False, so that
                                    ' loop gives no record.
                                    For Each edg As Autodesk.AutoCAD.BoundaryRepresentation.Edge In lp.Edges
                                        Dim _edg = edg
                                        Try
                                            For Each lpe As BoundaryLoop In edg.Loops
                                                Dim _lpe = lpe
                                                Try
                                                    If Not DirectCast(lp, BrepEntity).Equals(lpe) Then
                                                        Dim e = lpe.Face
                                                        Using _e = e
                                                            Using srfe = e.Surface
                                                                Using eclsurf = CType(e.Surface.Clone, ExternalBoundedSurface)

                                                                    ' Planar and conical neighbours are sampled at the
                                                                    ' centre of their parameter envelope, with the
                                                                    ' normal turned to match the face's orientation.
                                                                    If eclsurf.IsPlane Or eclsurf.IsCone Then

                                                                        Dim _env = srfe.GetEnvelope()
                                                                        Dim umin = _env(0).LowerBound + (_env(0).Length / 2)
                                                                        Dim vmin = _env(1).LowerBound + (_env(1).Length / 2)
                                                                        Dim uv As New Point2d(umin, vmin)
                                                                        Using _ptOnSrf As New PointOnSurface(srfe, uv)
                                                                            sfNrmVec = _ptOnSrf.GetNormal(uv)
                                                                            If Not e.IsOrientToSurface Then
                                                                                sfNrmVec = sfNrmVec.Negate()
                                                                            End If

                                                                            ' A normal whose Z component lies strictly between
                                                                            ' 0.1 and 0.9 in size, roughly 26 to 84 degrees from
                                                                            ' vertical, marks the neighbour as slanted.
                                                                            ' Horizontal and vertical neighbours leave the slant
                                                                            ' flags alone.
                                                                            If Abs(sfNrmVec.Z) > 0.1 And Math.Abs(sfNrmVec.Z) < 0.9 Then
                                                                                plexternalB = True
                                                                                ' An upward normal sets plexternal and a downward
                                                                                ' one sets pcylindrical. The sampled point's height
                                                                                ' against zface sets ptol (above) or dtol (below),
                                                                                ' which later decide whether a slanted wall rules
                                                                                ' the loop out.
                                                                                If sfNrmVec.Z > 0 Then
                                                                                    plexternal = True
                                                                                    pcylindrical = False
                                                                                Else
                                                                                    plexternal = False
                                                                                    pcylindrical = True
                                                                                End If
                                                                                Dim sfNrpt = _ptOnSrf.GetPoint(uv)
                                                                                If sfNrpt.Z > zface Then
                                                                                    ptol = True
                                                                                End If
                                                                                If sfNrpt.Z < zface Then
                                                                                    dtol = True
                                                                                End If
                                                                            End If
                                                                        End Using

                                                                    End If
                                                                End Using
                                                            End Using

                                                            ' For a hole, the loop's box must be square within
                                                            ' thou and no wider than Settings.MaxDrillDiameter,
                                                            ' with equality within thou allowed. A one-edge loop
                                                            ' is a hole. A two-edge loop is a hole only if both
                                                            ' edges are circular and not elliptical; any other
                                                            ' edge stops the scan with no hole. Loops with more
                                                            ' edges never count as holes.
                                                            If Math.Abs(refx - refy) < thou And (refx < Settings.MaxDrillDiameter Or Math.Abs(refx - Settings.MaxDrillDiameter) < thou) Then

                                                                If lp.Edges.Count = 1 Then
                                                                    holedetected = True
                                                                ElseIf lp.Edges.Count = 2 Then
                                                                    Dim ckcurve As Boolean = False
                                                                    For j = 0 To lp.Edges.Count - 1
                                                                        Dim edgecurve As Curve3d = lp.Edges.ElementAtOrDefault(j).Curve
                                                                        Using edgecurve
                                                                            Using enurve3d As ExternalCurve3d = CType(edgecurve, ExternalCurve3d)
                                                                                If enurve3d.IsCircularArc And Not enurve3d.IsEllipticalArc Then
                                                                                    holedetected = True
                                                                                Else
                                                                                    holedetected = False
                                                                                    ckcurve = True
                                                                                End If
                                                                            End Using
                                                                        End Using
                                                                        If ckcurve Then Exit For
                                                                    Next
                                                                End If

                                                                If holedetected Then
                                                                    sinkangle = 0.0

                                                                    Dim c1 = CType(e.Surface.Clone, ExternalBoundedSurface)
                                                                    Using c1
                                                                        ' A conical neighbour makes the hole a countersink.
                                                                        ' The angle between the oriented normal and +Z is
                                                                        ' turned into the included cone angle: 131 degrees
                                                                        ' gives (131 - 90) * 2 = 82, and 45 degrees gives
                                                                        ' (90 - 45) * 2 = 90.
                                                                        If c1.IsCone Then
                                                                            typeholedetected = "CSink"

                                                                            Using srf = e.Surface
                                                                                Dim _env = srf.GetEnvelope()
                                                                                Dim umin = _env(0).LowerBound + (_env(0).Length / 2)
                                                                                Dim vmin = _env(1).LowerBound + (_env(1).Length / 2)
                                                                                Dim uv As New Point2d(umin, vmin)
                                                                                Using _ptOnSrf As New PointOnSurface(srf, uv)
                                                                                    Dim nrm = _ptOnSrf.GetNormal(uv)
                                                                                    If Not e.IsOrientToSurface Then
                                                                                        nrm = nrm.Negate()
                                                                                    End If
                                                                                    sinkangle = Math.Acos(nrm.DotProduct(New Vector3d(0, 0, 1)))
                                                                                    sinkangle = Math.Abs(sinkangle * (180 / Math.PI))
                                                                                    If sinkangle > 90 Then
                                                                                        sinkangle = (sinkangle - 90) * 2
                                                                                    Else
                                                                                        sinkangle = (90 - sinkangle) * 2
                                                                                    End If

                                                                                    ' The slant test here uses thou and 0.999 instead of
                                                                                    ' 0.1 and 0.9. Cones steeper or flatter than the
                                                                                    ' general limits still count as slanted for a
                                                                                    ' countersink, and they set plexternalB.
                                                                                    If Math.Abs(nrm.Z) > thou And Math.Abs(nrm.Z) < 0.999 Then
                                                                                        plexternalB = True
                                                                                        If nrm.Z > 0 Then
                                                                                            plexternal = True
                                                                                            pcylindrical = False
                                                                                        Else
                                                                                            plexternal = False
                                                                                            pcylindrical = True
                                                                                        End If
                                                                                        Dim posnrm = _ptOnSrf.GetPoint(uv)
                                                                                        If posnrm.Z > zface Then
                                                                                            ptol = True
                                                                                        End If
                                                                                        If posnrm.Z < zface Then
                                                                                            dtol = True
                                                                                        End If
                                                                                    End If
                                                                                End Using
                                                                            End Using

                                                                        ElseIf c1.IsCylinder Then

                                                                            ' A cylindrical neighbour is followed to the face
                                                                            ' met through its other loops. For each cylinder
                                                                            ' loop other than lpe, the first edge's owning loop
                                                                            ' that is not that cylinder loop gives the face bbf.
                                                                            For Each lpc As BoundaryLoop In e.Loops

                                                                                Dim _lpc = lpc
                                                                                Try
                                                                                    If Not DirectCast(lpe, BrepEntity).Equals(lpc) Then
                                                                                        Dim edsrf = lpc.Edges.ElementAtOrDefault(0)
                                                                                        Dim bbf As Autodesk.AutoCAD.BoundaryRepresentation.Face = Nothing

                                                                                        Using edsrf
                                                                                            For Each lpk As BoundaryLoop In edsrf.Loops
                                                                                                Using lpk
                                                                                                    If Not DirectCast(lpc, BrepEntity).Equals(lpk) Then
                                                                                                        bbf = lpk.Face
                                                                                                    End If
                                                                                                End Using
                                                                                            Next
                                                                                        End Using
                                                                                        If Not IsNothing(bbf) Then
                                                                                            Using bbf
                                                                                                Dim c2 = CType(bbf.Surface.Clone, ExternalBoundedSurface)
                                                                                                Using c2

                                                                                                    ' A cone beyond the bore only updates plexternal,
                                                                                                    ' pcylindrical, ptol and dtol. It sets neither
                                                                                                    ' plexternalB nor the hole type.
                                                                                                    If c2.IsCone Then
                                                                                                        Using srf = bbf.Surface
                                                                                                            Dim _env = srf.GetEnvelope()
                                                                                                            Dim umin = _env(0).LowerBound + (_env(0).Length / 2)
                                                                                                            Dim vmin = _env(1).LowerBound + (_env(1).Length / 2)
                                                                                                            Dim uv As New Point2d(umin, vmin)
                                                                                                            Using _ptOnSrf As New PointOnSurface(srf, uv)
                                                                                                                Dim nrm = _ptOnSrf.GetNormal(uv)
                                                                                                                If Not bbf.IsOrientToSurface Then
                                                                                                                    nrm = nrm.Negate()
                                                                                                                End If
                                                                                                                If Math.Abs(nrm.Z) > thou And Math.Abs(nrm.Z) < 0.999 Then
                                                                                                                    If nrm.Z > 0 Then
                                                                                                                        plexternal = True
                                                                                                                        pcylindrical = False
                                                                                                                    Else
                                                                                                                        plexternal = False
                                                                                                                        pcylindrical = True
                                                                                                                    End If
                                                                                                                    Dim ptpos = _ptOnSrf.GetPoint(uv)
                                                                                                                    If ptpos.Z > zface Then
                                                                                                                        ptol = True
                                                                                                                    End If
                                                                                                                    If ptpos.Z < zface Then
                                                                                                                        dtol = True
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End Using
                                                                                                        End Using

                                                                                                    ElseIf c2.IsPlane Then

                                                                                                        ' A flat face with exactly two loops beyond the bore
                                                                                                        ' is checked for a counterbore step. Each of its
                                                                                                        ' loops whose first edge is a true circle is
                                                                                                        ' compared by radius with lp's first edge. A loop
                                                                                                        ' whose first edge is not circular clears the type
                                                                                                        ' and stops the search.
                                                                                                        Dim fcedet1 As Boolean = False
                                                                                                        If bbf.Loops.Count = 2 Then

                                                                                                            For Each lpd As BoundaryLoop In bbf.Loops
                                                                                                                Using lpd
                                                                                                                    Dim lpdcurve = lpd.Edges.ElementAtOrDefault(0).Curve
                                                                                                                    Using lpdcurve
                                                                                                                        Dim extcurve = CType(lpdcurve, ExternalCurve3d)
                                                                                                                        Using extcurve

                                                                                                                            If extcurve.IsCircularArc And Not extcurve.IsEllipticalArc Then
                                                                                                                                'Compare diameters
                                                                                                                                Dim lrperim As Autodesk.AutoCAD.BoundaryRepresentation.Edge = lp.Edges.ElementAtOrDefault(0)
                                                                                                                                ' rad1 is read from lp's first edge. lrperim is then
                                                                                                                                ' pointed at lpd's first edge, so that rad2 can be
                                                                                                                                ' read the same way.
                                                                                                                                Dim circ As ExternalCurve3d = CType(lrperim.Curve, ExternalCurve3d)
                                                                                                                                Dim arc1 As CircularArc3d
                                                                                                                                Dim rad1 As Double
                                                                                                                                Dim rad2 As Double
                                                                                                                                Using circ
                                                                                                                                    arc1 = CType(circ.NativeCurve, CircularArc3d)
                                                                                                                                    Using arc1
                                                                                                                                        rad1 = arc1.Radius
                                                                                                                                        lrperim = lpd.Edges.ElementAtOrDefault(0)
                                                                                                                                    End Using
                                                                                                                                End Using
                                                                                                                                circ = CType(lrperim.Curve, ExternalCurve3d)
                                                                                                                                Using circ
                                                                                                                                    arc1 = CType(circ.NativeCurve, CircularArc3d)
                                                                                                                                    Using arc1
                                                                                                                                        rad2 = arc1.Radius
                                                                                                                                    End Using
                                                                                                                                End Using

                                                                                                                                ' A smaller radius, more than 0.001 * unitbig below
                                                                                                                                ' rad1, with at most two edges on both loops, gives
                                                                                                                                ' CBore and stops the search: for example, radius 10
                                                                                                                                ' on the face and 4 on the step. A loop of equal
                                                                                                                                ' radius clears the type, and the next loop is
                                                                                                                                ' tried.
                                                                                                                                If Math.Abs(rad1 - rad2) > 0.001 * unitbig And rad2 < rad1 And lp.Edges.Count <= 2 And lpd.Edges.Count <= 2 Then
                                                                                                                                    typeholedetected = "CBore"
                                                                                                                                    fcedet1 = True
                                                                                                                                Else
                                                                                                                                    typeholedetected = ""
                                                                                                                                End If
                                                                                                                            Else
                                                                                                                                typeholedetected = ""
                                                                                                                                fcedet1 = True
                                                                                                                            End If
                                                                                                                        End Using
                                                                                                                    End Using
                                                                                                                End Using

                                                                                                                If fcedet1 Then Exit For

                                                                                                            Next
                                                                                                        End If
                                                                                                    End If
                                                                                                End Using
                                                                                            End Using

                                                                                        End If
                                                                                    End If

                                                                                Finally
                                                                                    If _lpc IsNot Nothing Then _lpc.Dispose()
                                                                                End Try

                                                                            Next
                                                                        End If
                                                                    End Using

                                                                End If

                                                            ElseIf plexternalB Then

                                                                ' The loop is not a hole but borders a slanted face.
                                                                ' bevelFaceFound is set whenever that neighbour is
                                                                ' planar. Once set, it stays set for the rest of the
                                                                ' call and triggers the bevel pass at the end.
                                                                Using eclsurf = CType(e.Surface.Clone, ExternalBoundedSurface)
                                                                    If Not (bevelFaceFound And Not eclsurf.IsPlane) AndAlso eclsurf.IsPlane Then
                                                                        bevelFaceFound = True
                                                                    End If
                                                                End Using
                                                            End If
                                                        End Using

                                                        ' lpeminz receives the neighbour loop's highest Z
                                                        ' and lpemaxz its lowest.
                                                        SupportFunctions.GetMinMaxOfLoop(lpe, minptf, maxptf)
                                                        Dim lpeminz = maxptf.Z
                                                        Dim lpemaxz = minptf.Z
                                                        ' A neighbour loop that is flat in Z, such as each
                                                        ' circle of a full cylindrical wall, says nothing
                                                        ' about the wall's height. The neighbour face's
                                                        ' bound block is used instead.
                                                        If Math.Abs(lpeminz - lpemaxz) < thou Then
                                                            lpeBound = lpe.Face.BoundBlock
                                                            lpeminz = lpeBound.GetMaximumPoint.Z
                                                            lpemaxz = lpeBound.GetMinimumPoint.Z
                                                            ' evener drops to 0 when the neighbour face is
                                                            ' itself flat, so any height difference from zface
                                                            ' counts.
                                                            Dim evener = thou
                                                            If Math.Abs(lpeminz - lpemaxz) < thou Then
                                                                evener = 0
                                                            End If
                                                            ' A neighbour reaching above zface counts as a
                                                            ' rising wall, and fdflt keeps the smallest rise.
                                                            ' With zface 10 and a wall from 10 to 18, one rise
                                                            ' of 8 is counted, and fdflt becomes 8 when depth is
                                                            ' larger.
                                                            If Math.Abs(zface - lpeminz) > evener And lpeminz > zface Then
                                                                maxminsurface = maxminsurface + 1
                                                                If Math.Abs(lpeminz - zface) < fdflt Then
                                                                    fdflt = Math.Abs(lpeminz - zface)
                                                                End If
                                                            End If
                                                            ' A neighbour reaching below zface counts as a
                                                            ' dropping wall, and bdflt keeps the smallest drop.
                                                            If Math.Abs(zface - lpemaxz) > evener And lpemaxz < zface Then
                                                                minmaxsurface = minmaxsurface + 1
                                                                If Math.Abs(zface - lpemaxz) < bdflt Then
                                                                    bdflt = Math.Abs(zface - lpemaxz)
                                                                End If
                                                            End If
                                                        Else
                                                            ' For a neighbour loop that spans Z, the wall's
                                                            ' height is read at the shared edge's two endpoints.
                                                            ' Every other edge of that loop meeting the vertex
                                                            ' is compared by the Z of its Vertex1, or by Vertex2
                                                            ' when Vertex1 is level with the vertex.
                                                            Dim collminmaxedge As New Collection
                                                            collminmaxedge.Add(edg.Vertex1)
                                                            collminmaxedge.Add(edg.Vertex2)
                                                            For Each vrtx As Autodesk.AutoCAD.BoundaryRepresentation.Vertex In collminmaxedge
                                                                Dim _vrtx = vrtx
                                                                Try
                                                                    Dim _vertexp1 = vrtx.Point
                                                                    For Each ed As Autodesk.AutoCAD.BoundaryRepresentation.Edge In vrtx.Edges
                                                                        Dim _ed = ed
                                                                        Try
                                                                            If Not DirectCast(edg, BrepEntity).Equals(ed) Then
                                                                                For Each py As BoundaryLoop In ed.Loops
                                                                                    Dim _py = py
                                                                                    Try
                                                                                        If DirectCast(lpe, BrepEntity).Equals(py) Then

                                                                                            Dim nec1 = ed.Vertex1.Point
                                                                                            Dim nec2 = ed.Vertex2.Point

                                                                                            ' At vertex Z 10 with an edge whose Vertex1 is at 10
                                                                                            ' and Vertex2 at 4, Vertex1 is level, so Vertex2
                                                                                            ' decides: one drop of 6 is counted and bdflt
                                                                                            ' becomes 6.
                                                                                            If Math.Abs(_vertexp1.Z - nec1.Z) > thou Then
                                                                                                If _vertexp1.Z > nec1.Z Then
                                                                                                    minmaxsurface = minmaxsurface + 1
                                                                                                    If Math.Abs(_vertexp1.Z - nec1.Z) < bdflt Then
                                                                                                        bdflt = Math.Abs(_vertexp1.Z - nec1.Z)
                                                                                                    End If
                                                                                                ElseIf nec1.Z > _vertexp1.Z Then
                                                                                                    maxminsurface = maxminsurface + 1
                                                                                                    If Math.Abs(_vertexp1.Z - nec1.Z) < fdflt Then
                                                                                                        fdflt = Math.Abs(_vertexp1.Z - nec1.Z)
                                                                                                    End If
                                                                                                End If
                                                                                            ElseIf Math.Abs(_vertexp1.Z - nec2.Z) > thou Then
                                                                                                If _vertexp1.Z > nec2.Z Then
                                                                                                    minmaxsurface = minmaxsurface + 1
                                                                                                    If Math.Abs(_vertexp1.Z - nec2.Z) < bdflt Then
                                                                                                        bdflt = Math.Abs(_vertexp1.Z - nec2.Z)
                                                                                                    End If
                                                                                                ElseIf nec2.Z > _vertexp1.Z Then
                                                                                                    maxminsurface = maxminsurface + 1
                                                                                                    If Math.Abs(_vertexp1.Z - nec2.Z) < fdflt Then
                                                                                                        fdflt = Math.Abs(_vertexp1.Z - nec2.Z)
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    Finally
                                                                                        If _py IsNot Nothing Then _py.Dispose()
                                                                                    End Try
                                                                                Next
                                                                            End If
                                                                        Finally
                                                                            If _ed IsNot Nothing Then _ed.Dispose()
                                                                        End Try
                                                                    Next

                                                                Finally
                                                                    If _vrtx IsNot Nothing Then _vrtx.Dispose()
                                                                End Try
                                                            Next
                                                        End If
                                                    End If
                                                Finally
                                                    If _lpe IsNot Nothing Then _lpe.Dispose()
                                                End Try

                                            Next
                                        Finally
                                            If _edg IsNot Nothing Then _edg.Dispose()
                                        End Try
                                    Next

                                    ' A loop with at least one rising wall, and fewer dropping
                                    ' walls than rising ones, is taken as an upward feature from
                                    ' zface. All other loops, including those with no counted wall
                                    ' at all, are taken as downward features.
                                    If maxminsurface > 0 And minmaxsurface < maxminsurface Then
                                        validloop = True
                                        ' When walking bottom-up, a non-hole loop with a slanted
                                        ' neighbour above the face is rejected.
                                        If stepDir = -1 And Not holedetected And plexternalB And ptol Then
                                            validloop = False
                                        End If
                                        ' An intermediate-level loop is also rejected when walking
                                        ' bottom-up if its rise lands on topZ while bdflt differs
                                        ' from depth.
                                        If stepDir = -1 And Math.Abs(Math.Abs(bdflt) - depth) > thou And Math.Abs(zface + fdflt - topZ) < thou And (zface > botZ And Math.Abs(zface - botZ) > thou) And (zface < topZ And Math.Abs(zface - topZ) > thou) Then
                                            validloop = False
                                        End If
                                        ' The upward feature ends at zface + fdflt and is rejected
                                        ' if that point passes topZ by more than thou. With zface
                                        ' 10, fdflt 8 and topZ 18 it ends exactly at 18 and is
                                        ' kept.
                                        If validloop Then
                                            depthup = True
                                            updepth = fdflt
                                            savelength = zface + fdflt
                                            If Math.Abs(savelength - topZ) > thou And savelength > topZ Then
                                                validloop = False
                                            End If
                                        End If
                                    Else
                                        ' When walking top-down, a non-hole loop with a slanted
                                        ' neighbour either above or below the face is rejected.
                                        validloop = True
                                        If stepDir = 1 And Not holedetected And plexternalB And (dtol Or ptol) Then
                                            validloop = False
                                        End If
                                        ' An intermediate-level loop is also rejected when walking
                                        ' top-down if zface plus bdflt equals botZ while fdflt
                                        ' differs from depth.
                                        If stepDir = 1 And Math.Abs(Math.Abs(fdflt) - depth) > thou And Math.Abs(zface + bdflt - botZ) < thou And (zface > botZ And Math.Abs(zface - botZ) > thou) And (zface < topZ And Math.Abs(zface - topZ) > thou) Then
                                            validloop = False
                                        End If
                                        ' The downward feature ends at zface - bdflt and may not
                                        ' go below botZ by more than thou. A loop with no counted
                                        ' wall gets the full depth here.
                                        If validloop Then
                                            depthdown = True
                                            downdepth = bdflt
                                            savelength = zface - bdflt
                                            If Math.Abs(savelength - botZ) > thou And savelength < botZ Then
                                                validloop = False
                                            End If
                                        End If
                                    End If
                                    ' A loop with walls in both directions, more of them dropping
                                    ' than rising, and a slanted neighbour above zface, is
                                    ' rejected after either branch.
                                    If validloop And maxminsurface > 0 And minmaxsurface > 0 And minmaxsurface > maxminsurface And ptol Then
                                        validloop = False
                                    End If
                                Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                                End Try

                                ' On a face with inner loops, a non-upward loop whose end
                                ' (savelength) lies at botZ within 0.001 * unitbig, but whose drop
                                ' is less than depth, is dropped.
                                If brepfaces.Loops.Count > 1 And Not depthup And Math.Abs(botZ - savelength) < 0.001 * unitbig And downdepth < depth Then
                                    validloop = False
                                End If

                                If validloop Then
                                    ' The record keeps the face and loop positions within the
                                    ' brep. depth and DepthDir carry the measured rise (1) or drop
                                    ' (-1).
                                    newloop = New FeatureLoop
                                    If lp.LoopType = LoopType.LoopExterior Then
                                        newloop.Exterior = True
                                    Else
                                        newloop.Exterior = False
                                    End If

                                    newloop.FaceInx = currfc.FaceInx
                                    newloop.LoopInx = countlp

                                    If depthup Then
                                        newloop.depth = updepth
                                        newloop.DepthDir = 1
                                    Else
                                        newloop.depth = downdepth
                                        newloop.DepthDir = -1
                                    End If

                                    ' When walking top-down over a full-thickness part, a loop
                                    ' whose XY box keeps clear of all four sides of solextents is
                                    ' tested as a through feature. Only the next face in walk
                                    ' order is examined.
                                    If toolDir = 1 And topFace And spansFullThickness Then
                                        If Math.Abs(min.X - solextents.MinPoint.X) > 0.001 * unitbig And Math.Abs(max.X - solextents.MaxPoint.X) > 0.001 * unitbig And Math.Abs(min.Y - solextents.MinPoint.Y) > 0.001 * unitbig And Math.Abs(max.Y - solextents.MaxPoint.Y) > 0.001 * unitbig Then
                                            For ibottom = currentloop To nloop Step stepDir
                                                If ibottom <> check Then
                                                    If ibottom = check + stepDir Then
                                                        newfc = CType(collbrepfaces.Item(ibottom), FaceInxZ)
                                                        savelength = newfc.FaceZ
                                                        If Math.Abs(minPt.Z - savelength) < thou * unitbig Then
                                                            Dim minFinz As Point3d = newfc.minpt
                                                            Dim maxFinz As Point3d = newfc.maxpt
                                                            ' The next face must lie at minPt.Z, and the loop's
                                                            ' box must fit inside that face's exterior box, each
                                                            ' side either inset by more than 0.1 * unitbig or
                                                            ' flush within 0.001 * unitbig. A loop that is not a
                                                            ' countersink or counterbore then becomes a
                                                            ' full-depth downward record with FaceZ 0, DepthZ
                                                            ' -depth and ToolDir 1.
                                                            If (min.X > minFinz.X And Math.Abs(min.X - minFinz.X) > 0.1 * unitbig Or Math.Abs(min.X - minFinz.X) < 0.001 * unitbig) And (max.X < maxFinz.X And Math.Abs(max.X - maxFinz.X) > 0.1 * unitbig Or Math.Abs(max.X - maxFinz.X) < 0.001 * unitbig) And (min.Y > minFinz.Y And Math.Abs(min.Y - minFinz.Y) > 0.1 * unitbig Or Math.Abs(min.Y - minFinz.Y) < 0.001 * unitbig) And (max.Y < maxFinz.Y And Math.Abs(max.Y - maxFinz.Y) > 0.1 * unitbig Or Math.Abs(max.Y - maxFinz.Y) < 0.001 * unitbig) Then
                                                                If typeholedetected.ToUpper <> "CSINK" And typeholedetected.ToUpper <> "CBORE" Then
                                                                    newloop.depth = depth
                                                                    newloop.DepthDir = -1
                                                                    ' zface is set again from currfc.FaceZ for each loop
                                                                    ' of the current face.
                                                                    zface = 0
                                                                    savelength = -depth
                                                                    newloop.ToolDir = 1
                                                                    depthup = False
                                                                    updepth = 0
                                                                    downdepth = depth
                                                                    Exit For
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If

                                    ' This test applies with toolDir -1 and a remembered box: an
                                    ' upward loop ending at Z 0, or a downward loop starting at Z
                                    ' 0, that fits the remembered box by the same inset-or-flush
                                    ' rule. It is dropped when it rises. Otherwise it becomes the
                                    ' same full-depth record as above.
                                    If toolDir = -1 And precedentlp And updepth < depth And downdepth < depth AndAlso ((depthup And Math.Abs(savelength - 0) < 0.001 * unitbig) Or (Not depthup And Math.Abs(zface - 0) < 0.001 * unitbig)) AndAlso ((min.X > mintopedge.X And Math.Abs(min.X - mintopedge.X) > 0.1 * unitbig Or Math.Abs(min.X - mintopedge.X) < 0.001 * unitbig) And (max.X < maxtopedge.X And Math.Abs(max.X - maxtopedge.X) > 0.1 * unitbig Or Math.Abs(max.X - maxtopedge.X) < 0.001 * unitbig) And (min.Y > mintopedge.Y And Math.Abs(min.Y - mintopedge.Y) > 0.1 * unitbig Or Math.Abs(min.Y - mintopedge.Y) < 0.001 * unitbig) And (max.Y < maxtopedge.Y And Math.Abs(max.Y - maxtopedge.Y) > 0.1 * unitbig Or Math.Abs(max.Y - maxtopedge.Y) < 0.001 * unitbig)) Then
                                        If depthup Then
                                            validloop = False
                                        Else
                                            newloop.depth = depth
                                            newloop.DepthDir = -1
                                            zface = 0
                                            savelength = -depth
                                            newloop.ToolDir = 1
                                            depthup = False
                                            updepth = 0
                                            downdepth = depth
                                        End If
                                    End If

                                    If validloop Then
                                        newloop.FaceZ = zface
                                        newloop.DepthZ = savelength
                                        newloop.isHole = holedetected
                                        newloop.HoleTyp = typeholedetected
                                        newloop.ToolDir = toolDir
                                        ' With top-down tool direction and a remembered box, the
                                        ' record takes that box instead of its own.
                                        If Not precedentlp Or toolDir = -1 Then
                                            newloop.minpt = min
                                            newloop.maxpt = max
                                        Else
                                            newloop.minpt = mintopedge
                                            newloop.maxpt = maxtopedge
                                        End If

                                        ' The loop's own box becomes the remembered one, except
                                        ' when toolDir is -1, a box is already held and the loop
                                        ' is not upward.
                                        If Not (precedentlp And toolDir = -1 And Not depthup) Then
                                            mintopedge = min
                                            maxtopedge = max
                                            precedentlp = True
                                        End If
                                        ' For a hole with a slanted or conical neighbour, the sink
                                        ' angle is stored. ToolDir is reversed for this record
                                        ' only in two cases: an upward feature with an upward
                                        ' normal while walking top-down, or a downward feature
                                        ' with a downward normal while walking bottom-up. toolDir
                                        ' is flipped back afterwards, so later loops are
                                        ' unaffected.
                                        If holedetected And plexternalB Then
                                            newloop.sinkAngle = sinkangle
                                            If stepDir = 1 And depthup And plexternal And toolDir = 1 Then
                                                toolDir = -toolDir
                                                newloop.ToolDir = toolDir
                                                toolDir = -toolDir
                                            ElseIf stepDir = -1 And depthdown And pcylindrical And toolDir = -1 Then
                                                toolDir = -toolDir
                                                newloop.ToolDir = toolDir
                                                toolDir = -toolDir
                                            End If
                                        End If
                                        'avoid pocket overlapping with adjacent face
                                        Dim isoverlapping As Boolean = False
                                        ' This check applies only while the first and only record
                                        ' so far is a counterbore. A plain loop whose box matches
                                        ' it at both corners within 0.001 * unitbig is then not
                                        ' added, so that outline is not recorded twice.
                                        If totdrill.Count = 1 Then
                                            Dim _drill As FeatureLoop = CType(totdrill.Item(1), FeatureLoop)
                                            If _drill.HoleTyp.ToUpper = "CBORE" Then
                                                If newloop.HoleTyp = "" Then
                                                    If newloop.minpt.DistanceTo(_drill.minpt) < 0.001 * unitbig And newloop.maxpt.DistanceTo(_drill.maxpt) < 0.001 * unitbig Then
                                                        isoverlapping = True
                                                    End If
                                                End If
                                            End If
                                        End If
                                        If Not isoverlapping Then totdrill.Add(newloop)
                                    End If
                                End If
                            End If
                        Finally
                            If _lp IsNot Nothing Then _lp.Dispose()
                        End Try

                    Next

                Finally
                    If _brepfaces IsNot Nothing Then
                        _brepfaces.Dispose()
                    End If
                End Try
            Next
        End Using

        ' stroverlap says a primary pocket outline is held, in polyFaceF and primaryloop, with its
        ' list position in overlapindex. depthinz and isaddlayer gate the renaming below.
        Dim totdrillinvolumewall As New Collection
        Dim stroverlap As Boolean = False
        Dim depthinz As Boolean = True
        Dim depthlow As String = ""
        Dim isaddlayer As Boolean = False
        Dim numlp As Integer = 0
        Dim primaryloop As FeatureLoop
        Dim overlapindex As Integer

        ' numlp counts records from 1, so it equals the position each outline takes in
        ' totdrillinvolumewall.
        For Each newloop In totdrill

            numlp = numlp + 1
            ' BuildFeatureInFeature returns Nothing when no outline is made, and a blank entry
            ' is added to the outline list in that case so both lists keep the same positions.
            Dim feat As Object = BuildFeatureInFeature(solt, newloop, depth, solextents, mat, Features, HMIApp)
            If Not (IsNothing(feat)) Then
                polyFace = DirectCast(feat, Polyline)

                ' Only non-hole outlines on a PktCutOut layer take part in nesting. The first such
                ' outline from an exterior loop becomes the primary; non-exterior ones met before
                ' a primary are left as they are.
                If polyFace.Layer.ToUpper.StartsWith("PKTCUTOUT") And Not newloop.isHole Then
                    If depthinz Then

                        If Not stroverlap Then
                            If newloop.Exterior Then
                                primaryloop = newloop
                                stroverlap = True
                                polyFaceF = polyFace
                                overlapindex = numlp
                                isaddlayer = True
                            End If
                        Else
                            If polyFace.Layer.ToUpper.StartsWith("PKTCUTOUT") Then

                                ' A later outline is compared with the primary only when it comes
                                ' from the same face and has the same normal Z, elevation and
                                ' thickness. It nests when its XY extents lie strictly inside the
                                ' primary's, or when the primary lies strictly inside it and both
                                ' share the same minimum Z within 0.01 * unitbig.
                                If primaryloop.FaceInx = newloop.FaceInx And Math.Abs(polyFaceF.Normal.Z - polyFace.Normal.Z) < 0.0001 And Math.Abs(polyFaceF.Elevation - polyFace.Elevation) < 0.001 * unitbig And Math.Abs(polyFaceF.Thickness - polyFace.Thickness) < 0.001 * unitbig Then

                                    Dim minprimarypocket = polyFaceF.GeometricExtents.MinPoint
                                    Dim maxprimarypocket = polyFaceF.GeometricExtents.MaxPoint

                                    Dim minsecondarypocket = polyFace.GeometricExtents.MinPoint
                                    Dim maxsecondarypocket = polyFace.GeometricExtents.MaxPoint

                                    If (minsecondarypocket.X > minprimarypocket.X And minsecondarypocket.Y > minprimarypocket.Y And maxsecondarypocket.X < maxprimarypocket.X And maxsecondarypocket.Y < maxprimarypocket.Y) Or (minprimarypocket.X > minsecondarypocket.X And minprimarypocket.Y > minsecondarypocket.Y And maxprimarypocket.X < maxsecondarypocket.X And maxprimarypocket.Y < maxsecondarypocket.Y And Math.Abs(minsecondarypocket.Z - minprimarypocket.Z) < 0.01 * unitbig) Then
                                        ' Both outlines move from PktCutOut to Pocket layers. With
                                        ' Settings.DefinePocketInsideOutSide, the primary is named
                                        ' PocketOutside when its area is larger and PocketInside
                                        ' otherwise. A primary of area 2000 and a nested outline
                                        ' of 500 give PocketOutside and PocketInside. Missing
                                        ' layer records are created in LT and registered with
                                        ' Trans.
                                        If isaddlayer Then
                                            depthlow = polyFaceF.Layer.Replace("PktCutOut", "Pocket")
                                            If Settings.DefinePocketInsideOutSide Then
                                                If polyFaceF.Area > polyFace.Area Then
                                                    depthlow = polyFaceF.Layer.Replace("PktCutOut", "PocketOutside")
                                                Else
                                                    depthlow = polyFaceF.Layer.Replace("PktCutOut", "PocketInside")
                                                End If
                                            End If

                                            If Not LT.Has(depthlow) Then
                                                Dim pktLt = New LayerTableRecord()
                                                pktLt.Name = depthlow
                                                LT.Add(pktLt)
                                                Trans.AddNewlyCreatedDBObject(pktLt, True)
                                            End If
                                            If stroverlap Then
                                                ' The primary is renamed only while its stored entry
                                                ' is not yet a pocket. Add before overlapindex followed
                                                ' by Remove of the shifted entry keeps it at the same
                                                ' position.
                                                If Not DirectCast(totdrillinvolumewall.Item(overlapindex), Polyline).Layer.ToUpper.StartsWith("POCKET") Then

                                                    polyFaceF.Layer = depthlow
                                                    ' Adding before overlapindex and then removing the
                                                    ' entry that shifted to overlapindex + 1 replaces
                                                    ' the stored primary without moving any other entry.
                                                    totdrillinvolumewall.Add(polyFaceF, , overlapindex)
                                                    totdrillinvolumewall.Remove(overlapindex + 1)

                                                End If
                                            End If

                                            depthinz = True

                                        End If
                                        ' The nested outline takes the opposite name to the
                                        ' primary: PocketInside when the primary is larger,
                                        ' PocketOutside otherwise, or plain Pocket when the
                                        ' setting is off.
                                        depthlow = polyFace.Layer.Replace("PktCutOut", "Pocket")

                                        If Settings.DefinePocketInsideOutSide Then
                                            If polyFaceF.Area > polyFace.Area Then
                                                depthlow = polyFace.Layer.Replace("PktCutOut", "PocketInside")
                                            Else
                                                depthlow = polyFace.Layer.Replace("PktCutOut", "PocketOutside")
                                            End If

                                        End If

                                        If Not LT.Has(depthlow) Then
                                            Dim pktLt = New LayerTableRecord()
                                            pktLt.Name = depthlow
                                            LT.Add(pktLt)
                                            Trans.AddNewlyCreatedDBObject(pktLt, True)
                                        End If
                                        polyFace.Layer = depthlow

                                    Else
                                        ' A non-nested outline ends the current primary, so the
                                        ' next exterior pocket outline can start a new group.
                                        stroverlap = False
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                totdrillinvolumewall.Add(polyFace)
            Else
                totdrillinvolumewall.Add(Nothing)
            End If
        Next

        Dim samegroup As New Collection
        Dim keptDrillWalls As New Collection
        Dim isStroverlap As Boolean = False
        Dim totdrillinvolumewalla As New Collection

        Dim _zface1 As Double
        Dim _zval1 As Double
        Dim _zface2 As Double
        Dim _zval2 As Double
        Dim totarea1 As Double
        Dim totelev As Double
        Dim totarea2 As Double
        Dim totelev2 As Double
        Dim baseyz As Extents3d
        Dim bx1 As Extents3d
        Dim basenum As Integer
        Dim numlp1 As Integer
        Dim basexyx As Boolean
        Dim basexx As Boolean
        Dim aCrnCr As Point3d
        Dim aCrnCr2 As Point3d
        Dim bCrnCr As Point3d
        Dim bCrnCr2 As Point3d

        ' In this grouping pass, each non-empty entry in turn is the base and is compared with
        ' every later non-empty entry. Dropped outlines are replaced by Nothing in place, and
        ' surviving bases are copied, with their records, into keptDrillWalls and
        ' totdrillinvolumewalla.
        numlp = 1
        ' The loop runs while numlp is below Count, so the last entry is never a base. It is
        ' copied at the bottom of the loop if it is still present.
        While numlp < totdrillinvolumewall.Count
            If Not IsNothing(totdrillinvolumewall.Item(numlp)) Then

                polyFace = DirectCast(totdrillinvolumewall.Item(numlp), Polyline)
                newloop = CType(totdrill.Item(numlp), FeatureLoop)
                ' Each record's span is normalised so that the first value is the upper Z and the
                ' second the lower. FaceZ 10 with depth 6 and DepthDir -1 gives 10 and 4; with
                ' DepthDir 1 it gives 16 and 10.
                _zface1 = newloop.FaceZ
                _zval1 = _zface1 + newloop.depth * newloop.DepthDir
                If (_zval1 > _zface1) Then
                    Dim _tmp = _zval1 : _zval1 = _zface1 : _zface1 = _tmp
                End If

                totarea1 = polyFace.Area : totelev = polyFace.Elevation
                baseyz = polyFace.Bounds.Value
                basenum = numlp
                basexx = False
                samegroup.Clear()
                samegroup.Add(numlp)

                For numlp1 = numlp + 1 To totdrillinvolumewall.Count
                    If Not IsNothing(totdrillinvolumewall.Item(numlp1)) Then

                        polyFaceF = DirectCast(totdrillinvolumewall.Item(numlp1), Polyline)
                        secondary = CType(totdrill.Item(numlp1), FeatureLoop)

                        _zface2 = secondary.FaceZ
                        _zval2 = _zface2 + secondary.depth * secondary.DepthDir
                        If (_zval2 > _zface2) Then
                            Dim _tmp = _zval2 : _zval2 = _zface2 : _zface2 = _tmp
                        End If
                        totarea2 = polyFaceF.Area : totelev2 = polyFaceF.Elevation
                        bx1 = polyFaceF.Bounds.Value
                        bCrnCr = polyFaceF.GeometricExtents.MinPoint
                        bCrnCr2 = polyFaceF.GeometricExtents.MaxPoint
                        aCrnCr = polyFace.GeometricExtents.MinPoint
                        aCrnCr2 = polyFace.GeometricExtents.MaxPoint

                        basexyx = False
                        ' basexyx marks a candidate with the same XY and Z extents, within 0.01 *
                        ' unitbig, and the same thickness size. The second test also sets basexx,
                        ' for a candidate with the same XY extents whose Z range reaches more than
                        ' 0.01 * unitbig higher at the top than the other's, while its bottom is
                        ' not more than that above the other's, in either order.
                        If Math.Abs(aCrnCr.X - bCrnCr.X) < 0.01 * unitbig And Math.Abs(aCrnCr.Y - bCrnCr.Y) < 0.01 * unitbig And Math.Abs(aCrnCr2.X - bCrnCr2.X) < 0.01 * unitbig And Math.Abs(aCrnCr2.Y - bCrnCr2.Y) < 0.01 * unitbig And Math.Abs(aCrnCr.Z - bCrnCr.Z) < 0.01 * unitbig And Math.Abs(aCrnCr2.Z - bCrnCr2.Z) < 0.01 * unitbig And Math.Abs(Math.Abs(polyFaceF.Thickness) - Math.Abs(polyFace.Thickness)) < 0.01 * unitbig Then
                            basexyx = True
                        ElseIf Math.Abs(aCrnCr.X - bCrnCr.X) < 0.01 * unitbig And Math.Abs(aCrnCr.Y - bCrnCr.Y) < 0.01 * unitbig And Math.Abs(aCrnCr2.X - bCrnCr2.X) < 0.01 * unitbig And Math.Abs(aCrnCr2.Y - bCrnCr2.Y) < 0.01 * unitbig And ((bx1.MinPoint.Z - baseyz.MinPoint.Z < 0.01 * unitbig And bx1.MaxPoint.Z - baseyz.MaxPoint.Z > 0.01 * unitbig) Or (baseyz.MinPoint.Z - bx1.MinPoint.Z < 0.01 * unitbig And baseyz.MaxPoint.Z - bx1.MaxPoint.Z > 0.01 * unitbig)) Then
                            basexyx = True
                            basexx = True
                        End If

                        ' A candidate joins the group when it matches by extents, when its
                        ' normalised Z span matches within thou, or when its area, elevation and Z
                        ' height all match within thou.
                        If basexyx Or (Math.Abs(_zface1 - _zface2) < thou And Math.Abs(_zval1 - _zval2) < thou) Or (Math.Abs(totarea1 - totarea2) < thou And Math.Abs(totelev - totelev2) < thou And Math.Abs((baseyz.MaxPoint.Z - baseyz.MinPoint.Z) - (bx1.MaxPoint.Z - bx1.MinPoint.Z)) < thou) Then
                            ' For an extent match with a different height, samegroup keeps a
                            ' single index. The base stays when the candidate is taller; otherwise
                            ' the candidate replaces the first entry. Either way, the kept index
                            ' is the outline that is not the taller one.
                            If basexx Then
                                If Not (Math.Abs(bx1.MaxPoint.Z - bx1.MinPoint.Z) > Math.Abs(baseyz.MaxPoint.Z - baseyz.MinPoint.Z)) Then
                                    samegroup.Remove(1)
                                    samegroup.Add(numlp1)
                                End If
                            ElseIf Not ((Math.Abs(topZ - totelev2) < thou Or Math.Abs(botZ - totelev2) < thou) And Math.Abs(depth - Math.Abs(polyFaceF.Thickness)) < thou) AndAlso Not (totdrillinvolumewall.Count > 100 And Math.Abs(totarea1 - totarea2) < 0.01 And Not SupportFunctions.ShareExtents(baseyz, bx1, False)) Then
                                ' Other matches are skipped in two cases: a full-depth candidate
                                ' lying at topZ or botZ, or, with more than 100 outlines, a
                                ' candidate with the same area within 0.01 that does not share
                                ' extents with the base.
                                samegroup.Add(numlp1)
                            End If
                        End If
                    End If
                Next

                If samegroup.Count > 1 Then
                    For Each numlp1 In samegroup
                        ' Only members that coincide with a base still present are resolved.
                        ' numlp1 left as the member drops the member; set to basenum, it drops the
                        ' base.
                        If numlp1 <> basenum AndAlso Not IsNothing(totdrillinvolumewall.Item(basenum)) AndAlso SupportFunctions.IsCoincident(DirectCast(totdrillinvolumewall.Item(basenum), Polyline), DirectCast(totdrillinvolumewall.Item(numlp1), Polyline)) Then
                            polyFace = DirectCast(totdrillinvolumewall.Item(numlp1), Polyline)
                            polyFaceF = DirectCast(totdrillinvolumewall.Item(basenum), Polyline)
                            If Not polyFace.Equals(polyFaceF) Then
                                ' A counterbore or countersink beats a plain hole. A colour-7
                                ' member against a colour-8 base drops the base, unless the base
                                ' faces down at elevation depth with a partial thickness and its Z
                                ' extents differ from the member's. Between two colour-8 outlines
                                ' the member is kept only when its area is larger by more than
                                ' 0.01 * unitbig. All other cases drop the member.
                                If (polyFace.Layer.ToUpper.StartsWith("CBORE") Or polyFace.Layer.ToUpper.StartsWith("CSINK")) And polyFaceF.Layer.ToUpper.StartsWith("HOLE") Then
                                    numlp1 = basenum
                                ElseIf (polyFaceF.Layer.ToUpper.StartsWith("CBORE") Or polyFaceF.Layer.ToUpper.StartsWith("CSINK")) And polyFace.Layer.ToUpper.StartsWith("HOLE") Then
                                    numlp1 = numlp1
                                ElseIf polyFaceF.ColorIndex = 8 And polyFace.ColorIndex = 7 Then
                                    If polyFaceF.Normal.Z < 0 And Math.Abs(Math.Abs(polyFaceF.Thickness) - depth) > 0.001 * unitbig And Math.Abs(Math.Abs(polyFaceF.Elevation) - depth) < 0.001 * unitbig Then
                                        If Math.Abs(polyFaceF.Elevation - depth) < 0.001 * unitbig And Math.Abs(polyFaceF.GeometricExtents.MaxPoint.Z - polyFace.GeometricExtents.MaxPoint.Z) < 0.001 * unitbig And Math.Abs(polyFaceF.GeometricExtents.MinPoint.Z - polyFace.GeometricExtents.MinPoint.Z) < 0.001 * unitbig Then
                                            numlp1 = basenum
                                        Else
                                            numlp1 = numlp1
                                        End If
                                    Else
                                        numlp1 = basenum
                                    End If
                                ElseIf polyFace.ColorIndex = 8 Then
                                    If polyFaceF.ColorIndex = 8 Then
                                        If polyFace.Area > polyFaceF.Area And Math.Abs(polyFace.Area - polyFaceF.Area) > 0.01 * unitbig Then
                                            numlp1 = basenum
                                        End If
                                    ElseIf Math.Abs(polyFace.Area - polyFaceF.Area) < 0.01 * unitbig Then
                                        numlp1 = numlp1
                                    End If
                                End If
                                ' Inserting Nothing before the index, then disposing and removing
                                ' the shifted outline, keeps every other entry in its position.
                                ' The list therefore stays aligned with totdrill.
                                totdrillinvolumewall.Add(Nothing, , numlp1)
                                polyFace = DirectCast(totdrillinvolumewall.Item(numlp1 + 1), Polyline)
                                polyFace.Dispose()
                                totdrillinvolumewall.Remove(numlp1 + 1)
                                ' The base survives this removal and is queued into the output
                                ' here, once for the whole group.
                                If Not isStroverlap And Not IsNothing(totdrillinvolumewall.Item(numlp)) Then
                                    keptDrillWalls.Add(totdrillinvolumewall.Item(numlp))
                                    totdrillinvolumewalla.Add(totdrill.Item(numlp))
                                End If
                                isStroverlap = True
                            End If
                        End If
                    Next
                ElseIf samegroup.Count = 1 And basexx Then
                    ' A lone extent match drops the single index left in samegroup, the outline
                    ' that is not the taller one, in the same position-keeping way.
                    totdrillinvolumewall.Add(Nothing, , samegroup.Item(1))
                    polyFace = DirectCast(totdrillinvolumewall.Item(samegroup.Item(1) + 1), Polyline)
                    polyFace.Dispose()
                    totdrillinvolumewall.Remove(samegroup.Item(1) + 1)
                    isStroverlap = True
                End If
                ' A base that was neither grouped away nor already queued is copied together with
                ' its record.
                If Not isStroverlap Then
                    keptDrillWalls.Add(totdrillinvolumewall.Item(numlp))
                    totdrillinvolumewalla.Add(totdrill.Item(numlp))
                End If
                isStroverlap = False
            End If

            ' The final entry is copied once the counter reaches it. For a list of one entry the
            ' loop never runs.
            numlp = numlp + 1
            If numlp = totdrillinvolumewall.Count And Not IsNothing(totdrillinvolumewall.Item(numlp)) Then
                keptDrillWalls.Add(totdrillinvolumewall.Item(numlp))
                totdrillinvolumewalla.Add(totdrill.Item(numlp))
            End If
        End While

        ' With exactly one entry nothing was copied, so the original lists are kept. Otherwise
        ' both lists are replaced by the kept copies, which were filled side by side and so stay
        ' aligned.
        If totdrillinvolumewall.Count <> 1 Then

            totdrillinvolumewall = keptDrillWalls
            totdrill = totdrillinvolumewalla
        End If

        Dim adjpoly As Polyline

        ' A PktCutOut outline becomes a full-depth cutout when it sits between two neighbouring
        ' records that share its extents. The previous record must start at topZ and end at this
        ' outline's FaceZ, and the next must start at botZ and end at the same DepthZ. All four Z
        ' comparisons use an absolute 0.001.
        For numlp = 1 To totdrillinvolumewall.Count

            polyFace = DirectCast(totdrillinvolumewall.Item(numlp), Polyline)

            If Not IsNothing(polyFace) AndAlso polyFace.Layer.ToUpper.StartsWith("PKTCUTOUT") Then

                'between pockets and below pockets create a cutout layer
                If (numlp - 1 >= 1 And 1 + numlp <= totdrillinvolumewall.Count) Then

                    newloop = CType(totdrill.Item(numlp), FeatureLoop)
                    secondary = CType(totdrill.Item(numlp - 1), FeatureLoop)

                    If Math.Abs(secondary.FaceZ - topZ) < 0.001 And Math.Abs(secondary.DepthZ - newloop.FaceZ) < 0.001 Then
                        adjpoly = DirectCast(totdrillinvolumewall.Item(numlp - 1), Polyline)
                        If SupportFunctions.ShareExtents(polyFace.GeometricExtents, adjpoly.GeometricExtents, False) Then

                            secondary = CType(totdrill.Item(numlp + 1), FeatureLoop)

                            If Math.Abs(secondary.FaceZ - botZ) < 0.001 And Math.Abs(newloop.DepthZ - secondary.DepthZ) < 0.001 Then
                                adjpoly = DirectCast(totdrillinvolumewall.Item(numlp + 1), Polyline)
                                If SupportFunctions.ShareExtents(polyFace.GeometricExtents, adjpoly.GeometricExtents, False) Then
                                    ' The outline then spans the whole part, elevation 0 and
                                    ' thickness -depth, on a layer named Cutout_ followed by the
                                    ' depth formatted to Settings.Decs places.
                                    polyFace.Elevation = 0
                                    polyFace.Thickness = -depth
                                    depthlow = "Cutout" & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(polyFace.Thickness)), Settings.Decs)

                                    If Not LT.Has(depthlow) Then
                                        Dim pktLt = New LayerTableRecord()
                                        pktLt.Name = depthlow
                                        LT.Add(pktLt)
                                        Trans.AddNewlyCreatedDBObject(pktLt, True)
                                    End If
                                    polyFace.Layer = depthlow
                                    ' The outline is re-inserted at its own position and the
                                    ' shifted copy removed, so the entry stays where it was.
                                    totdrillinvolumewall.Add(polyFace, , numlp)
                                    totdrillinvolumewall.Remove(numlp + 1)

                                End If
                            End If
                        End If
                    End If
                End If

            End If
        Next

        Dim cir As Circle = Nothing
        Dim addedfeature As Boolean = False
        Dim collPoint As New Collection
        Dim keepbulge As New Collection

        ' In this final pass, outlines are brought to elevation 0 with a negative thickness, named
        ' by their depth, appended through BTR and Trans, transformed by mat and added to
        ' Features.
        For Each x As Object In totdrillinvolumewall

            If Not IsNothing(x) Then
                polyFace = DirectCast(x, Polyline)

                ' This normalising applies only to outlines whose elevation size is neither 0 nor
                ' depth, that are not colour 8 unless they are on a CutOut layer, and whose layer
                ' contains neither RND nor CHF.
                If Abs(Abs(polyFace.Elevation) - 0) > 0.001 * unitbig And Abs(Abs(polyFace.Elevation) - depth) > 0.001 * unitbig And (polyFace.ColorIndex <> 8 Or (polyFace.ColorIndex = 8 And polyFace.Layer.ToUpper.StartsWith("CUTOUT"))) And Not polyFace.Layer.ToUpper.Contains("RND") And Not polyFace.Layer.ToUpper.Contains("CHF") Then
                    ' An upward-facing outline is made to start at 0 and reach past its old
                    ' bottom: elevation 12 with thickness 5 becomes elevation 0 with thickness
                    ' -17.
                    If polyFace.Normal.Z > 0 Then
                        polyFace.Thickness = -(Abs(polyFace.Elevation) + Abs(polyFace.Thickness))
                        polyFace.Elevation = 0

                        ' A non-colour-8 PktCutOut outline that lies strictly inside a colour-8
                        ' PktCutOut outline in XY, with its lowest Z at that outline's highest Z
                        ' within 0.01 * unitbig, is moved to a CutOut layer.
                        If polyFace.Layer.ToUpper.StartsWith("PKTCUTOUT") And Not polyFace.ColorIndex = 8 Then

                            For Each x2 As Object In totdrillinvolumewall
                                If Not IsNothing(x2) Then
                                    polyFaceF = DirectCast(x2, Polyline)
                                    If polyFaceF.Layer.ToUpper.StartsWith("PKTCUTOUT") And polyFaceF.ColorIndex = 8 Then

                                        Dim minprimarypocket = polyFaceF.GeometricExtents.MinPoint
                                        Dim maxprimarypocket = polyFaceF.GeometricExtents.MaxPoint

                                        Dim minsecondarypocket = polyFace.GeometricExtents.MinPoint
                                        Dim maxsecondarypocket = polyFace.GeometricExtents.MaxPoint

                                        If (minsecondarypocket.X > minprimarypocket.X And minsecondarypocket.Y > minprimarypocket.Y And maxsecondarypocket.X < maxprimarypocket.X And maxsecondarypocket.Y < maxprimarypocket.Y And Math.Abs(minsecondarypocket.Z - maxprimarypocket.Z) < 0.01 * unitbig) Then

                                            depthlow = polyFace.Layer.Replace("PktCutOut", "CutOut")

                                            If Not LT.Has(depthlow) Then
                                                Dim pktLt = New LayerTableRecord()
                                                pktLt.Name = depthlow
                                                LT.Add(pktLt)
                                                Trans.AddNewlyCreatedDBObject(pktLt, True)
                                            End If
                                            polyFace.Layer = depthlow
                                            Exit For
                                        End If

                                    End If
                                End If

                            Next
                        End If

                    Else
                        ' A downward-facing outline is flipped to a +Z normal. Each vertex keeps
                        ' its world X and Y, and each bulge is negated, because viewing from the
                        ' other side reverses the turning sense of the arcs.
                        collPoint = New Collection : keepbulge = New Collection
                        For i = 0 To polyFace.NumberOfVertices - 1
                            Dim pth As Point3d = polyFace.GetPoint3dAt(i)
                            collPoint.Add(pth)
                            Dim bgd = polyFace.GetBulgeAt(i)
                            keepbulge.Add(bgd)
                        Next
                        polyFace.Normal = New Vector3d(0, 0, 1)
                        Dim p2d As Point2d
                        For i = 0 To polyFace.NumberOfVertices - 1
                            'vertex in ecs
                            Dim pth As Point3d = CType(collPoint.Item(i + 1), Point3d)

                            p2d = New Point2d(pth.X, pth.Y)
                            polyFace.SetPointAt(i, p2d)
                            polyFace.SetBulgeAt(i, -keepbulge.Item(i + 1))
                        Next
                        ' The thickness is then measured from the other face. Depth 18, elevation
                        ' 10 and thickness 4 give -(18 - 10 + 4) = -12.
                        polyFace.Thickness = -(depth - Abs(polyFace.Elevation) + Abs(polyFace.Thickness))

                        polyFace.Elevation = 0

                    End If

                    ' Hole, counterbore and countersink layers not already marked _THRU keep the
                    ' part of their name before the second underscore, so the name is expected to
                    ' hold at least two underscores.
                    If polyFace.Layer.ToUpper.StartsWith("HOLE") Or polyFace.Layer.ToUpper.StartsWith("CBORE") Or polyFace.Layer.ToUpper.StartsWith("CSINK") Then

                        If Not polyFace.Layer.ToUpper.Contains("_THRU") Then
                            Dim holeLayer As Integer = polyFace.Layer.IndexOf("_")
                            holeLayer = polyFace.Layer.IndexOf("_", holeLayer + 1)
                            depthlow = polyFace.Layer.Substring(0, holeLayer)
                            ' A thickness that reaches depth or goes past it is set to -depth, and
                            ' the layer is named with CutPlaneLayerName and _Thru. Otherwise the
                            ' depth, passed through ConvertToMeasure and formatted to
                            ' Settings.Decs places, is appended.
                            If Math.Abs(Math.Abs(polyFace.Thickness) - depth) < 0.001 * unitbig Or Math.Abs(polyFace.Thickness) > depth Then
                                polyFace.Thickness = -depth
                                depthlow = depthlow & CutPlaneLayerName & "_Thru"
                            Else
                                depthlow = depthlow & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(polyFace.Thickness)), Settings.Decs)
                            End If
                        Else
                            depthlow = polyFace.Layer

                        End If

                    Else
                        ' Other layers keep the part before the first underscore. A PktCutOut
                        ' outline becomes CutOut when its thickness equals depth and stays
                        ' PktCutOut otherwise. CutPlaneLayerName and the formatted depth are then
                        ' appended.
                        depthlow = polyFace.Layer.Substring(0, polyFace.Layer.IndexOf("_"))
                        If depthlow.ToUpper.StartsWith("PKTCUTOUT") Then
                            If Math.Abs(Math.Abs(polyFace.Thickness) - depth) < 0.001 * unitbig Then
                                depthlow = "CutOut"
                            Else
                                depthlow = "PktCutOut"
                            End If

                        End If
                        depthlow = depthlow & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(Math.Abs(polyFace.Thickness)), Settings.Decs)

                    End If
                    If Not LT.Has(depthlow) Then
                        Dim pktLt = New LayerTableRecord()
                        pktLt.Name = depthlow
                        LT.Add(pktLt)
                        Trans.AddNewlyCreatedDBObject(pktLt, True)
                    End If
                    polyFace.Layer = depthlow

                Else

                    Dim istr As Boolean = polyFace.Layer.ToUpper.StartsWith("CUTOUT")
                    ' Outlines skipped by the normalising above are still flipped when they are
                    ' colour-7 CutOut outlines facing down at elevation depth with full-depth
                    ' thickness. They end with a +Z normal, elevation 0 and thickness -depth.
                    If istr = True And polyFace.Normal.Z < 0 And Abs(Abs(polyFace.Thickness) - depth) < 0.001 * unitbig And polyFace.ColorIndex = 7 And Abs(polyFace.Elevation - depth) < 0.001 * unitbig And Not polyFace.Layer.ToUpper.Contains("RND") And Not polyFace.Layer.ToUpper.Contains("CHF") Then
                        collPoint = New Collection : keepbulge = New Collection
                        For i = 0 To polyFace.NumberOfVertices - 1
                            Dim pth As Point3d = polyFace.GetPoint3dAt(i)
                            collPoint.Add(pth)
                            Dim bgd = polyFace.GetBulgeAt(i)
                            keepbulge.Add(bgd)
                        Next
                        polyFace.Normal = New Vector3d(0, 0, 1)
                        Dim p2d As Point2d
                        For i = 0 To polyFace.NumberOfVertices - 1
                            'vertex in ecs
                            Dim pth As Point3d = CType(collPoint.Item(i + 1), Point3d)

                            p2d = New Point2d(pth.X, pth.Y)
                            polyFace.SetPointAt(i, p2d)
                            polyFace.SetBulgeAt(i, -keepbulge.Item(i + 1))
                        Next
                        polyFace.Thickness = -depth
                        polyFace.Elevation = 0

                    End If

                End If

                ' Hole and counterbore outlines are replaced by circles made by
                ' ConvertPlineToCircle, and the outline itself is not added. Countersinks go to
                ' the polyline branch.
                If polyFace.Layer.ToUpper.StartsWith("HOLE") Or polyFace.Layer.ToUpper.StartsWith("CBORE") Then
                    cir = SupportFunctions.ConvertPlineToCircle(polyFace)
                    ' The circle is added only when its area exceeds 0.001 * unitbig. Any
                    ' exception while adding it is ignored and leaves addedfeature unchanged.
                    If cir.Area > 0.001 * unitbig Then
                        Try
                            BTR.AppendEntity(cir)
                            Trans.AddNewlyCreatedDBObject(cir, True)
                            ' mat is applied after the circle has been appended and reopened for
                            ' write through Trans.
                            cir = DirectCast(Trans.GetObject(cir.ObjectId, OpenMode.ForWrite), Circle)
                            cir.TransformBy(mat)
                            Features.Add(cir)
                            addedfeature = True
                        Catch ex As System.Exception

                        End Try
                    End If
                Else
                    ' Other outlines must be closed and have an area greater than 0.0001 *
                    ' unitbig.
                    If polyFace.Closed And polyFace.Area > 0.0001 * unitbig Then
                        Dim polyFace2 As Polyline

                        Try
                            BTR.AppendEntity(polyFace)
                            Trans.AddNewlyCreatedDBObject(polyFace, True)
                            polyFace = DirectCast(Trans.GetObject(polyFace.ObjectId, OpenMode.ForWrite), Polyline)
                            polyFace.TransformBy(mat)
                            Features.Add(polyFace)
                            addedfeature = True

                            If Settings.DefinePocketInsideOutSide Then
                                If polyFace.Layer.ToUpper.Contains("POCKETOUTSIDE") Or polyFace.Layer.ToUpper.Contains("POCKETINSIDE") Then

                                    ' With inside and outside pockets, a clone of the already
                                    ' transformed outline is also added on the plain Pocket layer.
                                    ' The clone is not transformed again, and it is added to
                                    ' Features alongside the original.
                                    polyFace2 = DirectCast(polyFace.Clone, Polyline)
                                    depthlow = polyFace2.Layer

                                    If depthlow.ToUpper.Contains("POCKETOUTSIDE") Then

                                        depthlow = depthlow.Replace("PocketOutside", "Pocket")
                                    Else

                                        depthlow = depthlow.Replace("PocketInside", "Pocket")
                                    End If

                                    If Not LT.Has(depthlow) Then
                                        Dim pktLt = New LayerTableRecord()
                                        pktLt.Name = depthlow
                                        LT.Add(pktLt)
                                        Trans.AddNewlyCreatedDBObject(pktLt, True)
                                    End If

                                    polyFace2.Layer = depthlow

                                    BTR.AppendEntity(polyFace2)
                                    Trans.AddNewlyCreatedDBObject(polyFace2, True)
                                    Features.Add(polyFace2)

                                End If
                            End If
                        Catch ex As System.Exception

                        End Try

                    End If

                End If
            End If
        Next

        If Not IsNothing(boundblock) Then boundblock.Dispose()
        If Not IsNothing(lpeBound) Then lpeBound.Dispose()

        ' Every outline still listed and not yet disposed is disposed, and the list is then
        ' emptied.
        For Each polyFace In totdrillinvolumewall

            If Not IsNothing(polyFace) Then
                If Not polyFace.IsDisposed Then
                    polyFace.Dispose()

                End If
            End If
        Next
        totdrillinvolumewall.Clear()

        ' This is equivalent to testing bevelFaceFound alone. The bevel pass runs whenever a planar
        ' neighbour of a slanted face was found, whether or not a feature was added.
        If ((addedfeature And bevelFaceFound) Or (Not addedfeature And bevelFaceFound)) Then
            BuildFeatureInFeatureBevels(solt, stepDir, Features, mat, solextents)
        End If

        ' completed is True whenever at least one flat level was found, even when no entity was
        ' added.
        completed = True
    End Sub

End Class
