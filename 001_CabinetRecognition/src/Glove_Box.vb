' Recognises a glove-box panel cutout in a solid and, when one matches, adds a planar profile of
' it to the drawing. IsGloveBox reads the solid's boundary representation twice. The first pass
' gathers the distinct horizontal face levels, sorted from highest to lowest. The second pass
' reopens the highest face by its saved index and measures its outer loop against one fixed length
' and three heights, each paired with an entry of a name table. A match rebuilds the loop on a
' top-Z plane, moves its start point, applies the context matrix and hands the result to the
' AutoCAD context.
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

<AlgorithmCode("HMI")>
Public Class Glove_Box
    Implements IFeatureAlgorithm

    Private ReadOnly _acad As AutoCADContext
    ''' <summary>
    ''' Drawing unit scale copied from the context once; every dimension and tolerance in IsGloveBox
    ''' is a base figure multiplied by this value.
    ''' </summary>
    Private ReadOnly Units As Double

    Public Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub

    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "Glove Box"
        End Get
    End Property

    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        ' Solc and Completed go to ByRef parameters, so VB copies the final Completed value back
        ' into the context when the call returns; it becomes True only when a profile was added.
        IsGloveBox(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt,
                   ctx.SolExtents, ctx.Mat, ctx.Completed)
    End Sub

    Public Function CanExecute(ctx As FeatureContext) As Boolean _
        Implements IFeatureAlgorithm.CanExecute

        ' Runs only when no earlier algorithm finished the solid, no cut-plane layer is named, and
        ' the given top and bottom Z agree with the solid's max and min Z within 0.001 units.
        Return Not ctx.Completed AndAlso ctx.CutPlaneLayerName = "" AndAlso
               Math.Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units AndAlso
               Math.Abs(ctx.BotZ - ctx.MinPt.Z) < 0.001 * Units
    End Function

    Private Sub IsGloveBox(ByRef solt As Solid3d, ByVal topZ As Double, ByVal botZ As Double, ByVal maxPt As Point3d, ByVal minPt As Point3d,
                           ByVal solextents As Extents3d, ByVal mat As Matrix3d, ByRef completed As Boolean)
        ' Base panel figures scaled by Units: the notch depth, the allowed thickness range, and
        ' the loop's short side.
        Dim LipThickness As Double = 0.4 * Units
        Dim PanelThicknessLow As Double = 0.7 * Units
        Dim PanelThicknessHigh As Double = 0.8 * Units
        Dim PanelLength As Double = 2.802 * Units
        ' Heights pair by index with picNumber, so a loop matching PanelHeight(k) picks
        ' picNumber(k).
        Dim PanelHeight(2) As Double
        PanelHeight(0) = 5.8019 * Units
        PanelHeight(1) = 6.5519 * Units
        PanelHeight(2) = 7.3019 * Units
        Dim picNumber(2) As String
        picNumber(0) = "ZR12FHV"
        picNumber(1) = "ZR1275D"
        picNumber(2) = "ZR125JJ"
        Dim PictureNumber As String = ""
        Dim cutoutProfile As Polyline
        Dim cutoutEntity As Entity = Nothing
        Dim plnPlane As Plane = Nothing
        Dim ptCenter As Point3d
        Dim vDirection As Vector3d
        Dim clsCurves As Collection

        Dim midPoint As Point3d

        Dim eb As Brep
        Dim fc As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim lp As BoundaryLoop
        Dim repeat As Boolean
        Dim ed As Edge

        Dim FaceCount As Integer = 0
        Dim j As Integer

        Dim cl(4) As Point3d
        Dim bb As BoundBlock3d = Nothing
        Dim clsfaces1 As New Collection
        Dim topFaceZ As Double
        Dim currentZ As Double
        Dim topFaceInfo As FaceInfo
        Dim listedFaceInfo As FaceInfo
        Dim currentfaceZ As Double
        Dim thicknessTolerance As Double = 0.001 * Units
        completed = False
        ' multiplyFactor becomes 10^-(Decs-1). With Decs = 4 the loop multiplies by 0.1 three
        ' times, giving 0.001; with Decs of 1 or less the loop does not run and it stays 1. It is
        ' the flatness and sliver tolerance for faces.
        Dim multiplyFactor As Double = 1#
        For j = 1 To Settings.Decs - 1
            multiplyFactor *= 0.1
        Next
        ' Total depth of the solid along Z, checked against the thickness range and used to derive
        ' the notch depth.
        Dim solidThickness As Double = Math.Abs(topZ - botZ)
        eb = New Brep(CType(solt, Autodesk.AutoCAD.DatabaseServices.Entity))
        Using eb
            ' Only a brep with exactly 30 faces is examined; any other count leaves clsfaces1
            ' empty, so the three-level check below fails and nothing is added.
            If eb.Faces.Count = 30 Then
                repeat = False
                FaceCount = 0
                For Each fc In eb.Faces
                    Using fc
                        Try
                            bb = CType(fc, Autodesk.AutoCAD.BoundaryRepresentation.BrepEntity).BoundBlock
                            ' A face counts only if its bounding box has almost no Z extent, that
                            ' is, it is horizontal.
                            If Math.Abs(bb.GetMaximumPoint.Z - bb.GetMinimumPoint.Z) < multiplyFactor Then
                                ' Faces whose area is under the tolerance, or whose box is tiny in
                                ' X, Y and Z at once, are ignored as slivers.
                                If Not (fc.GetArea(0.001, 0.001) < multiplyFactor Or
                                    (Math.Abs(bb.GetMaximumPoint.X - bb.GetMinimumPoint.X) < multiplyFactor _
                                    And Math.Abs(bb.GetMaximumPoint.Y - bb.GetMinimumPoint.Y) < multiplyFactor _
                                    And Math.Abs(bb.GetMaximumPoint.Z - bb.GetMinimumPoint.Z) < multiplyFactor)) Then
                                    Dim use As Boolean = True
                                    Dim higher As Boolean = False
                                    Dim FaceInfo As New FaceInfo
                                    ' FaceInx records the face's position in the enumeration, so
                                    ' the same face can be fetched by index from a fresh Brep
                                    ' later.
                                    FaceInfo.FaceInx = FaceCount
                                    ' The box top gives the face's level; for a flat face max and
                                    ' min Z are nearly equal.
                                    currentZ = bb.GetMaximumPoint.Z
                                    FaceInfo.FaceZ = currentZ
                                    FaceInfo.Area = fc.GetArea(0.001, 0.001)
                                    ' Only the first exterior loop sets MinPt and MaxPt; a face
                                    ' without one keeps default points.
                                    For Each lp In fc.Loops
                                        If lp.LoopType = LoopType.LoopExterior Then
                                            GetMinMaxOfLoop(lp, cl(0), cl(2))
                                            FaceInfo.MinPt = cl(0)
                                            FaceInfo.MaxPt = cl(2)
                                            Exit For
                                        End If
                                    Next
                                    FaceInfo.BndBox = CType(bb.Clone, BoundBlock3d)
                                    ' clsfaces1 is a 1-based VB Collection kept sorted by FaceZ
                                    ' from highest to lowest, holding at most one face per Z
                                    ' level.
                                    If clsfaces1.Count = 0 Then
                                        clsfaces1.Add(FaceInfo)
                                    Else
                                        For j = 1 To clsfaces1.Count
                                            listedFaceInfo = clsfaces1(j)
                                            currentfaceZ = listedFaceInfo.FaceZ
                                            ' Faces within 0.01 units in Z count as one level, and
                                            ' only the larger one is kept. For example, a face of
                                            ' area 3 at Z 0.352 replaces a listed face of area 2
                                            ' at Z 0.35.
                                            If Math.Abs(currentZ - currentfaceZ) < 0.01 * Units Then
                                                If FaceInfo.Area > listedFaceInfo.Area Then
                                                    ' Inserting before j and then removing the old
                                                    ' entry, now at j + 1, puts the larger face in the
                                                    ' same slot, so the descending order is kept.
                                                    clsfaces1.Add(FaceInfo, Before:=j)
                                                    clsfaces1.Remove(j + 1)
                                                End If
                                                ' Whether or not it replaced the entry, a face at an
                                                ' existing level is never added as a new level.
                                                use = False
                                                Exit For
                                            End If
                                        Next
                                        If use Then
                                            For j = 1 To clsfaces1.Count
                                                listedFaceInfo = clsfaces1(j)
                                                currentfaceZ = listedFaceInfo.FaceZ
                                                ' If higher than the i_th entry then add before it in the list 
                                                ' or add it to the bottom of the list
                                                If currentZ > currentfaceZ Then
                                                    clsfaces1.Add(FaceInfo, Before:=j)
                                                    higher = True
                                                    Exit For
                                                End If
                                            Next
                                            ' A face lower than every listed level goes to the
                                            ' end, which keeps the descending order.
                                            If higher = False Then
                                                clsfaces1.Add(FaceInfo)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        End Try
                    End Using
                    If repeat Then Exit For
                    ' FaceCount grows for every face, skipped or not, so it equals the face's
                    ' index in eb.Faces.
                    FaceCount += 1
                Next
            End If
        End Using
        ' A glove box needs exactly three horizontal levels and a depth between 0.7 and 0.8 units,
        ' with each bound widened by thicknessTolerance. For example, a depth of 0.6995 still
        ' passes because 0.7 <= 0.6995 + 0.001.
        If clsfaces1.Count = 3 AndAlso (PanelThicknessLow <= solidThickness + thicknessTolerance And PanelThicknessHigh >= solidThickness - thicknessTolerance) Then
            ' Position 2 of the sorted list is the middle level, the floor of the notch.
            topFaceInfo = clsfaces1(2)
            topFaceZ = topFaceInfo.FaceZ
            ' With Units 1, a depth of 0.75 and the middle level at Z 0.35 give 0.75 - 0.35 - 0.4
            ' = 0, which is a match. The absolute value of the Z is used, so the level's sign does
            ' not matter.
            If Math.Abs(solidThickness - Math.Abs(topFaceZ) - LipThickness) < 0.001 * Units Then ' "Depth of notch is matching glove boxes LipThickness
                ' A second Brep is built from the same solid, and the saved FaceInx indexes its
                ' faces; this relies on both enumerating faces in the same order.
                eb = New Brep(CType(solt, Autodesk.AutoCAD.DatabaseServices.Entity))
                Using eb
                    ' Position 1 is the highest level; only its single outer loop is measured.
                    topFaceInfo = clsfaces1(1)
                    fc = eb.Faces(topFaceInfo.FaceInx)
                    Using fc
                        Try
                            If fc.Loops.Count = 1 Then
                                lp = fc.Loops(0)

                                If lp.LoopType = LoopType.LoopExterior Then
                                    ' minPt and maxPt are ByVal, so reusing them for the loop box
                                    ' does not touch the caller's values.
                                    minPt = lp.BoundBlock.GetMinimumPoint
                                    maxPt = lp.BoundBlock.GetMaximumPoint
                                    Dim loopDimX As Double = Math.Abs((maxPt.X - minPt.X))
                                    Dim loopDimY As Double = Math.Abs((maxPt.Y - minPt.Y))
                                    Dim index As Integer
                                    ' The panel may lie either way round: X is tried against
                                    ' PanelLength with Y against the heights, and then the
                                    ' reverse. A loop of 2.802 by 6.5519 units selects index 1.
                                    If Math.Abs(loopDimX - PanelLength) < 0.001 * Units Then
                                        For index = 0 To PanelHeight.Count - 1
                                            If Math.Abs(loopDimY - PanelHeight(index)) < 0.001 * Units Then
                                                PictureNumber = picNumber(index)
                                                Exit For
                                            End If
                                        Next
                                    ElseIf Math.Abs(loopDimY - PanelLength) < 0.001 * Units Then
                                        For index = 0 To PanelHeight.Count - 1
                                            If Math.Abs(loopDimX - PanelHeight(index)) < 0.001 * Units Then
                                                PictureNumber = picNumber(index)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    ' An empty PictureNumber means no size matched, and the solid
                                    ' is left without a profile.
                                    If Not PictureNumber = "" Then
                                        ' The plane passes through the top Z with a +Z normal;
                                        ' ptCenter's X and Y are still their default zero here.
                                        ptCenter = New Point3d(ptCenter.X, ptCenter.Y, topZ)
                                        vDirection = New Vector3d(0, 0, 1)
                                        plnPlane = New Plane(ptCenter, vDirection)
                                        clsCurves = New Collection
                                        Try
                                            ' Clones of each non-degenerate edge curve are
                                            ' collected. If the brep throws while walking the
                                            ' edges, the plane and any clones made so far are
                                            ' disposed, and the method returns with completed
                                            ' still False.
                                            For Each ed In lp.Edges
                                                Using ed
                                                    Using as1 As Curve3d = ed.Curve
                                                        If Not IsNothing(as1) Then
                                                            If Not as1.IsDegenerate(as1) Then
                                                                clsCurves.Add(as1.Clone)
                                                            End If
                                                        End If
                                                    End Using
                                                End Using
                                            Next
                                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                                            plnPlane.Dispose()
                                            For Each c As Curve3d In clsCurves
                                                c.Dispose()
                                            Next
                                            Return
                                        End Try
                                        cutoutEntity = ConvertLoopToEntity(clsCurves, plnPlane, False)
                                        ' The plane and curve clones are disposed as soon as the
                                        ' entity has been built from them.
                                        plnPlane.Dispose()
                                        For Each c As Curve3d In clsCurves
                                            c.Dispose()
                                        Next

                                        ' CType throws an InvalidCastException unless
                                        ' ConvertLoopToEntity returned a Polyline.
                                        cutoutProfile = CType(cutoutEntity, Polyline)
                                        'midpoint of the longest segment   StartPoint of the Polyline
                                        midPoint = GetMidPointofLongestSegment(cutoutProfile)
                                        NewStartPoint(cutoutProfile, midPoint)
                                        ' Need to have Face Matrix in order to rotate the cuttout plane profile
                                        cutoutEntity.TransformBy(mat)

                                        ' The name passed is the prefix joined to the matched
                                        ' picNumber entry, for example picNumber(2) when the third
                                        ' height matched.
                                        _acad.AddEntity(cutoutEntity, "HMIGloveBox_" & PictureNumber, False)
                                        ' This is the only place where this algorithm sets
                                        ' completed to True.
                                        completed = True
                                    End If
                                End If
                            End If
                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                        End Try
                    End Using
                End Using
            End If
        End If
    End Sub
End Class
