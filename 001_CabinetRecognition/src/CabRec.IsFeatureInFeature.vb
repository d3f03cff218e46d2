' Classifies the cutout solid solt by walking its boundary representation twice and returns a
' Boolean. The first pass looks at flat horizontal faces: the first one at topZ sets TopFound and
' LoopCount, the first at botZ sets BotFound, and every other height is stored once in zcoll with
' the index of its face. The second pass runs only for solids with four to six faces. It counts
' cone, cylinder, elliptical-edge and mixed-degree faces to spot bled-cone, tee and middle shapes,
' and those shapes settle the answer straight away. Otherwise the number of stored heights picks a
' test that compares those faces' footprints and heights with the bottom of the solid. With more
' than two heights the result is True.
Option Strict Off
Imports System.Math
Imports Acet = Autodesk.AutoCAD.EditorInput


Imports acApp = Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.BoundaryRepresentation

Imports System.Runtime.InteropServices
Imports System.Data.SqlClient

Imports Trans = Autodesk.AutoCAD.GraphicsInterface.TransientManager
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.Colors

Imports ATTEDITLib
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common

Imports System.Drawing

Imports System.Security.Permissions


Partial Public Class CabRec

#Region "Features"

#Region "Functions used by all designated features"

#Region "Public Functions"



#End Region 'Public Functions

#Region "Private Functions"

    ''' <summary>
    ''' Heights are matched with a tolerance of 0.001 * Units. When HasBoss is True the top and
    ''' bottom faces are not singled out, so they are stored in zcoll like any other height. Rounded
    ''' switches on the interior-loop comparison, and solextents is read only in the branch for
    ''' single-loop faces.
    ''' </summary>
    Private Function IsFeatureInFeature(ByVal solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal solextents As Extents3d, ByVal length As Double, ByVal width As Double, ByVal mat As Matrix3d, ByVal Rounded As Boolean, ByVal HasBoss As Boolean) As Boolean
        Dim fc As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim lp As BoundaryLoop
        Dim lp2 As BoundaryLoop = Nothing
        Dim lp3 As BoundaryLoop = Nothing
        Dim boundblock As BoundBlock3d = Nothing
        Dim boundblock2 As BoundBlock3d = Nothing
        ' A 1-based VB Collection. The key is the formatted height and the value is a face index,
        ' so the Contains check keeps only the first face found at each height.
        Dim zcoll As New Collection
        Dim z As Double
        ' islot goes up for every face, including faces that throw, so it stays equal to the
        ' face's position in enumeration order for the brp.Faces lookups further down.
        Dim islot As Integer = 0
        Dim bmin, bmax As Double
        Dim pt As Point3d
        Dim lowline, lowline2 As Point2d
        Dim highline, highline2 As Point2d
        Dim nurbscone As Integer
        Dim Eccentricface As Integer

        ' LoopCount stays 0 unless a top face was found, so the single-height branch further down
        ' can only pass when there is a top face.
        Dim LoopCount As Integer = 0
        Dim maxLoopCount As Integer = 0

        Dim BotFound As Boolean = False
        Dim TopFound As Boolean = False

        Dim brp As Autodesk.AutoCAD.BoundaryRepresentation.Brep
        brp = New Brep(solt)
        Using brp
            For Each fc In brp.Faces
                Using fc
                    Try
                        boundblock = fc.BoundBlock
                        z = boundblock.GetMaximumPoint.Z
                        bmin = boundblock.GetMinimumPoint.Z
                        ' The face's bounding block has no height (within tolerance), so the face
                        ' is flat and horizontal.
                        If Abs(z - bmin) < (0.001 * Units) Then
                            ' And binds tighter than Or. A face is skipped if its area is below
                            ' tolerance, or if its bounding block is degenerate on all three axes
                            ' at once.
                            If fc.GetArea(0.001, 0.001) < (0.001 * Units) Or Abs(boundblock.GetMaximumPoint.X - boundblock.GetMinimumPoint.X) < (0.001 * Units) And Abs(boundblock.GetMaximumPoint.Y - boundblock.GetMinimumPoint.Y) < (0.001 * Units) And Abs(boundblock.GetMaximumPoint.Z - boundblock.GetMinimumPoint.Z) < (0.001 * Units) Then

                            Else
                                ' Only the first face at topZ counts as the top. A second face at
                                ' the same height falls through to the Else and is stored in
                                ' zcoll.
                                If TopFound = False And HasBoss = False And Abs(z - topZ) < (0.001 * Units) Then
                                    'check boss in the same z
                                    TopFound = True

                                    For Each lp In fc.Loops
                                        Using lp
                                            If lp.LoopType() = LoopType.LoopExterior Then
                                                LoopCount = GetNumberOfDepthsForLoop(lp)
                                                If LoopCount > maxLoopCount Then
                                                    maxLoopCount = LoopCount

                                                End If
                                            End If
                                        End Using
                                    Next 'loop

                                    ' Keeps the largest depth count over all exterior loops of the
                                    ' top face.
                                    LoopCount = maxLoopCount
                                ElseIf BotFound = False And HasBoss = False And Abs(z - botZ) < (0.001 * Units) Then
                                    BotFound = True
                                Else
                                    ' Faces lying at z = 0 (within 0.001) are never stored.
                                    If Abs(z - 0) >= 0.001 Then
                                        ' Example: z = 12.34567 rounds to 12.3457 and is keyed as
                                        ' "12.35". The last FormatNumber argument turns off digit
                                        ' grouping, so 1234.5 gives "1234.50".
                                        If Not zcoll.Contains(FormatNumber(Math.Round(z, 4), 2, , , 0)) Then

                                            ' Collection.Add takes the item first and the key
                                            ' second, so the face index is stored under the height
                                            ' string.
                                            zcoll.Add(islot, FormatNumber(Math.Round(z, 4), 2, , , 0))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Catch exbr As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                    Finally
                        ' Exceptions from the Brep library are swallowed and the face is simply
                        ' skipped, but its bounding block is still released here.
                        If Not IsNothing(boundblock) Then
                            boundblock.Dispose()
                            boundblock = Nothing
                        End If
                    End Try
                End Using
                islot = islot + 1
            Next
        End Using
        Dim SurfaceCylinder As Integer = 0 'if  blecone cutout surface contains cylinder then only boundary loops less than 3 is accepted.
        Dim BmaxLoops As Integer = 0
        Dim BledConeShape As Boolean = False
        Dim cuton As Boolean = False
        Dim middle As Boolean = False
        ' A fresh Brep of the same solid, enumerated with islot reset, so each face index is
        ' counted the same way as in the first pass.
        brp = New Brep(solt)
        Using brp
            ' Shape recognition runs only for solids with four, five or six faces. Any other count
            ' goes straight to the height-based tests.
            If brp.Faces.Count = 4 Or brp.Faces.Count = 5 Or brp.Faces.Count = 6 Then
                nurbscone = 0
                Eccentricface = 0
                Dim EolpCount As Integer = 0

                islot = 0
                For Each fc In brp.Faces
                    Using fc
                        'Getting Bottom and top faces regardless of shape
                        Try
                            ' EolpCount counts single-loop faces whose first edge is a degree-2
                            ' curve that is an elliptical arc.
                            If fc.Loops.Count = 1 Then
                                lp = fc.Loops(0)
                                Using lp
                                    Dim Edg = lp.Edges(0)
                                    Using Edg
                                        Dim ncurve = Edg.GetCurveAsNurb
                                        Dim edgdeg As Integer
                                        Using ncurve
                                            edgdeg = ncurve.Degree
                                        End Using
                                        If edgdeg = 2 Then
                                            Dim curve = Edg.Curve
                                            Using curve
                                                Dim curve7 As ExternalCurve3d = curve
                                                Using curve7
                                                    If curve7.IsEllipticalArc Then
                                                        EolpCount = EolpCount + 1
                                                    End If
                                                End Using
                                            End Using
                                        End If
                                    End Using
                                End Using
                            End If


                            ' The block from the previous face is disposed before it is replaced.
                            If Not IsNothing(boundblock) Then boundblock.Dispose()
                            boundblock = fc.BoundBlock
                            z = boundblock.GetMaximumPoint.Z
                            bmin = boundblock.GetMinimumPoint.Z
                            Dim x = Abs(boundblock.GetMaximumPoint.X - boundblock.GetMinimumPoint.X)
                            Dim exs As ExternalBoundedSurface = fc.Surface.Clone
                            Using exs
                                'For Door BledCone
                                ''''Blecone surface could consist of loops of types interior elliptical, 1 interior and 1 exterior elliptical or two interior elliptical or 1 interior and 1 exterior circular
                                If exs.IsCone And fc.Loops.Count = 2 Then
                                    ' A conical face with two classified loops adds to nurbscone
                                    ' and also stores its top height in zcoll. That height comes
                                    ' from a face that is not flat.
                                    If fc.Loops(0).LoopType() <> LoopType.LoopUnclassified And fc.Loops(1).LoopType() <> LoopType.LoopUnclassified Then
                                        nurbscone = nurbscone + 1
                                        If zcoll.Contains(FormatNumber(Math.Round(z, 4), 2, , , 0)) Then
                                        Else
                                            zcoll.Add(islot, FormatNumber(Math.Round(z, 4), 2, , , 0), Nothing, Nothing)
                                        End If
                                    End If
                                ElseIf exs.IsCylinder Then
                                    ' BmaxLoops tracks the largest loop count seen on any
                                    ' cylindrical face.
                                    SurfaceCylinder = SurfaceCylinder + 1
                                    If fc.Loops.Count > BmaxLoops Then
                                        BmaxLoops = fc.Loops.Count
                                    End If
                                End If
                            End Using
                            Dim ncsurface = fc.GetSurfaceAsNurb()

                            Using ncsurface
                                ' Eccentricface counts faces whose NURBS surface has degree 1 in
                                ' one direction and degree 2 in the other.
                                If (ncsurface.DegreeInU = 1 And ncsurface.DegreeInV = 2) Or (ncsurface.DegreeInU = 2 And ncsurface.DegreeInV = 1) Then
                                    Eccentricface = Eccentricface + 1
                                End If
                            End Using


                        Catch exbr As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        End Try
                    End Using
                    islot = islot + 1
                Next

                ' A five-face solid with one or two such faces, two cylinders, no elliptical edges
                ' and no three-loop cylinder is a bled cone. If it fails the inner test, none of
                ' the later branches run.
                If brp.Faces.Count = 5 And Eccentricface < 3 And Eccentricface > 0 Then 'Recogonize partial cone
                    If (EolpCount = 0 And SurfaceCylinder = 2 And Not (BmaxLoops = 3)) Then 'TwoConeThree cylinder with No elliptical arc edge
                        BledConeShape = True
                    End If
                ElseIf brp.Faces.Count = 6 And Eccentricface = 3 And nurbscone = 1 And EolpCount = 0 And SurfaceCylinder = 2 And BmaxLoops = 2 Then 'Recogonize fwsectevel2ccd cabinet falsely detected as solid feature not in solid feature
                    BledConeShape = True
                    cuton = False
                    middle = False
                ElseIf Not (nurbscone < 2 And nurbscone > 0) Then 'Normal Cone and Cylinder
                Else 'Tee Shape:One Head
                    cuton = True
                End If

                ''20100402 start
            End If
            ' Six-face solids also go through the block above, which leaves middle False for a
            ' bled cone.
            If brp.Faces.Count = 6 And zcoll.Count = 1 And TopFound = True And BotFound = False And BledConeShape = False Then
                ''20100402 end
                ' boss something wrong sometime
                middle = True
            End If
            '3.1.1.17 check solid: Beltshaft can go thru the three
        End Using '''20100202
        ' cuton and middle are set only on paths where BledConeShape stays False. So a bled cone
        ' always returns True, and a tee or middle shape always returns False.
        If BledConeShape = True And cuton = False And middle = False Then
            ''20100202

            Return True
        ElseIf BledConeShape = True Or cuton = True Or middle = True Then
            Return False
        End If

        ' With more than two stored heights, all of this is skipped and the method returns True.
        If zcoll.Count <= 2 Then

            Dim ne As Integer 'number of loops
            Dim ne2 As Integer 'number of loops
            Dim face2 As Autodesk.AutoCAD.BoundaryRepresentation.Face
            If zcoll.Count = 2 Then
                brp = New Brep(solt)
                Using brp
                    Try
                        ' zcoll(1) and zcoll(2) are the face indices of the first two distinct
                        ' heights, in the order they were stored.
                        fc = brp.Faces(CInt(zcoll(1)))
                        Using fc
                            ne = fc.Loops.Count
                            Dim nv As Integer = fc.Loops(0).Edges.Count
                            boundblock = fc.BoundBlock
                            pt = boundblock.GetMinimumPoint
                            bmin = pt.Z
                            lowline = New Point2d(pt.X, pt.Y)
                            pt = boundblock.GetMaximumPoint
                            highline = New Point2d(pt.X, pt.Y)
                        End Using
                        face2 = brp.Faces(CInt(zcoll(2)))
                        Using face2
                            ne2 = face2.Loops.Count
                            Dim nv2 As Integer = face2.Loops(0).Edges.Count
                            boundblock2 = face2.BoundBlock
                            pt = boundblock2.GetMinimumPoint
                            ' bmax actually holds the lowest Z of the second face, not its
                            ' highest.
                            bmax = pt.Z
                            lowline2 = New Point2d(pt.X, pt.Y)
                            pt = boundblock2.GetMaximumPoint
                            highline2 = New Point2d(pt.X, pt.Y)
                        End Using

                    Catch exbr As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        Return False
                    End Try
                    ' The two faces share an XY footprint when both their min corners and their
                    ' max corners lie within 0.1 * Units. The signature with three mixed-degree
                    ' faces and two cones is let through whatever the footprints are.
                    If (lowline.GetDistanceTo(lowline2) < (0.1 * Units) And highline.GetDistanceTo(highline2) < (0.1 * Units)) Or (Eccentricface = 3 And nurbscone = 2) Then
                        Dim EntityBound As Extents3d = solt.GeometricExtents()
                        ' Both faces sit above the solid's geometric bottom, so the result is
                        ' True.
                        If Abs(bmin - EntityBound.MinPoint.Z) > (0.001 * Units) And Abs(bmax - EntityBound.MinPoint.Z) > (0.001 * Units) Then
                            Return True
                        ElseIf (Eccentricface = 3 And nurbscone = 2) Then
                            'fwsectevel2ccd cabinet
                            Return True
                        ElseIf Rounded Then
                            ' For rounded shapes, the first interior loop of each face is compared
                            ' instead.
                            fc = brp.Faces(CInt(zcoll(1)))
                            Using fc
                                For Each lp In fc.Loops
                                    If lp.LoopType() = Autodesk.AutoCAD.BoundaryRepresentation.LoopType.LoopInterior Then
                                        lp2 = lp
                                        Exit For
                                    End If
                                Next
                            End Using
                            face2 = brp.Faces(CInt(zcoll(2)))
                            Using face2
                                For Each lp In face2.Loops
                                    If lp.LoopType() = Autodesk.AutoCAD.BoundaryRepresentation.LoopType.LoopInterior Then
                                        lp3 = lp
                                        Exit For
                                    End If
                                Next
                            End Using
                            ' If either face has no interior loop, the result is False.
                            If Not IsNothing(lp2) And Not IsNothing(lp3) Then
                                boundblock = lp2.BoundBlock
                                boundblock2 = lp3.BoundBlock
                                lp2.Dispose()
                                lp3.Dispose()
                                pt = boundblock.GetMinimumPoint
                                lowline = New Point2d(pt.X, pt.Y)
                                pt = boundblock.GetMaximumPoint
                                highline = New Point2d(pt.X, pt.Y)
                                pt = boundblock2.GetMinimumPoint
                                lowline2 = New Point2d(pt.X, pt.Y)
                                pt = boundblock2.GetMaximumPoint
                                highline2 = New Point2d(pt.X, pt.Y)
                                ' Interior loops with matching XY bounds give False. Loops that
                                ' differ give True.
                                If lowline.GetDistanceTo(lowline2) < (0.1 * Units) And highline.GetDistanceTo(highline2) < (0.1 * Units) Then
                                    Return False
                                Else

                                    Return True

                                End If
                            Else
                                Return False
                            End If
                        Else ' can not add layer here(3.1.1.17 check solid):
                            Return False
                        End If
                    ElseIf (ne = 1 And ne2 = 1) And Not Rounded Then
                        ' This branch is used only when both faces have exactly one loop and the
                        ' shape is not rounded. It checks against solextents rather than the
                        ' solid's geometric extents. If neither branch applies, execution falls
                        ' out to the final True.
                        If Abs(solextents.MinPoint.Z - bmin) > (0.001 * Units) And Abs(solextents.MinPoint.Z - bmax) > (0.001 * Units) Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                End Using
            ElseIf zcoll.Count = 1 And LoopCount = 1 Then
                ''coverity CID 11548
                brp = New Brep(solt)
                Using brp
                    ' This is the single-height case, and it requires a top face whose largest
                    ' depth count is 1.
                    fc = brp.Faces(CInt(zcoll(1)))
                    Using fc
                    boundblock = fc.BoundBlock
                    pt = boundblock.GetMinimumPoint
                    bmin = pt.Z
                    ' The difference is one-sided with an absolute 0.001, so a face at or below
                    ' the solid's bottom gives False. A higher face falls through to True.
                    If bmin - solt.GeometricExtents.MinPoint.Z < 0.001 Then
                        'Cylinder cutout below
                        Return False
                    End If
                    End Using

                End Using
            ElseIf Not (zcoll.Count = 0 And IsBeveledCutOut(solt, topZ, botZ)) Then
                ' VB's And does not short-circuit, so IsBeveledCutOut is called even when zcoll is
                ' not empty. Only an empty zcoll together with a beveled cutout gets past this
                ' point.
                Return False
            End If
        End If
        ' Releases whichever blocks the last branch taken left assigned.
        If Not IsNothing(boundblock) Then
            boundblock.Dispose()
        End If
        If Not IsNothing(boundblock2) Then
            boundblock2.Dispose()
        End If
        ' Reached with more than two heights, a single raised face, an empty zcoll with a beveled
        ' cutout, or a two-height case that matched neither footprint branch.
        Return True
    End Function 'IsFeatureInFeature
#End Region 'Private Functions
#End Region 'Functions used by all designated features 

#End Region 'Features

End Class
