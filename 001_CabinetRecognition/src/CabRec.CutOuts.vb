' Turns the flat top or bottom loops of a machined solid into closed Polyline or Circle outlines.
' Each outline stores its cut depth as a negative Thickness, and its layer name records the cut
' kind and dimensions (CutOut, PktCutOut, Pocket, Profile, EmBossed, plus HMI and open-shape
' variants). CreateCutOuts first rejects a solid with a sloped single-loop face, then takes one of
' four paths depending on whether the machined part spans the solid's full height and whether its
' XY extents stay inside the solid. Each path walks the B-rep faces, turns accepted loops into
' entities with SupportFunctions.ConvertLoopToEntity, and takes depth, radius and chamfer from
' GetDepthCornerRadiusChamferAngleWidth. Every outline is appended to BTR through Trans, moved by
' mat and added to Features; later steps read Features back by position, so the order of additions
' matters.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports System.Convert
Imports System.Math
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports CabinetRecognition.CabRec
Imports System.Drawing
Imports rcNetLock.ErrLog
Imports rcNetLock.rcBase

Partial Public Class CabRec

    ''' <summary>
    ''' Features and completed are written back to the caller: Features gains one entry per outline
    ''' drawn, and completed is set True only on some paths. topZ and botZ are the Z limits of the
    ''' machined part. maxPt and minPt are compared against solextents to decide which path runs.
    ''' mat moves each outline from the local frame into the drawing frame. The flag parameters
    ''' (bevel, emBossed, FeatInFeat) and Info choose which loops are accepted and which plane an
    ''' outline is placed on.
    ''' </summary>
    Private Sub CreateCutOuts(ByRef Features As Collection, ByRef solt As Autodesk.AutoCAD.DatabaseServices.Solid3d, ByVal topZ As Double, ByVal botZ As Double,
                              ByVal maxPt As Point3d, ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal length As Double, ByVal width As Double,
                              ByVal mat As Matrix3d, ByRef completed As Boolean, ByVal Beveldone As Boolean, ByVal BevelInternal As Boolean,
                              ByVal BevelTaperUp As Boolean, ByVal emBossed As Boolean, ByVal FeatInFeat As Boolean, ByVal Info As FeatureInfo)

        'This routine creates the pline/circle features for the cutouts
        '
        'Parameters: features collection, solid, top and bottom of machined part, min/max of top face of machined part,length and width of top face, and matrix to cover back to normal coords.
        '            Beveldone, BevelInternal: parameters from the beveledEdge class, saying if a bevel cutout was done and if the bevel sloped upwards or down.
        '            emBossed, means it is not possible to create a true cutout
        '            Info, Structure with information about the Machined part, like if it is a top of bottom machined part, is it on a side, does it touch the bottom plane?

        Dim m As Double
        Dim q As Vector3d
        Dim MinPt_ As Point3d
        Dim MaxPt_ As Point3d
        Dim Findhl As Boolean = False
        ' Becomes True in the last path when a face with islands has an exterior loop; it then
        ' turns later outlines of that face into Pocket outlines.
        Dim OuterLoopFound As Boolean
        Dim PerpendPart As Boolean = False
        Dim Chamfered As Boolean
        ' TestArea, CutOutAr and ParABCut carry data between loops of the first path. They hold
        ' the area of the last top cut, the area of the last bottom cut, and the depth first
        ' measured for a bottom cut, so a later outline on the opposite side can be paired with
        ' the one already in Features.
        Dim TestArea As Double
        Dim CutOutAr As Double
        Dim ParABCut As Double
        Dim br As Brep
        Dim lpCut As Collection
        Dim face As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim lp As BoundaryLoop
        Dim nrb As NurbSurface = Nothing
        Dim plineptTF As Point3d = New Point3d
        Dim Rd As Double = 0
        Dim chDepth As Double = 0
        Dim chAngle As Double = 0
        Dim ln As String = ""
        Dim ltr As LayerTableRecord
        Dim csurf As Autodesk.AutoCAD.Geometry.Surface
        Dim uvintervals() As Interval
        Dim midU As Double
        Dim midV As Double
        Dim midPt As Point2d
        Dim Polsuf As PointOnSurface
        Dim vec As Vector3d
        Dim et As BoundBlock3d = Nothing
        Dim newface As Boolean
        Dim faceNo As Integer
        Dim loopindex As Integer
        ' ftopZ and fbotZ are working copies of topZ and botZ in the path for a part that does not
        ' run the full height. Each accepted layer moves them inward by its depth.
        Dim ftopZ As Double
        Dim fbotZ As Double
        ' FindLoop reports whether the current face produced an outline. Findhl stops the scan of
        ' a face's loops, and FirstFacefound stops the scan of faces.
        Dim FindLoop As Boolean
        Dim topAc As Double
        Dim tf As Polyline = Nothing
        Dim tf1 As Polyline
        Dim cu As Entity = Nothing
        Dim pln As Plane = Nothing
        Dim circ As Circle
        Dim wf As Curve
        Dim FirstFacefound As Boolean
        ' objc holds face loop indexes in the order they are processed. It has a single 0 for a
        ' face with one loop; otherwise it holds the selected interior and exterior loop indexes.
        Dim objc As Collection
        Dim lpindex As Integer
        ' Set True in the last path when an exterior loop turns out to be a profile by itself. The
        ' drawing step is then skipped for that loop and the flag is cleared in the same pass.
        Dim ProfileOnly As Boolean = False
        Dim FullDepthFound As Boolean
        Dim foundcutout As Boolean
        Dim SlopedFace As Boolean = False
        Dim FullCut As Boolean
        Dim BotAc As Double
        Dim bFaceFound As Boolean
        Dim BottomPlane As Boolean
        Dim editdimention As String = ""
        Dim totcount As Integer
        ' Holds Outside or Inside when a pocket outline should also be copied onto a
        ' Pocket<suffix> layer. An empty value means no copy is made.
        Dim pocketSideSuffix As String = ""
        Dim actualm As Double
        Dim untfactor As Double
        Dim arcedge As ExternalCurve3d
        Dim edB As Autodesk.AutoCAD.BoundaryRepresentation.Edge
        Dim obc As DBObjectCollection
        Dim circdiam As Double
        Dim CurvedLoop As Boolean
        Dim smallwidth As Double
        Dim smallestradius As Double
        Dim smallfound As Boolean
        Dim layerstring As String
        Dim valcharray() As String
        Dim cutPartner As Entity
        ' TopCutFound and PartialRound record whether the first path has already drawn a
        ' top-facing or a bottom-facing cut. This lets the next opposite-side loop be matched
        ' against Features' last item.
        Dim TopCutFound As Boolean
        Dim PartialRound As Boolean
        Dim LoopError As Boolean
        Dim ConsTopFace As Boolean
        Dim validpline As Boolean = False
        Dim ReverseSide As Boolean = False
        Dim entc3d As Entity3d

        'multiplication factor for changing radius and chamfer width's and depth's to actual for giving them names
        Dim dec As Double = 1
        Dim angledSide As String
        Dim firstFeature As Polyline
        ' TopFace and BottomFace record which side of the part has already produced an outline in
        ' the outside-reaching paths. Once one is set, the acceptance test stops taking loops from
        ' the other side.
        Dim TopFace As Boolean
        Dim BottomFace As Boolean
        ' dec becomes 10 to the power -(Decs-1). For example, Decs = 3 runs two passes and gives
        ' dec = 0.01; Decs of 1 or less skips the loop and leaves dec = 1.
        For i As Integer = 1 To Settings.Decs - 1
            dec *= 0.1
        Next
        ' untfactor scales that step by Units. It is the Z tolerance used by the outside-reaching
        ' full-height path in place of 0.001 * Units; with dec 0.01 and Units 1 it is 0.01.
        untfactor = dec * Units

        'topAc = actual thickness of the drilled part
        topAc = Abs(topZ - botZ)

        ' Kept as a copy of Info.OnTop. In feature-in-feature mode it decides whether a loop must
        ' lie nearer topZ or nearer botZ, and whether the outline is moved to the solid's top or
        ' bottom.
        ConsTopFace = Info.OnTop

        ' Sloped-face pre-check. It runs only for plain parts (not rounded, not bevelled, not a
        ' feature inside a feature). If any single-loop planar face is tilted, the sub returns
        ' before creating any outline.
        If _Rounded = False And Beveldone = False And FeatInFeat = False Then

            'create a brep to determine if a face is sloped
            br = New Brep(solt)

            ' Disposing the Brep at the end of the Using block releases the face, loop and edge
            ' wrappers taken from it. A second Brep is built below for the real pass.
            Using br
                FirstFacefound = False
                'loop thru the brep faces to find a sloped planar face
                For Each face In br.Faces
                    Using face
                        ' Faces with more than one loop are not tested for slope here.
                        If face.Loops.Count = 1 Then
                            nrb = face.GetSurfaceAsNurb
                            Using nrb
                                'check for a flat planar surface
                                If (nrb.DegreeInU = 1 And nrb.DegreeInV = 1) Or (nrb.DegreeInU = 3 And nrb.DegreeInV = 3) Then
                                    FindLoop = True
                                    If FindLoop = True Then
                                        csurf = face.Surface
                                        Using csurf
                                            ' GetEnvelope gives the U and V parameter ranges of
                                            ' the surface. The middle of each range becomes the
                                            ' point where the normal is read; for example, U from
                                            ' 0 to 40 gives midU = 20.
                                            uvintervals = csurf.GetEnvelope()
                                            midU = uvintervals(0).LowerBound + uvintervals(0).Length / 2
                                            midV = uvintervals(1).LowerBound + uvintervals(1).Length / 2
                                            midPt = New Point2d(midU, midV)
                                            Polsuf = New PointOnSurface(csurf, midPt)
                                            Using Polsuf
                                                ' this is the face normal at the mid-point
                                                vec = Polsuf.GetNormal(midPt)
                                            End Using
                                        End Using
                                        ' Take into account the orientation of the face
                                        If face.IsOrientToSurface = False Then vec = vec.Negate
                                        ' the face is sloped if the normal is neither 0,0,1 nor 0,0,-1
                                        If Abs(vec.Z) > 0.001 And Abs(vec.Z) < 0.999 Then
                                            ' A face tilted 45 degrees has a normal Z of about
                                            ' 0.707 and counts as sloped. A vertical wall (Z = 0)
                                            ' or a horizontal face (Z = 1 or -1) does not.
                                            FirstFacefound = True
                                            SlopedFace = True
                                        End If
                                    End If
                                End If
                            End Using
                        End If
                    End Using
                    ' If the sloped face was found exit out of the loop
                    If FirstFacefound = True Then Exit For
                Next
            End Using
            ' Nothing is added to Features and completed is left untouched when a sloped face was
            ' found.
            If SlopedFace = True Then Exit Sub
        End If

        ' A fresh Brep is built for the main pass because the one used for the slope test was
        ' disposed with its Using block.
        br = New Brep(solt)
        TopFace = False
        BottomFace = False

        ' The first test asks whether the machined part's Z range matches the solid's full height
        ' within 0.001. The second asks whether its XY box stays strictly inside the solid's box
        ' with more than 0.001 to spare on every side; the two answers select one of four paths.
        Using br
            'Check if the machined part runs from the top to the bottom of the solid
            If Abs(maxPt.Z - solextents.MaxPoint.Z) < 0.001 And Abs(minPt.Z - solextents.MinPoint.Z) < 0.001 Then
                'see if it is inside the part
                If minPt.X > solextents.MinPoint.X And minPt.Y > solextents.MinPoint.Y And Abs(minPt.X - solextents.MinPoint.X) > 0.001 _
                        And Abs(minPt.Y - solextents.MinPoint.Y) > 0.001 _
                            And maxPt.X < solextents.MaxPoint.X And maxPt.Y < solextents.MaxPoint.Y And Abs(maxPt.X - solextents.MaxPoint.X) > 0.001 _
                                And Abs(maxPt.Y - solextents.MaxPoint.Y) > 0.001 Then
                    ' Full-height cut fully inside the part, such as a through hole or an inner
                    ' cutout. The flags below carry state from one face to the next.
                    FirstFacefound = False
                    FullDepthFound = False
                    ' totcount marks how many features existed before this path, so the merge
                    ' check after the loop can find exactly the outlines added here.
                    totcount = Features.Count
                    faceNo = 0
                    TopCutFound = False
                    PartialRound = False
                    ' Faces are visited in Brep order. The loop ends early when FirstFacefound is
                    ' set: after a second full-depth loop, a zero depth, or the first outline in
                    ' feature-in-feature mode.
                    For Each face In br.Faces
                        Using face
                            If face.Loops.Count = 1 Then
                                'if 1 loop then check if it is a hole or pocket
                                lp = face.Loops(0)
                                Using lp
                                    ' MinPt_ and MaxPt_ are read after this call as the loop's
                                    ' lower and upper corners. plineptTF starts at the lower
                                    ' corner and is the plane origin for the outline.
                                    SupportFunctions.GetMinMaxOfLoop(lp, MinPt_, MaxPt_)
                                    plineptTF = MinPt_
                                    ' A loop passes when it has more than one vertex, or when it
                                    ' is a single edge whose X and Y spans differ by more than
                                    ' 0.01. For example, a 10 by 6 loop passes (difference 4),
                                    ' while a 10 by 10 one does not.
                                    If lp.Vertices.Count > 1 Or (lp.Edges.Count = 1 And Abs(Abs(MaxPt_.X - MinPt_.X) - Abs(MaxPt_.Y - MinPt_.Y)) > 0.01) Then
                                        ' a Minval of Z and a maxval of Z are required.
                                        SupportFunctions.GetMinMaxOfLoop(lp, MinPt_, MaxPt_)
                                        plineptTF = MinPt_
                                        ' Acceptance test. In feature-in-feature mode the loop
                                        ' must be flat within 0.001 * Units and lie nearer topZ
                                        ' (when ConsTopFace) or nearer botZ (otherwise). Without a
                                        ' bevel it must be flat at topZ or at botZ. With an
                                        ' internal bevel it must be at topZ when the taper runs
                                        ' down, or at botZ when it runs up. A bevel that is not
                                        ' internal is only accepted through the feature-in-feature
                                        ' test.
                                        If (FeatInFeat = True And ((ConsTopFace = True And Abs(MinPt_.Z - MaxPt_.Z) < 0.001 * Units And Abs(topZ - MaxPt_.Z) < Abs(botZ - MaxPt_.Z)) _
                                                        Or (ConsTopFace = False And Abs(MinPt_.Z - MaxPt_.Z) < 0.001 * Units And Abs(botZ - MinPt_.Z) < Abs(topZ - MinPt_.Z)))) _
                                                Or ((Beveldone = False And ((Abs(topZ - MaxPt_.Z) < 0.001 * Units And Abs(topZ - MinPt_.Z) < 0.001 * Units) _
                                                                         Or (Abs(botZ - MaxPt_.Z) < 0.001 * Units And Abs(botZ - MinPt_.Z) < 0.001 * Units))) _
                                                    Or (Beveldone = True And BevelInternal = True And ((BevelTaperUp = False And Abs(topZ - MaxPt_.Z) < 0.001 * Units And Abs(topZ - MinPt_.Z) < 0.001 * Units) _
                                                                         Or (BevelTaperUp = True And Abs(botZ - MaxPt_.Z) < 0.001 * Units And Abs(botZ - MinPt_.Z) < 0.001 * Units)))) Then

                                            ' foundcutout starts True and each of the following
                                            ' tests can clear it.
                                            foundcutout = True

                                            ' Loops shorter than 0.01 around are dropped as
                                            ' slivers.
                                            If lp.GetPerimeterLength() < 0.01 Then foundcutout = False

                                            ' The area is that of the whole face, computed to a
                                            ' 1e-6 tolerance. The tolerance actually reached is
                                            ' written to _tolAchieved.
                                            Dim loopArea As Double = face.GetArea(0.000001, _tolAchieved)

                                            'Find if loop is to small, but do not reject if the first edge is a curved entity
                                            If loopArea < 0.01 * Units Then
                                                ' A face under 0.01 * Units in area is still kept
                                                ' when its loop has two or more edges and the first
                                                ' edge is a circular or elliptical arc. Otherwise it
                                                ' is rejected; a small single-edge loop is not
                                                ' rejected by this test.
                                                If lp.Edges.Count >= 2 Then
                                                    'test if first edge is an arc/ellipse
                                                    edB = lp.Edges(0)
                                                    Using edB
                                                        arcedge = CType(edB.Curve, ExternalCurve3d)
                                                        Using arcedge
                                                            If arcedge.IsCircularArc = False And arcedge.IsEllipticalArc = False Then
                                                                foundcutout = False
                                                            End If
                                                        End Using
                                                    End Using
                                                End If
                                            End If

                                            If foundcutout = True Then
                                                ' The outline faces up when the loop is flat at topZ
                                                ' and down otherwise. This direction also chooses
                                                ' which branch of the top/bottom pairing below
                                                ' applies.
                                                If Abs(topZ - MaxPt_.Z) < 0.001 And Abs(topZ - MinPt_.Z) < 0.001 Then
                                                    vec = New Vector3d(0, 0, 1)
                                                Else
                                                    vec = New Vector3d(0, 0, -1)
                                                End If

                                                ' m starts as the full thickness, and actualm
                                                ' carries that value into the depth analysis.
                                                m = Abs(topZ - botZ)
                                                actualm = m

                                                ' GetDepthCornerRadiusChamferAngleWidth fills
                                                ' actualm, Rd, chDepth and chAngle for this loop. Rd
                                                ' above zero signals a corner radius, and chDepth
                                                ' above zero signals a chamfer.
                                                Call GetDepthCornerRadiusChamferAngleWidth(lp, actualm, Rd, q, chDepth, chAngle, vec, True)

                                                ' In feature-in-feature mode the measured depth is
                                                ' not used here; m is replaced further down by the
                                                ' distance to the solid's face.
                                                If FeatInFeat = False Then
                                                    m = actualm
                                                End If

                                                editdimention = ""
                                                ' A radius makes the radius itself the depth and
                                                ' adds _RND_ plus the radius to the layer name.
                                                If Rd > 0 Then
                                                    m = Rd
                                                    editdimention = "_RND_" & FormatNumber(ConvertToMeasure(Rd), Settings.Decs)
                                                End If

                                                ' This test runs after the radius test, so a loop
                                                ' with both a radius and a chamfer ends up with m =
                                                ' chAngle and only the _CHF_ suffix. The chamfer
                                                ' depth is printed with two decimals, and the angle
                                                ' value with Settings.Decs decimals.
                                                If chDepth > 0 Then
                                                    m = chAngle
                                                    editdimention = "_CHF_" & FormatNumber(chDepth, 2) & "_" & FormatNumber(ConvertToMeasure(chAngle), Settings.Decs)
                                                End If

                                                ' Only one full-depth outline is drawn. For example,
                                                ' with topZ 18 and botZ 0 the first loop of depth 18
                                                ' is lifted to Z 18 and given an upward normal. A
                                                ' second loop of depth 18 sets FirstFacefound with m
                                                ' = 0, so nothing is drawn and the face loop ends.
                                                If Abs(m - Abs(topZ - botZ)) < 0.001 Then
                                                    If FullDepthFound = True Then
                                                        FirstFacefound = True
                                                        m = 0
                                                    Else
                                                        plineptTF = New Point3d(plineptTF.X, plineptTF.Y, topZ)
                                                        vec = New Vector3d(0, 0, 1)
                                                        FullDepthFound = True
                                                    End If
                                                End If

                                                ' FirstFacefound at this point means the duplicate
                                                ' full-depth case above. That loop is marked as not
                                                ' found so it is not drawn.
                                                If FirstFacefound = False Then
                                                    If FeatInFeat = True Then
                                                        If ConsTopFace = True Then
                                                            ' For feature in feature, the outline is moved to
                                                            ' the solid's top face, and the depth runs from
                                                            ' there to the far side of the machined part.
                                                            ' Example: solid top at Z 18 and botZ 6 give m = |18
                                                            ' - 6| = 12.
                                                            m = Abs(solextents.MaxPoint.Z - botZ)
                                                            plineptTF = New Point3d(plineptTF.X, plineptTF.Y, solextents.MaxPoint.Z)
                                                            vec = New Vector3d(0, 0, 1)
                                                            pln = New Plane(plineptTF, vec)
                                                        Else
                                                            ' The same rule applies for the bottom: with the
                                                            ' solid's bottom at Z 0 and topZ 12, m = |0 - 12| =
                                                            ' 12. The outline goes to the solid's bottom with a
                                                            ' downward normal.
                                                            m = Abs(solextents.MinPoint.Z - topZ)
                                                            plineptTF = New Point3d(plineptTF.X, plineptTF.Y, solextents.MinPoint.Z)
                                                            vec = New Vector3d(0, 0, -1)
                                                            pln = New Plane(plineptTF, vec)
                                                        End If
                                                    Else
                                                        ' Outside feature-in-feature mode the plane sits at
                                                        ' the loop's lower corner (or at topZ for a
                                                        ' full-depth loop), with the normal chosen above.
                                                        pln = New Plane(plineptTF, vec)
                                                    End If

                                                    'collect the curves of the edges which make up the loop
                                                    lpCut = New Collection

                                                    ' Each edge curve is cloned because the Using blocks
                                                    ' dispose the originals. Degenerate edges are
                                                    ' skipped. A B-rep exception stops the collection
                                                    ' and keeps the curves gathered so far.
                                                    Try
                                                        For Each edB In lp.Edges
                                                            Using edB
                                                                'get the clone of the edge curve
                                                                Using cc As Curve3d = edB.Curve
                                                                    If Not IsNothing(cc) Then
                                                                        Dim crv As Curve3d = cc
                                                                        entc3d = cc
                                                                        If Not crv.IsDegenerate(entc3d) Then
                                                                            lpCut.Add(cc.Clone)
                                                                        End If
                                                                    End If
                                                                End Using
                                                            End Using
                                                        Next
                                                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                                                    End Try

                                                    ' convert loop to a closed polyline/or circle entity
                                                    cu = SupportFunctions.ConvertLoopToEntity(lpCut, pln, False)
                                                    ' The plane and the cloned curves are not read again
                                                    ' after conversion, so they are disposed here.
                                                    pln.Dispose()
                                                    ' free the curves collected from the loop
                                                    For Each c3d As Curve3d In lpCut
                                                        c3d.Dispose()
                                                    Next

                                                    ' The area test runs on a clone so that disposing wf
                                                    ' leaves cu intact for drawing.
                                                    wf = CType(cu.Clone, Curve)

                                                    Using wf
                                                        foundcutout = True
                                                        ' An outline under 0.001 in area is dropped unless
                                                        ' the part is embossed. This also clears
                                                        ' FullDepthFound, so a later full-depth loop can
                                                        ' still be drawn.
                                                        If wf.Area < 0.001 And emBossed = False Then
                                                            foundcutout = False
                                                            FullDepthFound = False
                                                        End If
                                                    End Using
                                                Else
                                                    foundcutout = False
                                                End If

                                                'cutout is a closed polyline or circle
                                                If foundcutout = True Then

                                                    ' Pairing of opposite-side cuts. It applies to a
                                                    ' downward loop, or to any loop once a bottom cut
                                                    ' has been drawn, when the part is not rounded. The
                                                    ' loop's XY box must also lie within the machined
                                                    ' part's minPt/maxPt box, with each side inside or
                                                    ' equal within 0.001.
                                                    If (vec.Z < 0 Or PartialRound = True) And FirstFacefound = False And _Rounded = False Then
                                                        If ((Abs(minPt.X - MinPt_.X) > 0.001 And MinPt_.X > minPt.X) Or Abs(minPt.X - MinPt_.X) < 0.001) And ((Abs(maxPt.X - MaxPt_.X) > 0.001 And MaxPt_.X < maxPt.X) Or Abs(maxPt.X - MaxPt_.X) < 0.001) And
                                                             ((Abs(minPt.Y - MinPt_.Y) > 0.001 And MinPt_.Y > minPt.Y) Or Abs(minPt.Y - MinPt_.Y) < 0.001) And ((Abs(maxPt.Y - MaxPt_.Y) > 0.001 And MaxPt_.Y < maxPt.Y) Or Abs(maxPt.Y - MaxPt_.Y) < 0.001) Then
                                                            ' A top cut is already in Features. Either this
                                                            ' outline is drawn through the full thickness, or
                                                            ' the top cut just drawn is deepened.
                                                            If TopCutFound = True Then
                                                                If cu.GetType().Name.ToUpper() = "POLYLINE" Then
                                                                    tf = CType(cu, Polyline)
                                                                    ' For example, with a top cut of area 400 and this
                                                                    ' outline of area 100, m becomes the full thickness,
                                                                    ' so the smaller opening is cut all the way through.
                                                                    If TestArea > tf.Area Then
                                                                        m = Abs(topZ - botZ)
                                                                    Else
                                                                        ' Otherwise Features' last item (1-based Collection)
                                                                        ' is taken as the partner.
                                                                        cutPartner = CType(Features(Features.Count), Entity)
                                                                        If cutPartner.GetType().Name.ToUpper() = "POLYLINE" Then
                                                                            tf = CType(cutPartner, Polyline)
                                                                            ' The test passes when the partner's depth plus m is
                                                                            ' not more than the full thickness plus 0.01 *
                                                                            ' Units. For example, 8 + 10 against 18 passes, and
                                                                            ' the partner becomes a full-depth CutOut.
                                                                            If Abs(Abs(tf.Thickness) + m) - Abs(topZ - botZ) < 0.01 * Units Then
                                                                                tf.Thickness = -Abs(topZ - botZ)
                                                                                ln = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(Abs(topZ - botZ)), Settings.Decs, , , TriState.False) & editdimention
                                                                                'if the layer does not exist then add it.
                                                                                If LT.Has(ln) = False Then
                                                                                    ' Layers are created on demand inside Trans. A name
                                                                                    ' already in LT is reused, so outlines of the same
                                                                                    ' kind and size share one layer.
                                                                                    ltr = New LayerTableRecord()
                                                                                    ltr.Name = ln
                                                                                    LT.Add(ltr)
                                                                                    Trans.AddNewlyCreatedDBObject(ltr, True)
                                                                                End If
                                                                                tf.Layer = ln
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            ElseIf PartialRound = True Then
                                                                ' A bottom cut was drawn before. If the earlier
                                                                ' bottom area CutOutAr is larger than this outline,
                                                                ' the last feature is reset to the depth first
                                                                ' measured, ParABCut, and moved to a PktCutOut layer
                                                                ' of that depth.
                                                                tf = TryCast(cu, Polyline)
                                                                If tf IsNot Nothing AndAlso CutOutAr > tf.Area Then
                                                                    cutPartner = CType(Features(Features.Count), Entity)
                                                                    If cutPartner.GetType().Name.ToUpper() = "POLYLINE" Then
                                                                        tf = CType(cutPartner, Polyline)
                                                                        tf.Thickness = -ParABCut
                                                                        ln = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(ParABCut), Settings.Decs, , , TriState.False) & editdimention
                                                                        'if the layer does not exist then add it.
                                                                        If LT.Has(ln) = False Then
                                                                            ltr = New LayerTableRecord()
                                                                            ltr.Name = ln
                                                                            LT.Add(ltr)
                                                                            Trans.AddNewlyCreatedDBObject(ltr, True)
                                                                        End If
                                                                        tf.Layer = ln
                                                                    End If
                                                                    tf = CType(cu, Polyline)
                                                                    ' If this depth and ParABCut together reach the full
                                                                    ' thickness, this outline becomes a through cut. For
                                                                    ' example, 12 + 6 against 18 gives m = 18.
                                                                    If Abs(Abs(m) + ParABCut) - Abs(topZ - botZ) < 0.01 * Units Then
                                                                        m = Abs(topZ - botZ)
                                                                    End If
                                                                End If
                                                            Else
                                                                ' First bottom cut: its measured depth is stored in
                                                                ' ParABCut for the pairing above, and the outline is
                                                                ' drawn at full thickness. For example, a depth of 6
                                                                ' in an 18 thick part stores 6 and draws 18.
                                                                ParABCut = Abs(m)
                                                                m = Abs(topZ - botZ)
                                                            End If
                                                        End If
                                                    End If

                                                    ' A depth under 0.01 ends the whole face scan unless
                                                    ' the part is embossed. The unused entity is
                                                    ' disposed first.
                                                    If m < 0.01 And emBossed = False Then
                                                        FirstFacefound = True
                                                        cu.Dispose()
                                                        Exit For
                                                    End If

                                                    ' CutOut is used when the depth equals the full
                                                    ' height (the solid's height in feature-in-feature
                                                    ' mode, topAc otherwise); any other depth gives
                                                    ' PktCutOut. TriState.False turns off digit
                                                    ' grouping, so a value like 1250 prints without a
                                                    ' thousands separator.
                                                    If FeatInFeat = True Then
                                                        If Abs(Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z) - m) < 0.001 * Units Then
                                                            ln = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                        Else
                                                            ln = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                        End If
                                                    ElseIf Abs(topAc - m) < 0.001 * Units Then
                                                        ln = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                    Else
                                                        ln = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                    End If
                                                    'if the layer does not exist then add it.
                                                    If LT.Has(ln) = False Then
                                                        ltr = New LayerTableRecord()
                                                        ltr.Name = ln
                                                        LT.Add(ltr)
                                                        Trans.AddNewlyCreatedDBObject(ltr, True)
                                                    End If

                                                    ' The type test uses the class name, so only
                                                    ' Polyline takes this branch; everything else is
                                                    ' cast to Circle.
                                                    If cu.GetType().Name.ToUpper() = "POLYLINE" Then
                                                        tf = CType(cu, Polyline)

                                                        ' Contains("CUTOUT") also matches PKTCUTOUT, so both
                                                        ' cut kinds qualify. The test needs a radius, a
                                                        ' depth within 0.1 * Units of that radius, and an
                                                        ' _RND layer. The outline is then shrunk by the
                                                        ' radius.
                                                        If m > 0 And Rd > 0 And Abs(m - Rd) < 0.1 * Units And ln.ToUpper().Contains("CUTOUT") And ln.ToUpper().Contains("_RND") Then
                                                            Call ScrubPlineForDuplicatePoints(tf)
                                                            Call SupportFunctions.MakePlineInCCWDir(tf, New Point3d)

                                                            If tf.Normal.Z < 0 Then
                                                                tf.ReverseCurve()
                                                            End If

                                                            ' The normal's Z is read after the reversal, and the
                                                            ' offset distance -Rd * NormalZ uses that sign.
                                                            Dim NormalZ As Double = tf.Normal.Z
                                                            Dim poc As Polyline = CType(tf.Clone, Polyline)

                                                            'Remove rounded area after offsetting the pline
                                                            obc = tf.GetOffsetCurves(-Rd * tf.Normal.Z)
                                                            ' If the offset gives no curve, tf is left as it was
                                                            ' and the spare clone poc is disposed.
                                                            If obc.Count > 0 Then
                                                                tf.Dispose()
                                                                tf = CType(obc.Item(0).Clone, Polyline)
                                                                obc.Dispose()

                                                                If NormalZ < 0 Then
                                                                    ' With a downward normal, an offset result larger
                                                                    ' than the original means it grew instead of
                                                                    ' shrinking. In that case the untouched clone is
                                                                    ' offset by -Rd, and that result is used.
                                                                    If tf.Area > poc.Area Then
                                                                        obc = poc.GetOffsetCurves(-Rd)
                                                                        If obc.Count > 0 Then
                                                                            poc.Dispose()
                                                                            tf = CType(obc.Item(0).Clone, Polyline)
                                                                            obc.Dispose()
                                                                        End If
                                                                    Else
                                                                        poc.Dispose()
                                                                    End If
                                                                Else
                                                                    poc.Dispose()
                                                                End If
                                                            Else
                                                                poc.Dispose()
                                                            End If
                                                        End If

                                                        'check if cutout extension is needed
                                                        If Not (Rd > 0 Or chAngle > 0) Then
                                                            ' The cutout extension is applied only when there is
                                                            ' neither a radius nor a chamfer angle. The extended
                                                            ' result replaces tf as a clone, and the returned
                                                            ' entity is disposed.
                                                            cutPartner = SupportFunctions.ExtendCutOutUsingProfile(tf, Rd, chAngle, PerpendPart)
                                                            tf = CType(cutPartner.Clone, Polyline)
                                                            cutPartner.Dispose()
                                                        End If

                                                        tf.Layer = ln
                                                        ' A negative Thickness extrudes the outline opposite
                                                        ' its normal by the cut depth. For example, m = 12
                                                        ' gives Thickness -12.
                                                        tf.Thickness = -m
                                                        'add the polyline to the acad database
                                                        BTR.AppendEntity(tf)
                                                        Trans.AddNewlyCreatedDBObject(tf, True)

                                                        ' The entity is taken again from the transaction,
                                                        ' opened for write, before being moved from the
                                                        ' local frame into the drawing frame.
                                                        tf = CType(Trans.GetObject(tf.ObjectId, OpenMode.ForWrite), Polyline)
                                                        'To return back to normal coordinate system (ie follow the flip and the rotation)
                                                        tf.TransformBy(mat)
                                                        Features.Add(tf)
                                                        ' The area and the side are recorded for the next
                                                        ' loop's pairing. A downward outline sets
                                                        ' PartialRound and CutOutAr; an upward one sets
                                                        ' TopCutFound and TestArea.
                                                        If vec.Z < 0 Then
                                                            PartialRound = True
                                                            CutOutAr = tf.Area
                                                        Else
                                                            TopCutFound = True
                                                            TestArea = tf.Area
                                                        End If

                                                    Else
                                                        ' This branch assumes cu is a Circle.
                                                        circ = CType(cu, Circle)

                                                        ' A circle is offset only when the depth matches the
                                                        ' radius within 0.001 * Units, which is tighter than
                                                        ' the 0.1 * Units used for polylines. The sign of
                                                        ' the offset follows vec.Z.
                                                        If m > 0 And Rd > 0 And Abs(m - Rd) < 0.001 * Units And ln.ToUpper().Contains("CUTOUT") And ln.ToUpper().Contains("_RND") Then
                                                            obc = circ.GetOffsetCurves(-Rd * vec.Z)
                                                            If obc.Count > 0 Then
                                                                circ.Dispose()
                                                                circ = CType(obc.Item(0).Clone, Circle)
                                                                obc.Dispose()
                                                            End If
                                                        End If

                                                        circ.Layer = ln
                                                        circ.Thickness = -m

                                                        'add the circle to the acad database
                                                        BTR.AppendEntity(circ)
                                                        Trans.AddNewlyCreatedDBObject(circ, True)

                                                        circ = CType(Trans.GetObject(circ.ObjectId, OpenMode.ForWrite), Circle)

                                                        'To return back to normal coordinate system (ie follow the flip and the rotation)
                                                        circ.TransformBy(mat)
                                                        Features.Add(circ)
                                                    End If

                                                    ' In feature-in-feature mode only the first outline
                                                    ' is drawn.
                                                    If FeatInFeat = True Then
                                                        FirstFacefound = True
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End Using
                            End If
                        End Using
                        ' Stops the face scan after a duplicate full-depth loop, a depth of zero,
                        ' or the first feature-in-feature outline.
                        If FirstFacefound = True Then
                            Exit For
                        End If
                        faceNo += 1
                    Next

                    ' Check if the two cutouts of a rounded or chamfered profile make one through cutout
                    If Rd > 0 Or chAngle > 0 Then
                        ' With a radius or chamfer, exactly two new outlines may be the two halves
                        ' of one through cut. In that case a third, full-depth CutOut is appended;
                        ' the two halves stay in Features.
                        If Features.Count - totcount = 2 Then
                            Dim Pline1 As Polyline
                            Dim Pline2 As Polyline

                            ' Collection items are 1-based, so totcount + 1 and totcount + 2 are
                            ' the two outlines added by this path.
                            Dim Entity1 As Entity = CType(Features(totcount + 1), Entity)
                            Dim Entity2 As Entity = CType(Features(totcount + 2), Entity)
                            If Entity1.GetType().Name.ToUpper() = "POLYLINE" And Entity2.GetType().Name.ToUpper() = "POLYLINE" Then
                                Pline1 = CType(Entity1.Clone, Polyline)
                                Pline2 = CType(Entity2.Clone, Polyline)
                                ' The clones are moved back into the local frame so their Z can be
                                ' compared with topZ.
                                Pline1.TransformBy(mat.Inverse())
                                Pline2.TransformBy(mat.Inverse())
                                ' The halves qualify when their depths match within 0.001 * Units
                                ' or both are on RND layers, the first is shallower than the part,
                                ' and their lengths match within 0.001 * Units. For example, two
                                ' 6-deep halves of equal length in an 18-thick part qualify.
                                If (Abs(Abs(Pline1.Thickness) - Abs(Pline2.Thickness)) < 0.001 * Units Or (Pline1.Layer.ToUpper().Contains("RND") And Pline2.Layer.ToUpper().Contains("RND"))) _
                                    AndAlso Abs(Pline1.Thickness) < Abs(topZ - botZ) _
                                    AndAlso Abs(Pline1.Length - Pline2.Length) < 0.001 * Units Then
                                    m = Abs(topZ - botZ)
                                    ln = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False)
                                    ' The half whose start point lies at topZ is used as the
                                    ' through-cut outline, so the new feature starts on the top
                                    ' face.
                                    If Abs(Pline1.StartPoint.Z - topZ) < 0.001 * Units Then
                                        tf1 = CType(Pline1.Clone, Polyline)
                                    Else
                                        tf1 = CType(Pline2.Clone, Polyline)
                                    End If

                                    If LT.Has(ln) = False Then
                                        ltr = New LayerTableRecord()
                                        ltr.Name = ln
                                        LT.Add(ltr)
                                        Trans.AddNewlyCreatedDBObject(ltr, True)
                                    End If

                                    tf1.Layer = ln
                                    tf1.Thickness = -m

                                    BTR.AppendEntity(tf1)
                                    Trans.AddNewlyCreatedDBObject(tf1, True)

                                    tf1 = CType(Trans.GetObject(tf1.ObjectId, OpenMode.ForWrite), Polyline)
                                    'To return back to normal coordinate system (ie follow the flip and the rotation)
                                    tf1.TransformBy(mat)
                                    Features.Add(tf1)
                                End If
                                ' Only the two local-frame clones are disposed. The entities
                                ' already in Features are not changed.
                                Pline1.Dispose()
                                Pline2.Dispose()
                            End If
                        End If
                    End If

                Else

                    'The machined part runs through the solid and reaches its outside
                    faceNo = 0
                    ' Full-height cut that reaches the outside of the part, such as a notch or an
                    ' edge cutout. Every face is visited, and only its first loop is checked
                    ' before acceptance.
                    FirstFacefound = False
                    For Each face In br.Faces
                        ' FullCut is reset per face. It marks a single-loop cut through the whole
                        ' part and gates the HMI edge handling.
                        FullCut = False
                        Using face
                            ' A single-vertex loop counts as curved when its first edge reports an
                            ' elliptical arc or a NURB curve. A B-rep exception while probing
                            ' disposes the loop and skips the face.
                            LoopError = False
                            lp = face.Loops(0)
                            CurvedLoop = False
                            Try
                                If lp.Vertices.Count = 1 Then
                                    edB = lp.Edges(0)
                                    arcedge = CType(edB.Curve, ExternalCurve3d)
                                    Using arcedge
                                        If arcedge.IsEllipticalArc Or arcedge.IsNurbCurve Then
                                            CurvedLoop = True
                                        End If
                                    End Using
                                End If
                            Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                                lp.Dispose()
                                LoopError = True
                            End Try

                            ' Loops with more than one vertex, or curved single-vertex loops, go
                            ' on. Other single-vertex loops are ignored.
                            If LoopError = False AndAlso (lp.Vertices.Count > 1 Or CurvedLoop) Then
                                Using lp
                                    SupportFunctions.GetMinMaxOfLoop(lp, MinPt_, MaxPt_)

                                    ' The test mirrors the one in the inside path but uses
                                    ' untfactor as tolerance. It also refuses bottom loops once
                                    ' TopFace is set and top loops once BottomFace is set, so only
                                    ' one side of a through cut produces outlines.
                                    If (FeatInFeat = True And ((ConsTopFace = True And Abs(MinPt_.Z - MaxPt_.Z) < untfactor And Abs(topZ - MaxPt_.Z) < Abs(botZ - MaxPt_.Z)) _
                                                    Or (ConsTopFace = False And Abs(MinPt_.Z - MaxPt_.Z) < untfactor And Abs(botZ - MinPt_.Z) < Abs(topZ - MinPt_.Z)))) _
                                            Or ((Beveldone = False And ((Abs(topZ - MaxPt_.Z) < untfactor And Abs(topZ - MinPt_.Z) < untfactor And BottomFace = False) _
                                                                     Or (Abs(botZ - MaxPt_.Z) < untfactor And Abs(botZ - MinPt_.Z) < untfactor And TopFace = False))) _
                                                Or (Beveldone = True And BevelInternal = True And ((BevelTaperUp = False And Abs(topZ - MaxPt_.Z) < untfactor And Abs(topZ - MinPt_.Z) < untfactor And BottomFace = False) _
                                                                     Or (BevelTaperUp = True And Abs(botZ - MaxPt_.Z) < untfactor And Abs(botZ - MinPt_.Z) < untfactor And TopFace = False)))) Then
                                        ' The same sliver and small-area tests as the inside path
                                        ' follow.
                                        foundcutout = True

                                        If lp.GetPerimeterLength() < 0.01 Then foundcutout = False

                                        Dim loopArea As Double = face.GetArea(0.000001, _tolAchieved)

                                        'Find if loop is to small, but do not reject if the first edge is a curved entity
                                        If loopArea < 0.01 * Units Then
                                            If lp.Edges.Count >= 2 Then
                                                'test if first edge is an arc/ellipse
                                                edB = lp.Edges(0)
                                                Using edB
                                                    arcedge = CType(edB.Curve, ExternalCurve3d)
                                                    Using arcedge
                                                        If arcedge.IsCircularArc = False And arcedge.IsEllipticalArc = False Then
                                                            foundcutout = False
                                                        End If
                                                    End Using
                                                End Using
                                            End If
                                        End If

                                        If foundcutout = True Then
                                            ' The outline faces up when the loop is flat at topZ
                                            ' and down otherwise.
                                            If Abs(topZ - MaxPt_.Z) < 0.001 And Abs(topZ - MinPt_.Z) < 0.001 Then
                                                vec = New Vector3d(0, 0, 1)
                                            Else
                                                vec = New Vector3d(0, 0, -1)
                                            End If

                                            ' m starts at the machined part's Z height.
                                            objc = New Collection
                                            m = Abs(maxPt.Z - minPt.Z)

                                            ' A face with one loop processes only that loop. For a
                                            ' face with islands, only the interior loops are
                                            ' collected, so the outer boundary is not drawn here.
                                            If face.Loops.Count = 1 Then
                                                objc.Add(0)
                                            Else
                                                'There are islands in the face (2 or more loops), cut the inner loops
                                                For loopindex = 0 To face.Loops.Count - 1
                                                    lp = face.Loops(loopindex)
                                                    Using lp
                                                        If lp.LoopType = LoopType.LoopInterior Then
                                                            objc.Add(loopindex)
                                                        End If
                                                    End Using
                                                Next
                                            End If

                                            ' Findhl set inside the loop below stops drawing for
                                            ' the rest of this face's loops.
                                            Findhl = False
                                            For Each lpindex In objc
                                                lp = face.Loops(lpindex)
                                                ' Each loop starts again from the full machined
                                                ' height.
                                                m = Abs(maxPt.Z - minPt.Z)
                                                actualm = m
                                                Using lp
                                                    Call GetDepthCornerRadiusChamferAngleWidth(lp, actualm, Rd, q, chDepth, chAngle, vec, True)
                                                    If FeatInFeat = False Then
                                                        m = actualm
                                                    End If

                                                    editdimention = ""
                                                    ' A radius larger than the depth only adds the _RND_
                                                    ' suffix and keeps m. A smaller radius becomes the
                                                    ' depth. For example, Rd 20 with m 18 keeps 18,
                                                    ' while Rd 3 sets m to 3.
                                                    If Rd > 0 And Rd > m Then
                                                        editdimention = "_RND_" & FormatNumber(ConvertToMeasure(Rd), Settings.Decs, , , TriState.False)
                                                    ElseIf Rd > 0 Then
                                                        m = Rd
                                                        editdimention = "_RND_" & FormatNumber(ConvertToMeasure(Rd), Settings.Decs, , , TriState.False)
                                                    End If

                                                    If chDepth > 0 Then
                                                        m = chAngle
                                                        editdimention = "_CHF_" & FormatNumber(chDepth, 2) & "_" & FormatNumber(ConvertToMeasure(chAngle), Settings.Decs, , , TriState.False)
                                                    End If

                                                    ' A depth under 0.01 (unless embossed) marks the
                                                    ' work as completed and suppresses drawing for the
                                                    ' remaining loops of this face.
                                                    If m < 0.01 And emBossed = False Then
                                                        completed = True
                                                        Findhl = True
                                                    End If

                                                    If Findhl = False Then
                                                        ' The plane origin is the first vertex of the loop's
                                                        ' first edge, not the loop's lower corner as in the
                                                        ' inside path.
                                                        plineptTF = lp.Edges(0).Vertex1.Point
                                                        pln = New Plane(plineptTF, vec)
                                                        ' In feature-in-feature mode the outline goes to the
                                                        ' solid's top or bottom face. The depth runs from
                                                        ' that face to the far side of the machined part, as
                                                        ' in the inside path.
                                                        If FeatInFeat = True Then
                                                            If ConsTopFace = True Then
                                                                m = Abs(solextents.MaxPoint.Z - botZ)
                                                                plineptTF = New Point3d(plineptTF.X, plineptTF.Y, solextents.MaxPoint.Z)
                                                                vec = New Vector3d(0, 0, 1)
                                                                pln = New Plane(plineptTF, vec)
                                                            Else
                                                                m = Abs(solextents.MinPoint.Z - topZ)
                                                                plineptTF = New Point3d(plineptTF.X, plineptTF.Y, solextents.MinPoint.Z)
                                                                vec = New Vector3d(0, 0, -1)
                                                                pln = New Plane(plineptTF, vec)
                                                            End If
                                                        Else
                                                            pln = New Plane(plineptTF, vec)
                                                        End If

                                                        ' Naming for a single-loop face. A depth shorter
                                                        ' than topAc (by more than 0.001) is a pocket cut,
                                                        ' or an EmBossed outline without a dimension suffix
                                                        ' when the part is embossed.
                                                        If face.Loops.Count = 1 Then
                                                            If Abs(m) < topAc And Abs(Abs(m) - topAc) > 0.001 Then
                                                                If emBossed = True Then
                                                                    ln = "EmBossed" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False)
                                                                Else
                                                                    ln = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                                End If
                                                            ElseIf FeatInFeat = True Then
                                                                If Abs(topAc) - Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z) > 0.001 Then
                                                                    ln = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                                    FullCut = True
                                                                Else
                                                                    ln = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                                    FullCut = True
                                                                End If
                                                            Else
                                                                ' Otherwise the loop is a CutOut, and it counts as a
                                                                ' full cut when its depth equals topAc within 0.001.
                                                                ln = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                                If Abs(Abs(m) - topAc) < 0.001 Then
                                                                    FullCut = True
                                                                End If
                                                            End If
                                                        Else
                                                            ' Loops of a face with islands are always named
                                                            ' Profile.
                                                            ln = "Profile" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                        End If

                                                        'collect the curves of the edges which make up the loop
                                                        lpCut = New Collection

                                                        Try
                                                            For Each edB In lp.Edges
                                                                Using edB
                                                                    'get the clone of the edge curve
                                                                    Using cc As Curve3d = edB.Curve
                                                                        If Not IsNothing(cc) Then
                                                                            Dim crv As Curve3d = cc
                                                                            entc3d = cc
                                                                            If Not crv.IsDegenerate(entc3d) Then
                                                                                lpCut.Add(cc.Clone)
                                                                            End If
                                                                        End If
                                                                    End Using
                                                                End Using
                                                            Next
                                                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                                                        End Try

                                                        ' convert loop to a closed polyline/or circle entity
                                                        cu = SupportFunctions.ConvertLoopToEntity(lpCut, pln, False)
                                                        pln.Dispose()
                                                        ' free the curves collected from the loop
                                                        For Each c3d As Curve3d In lpCut
                                                            c3d.Dispose()
                                                        Next

                                                        ' As in the inside path, outlines under 0.001 in
                                                        ' area are dropped unless the part is embossed.
                                                        wf = CType(cu.Clone, Curve)
                                                        Using wf
                                                            foundcutout = True
                                                            If wf.Area < 0.001 And emBossed = False Then
                                                                foundcutout = False
                                                            End If
                                                        End Using

                                                        If foundcutout = True Then
                                                            If ln.ToUpper().StartsWith("CUTOUT") And face.Loops.Count = 1 And Abs(topAc - Abs(m)) < 0.001 * Units And (Settings.OutSideClosedShape Or Settings.OutSideOpenShape Or Settings.OutSideSplitOpenShape) Then
                                                                ' Each enabled shape starts from its own clone of
                                                                ' the converted outline, so the closed, open and
                                                                ' split outputs do not change one another.
                                                                Dim cutClone As Entity = CType(cu.Clone, Entity)
                                                                Dim cutLayer As String = ln
                                                                Dim perpend As Boolean

                                                                If Settings.OutSideClosedShape Then
                                                                    If Settings.CutOutExtension > 0 Then
                                                                        ' With a CutOutExtension set, the closed shape is
                                                                        ' extended with zero radius and zero chamfer before
                                                                        ' it is drawn.
                                                                        cu = CType(cutClone.Clone, Entity)
                                                                        perpend = False
                                                                        cutPartner = SupportFunctions.ExtendCutOutUsingProfile(cu, 0, 0, perpend)
                                                                        cu = CType(cutPartner.Clone, Entity)
                                                                        cutPartner.Dispose()
                                                                    Else
                                                                        cu = CType(cutClone.Clone, Entity)
                                                                    End If
                                                                    If IsNothing(cu) Then
                                                                        foundcutout = False
                                                                    Else
                                                                        ' For an HMI application, a three-edge through loop
                                                                        ' is reduced to one straight edge. Angles are folded
                                                                        ' into 0..PI first. Each test accepts an angle
                                                                        ' within 0.01 of PI/2. The first pair
                                                                        ' that passes selects the edge that does not form
                                                                        ' that angle.
                                                                        If FullCut And Settings.HMIApplication And face.Loops.Count = 1 And lp.Edges.Count = 3 Then
                                                                            edB = lp.Edges(0)
                                                                            Dim edge2 As Autodesk.AutoCAD.BoundaryRepresentation.Edge = lp.Edges(1)
                                                                            Dim edge3 As Autodesk.AutoCAD.BoundaryRepresentation.Edge = lp.Edges(2)
                                                                            Dim angle1 As Double = SupportFunctions.GetAngleBetweenEdges(edB, edge2)
                                                                            Dim angle2 As Double = SupportFunctions.GetAngleBetweenEdges(edB, edge3)
                                                                            Dim angle3 As Double = SupportFunctions.GetAngleBetweenEdges(edge2, edge3)
                                                                            If angle1 > PI Then angle1 -= PI
                                                                            If angle2 > PI Then angle2 -= PI
                                                                            If angle3 > PI Then angle3 -= PI
                                                                            If Abs(angle1 - PI / 2) < 0.01 Then
                                                                                tf = New Polyline
                                                                                tf.AddVertexAt(0, New Point2d(edge3.Vertex1.Point.X, edge3.Vertex1.Point.Y), 0, 0, 0)
                                                                                tf.AddVertexAt(1, New Point2d(edge3.Vertex2.Point.X, edge3.Vertex2.Point.Y), 0, 0, 0)
                                                                            ElseIf Abs(angle2 - PI / 2) < 0.01 Then
                                                                                tf = New Polyline
                                                                                tf.AddVertexAt(0, New Point2d(edge2.Vertex1.Point.X, edge2.Vertex1.Point.Y), 0, 0, 0)
                                                                                tf.AddVertexAt(1, New Point2d(edge2.Vertex2.Point.X, edge2.Vertex2.Point.Y), 0, 0, 0)
                                                                            ElseIf Abs(angle3 - PI / 2) < 0.01 Then
                                                                                tf = New Polyline
                                                                                tf.AddVertexAt(0, New Point2d(edB.Vertex1.Point.X, edB.Vertex1.Point.Y), 0, 0, 0)
                                                                                tf.AddVertexAt(1, New Point2d(edB.Vertex2.Point.X, edB.Vertex2.Point.Y), 0, 0, 0)
                                                                            End If
                                                                            ' Features' first item is taken as the reference
                                                                            ' outline of the part. A local-frame clone of it is
                                                                            ' passed with the chosen straight edge to
                                                                            ' FindAngledFeatureSide.
                                                                            firstFeature = CType(CType(Features(1), Entity).Clone, Polyline)
                                                                            firstFeature.TransformBy(mat.Inverse())
                                                                            ' FindAngledFeatureSide returns the side text used
                                                                            ' in the layer name and sets ReverseSide. When
                                                                            ' ReverseSide is set, the edge polyline's direction
                                                                            ' is flipped.
                                                                            angledSide = FindAngledFeatureSide(firstFeature, tf, ReverseSide)
                                                                            firstFeature.Dispose()
                                                                            If ReverseSide Then
                                                                                tf.ReverseCurve()
                                                                            End If
                                                                            ' HMI layer names contain neither CutPlaneLayerName
                                                                            ' nor a dimension suffix, only the side and the
                                                                            ' depth.
                                                                            ln = "HMIAngledCutout" & angledSide & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs)
                                                                        Else
                                                                            ' Otherwise the closed outline is used as is, turned
                                                                            ' counter-clockwise about the origin point passed
                                                                            ' in.
                                                                            tf = CType(cu, Polyline)
                                                                            Call SupportFunctions.MakePlineInCCWDir(tf, New Point3d)
                                                                        End If
                                                                        'if the layer does not exist then add it.
                                                                        If LT.Has(ln) = False Then
                                                                            ltr = New LayerTableRecord()
                                                                            ltr.Name = ln
                                                                            LT.Add(ltr)
                                                                            Trans.AddNewlyCreatedDBObject(ltr, True)
                                                                        End If
                                                                        If Abs(topZ - MaxPt_.Z) < 0.001 * Units And Abs(topZ - MinPt_.Z) < 0.001 * Units Then
                                                                            TopFace = True
                                                                        ElseIf Abs(botZ - MaxPt_.Z) < 0.001 * Units And Abs(botZ - MinPt_.Z) < 0.001 * Units Then
                                                                            BottomFace = True
                                                                        End If
                                                                        tf.Layer = ln
                                                                        tf.Thickness = -m
                                                                        BTR.AppendEntity(tf)
                                                                        Trans.AddNewlyCreatedDBObject(tf, True)
                                                                        tf = CType(Trans.GetObject(tf.ObjectId, OpenMode.ForWrite), Polyline)
                                                                        tf.TransformBy(mat)
                                                                        Features.Add(tf)
                                                                        foundcutout = False
                                                                    End If
                                                                End If

                                                                ' Open-shape output. With CutoutWidth set, the layer
                                                                ' name is rebuilt with the smallest radius and width
                                                                ' of the outline before the open shape is made.
                                                                If Settings.OutSideOpenShape Then
                                                                    If Settings.CutoutWidth Then
                                                                        If Settings.CutOutExtension > 0 Then
                                                                            cu = CType(cutClone.Clone, Entity)
                                                                            perpend = False
                                                                            cutPartner = SupportFunctions.ExtendCutOutUsingProfile(cu, 0, 0, perpend)
                                                                            cu = CType(cutPartner.Clone, Entity)
                                                                            cutPartner.Dispose()
                                                                            If IsNothing(cu) Then
                                                                                cu = CType(cutClone.Clone, Entity)
                                                                            End If
                                                                        End If
                                                                        ' The width and radius measured for an earlier face
                                                                        ' are cleared so they cannot leak into this layer
                                                                        ' name.
                                                                        smallwidth = 0
                                                                        smallestradius = 0
                                                                        smallfound = False
                                                                        If Settings.CutoutWidth Then
                                                                            tf = CType(cu, Polyline)
                                                                            Call SupportFunctions.MakePlineInCCWDir(tf, New Point3d)
                                                                            cu = tf
                                                                            FindSmallestWidthAndRadius(cu, smallwidth, smallestradius, smallfound)
                                                                        End If
                                                                        ' The name is rebuilt from the underscore-separated
                                                                        ' tokens. For example, CutOutA_18.00 with width 6
                                                                        ' and no radius becomes CutOutA_W6.00_18.00.
                                                                        ' CutOutA_18.00_RND_3.00 without a width becomes
                                                                        ' CutOutA_18.00_3.00, because the second token is
                                                                        ' kept and the last token ends the name.
                                                                        valcharray = cutLayer.Split("_"c)
                                                                        layerstring = valcharray(0)
                                                                        ' A radius is added only when one was found and it
                                                                        ' is at least Settings.MinRadius, allowing 0.001 *
                                                                        ' Units below it.
                                                                        If smallfound And smallestradius > 0 And (smallestradius > Settings.MinRadius Or Abs(smallestradius - Settings.MinRadius) < 0.001 * Units) Then
                                                                            layerstring = layerstring & "_R" & FormatNumber(smallestradius, Settings.Decs, , , TriState.False)
                                                                        End If
                                                                        If smallwidth > 0 Then
                                                                            layerstring = layerstring & "_W" & FormatNumber(smallwidth, Settings.Decs, , , TriState.False)
                                                                        ElseIf valcharray.Length > 2 Then
                                                                            layerstring = layerstring & "_" & valcharray(1)
                                                                        End If
                                                                        layerstring = layerstring & "_" & valcharray(valcharray.Length - 1)
                                                                        ' The layer table is fetched for read and reopened
                                                                        ' for write only when the new name has to be added.
                                                                        LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForRead), LayerTable)
                                                                        If LT.Has(layerstring) = False Then
                                                                            Dim newLayer As New LayerTableRecord()
                                                                            LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite), LayerTable)
                                                                            newLayer.Name = layerstring
                                                                            LT.Add(newLayer)
                                                                            Trans.AddNewlyCreatedDBObject(newLayer, True)
                                                                        End If
                                                                        ' Both cutClone and cutLayer take the new name, so
                                                                        ' the open shape copied below and the Replace that
                                                                        ' follows use it.
                                                                        cutClone.Layer = layerstring
                                                                        cutLayer = layerstring
                                                                    End If
                                                                    ' ExtendCutOutForOpenShape builds the open outline
                                                                    ' from a fresh clone. When it returns Nothing, no
                                                                    ' open shape is drawn.
                                                                    cu = CType(cutClone.Clone, Entity)
                                                                    cu = CType(ExtendCutOutForOpenShape(cu), Entity)
                                                                    If IsNothing(cu) Then
                                                                        foundcutout = False
                                                                    Else
                                                                        ' The whole name is upper-cased before the Replace,
                                                                        ' so CutOutA_W6.00_18.00 becomes
                                                                        ' CutOut_OpenA_W6.00_18.00.
                                                                        ln = cutLayer.ToUpper().Replace("CUTOUT", "CutOut_Open")
                                                                        'if the layer does not exist then add it.
                                                                        If LT.Has(ln) = False Then
                                                                            ltr = New LayerTableRecord()
                                                                            ltr.Name = ln
                                                                            LT.Add(ltr)
                                                                            Trans.AddNewlyCreatedDBObject(ltr, True)
                                                                        End If
                                                                        If Abs(topZ - MaxPt_.Z) < 0.001 * Units And Abs(topZ - MinPt_.Z) < 0.001 * Units Then
                                                                            TopFace = True
                                                                        ElseIf Abs(botZ - MaxPt_.Z) < 0.001 * Units And Abs(botZ - MinPt_.Z) < 0.001 * Units Then
                                                                            BottomFace = True
                                                                        End If
                                                                        ' The open polyline is made counter-clockwise about
                                                                        ' the origin point before it is given its layer and
                                                                        ' depth.
                                                                        tf = CType(cu, Polyline)
                                                                        Call SupportFunctions.MakePlineInCCWDir(tf, New Point3d)
                                                                        tf.Layer = ln
                                                                        tf.Thickness = -m
                                                                        BTR.AppendEntity(tf)
                                                                        Trans.AddNewlyCreatedDBObject(tf, True)
                                                                        tf = CType(Trans.GetObject(tf.ObjectId, OpenMode.ForWrite), Polyline)
                                                                        tf.TransformBy(mat)
                                                                        Features.Add(tf)
                                                                        foundcutout = False
                                                                    End If
                                                                End If

                                                                ' Split open shape: built like the open shape above,
                                                                ' then cut into two halves at its middle.
                                                                If Settings.OutSideSplitOpenShape Then
                                                                    If Settings.CutoutWidth Then
                                                                        If Settings.CutOutExtension > 0 Then
                                                                            cu = CType(cutClone.Clone, Entity)
                                                                            perpend = False
                                                                            cutPartner = SupportFunctions.ExtendCutOutUsingProfile(cu, 0, 0, perpend)
                                                                            cu = CType(cutPartner.Clone, Entity)
                                                                            cutPartner.Dispose()
                                                                            If IsNothing(cu) Then
                                                                                cu = CType(cutClone.Clone, Entity)
                                                                            End If
                                                                        End If
                                                                        smallwidth = 0
                                                                        smallestradius = 0
                                                                        smallfound = False
                                                                        If Settings.CutoutWidth Then
                                                                            tf = CType(cu, Polyline)
                                                                            Call SupportFunctions.MakePlineInCCWDir(tf, New Point3d)
                                                                            cu = tf
                                                                            FindSmallestWidthAndRadius(cu, smallwidth, smallestradius, smallfound)
                                                                        End If
                                                                        valcharray = cutLayer.Split("_"c)
                                                                        layerstring = valcharray(0)
                                                                        If smallfound And smallestradius > 0 And (smallestradius > Settings.MinRadius Or Abs(smallestradius - Settings.MinRadius) < 0.001 * Units) Then
                                                                            layerstring = layerstring & "_R" & FormatNumber(smallestradius, Settings.Decs, , , TriState.False)
                                                                        End If
                                                                        If smallwidth > 0 Then
                                                                            layerstring = layerstring & "_W" & FormatNumber(smallwidth, Settings.Decs, , , TriState.False)
                                                                        ElseIf valcharray.Length > 2 Then
                                                                            layerstring = layerstring & "_" & valcharray(1)
                                                                        End If
                                                                        layerstring = layerstring & "_" & valcharray(valcharray.Length - 1)
                                                                        LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForRead), LayerTable)
                                                                        If LT.Has(layerstring) = False Then
                                                                            Dim newLayer As New LayerTableRecord()
                                                                            LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite), LayerTable)
                                                                            newLayer.Name = layerstring
                                                                            LT.Add(newLayer)
                                                                            Trans.AddNewlyCreatedDBObject(newLayer, True)
                                                                        End If
                                                                        cutClone.Layer = layerstring
                                                                        cutLayer = layerstring
                                                                    End If
                                                                    cu = CType(cutClone.Clone, Entity)
                                                                    cu = CType(ExtendCutOutForOpenShape(cu), Entity)
                                                                    If IsNothing(cu) Then
                                                                        foundcutout = False
                                                                    Else
                                                                        tf = CType(cu, Polyline)
                                                                        Call SupportFunctions.MakePlineInCCWDir(tf, New Point3d)
                                                                        'split the open shape at its middle into a left and a right part
                                                                        Dim halfParam As Double
                                                                        ' GetSplitCurves is given a single point, so it is
                                                                        ' expected to return two pieces, at indexes 0 and 1.
                                                                        Dim splitPts As New Point3dCollection
                                                                        ' The split point lies at half the polyline's
                                                                        ' length. For example, a 200-long outline is split
                                                                        ' 100 from its start.
                                                                        halfParam = tf.GetParameterAtDistance(tf.Length / 2)
                                                                        Dim splitPt As Point3d = tf.GetPointAtParameter(halfParam)
                                                                        splitPts.Add(splitPt)
                                                                        Dim splitCurves As DBObjectCollection = tf.GetSplitCurves(splitPts)
                                                                        ' Piece 0 goes to a CutOut_OpenLeft layer and piece
                                                                        ' 1 to CutOut_OpenRight. For example, CUTOUTA_18.00
                                                                        ' becomes CutOut_OpenLeftA_18.00.
                                                                        tf = CType(splitCurves(0), Polyline)
                                                                        ln = cutLayer.ToUpper().Replace("CUTOUT", "CutOut_OpenLeft")
                                                                        If LT.Has(ln) = False Then
                                                                            ltr = New LayerTableRecord()
                                                                            ltr.Name = ln
                                                                            LT.Add(ltr)
                                                                            Trans.AddNewlyCreatedDBObject(ltr, True)
                                                                        End If
                                                                        tf.Layer = ln
                                                                        tf.Thickness = -m
                                                                        BTR.AppendEntity(tf)
                                                                        Trans.AddNewlyCreatedDBObject(tf, True)
                                                                        tf = CType(Trans.GetObject(tf.ObjectId, OpenMode.ForWrite), Polyline)
                                                                        tf.TransformBy(mat)
                                                                        Features.Add(tf)
                                                                        tf = CType(splitCurves(1), Polyline)
                                                                        ln = cutLayer.ToUpper().Replace("CUTOUT", "CutOut_OpenRight")
                                                                        If LT.Has(ln) = False Then
                                                                            ltr = New LayerTableRecord()
                                                                            ltr.Name = ln
                                                                            LT.Add(ltr)
                                                                            Trans.AddNewlyCreatedDBObject(ltr, True)
                                                                        End If
                                                                        tf.Layer = ln
                                                                        tf.Thickness = -m
                                                                        BTR.AppendEntity(tf)
                                                                        Trans.AddNewlyCreatedDBObject(tf, True)
                                                                        tf = CType(Trans.GetObject(tf.ObjectId, OpenMode.ForWrite), Polyline)
                                                                        tf.TransformBy(mat)
                                                                        Features.Add(tf)
                                                                        If Abs(topZ - MaxPt_.Z) < 0.001 * Units And Abs(topZ - MinPt_.Z) < 0.001 * Units Then
                                                                            TopFace = True
                                                                        ElseIf Abs(botZ - MaxPt_.Z) < 0.001 * Units And Abs(botZ - MinPt_.Z) < 0.001 * Units Then
                                                                            BottomFace = True
                                                                        End If
                                                                        ' Both halves have been added to Features, left
                                                                        ' first.
                                                                        foundcutout = False
                                                                    End If
                                                                End If
                                                            ElseIf Settings.CutOutExtension > 0 And face.Loops.Count = 1 Or Rd > 0 And face.Loops.Count = 1 Or chAngle > 0 And face.Loops.Count = 1 Then
                                                                cutPartner = SupportFunctions.ExtendCutOutUsingProfile(cu, Rd, chAngle, PerpendPart)
                                                                cu = CType(cutPartner.Clone, Entity)
                                                                cutPartner.Dispose()
                                                                If IsNothing(cu) Then
                                                                    foundcutout = False
                                                                ElseIf (Rd > 0 Or chAngle > 0) And ln.Contains("CutOut") Then
                                                                    If ln.ToUpper().StartsWith("PKTCUTOUT") Then
                                                                        ln = ln.Replace("PktCutOut", "Profile")
                                                                    Else
                                                                        ln = ln.Replace("CutOut", "Profile")
                                                                    End If
                                                                End If
                                                            End If

                                                            ' The general drawing step, reached by outlines that
                                                            ' were not taken by the outside-shape block.
                                                            If foundcutout = True Then
                                                                'if the layer does not exist then add it.
                                                                If LT.Has(ln) = False Then
                                                                    ltr = New LayerTableRecord()
                                                                    ltr.Name = ln
                                                                    LT.Add(ltr)
                                                                    Trans.AddNewlyCreatedDBObject(ltr, True)
                                                                End If

                                                                If cu.GetType().Name.ToUpper() = "POLYLINE" Then
                                                                    ' For an HMI application, a full three-edge cut
                                                                    ' becomes a single straight edge, in the same way as
                                                                    ' in the closed-shape block.
                                                                    If FullCut And Settings.HMIApplication And face.Loops.Count = 1 And lp.Edges.Count = 3 Then
                                                                        edB = lp.Edges(0)
                                                                        Dim edge2 As Autodesk.AutoCAD.BoundaryRepresentation.Edge = lp.Edges(1)
                                                                        Dim edge3 As Autodesk.AutoCAD.BoundaryRepresentation.Edge = lp.Edges(2)
                                                                        Dim angle1 As Double = SupportFunctions.GetAngleBetweenEdges(edB, edge2)
                                                                        Dim angle2 As Double = SupportFunctions.GetAngleBetweenEdges(edB, edge3)
                                                                        Dim angle3 As Double = SupportFunctions.GetAngleBetweenEdges(edge2, edge3)
                                                                        If angle1 > PI Then angle1 -= PI
                                                                        If angle2 > PI Then angle2 -= PI
                                                                        If angle3 > PI Then angle3 -= PI
                                                                        If Abs(angle1 - PI / 2) < 0.01 Then
                                                                            tf = New Polyline
                                                                            tf.AddVertexAt(0, New Point2d(edge3.Vertex1.Point.X, edge3.Vertex1.Point.Y), 0, 0, 0)
                                                                            tf.AddVertexAt(1, New Point2d(edge3.Vertex2.Point.X, edge3.Vertex2.Point.Y), 0, 0, 0)
                                                                        ElseIf Abs(angle2 - PI / 2) < 0.01 Then
                                                                            tf = New Polyline
                                                                            tf.AddVertexAt(0, New Point2d(edge2.Vertex1.Point.X, edge2.Vertex1.Point.Y), 0, 0, 0)
                                                                            tf.AddVertexAt(1, New Point2d(edge2.Vertex2.Point.X, edge2.Vertex2.Point.Y), 0, 0, 0)
                                                                        ElseIf Abs(angle3 - PI / 2) < 0.01 Then
                                                                            tf = New Polyline
                                                                            tf.AddVertexAt(0, New Point2d(edB.Vertex1.Point.X, edB.Vertex1.Point.Y), 0, 0, 0)
                                                                            tf.AddVertexAt(1, New Point2d(edB.Vertex2.Point.X, edB.Vertex2.Point.Y), 0, 0, 0)
                                                                        End If
                                                                        firstFeature = CType(CType(Features(1), Entity).Clone, Polyline)
                                                                        firstFeature.TransformBy(mat.Inverse())
                                                                        angledSide = FindAngledFeatureSide(firstFeature, tf, ReverseSide)
                                                                        firstFeature.Dispose()
                                                                        If ReverseSide Then
                                                                            tf.ReverseCurve()
                                                                        End If
                                                                        ln = "HMIAngledCutout" & angledSide & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs)
                                                                        If LT.Has(ln) = False Then
                                                                            ltr = New LayerTableRecord()
                                                                            ltr.Name = ln
                                                                            LT.Add(ltr)
                                                                            Trans.AddNewlyCreatedDBObject(ltr, True)
                                                                        End If
                                                                    Else
                                                                        tf = CType(cu, Polyline)
                                                                        ' A rounded outline whose depth matches its radius
                                                                        ' within 0.1 * Units is offset by the radius. After
                                                                        ' being made counter-clockwise with an upward
                                                                        ' normal, a Profile is offset by +Rd and any other
                                                                        ' kind by -Rd.
                                                                        If m > 0 And Rd > 0 And Abs(m - Rd) < 0.1 * Units And ln.ToUpper().Contains("_RND") Then
                                                                            Call ScrubPlineForDuplicatePoints(tf)
                                                                            Call SupportFunctions.MakePlineInCCWDir(tf, New Point3d)
                                                                            If tf.Normal.Z < 0 Then
                                                                                tf.ReverseCurve()
                                                                            End If
                                                                            If ln.ToUpper().Contains("PROFILE") Then
                                                                                obc = tf.GetOffsetCurves(Rd)
                                                                                If obc.Count > 0 Then
                                                                                    tf.Dispose()
                                                                                    tf = CType(obc.Item(0).Clone, Polyline)
                                                                                    obc.Dispose()
                                                                                End If
                                                                            Else
                                                                                obc = tf.GetOffsetCurves(-Rd)
                                                                                If obc.Count > 0 Then
                                                                                    tf.Dispose()
                                                                                    tf = CType(obc.Item(0).Clone, Polyline)
                                                                                    obc.Dispose()
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                    ' Recording the side here keeps the opposite face
                                                                    ' from producing a second outline.
                                                                    If Abs(topZ - MaxPt_.Z) < 0.001 * Units And Abs(topZ - MinPt_.Z) < 0.001 * Units Then
                                                                        TopFace = True
                                                                    ElseIf Abs(botZ - MaxPt_.Z) < 0.001 * Units And Abs(botZ - MinPt_.Z) < 0.001 * Units Then
                                                                        BottomFace = True
                                                                    End If
                                                                    tf.Layer = ln
                                                                    ' The depth is stored as a negative Thickness before
                                                                    ' the outline is appended and moved into the drawing
                                                                    ' frame.
                                                                    tf.Thickness = -m
                                                                    BTR.AppendEntity(tf)
                                                                    Trans.AddNewlyCreatedDBObject(tf, True)
                                                                    tf = CType(Trans.GetObject(tf.ObjectId, OpenMode.ForWrite), Polyline)
                                                                    'To return back to normal coordinate system (ie follow the flip and the rotation)
                                                                    tf.TransformBy(mat)
                                                                    Features.Add(tf)
                                                                Else
                                                                    ' Circles are offset only for a CutOut or PktCutOut
                                                                    ' with _RND whose depth matches the radius within
                                                                    ' 0.001 * Units.
                                                                    circ = CType(cu, Circle)
                                                                    If m > 0 And Rd > 0 And Abs(m - Rd) < 0.001 * Units And ln.ToUpper().Contains("CUTOUT") And ln.ToUpper().Contains("_RND") Then
                                                                        obc = circ.GetOffsetCurves(-Rd * vec.Z)
                                                                        If obc.Count > 0 Then
                                                                            circ.Dispose()
                                                                            circ = CType(obc.Item(0).Clone, Circle)
                                                                            obc.Dispose()
                                                                        End If
                                                                    End If
                                                                    If Abs(topZ - MaxPt_.Z) < 0.001 * Units And Abs(topZ - MinPt_.Z) < 0.001 * Units Then
                                                                        TopFace = True
                                                                    ElseIf Abs(botZ - MaxPt_.Z) < 0.001 * Units And Abs(botZ - MinPt_.Z) < 0.001 * Units Then
                                                                        BottomFace = True
                                                                    End If
                                                                    circ.Layer = ln
                                                                    circ.Thickness = -m
                                                                    BTR.AppendEntity(circ)
                                                                    Trans.AddNewlyCreatedDBObject(circ, True)
                                                                    circ = CType(Trans.GetObject(circ.ObjectId, OpenMode.ForWrite), Circle)
                                                                    'To return back to normal coordinate system (ie follow the flip and the rotation)
                                                                    circ.TransformBy(mat)
                                                                    Features.Add(circ)
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End Using
                                            Next
                                        End If
                                    End If
                                End Using
                            End If
                        End Using
                        faceNo += 1
                    Next
                End If

            Else

                'Top or Bottom of a side
                If minPt.X > solextents.MinPoint.X And minPt.Y > solextents.MinPoint.Y And Abs(minPt.X - solextents.MinPoint.X) > 0.001 _
                    And Abs(minPt.Y - solextents.MinPoint.Y) > 0.001 _
                        And maxPt.X < solextents.MaxPoint.X And maxPt.Y < solextents.MaxPoint.Y And Abs(maxPt.X - solextents.MaxPoint.X) > 0.001 _
                            And Abs(maxPt.Y - solextents.MaxPoint.Y) > 0.001 Then

                    ' Cut of partial height fully inside the part, such as pockets and stepped
                    ' recesses. The normal faces up when the part sits at the top (or at Z 0 in
                    ' feature-in-feature mode with topZ also at 0), and down otherwise.
                    If FeatInFeat = True And Abs(maxPt.Z) < 0.001 * Units And Abs(topZ) < 0.001 * Units Then
                        vec = New Vector3d(0, 0, 1)
                    ElseIf Abs(maxPt.Z - topZ) < 0.001 And Abs(minPt.Z - botZ) > 0.001 Then
                        vec = New Vector3d(0, 0, 1)
                    Else
                        vec = New Vector3d(0, 0, -1)
                    End If
                    ' The working limits start at the machined part's limits and move inward by
                    ' each drawn depth.
                    ftopZ = topZ
                    fbotZ = botZ
                    newface = True

                    ' newface ends when a pass finds no loop, or when faceNo has reached
                    ' Faces.Count - 1. A pass that finds a loop leaves faceNo at Faces.Count.
                    Do While newface
                        FindLoop = False
                        FirstFacefound = False
                        faceNo = 0
                        For Each face In br.Faces
                            Using face
                                Findhl = False
                                ' Every loop of each face is tested here, not only the first.
                                ' Islands therefore give their own outlines.
                                For Each lp In face.Loops
                                    Using lp

                                        SupportFunctions.GetMinMaxOfLoop(lp, MinPt_, MaxPt_)

                                        ' Without a bevel, a loop must be flat within 0.005 and
                                        ' lie at maxPt.Z or minPt.Z. With an internal bevel, it
                                        ' must lie at ftopZ when the taper runs down, or at fbotZ
                                        ' when it runs up.
                                        If (Beveldone = False And ((Abs(maxPt.Z - MaxPt_.Z) < 0.005 And Abs(maxPt.Z - MinPt_.Z) < 0.005) Or (Abs(minPt.Z - MaxPt_.Z) < 0.005 And Abs(minPt.Z - MinPt_.Z) < 0.005)) _
                                                    And Abs(MaxPt_.Z - MinPt_.Z) < 0.005) _
                                                Or (Beveldone = True And BevelInternal = True And ((BevelTaperUp = False And Abs(ftopZ - MaxPt_.Z) < 0.005 And Abs(ftopZ - MinPt_.Z) < 0.005) _
                                                    Or (BevelTaperUp = True And Abs(fbotZ - MaxPt_.Z) < 0.005 And Abs(fbotZ - MinPt_.Z) < 0.005))) Then
                                            foundcutout = True

                                            If lp.GetPerimeterLength() < 0.01 Then foundcutout = False

                                            If foundcutout = True Then
                                                ' m starts at zero, so only a loop with a measured
                                                ' depth, radius or chamfer produces an outline.
                                                m = 0
                                                actualm = Abs(maxPt.Z - minPt.Z)

                                                Call GetDepthCornerRadiusChamferAngleWidth(lp, actualm, Rd, q, chDepth, chAngle, vec, True)
                                                ' When the analysis returns no depth, no radius and
                                                ' no chamfer, the machined part's full height is
                                                ' used instead.
                                                If actualm < 0.001 And Rd < 0.001 And chAngle < 0.001 Then actualm = Abs(maxPt.Z - minPt.Z)

                                                ' In feature-in-feature mode, m takes the measured
                                                ' depth only when the part is not rounded and the
                                                ' working limits still equal the machined height.
                                                ' Otherwise it stays 0 unless a radius or chamfer
                                                ' sets it.
                                                If FeatInFeat = False Then
                                                    m = actualm
                                                ElseIf _Rounded = False And Abs(Abs(ftopZ - fbotZ) - Abs(maxPt.Z - minPt.Z)) < 0.001 * Units Then
                                                    m = actualm
                                                End If

                                                editdimention = ""
                                                If Rd > 0 Then
                                                    m = Rd
                                                    editdimention = "_RND_" & FormatNumber(ConvertToMeasure(Rd), Settings.Decs, , , TriState.False)
                                                End If

                                                If chDepth > 0 Then
                                                    m = chAngle
                                                    editdimention = "_CHF_" & FormatNumber(chDepth, 2) & "_" & FormatNumber(ConvertToMeasure(chAngle), Settings.Decs, , , TriState.False)
                                                End If

                                                ' The plane normally starts at the first vertex of
                                                ' the first edge. When the depth spans the whole
                                                ' machined height, it is moved to maxPt.Z; for
                                                ' example, minPt.Z 10 with m 8 and maxPt.Z 18 puts
                                                ' it at Z 18.
                                                plineptTF = lp.Edges(0).Vertex1.Point
                                                If Abs(minPt.Z + m - maxPt.Z) < 0.001 * Units Then
                                                    plineptTF = New Point3d(plineptTF.X, plineptTF.Y, maxPt.Z)
                                                End If

                                                ' Loops with no depth are skipped.
                                                If m > 0 Then
                                                    If FeatInFeat = True Then
                                                        ' A feature-in-feature part that touches both the
                                                        ' top and the bottom is cut through the solid's full
                                                        ' height from its top face.
                                                        If Info.TouchesTop And Info.TouchesBottom Then
                                                            m = Abs(solextents.MinPoint.Z - solextents.MaxPoint.Z)
                                                            plineptTF = New Point3d(plineptTF.X, plineptTF.Y, solextents.MaxPoint.Z)
                                                            vec = New Vector3d(0, 0, 1)
                                                            pln = New Plane(plineptTF, vec)
                                                        ElseIf ConsTopFace = True Then
                                                            m = Abs(solextents.MaxPoint.Z - botZ)
                                                            plineptTF = New Point3d(plineptTF.X, plineptTF.Y, solextents.MaxPoint.Z)
                                                            vec = New Vector3d(0, 0, 1)
                                                            pln = New Plane(plineptTF, vec)
                                                        Else
                                                            m = Abs(solextents.MinPoint.Z - topZ)
                                                            plineptTF = New Point3d(plineptTF.X, plineptTF.Y, solextents.MinPoint.Z)
                                                            vec = New Vector3d(0, 0, -1)
                                                            pln = New Plane(plineptTF, vec)
                                                        End If
                                                    Else
                                                        pln = New Plane(plineptTF, vec)
                                                    End If

                                                    'collect the curves of the edges which make up the loop
                                                    lpCut = New Collection

                                                    Try
                                                        For Each edB In lp.Edges
                                                            Using edB
                                                                'get the clone of the edge curve
                                                                Using cc As Curve3d = edB.Curve
                                                                    If Not IsNothing(cc) Then
                                                                        Dim crv As Curve3d = cc
                                                                        entc3d = cc
                                                                        If Not crv.IsDegenerate(entc3d) Then
                                                                            lpCut.Add(cc.Clone)
                                                                        End If
                                                                    End If
                                                                End Using
                                                            End Using
                                                        Next
                                                    Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                                                    End Try

                                                    ' convert loop to a closed polyline/or circle entity
                                                    cu = SupportFunctions.ConvertLoopToEntity(lpCut, pln, False)
                                                    pln.Dispose()

                                                    ' free the curves collected from the loop
                                                    For Each c3d As Curve3d In lpCut
                                                        c3d.Dispose()
                                                    Next

                                                    ' The same area test as the other paths applies:
                                                    ' tiny outlines are dropped unless embossed.
                                                    wf = CType(cu.Clone, Curve)
                                                    Using wf
                                                        foundcutout = True
                                                        If wf.Area < 0.001 And emBossed = False Then
                                                            foundcutout = False
                                                        End If
                                                    End Using

                                                    ' Circle outlines are not drawn in this path.
                                                    If cu.GetType().Name.ToUpper() = "CIRCLE" Then
                                                        foundcutout = False
                                                    End If

                                                    If foundcutout = True Then

                                                        If emBossed = True Then
                                                            ln = "EmBossed" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False)
                                                        ElseIf cu.GetType().Name.ToUpper() = "CIRCLE" Then
                                                            circ = CType(cu, Circle)
                                                            circdiam = circ.Radius * 2

                                                            If circdiam > Settings.MaxDrillDiameter And Abs(circdiam - Settings.MaxDrillDiameter) > 0.001 * Units Then
                                                                ln = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                            Else
                                                                ln = "Hole" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(circdiam), Settings.Decs) & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False)
                                                            End If
                                                        ElseIf face.Loops.Count > 1 And lp.LoopType = LoopType.LoopExterior And Rd = 0 And chAngle = 0 Then
                                                            Chamfered = False

                                                            If Settings.DefinePocketInsideOutSide = True Then
                                                                ln = "Pocket" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                                pocketSideSuffix = "Outside"
                                                            Else
                                                                ln = "Pocket" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                                pocketSideSuffix = ""
                                                            End If
                                                        ElseIf face.Loops.Count > 1 And lp.LoopType = LoopType.LoopInterior And Rd = 0 And chAngle = 0 Then
                                                            Chamfered = True

                                                            If Settings.DefinePocketInsideOutSide = True Then
                                                                ln = "Pocket" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                                pocketSideSuffix = "Inside"
                                                            Else
                                                                ln = "Pocket" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                                pocketSideSuffix = ""
                                                            End If
                                                        Else
                                                            ' A depth equal to the solid's height gives CutOut.
                                                            ' A rounded interior island gives Profile. Other
                                                            ' rounded loops give CutOut or PktCutOut by depth,
                                                            ' and everything else gives PktCutOut.
                                                            If Abs(m - Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)) < 0.001 * Units Then
                                                                ln = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                            ElseIf editdimention.ToUpper().Contains("RND") Then
                                                                If face.Loops.Count > 1 And lp.LoopType = LoopType.LoopInterior Then
                                                                    ln = "Profile" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                                Else
                                                                    If Abs(m - Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)) < 0.001 * Units Then
                                                                        ln = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                                    Else
                                                                        ln = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                                    End If
                                                                End If
                                                            Else
                                                                ln = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                            End If
                                                        End If

                                                        If cu.GetType().Name.ToUpper() = "POLYLINE" Then
                                                            tf = CType(cu, Polyline)
                                                            ' A polyline with exactly five vertices is passed to
                                                            ' SlotChecker with its layer and depth.
                                                            If tf.NumberOfVertices = 5 Then
                                                                'SlotChecker creates the rounded ends for the end points of a slot.
                                                                Call SlotChecker(cu, ln, m)
                                                            End If
                                                        End If

                                                        ' Pocket cuts and pockets are extended when an
                                                        ' extension is set or a radius or chamfer was
                                                        ' measured.
                                                        If ln.ToUpper().StartsWith("PKTCUTOUT") Or ln.ToUpper().StartsWith("POCKET") Then
                                                            If Settings.CutOutExtension > 0 Or Rd > 0 Or chAngle > 0 Then
                                                                cutPartner = SupportFunctions.ExtendCutOutUsingProfile(cu, Rd, chAngle, PerpendPart)
                                                                cu = CType(cutPartner.Clone, Entity)
                                                                cutPartner.Dispose()
                                                            End If
                                                        End If

                                                        If cu.GetType().Name.ToUpper() = "POLYLINE" Then
                                                            ' With Chamfered and an _RND layer, the outline is
                                                            ' offset outward by the radius and the _RND suffix
                                                            ' is removed from the layer. For example,
                                                            ' PktCutOutA_12.00_RND_3.00 becomes
                                                            ' PktCutOutA_12.00.
                                                            If Chamfered And ln.ToUpper().Contains("_RND") Then
                                                                tf = CType(cu, Polyline)
                                                                Call ScrubPlineForDuplicatePoints(tf)
                                                                Call SupportFunctions.MakePlineInCCWDir(tf, New Point3d)
                                                                If tf.Normal.Z < 0 Then
                                                                    tf.ReverseCurve()
                                                                End If
                                                                obc = tf.GetOffsetCurves(Rd)
                                                                If obc.Count > 0 Then
                                                                    cu.Dispose()
                                                                    cu = CType(obc.Item(0).Clone, Entity)
                                                                    ln = ln.Substring(0, ln.ToUpper().IndexOf("_RND"))
                                                                End If
                                                            ElseIf ln.ToUpper().Contains("_RND") And ln.ToUpper().Contains("PKTCUTOUT") Then
                                                                tf = CType(cu, Polyline)
                                                                Call ScrubPlineForDuplicatePoints(tf)
                                                                Call SupportFunctions.MakePlineInCCWDir(tf, New Point3d)
                                                                If tf.Normal.Z < 0 Then
                                                                    tf.ReverseCurve()
                                                                End If
                                                                obc = tf.GetOffsetCurves(-Rd)
                                                                If obc.Count > 0 Then
                                                                    tf = CType(obc.Item(0).Clone, Polyline)
                                                                    If tf.Length > 0.001 Then
                                                                        cu.Dispose()
                                                                        cu = CType(obc.Item(0).Clone, Entity)
                                                                    End If
                                                                End If
                                                            End If

                                                            'if the layer does not exist then add it.
                                                            If LT.Has(ln) = False Then
                                                                ltr = New LayerTableRecord()
                                                                ltr.Name = ln
                                                                LT.Add(ltr)
                                                                Trans.AddNewlyCreatedDBObject(ltr, True)
                                                            End If

                                                            ' Whatever cu became after extension or offset is
                                                            ' what gets drawn.
                                                            tf = CType(cu, Polyline)
                                                            tf.Layer = ln
                                                            tf.Thickness = -m
                                                            ' A downward outline that is not on a side is raised
                                                            ' to the absolute value of the solid's lowest Z. On
                                                            ' a side, the elevation is reset to 0.
                                                            If tf.Normal.Z < 0 And OnSide = False Then
                                                                tf.Elevation = Abs(solextents.MinPoint.Z)
                                                            ElseIf OnSide = True Then
                                                                tf.Elevation = 0
                                                            End If

                                                            'add the polyline to the acad database
                                                            BTR.AppendEntity(tf)
                                                            Trans.AddNewlyCreatedDBObject(tf, True)
                                                            tf = CType(Trans.GetObject(tf.ObjectId, OpenMode.ForWrite), Polyline)

                                                            'To return back to normal coordinate system (ie follow the flip and the rotation)
                                                            tf.TransformBy(mat)
                                                            Features.Add(tf)

                                                            ' The optional Pocket<pocketSideSuffix> duplicate is cloned from
                                                            ' the already transformed outline, so it is not
                                                            ' transformed again. It keeps the thickness and goes
                                                            ' into Features right after the original.
                                                            If Settings.DefinePocketInsideOutSide = True And ln.Contains("Pocket") And pocketSideSuffix <> "" Then
                                                                Dim pocketCopy As Polyline = CType(tf.Clone, Polyline)
                                                                ln = ln.Replace("Pocket", "Pocket" & pocketSideSuffix)
                                                                If LT.Has(ln) = False Then
                                                                    ltr = New LayerTableRecord()
                                                                    ltr.Name = ln
                                                                    LT.Add(ltr)
                                                                    Trans.AddNewlyCreatedDBObject(ltr, True)
                                                                End If
                                                                pocketCopy.Layer = ln
                                                                BTR.AppendEntity(pocketCopy)
                                                                Trans.AddNewlyCreatedDBObject(pocketCopy, True)
                                                                Features.Add(pocketCopy)
                                                            End If

                                                        Else
                                                            If Chamfered And ln.ToUpper().Contains("_RND") Then
                                                                circ = CType(cu, Circle)
                                                                obc = circ.GetOffsetCurves(Rd * vec.Z)
                                                                If obc.Count > 0 Then
                                                                    cu.Dispose()
                                                                    cu = CType(obc.Item(0).Clone, Entity)
                                                                    ln = ln.Substring(0, ln.ToUpper().IndexOf("_RND"))
                                                                End If
                                                            End If

                                                            'if the layer does not exist then add it.
                                                            If LT.Has(ln) = False Then
                                                                ltr = New LayerTableRecord()
                                                                ltr.Name = ln
                                                                LT.Add(ltr)
                                                                Trans.AddNewlyCreatedDBObject(ltr, True)
                                                            End If

                                                            circ = CType(cu, Circle)
                                                            circ.Layer = ln
                                                            circ.Thickness = -m

                                                            'add the circle to the acad database
                                                            BTR.AppendEntity(circ)
                                                            Trans.AddNewlyCreatedDBObject(circ, True)
                                                            circ = CType(Trans.GetObject(circ.ObjectId, OpenMode.ForWrite), Circle)

                                                            'To return back to normal coordinate system (ie follow the flip and the rotation)
                                                            circ.TransformBy(mat)
                                                            Features.Add(circ)

                                                            If Settings.DefinePocketInsideOutSide = True And ln.Contains("Pocket") And pocketSideSuffix <> "" Then
                                                                Dim pocketCircle As Circle = CType(circ.Clone, Circle)
                                                                ln = ln.Replace("Pocket", "Pocket" & pocketSideSuffix)
                                                                If LT.Has(ln) = False Then
                                                                    ltr = New LayerTableRecord()
                                                                    ltr.Name = ln
                                                                    LT.Add(ltr)
                                                                    Trans.AddNewlyCreatedDBObject(ltr, True)
                                                                End If
                                                                pocketCircle.Layer = ln
                                                                BTR.AppendEntity(pocketCircle)
                                                                Trans.AddNewlyCreatedDBObject(pocketCircle, True)
                                                                Features.Add(pocketCircle)
                                                            End If
                                                        End If

                                                        ' FindLoop makes the face count as used, so the
                                                        ' working limits move by m below.
                                                        FindLoop = True
                                                        ' Pocket cuts, pockets and embossed outlines let the
                                                        ' remaining loops of the face be drawn too. Any
                                                        ' other kind ends the face's loop scan.
                                                        If ln.ToUpper().StartsWith("PKTCUTOUT") = False And ln.ToUpper().StartsWith("POCKET") = False And ln.ToUpper().StartsWith("EMBOSSED") = False Then
                                                            'the cut is complete for this face
                                                            Findhl = True

                                                            ' A circle on a solid with four faces ends the outer
                                                            ' pass.
                                                            If cu.GetType().Name.ToUpper() = "CIRCLE" And br.Faces.Count = 4 Then
                                                                newface = False
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If

                                    End Using
                                    ' Leaves the loop scan of this face once Findhl is set.
                                    If Findhl = True Then Exit For
                                Next

                                If FindLoop = True And _Rounded = False Then
                                    ' The side that was cut moves inward by the depth. For
                                    ' example, ftopZ 18 with m 5 and an upward normal becomes 13.
                                    ' Rounded parts skip this step and keep scanning faces.
                                    If vec.Z > 0 Then ftopZ -= m Else fbotZ += m
                                    FirstFacefound = True
                                End If
                            End Using
                            'if a loop is found then stop searching the faces
                            If FirstFacefound = True Then
                                ' Setting faceNo to Faces.Count before leaving the loop makes the
                                ' newface test below end the Do loop.
                                faceNo = br.Faces.Count
                                Exit For
                            End If
                            faceNo += 1
                        Next

                        If FindLoop = False Then
                            newface = False
                        ElseIf faceNo >= br.Faces.Count - 1 Then
                            newface = False
                        End If
                    Loop

                Else
                    'Not a top plane
                    BottomPlane = False
                    ' Part that reaches the outside of the solid without spanning its full height,
                    ' such as a rebate or an edge profile. bFaceFound marks a cut from the top,
                    ' and BottomPlane marks a cut from the bottom.
                    bFaceFound = False

                    ' In feature-in-feature mode the side is found by comparing the machined part
                    ' with the solid's top and bottom within 0.01 * Units. Otherwise a part at
                    ' topZ that does not reach botZ is a top cut, and anything else is a bottom
                    ' cut.
                    If FeatInFeat = True Then
                        If Abs(maxPt.Z - solextents.MaxPoint.Z) < 0.01 * Units Then
                            vec = New Vector3d(0, 0, 1)
                            bFaceFound = True
                        ElseIf Abs(minPt.Z - solextents.MinPoint.Z) < 0.01 * Units Then
                            vec = New Vector3d(0, 0, -1)
                            BottomPlane = True
                        Else
                            vec = New Vector3d(0, 0, 1)
                        End If
                    ElseIf Abs(maxPt.Z - topZ) < 0.001 And Abs(minPt.Z - botZ) > 0.001 Then
                        vec = New Vector3d(0, 0, 1)
                        bFaceFound = True
                    Else
                        vec = New Vector3d(0, 0, -1)
                        BottomPlane = True
                    End If

                    ' Each face is gated on its first loop; FullCut ends the face loop once a
                    ' full-depth outline is drawn.
                    faceNo = 0
                    For Each face In br.Faces
                        FullCut = False
                        Using face
                            lp = face.Loops(0)

                            Using lp
                                SupportFunctions.GetMinMaxOfLoop(lp, MinPt_, MaxPt_)

                                ' A loop whose bounding box is a single point within 1e-6 on all
                                ' axes is skipped.
                                If Abs(MaxPt_.X - MinPt_.X) < 0.000001 And Abs(MaxPt_.Y - MinPt_.Y) < 0.000001 And Abs(MaxPt_.Z - MinPt_.Z) < 0.000001 Then
                                    validpline = False
                                Else
                                    validpline = True
                                End If

                                If validpline = True Then
                                    ' As in the first path, a loop needs more than one vertex, or
                                    ' a single edge with unequal X and Y spans.
                                    If lp.Vertices.Count > 1 Or (lp.Edges.Count = 1 And Abs(Abs(MaxPt_.X - MinPt_.X) - Abs(MaxPt_.Y - MinPt_.Y)) > 0.01) Then ' a Minval of Z and a maxval of Z are required.
                                        SupportFunctions.GetMinMaxOfLoop(lp, MinPt_, MaxPt_)

                                        ' Only loops flat at topZ or at botZ within 0.001 go on.
                                        If (Abs(topZ - MaxPt_.Z) < 0.001 And Abs(topZ - MinPt_.Z) < 0.001) Or (Abs(botZ - MaxPt_.Z) < 0.001 And Abs(botZ - MinPt_.Z) < 0.001) Then

                                            ' In feature-in-feature mode the side found earlier
                                            ' decides the normal. Otherwise a loop at topZ faces
                                            ' up and one at botZ faces down.
                                            If FeatInFeat = True Then
                                                If bFaceFound = True Then
                                                    vec = New Vector3d(0, 0, 1)
                                                ElseIf BottomPlane = True Then
                                                    vec = New Vector3d(0, 0, -1)
                                                Else
                                                    vec = New Vector3d(0, 0, 1)
                                                End If
                                            ElseIf Abs(topZ - MaxPt_.Z) < 0.001 And Abs(topZ - MinPt_.Z) < 0.001 Then
                                                vec = New Vector3d(0, 0, 1)
                                            Else
                                                vec = New Vector3d(0, 0, -1)
                                            End If

                                            ' m starts at the machined part's Z height and is
                                            ' changed per loop below.
                                            objc = New Collection
                                            m = Abs(maxPt.Z - minPt.Z)

                                            ' A single-loop face processes loop 0 only.
                                            If face.Loops.Count = 1 Then
                                                objc.Add(0)
                                            Else
                                                'There are islands in the face (2 or more loops)
                                                'the inner loops are cut first, the outer loop is added behind them
                                                OuterLoopFound = False
                                                ' For a face with islands, the interior loops and
                                                ' the exterior loop are both collected.
                                                For loopindex = 0 To face.Loops.Count - 1
                                                    lp = face.Loops(loopindex)
                                                    Using lp
                                                        If lp.LoopType = LoopType.LoopInterior Then
                                                            objc.Add(loopindex)
                                                        ElseIf lp.LoopType = LoopType.LoopExterior Then
                                                            OuterLoopFound = True
                                                            ' When interior loops are already in objc, the
                                                            ' exterior loop is inserted before item 1; otherwise
                                                            ' it is appended before any interior loop. Either
                                                            ' way the exterior loop is processed first, at
                                                            ' loopindex 0.
                                                            If objc.Count > 0 Then
                                                                objc.Add(loopindex, , 1)
                                                            Else
                                                                objc.Add(loopindex)
                                                            End If
                                                        End If
                                                    End Using
                                                Next
                                            End If

                                            'create the cutout for each loop in objc
                                            loopindex = 0
                                            For Each lpindex In objc
                                                lp = face.Loops(lpindex)
                                                Using lp
                                                    SupportFunctions.GetMinMaxOfLoop(lp, MinPt_, MaxPt_)

                                                    ' m goes directly into the analysis here, rather
                                                    ' than through actualm as in the other paths.
                                                    Call GetDepthCornerRadiusChamferAngleWidth(lp, m, Rd, q, chDepth, chAngle, vec, True)

                                                    editdimention = ""
                                                    ' For a cut that is not from the bottom and whose
                                                    ' loop is not at Z 0, the loop's height is added.
                                                    ' For example, m 5 with MaxPt_.Z 12 gives 17.
                                                    If BottomPlane = False And Abs(MaxPt_.Z - 0) > 0.001 Then
                                                        'top face or mid face
                                                        m += Abs(MaxPt_.Z)
                                                    End If

                                                    ' As in the other paths, a radius larger than the
                                                    ' depth only adds the suffix. A smaller radius
                                                    ' becomes the depth, and a chamfer overrides both.
                                                    If Rd > 0 And Rd > m Then
                                                        editdimention = "_RND_" & FormatNumber(ConvertToMeasure(Rd), Settings.Decs)
                                                    ElseIf Rd > 0 Then
                                                        m = Rd
                                                        editdimention = "_RND_" & FormatNumber(ConvertToMeasure(Rd), Settings.Decs)
                                                    End If

                                                    If chDepth > 0 Then
                                                        m = chAngle
                                                        editdimention = "_CHF_" & FormatNumber(chDepth, 2) & "_" & FormatNumber(ConvertToMeasure(chAngle), Settings.Decs)
                                                    End If

                                                    ' And binds tighter than Or: the loop is skipped
                                                    ' when ProfileOnly is set, or when the depth is
                                                    ' under 0.005 * Units and the part is not embossed.
                                                    ' Either way completed is set.
                                                    If ProfileOnly Or m < 0.005 * Units And emBossed = False Then
                                                        completed = True
                                                    Else
                                                        ' The plane origin is plineptTF as it stands at this
                                                        ' point; this path does not set it from the loop.
                                                        pln = New Plane(plineptTF, vec)

                                                        'collect the curves of the edges which make up the loop
                                                        lpCut = New Collection

                                                        Try
                                                            For Each edB In lp.Edges
                                                                Using edB
                                                                    'get the clone of the edge curve
                                                                    Using cc As Curve3d = edB.Curve
                                                                        If Not IsNothing(cc) Then
                                                                            Dim crv As Curve3d = cc
                                                                            entc3d = cc
                                                                            If Not crv.IsDegenerate(entc3d) Then
                                                                                lpCut.Add(cc.Clone)
                                                                            End If
                                                                        End If
                                                                    End Using
                                                                End Using
                                                            Next
                                                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                                                        End Try

                                                        ' convert loop to a closed polyline/or circle entity
                                                        cu = SupportFunctions.ConvertLoopToEntity(lpCut, pln, False)
                                                        pln.Dispose()
                                                        ' free the curves collected from the loop
                                                        For Each c3d As Curve3d In lpCut
                                                            c3d.Dispose()
                                                        Next

                                                        ' Any drawn loop marks the work as completed.
                                                        completed = True

                                                        If face.Loops.Count = 1 Then
                                                            ' A single loop is a pocket cut (or embossed) when
                                                            ' the machined part is shorter than the solid.
                                                            ' Otherwise it is a CutOut, and a full cut when its
                                                            ' depth equals topAc within 0.001.
                                                            If Abs(maxPt.Z - minPt.Z) < Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z) Then
                                                                If emBossed = True Then
                                                                    ln = "EmBossed" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False)
                                                                Else
                                                                    ln = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                                End If
                                                            Else
                                                                ln = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                                If Abs(Abs(m) - topAc) < 0.001 Then
                                                                    FullCut = True
                                                                End If
                                                            End If
                                                        Else
                                                            ' Multi-loop faces start as Profile. With an
                                                            ' exterior loop present, the OuterLoopFound block
                                                            ' below may rename the outline to Pocket.
                                                            ln = "Profile" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                            ' On the second loop of a two-loop face with a
                                                            ' radius or chamfer (not feature in feature), the
                                                            ' pocket just drawn for the exterior loop is
                                                            ' replaced. The last feature is moved back to local
                                                            ' coordinates, cleaned of repeated points and made
                                                            ' counter-clockwise with an upward normal. It is
                                                            ' offset by -CutOutExtension when that is set, and
                                                            ' then drawn in the pocket's place as this Profile.
                                                            ' With DefinePocketInsideOutSide the last feature is
                                                            ' the Pocket<pocketSideSuffix> copy, so the plain pocket before
                                                            ' it is erased as well.
                                                            If loopindex = 1 And face.Loops.Count = 2 And editdimention <> "" And FeatInFeat = False Then
                                                                'replace the pocket of the first loop by the profile
                                                                tf1 = CType(Features(Features.Count), Polyline)
                                                                If tf1.Layer.ToUpper().StartsWith("POCKET") Then
                                                                    tf = CType(tf1.Clone, Polyline)
                                                                    tf.TransformBy(mat.Inverse())
                                                                    Call ScrubPlineForDuplicatePoints(tf)
                                                                    Call SupportFunctions.MakePlineInCCWDir(tf, New Point3d)
                                                                    If tf.Normal.Z < 0 Then
                                                                        tf.ReverseCurve()
                                                                    End If
                                                                    If Settings.CutOutExtension > 0 Then
                                                                        obc = tf.GetOffsetCurves(-Settings.CutOutExtension)
                                                                        If obc.Count > 0 Then
                                                                            tf.Dispose()
                                                                            tf = CType(obc.Item(0).Clone, Polyline)
                                                                            obc.Dispose()
                                                                        End If
                                                                    End If
                                                                    cu = tf
                                                                    Rd = 0
                                                                    OuterLoopFound = False
                                                                    tf1.Erase()
                                                                    Features.Remove(Features.Count)
                                                                    If Settings.DefinePocketInsideOutSide Then
                                                                        tf1 = CType(Features(Features.Count), Polyline)
                                                                        If tf1.Layer.ToUpper().StartsWith("POCKET") Then
                                                                            tf1.Erase()
                                                                            Features.Remove(Features.Count)
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If

                                                        ' Cleared per loop, so only outlines renamed to
                                                        ' Pocket below get an Inside or Outside copy.
                                                        pocketSideSuffix = ""
                                                        ' With islands, the exterior loop (position 0)
                                                        ' becomes ProfileOnly when objc holds only this loop
                                                        ' and IsPlineProfilePL accepts cu, or when it is
                                                        ' already a Profile and IsPlineProfilePL rejects it.
                                                        ' Otherwise it becomes Pocket Outside, and later
                                                        ' loops become Pocket Inside.
                                                        If OuterLoopFound Then
                                                            If loopindex = 0 Then
                                                                If IsPlineProfilePL(cu) And objc.Count = 1 Then
                                                                    ProfileOnly = True
                                                                    OuterLoopFound = False
                                                                ElseIf ln.ToUpper().StartsWith("PROFILE") And objc.Count = 1 And Not IsPlineProfilePL(cu) Then
                                                                    ProfileOnly = True
                                                                    OuterLoopFound = False
                                                                Else
                                                                    ln = "Pocket" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                                    pocketSideSuffix = "Outside"
                                                                End If
                                                            Else
                                                                ln = "Pocket" & CutPlaneLayerName & "_" & FormatNumber(ConvertToMeasure(m), Settings.Decs, , , TriState.False) & editdimention
                                                                pocketSideSuffix = "Inside"
                                                            End If
                                                        End If

                                                        ' Drawing happens only when this loop was not set to
                                                        ' ProfileOnly just above.
                                                        If ProfileOnly = False Then
                                                            ' And binds tighter than Or. An extension needs a
                                                            ' single-loop face or the exterior loop of a face
                                                            ' with islands; a radius or chamfer alone is enough.
                                                            If Settings.CutOutExtension > 0 And face.Loops.Count = 1 Or Settings.CutOutExtension > 0 And OuterLoopFound And face.Loops(lpindex).LoopType = LoopType.LoopExterior Or Rd > 0 Or chAngle > 0 Then
                                                                ' This path passes -Rd, where the other paths pass
                                                                ' +Rd, to ExtendCutOutUsingProfile.
                                                                cutPartner = SupportFunctions.ExtendCutOutUsingProfile(cu, -Rd, chAngle, PerpendPart)
                                                                cu = CType(cutPartner.Clone, Entity)
                                                                cutPartner.Dispose()
                                                                ' After an extension with a radius or chamfer,
                                                                ' PktCutOut and Pocket layers are renamed to
                                                                ' Profile. The Pocket suffix logic below then no
                                                                ' longer matches.
                                                                If (Rd > 0 Or chAngle > 0) And ln.Contains("PktCutOut") Then
                                                                    ln = ln.Replace("PktCutOut", "Profile")
                                                                End If
                                                                If (Rd > 0 Or chAngle > 0) And ln.Contains("Pocket") Then
                                                                    ln = ln.Replace("Pocket", "Profile")
                                                                End If
                                                            End If

                                                            'if the layer does not exist then add it.
                                                            If LT.Has(ln) = False Then
                                                                ltr = New LayerTableRecord()
                                                                ltr.Name = ln
                                                                LT.Add(ltr)
                                                                Trans.AddNewlyCreatedDBObject(ltr, True)
                                                            End If

                                                            If cu.GetType().Name.ToUpper() = "POLYLINE" Then
                                                                tf = CType(cu, Polyline)
                                                                ' A polyline under 0.001 long is discarded, and the
                                                                ' rest of this face's loops are skipped.
                                                                If tf.Length < 0.001 Then
                                                                    Findhl = True
                                                                    cu.Dispose()
                                                                Else
                                                                    'Offset a profile with a round edge by the radius to the side of the part
                                                                    If m > 0 And Rd > 0 And Abs(m - Rd) < 0.1 * Units And ln.ToUpper().Contains("PROFILE") And ln.ToUpper().Contains("_RND") Then
                                                                        ' For a rounded Profile whose depth matches the
                                                                        ' radius within 0.1 * Units, the outline is offset
                                                                        ' by the radius toward the point mp0, which stands
                                                                        ' for the inside of the part.
                                                                        Call ScrubPlineForDuplicatePoints(tf)
                                                                        Dim midX As Double
                                                                        Dim midY As Double
                                                                        ' mp0 is the centre of the solid's XY extents. For
                                                                        ' example, X from 0 to 600 and Y from 0 to 400 give
                                                                        ' (300, 200, 0).
                                                                        midX = solextents.MinPoint.X + (solextents.MaxPoint.X - solextents.MinPoint.X) / 2
                                                                        midY = solextents.MinPoint.Y + (solextents.MaxPoint.Y - solextents.MinPoint.Y) / 2
                                                                        Dim mp0 As Point3d = New Point3d(midX, midY, 0)
                                                                        cu = CType(Features(1), Entity)
                                                                        Dim cln As Entity = CType(cu.Clone, Entity)
                                                                        cln.TransformBy(mat.Inverse())

                                                                        ' The test uses a local-frame clone of Features'
                                                                        ' first item. The centre is used as is when it lies
                                                                        ' inside that outline.
                                                                        If Not SupportFunctions.IsPointInside(CType(cln, Polyline), mp0) Then
                                                                            'Locate a point inside the part
                                                                            Dim openR As New Ray
                                                                            Dim intColl As New Point3dCollection
                                                                            Dim midLine As New Polyline
                                                                            openR.BasePoint = mp0
                                                                            ' Otherwise a ray is cast from the centre along
                                                                            ' negative X. If it meets the outline exactly twice,
                                                                            ' the midpoint between the two hits becomes mp0.
                                                                            openR.UnitDir = New Vector3d(-10000, 0, 0)
                                                                            cln.IntersectWith(openR, Intersect.OnBothOperands, intColl, IntPtr.Zero, IntPtr.Zero)

                                                                            If intColl.Count = 2 Then
                                                                                midLine.AddVertexAt(0, New Point2d(intColl(0).X, intColl(0).Y), 0.0, 0.0, 0.0)
                                                                                midLine.AddVertexAt(1, New Point2d(intColl(1).X, intColl(1).Y), 0.0, 0.0, 0.0)
                                                                                mp0 = midLine.GetPointAtDist(midLine.Length / 2)
                                                                            End If
                                                                        End If

                                                                        ' The outline is made counter-clockwise about mp0
                                                                        ' before its side is tested.
                                                                        Call SupportFunctions.MakePlineInCCWDir(tf, mp0)

                                                                        ' A downward normal is flipped to upward, except for
                                                                        ' an open two-point line. Such a line keeps its
                                                                        ' direction.
                                                                        Dim openTwoPoints As Boolean = Not tf.Closed And tf.NumberOfVertices = 2
                                                                        If Not (openTwoPoints And tf.Normal.Z < 0) Then
                                                                            If tf.Normal.Z < 0 Then
                                                                                tf.ReverseCurve()
                                                                            End If
                                                                        End If

                                                                        ' The tangent at the point nearest mp0 is crossed
                                                                        ' with the plane normal to give the curve's left
                                                                        ' side. The dot product with the vector to mp0 shows
                                                                        ' whether mp0 lies on that side.
                                                                        Dim closerightpt As Point3d = tf.GetClosestPointTo(mp0, False)
                                                                        Dim vecToMp0 As Vector3d = mp0 - closerightpt
                                                                        Dim derevpl As Vector3d = tf.GetFirstDerivative(closerightpt)
                                                                        Dim normalderev As Vector3d = tf.GetPlane().Normal
                                                                        normalderev = normalderev.CrossProduct(derevpl)

                                                                        ' A negative dot product offsets by -Rd and any
                                                                        ' other value by +Rd, so the sign follows the side
                                                                        ' on which mp0 lies.
                                                                        If normalderev.DotProduct(vecToMp0) < 0 Then
                                                                            obc = tf.GetOffsetCurves(-Rd)
                                                                        Else
                                                                            obc = tf.GetOffsetCurves(Rd)
                                                                        End If

                                                                        If obc.Count > 0 Then
                                                                            tf.Dispose()
                                                                            tf = CType(obc.Item(0).Clone, Polyline)
                                                                            obc.Dispose()
                                                                        End If
                                                                    End If

                                                                    tf.Layer = ln
                                                                    tf.Thickness = -m

                                                                    ' In feature-in-feature mode the normal and
                                                                    ' elevation are reset. A bottom cut whose loop sits
                                                                    ' more than 0.1 * Units above botZ faces up at
                                                                    ' MaxPt_.Z; any other bottom cut faces down at
                                                                    ' -botZ; a top cut faces up at elevation 0. FullCut
                                                                    ' then ends the face loop.
                                                                    If FeatInFeat = True Then
                                                                        If BottomPlane = True Then
                                                                            If Abs(MaxPt_.Z - botZ) > 0.1 * Units And botZ < MaxPt_.Z Then
                                                                                vec = New Vector3d(0, 0, 1)
                                                                                tf.Normal = vec
                                                                                tf.Elevation = MaxPt_.Z
                                                                            Else
                                                                                'Pline is on bottom of part, the elevation needs to be moved.
                                                                                vec = New Vector3d(0, 0, -1)
                                                                                tf.Normal = vec
                                                                                tf.Elevation = -botZ
                                                                            End If
                                                                        Else
                                                                            vec = New Vector3d(0, 0, 1)
                                                                            tf.Normal = vec
                                                                            tf.Elevation = 0
                                                                        End If
                                                                        FullCut = True
                                                                    ElseIf BottomPlane = True Then
                                                                        ' A plain bottom cut is placed at topAc - m with a
                                                                        ' positive Thickness of m. For example, topAc 18 and
                                                                        ' m 6 give elevation 12, extruding up along the
                                                                        ' normal by 6.
                                                                        BotAc = topAc - m
                                                                        tf.Thickness = m
                                                                        tf.Elevation = BotAc
                                                                    End If

                                                                    BTR.AppendEntity(tf)
                                                                    Trans.AddNewlyCreatedDBObject(tf, True)
                                                                    tf = CType(Trans.GetObject(tf.ObjectId, OpenMode.ForWrite), Polyline)
                                                                    'To return back to normal coordinate system (ie follow the flip and the rotation)
                                                                    tf.TransformBy(mat)
                                                                    Features.Add(tf)

                                                                    ' The Pocket<suffix> copy is cloned from the outline
                                                                    ' already in the drawing frame. It keeps that
                                                                    ' outline's Thickness and is added to Features right
                                                                    ' after it.
                                                                    If Settings.DefinePocketInsideOutSide = True And ln.Contains("Pocket") And pocketSideSuffix <> "" Then
                                                                        tf1 = CType(tf.Clone, Polyline)
                                                                        ln = ln.Replace("Pocket", "Pocket" & pocketSideSuffix)
                                                                        If LT.Has(ln) = False Then
                                                                            ltr = New LayerTableRecord()
                                                                            ltr.Name = ln
                                                                            LT.Add(ltr)
                                                                            Trans.AddNewlyCreatedDBObject(ltr, True)
                                                                        End If
                                                                        tf1.Layer = ln
                                                                        BTR.AppendEntity(tf1)
                                                                        Trans.AddNewlyCreatedDBObject(tf1, True)
                                                                        Features.Add(tf1)
                                                                    End If
                                                                End If
                                                            Else
                                                                ' Circles are offset by Rd * vec.Z only for a
                                                                ' rounded Profile whose depth matches the radius
                                                                ' within 0.001 * Units.
                                                                circ = CType(cu, Circle)
                                                                If m > 0 And Rd > 0 And Abs(m - Rd) < 0.001 * Units And ln.ToUpper().Contains("PROFILE") And ln.ToUpper().Contains("_RND") Then
                                                                    obc = circ.GetOffsetCurves(Rd * vec.Z)
                                                                    If obc.Count > 0 Then
                                                                        circ.Dispose()
                                                                        circ = CType(obc.Item(0).Clone, Circle)
                                                                        obc.Dispose()
                                                                    End If
                                                                End If

                                                                circ.Layer = ln
                                                                circ.Thickness = -m

                                                                'add the circle to the acad database
                                                                BTR.AppendEntity(circ)
                                                                Trans.AddNewlyCreatedDBObject(circ, True)
                                                                circ = CType(Trans.GetObject(circ.ObjectId, OpenMode.ForWrite), Circle)

                                                                'To return back to normal coordinate system (ie follow the flip and the rotation)
                                                                circ.TransformBy(mat)
                                                                Features.Add(circ)

                                                                If Settings.DefinePocketInsideOutSide = True And ln.Contains("Pocket") And pocketSideSuffix <> "" Then
                                                                    Dim pocketCircle As Circle = CType(circ.Clone, Circle)
                                                                    ln = ln.Replace("Pocket", "Pocket" & pocketSideSuffix)
                                                                    If LT.Has(ln) = False Then
                                                                        ltr = New LayerTableRecord()
                                                                        ltr.Name = ln
                                                                        LT.Add(ltr)
                                                                        Trans.AddNewlyCreatedDBObject(ltr, True)
                                                                    End If
                                                                    pocketCircle.Layer = ln
                                                                    BTR.AppendEntity(pocketCircle)
                                                                    Trans.AddNewlyCreatedDBObject(pocketCircle, True)
                                                                    Features.Add(pocketCircle)
                                                                End If
                                                            End If
                                                        Else
                                                            ' ProfileOnly is cleared in the same pass that set
                                                            ' it, so it does not carry over to the next loop.
                                                            ProfileOnly = False
                                                        End If
                                                    End If
                                                End Using
                                                ' Findhl, set by a zero-length outline, stops the
                                                ' remaining loops of the face.
                                                If Findhl = True Then Exit For
                                                loopindex += 1
                                            Next
                                        End If
                                    End If
                                End If
                            End Using
                        End Using
                        ' A full-depth outline ends the face scan for this path.
                        If FullCut = True Then
                            Exit For
                        End If
                        faceNo += 1
                    Next
                End If
            End If
        End Using
        If Not IsNothing(et) Then et.Dispose()
    End Sub

End Class
