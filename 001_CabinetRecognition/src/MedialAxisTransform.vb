' Converts a planar AutoCAD polyline into clearance measurements, either through the external
' Vroni library or by casting rays directly against the outline. DevelopMA first rounds sharp
' corners with C1Continuity, then writes the rounded copy as text to VroniInput.dat with
' OutputPolylineData, then drives a VroniAPI object in a fixed order: initialize, reset, read the
' file, ComputeVD, ComputeWMAT, OutputMA, terminate. MinimallyInscribedCircle separately parses
' VroniMA.dat from the same folder and picks a radius from it. MinimallyRayCastCircle works on the
' polyline alone and needs no files. C1Continuity and the ray caster both move the start vertex to
' the midpoint of the longest segment, using GetMidPointofLongestSegment and NewStartPoint. The
' folder and the option fields below are instance state shared by these calls, and DevelopMA can
' overwrite Wmat_Dist.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports VroniWrapper
Imports System.Windows.Forms
Imports System.IO

Public Class MedialAxisTransform

    ''' <summary>
    ''' Folder for the input file written by OutputPolylineData and for the result file that
    ''' MinimallyInscribedCircle reads and deletes. File names are appended to it directly, so the
    ''' value must end with a path separator.
    ''' </summary>
    Private Output_Location As String = "C:\\Router-CIM\\"
    ''' <summary>
    ''' Value passed to Vroni.FileInput in DevelopMA; the call's result is stored in ANS.
    ''' </summary>
    Dim DAT As Integer = 7
    ''' <summary>
    ''' The constructor sets YES to 1 and NO to 0. DevelopMA compares only ANS against YES.
    ''' </summary>
    Dim ANS, YES, NO As Byte
    ''' <summary>
    ''' These option fields and the ones below keep their constructor values and are passed
    ''' unchanged to ComputeVD and ComputeWMAT in DevelopMA.
    ''' </summary>
    Dim Save_Data, New_Data, Time As Byte
    Dim Bound, Sample, Approx As Integer
    Dim Discard_Dupl_S, Recover_Arcs As Byte
    Dim Apx_Absolute, Apx_Relative As Double
    Dim Auto_Apx As Byte
    Dim Pnts_Only, Write_VD As Byte
    Dim Auto_Wmat As Byte
    ''' <summary>
    ''' DevelopMA replaces Wmat_Dist with minDiameter when that argument is positive. A zero or
    ''' negative minDiameter therefore reuses whatever an earlier call on this instance stored.
    ''' </summary>
    Dim Wmat_Angle, Wmat_Dist As Double
    Dim Left_Wmat, Right_Wmat As Byte


    ''' <summary>
    ''' Sets the default options used on every DevelopMA call. Only Wmat_Dist is ever changed
    ''' afterwards.
    ''' </summary>
    Public Sub New()
        YES = 1
        NO = 0
        Save_Data = 0
        New_Data = 1
        Time = 0
        Bound = 1
        Sample = 0
        Approx = 1
        Discard_Dupl_S = 0
        Recover_Arcs = 0
        Apx_Absolute = 0.0
        Apx_Relative = 0.0
        Auto_Apx = 1
        Pnts_Only = 0
        Write_VD = 0
        Auto_Wmat = 0
        Wmat_Angle = 0.0
        Wmat_Dist = 0.0
        Left_Wmat = 0
        Right_Wmat = 1
    End Sub

    ''' <summary>
    ''' Returns True only when FileInput answers YES and every later library call completes. It
    ''' returns False when the input file cannot be written or FileInput answers anything else.
    ''' After an exception it shows a message and returns the Boolean default, False.
    ''' </summary>
    Public Function DevelopMA(ByVal Pline As Polyline,
                              ByVal minDiameter As Double,
                              ByRef BTR As BlockTableRecord,
                              ByRef Trans As Transaction) As Boolean
        Dim Vroni As New VroniAPI
        ' Passed to ComputeVD in the argument position after Time.
        Dim Indx As Integer = 1
        Dim Poly_Col As New Collection

        Try

            ' Corners whose tangents differ by more than 10 degrees get a 0.01-radius fillet
            ' before export, so the library receives the rounded copy and not Pline itself.
            Dim C1dipline As Polyline = C1Continuity(Pline, 0.01)
            ' OutputPolylineData disposes every polyline in the collection after writing it, so
            ' C1dipline must not be used after this call.
            Poly_Col.Add(C1dipline)
            ' A False result means either the collection was empty or writing failed. In both
            ' cases the library is never started.
            If OutputPolylineData(Poly_Col) = False Then
                DevelopMA = False
                Exit Function
            End If
            ' Initialization and reset must come before FileInput so that the file is read into a
            ' fresh state.
            Call Vroni.InitializeProgram()
            Call Vroni.ResetAll()
            ' FileInput reads the data file written just above. Any answer other than YES skips
            ' the computation and returns False.
            ANS = Vroni.FileInput(DAT)
            If ANS = YES Then
                Call Vroni.ComputeVD(Save_Data,
                                     New_Data,
                                     Time,
                                     Indx,
                                     Sample,
                                     Approx,
                                     Discard_Dupl_S,
                                     Recover_Arcs,
                                     Apx_Absolute,
                                     Apx_Relative,
                                     Auto_Apx,
                                     Pnts_Only,
                                     Write_VD)
                ' A positive minDiameter becomes the distance argument of ComputeWMAT; otherwise
                ' the stored Wmat_Dist is used.
                If minDiameter > 0 Then
                    Wmat_Dist = minDiameter
                End If
                Call Vroni.ComputeWMAT(Auto_Wmat,
                                       Wmat_Angle,
                                       Wmat_Dist,
                                       Time,
                                       Left_Wmat,
                                       Right_Wmat)
                ' OutputMA runs before TerminateProgram, and True is returned only after both
                ' complete.
                Call Vroni.OutputMA()
                Call Vroni.TerminateProgram()

                DevelopMA = True
                Exit Function
            End If
            DevelopMA = False
        Catch ex As Exception
            ' After the message the function falls through and returns its default value, False.
            MsgBox("Exception. MedialAxisTransform:DevelopMA Error: " & ex.Message,
                   MsgBoxStyle.Critical, "Solid-CIM 3D")
        End Try

    End Function

    ''' <summary>
    ''' Reads VroniMA.dat from Output_Location and returns the smallest radius that exceeds MinRad
    ''' by more than 0.0001·units, or 0 if there is none. The file is deleted after it is read, so
    ''' each result is used once.
    ''' </summary>
    Public Function MinimallyInscribedCircle(ByRef BTR As BlockTableRecord,
                                             ByRef Trans As Transaction,
                                             ByVal MinRad As Double,
                                             ByVal units As Double) As Double
        ' Sentinel meaning no candidate yet. It is converted to 0 before the function returns.
        Dim MaxRad As Double = 999999999

        Try
            ' A missing file is not an error; the function simply returns 0.
            If File.Exists(Output_Location & "VroniMA.dat") Then
                Dim sa() As String
                Dim str As String
                Dim lastpt(5) As String
                Dim normal3d As New Vector3d(0, 0, 1)
                Dim cnt, indx As Integer
                Dim ArcRad As Double

                ' The Finally block below closes and deletes the file even when a line fails to
                ' parse.
                Dim reader As New StreamReader(Output_Location & "VroniMA.dat")
                Dim s As String = ""
                Try
                Do While reader.EndOfStream = False
                    s = reader.ReadLine().Trim()
                    If s <> "" Then
                        ' Each non-blank line is parsed on its own. The lastpt array is not
                        ' cleared between lines, so slots not refilled keep tokens from an earlier
                        ' line.
                        indx = 0
                        ' Splitting on a single space leaves empty strings wherever spaces repeat.
                        ' The loop packs only non-empty tokens into lastpt, so the fourth token is
                        ' the radius however the columns are spaced. A line with more than six
                        ' tokens overflows lastpt; the Finally block still runs, and the outer
                        ' Catch reports the error.
                        sa = s.Split(" ")
                        For cnt = 0 To UBound(sa)
                            str = sa(cnt)
                            If str <> "" Then
                                lastpt(indx) = str
                                indx += 1
                            End If
                        Next
                        ' The fourth non-empty token on the line is read as the radius.
                        ArcRad = CDbl(lastpt(3)) ' Radius of MIC

                        ' Keeps the smallest radius that is clearly above MinRad. For example,
                        ' with MinRad 0.5 and units 1, a radius of 0.50005 is rejected because it
                        ' differs by only 0.00005. A radius of 0.6 is accepted, a later 0.55
                        ' replaces it, and a later 0.7 does not.
                        If Math.Abs(ArcRad - MinRad) > 0.0001 * units And
                            ArcRad > MinRad AndAlso ArcRad > 0 And (ArcRad < MaxRad Or MaxRad = 999999999) Then
                            MaxRad = ArcRad
                        End If

                    End If
                Loop
                Finally
                reader.Close()
                File.Delete(Output_Location & "VroniMA.dat")
                End Try

            End If
        Catch ex As Exception
            MsgBox("Exception. MedialAxisTransform:MaximallyInscribedCircle Error: " & ex.Message,
                   MsgBoxStyle.Critical, "Solid-CIM 3D")
        End Try

        ' Both "no file" and "no radius passed the filter" produce 0.
        If MaxRad = 999999999 Then MaxRad = 0
        MinimallyInscribedCircle = MaxRad

    End Function
    ''' <summary>
    ''' Estimates the smallest clearance radius of the outline. Clockwise arcs contribute their own
    ''' radius. Rays are cast from sample points on the line and counterclockwise-arc segments, and
    ''' half the distance to the nearest wall hit counts as a radius. Returns the minimum of all
    ''' candidates, or 0 for a non-planar polyline or when nothing is found.
    ''' </summary>
    Public Function MinimallyRayCastCircle(ByVal Pline As Polyline,
                                           ByVal dir As Integer,
                                           ByVal segs As Integer,
                                           ByRef BTR As BlockTableRecord,
                                           ByRef Trans As Transaction) As Double
        Dim Hgt As Double
        Dim Step_size As Double
        Dim MECR As Double = 999999999
        Dim Pt1A As Point3d
        Dim lenA As Double

        If Pline.IsPlanar = False Then
            MinimallyRayCastCircle = 0
            Exit Function
        End If

        Dim i, k As Integer
        ' The start is moved to the middle of the longest segment, so vertex 0 of cPline does not
        ' sit on a corner.
        Dim ipt As Point3d = GetMidPointofLongestSegment(Pline)
        Dim cPline As Polyline = NewStartPoint(Pline, ipt)
        Dim plPlane As Plane = cPline.GetPlane()
        Dim Cross As Vector3d = plPlane.Normal
        ' Each segment is copied into a two-vertex polyline cp so it can be measured and sampled
        ' by distance on its own.
        For i = 0 To cPline.NumberOfVertices - 1
            Dim cp As New Polyline
            Dim bulge As Double = cPline.GetBulgeAt(i)
            If bulge = 0 Then
                Dim lseg As LineSegment2d = cPline.GetLineSegment2dAt(i)
                cp.SetDatabaseDefaults()
                cp.AddVertexAt(cp.NumberOfVertices, lseg.StartPoint, 0.0, 0.0, 0.0)
                cp.AddVertexAt(cp.NumberOfVertices, lseg.EndPoint, 0.0, 0.0, 0.0)
            Else
                Dim arc2d As CircularArc2d = cPline.GetArcSegment2dAt(i)
                ' Any clockwise arc's radius is a candidate directly. That arc is not sampled by
                ' rays, because its bulge is negative.
                If arc2d.IsClockWise = True Then
                    If arc2d.Radius < MECR Then
                        MECR = arc2d.Radius
                    End If
                End If
                cp.SetDatabaseDefaults()
                cp.AddVertexAt(cp.NumberOfVertices, arc2d.StartPoint, bulge, 0.0, 0.0)
                cp.AddVertexAt(cp.NumberOfVertices, arc2d.EndPoint, bulge, 0.0, 0.0)
            End If
            ' Only straight segments and counterclockwise arcs longer than 0.001 are sampled.
            If bulge >= 0 And cp.Length > 0.001 Then
                Step_size = 0
                ' Sample spacing is the segment length divided by segs. When segs is 0 or less,
                ' Step_size starts at twice the whole polyline's length, beyond any segment, so no
                ' rays are cast.
                If segs > 0 Then
                    Hgt = cp.Length / segs
                Else
                    Step_size = cPline.Length * 2
                End If
                Dim endcircle As Double = cp.Length
                ' With more than three samples, both segment ends are skipped. For example, length
                ' 10 with segs 5 samples at 2, 4, 6 and 8. Length 9 with segs 3 samples at 0, 3, 6
                ' and 9, so both ends are included.
                If segs > 3 Then
                    Step_size += Hgt
                    endcircle -= Hgt
                End If
                Dim pt As Point3d
                ' The 0.01 tolerance keeps the last sample even when adding Hgt repeatedly drifts
                ' slightly past endcircle.
                Do While Step_size <= endcircle Or Math.Abs(Step_size - endcircle) < 0.01
                    Try
                        ' Points within 0.01 of either end snap to the exact start or end point.
                        ' The exception is the segs>3 case, which still measures by distance
                        ' because its end is pulled in by Hgt.
                        If Math.Abs(Step_size - 0.0) < 0.01 Then
                            pt = cp.StartPoint
                        ElseIf Math.Abs(Step_size - endcircle) < 0.01 Then
                            If segs > 3 Then
                                pt = cp.GetPointAtDist(Step_size)
                            Else
                                pt = cp.EndPoint
                            End If
                        Else
                            pt = cp.GetPointAtDist(Step_size)
                        End If
                        ' The tangent is taken from the whole polyline at the sample point, which
                        ' lies on cPline because cp copies one of its segments.
                        Dim drA As Vector3d = cPline.GetFirstDerivative(pt)

                        ' Rotating the tangent by -90 degrees about the plane normal points the
                        ' ray to the right of the direction of travel. That side is the interior
                        ' only when the outline runs clockwise in its plane.
                        Dim normal As Vector3d = drA.RotateBy(-Math.PI / 2, Cross)
                        Dim rayA1 As New Ray()
                        rayA1.BasePoint = pt
                        rayA1.UnitDir = normal
                        Dim intA As New Point3dCollection()

                        ' Hits with the whole outline are collected. A hit at the sample point
                        ' itself is filtered out by the 0.01 minimum distance below.
                        cPline.IntersectWith(rayA1, Intersect.OnBothOperands, intA, Nothing, Nothing)
                        rayA1.Dispose()
                        Dim ctA As Integer = intA.Count
                        If ctA > 0 Then
                            Dim ptD As Point3d
                            Dim lenN, lenX As Double
                            Dim found As Boolean = False
                            lenN = 999999999
                            ' Keeps the nearest hit more than 0.01 away.
                            For k = 0 To ctA - 1
                                ptD = intA(k)
                                lenX = pt.DistanceTo(ptD)
                                If lenX > 0.01 And lenX < lenN Then
                                    Pt1A = ptD
                                    lenA = lenX
                                    lenN = lenA
                                    found = True
                                End If
                            Next k
                            If found Then
                                Dim sVec As Vector3d = New Vector3d(Pt1A.X - pt.X, Pt1A.Y - pt.Y, Pt1A.Z - pt.Z)
                                ' Accepts the hit only if the direction from pt to it matches the
                                ' ray direction within 0.01 radians, measured as angles in the
                                ' polyline's plane.
                                If Math.Abs(sVec.AngleOnPlane(plPlane) - normal.AngleOnPlane(plPlane)) < 0.01 Then
                                    ' Half the gap is the radius of a circle spanning it. For
                                    ' example, a wall 3.0 away gives a candidate of 1.5.
                                    lenA = lenA / 2
                                    If lenA > 0 And lenA < MECR Then
                                        MECR = lenA
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    ' The step advances even after a swallowed per-sample exception, so one failed
                    ' sample does not stop the segment.
                    Step_size += Hgt
                Loop
            End If
            cp.Dispose()
        Next


        cPline.Dispose()
        ' The sentinel means no candidate was found, which is reported as 0.
        If MECR = 999999999 Then MECR = 0
        MinimallyRayCastCircle = MECR
    End Function

    ''' <summary>
    ''' Returns a new polyline in which each corner between consecutive segments whose tangents
    ''' differ by more than 10 degrees is replaced by a fillet arc of radius |cRad|. The fillet
    ''' touches both segments, and any neighbouring arcs are trimmed to meet it. Vertices where two
    ''' straight segments are collinear are dropped, and pairs involving a segment shorter than
    ''' 0.001 are skipped.
    ''' </summary>
    Public Function C1Continuity(ByVal Pline As Polyline,
                                 ByVal cRad As Double) As Polyline
        ' Starting at the midpoint of the longest segment puts the start and end of the walk
        ' inside a smooth segment instead of at a corner that would also need rounding.
        Dim ptx As Point3d = GetMidPointofLongestSegment(Pline)
        Dim nPline As Polyline = NewStartPoint(Pline, ptx)
        Dim i As Integer
        Const tol As Double = 0.001
        Dim cp As New Polyline
        Dim circA As Boolean = nPline.Closed
        Dim nRad As Double = Math.Abs(cRad)
        Dim ept2d As Point2d
        Dim bulge As Double
        Dim lseg1, lseg2 As LineSegment2d
        Dim arc1 As CircularArc2d = Nothing
        Dim arc2 As CircularArc2d = Nothing
        Dim lsegA, lsegB As LineSegment2d
        Dim arcA, arcB As CircularArc2d
        Dim Vec_CA, Vec_CB As Vector3d
        Dim lenCA, dicA, lenCB, dicB As Double
        Dim Cross As Vector3d = nPline.Normal
        cp.SetDatabaseDefaults()
        cp.Normal = Cross
        ept2d = nPline.GetPoint2dAt(0)
        bulge = nPline.GetBulgeAt(0)
        ' Vertex 0 is emitted with its own bulge. If segment 0 is an arc that gets filleted at its
        ' end, this bulge is rewritten later through SetBulgeAt.
        cp.AddVertexAt(cp.NumberOfVertices, ept2d, bulge, 0.0, 0.0)

        ' Each iteration handles the corner at vertex i+1, between segment i and segment i+1.
        For i = 0 To nPline.NumberOfVertices - 2
            Dim apt1, apt2, apt3 As Point3d : Dim y1, y2 As Boolean
            y1 = True : y2 = True
            apt1 = nPline.GetPoint3dAt(i)
            apt2 = nPline.GetPoint3dAt(i + 1)
            ' If either segment of the pair is shorter than 0.001, the whole pair is skipped and
            ' vertex i+1 is not emitted.
            If apt1.DistanceTo(apt2) < tol Then y1 = False
            If i + 2 <= nPline.NumberOfVertices - 1 Then
                apt3 = nPline.GetPoint3dAt(i + 2)
                If apt2.DistanceTo(apt3) < tol Then y2 = False
            End If
            If y1 = True And y2 = True Then
                Dim plCA As New Polyline
                bulge = nPline.GetBulgeAt(i)
                ' Segment i is rebuilt as a standalone two-vertex polyline so its tangent at the
                ' shared vertex (its end) can be taken.
                If bulge = 0 Then
                    lseg1 = nPline.GetLineSegment2dAt(i)
                    plCA.SetDatabaseDefaults()
                    plCA.AddVertexAt(plCA.NumberOfVertices, lseg1.StartPoint, 0.0, 0, 0)
                    plCA.AddVertexAt(plCA.NumberOfVertices, lseg1.EndPoint, 0.0, 0, 0)
                    If plCA.Length > 0 Then
                        Vec_CA = plCA.GetFirstDerivative(plCA.EndPoint)
                    End If
                    lenCA = plCA.Length
                    ' A straight segment is given a curvature radius of 2·cRad so only its length
                    ' can block a fillet; for an arc, its radius is used.
                    dicA = cRad * 2
                Else
                    arc1 = nPline.GetArcSegment2dAt(i)
                    plCA.SetDatabaseDefaults()
                    plCA.AddVertexAt(plCA.NumberOfVertices, arc1.StartPoint, bulge, 0.0, 0.0)
                    plCA.AddVertexAt(plCA.NumberOfVertices, arc1.EndPoint, bulge, 0.0, 0.0)
                    If plCA.Length > 0 Then
                        Vec_CA = plCA.GetFirstDerivative(plCA.EndPoint)
                    End If
                    lenCA = plCA.Length
                    dicA = arc1.Radius
                End If
                Dim plCB As New Polyline
                bulge = nPline.GetBulgeAt(i + 1)
                If bulge = 0 Then
                    lseg2 = nPline.GetLineSegment2dAt(i + 1)
                    plCB.SetDatabaseDefaults()
                    plCB.AddVertexAt(plCB.NumberOfVertices, lseg2.StartPoint, 0.0, 0, 0)
                    plCB.AddVertexAt(plCB.NumberOfVertices, lseg2.EndPoint, 0.0, 0, 0)
                    If plCB.Length > 0 Then
                        ' Segment i+1's tangent is taken at its start, which is the shared corner
                        ' vertex.
                        Vec_CB = plCB.GetFirstDerivative(plCB.StartPoint)
                    End If
                    lenCB = plCB.Length
                    dicB = cRad * 2
                Else
                    arc2 = nPline.GetArcSegment2dAt(i + 1)
                    plCB.SetDatabaseDefaults()
                    plCB.AddVertexAt(plCB.NumberOfVertices, arc2.StartPoint, bulge, 0, 0)
                    plCB.AddVertexAt(plCB.NumberOfVertices, arc2.EndPoint, bulge, 0, 0)
                    If plCB.Length > 0 Then
                        Vec_CB = plCB.GetFirstDerivative(plCB.StartPoint)
                    End If
                    lenCB = plCB.Length
                    dicB = arc2.Radius
                End If
                ' If either segment is too short or too tightly curved to hold a fillet of radius
                ' cRad, the two tangents are made equal. That forces the angle below to 0, so the
                ' corner is kept unrounded.
                If lenCA < cRad Or dicA < cRad Or lenCB < cRad Or dicB < cRad Then
                    Vec_CB = Vec_CA
                End If
                ' Both tangents are normalised so their dot product is the cosine of the corner
                ' angle.
                Vec_CA = Vec_CA.MultiplyBy(1 / Vec_CA.Length)
                Vec_CB = Vec_CB.MultiplyBy(1 / Vec_CB.Length)
                Dim Ex_dot As Double = Vec_CA.DotProduct(Vec_CB)
                ' Taking the absolute value of the dot product folds the angle into 0 to 90
                ' degrees. A 90-degree corner gives acos(0) = 90, so it is filleted; a 5-degree
                ' bend is not. A full reversal folds to 0 and is not filleted.
                If Degrees(Math.Acos(Math.Abs(Ex_dot))) > 10 Then
                    Dim Crs_Product As Vector3d = Vec_CA.CrossProduct(Vec_CB)
                    Dim RhoRad As Double
                    Dim mult_ccw As Double
                    Dim mult, blgexist As Double
                    Dim ptvect, endvect As Vector2d
                    Dim pts() As Point2d : Dim ipt, ptA, ptB As Point2d : Dim ang2d(1) As Double
                    ' The sign of the cross product's Z says which way the path turns. That sign
                    ' sets both the offset distance and the side to which the tangent points are
                    ' projected, so both offset copies lie on the same side.
                    If Crs_Product.Z > 0 Then
                        RhoRad = -cRad
                        mult_ccw = -1.0
                    Else
                        RhoRad = cRad
                        mult_ccw = 1.0
                    End If
                    ' Offsetting both segments by the fillet radius puts the fillet centre where
                    ' the two offset copies cross.
                    Dim plCA1 As Polyline = CType(plCA.GetOffsetCurves(RhoRad)(0), Polyline)
                    Dim col_ca As DBObjectCollection : col_ca = plCB.GetOffsetCurves(RhoRad)
                    Dim plCB1 As Polyline = CType(col_ca(0), Polyline)
                    bulge = plCA.GetBulgeAt(0)
                    If bulge = 0 Then
                        lsegA = plCA1.GetLineSegment2dAt(0)
                        bulge = plCB1.GetBulgeAt(0)
                        If bulge = 0 Then
                            lsegB = plCB1.GetLineSegment2dAt(0)
                            pts = lsegA.IntersectWith(lsegB)
                            ' If the offset copies do not intersect, the start of the first offset
                            ' segment is used as the centre instead.
                            If IsNothing(pts) Then
                                ipt = lsegA.StartPoint
                            Else
                                ipt = pts(0)
                            End If
                            ' For a straight segment, the tangent point lies nRad from the centre,
                            ' perpendicular to the segment on the turn side.
                            ang2d = Polar(ipt.X, ipt.Y, lsegA.Direction.Angle + Math.PI / 2 * mult_ccw, nRad)
                            ptA = New Point2d(ang2d(0), ang2d(1))
                            ang2d = Polar(ipt.X, ipt.Y, lsegB.Direction.Angle + Math.PI / 2 * mult_ccw, nRad)
                            ptB = New Point2d(ang2d(0), ang2d(1))
                        Else
                            arcB = plCB1.GetArcSegment2dAt(0)
                            pts = arcB.IntersectWith(lsegA)
                            If IsNothing(pts) Then
                                ipt = lsegA.StartPoint
                            Else
                                ipt = pts(0)
                            End If
                            ang2d = Polar(ipt.X, ipt.Y, lsegA.Direction.Angle + Math.PI / 2 * mult_ccw, nRad)
                            ptA = New Point2d(ang2d(0), ang2d(1))
                            ' For an arc, the tangent point lies nRad from the centre in the
                            ' direction of the arc's centre; the offset arc keeps the original
                            ' arc's centre.
                            ang2d = Polar(ipt.X, ipt.Y, Angle2Points(ipt.X, ipt.Y, arcB.Center.X, arcB.Center.Y), nRad)
                            ptB = New Point2d(ang2d(0), ang2d(1))
                        End If
                    Else
                        arcA = plCA1.GetArcSegment2dAt(0)
                        bulge = plCB1.GetBulgeAt(0)
                        If bulge = 0 Then
                            lsegB = plCB1.GetLineSegment2dAt(0)
                            pts = arcA.IntersectWith(lsegB)
                            If IsNothing(pts) Then
                                ipt = lsegB.StartPoint
                            Else
                                ipt = pts(0)
                            End If
                            ang2d = Polar(ipt.X, ipt.Y, Angle2Points(ipt.X, ipt.Y, arcA.Center.X, arcA.Center.Y), nRad)
                            ptA = New Point2d(ang2d(0), ang2d(1))
                            ang2d = Polar(ipt.X, ipt.Y, lsegB.Direction.Angle + Math.PI / 2 * mult_ccw, nRad)
                            ptB = New Point2d(ang2d(0), ang2d(1))
                        Else
                            arcB = plCB1.GetArcSegment2dAt(0)
                            ' The second arc is intersected with the first, and the first
                            ' intersection point is taken as the centre.
                            pts = arcB.IntersectWith(arcA)
                            If IsNothing(pts) Then
                                ipt = arcB.StartPoint
                            Else
                                ipt = pts(0)
                            End If
                            ang2d = Polar(ipt.X, ipt.Y, Angle2Points(ipt.X, ipt.Y, arcA.Center.X, arcA.Center.Y), nRad)
                            ptA = New Point2d(ang2d(0), ang2d(1))
                            ang2d = Polar(ipt.X, ipt.Y, Angle2Points(ipt.X, ipt.Y, arcB.Center.X, arcB.Center.Y), nRad)
                            ptB = New Point2d(ang2d(0), ang2d(1))
                        End If
                    End If
                    ' The temporary offset curves are disposed once ipt, ptA and ptB are known.
                    plCA1.Dispose() : plCB1.Dispose() : col_ca.Dispose()
                    ' When segment i is an arc, the bulge of the last emitted vertex, which is
                    ' this arc's start, is reduced so the arc stops at ptA. The new sweep is the
                    ' original sweep minus the angle between ptA and the arc's end, with the
                    ' original sign kept. For example, a 90-degree arc trimmed by 10 degrees gets
                    ' bulge tan(80°/4) ≈ 0.364.
                    bulge = plCA.GetBulgeAt(0)
                    If bulge = 0 Then
                    Else
                        mult = 1.0
                        If bulge < 0 Then mult = -1

                        ' A bulge b sweeps 4·atan(b), so the original arc's sweep is recovered
                        ' from its bulge.
                        Dim phiAB As Double = Math.Abs(4 * Math.Atan(bulge))
                        ptvect = New Vector2d(ptA.X - arc1.Center.X, ptA.Y - arc1.Center.Y)
                        ptvect = ptvect.MultiplyBy(1 / ptvect.Length)
                        endvect = New Vector2d(arc1.EndPoint.X - arc1.Center.X,
                                               arc1.EndPoint.Y - arc1.Center.Y)
                        endvect = endvect.MultiplyBy(1 / endvect.Length)
                        blgexist = Math.Abs(Math.Acos(ptvect.DotProduct(endvect)))
                        bulge = Math.Tan((phiAB - blgexist) / 4) * mult
                        cp.SetBulgeAt(cp.NumberOfVertices - 1, bulge)
                    End If
                    ' The fillet's bulge is tan(θ/4), where θ is the angle at the centre between
                    ' ptA and ptB, and its sign is opposite to mult_ccw. For a 90-degree corner, θ
                    ' = 90°, giving a bulge of tan(22.5°) ≈ 0.414.
                    mult = -mult_ccw
                    ptvect = New Vector2d(ptA.X - ipt.X, ptA.Y - ipt.Y)
                    ptvect = ptvect.MultiplyBy(1 / ptvect.Length)
                    endvect = New Vector2d(ptB.X - ipt.X, ptB.Y - ipt.Y)
                    endvect = endvect.MultiplyBy(1 / endvect.Length)
                    blgexist = Math.Abs(Math.Acos(ptvect.DotProduct(endvect)))
                    bulge = Math.Tan(blgexist / 4) * mult
                    cp.AddVertexAt(cp.NumberOfVertices, ptA, bulge, 0.0, 0.0)

                    ' When segment i+1 is an arc, ptB is given that arc's bulge minus the part
                    ' between its start and ptB, so the arc resumes at the fillet's end. For a
                    ' straight segment, the bulge stays 0.
                    bulge = plCB.GetBulgeAt(0)
                    If bulge = 0 Then
                    Else
                        mult = 1.0
                        If bulge < 0 Then mult = -1
                        Dim phiAB As Double = Math.Abs(4 * Math.Atan(bulge))
                        ptvect = New Vector2d(arc2.StartPoint.X - arc2.Center.X,
                                              arc2.StartPoint.Y - arc2.Center.Y)
                        ptvect = ptvect.MultiplyBy(1 / ptvect.Length)
                        endvect = New Vector2d(ptB.X - arc2.Center.X,
                                               ptB.Y - arc2.Center.Y)
                        endvect = endvect.MultiplyBy(1 / endvect.Length)
                        blgexist = Math.Abs(Math.Acos(ptvect.DotProduct(endvect)))
                        bulge = Math.Tan((phiAB - blgexist) / 4) * mult
                    End If
                    ' ptB becomes the vertex that starts the remainder of segment i+1.
                    cp.AddVertexAt(cp.NumberOfVertices, ptB, bulge, 0.0, 0.0)
                    ept2d = ptB
                Else
                    If i <> nPline.NumberOfVertices - 1 Then
                        ' Without a fillet, vertex i+1 is copied with its bulge. The exception is
                        ' two straight segments whose folded angle is below 0.001 degrees: that
                        ' vertex is dropped as collinear, and so is a straight reversal.
                        If (Math.Abs(Degrees(Math.Acos(Math.Abs(Ex_dot)))) < tol And
                                nPline.GetBulgeAt(i) = 0 And
                                nPline.GetBulgeAt(i + 1) = 0) = False Then
                            cp.AddVertexAt(cp.NumberOfVertices, nPline.GetPoint2dAt(i + 1), nPline.GetBulgeAt(i + 1), 0.0, 0.0)
                        End If
                    End If
                End If
                plCA.Dispose()
                plCB.Dispose()
            End If
        Next i


        ' The source polyline's end point is appended with the last vertex's bulge, so the final
        ' segment keeps its shape.
        bulge = nPline.GetBulgeAt(nPline.NumberOfVertices - 1)
        cp.AddVertexAt(cp.NumberOfVertices,
                       New Point2d(nPline.EndPoint.X, nPline.EndPoint.Y),
                       bulge, 0.0, 0.0)

        ' A closed source gives a closed result. nPline is only a temporary reordered copy and is
        ' disposed here.
        If circA = True Then
            cp.Closed = True
        End If
        nPline.Dispose()
        C1Continuity = cp

    End Function


    ''' <summary>
    ''' Writes the polylines as text: a header line, the polyline count, then, for each polyline, a
    ''' blank line, an entry count, the constant 1, and pairs of lines. Each pair is a direction
    ''' flag (0 for a line, 1 for a counterclockwise arc, -1 for a clockwise arc) followed by "x y
    ''' cx cy", the segment's start point and arc centre (0 0 for lines). Returns False for an empty
    ''' collection or on any exception.
    ''' </summary>
    Private Function OutputPolylineData(ByVal polyCol As Collection) As Boolean

        ' Open new data file
        ' If any Polylines are selected then write data to this file
        ' If no Polylines selected give warning messeage and return FALSE

        Dim pc As New StreamWriter(Output_Location & "VroniInput.dat")

        Try
            ' The writer is created before this check, so an empty collection still leaves an
            ' empty file behind. If the writer cannot be created, the exception escapes to the
            ' caller.
            If polyCol.Count = 0 Then
                MsgBox("OutputPolylineData Error: No Polylines defined!",
                       MsgBoxStyle.Exclamation,
                       "Solid-CIM 3D")
                OutputPolylineData = False
                Exit Function
            End If
            If polyCol.Count > 0 Then
                Dim k As Integer
                Dim Poly As Polyline
                Dim vrtxbuge As Double
                Dim ptcount As Integer
                Dim tabs As Double
                Dim LastPoint, endpt As Point3d
                Dim startPoint(1) As Double
                Dim endPoint(1) As Double
                Dim midPoint(1) As Double
                Dim outline_clw As Boolean
                Dim direct As String
                pc.WriteLine("0 0 0 0") ' polygon windoe info, not used in VroniLib
                pc.WriteLine(CStr(polyCol.Count)) ' Only one polyline at a time
                For Each Poly In polyCol
                    pc.WriteLine("") ' Dummie write ok, may contain tabs thickness etc
                    ' The closing segment is written only for a closed polyline whose first and
                    ' last vertices do not already coincide within 1e-8. Otherwise it would
                    ' produce a zero-length entry.
                    outline_clw = Poly.Closed
                    tabs = Math.Abs(Poly.Thickness)
                    LastPoint = Poly.GetPoint3dAt(0)
                    vrtxbuge = Poly.GetBulgeAt(0)
                    endpt = Poly.GetPoint3dAt(Poly.NumberOfVertices - 1)
                    If outline_clw = True Then
                        If Distance(LastPoint.X, LastPoint.Y,
                                    endpt.X, endpt.Y) < 0.00000001 Then _
                                    outline_clw = False
                    End If
                    Dim XYCollection As New Collection
                    Dim DegOfArc As Double
                    Dim NoOfVetexPts As Integer = 0
                    ' Each entry describes the segment from LastPoint to endpt using LastPoint's
                    ' bulge. Only the start point is written, and the next entry's start marks its
                    ' end.
                    For ptcount = 1 To Poly.NumberOfVertices - 1
                        endpt = Poly.GetPoint3dAt(ptcount)
                        If vrtxbuge = 0 Then
                            XYCollection.Add("0") ' line segments have no bulge
                            XYCollection.Add(CStr(LastPoint.X) & " " &
                                             CStr(LastPoint.Y) & " 0 0")
                            NoOfVetexPts += 1
                        Else
                            If vrtxbuge > 0 Then
                                direct = "1"
                            Else
                                direct = "-1"
                            End If
                            ' The arc sweep in degrees is |4·atan(bulge)|; for example, bulge 1 is
                            ' 180 degrees.
                            DegOfArc = Math.Abs(Degrees(4 * Math.Atan(vrtxbuge)))
                            startPoint(0) = LastPoint.X
                            startPoint(1) = LastPoint.Y
                            endPoint(0) = endpt.X
                            endPoint(1) = endpt.Y
                            ' CenterPt fills midPoint with the arc's centre, which is written as
                            ' the last two numbers of each arc entry.
                            midPoint = CenterPt(startPoint, vrtxbuge, endPoint)

                            Dim ArcData() As Double
                            ' Arcs over 89 degrees are written as 2 to 4 equal pieces sharing one
                            ' centre and flag. For example, 120 degrees becomes two 60-degree
                            ' pieces, and 270 degrees becomes four.
                            If DegOfArc > 89 Then
                                ArcData = SplitArc(startPoint, midPoint, vrtxbuge)
                            End If
                            If DegOfArc > 89 Then
                                Dim maxj As Integer = UBound(ArcData) - 1
                                ' ArcData holds the x,y start point of each piece, so it is read
                                ' two values at a time.
                                For k = 0 To maxj Step 2
                                    XYCollection.Add(direct)
                                    Dim s1 As String
                                    s1 = CStr(ArcData(k)) & " " &
                                         CStr(ArcData(k + 1)) & " " &
                                         CStr(midPoint(0)) & " " &
                                         CStr(midPoint(1))
                                    XYCollection.Add(s1)
                                    NoOfVetexPts += 1
                                Next k
                            Else
                                ' Arcs of 89 degrees or less are written as a single entry.
                                XYCollection.Add(direct)
                                Dim s1 As String
                                s1 = CStr(LastPoint.X) & " " &
                                     CStr(LastPoint.Y) & " " &
                                     CStr(midPoint(0)) & " " &
                                     CStr(midPoint(1))
                                XYCollection.Add(s1)
                                NoOfVetexPts += 1
                            End If
                        End If
                        ' The end of this segment becomes the start of the next one, and its bulge
                        ' describes that next segment.
                        LastPoint = endpt
                        vrtxbuge = Poly.GetBulgeAt(ptcount)
                    Next ptcount
                    ' If the outline is a closed curve then the for loop above stops
                    ' outputs one less point than for an open curve
                    ' The nextines add an additional point
                    If outline_clw = True Then
                        ' The closing segment ends at vertex 0 and uses the last vertex's bulge.
                        endpt = Poly.GetPoint3dAt(0)
                        If vrtxbuge = 0 Then
                            XYCollection.Add("0") ' line segments have no bulge
                            XYCollection.Add(CStr(LastPoint.X) & " " &
                                             CStr(LastPoint.Y) & " 0 0")
                            NoOfVetexPts += 1
                        Else
                            If vrtxbuge > 0 Then
                                direct = "1"
                            Else
                                direct = "-1"
                            End If
                            DegOfArc = Math.Abs(Degrees(4 * Math.Atan(vrtxbuge)))
                            startPoint(0) = LastPoint.X
                            startPoint(1) = LastPoint.Y
                            endPoint(0) = endpt.X
                            endPoint(1) = endpt.Y
                            midPoint = CenterPt(startPoint, vrtxbuge, endPoint)

                            Dim ArcData() As Double
                            If DegOfArc > 89 Then
                                ArcData = SplitArc(startPoint, midPoint, vrtxbuge)
                            End If
                            If DegOfArc > 89 Then
                                Dim maxj As Integer = UBound(ArcData) - 1
                                For k = 0 To maxj Step 2
                                    XYCollection.Add(direct)
                                    Dim s1 As String
                                    s1 = CStr(ArcData(k)) & " " &
                                         CStr(ArcData(k + 1)) & " " &
                                         CStr(midPoint(0)) & " " &
                                         CStr(midPoint(1))
                                    XYCollection.Add(s1)
                                    NoOfVetexPts += 1
                                Next k
                            Else
                                XYCollection.Add(direct)
                                Dim s1 As String
                                s1 = CStr(LastPoint.X) & " " &
                                     CStr(LastPoint.Y) & " " &
                                     CStr(midPoint(0)) & " " &
                                     CStr(midPoint(1))
                                XYCollection.Add(s1)
                                NoOfVetexPts += 1
                            End If
                        End If
                    End If
                    ' The entry count equals the number of flag/data pairs collected, including
                    ' every split arc piece.
                    pc.WriteLine(CStr(NoOfVetexPts)) ' number of points
                    pc.WriteLine("1") ' one object per polyline
                    ' Collection indices start at 1, so items 1 and 2 form the first pair.
                    For ptcount = 1 To XYCollection.Count - 1 Step 2
                        pc.WriteLine(XYCollection(ptcount))
                        pc.WriteLine(XYCollection(ptcount + 1))
                    Next
                    ' The caller's polyline is disposed here, so it is unusable after this call.
                    Poly.Dispose()
                Next Poly
            End If
            pc.Close()
            pc.Dispose()
        Catch ex As Exception
            MsgBox("Exception. OutputPolylineData Error: " & ex.Message,
                   MsgBoxStyle.Critical, "Solid-CIM 3D")
            OutputPolylineData = False
            Exit Function
        Finally
            pc.Dispose()
        End Try
        OutputPolylineData = True

    End Function

    ''' <summary>
    ''' Plain 2D Euclidean distance between (X1,Y1) and (X2,Y2).
    ''' </summary>
    Private Function Distance(X1 As Double,
                              Y1 As Double,
                              X2 As Double,
                              Y2 As Double) As Double

        Distance = Math.Sqrt((X1 - X2) * (X1 - X2) +
                             (Y1 - Y2) * (Y1 - Y2))

    End Function

    ''' <summary>
    ''' Computes an arc's centre from its chord ends and bulge. For a sweep φ, the bulge is tan(φ/4)
    ''' and (1/b − b)/2 = cot(φ/2). The centre is the chord midpoint moved along the chord's left
    ''' normal by half the chord length times that cotangent.
    ''' </summary>
    Private Function CenterPt(pt1() As Double,
                              bulge As Double,
                              pt2() As Double) As System.Array

        Dim Ctr(1) As Double
        ' Worked example: chord (0,0) to (2,0) with bulge tan(22.5°) ≈ 0.4142 gives tanangle 1 and
        ' centre (1,1). Bulge 1 gives tanangle 0, so the centre is the chord midpoint (1,0). A
        ' bulge of 0 divides by zero, and callers only pass arcs.
        Dim tanangle As Double = (1 / bulge - bulge) / 2
        Dim x1 As Double = pt1(0)
        Dim y1 As Double = pt1(1)
        Dim x2 As Double = pt2(0)
        Dim y2 As Double = pt2(1)

        Ctr(0) = (x1 + x2 + (y2 - y1) * tanangle * -1) / 2
        Ctr(1) = (y1 + y2 + (x2 - x1) * tanangle) / 2
        CenterPt = Ctr

    End Function

    ''' <summary>
    ''' Splits an arc into equal pieces and returns the x,y start point of each piece. The start is
    ''' rotated around the centre by the piece angle, in the bulge's direction. The strpt array
    ''' passed in is overwritten with the last piece's start.
    ''' </summary>
    Private Function SplitArc(strpt() As Double,
                              ctrpt() As Double,
                              bulge As Double) As System.Array

        Dim d(0) As Double
        Dim segs As Integer
        Dim angle, eang As Double
        Dim modifier As Double = 1.0
        Dim mult As Integer
        Dim indx As Integer = 0
        Dim pt(1) As Double
        If bulge < 0 Then
            modifier = -1.0
        End If
        angle = Degrees(4 * Math.Atan(bulge))
        angle = Math.Abs(angle)
        Dim Radius As Double = Distance(ctrpt(0), ctrpt(1), strpt(0), strpt(1))
        ' More than 269 degrees gives 4 pieces, more than 179 gives 3, and more than 89 gives 2.
        ' For example, 180 degrees becomes three 60-degree pieces. Callers only pass arcs above 89
        ' degrees, because otherwise segs stays 0.
        If angle > 269 Then
            segs = 4
            ReDim d(7)
        ElseIf angle > 179 Then
            segs = 3
            ReDim d(5)
        ElseIf angle > 89 Then
            segs = 2
            ReDim d(3)
        End If
        eang = angle / segs
        eang = Radians(eang)
        ' The start angle is measured from the centre, and each later piece starts eang further
        ' along the arc.
        Dim CAngle As Double = Angle2Points(ctrpt(0), ctrpt(1), strpt(0), strpt(1))
        For mult = 1 To segs
            d(indx) = strpt(0)
            d(indx + 1) = strpt(1)
            CAngle = CAngle + (eang * modifier)
            pt = Polar(ctrpt(0), ctrpt(1), CAngle, Radius)
            strpt(0) = pt(0)
            strpt(1) = pt(1)
            indx += 2
        Next
        SplitArc = d

    End Function

    ''' <summary>
    ''' Converts radians to degrees.
    ''' </summary>
    Private Function Degrees(Rdns As Double) As Double

        Degrees = Rdns * (180 / Math.PI)

    End Function

    ''' <summary>
    ''' Converts degrees to radians.
    ''' </summary>
    Private Function Radians(Dgrs As Double) As Double

        Radians = Dgrs * (Math.PI / 180)

    End Function

    ''' <summary>
    ''' Returns the direction from point 1 to point 2 as an angle in [0, 2π). Differences smaller
    ''' than 1e-8 snap to the axis directions, and coincident points give 1.5π. For example, (0,0)
    ''' to (−1,−1) is π + π/4, which is 225 degrees.
    ''' </summary>
    Private Function Angle2Points(x1 As Double, y1 As Double,
                                  X2 As Double, Y2 As Double) As Double

        Dim xx, yy, ang As Double
        xx = X2 - x1
        yy = Y2 - y1
        If Math.Abs(xx) < 0.00000001 Then
            If yy > 0 Then
                ang = 0.5 * Math.PI
            Else
                ang = 1.5 * Math.PI
            End If
        ElseIf Math.Abs(yy) < 0.00000001 Then
            If xx > 0 Then
                ang = 0
            Else
                ang = Math.PI
            End If
        Else
            ' Each quadrant adds the reference angle |atan(yy/xx)| to, or subtracts it from, that
            ' quadrant's base angle.
            If xx > 0 And yy > 0 Then
                ang = Math.Abs(Math.Atan(yy / xx))
            ElseIf xx > 0 And yy < 0 Then
                ang = 2 * Math.PI - Math.Abs(Math.Atan(yy / xx))
            ElseIf xx < 0 And yy > 0 Then
                ang = Math.PI - Math.Abs(Math.Atan(yy / xx))
            Else
                ang = Math.PI + Math.Abs(Math.Atan(yy / xx))
            End If
        End If
        Angle2Points = ang

    End Function

    ''' <summary>
    ''' Returns the point Dist away from (x,y) in direction Angle, as a two-element array.
    ''' </summary>
    Private Function Polar(x As Double, y As Double,
                           Angle As Double, Dist As Double) As System.Array
        Polar = {x + Math.Cos(Angle) * Dist, y + Math.Sin(Angle) * Dist}

    End Function

    ''' <summary>
    ''' Returns the midpoint, with Z set to 0, of the longest segment among segments 0 to n−2.
    ''' Straight segments are measured by chord length and arcs by radius × sweep. The closing
    ''' segment of a closed polyline is not measured, and the first of equally long segments wins.
    ''' </summary>
    Public Function GetMidPointofLongestSegment(ByRef Pline As Polyline) As Point3d
        Dim i As Integer
        Dim mpt As Point3d = Nothing
        Dim pta, ptb As Point3d
        Dim seglen As Double
        Dim maxlen As Double = -9999999
        Dim maxi As Integer
        Dim segx, segy As Double
        Dim lpt(1), rpt(1), ang(1) As Double
        Dim delang As Double
        Dim s, segrad, c1, ang1, ang2 As Double
        For i = 0 To Pline.NumberOfVertices - 2
            If Pline.GetBulgeAt(i) = 0 Then
                pta = Pline.GetPoint3dAt(i)
                lpt(0) = pta.X
                lpt(1) = pta.Y
                pta = Pline.GetPoint3dAt(i + 1)
                rpt(0) = pta.X
                rpt(1) = pta.Y
                seglen = Distance(lpt(0), lpt(1), rpt(0), rpt(1))
            Else
                c1 = Pline.GetBulgeAt(i)
                pta = Pline.GetPoint3dAt(i)
                lpt(0) = pta.X
                lpt(1) = pta.Y
                pta = Pline.GetPoint3dAt(i + 1)
                rpt(0) = pta.X
                rpt(1) = pta.Y
                ang = Find_Arc_Center(c1, lpt, rpt)
                segrad = Distance(ang(0), ang(1), lpt(0), lpt(1))
                s = 1
                If c1 < 0 Then s = -1
                delang = Math.Abs(4 * Math.Atan(c1))
                seglen = segrad * delang
            End If
            ' Strict > means a later segment of equal length does not replace the earlier one.
            If seglen > maxlen Then maxlen = seglen : maxi = i
        Next i

        ' A straight segment's midpoint is the average of its two end points.
        If Pline.GetBulgeAt(maxi) = 0 Then
            pta = Pline.GetPoint3dAt(maxi)
            ptb = Pline.GetPoint3dAt(maxi + 1)
            segx = (pta.X + ptb.X) / 2
            segy = (pta.Y + ptb.Y) / 2
            mpt = New Point3d(segx, segy, 0.0)
        Else
            c1 = Pline.GetBulgeAt(maxi) : pta = Pline.GetPoint3dAt(maxi)
            lpt(0) = pta.X : lpt(1) = pta.Y : pta = Pline.GetPoint3dAt(maxi + 1)
            rpt(0) = pta.X : rpt(1) = pta.Y
            ang = Find_Arc_Center(c1, lpt, rpt)
            ang1 = Angle2Points(ang(0), ang(1), lpt(0), lpt(1))
            ang2 = Angle2Points(ang(0), ang(1), rpt(0), rpt(1))
            segrad = Distance(ang(0), ang(1), lpt(0), lpt(1))
            s = 1
            If c1 < 0 Then s = -1
            delang = Math.Abs(4 * Math.Atan(c1))
            ' An arc's midpoint lies at the start angle plus half the sweep, turned in the bulge's
            ' direction. For example, bulge 1 from (0,0) to (2,0) has centre (1,0) and start angle
            ' π, and π + π/2 gives (1,−1).
            lpt = Polar(ang(0), ang(1), normarc(ang1 + (delang / 2) * s), segrad)
            mpt = New Point3d(lpt(0), lpt(1), 0.0)
        End If

        GetMidPointofLongestSegment = mpt

    End Function

    ''' <summary>
    ''' Returns a new polyline, with Z set to 0, that traces ePline from the point on it closest to
    ''' ipt. A start already within 0.0001 of that point returns a clone. Otherwise the curve is
    ''' split there and the pieces are reassembled so the piece starting at the split point comes
    ''' first. On an exception it shows a message and returns whatever has been built so far.
    ''' </summary>
    Public Function NewStartPoint(ByVal ePline As Polyline,
                                  ByVal ipt As Point3d) As Polyline

        Dim nPline As New Polyline
        Dim ePline2 As Polyline = Nothing
        Dim i As Integer
        Dim intpt(1) As Integer
        Dim l, k As Integer
        l = 0
        Try

            'First Make Polyline Start Point Closest Point To Intersection Point
            ipt = ePline.GetClosestPointTo(ipt, False)
            ' When the snapped point is already the start, the curve is cloned instead of split.
            If ePline.StartPoint.DistanceTo(ipt) < 0.0001 Then
                nPline = ePline.Clone()
                NewStartPoint = nPline
                Exit Function
            End If
            ' The original closed flag is kept in fltb because it decides below whether a final
            ' vertex is appended.
            Dim fltb As Boolean = ePline.Closed
            nPline.SetDatabaseDefaults()
            nPline.Closed = ePline.Closed
            nPline.Layer = ePline.Layer
            nPline.Normal = ePline.Normal
            nPline.Elevation = ePline.Elevation
            nPline.Thickness = ePline.Thickness
            nPline.Color = ePline.Color
            nPline.Linetype = ePline.Linetype

            'Split Polyline At Split Point And Make New StartPoint

            Dim tpc As New Point3dCollection()
            ' A single split point gives one piece or two. When there is only one piece, intpt
            ' keeps its default 0 and −1, so only that piece is used.
            tpc.Add(ipt)
            Dim plc As DBObjectCollection = ePline.GetSplitCurves(tpc)
            Dim Pl1 As Polyline = CType(plc(0), Polyline)

            intpt(1) = -1
            ' The piece whose start is nearer the split point goes first, so the new vertex 0 is
            ' the split point.
            If plc.Count = 2 Then
                ePline2 = CType(plc(1), Polyline)
                If Pl1.StartPoint.DistanceTo(ipt) < ePline2.StartPoint.DistanceTo(ipt) Then
                    intpt(0) = 0
                    intpt(1) = 1
                Else
                    intpt(0) = 1
                    intpt(1) = 0
                End If
            End If

            'Create NewStartPoint When All Is True
            Dim pntCollect As New Point3dCollection
            Dim bulgeCollect As New DoubleCollection
            Dim j As Integer
            ' Each piece contributes every vertex except its last, with its bulge. The next
            ' piece's first vertex stands in for the skipped one, and for a closed result the
            ' closing segment returns to the start.
            For k = 0 To 1
                j = intpt(k)
                If j <> -1 Then
                    Pl1 = CType(plc(j), Polyline)
                    For i = 0 To Pl1.NumberOfVertices - 2
                        Dim pnt As Point3d = Pl1.GetPoint3dAt(i)
                        pntCollect.Add(New Point3d(pnt.X, pnt.Y, 0))
                        bulgeCollect.Add(Pl1.GetBulgeAt(i))
                    Next i
                End If
            Next
            ' An open result needs an explicit final vertex. It is taken from the piece processed
            ' last and given a bulge of 0.
            If fltb = False Then
                j = Pl1.NumberOfVertices - 1
                Dim pnt As Point3d = Pl1.GetPoint3dAt(j)
                pntCollect.Add(New Point3d(pnt.X, pnt.Y, 0))
                bulgeCollect.Add(0.0)
            End If
            ' Vertices are added in collected order, and l counts the insertion position.
            For i = 0 To pntCollect.Count - 1
                nPline.AddVertexAt(l, New Point2d(pntCollect(i).X, pntCollect(i).Y), bulgeCollect(i), 0, 0)
                l += 1
            Next
            ' The split pieces are temporary and are disposed once their vertices have been
            ' copied.
            If plc.Count = 2 Then ePline2.Dispose()
            Pl1.Dispose() : plc.Dispose()
        Catch ex As Exception
            MsgBox("Exception. NewStartPoint: " & ex.Message,
                   MsgBoxStyle.Critical, "Solid-CIM 3D")
        End Try
        NewStartPoint = nPline
    End Function

    ''' <summary>
    ''' Same centre formula as CenterPt, but returns a three-element array whose last element stays
    ''' 0.
    ''' </summary>
    Public Function Find_Arc_Center(bulge As Double,
                                    startpoint() As Double,
                                    endpoint() As Double) As Double()

        Dim Center(2) As Double
        ' (1/b − b)/2 equals cot(φ/2) for an arc of sweep φ, with b = tan(φ/4). A bulge of 0
        ' divides by zero.
        Dim tanangle As Double = (1 / bulge - bulge) / 2
        Dim x1 As Double = startpoint(0)
        Dim y1 As Double = startpoint(1)
        Dim x2 As Double = endpoint(0)
        Dim y2 As Double = endpoint(1)

        Center(0) = (x1 + x2 + (y2 - y1) * tanangle * -1) / 2
        Center(1) = (y1 + y2 + (x2 - x1) * tanangle) / 2
        Find_Arc_Center = Center

    End Function

    ''' <summary>
    ''' Subtracts 2π once when the angle exceeds 2π by more than 0.001. Smaller excesses and
    ''' negative angles are returned unchanged.
    ''' </summary>
    Public Function normarc(ang As Double) As Double

        If ang > 2 * Math.PI And Math.Abs(ang) - 2 * Math.PI > 0.001 Then
            ang = ang - 2 * Math.PI
        End If
        normarc = ang

    End Function

End Class
