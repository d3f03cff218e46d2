' Finds the sloped faces of a bevel tool solid and draws each run of bevel edges as an extruded
' polyline whose layer name encodes angle, width and depth. The solid's boundary representation is
' scanned once to collect planar, or for the "BevelCurve" layer also singly curved, single-loop
' faces whose tilt lies within the configured angle range. The top face, then the bottom face, is
' walked edge by edge, and each edge shared with a collected face becomes one TaperData segment
' with endpoints, angle, depth, width, bulge and taper direction. Touching segments with equal
' properties are chained, and single segments are then merged into longer chains. Each chain is
' then turned into a polyline that is reoriented, extended, optionally offset, appended through
' Trans, mapped back with mat and added to Features, while the ByRef flags report what was found.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.EditorInput

Imports Autodesk.AutoCAD.Runtime
Imports ACBr = Autodesk.AutoCAD.BoundaryRepresentation

Imports CabinetRecognition.FeatureRecognition.SupportFunctions
Imports System.Math
Imports Autodesk.AutoCAD.Colors


Imports cimSCIMRules
Imports CimStartLib
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows
Imports cimImportSetup
Imports drareDex
Imports System.Collections.Concurrent
Imports System.Web.UI.WebControls
Imports System.Windows.Forms

Imports VB = Microsoft.VisualBasic

Partial Public Class CabRec

    ''' <summary>
    ''' Features is read at item 1 and appended to, and mat maps the solid's local frame to the
    ''' drawing. minPt and maxPt are compared both with the face bounding blocks and with
    ''' solextents. The ByRef flags are outputs, but completed is left untouched when no bevel is
    ''' drawn.
    ''' </summary>
    Private Sub CreateBevels(ByRef Features As VB.Collection, ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double,
                             ByVal maxPt As Point3d, ByVal minPt As Point3d, ByVal solextents As Extents3d, ByVal length As Double, ByVal width As Double,
                             ByVal mat As Matrix3d, ByRef completed As Boolean, ByRef Beveldone As Boolean, ByRef BevelInternal As Boolean, ByRef BevelTaperUp As Boolean, ByVal FeatInFeat As Boolean)
        Dim face As ACBr.Face = Nothing, f As ACBr.Face
        Dim bevelFace As ACBr.Face, bevelLoop As ACBr.BoundaryLoop
        Dim faceloop1 As ACBr.BoundaryLoop
        Dim LoopTyp As ACBr.LoopType
        Dim edge As ACBr.Edge, e As ACBr.Edge
        Dim surf As Autodesk.AutoCAD.Geometry.NurbSurface = Nothing
        Dim s As Autodesk.AutoCAD.Geometry.Surface
        Dim dom As Interval()
        Dim minu, minv As Double
        Dim pe As Point2d
        Dim pos As PointOnSurface
        Dim norm As Vector3d
        Dim bulgecurve As NurbCurve3d
        Dim curveDegree As Integer
        Dim loopCurveStartPt As Point3d
        Dim loopCurveEndPt As Point3d
        Dim box As BoundBlock3d = Nothing
        Dim highpt As Point3d
        Dim lowpt As Point3d

        Dim tanFace As Boolean
        Dim tinHeight As Double
        Dim curbulge As Double
        Dim pline As Polyline = Nothing
        Dim pt2d As Point2d
        Dim pln As Plane
        Dim elev As Double
        Dim newbevWid As Double

        ' topFace and botFace hold 0-based face positions in the Brep and keep -1 when no such
        ' face is found.
        Dim topFace As Integer
        Dim botFace As Integer
        ' fcnt counts faces from 0 so that br.Faces(fcnt) finds the same face again later, but the
        ' later For Each over the candidate list also reuses it.
        Dim fcnt As Integer
        Dim cnt As Integer
        ' ffcnt ends up holding the edge count of the last single-loop face whose surface reached
        ' the edge check, and it is compared with the candidate count for inside bevels.
        Dim ffcnt As Integer

        Dim doit As Boolean
        Dim topok, botok, done As Boolean

        Dim orig1, orig2, temp1 As Point3d
        Dim fnum, fin As Integer

        Dim bevCol As VB.Collection = Nothing
        ' Holds the Brep positions of the accepted sloped faces. Item n of the normal collection
        ' below belongs to item n here, so both are always removed at the same 1-based position.
        Dim cim_bg_bevFaceIndexCol As New VB.Collection
        Dim cim_bg_bevFaceNormCol As New VB.Collection
        ' Holds one VB.Collection of TaperData per chain of connected bevel segments, and each
        ' chain becomes one polyline.
        Dim masterBevelCol As New VB.Collection
        Dim i1, fcnt2, jj As Integer
        Dim dup As Boolean
        Dim bl As Integer
        Dim removeIdx As Integer
        Dim joinDone As Boolean

        Dim bevnew As TaperData
        Dim bevtest As TaperData
        Dim delY, delx, newext As Double
        Dim pointCol, bulgecol As VB.Collection

        Dim bevInside As Boolean = False
        Dim ptonpl As Point3d
        Dim vecToFace As Vector3d
        Dim vecTocalcPt As Vector3d
        Dim fl As Boolean
        Dim idmat As Matrix3d
        Dim bevtext As String = ""
        Dim InsideText As String
        ' tval1 is the working depth, tval2 the Z of an edge's first vertex, and tval3 and tval4
        ' the heights found at each end of that edge.
        Dim tval1, tval2, tval3, tval4 As Double
        Dim toInt, botInt As Double
        Dim bevArea As Double = 0.0
        Dim is_vert_bevel As Boolean = False
        Dim approx_curved_bevel As Boolean = False
        Dim tempCenter As Point3d
        Dim centerX, centerY As Double

        ' GET TYPE AND APPROXIMATION TYPE OF BEVEL
        If solt.Layer = "Bevel" Then
            is_vert_bevel = True
        ElseIf solt.Layer = "BevelCurve" Then
            approx_curved_bevel = True
        End If

        Beveldone = False
        ' The full Z height of the solid caps the depth of a bevel that is measured from a side
        ' face.
        tinHeight = Abs(solt.GeometricExtents.MaxPoint.Z - solt.GeometricExtents.MinPoint.Z)

        ' The bevel counts as inside only if the box minPt to maxPt lies strictly within
        ' solextents on all four XY sides by more than 0.001. For example, with solextents X from
        ' 0 to 100 and minPt.X 0.0005, the box is not inside.
        If minPt.X > solextents.MinPoint.X And minPt.Y > solextents.MinPoint.Y And Abs(minPt.X - solextents.MinPoint.X) > 0.001 And Abs(minPt.Y - solextents.MinPoint.Y) > 0.001 _
            And maxPt.X < solextents.MaxPoint.X And maxPt.Y < solextents.MaxPoint.Y And Abs(maxPt.X - solextents.MaxPoint.X) > 0.001 And Abs(maxPt.Y - solextents.MaxPoint.Y) > 0.001 Then
            bevInside = True
        End If

        BevelInternal = bevInside
        Dim br As New Brep(solt)

        ' The Using block disposes the Brep only after the whole edge walk, because faces, loops
        ' and edges are fetched from it throughout.
        Using br
            done = False
            fcnt = -1
            topFace = -1
            botFace = -1
            ffcnt = 0
            For Each face In br.Faces
                fcnt = fcnt + 1
                Using face
                    ' Only one bounding block is held at a time. The previous face's block is
                    ' disposed before it is replaced, and the last one is disposed at the end of
                    ' the method.
                    If Not IsNothing(box) Then
                        box.Dispose()
                    End If
                    box = face.BoundBlock
                    lowpt = box.GetMinimumPoint()
                    highpt = box.GetMaximumPoint()
                    ' A face counts as top or bottom when its bounding block is flat within 0.001
                    ' at maxPt.Z or at minPt.Z. If several faces qualify, the last one found wins.
                    If Abs(highpt.Z - maxPt.Z) < 0.001 And Abs(lowpt.Z - maxPt.Z) < 0.001 Then
                        topFace = fcnt
                    ElseIf Abs(highpt.Z - minPt.Z) < 0.001 And (Abs(lowpt.Z - minPt.Z) < 0.001) Then
                        botFace = fcnt
                    End If

                    ' Faces with holes, that is with more than one loop, are never candidates.
                    If face.Loops.Count = 1 Then
                        surf = face.GetSurfaceAsNurb()
                        Using surf
                            ' A planar face qualifies only if every edge of its loop is a line or
                            ' a degree-2 curve. The first edge of any other degree rejects the
                            ' face and ends the edge scan.
                            If surf.DegreeInU = 1 And surf.DegreeInV = 1 Then
                                tanFace = True
                                bevelLoop = face.Loops(0)
                                Using bevelLoop
                                    'checking here if the bevel is an arc or line
                                    ffcnt = bevelLoop.Edges.Count
                                    For Each edge In bevelLoop.Edges
                                        Using edge
                                            bulgecurve = edge.GetCurveAsNurb
                                            Using bulgecurve
                                                curveDegree = bulgecurve.Degree
                                                If Not curveDegree = 1 And Not curveDegree = 2 Then
                                                    tanFace = False
                                                End If
                                            End Using
                                        End Using
                                        If Not tanFace Then Exit For
                                    Next
                                End Using
                                If tanFace Then
                                    s = face.Surface
                                    Using s
                                        dom = s.GetEnvelope
                                        ' The normal is sampled at the middle of the parameter
                                        ' envelope. For example, u in [0,4] and v in [0,2] give
                                        ' the point (2,1). It is negated when the face is oriented
                                        ' against its surface so that it points out of the solid.
                                        minu = dom(0).LowerBound + dom(0).Length / 2.0
                                        minv = dom(1).LowerBound + dom(1).Length / 2.0
                                        pe = New Point2d(minu, minv)

                                        pos = New PointOnSurface(s, pe)
                                        Using pos
                                            norm = pos.GetNormal(pe)
                                        End Using
                                    End Using
                                    If face.IsOrientToSurface = False Then
                                        norm = norm.Negate()
                                    End If

                                    ' Normals with |Z| of 0.999 or more (flat faces) or of 0.001
                                    ' or less (vertical faces) are skipped before the angle test.
                                    If Abs(norm.Z) > 0.001 And Abs(norm.Z) < 0.999 Then
                                        ' The angle is acos of the normal's Z, reduced by 90
                                        ' degrees when it exceeds 90 degrees. For example, Z = 0.5
                                        ' gives 60 degrees, and Z = -0.5 gives 120 degrees, which
                                        ' is reduced to 30 degrees.
                                        curbulge = Abs(Acos(norm.Z))

                                        If curbulge > PI / 2 Then
                                            curbulge = curbulge - PI / 2
                                        End If

                                        curbulge = curbulge * (180 / PI)

                                        ' Both limits of the angle range are exclusive and are
                                        ' compared in degrees.
                                        If curbulge > Settings.MinimumAngle And curbulge < Settings.MaximumAngle Then
                                            If is_vert_bevel Then
                                                ' On the "Bevel" layer both collections are emptied
                                                ' and refilled whenever a larger qualifying face
                                                ' appears, so at most one candidate survives. On
                                                ' equal areas the first face is kept.
                                                If face.GetArea > bevArea Then
                                                    cim_bg_bevFaceIndexCol.Clear()
                                                    cim_bg_bevFaceNormCol.Clear()
                                                    cim_bg_bevFaceIndexCol.Add(fcnt)
                                                    cim_bg_bevFaceNormCol.Add(norm)
                                                    bevArea = face.GetArea
                                                End If
                                            Else
                                                cim_bg_bevFaceIndexCol.Add(fcnt)
                                                cim_bg_bevFaceNormCol.Add(norm)
                                            End If
                                        End If
                                    End If
                                End If

                            ElseIf approx_curved_bevel And ((surf.DegreeInU = 1 And surf.DegreeInV = 2) Or (surf.DegreeInU = 2 And surf.DegreeInV = 1)) Then
                                tanFace = True
                                bevelLoop = face.Loops(0)
                                Using bevelLoop
                                    'checking here if the bevel is an arc or line
                                    ffcnt = bevelLoop.Edges.Count
                                    For Each edge In bevelLoop.Edges
                                        Using edge
                                            bulgecurve = edge.GetCurveAsNurb
                                            Using bulgecurve
                                                curveDegree = bulgecurve.Degree
                                                If Not curveDegree = 1 And Not curveDegree = 2 Then
                                                    tanFace = False
                                                End If
                                            End Using
                                            edge.Dispose()
                                        End Using
                                        If Not tanFace Then Exit For
                                    Next
                                End Using
                                bevelLoop.Dispose()
                                If tanFace Then
                                    s = face.Surface
                                    Using s
                                        dom = s.GetEnvelope
                                        minu = dom(0).LowerBound + dom(0).Length / 2.0
                                        minv = dom(1).LowerBound + dom(1).Length / 2.0
                                        pe = New Point2d(minu, minv)

                                        pos = New PointOnSurface(s, pe)
                                        Using pos
                                            norm = pos.GetNormal(pe)
                                            If face.IsOrientToSurface = False Then
                                                norm = norm.Negate()
                                            End If

                                            ' No flat or vertical pre-filter is applied here. The
                                            ' angle from +Z, reduced by 90 degrees when above 90
                                            ' degrees, is left to the range test alone.
                                            curbulge = Acos(norm.DotProduct(New Vector3d(0, 0, 1)))

                                            If curbulge > PI / 2 Then
                                                curbulge = curbulge - PI / 2
                                            End If

                                            curbulge = curbulge * (180 / PI)
                                        End Using
                                    End Using

                                    If curbulge > Settings.MinimumAngle And curbulge < Settings.MaximumAngle Then
                                        cim_bg_bevFaceIndexCol.Add(fcnt)
                                        cim_bg_bevFaceNormCol.Add(norm)
                                    End If
                                End If

                            End If

                        End Using
                    End If

                End Using

            Next

            ' fnum keeps the original candidate count, because the index collection is emptied as
            ' faces are matched.
            fnum = cim_bg_bevFaceIndexCol.Count

            ' For an inside bevel where the candidate count equals ffcnt and both flat faces
            ' exist, the areas are compared. When the bottom is larger, the top pass is disabled
            ' and the bevel is treated as outside from here on.
            If bevInside And fnum = ffcnt AndAlso (Not topFace = -1 And Not botFace = -1) Then
                face = br.Faces(topFace)
                Using face
                    toInt = face.GetSurfaceArea(1.0E-06, _tolAchieved)
                End Using

                face = br.Faces(botFace)
                Using face
                    botInt = face.GetSurfaceArea(1.0E-06, _tolAchieved)
                End Using

                If botInt > toInt Then
                    topFace = -1
                    bevInside = False
                End If

            End If

            'Verify if FaceNormals Collection is empty (in this case bevel is not a tapered Face)

            If cim_bg_bevFaceIndexCol.Count > 0 Then
                ' The first pass walks the top face and the second walks the bottom face. The loop
                ' stops early once every candidate has been matched, and either pass is skipped
                ' when its face index is -1.
                doit = True

                topok = True
                botok = False
                While doit
                    If topok Then
                        fcnt = topFace
                        If fcnt <> -1 Then
                            face = br.Faces(topFace)
                        End If
                    Else
                        fcnt = botFace
                        If fcnt <> -1 Then
                            face = br.Faces(botFace)
                        End If
                    End If
                    'Start going through each of the faces that have a normal pointing in the same direction and see if the edge of any of these match those in the bevel in the loop
                    If fcnt <> -1 Then
                        Using face
                            ' The plane passes through the first vertex of the face's first loop,
                            ' with a normal of +Z for the top and -Z for the bottom. Moving it by
                            ' the negated XY of its point leaves a horizontal plane in place while
                            ' shifting its origin.
                            orig1 = face.Loops(0).Vertices(0).Point
                            If topok Then
                                norm = New Vector3d(0, 0, 1)
                            Else
                                norm = New Vector3d(0, 0, -1)
                            End If
                            pln = New Plane(orig1, norm)
                            ptonpl = pln.PointOnPlane
                            vecToFace = New Vector3d(-ptonpl.X, -ptonpl.Y, 0.0)
                            idmat = Matrix3d.Displacement(vecToFace)
                            pln.TransformBy(idmat)

                            norm = pln.Normal
                            ' Elevation is measured along the normal, so a bottom face at Z 5 with
                            ' normal -Z gets an elevation of -5.
                            elev = ptonpl.Z
                            If norm.Z < 0.0 Then
                                elev = -elev
                            End If

                            ' Each loop of the flat face starts a fresh chain, so segments from
                            ' different loops are never chained together.
                            For Each bevelLoop In face.Loops
                                bevCol = New VB.Collection
                                Using bevelLoop
                                    LoopTyp = bevelLoop.LoopType
                                    'Go through the edges and match them to the correct faces (by index in the collection "FaceNormals")
                                    For Each edge In bevelLoop.Edges
                                        Using edge
                                            ' Each edge has a loop on the flat face and one on its
                                            ' neighbour. Only the neighbour is checked against the
                                            ' candidate list, and fin tracks its 1-based position
                                            ' there.
                                            For Each faceloop1 In edge.Loops
                                                Using faceloop1
                                                    bevelFace = faceloop1.Face
                                                    Using bevelFace

                                                        'Ignore the current face
                                                        If Not bevelFace.Equals(face) Then
                                                            fin = 0
                                                            done = False
                                                            For Each fcnt In cim_bg_bevFaceIndexCol
                                                                fin = fin + 1
                                                                If bevelFace.Equals(br.Faces(fcnt)) Then
                                                                    bevtest = New TaperData
                                                                    ' Each segment keeps its own copy of the plane. pln
                                                                    ' is disposed after the loops.
                                                                    bevtest.pln = pln.Clone
                                                                    bevtest.elev = elev
                                                                    norm = cim_bg_bevFaceNormCol.Item(fin)
                                                                    ' The taper direction depends on the side and the
                                                                    ' normal. A downward normal gives false inside and
                                                                    ' true outside, and an upward normal gives true
                                                                    ' inside and false outside. BevelTaperUp keeps the
                                                                    ' value of the last matched face.
                                                                    If norm.Z < 0.0 Then
                                                                        If bevInside Then
                                                                            bevtest.taperUp = False
                                                                        Else
                                                                            bevtest.taperUp = True
                                                                        End If
                                                                    Else
                                                                        If bevInside Then
                                                                            bevtest.taperUp = True
                                                                        Else
                                                                            bevtest.taperUp = False
                                                                        End If
                                                                    End If
                                                                    BevelTaperUp = bevtest.taperUp
                                                                    ' On the top pass, a downward-facing candidate of an
                                                                    ' inside bevel is passed over without being removed
                                                                    ' while a bottom face exists, so the bottom pass can
                                                                    ' claim it.
                                                                    If topok And norm.Z < 0.0 And bevInside And bevtest.taperUp = False And Not botFace = -1 Then
                                                                        done = True
                                                                    Else
                                                                        'get the highest point of the edge of face in the loop
                                                                        orig1 = edge.Vertex1.Point
                                                                        tval2 = orig1.Z
                                                                        tval1 = 0.0
                                                                        For Each e In edge.Vertex1.Edges
                                                                            Using e
                                                                                orig2 = e.Vertex1.Point
                                                                                temp1 = e.Vertex2.Point
                                                                                If Abs(orig1.Z - orig2.Z) > 0.001 Then
                                                                                    If Abs(orig1.Z - orig2.Z) > tval1 Then
                                                                                        tval1 = Abs(orig1.Z - orig2.Z)
                                                                                        loopCurveStartPt = orig2
                                                                                    End If
                                                                                ElseIf Abs(orig1.Z - temp1.Z) > 0.001 Then
                                                                                    If Abs(orig1.Z - temp1.Z) > tval1 Then
                                                                                        tval1 = Abs(orig1.Z - temp1.Z)
                                                                                        loopCurveStartPt = temp1
                                                                                    End If
                                                                                End If
                                                                            End Using
                                                                        Next
                                                                        tval3 = tval1

                                                                        'get the highest point of the edge of face in the loop
                                                                        orig1 = edge.Vertex2.Point
                                                                        tval1 = 0.0
                                                                        For Each e In edge.Vertex2.Edges
                                                                            Using e
                                                                                orig2 = e.Vertex1.Point
                                                                                temp1 = e.Vertex2.Point
                                                                                If Abs(orig1.Z - orig2.Z) > 0.001 Then
                                                                                    If Abs(orig1.Z - orig2.Z) > tval1 Then
                                                                                        tval1 = Abs(orig1.Z - orig2.Z)
                                                                                        loopCurveEndPt = orig2
                                                                                    End If
                                                                                ElseIf Abs(orig1.Z - temp1.Z) > 0.001 Then
                                                                                    If Abs(orig1.Z - temp1.Z) > tval1 Then
                                                                                        tval1 = Abs(orig1.Z - temp1.Z)
                                                                                        loopCurveEndPt = temp1
                                                                                    End If
                                                                                End If
                                                                            End Using
                                                                        Next
                                                                        tval4 = tval1
                                                                        ' When the two end heights differ by more than 0.001
                                                                        ' times Units, the larger one wins. The other far
                                                                        ' point is rebuilt from the winning one by the
                                                                        ' edge's XY vector. For example, tval3 = 10 and
                                                                        ' tval4 = 12 give start = end minus (dx, dy) and a
                                                                        ' depth of 12.
                                                                        If Abs(tval3 - tval4) > 0.001 * Units Then
                                                                            If tval3 < tval4 Then
                                                                                delx = edge.Vertex2.Point.X - edge.Vertex1.Point.X
                                                                                delY = edge.Vertex2.Point.Y - edge.Vertex1.Point.Y
                                                                                loopCurveStartPt = New Point3d(loopCurveEndPt.X - delx, loopCurveEndPt.Y - delY, tval2)
                                                                                tval1 = tval4
                                                                            Else
                                                                                delx = edge.Vertex2.Point.X - edge.Vertex1.Point.X
                                                                                delY = edge.Vertex2.Point.Y - edge.Vertex1.Point.Y
                                                                                loopCurveEndPt = New Point3d(loopCurveStartPt.X + delx, loopCurveStartPt.Y + delY, tval2)
                                                                                tval1 = tval3
                                                                            End If
                                                                        End If

                                                                        'get angle of bevel
                                                                        curbulge = Abs(Acos(Abs(norm.Z)))
                                                                        If curbulge > PI / 2 Then
                                                                            curbulge = curbulge - PI / 2
                                                                        End If
                                                                        curbulge = (PI / 2) - curbulge
                                                                        newbevWid = Abs(tval1 * Tan(curbulge))

                                                                        'get bulge of curve
                                                                        If approx_curved_bevel Then
                                                                            bulgecurve = edge.GetCurveAsNurb
                                                                            Using bulgecurve
                                                                                curveDegree = bulgecurve.Degree
                                                                            End Using
                                                                            If curveDegree = 2 Then
                                                                                Dim curva As Curve3d = edge.Curve
                                                                                Using curva
                                                                                    Dim exterCurve As ExternalCurve3d = curva
                                                                                    If exterCurve.IsCircularArc Then

                                                                                        Dim points3d(), tpoints(), btpoints() As Double
                                                                                        ReDim points3d(2), tpoints(2), btpoints(2)
                                                                                        Dim sampleCurves() As PointOnCurve3d = CType(exterCurve.NativeCurve, CircularArc3d).GetSamplePoints(3)
                                                                                        'get the 2d representations of the points and put into arrays
                                                                                        points3d(0) = sampleCurves(0).GetPoint.X
                                                                                        points3d(1) = sampleCurves(0).GetPoint.Y
                                                                                        tpoints(0) = sampleCurves(1).GetPoint.X
                                                                                        tpoints(1) = sampleCurves(1).GetPoint.Y
                                                                                        btpoints(0) = sampleCurves(2).GetPoint.X
                                                                                        btpoints(1) = sampleCurves(2).GetPoint.Y
                                                                                        bevtest.Bulge = Bulge3pts(points3d, tpoints, btpoints)
                                                                                        ' Seen along a downward normal an arc turns the
                                                                                        ' other way, so the bulge sign is flipped for
                                                                                        ' bottom-face planes.
                                                                                        If pln.Normal.Z < 0.0 Then
                                                                                            bevtest.Bulge = -bevtest.Bulge
                                                                                        End If
                                                                                    End If
                                                                                End Using
                                                                            End If
                                                                        End If

                                                                        'see if bevel slope is measured on the side of the bevel
                                                                        fl = False
                                                                        ' The side measurement applies only on the "BEVEL"
                                                                        ' layer, compared here in any case, and only when
                                                                        ' the first vertex has exactly three edges. The
                                                                        ' first other edge there that is horizontal within
                                                                        ' 0.001 gives the unit direction toward a side face.
                                                                        If edge.Vertex1.Edges.Count = 3 And solt.Layer.ToUpper = "BEVEL" Then
                                                                            orig1 = edge.Vertex1.Point
                                                                            For Each e In edge.Vertex1.Edges
                                                                                Using e
                                                                                    orig2 = e.Vertex1.Point
                                                                                    temp1 = e.Vertex2.Point
                                                                                    If edge.Equals(e) Then
                                                                                        'Do nothing
                                                                                    Else
                                                                                        If orig2.Equals(orig1) Then
                                                                                            If Abs(orig1.Z - temp1.Z) < 0.001 Then
                                                                                                'edge is horizontal
                                                                                                vecToFace = orig2.GetVectorTo(temp1)
                                                                                                vecToFace = vecToFace.MultiplyBy(1 / vecToFace.Length)
                                                                                                fl = True
                                                                                                Exit For
                                                                                            End If
                                                                                        ElseIf temp1.Equals(orig1) AndAlso Abs(orig1.Z - orig2.Z) < 0.001 Then
                                                                                            'edge is horizontal
                                                                                            vecToFace = temp1.GetVectorTo(orig2)
                                                                                            vecToFace = vecToFace.MultiplyBy(1 / vecToFace.Length)
                                                                                            fl = True
                                                                                            Exit For
                                                                                        End If
                                                                                    End If
                                                                                End Using
                                                                            Next
                                                                        Else
                                                                            fl = False
                                                                        End If

                                                                        If fl Then
                                                                            newext = 0.0
                                                                            ' The side face is the one whose outward normal
                                                                            ' equals the horizontal direction under the default
                                                                            ' tolerance. The vertex's distance to that face's
                                                                            ' plane becomes newext, which is negated when the
                                                                            ' vector from the face's first vertex to the vertex
                                                                            ' has a negative X or Y.
                                                                            For Each f In br.Faces
                                                                                s = f.Surface
                                                                                Using s
                                                                                    dom = s.GetEnvelope
                                                                                    minu = dom(0).LowerBound + dom(0).Length / 2.0
                                                                                    minv = dom(1).LowerBound + dom(1).Length / 2.0
                                                                                    pe = New Point2d(minu, minv)

                                                                                    pos = New PointOnSurface(s, pe)
                                                                                    Using pos
                                                                                        norm = pos.GetNormal(pe)
                                                                                    End Using
                                                                                End Using
                                                                                If f.IsOrientToSurface = False Then
                                                                                    norm = norm.Negate()
                                                                                End If

                                                                                If norm.Equals(vecToFace) Then
                                                                                    Dim sidePln As New Plane(f.Loops(0).Vertices(0).Point, norm)
                                                                                    vecTocalcPt = f.Loops(0).Vertices(0).Point.GetVectorTo(orig1)
                                                                                    If sidePln.DistanceTo(orig1) > Math.Abs(newext) Then
                                                                                        newext = sidePln.DistanceTo(orig1)
                                                                                        If vecTocalcPt.X < 0 Or vecTocalcPt.Y < 0 Then
                                                                                            newext = -newext
                                                                                        End If
                                                                                    End If
                                                                                    sidePln.Dispose()
                                                                                End If
                                                                            Next
                                                                            ' When the side distance exceeds the slope-based
                                                                            ' width by more than 0.001, the edge is offset by
                                                                            ' that distance. The depth is recomputed as width
                                                                            ' divided by tan of the angle, so 8 at 30 degrees
                                                                            ' gives 13.86, unless that reaches tinHeight. In
                                                                            ' that case the depth becomes tinHeight and the
                                                                            ' points and width stay unchanged.
                                                                            If Not newext = 0.0 And (Math.Abs(newext) - newbevWid) > 0.001 Then
                                                                                pline = New Polyline
                                                                                pline.AddVertexAt(0, New Point2d(edge.Vertex1.Point.X, edge.Vertex1.Point.Y), 0, 0, 0)
                                                                                pline.AddVertexAt(1, New Point2d(edge.Vertex2.Point.X, edge.Vertex2.Point.Y), 0, 0, 0)
                                                                                Dim offsetCurves As DBObjectCollection = pline.GetOffsetCurves(-newext)
                                                                                If offsetCurves.Count > 0 Then
                                                                                    If Math.Abs(Math.Abs(newext) / Math.Tan(curbulge)) < tinHeight Then
                                                                                        pline = CType(offsetCurves.Item(0), Polyline)
                                                                                        loopCurveStartPt = pline.StartPoint
                                                                                        loopCurveEndPt = pline.EndPoint
                                                                                        newbevWid = Abs(newext)
                                                                                        tval1 = Math.Abs(Math.Abs(newext) / Math.Tan(curbulge))
                                                                                    Else
                                                                                        tval1 = tinHeight
                                                                                    End If
                                                                                End If

                                                                            End If
                                                                        End If

                                                                        ' Segments shorter than 0.01 are dropped, but the
                                                                        ' face is still consumed below. Both points take the
                                                                        ' Z of the edge's first vertex, and the angle is
                                                                        ' stored in degrees.
                                                                        If loopCurveStartPt.DistanceTo(loopCurveEndPt) > 0.01 Then
                                                                            bevtest.pt1 = New Point3d(loopCurveStartPt.X, loopCurveStartPt.Y, tval2)
                                                                            bevtest.pt2 = New Point3d(loopCurveEndPt.X, loopCurveEndPt.Y, tval2)
                                                                            curbulge = curbulge * (180 / PI)
                                                                            bevtest.ang = curbulge
                                                                            bevtest.depth = tval1
                                                                            bevtest.wid = newbevWid
                                                                            bevtest.loopTyp = LoopTyp
                                                                            If bevCol.Count = 0 Then
                                                                                bevCol.Add(bevtest)
                                                                            Else
                                                                                ' A new segment joins the current chain only if its
                                                                                ' angle, depth and width match the item at the
                                                                                ' chain's last position within 0.001 and its taper
                                                                                ' direction is the same. Otherwise the chain is
                                                                                ' stored and a new one begins.
                                                                                bevnew = bevCol.Item(bevCol.Count)
                                                                                If Abs(bevtest.ang - bevnew.ang) < 0.001 And Abs(bevtest.depth - bevnew.depth) < 0.001 And Abs(bevtest.wid - bevnew.wid) < 0.001 And bevtest.taperUp = bevnew.taperUp Then
                                                                                    cnt = 0
                                                                                    loopCurveStartPt = bevtest.pt1
                                                                                    loopCurveEndPt = bevtest.pt2
                                                                                    For Each bevnew In bevCol
                                                                                        cnt = cnt + 1
                                                                                        dup = False
                                                                                        ' If the new segment's end meets an item's start, it
                                                                                        ' is inserted before that item. If an item's end
                                                                                        ' meets its start, it is inserted after that item.
                                                                                        ' If it touches nothing, the chain is closed off
                                                                                        ' even though its properties match.
                                                                                        If loopCurveEndPt.DistanceTo(bevnew.pt1) < 0.001 Then
                                                                                            bevCol.Add(bevtest, , cnt)
                                                                                            dup = True
                                                                                            Exit For
                                                                                        ElseIf bevnew.pt2.DistanceTo(loopCurveStartPt) < 0.001 Then
                                                                                            bevCol.Add(bevtest, , , cnt)
                                                                                            dup = True
                                                                                            Exit For
                                                                                        End If
                                                                                    Next
                                                                                    If dup = False Then
                                                                                        masterBevelCol.Add(bevCol)
                                                                                        bevCol = New VB.Collection
                                                                                        bevCol.Add(bevtest)
                                                                                    End If
                                                                                Else
                                                                                    masterBevelCol.Add(bevCol)
                                                                                    bevCol = New VB.Collection
                                                                                    bevCol.Add(bevtest)
                                                                                End If
                                                                            End If
                                                                        End If
                                                                        ' A matched face is removed whether or not its
                                                                        ' segment was kept, so it cannot match a later edge.
                                                                        ' Emptying the list stops every enclosing loop.
                                                                        cim_bg_bevFaceIndexCol.Remove(fin)
                                                                        cim_bg_bevFaceNormCol.Remove(fin)
                                                                        done = True
                                                                        If cim_bg_bevFaceIndexCol.Count = 0 Then
                                                                            doit = False
                                                                        End If
                                                                    End If
                                                                End If
                                                                If done Then
                                                                    Exit For
                                                                End If
                                                            Next
                                                        End If
                                                    End Using
                                                End Using
                                                If Not doit Then Exit For
                                            Next
                                        End Using
                                        If Not doit Then Exit For
                                    Next
                                End Using
                                ' The current loop's chain is stored once its edges are done, or
                                ' once all candidates are used up.
                                If bevCol.Count > 0 Then
                                    masterBevelCol.Add(bevCol)
                                End If
                                If Not doit Then Exit For
                            Next

                            ' Only the walk's own plane is disposed here. The segments keep their
                            ' clones, and each chain's first clone is disposed after drawing.
                            pln.Dispose()
                        End Using
                    End If

                    'start for new face normal orientation
                    If doit Then
                        ' After the top pass the bottom pass runs, and after the bottom pass the
                        ' loop ends even if candidates remain.
                        If topok Then
                            botok = True
                            topok = False
                        ElseIf botok Then
                            botok = False
                            doit = False
                        End If
                    End If

                End While

            End If
        End Using

        ' Merges single-segment chains into longer chains whose ends touch within 0.001. Merged
        ' segments are appended at the end, or placed first when they lead into the chain, and
        ' their angle, depth and width are not compared.
        joinDone = False
        fcnt2 = 0
        ' Merging needs at least two chains. The outer loop repeats until a full scan makes no
        ' merge.
        If masterBevelCol.Count > 1 Then
            While joinDone = False
                For bl = 1 To masterBevelCol.Count
                    removeIdx = -1
                    dup = False
                    joinDone = True
                    ' Only chains of two or more items can absorb others, and only chains of
                    ' exactly one item are absorbed.
                    If masterBevelCol.Item(bl).Count > 1 Then
                        For Each bevtest1 As TaperData In masterBevelCol.Item(bl)
                            fcnt2 = fcnt2 + 1
                            For jj = 1 To masterBevelCol.Count
                                If jj <> bl Then
                                    If masterBevelCol.Item(jj).Count = 1 Then
                                        If bevtest1.pt2.DistanceTo(masterBevelCol.Item(jj)(1).pt1) < 0.001 Then
                                            bevCol = New VB.Collection
                                            ' bevCol refers to the same collection stored at
                                            ' position bl, so the Add changes that chain in place.
                                            bevCol = masterBevelCol.Item(bl)
                                            bevCol.Add(masterBevelCol.Item(jj)(1), , , bevCol.Count)
                                            removeIdx = jj
                                            dup = True
                                            Exit For
                                        ElseIf masterBevelCol.Item(jj)(1).pt2.DistanceTo(bevtest1.pt1) < 0.001 Then
                                            bevCol = New VB.Collection
                                            bevCol = masterBevelCol.Item(bl)
                                            bevCol.Add(masterBevelCol.Item(jj)(1), , 1)
                                            removeIdx = jj
                                            dup = True
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                            If dup = True Then
                                ' Inserting after bl and then removing bl puts the grown chain
                                ' back at bl, so removeIdx still points at the absorbed chain. For
                                ' example, with bl = 2 and jj = 4 out of five chains, the final
                                ' Remove(4) deletes the right one.
                                masterBevelCol.Add(bevCol, , , bl)
                                masterBevelCol.Remove(bl)
                                masterBevelCol.Remove(removeIdx)
                                joinDone = False
                                Exit For
                            End If
                        Next
                    End If
                    If dup = True Then
                        Exit For
                    End If
                Next
            End While
        End If

        ' The XY centre of the solid's extents, at Z 0, is the reference point for the
        ' counterclockwise fix below.
        centerX = solextents.MinPoint.X + (solextents.MaxPoint.X - solextents.MinPoint.X) / 2.0
        centerY = solextents.MinPoint.Y + (solextents.MaxPoint.Y - solextents.MinPoint.Y) / 2.0
        tempCenter = New Point3d(centerX, centerY, 0.0)

        For Each bevCol In masterBevelCol
            ' The chain's first segment supplies the plane, elevation, taper direction, loop type,
            ' angle, width and depth for the whole polyline.
            bevtest = bevCol.Item(1)
            topok = bevtest.taperUp
            botok = Not topok
            LoopTyp = bevtest.loopTyp
            If topok Then
                norm = New Vector3d(0, 0, 1)
            Else
                norm = New Vector3d(0, 0, -1)
            End If
            pln = bevtest.pln
            elev = bevtest.elev
            curbulge = bevtest.ang
            newbevWid = bevtest.wid
            tval1 = bevtest.depth

            ' A chain of n segments gives n+1 points, the first start and then every end, and n+1
            ' bulges, with 0 added for the last vertex. For example, three segments give four of
            ' each.
            pointCol = New VB.Collection
            bulgecol = New VB.Collection
            pointCol.Add(bevtest.pt1)
            For Each bevtest In bevCol
                pointCol.Add(bevtest.pt2)
                bulgecol.Add(bevtest.Bulge)

            Next
            bulgecol.Add(0.0)

            InsideText = ""
            If bevInside Then
                InsideText = "Inside"
            End If

            ' The name is "Bevel", then "Inside" for inside bevels, then CutPlaneLayerName, the
            ' angle rounded to one decimal and shown with two, and the converted width and depth
            ' with Settings.Decs decimals, all without digit grouping. For example, an angle of
            ' 30.04 appears as "30.00".
            bevtext = "Bevel" & InsideText & CutPlaneLayerName & "_" & FormatNumber(Math.Round(curbulge, 1), 2, , , TriState.False) & "_" _
                                                                 & FormatNumber(ConvertToMeasure(newbevWid), Settings.Decs, , , TriState.False) & "_" _
                                                                 & FormatNumber(ConvertToMeasure(tval1), Settings.Decs, , , TriState.False)
            ' A LayerTableRecord of that name is added to LT and registered with Trans only when
            ' LT does not have the name yet.
            If LT.Has(bevtext) = False Then
                Dim layerTable As New LayerTableRecord
                layerTable.Name = bevtext
                LT.Add(layerTable)
                Trans.AddNewlyCreatedDBObject(layerTable, True)
            End If

            pline = New Polyline

            ' Thickness extrudes along the normal, so a negative depth extrudes away from the
            ' face. For example, a top face at Z 20 with a depth of 10 extrudes down to Z 10.
            pline.SetDatabaseDefaults()
            pline.Normal = pln.Normal
            pline.Layer = bevtext
            pline.Elevation = elev
            pline.Thickness = -tval1

            Dim vectoriz As New Point3dCollection
            Dim bulgecolarr As New DoubleCollection
            loopCurveStartPt = pointCol.Item(1)
            loopCurveEndPt = pointCol.Item(pointCol.Count)
            ' A two-segment chain whose last point returns to its first loses the duplicate point.
            ' Its unused third bulge stays behind, because the vertex loop counts points.
            If loopCurveStartPt.DistanceTo(loopCurveEndPt) < 0.001 And pointCol.Count = 3 Then
                pointCol.Remove(3)
            End If
            For i1 = 1 To pointCol.Count
                orig1 = pointCol.Item(i1)
                vectoriz.Add(orig1)
                bulgecolarr.Add(CDbl(bulgecol.Item(i1)))
                ' Vertices are added in 2D coordinates of the chain's plane, each with its
                ' segment's bulge.
                pt2d = orig1.Convert2d(pln)
                pline.AddVertexAt(pline.NumberOfVertices, pt2d, CDbl(bulgecol.Item(i1)), 0, 0)
            Next
            pline.Closed = False
            loopCurveStartPt = pointCol.Item(1)
            loopCurveEndPt = pointCol.Item(pointCol.Count)
            ' The polyline is closed only when its first and last points meet within 0.001.
            If loopCurveStartPt.DistanceTo(loopCurveEndPt) < 0.001 Then
                pline.Closed = True
            End If

            'verify and make certain the the bevel is counter-clockwise (needed for pline.GetOffsetCurves and pline.AddVertexAt())

            If pline.Normal.Z > 0.0 Then
                If PlineDirection(vectoriz, bulgecolarr) < 0.0 Then
                    pline = PlineReverseDirection(pline)
                End If
            End If

            ' For a single-segment polyline, the first entry of Features is cloned and mapped by
            ' the inverse of mat into the bevel's frame. If the clone is a Polyline, the segment
            ' is reversed unless the outline's next vertex after the matching start, wrapping to
            ' vertex 0, equals its end.
            If Settings.MoveBevelsToTopEdge Then
                If pline.NumberOfVertices = 2 Then
                    Dim drawnSolid As Entity
                    Dim frontPoint As Point3d
                    Dim bevelPline As Polyline = Nothing
                    ' Vertex matching against the outline uses 0.001 for both point and vector
                    ' comparison.
                    Dim beveltolerance As New Tolerance(0.001, 0.001) ' DO NOT CHANGE THE TOLERANCE WITHOUT TESTING IT
                    Dim sidePlineFound As Boolean = False
                    drawnSolid = CType(CType(Features.Item(1), Entity).Clone, Entity)
                    drawnSolid.TransformBy(mat.Inverse)

                    If drawnSolid.GetType.Name.ToUpper = "POLYLINE" Then

                        bevelPline = CType(drawnSolid, Polyline)

                        For pv As Integer = 0 To bevelPline.NumberOfVertices - 1
                            If bevelPline.GetPoint3dAt(pv).IsEqualTo(pline.StartPoint, beveltolerance) Then
                                If pv = bevelPline.NumberOfVertices - 1 Then
                                    frontPoint = bevelPline.GetPoint3dAt(0)
                                Else
                                    frontPoint = bevelPline.GetPoint3dAt(pv + 1)
                                End If
                                If Not frontPoint.IsEqualTo(pline.EndPoint, beveltolerance) Then
                                    pline.ReverseCurve()
                                End If
                                sidePlineFound = True
                                Exit For
                            End If
                        Next

                        ' When no outline vertex matches the segment's start, direction is decided
                        ' relative to the solid's centre instead.
                        If sidePlineFound = False Then
                            'MAKE CERTAIN PLINE IS COUNTERCLOCKWISE
                            MakePlineInCCWDir(pline, tempCenter)
                        End If
                    End If
                    drawnSolid.Dispose()
                End If
            End If

            ' When ExtendOpenGeometry reports True, the name loses its "Inside" part and that
            ' layer is created if needed. The renamed layer is applied before drawing.
            If ExtendOpenGeometry(pline, Settings.BevelExtension, pln) Then
                'replace the layername with a bevel layername ( due to vertical Tapered bevel passed as direct bevel )
                bevtext = bevtext.Replace("BevelInside", "Bevel")
                If LT.Has(bevtext) = False Then
                    Dim layerTable As New LayerTableRecord
                    layerTable.Name = bevtext
                    LT.Add(layerTable)
                    Trans.AddNewlyCreatedDBObject(layerTable, True)
                End If
            End If

            ' The offset sign follows the possibly renamed layer. Names still containing "INSIDE"
            ' offset by +width and all others by -width. Only the first result replaces the
            ' polyline, as a clone, and every returned curve is disposed.
            If Settings.MoveBevelsToTopEdge = True Then
                Dim offsetCurves As DBObjectCollection
                If bevtext.ToUpper.Contains("INSIDE") Then
                    offsetCurves = pline.GetOffsetCurves(newbevWid)
                Else
                    offsetCurves = pline.GetOffsetCurves(-newbevWid)
                End If

                If offsetCurves.Count > 0 Then
                    If offsetCurves.Count > 0 Then
                        pline.Dispose()
                        pline = CType(offsetCurves.Item(0).Clone, Polyline)
                        For Each offObj As DBObject In offsetCurves
                            offObj.Dispose()
                        Next
                    End If
                End If
            End If

            ' The layer is set again so that the replacement offset curve carries the final name.
            pline.Layer = bevtext

            ' The polyline is appended to BTR, registered with Trans, reopened for write and
            ' mapped by mat back to the drawing frame before it joins Features.
            BTR.AppendEntity(pline)
            Trans.AddNewlyCreatedDBObject(pline, True)
            pline = CType(Trans.GetObject(pline.ObjectId, OpenMode.ForWrite), Polyline)
            pline.TransformBy(mat)

            Features.Add(pline)
            pln.Dispose()

            Beveldone = True

        Next

        ' With FeatInFeat set, any drawn bevel counts as internal. Otherwise the result is
        ' bevInside, which the top and bottom area test may have cleared.
        If FeatInFeat And Beveldone = True Then
            BevelInternal = True
        Else
            BevelInternal = bevInside
        End If


        ' Drawing any bevel sets completed. For an inside bevel whose candidate count differs from
        ' ffcnt, completed is cleared when the last drawn polyline has more than two vertices.
        If Beveldone Then
            completed = True
            If bevInside Then
                If fnum = ffcnt Then
                    completed = True
                ElseIf pline.NumberOfVertices > 2 Then
                    completed = False
                End If
            End If
        End If

        ' This disposes the bounding block kept from the last face scanned.
        If Not IsNothing(box) Then
            box.Dispose()
        End If
    End Sub

End Class
