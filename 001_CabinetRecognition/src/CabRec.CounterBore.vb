' Recognises a counterbored hole in a cut-out solid and writes it to the drawing as two extruded
' circles on named layers. IsCounterBore first walks the solid's B-rep faces, sorting flat faces
' by height and collecting cylindrical walls. It accepts only a five-face solid with three flat
' faces and two cylinders. It then turns the single-loop flat faces into circles and marks the
' larger one "CBore", the smaller "Hole". Each circle is placed on the top or bottom of the part,
' given a depth, layer and negative thickness, appended through the class's shared transaction,
' transformed by the caller's matrix and added to Features.
Imports System.Data.SqlTypes
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Permissions
Imports System.Security.Policy
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Exception = Autodesk.AutoCAD.BoundaryRepresentation.Exception

Imports acadApp = Autodesk.AutoCAD.ApplicationServices.Application
Imports System.Collections
Imports System.ServiceModel


Partial Public Class CabRec
#Region "Fields"

#End Region

#Region "Properties"


#End Region

#Region "Private Methods"


    ''' <summary>
    ''' Sets completed to True once at least one circle has been appended, and to False when the
    ''' face pattern doesn't match or appending throws; topZ and botZ are tested against the solid's
    ''' own faces, while solextents gives the part's top, bottom and full height.
    ''' </summary>
    Private Sub IsCounterBore(ByRef Features As Collection, ByRef solt As Autodesk.AutoCAD.DatabaseServices.Solid3d, ByVal topZ As Double, ByVal botZ As Double,
                              maxPt As Point3d, minPt As Point3d, solextents As Extents3d, length As Double, width As Double, mat As Matrix3d, ByRef completed As Boolean,
                              ByRef CamLock As Boolean, FeatInFeat As Boolean, FeatureInFeatureInfo As FeatureInfo, ByRef HasBoss As Boolean)
        Dim HoleType As String
        Dim CBoreDepth As Double
        Dim minPnt As Point3d
        Dim maxPnt As Point3d
        Dim x As Integer = 0
        Dim i As Integer
        Dim Edg As Autodesk.AutoCAD.BoundaryRepresentation.Edge
        Dim ent As Entity
        Dim CntHolesfound As Integer = 0
        Dim CircleCol As New Collection
        Dim ExtBoundedSurf As ExternalBoundedSurface
        Dim FaceFirstAddZCoord As Double = 0
        Dim CutPlaneCurCol As New Collection
        Dim CntPts As Integer
        Dim faceEnum As Autodesk.AutoCAD.BoundaryRepresentation.BrepFaceEnumerator
        Dim loopEnum As Autodesk.AutoCAD.BoundaryRepresentation.FaceLoopEnumerator
        Dim edgeEnum As Autodesk.AutoCAD.BoundaryRepresentation.LoopEdgeEnumerator
        Dim faceZEnum As IEnumerator
        Dim holeEnum As IEnumerator
        Dim SolidHeight As Double
        Dim minPntBoss As Point3d
        Dim maxPntBoss As Point3d
        Dim HoleDepth As Double
        Dim CutplaneInteropPt As Point3d
        Dim dia As Double
        Dim layername As String = ""
        Dim LayerIds As New List(Of ObjectId)
        Dim HasBossAtZ As Boolean
        Dim MinBossZ As Double
        Dim CircCutOutPlane As Autodesk.AutoCAD.DatabaseServices.Circle
        Dim minPntBossTmp As Point3d
        Dim maxPntBoss1 As Point3d
        Dim CurveEntities As Collection
        Dim NewEntToTransform As Entity
        Dim boss1_maxZ As Double
        Dim boss1_minZ As Double
        Dim TouchesBottom As Boolean = False
        Dim TouchesTop As Boolean = False
        Dim topZCoord As Double
        Dim BotZCoord As Double
        Dim MnMxPntOfLoopFace As Point3d
        Dim MnMxPntOfLoopBoss As Point3d
        Dim DegenInfo As Entity3d
        Dim DegenTol As Double
        Dim StraightLineCutOutPlane As Boolean
        Dim entInfo As EntityInfo
        Dim maxz As Double
        Dim minz As Double
        Dim layTbl As LayerTable
        Dim LayTblRec As LayerTableRecord
        Dim tmpFeature As Feature
        Dim Face As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim BndBoxZ As BoundBlock3d
        Dim Z As Double
        Dim Idx As Integer = 0
        Dim FaceInx As Integer
        Dim CurFaceZ As FaceInxZ
        Dim CurFaceZ1 As FaceInxZ
        Dim SortMin As Double
        Dim SortMax As Double
        Dim SortOrd As Double
        Dim AddedFaceZ As Boolean
        Dim BndPln As Plane
        Dim AreaOfFace As Double = 1.0
        Dim CutPlane As Entity
        Dim Tmr As Double
        Dim FaceWidth As Double
        Dim FaceLength As Double
        Dim brep As Autodesk.AutoCAD.BoundaryRepresentation.Brep
        Dim faceBndBox As BoundBlock3d = Nothing
        Dim FaceCount As Integer = 0


        ' AreaOfFace becomes the shared tolerance 10^-(Decs-1); for example Decs = 3 multiplies by
        ' 0.1 twice, giving 0.01, and Decs = 1 leaves it at 1.0.
        For x = 1 To Settings.Decs - 1
            AreaOfFace = AreaOfFace * 0.1
        Next
        ' The measurement setting is stored for the rest of the code to read; the branch below
        ' does nothing with it here.
        Settings.Measurement = acadApp.GetSystemVariable("MEASUREMENT")

        If Settings.Measurement Then

        Else

        End If

        ' Tmr is the cut solid's own height; it later becomes the base depth of the plain hole.
        maxz = solt.GeometricExtents.MaxPoint.Z
        minz = solt.GeometricExtents.MinPoint.Z
        Tmr = Math.Abs(maxz - minz)
        ' SolidHeight is the full height of solextents; a depth equal to it marks a through cut.
        SolidHeight = Math.Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)

        ' These are only starting values; the second face pass overwrites both flags whenever a
        ' disc lines up with a cylinder.
        If OnSide Then
            TouchesTop = True
        Else
            ' If the two Z spans match, the feature spans the whole height and neither flag is
            ' set; for example topZ 18, botZ 0 against maxPt.Z 18, minPt.Z 8 differ, so the next
            ' test runs.
            If Math.Abs(Math.Abs(topZ - botZ) - Math.Abs(maxPt.Z - minPt.Z)) < 0.01 Then

            Else
                ' With those numbers the tops agree and the bottoms differ by 8, so TouchesTop is
                ' set; any other mismatch is treated as touching the bottom.
                If Math.Abs(topZ - maxPt.Z) < 0.01 And Math.Abs(botZ - minPt.Z) > 0.01 Then
                    TouchesTop = True
                Else
                    TouchesBottom = True
                End If
            End If
        End If

        Dim BoundBox As BoundBlock3d = Nothing
        Dim TmprFaceInxZ As FaceInxZ
        Dim FacesCol As New Collection
        Dim HolesCol As New Collection
        Dim CurFaceInx = 0

        ' First pass: classify every face once, keeping only indices and bounding boxes so the
        ' faces can be looked up again in the second pass.
        brep = New Autodesk.AutoCAD.BoundaryRepresentation.Brep(solt)
        Using brep
            ' A counterbore cut is expected to have five faces: top disc, annular step, bottom
            ' disc and two cylinder walls; any other count leaves both collections empty and fails
            ' the check below.
            If brep.Faces.Count = 5 Then
                Try
                    faceEnum = brep.Faces.GetEnumerator() 'Loop thru and find 2 holes and the bosses of the holes
                    While faceEnum.MoveNext
                        Dim FacInx2 As Integer
                        Face = faceEnum.Current
                        Using Face
                            Try
                                BoundBox = CType(Face, BrepEntity).BoundBlock
                                ' A Z span under the tolerance marks a horizontal face; every
                                ' other face goes to the cylinder test in the Else branch.
                                If Math.Abs(BoundBox.GetMaximumPoint().Z - BoundBox.GetMinimumPoint().Z) < AreaOfFace Then
                                    ' Faces that have almost no area, or whose box is tiny in all
                                    ' three directions, are ignored as slivers.
                                    If Not (Face.GetArea(0.001, 0.001) < AreaOfFace Or (Math.Abs(BoundBox.GetMaximumPoint().X - BoundBox.GetMinimumPoint().X) < AreaOfFace And
                                            Math.Abs(BoundBox.GetMaximumPoint().Y - BoundBox.GetMinimumPoint().Y) < AreaOfFace And
                                            Math.Abs(BoundBox.GetMaximumPoint().Z - BoundBox.GetMinimumPoint().Z) < AreaOfFace)) Then


                                        ' With a boss, flat faces lying on topZ or botZ are left
                                        ' out so they are not mistaken for hole ends.
                                        If Not (HasBoss And Not OnSide And Math.Abs(BoundBox.GetMaximumPoint().Z - topZ) < AreaOfFace) Then
                                            If Not (HasBoss And Not OnSide And Math.Abs(BoundBox.GetMinimumPoint().Z - botZ) < AreaOfFace) Then
                                                ' The face's maximum Z is the sort key, and
                                                ' CurFaceInx keeps its position in the B-rep face
                                                ' order.
                                                Z = BoundBox.GetMaximumPoint().Z
                                                FacInx2 = CurFaceInx
                                                CurFaceZ = New FaceInxZ
                                                CurFaceZ.FaceInx = FacInx2

                                                CurFaceZ.FaceZ = Z
                                                Dim vertex As Boolean = False

                                                Dim loop1 As BoundaryLoop
                                                ' Only the first exterior loop gives the face's
                                                ' stored min and max points.
                                                For Each loop1 In Face.Loops
                                                    If loop1.LoopType = LoopType.LoopExterior Then
                                                        SupportFunctions.GetMinMaxOfLoop(loop1, MnMxPntOfLoopBoss, MnMxPntOfLoopFace)
                                                        CurFaceZ.minpt = MnMxPntOfLoopBoss
                                                        CurFaceZ.maxpt = MnMxPntOfLoopFace
                                                        Exit For
                                                    End If
                                                Next

                                                ' The box is cloned so it stays valid after the face
                                                ' is disposed at the end of the Using block.
                                                CurFaceZ.BndBox = BoundBox.Clone
                                                ' FacesCol is kept in descending Z order by
                                                ' inserting each face before the first entry that is
                                                ' lower.
                                                If FacesCol.Count = 0 Then
                                                    FacesCol.Add(CurFaceZ)
                                                Else
                                                    AddedFaceZ = False
                                                    ' For example, with stored Z values [10, 5] a face
                                                    ' at Z 7 fails against 10, passes against 5 and is
                                                    ' inserted before item 2, giving [10, 7, 5]; a face
                                                    ' lower than all is appended.
                                                    For x = 1 To FacesCol.Count
                                                        TmprFaceInxZ = FacesCol.Item(x)
                                                        SortOrd = TmprFaceInxZ.FaceZ
                                                        If Z > SortOrd Then
                                                            FacesCol.Add(CurFaceZ, , x)
                                                            AddedFaceZ = True
                                                            Exit For
                                                        End If
                                                    Next
                                                    If Not AddedFaceZ Then
                                                        FacesCol.Add(CurFaceZ)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                Else

                                    ' For non-flat faces the whole bounding box is kept, because
                                    ' its Z range gives the height of the cylinder wall.
                                    BoundBox = CType(Face, BrepEntity).BoundBlock
                                    SortMax = BoundBox.GetMaximumPoint().Z
                                    SortMin = BoundBox.GetMinimumPoint().Z

                                    ' A cloned surface is checked so the face's own surface isn't
                                    ' disposed with the Using.
                                    ExtBoundedSurf = CType(Face.Surface.Clone, ExternalBoundedSurface)
                                    Using ExtBoundedSurf
                                        ' A hole wall is a cylinder with two classified loops, one
                                        ' at each end; other curved faces are ignored.
                                        If ExtBoundedSurf.IsCylinder And Face.Loops.Count = 2 Then
                                            If (Face.Loops(0).LoopType <> LoopType.LoopUnclassified) And
                                                                (Face.Loops(1).LoopType <> LoopType.LoopUnclassified) Then
                                                HolesCol.Add(BoundBox)
                                            End If
                                        End If
                                    End Using
                                End If
                            Catch ex As Exception
                            End Try
                        End Using
                        ' The index advances for every face, including skipped ones and ones that
                        ' threw, so stored indices match brep.Faces.
                        CurFaceInx += 1
                    End While
                Finally
                    If faceEnum IsNot Nothing Then faceEnum.Dispose()
                End Try
            End If
        End Using
        ' Exactly three flat faces and two cylinders are required; anything else is reported as
        ' not a counterbore.
        If Not FacesCol.Count = 3 Or Not HolesCol.Count = 2 Then
            completed = False
            Exit Sub
        End If

        '-----------------------------------------------------
        brep = New Autodesk.AutoCAD.BoundaryRepresentation.Brep(solt)
        Using brep
            Try

                ' Second pass: a fresh Brep is built and the flat faces are revisited from highest
                ' to lowest by their stored index.
                faceZEnum = FacesCol.GetEnumerator()
                Dim FcInx As Integer
                Do While faceZEnum.MoveNext
                    Dim TmpCurFaceZ As FaceInxZ = faceZEnum.Current
                    Dim TouchesTop1 As Boolean = False
                    Dim TouchesBot As Boolean = False
                    CurFaceZ = TmpCurFaceZ
                    ' The lookup relies on the new Brep listing faces in the same order as the
                    ' first pass.
                    Face = brep.Faces(CurFaceZ.FaceInx)
                    ' Only discs with one loop are turned into circles; the annular step has two
                    ' loops and is skipped.
                    If Face.Loops.Count = 1 Then
                        Dim boundLoop As BoundaryLoop = Face.Loops(0)
                        Dim loopMinPt As Point3d = boundLoop.BoundBlock.GetMinimumPoint
                        Dim loopMaxPt As Point3d = boundLoop.BoundBlock.GetMaximumPoint
                        Dim minMaxPnt As Point3d
                        Dim LoopMaxZ As Double = loopMaxPt.Z
                        Dim BoundBox1 As BoundBlock3d
                        Dim ZOfLoopTopFace As Double

                        Try
                            ' Each cylinder whose top or bottom matches the disc's height claims
                            ' it; if both match, the last one sets the depth and flags.
                            holeEnum = HolesCol.GetEnumerator()
                            Do While holeEnum.MoveNext
                                BoundBox1 = holeEnum.Current
                                Dim hole2 As BoundBlock3d = BoundBox1
                                boss1_maxZ = hole2.GetMaximumPoint().Z
                                boss1_minZ = hole2.GetMinimumPoint().Z

                                ' The match tolerance is 0.01 × AreaOfFace, for example 0.0001
                                ' when Decs is 3.
                                If Math.Abs(LoopMaxZ - boss1_maxZ) < 0.01 * AreaOfFace Or Math.Abs(LoopMaxZ - boss1_minZ) < 0.01 * AreaOfFace Then
                                    HoleType = "Hole"
                                    ' HoleDepth is the matched cylinder's height; for the
                                    ' counterbore disc this stays its depth.
                                    HoleDepth = Math.Abs(boss1_minZ - boss1_maxZ)
                                    ' The flags record whether that cylinder reaches the given
                                    ' bottom or top Z, and they overwrite the starting values.
                                    If Math.Abs(boss1_minZ - botZ) < 0.01 * AreaOfFace Then
                                        TouchesBottom = True
                                    Else
                                        TouchesBottom = False
                                    End If

                                    If Math.Abs(boss1_maxZ - topZ) < 0.01 * AreaOfFace Then
                                        TouchesTop = True
                                    Else
                                        TouchesTop = False
                                    End If
                                End If
                            Loop
                        Finally
                            If TypeOf holeEnum Is IDisposable Then CType(holeEnum, IDisposable).Dispose()
                        End Try

                        ' The loop's edges are cloned into a new collection so the curves outlive
                        ' the disposed edges and can be rebuilt as one entity.
                        CurveEntities = New Collection

                        Try
                            CntPts = 0
                            Try
                                edgeEnum = boundLoop.Edges.GetEnumerator
                                While edgeEnum.MoveNext
                                    Edg = edgeEnum.Current
                                    Using Edg
                                        Using crv As Curve3d = Edg.Curve
                                            If Not IsNothing(crv) Then
                                                ' Degenerate edges such as zero-length seams are
                                                ' dropped so they don't disturb the conversion to a
                                                ' shape.
                                                If Not crv.IsDegenerate(crv) Then
                                                    CurveEntities.Add(crv.Clone, , , )

                                                End If
                                            End If
                                        End Using
                                    End Using
                                End While
                            Finally
                                If edgeEnum IsNot Nothing Then edgeEnum.Dispose()
                            End Try
                        Catch ex As Exception
                        End Try

                        ' The loop is rebuilt on the world XY plane, which fits because these
                        ' faces were chosen for having almost no Z span.
                        Dim pl As New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1))

                        ' ConvertLoopToEntity returns one entity; only a circle result counts as a
                        ' hole end.
                        ent = SupportFunctions.ConvertLoopToEntity(CurveEntities, pl, False)

                        ' The type is compared by name, so any non-circle result is silently
                        ' skipped and the hole count stays short.
                        If ent.GetType().Name.ToUpper = "CIRCLE" Then
                            CircCutOutPlane = ent

                            entInfo = New EntityInfo
                            entInfo.TouchesBottom = TouchesBottom
                            entInfo.TouchesTop = TouchesTop
                            entInfo.EntityType = "CIRCLE"
                            ' CBoreDepth still holds its starting value here; it only gets a value
                            ' later, in the placement loop.
                            entInfo.FeatInFeatOffset = CBoreDepth
                            entInfo.Depth = HoleDepth
                            entInfo.Entity = CircCutOutPlane
                            entInfo.HoleType = HoleType

                            CntHolesfound += 1
                            CircleCol.Add(entInfo)


                        End If

                    End If

                Loop
            Finally
                If TypeOf faceZEnum Is IDisposable Then CType(faceZEnum, IDisposable).Dispose()
            End Try
        End Using

        ' Exactly two circle discs are needed, the counterbore end and the smaller through or
        ' blind hole end.
        If CntHolesfound = 2 Then

            CircCutOutPlane = CircleCol(1).Entity
            Dim CircCutOutPlane1 As Autodesk.AutoCAD.DatabaseServices.Circle = CircleCol(2).Entity

            ' The larger circle is the counterbore; it is removed and re-added at position 1, so
            ' it is always processed first.
            If CircCutOutPlane.Area > CircCutOutPlane1.Area Then
                entInfo = CircleCol(1)
                entInfo.HoleType = "CBore"
                CircleCol.Remove(1)
                CircleCol.Add(entInfo, , 1)
                TouchesBottom = entInfo.TouchesBottom
                TouchesTop = entInfo.TouchesTop
            Else
                ' Otherwise the two entries are swapped by clearing and re-adding, again putting
                ' the counterbore first.
                Dim entInfo2 As EntityInfo = CircleCol(1)
                entInfo = CircleCol(2)
                entInfo.HoleType = "CBore"
                CircleCol.Clear()
                CircleCol.Add(entInfo)
                CircleCol.Add(entInfo2)
                TouchesBottom = entInfo.TouchesBottom
                TouchesTop = entInfo.TouchesTop
            End If

            ' The flags copied from the counterbore entry decide top or bottom placement for both
            ' circles, so the hole sits on the same face.
            Try
                For x = 1 To CircleCol.Count
                    entInfo = CircleCol(x)
                    ent = entInfo.Entity
                    CircCutOutPlane = ent
                    ' In a nested feature the counterbore measures how far the solid's top or
                    ' bottom lies from the part's matching face; this offset is then added to the
                    ' hole depth.
                    If FeatInFeat And entInfo.HoleType = "CBore" Then
                        If FeatureInFeatureInfo.TouchesTop And entInfo.TouchesBottom = False Then
                            ' For example, solid top 18 and part top 19 give an offset of 1.
                            CBoreDepth = Math.Abs(maxz - solextents.MaxPoint.Z)
                        Else
                            If FeatureInFeatureInfo.TouchesBottom And entInfo.TouchesTop = False Then
                                CBoreDepth = Math.Abs(minz - solextents.MinPoint.Z)
                            End If
                        End If
                    End If

                    ' When the parent feature passes fully through, the hole circle is forced to
                    ' the part top and the top offset is applied.
                    If FeatInFeat And FeatureInFeatureInfo.TouchesTop And FeatureInFeatureInfo.TouchesBottom And entInfo.HoleType = "Hole" Then
                        CircCutOutPlane.Center = New Autodesk.AutoCAD.Geometry.Point3d(CircCutOutPlane.Center.X, CircCutOutPlane.Center.Y, solextents.MaxPoint.Z)
                        CBoreDepth = Math.Abs(maxz - solextents.MaxPoint.Z)
                    Else
                        ' A bottom circle is flipped to face -Z so that its negative thickness
                        ' still extrudes into the part.
                        If TouchesBottom Then ' Blind Hole
                            CircCutOutPlane.Center = New Autodesk.AutoCAD.Geometry.Point3d(CircCutOutPlane.Center.X, CircCutOutPlane.Center.Y, solextents.MinPoint.Z)
                            CircCutOutPlane.Normal = New Vector3d(0, 0, -1)
                        Else
                            CircCutOutPlane.Center = New Autodesk.AutoCAD.Geometry.Point3d(CircCutOutPlane.Center.X, CircCutOutPlane.Center.Y, solextents.MaxPoint.Z)
                        End If
                    End If

                    ' The hole depth is the whole cut solid's height plus any offset, not the
                    ' single cylinder's height; for example 10 + 1 = 11.
                    If entInfo.HoleType = "Hole" Then
                        entInfo.Depth = Tmr + CBoreDepth
                        ' Holes wider than the maximum drill by more than 0.01 become cutouts; for
                        ' example, a maximum of 35 and a diameter of 35.005 still count as
                        ' drilled.
                        If CircCutOutPlane.Diameter - Settings.MaxDrillDiameter > 0.01 Then
                            ' A depth equal to the part height within tolerance gives "CutOut",
                            ' otherwise "PktCutOut"; diameter and depth are formatted to Decs
                            ' places after conversion.
                            If Math.Abs(entInfo.Depth - SolidHeight) < 0.01 * AreaOfFace Then
                                layername = "CutOut" & CutPlaneLayerName & "_" & _
                               FormatNumber(SupportFunctions.ConvertToMeasure(CircCutOutPlane.Diameter), Settings.Decs) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(entInfo.Depth), Settings.Decs)
                            Else
                                layername = "PktCutOut" & CutPlaneLayerName & "_" & _
                               FormatNumber(SupportFunctions.ConvertToMeasure(CircCutOutPlane.Diameter), Settings.Decs) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(entInfo.Depth), Settings.Decs)
                            End If
                        Else
                            ' Drilled through holes get "Thru" in place of a depth in the layer
                            ' name.
                            If Math.Abs(entInfo.Depth - SolidHeight) < 0.01 * AreaOfFace Then
                                layername = "Hole" & CutPlaneLayerName & "_" & _
                               FormatNumber(SupportFunctions.ConvertToMeasure(CircCutOutPlane.Diameter), Settings.Decs) & "_" & "Thru"
                            Else
                                layername = "Hole" & CutPlaneLayerName & "_" & _
                               FormatNumber(SupportFunctions.ConvertToMeasure(CircCutOutPlane.Diameter), Settings.Decs) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(entInfo.Depth), Settings.Decs)

                            End If
                        End If
                    Else
                        ' The counterbore keeps its cylinder depth and uses the same cutout rule
                        ' when it is too wide to drill.
                        If entInfo.HoleType = "CBore" Then
                            If CircCutOutPlane.Diameter - Settings.MaxDrillDiameter > 0.01 Then
                                If Math.Abs(entInfo.Depth - SolidHeight) < 0.01 * AreaOfFace Then
                                    layername = "CutOut" & CutPlaneLayerName & "_" & _
                                   FormatNumber(SupportFunctions.ConvertToMeasure(CircCutOutPlane.Diameter), Settings.Decs) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(entInfo.Depth), Settings.Decs)
                                Else
                                    layername = "PktCutOut" & CutPlaneLayerName & "_" & _
                                   FormatNumber(SupportFunctions.ConvertToMeasure(CircCutOutPlane.Diameter), Settings.Decs) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(entInfo.Depth), Settings.Decs)
                                End If

                            Else
                                layername = "CBore" & CutPlaneLayerName & "_" & _
                               FormatNumber(SupportFunctions.ConvertToMeasure(CircCutOutPlane.Diameter), Settings.Decs) & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(entInfo.Depth), Settings.Decs)
                            End If
                        End If
                    End If

                    ' Thickness is always negative, so the circle extrudes against its normal,
                    ' downward from the top or upward from the bottom after the flip.
                    CircCutOutPlane.Thickness = -Math.Abs(entInfo.Depth)

                    If Not (layername = "") Then
                        ' The layer is created in the shared layer table within the shared
                        ' transaction the first time a name is used.
                        If Not LT.Has(layername) Then 'Check if layer table contains layer  then create it
                            LayTblRec = New LayerTableRecord
                            LayTblRec.Name = layername
                            LT.Add(LayTblRec) ' add layer table record 
                            Trans.AddNewlyCreatedDBObject(LayTblRec, True) ' add new record
                        End If
                        CircCutOutPlane.Layer = layername
                    End If

                    ' The circle must be appended and registered with the transaction before it
                    ' gets an ObjectId to reopen it by.
                    BTR.AppendEntity(CircCutOutPlane)
                    Trans.AddNewlyCreatedDBObject(CircCutOutPlane, True)
                    ' The circle is reopened for write before transforming, because it was
                    ' registered with the transaction in the step above.
                    CircCutOutPlane = Trans.GetObject(CircCutOutPlane.ObjectId, OpenMode.ForWrite)
                    ' The circle is built in the solid's coordinates and only then moved by mat.
                    CircCutOutPlane.TransformBy(mat)

                    Features.Add(CircCutOutPlane)
                    completed = True
                Next
            Catch ex As System.Exception
                completed = False
            End Try
        End If

        Exit Sub


    End Sub
  

#End Region


End Class
