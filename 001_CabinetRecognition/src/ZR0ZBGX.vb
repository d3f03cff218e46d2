' Checks a solid against one fixed profile. On a match it adds the outer loop of the top-level
' face as a polyline on layer HMIZR0ZBGX. CanExecute gates on the context, and Execute passes the
' context fields to CreateZR0ZBGXFeature, which reports back through its ByRef completed flag. The
' check runs in stages: the outline size in either orientation, exactly 54 B-rep faces, exactly
' four distinct horizontal levels, the overall thickness, and the depths of the two middle levels.
' Only when every stage passes is a second B-rep opened, so the chosen face can be reopened by
' index and traced.
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

''' <summary>
''' Algorithm per il riconoscimento della feature Zip drain profile
''' </summary>
<AlgorithmCode("HMI")>
Public Class ZR0ZBGX
    Implements IFeatureAlgorithm

    Private ReadOnly _acad As AutoCADContext
    Private ReadOnly Units As Double
    Public Sub New(acad As AutoCADContext)
        _acad = acad
        Units = acad.Units
    End Sub
    Public ReadOnly Property Name As String Implements IFeatureAlgorithm.Name
        Get
            Return "ZR0ZBGX"
        End Get
    End Property

    ''' <summary>
    ''' Completed is passed ByRef and the method first resets it to False, so a run without a match
    ''' leaves the context not completed.
    ''' </summary>
    Public Sub Execute(ctx As FeatureContext) Implements IFeatureAlgorithm.Execute
        CreateZR0ZBGXFeature(ctx.Solc, ctx.TopZ, ctx.BotZ, ctx.MaxPt, ctx.MinPt, ctx.SolExtents, ctx.Mat, ctx.Completed)
    End Sub

    Public Function CanExecute(ctx As FeatureContext) As Boolean Implements IFeatureAlgorithm.CanExecute
        ' Unlike StandardRafix, both ends must match: TopZ against MaxPt.Z and BotZ against
        ' MinPt.Z, each within 0.001 * Units, so the solid spans the full depth.
        Return Not ctx.Completed AndAlso ctx.CutPlaneLayerName = "" AndAlso
           Math.Abs(ctx.TopZ - ctx.MaxPt.Z) < 0.001 * Units AndAlso
           Math.Abs(ctx.BotZ - ctx.MinPt.Z) < 0.001 * Units
    End Function

    Private Sub CreateZR0ZBGXFeature(ByRef solt As Solid3d, topZ As Double, botZ As Double, maxPt As Point3d,
                             minPt As Point3d, solextents As Extents3d, mat As Matrix3d,
                             ByRef completed As Boolean)
        ' Reference sizes scaled by Units: the two inner level depths, the total thickness, and
        ' the outline width and length. With Units = 1 the outline must be 8.084 by 17.33.
        Dim facesZ = New Double() {0.1831 * Units, 0.4831 * Units}
        Dim thickness As Double = 1.1831 * Units
        Dim dimXstd As Double = 8.084 * Units
        Dim dimYstd As Double = 17.33 * Units
        Dim pl As Polyline
        Dim nw As Entity = Nothing
        Dim loopPlane As Plane = Nothing
        Dim startPt As Point3d = New Point3d
        Dim normal As Vector3d
        Dim loopColl As Collection
        Dim modified As Boolean
        Dim outLayerName As String = ""
        Dim solbrep As Brep
        Dim solface As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim solloop As BoundaryLoop
        Dim soledge As Edge
        Dim FaceZNew As Double
        Dim solbb As BoundBlock3d = Nothing
        Dim facesinfo As New Collection
        Dim temporaly As New Collection
        Dim faceinx As Integer = 0
        Dim FaceZ As Double
        Dim faceIt As FaceInfo
        Dim finalface As FaceInfo
        Dim newFace As Boolean
        Dim found As Boolean
        Dim solexts As Extents3d
        Dim perimeterok As Boolean = False
        Dim minPt1 As Point3d
        Dim maxPt1 As Point3d
        Dim compare = 0.001 * Units

        completed = False
        Dim decc As Double = 1.0
        ' decc equals 10^-(Decs-1); for example, Decs = 3 gives 0.01.
        For i = 1 To Settings.Decs - 1
            decc = decc * 0.1
        Next
        solexts = solt.GeometricExtents
        Dim Widtho As Double = Math.Abs(solexts.MaxPoint.X - solexts.MinPoint.X)
        Dim Heighto As Double = Math.Abs(solexts.MaxPoint.Y - solexts.MinPoint.Y)
        Dim ThickO As Double = Math.Abs(topZ - botZ)
        ' The outline is accepted in either orientation: Y near 17.33 with X near 8.084, or X near
        ' 17.33 with Y near 8.084, each within decc.
        If Math.Abs(Heighto - dimYstd) < decc Then
            If Math.Abs(Widtho - dimXstd) < decc Then perimeterok = True
        ElseIf Math.Abs(Widtho - dimYstd) < decc Then
            If Math.Abs(Heighto - dimXstd) < decc Then perimeterok = True
        End If
        If perimeterok = True Then
            solbrep = New Brep(solt)
            Using solbrep
                ' Any face count other than 54 leaves facesinfo empty, so the later check for four
                ' levels fails.
                If solbrep.Faces.Count = 54 Then
                    modified = False
                    faceinx = 0
                    For Each solface In solbrep.Faces
                        Using solface
                            ' A B-rep exception on one face is swallowed and skips only that face;
                            ' the scan goes on.
                            Try
                                solbb = solface.BoundBlock
                                ' Only faces with no Z extent, meaning horizontal faces, are
                                ' recorded.
                                If Math.Abs(solbb.GetMaximumPoint.Z - solbb.GetMinimumPoint.Z) < decc Then
                                    ' And binds tighter than Or: a face is dropped if its area is
                                    ' below decc, or if its box is smaller than decc in all three
                                    ' directions; the empty Then branch does the dropping.
                                    If solface.GetArea < decc Or Math.Abs(solbb.GetMaximumPoint.X - solbb.GetMinimumPoint.X) < decc And
                                       Math.Abs(solbb.GetMaximumPoint.Y - solbb.GetMinimumPoint.Y) < decc And
                                       Math.Abs(solbb.GetMaximumPoint.Z - solbb.GetMinimumPoint.Z) < decc Then
                                    Else
                                        newFace = True
                                        found = False
                                        ' The face's level is the maximum Z of its bound block.
                                        FaceZ = solbb.GetMaximumPoint.Z
                                        faceIt = New FaceInfo
                                        faceIt.FaceInx = faceinx
                                        faceIt.FaceZ = FaceZ
                                        faceIt.Area = solface.GetArea
                                        ' Only the first exterior loop supplies MinPt and MaxPt.
                                        For Each solloop In solface.Loops
                                            If solloop.LoopType = LoopType.LoopExterior Then
                                                GetMinMaxOfLoop(solloop, minPt1, maxPt1)
                                                faceIt.MinPt = minPt1
                                                faceIt.MaxPt = maxPt1
                                                Exit For
                                            End If
                                        Next
                                        ' The stored box is a clone, so it is a separate object
                                        ' from the face's own bound block.
                                        faceIt.BndBox = CType(solbb.Clone, BoundBlock3d)
                                        ' facesinfo keeps one entry per height, highest first;
                                        ' entries are 1-based, as with any VB Collection.
                                        If facesinfo.Count = 0 Then
                                            facesinfo.Add(faceIt)
                                        Else
                                            Dim tot As Integer = facesinfo.Count
                                            For i = 1 To tot
                                                finalface = CType(facesinfo.Item(i), FaceInfo)
                                                FaceZNew = finalface.FaceZ
                                                ' Faces within 0.01 * Units of each other count as
                                                ' one level, and the larger area wins. It keeps the
                                                ' same position: Remove(i), then insert before i, or
                                                ' append if i was the last item.
                                                If Math.Abs(FaceZ - FaceZNew) < 0.01 * Units Then 'stessa altezza ma area minore
                                                    If faceIt.Area > finalface.Area Then
                                                        facesinfo.Remove(i)
                                                        If i > facesinfo.Count Then
                                                            facesinfo.Add(faceIt)
                                                        Else
                                                            facesinfo.Add(faceIt, , i)
                                                        End If
                                                    End If
                                                    newFace = False
                                                    Exit For
                                                End If
                                            Next
                                            ' A new level goes before the first entry with a lower
                                            ' Z, or at the end, keeping the order descending. For
                                            ' example, with levels 0 and -0.4831 stored, a new
                                            ' level of -0.1831 becomes item 2.
                                            If newFace Then 'Cerco posizione minore alla quota corrente
                                                tot = facesinfo.Count
                                                For i = 1 To tot
                                                    finalface = CType(facesinfo.Item(i), FaceInfo)
                                                    FaceZNew = finalface.FaceZ
                                                    If FaceZ > FaceZNew Then
                                                        facesinfo.Add(faceIt, , i)
                                                        found = True
                                                        Exit For
                                                    End If
                                                Next
                                                If found = False Then
                                                    facesinfo.Add(faceIt)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Catch solex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                            End Try
                        End Using
                        If modified Then Exit For
                        ' The counter advances for every face, including skipped and failed ones,
                        ' so FaceInx matches the enumeration position used later by
                        ' ElementAtOrDefault.
                        faceinx = faceinx + 1
                    Next
                End If
            End Using
            If facesinfo.Count = 4 Then
                ' The solid's own thickness, topZ minus botZ, must be within 0.01 * Units of
                ' 1.1831 * Units.
                If Math.Abs(thickness - ThickO) < 0.01 * Units Then
                    faceIt = CType(facesinfo.Item(2), FaceInfo)
                    finalface = CType(facesinfo.Item(3), FaceInfo)
                    ' Items 2 and 3 are the second and third highest levels, compared by absolute
                    ' value. With the top at Z = 0 and Units = 1, levels -0.1831 and -0.4831 pass,
                    ' with the bottom at -1.1831.
                    If Math.Abs(Math.Abs(faceIt.FaceZ) - facesZ(0)) < 0.001 * Units And Math.Abs(Math.Abs(finalface.FaceZ) - facesZ(1)) < 0.001 * Units Then
                        ' The first B-rep was disposed by its Using block, so a new one is opened
                        ' to reach the chosen face by its stored index.
                        solbrep = New Brep(solt)
                        Using solbrep
                            ' Item 1 is the largest face at the highest level; its outer loop
                            ' becomes the outline.
                            faceIt = CType(facesinfo.Item(1), FaceInfo)
                            solface = solbrep.Faces.ElementAtOrDefault(faceIt.FaceInx)
                            Using solface
                                Try
                                    If solface.Loops.Count = 1 Then
                                        solloop = solface.Loops.ElementAtOrDefault(0)
                                        If solloop.LoopType = LoopType.LoopExterior Then
                                            ' minPt and maxPt are ByVal parameters reused as
                                            ' locals, so the caller's values stay unchanged.
                                            minPt = solloop.BoundBlock.GetMinimumPoint
                                            maxPt = solloop.BoundBlock.GetMaximumPoint
                                            Widtho = Math.Abs(maxPt.X - minPt.X)
                                            Heighto = Math.Abs(maxPt.Y - minPt.Y)
                                            ' startPt is still the default origin, so the plane
                                            ' passes through (0, 0, topZ) with a +Z normal.
                                            startPt = New Point3d(startPt.X, startPt.Y, topZ)
                                            normal = New Vector3d(0, 0, 1.0)
                                            loopPlane = New Autodesk.AutoCAD.Geometry.Plane(startPt, normal)
                                            loopColl = New Collection
                                            Try
                                                For Each soledge In solloop.Edges
                                                    Using soledge
                                                        Using edgecurve As Curve3d = soledge.Curve
                                                            If Not IsNothing(edgecurve) Then
                                                                ' Degenerate curves are skipped; each kept curve is
                                                                ' cloned before the Using blocks dispose the edge
                                                                ' and its curve.
                                                                If Not edgecurve.IsDegenerate(edgecurve) Then
                                                                    loopColl.Add(edgecurve.Clone)
                                                                End If
                                                            End If
                                                        End Using
                                                    End Using
                                                Next
                                            Catch solex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                                                ' An incomplete edge list gives no outline.
                                                loopPlane.Dispose()
                                                For Each cur As Curve3d In loopColl
                                                    cur.Dispose()
                                                Next
                                                Return
                                            End Try
                                            ' The entity is built from the cloned curves and the
                                            ' plane; both are disposed right after, since only the
                                            ' entity is used from here on.
                                            nw = ConvertLoopToEntity(loopColl, loopPlane, False)
                                            loopPlane.Dispose()
                                            For Each cur As Curve3d In loopColl
                                                cur.Dispose()
                                            Next
                                            pl = CType(nw, Polyline)
                                            ' The centre of the loop's bound box at Z = 0 is
                                            ' snapped to the nearest point on the polyline, and
                                            ' that point is passed with the polyline to
                                            ' NewStartPoint.
                                            Dim clospt As Point3d = New Point3d(minPt.X + (Widtho / 2.0), minPt.Y + (Heighto / 2.0), 0.0)
                                            clospt = pl.GetClosestPointTo(clospt, False)
                                            NewStartPoint(pl, clospt)
                                            outLayerName = "HMIZR0ZBGX"
                                            ' The entity is transformed by mat before it is added;
                                            ' completed is set only after AddEntity returns.
                                            nw.TransformBy(mat)
                                            '========================================= Add Entity ===============================================================
                                            _acad.AddEntity(nw, outLayerName, False)
                                            completed = True
                                            '========================================= Add Entity ===============================================================
                                        End If
                                    End If
                                Catch solex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                                End Try
                            End Using
                        End Using
                    End If
                End If
            End If
        End If
    End Sub
End Class
