' Detects and classifies angled cabinet features from AutoCAD geometry. The first routine walks
' the boundary-representation faces of a 3D solid and reports whether it has four inclined faces
' that start at the top height and stop short of the bottom, which it treats as a beveled cut-out.
' The second compares a four-corner outline polyline with a reference polyline and finds the
' outline corner nearest to it. It then names the side of that corner's short edge as Left, Right,
' Top or Bottom. Only the first routine uses the class's Units value, to scale its height
' tolerances.
Imports System.Math
Imports System.Data.OleDb
Imports Autodesk.AutoCAD.ApplicationServices.Core

Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.DatabaseServices.Filters
Imports Autodesk.AutoCAD.DatabaseServices.LayerTable
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.PlottingServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Windows
Imports Autodesk.AutoCAD.Internal
Imports Autodesk.AutoCAD.ApplicationServices
Imports ACAD = Autodesk.AutoCAD.ApplicationServices.Application

' 26-Nov-2018
' Rel 7.8

Partial Public Class CabRec

#Region "Building 3D entity list"
    ''' <summary>
    ''' Returns True once four faces pass every test: a single loop, NURBS degree 1x1 or 3x3, an
    ''' inclined normal, solid extents matching topZ and botZ, and a face that reaches topZ but not
    ''' botZ. With fewer than four such faces it returns False.
    ''' </summary>
    Private Function IsBeveledCutOut(ByRef solt As Solid3d, topZ As Double, botZ As Double) As Boolean
        Dim brp As Brep
        brp = New Brep(solt)
        Dim enu As Brep.BrepFaceEnumerator
        Dim nrbs As NurbSurface = Nothing
        Dim surf As Autodesk.AutoCAD.Geometry.Surface
        Dim ivls() As Interval
        Dim uval, vval As Double
        Dim pnt2d As Point2d
        Dim sfcPt As PointOnSurface
        Dim unv As Vector3d
        Dim end_face As Face
        Dim end_cnt As Integer = 0
        Dim zero_nrm_fnd As Boolean
        Dim zero_nrm As Boolean = False
        Dim extntmin, extntmax As Point3d
        Using brp
            zero_nrm_fnd = False
            enu = brp.Faces.GetEnumerator
            While enu.MoveNext
                end_face = enu.Current
                Using end_face
                    If end_face.Loops.Count = 1 Then
                        nrbs = end_face.GetSurfaceAsNurb
                        Using nrbs
                            ' VB And binds tighter than Or, so only bilinear or bicubic surfaces
                            ' pass and faces of any other degree are skipped.
                            If nrbs.DegreeInU = 1 And nrbs.DegreeInV = 1 Or nrbs.DegreeInU = 3 And nrbs.DegreeInV = 3 Then
                                surf = end_face.Surface
                                Using surf
                                    ' The normal is sampled at the centre of the parameter
                                    ' envelope, so u in [0,4] and v in [2,6] give the point (2,4).
                                    ivls = surf.GetEnvelope
                                    'Acquire normal of entity
                                    uval = ivls(0).LowerBound + ivls(0).Length / 2.0
                                    vval = ivls(1).LowerBound + ivls(1).Length / 2.0
                                    pnt2d = New Point2d(uval, vval)
                                    sfcPt = New PointOnSurface(surf, pnt2d)
                                    Using sfcPt
                                        unv = sfcPt.GetNormal(pnt2d)
                                    End Using
                                End Using
                                ' Flipping aligns the normal with the face's orientation, but the
                                ' next test uses only Abs(unv.Z), so the sign changes no result
                                ' here.
                                If end_face.IsOrientToSurface = False Then unv = unv.Negate
                                ' Excludes near-horizontal faces (|Z| near 1) and vertical faces
                                ' (Z near 0). For a unit normal, a 45 degree slope has |Z| of
                                ' about 0.707 and passes.
                                If Abs(unv.Z) > 0.001 And Abs(unv.Z) < 0.999 Then
                                    ' verify this is a beveled edge, not the top of the cutout
                                    Dim extent As Extents3d
                                    ' These are the whole solid's extents, so the same check is
                                    ' repeated for each inclined face with the same outcome. The
                                    ' solid must span exactly topZ to botZ within 0.001*Units.
                                    extent = solt.GeometricExtents
                                    extntmin = extent.MinPoint
                                    extntmax = extent.MaxPoint
                                    If Abs(topZ - extntmax.Z) < 0.001 * Units And Abs(botZ - extntmin.Z) < 0.001 * Units Then
                                        Dim agbox As BoundBlock3d
                                        agbox = end_face.BoundBlock
                                        extntmin = agbox.GetMinimumPoint
                                        extntmax = agbox.GetMaximumPoint
                                        ' The face must reach the top but end above the bottom.
                                        ' With topZ 18, botZ 0 and Units 1, a face spanning z 15
                                        ' to 18 counts, but a face spanning z 0 to 18 does not.
                                        If Abs(topZ - extntmax.Z) < 0.001 * Units And Abs(botZ - extntmin.Z) > 0.001 * Units Then
                                            end_cnt += 1
                                            ' Counting stops at four, and the flag set here ends
                                            ' the face loop.
                                            If end_cnt = 4 Then
                                                zero_nrm_fnd = True
                                                zero_nrm = True
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End Using
                    End If
                End Using
                ' Leaves the loop only after the current face's Using block has disposed it.
                If zero_nrm_fnd Then Exit While
            End While
        End Using
        ' zero_nrm is set only together with zero_nrm_fnd, so the result is whether four
        ' qualifying faces were counted.
        If zero_nrm = True Then
            Return (True)
        Else
            Return (False)
        End If
    End Function
#End Region

#Region "Locate Angled Feature Force Mate Sides"
    ''' <summary>
    ''' Reverse is set True only when the nearest reference vertex is pline's second vertex. It is
    ''' never cleared, so otherwise the caller's value stays.
    ''' </summary>
    Private Function FindAngledFeatureSide(entc As Entity, pline As Polyline, ByRef Reverse As Boolean) As String
        Dim ps As Polyline
        ' Pairs 9999.99 or more apart are never chosen; if no pair is closer, both indices stay 0.
        Dim ptdist As Double = 9999.99
        Dim plne_idx, poly_idx As Integer
        Dim pntpl, pntps As Point2d
        Dim ngl_side As String = ""
        Dim nglside1 As New List(Of Point2d)
        Dim nglside2 As New List(Of Point2d)
        If entc.GetType.Name.ToUpper = "POLYLINE" Then ' pline type change
            ps = entc
            ' Checks every vertex pair, and the strict comparison keeps the first pair found when
            ' distances tie.
            For n As Integer = 0 To pline.NumberOfVertices - 1 Step 1
                pntpl = pline.GetPoint2dAt(n)
                For k As Integer = 0 To ps.NumberOfVertices - 1 Step 1
                    pntps = ps.GetPoint2dAt(k)
                    If pntps.GetDistanceTo(pntpl) < ptdist Then
                        ptdist = pntps.GetDistanceTo(pntpl)
                        poly_idx = k
                        plne_idx = n
                    End If
                Next
            Next
            If plne_idx = 1 Then
                Reverse = True
            End If
            ' Collects the two edges meeting at the nearest corner, wrapping around the outline:
            ' corner 0 pairs with 3 and 1, and corner 3 pairs with 2 and 0.
            If ps.NumberOfVertices = 4 Then
                If poly_idx = 0 Then
                    nglside1.Add(ps.GetPoint2dAt(poly_idx))
                    nglside1.Add(ps.GetPoint2dAt(3))
                    nglside2.Add(ps.GetPoint2dAt(poly_idx))
                    nglside2.Add(ps.GetPoint2dAt(poly_idx + 1))
                ElseIf poly_idx = 3 Then
                    nglside1.Add(ps.GetPoint2dAt(poly_idx))
                    nglside1.Add(ps.GetPoint2dAt(poly_idx - 1))
                    nglside2.Add(ps.GetPoint2dAt(poly_idx))
                    nglside2.Add(ps.GetPoint2dAt(0))
                Else
                    nglside1.Add(ps.GetPoint2dAt(poly_idx))
                    nglside1.Add(ps.GetPoint2dAt(poly_idx - 1))
                    nglside2.Add(ps.GetPoint2dAt(poly_idx))
                    nglside2.Add(ps.GetPoint2dAt(poly_idx + 1))
                End If
                ' After this swap nglside1 is the shorter edge (equal lengths keep their order),
                ' and both lists start at the shared corner.
                If nglside1(0).GetDistanceTo(nglside1(1)) > nglside2(0).GetDistanceTo(nglside2(1)) Then
                    Dim swap As List(Of Point2d) = nglside1
                    nglside1 = nglside2
                    nglside2 = swap
                End If
                ' For a vertical short edge the answer depends only on the X of the long edge's
                ' far end, since both Y branches choose alike.
                If Abs(nglside1(0).X - nglside1(1).X) < 0.001 Then
                    If nglside2(1).Y < nglside1(1).Y Then
                        If nglside2(1).X < nglside1(1).X Then
                            ngl_side = "Right"
                        Else
                            ngl_side = "Left"
                        End If
                    Else
                        If nglside2(1).X < nglside1(1).X Then
                            ngl_side = "Right"
                        Else
                            ngl_side = "Left"
                        End If
                    End If
                ElseIf Abs(nglside2(0).Y - nglside1(1).Y) < 0.001 Then
                    ' Reached when the short edge is horizontal. For outline
                    ' (0,0),(2,0),(2,10),(0,10) with nearest corner 0, the long edge ends at
                    ' (0,10), whose Y is not below 0, so the result is Bottom.
                    If nglside2(1).X < nglside1(1).X Then
                        If nglside2(1).Y < nglside1(1).Y Then
                            ngl_side = "Top"
                        Else
                            ngl_side = "Bottom"
                        End If
                    Else
                        If nglside2(1).Y < nglside1(1).Y Then
                            ngl_side = "Top"
                        Else
                            ngl_side = "Bottom"
                        End If
                    End If
                End If
            End If
        End If
        ' Empty when the entity is not a Polyline, the outline lacks four vertices, or the short
        ' edge is neither vertical nor horizontal.
        Return (ngl_side)
    End Function
#End Region
End Class
