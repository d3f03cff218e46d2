' Recognises drill holes, countersinks, counterbores and torus-shaped round-overs in one cut solid
' and turns each into an extruded Circle on a layer whose name encodes the feature kind, diameter
' and depth. A first pass over the Brep faces runs only for 4- or 5-face solids: it flags cone and
' torus faces and compares the XY centres of cylinder-like faces, which can set CamLock,
' NarrowFace or NotRounding. A second pass looks at flat faces bounded by circular loops and hands
' each to DefineHole for diameters, depths and hole type, then builds the layer name and the
' circle. cbpFaces is shared by the second pass and DefineHole, so faces already in it are
' skipped, and its final count decides completed.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports System.Math

Partial Public Class CabRec

#Region "Private methods"
  ''' <summary>
  ''' Every circle made is appended to Features and transformed by mat, so the geometry is worked in
  ''' the solid's local frame and moved out only at the end. topZ and botZ give the cut depth, and
  ''' solextents supplies the top and bottom Z used for re-anchoring when FeatInFeat is set.
  ''' completed is set only when a feature was made and enough faces were consumed. CamLock and
  ''' HasBoss are set here and also fed into the classification.
  ''' </summary>
  Private Sub CreateHoles(ByRef Features As Collection, ByRef solt As Solid3d, _
                          ByVal topZ As Double, ByVal botZ As Double, _
                          ByVal maxPt As Point3d, ByVal minPt As Point3d, _
                          ByVal solextents As Extents3d, ByVal length As Double, _
                          ByVal width As Double, ByVal mat As Matrix3d, _
                          ByRef completed As Boolean, ByRef CamLock As Boolean, ByVal FeatInFeat As Boolean, _
                          ByVal Info As FeatureInfo, ByRef HasBoss As Boolean, Optional ByVal IntersectingHoles As Boolean = False)
    Dim basePt As Point3d
    Dim drillDiameter As Double
    Dim cbDiameter As Double
    Dim drillDepth As Double
    Dim cbDepth As Double
    Dim HolNorm As Vector3d
    Dim startP As Point3d
    Dim endP As Point3d
    Dim Loop1 As BoundaryLoop
    Dim CurEdge As Autodesk.AutoCAD.BoundaryRepresentation.Edge
    Dim faceNurb As Autodesk.AutoCAD.Geometry.NurbSurface = Nothing
    Dim p1 As Point3d
    Dim PocketLine As String = ""
    Dim layerID As LayerTableRecord
    Dim facebb As BoundBlock3d = Nothing
    Dim cbpFaces As Collection = New Collection
    Dim oNurb As NurbCurve3d
    Dim TheCur As Curve3d
    Dim CurextEnt As ExternalCurve3d
    Dim NurbDegree As Integer
    Dim depth As Double
    Dim DifPoints As Integer
    Dim NarrowFace As Boolean = False
    Dim NotRounding As Boolean = False
    Dim counter As Integer
    Dim ScrewIsComplete As Boolean
    Dim HoleType As String = ""
    Dim holeWay As String = ""
    Dim FaceCenter As Point3d
    Dim ExtEnt As ExternalBoundedSurface
    Dim CpS As Autodesk.AutoCAD.Geometry.Surface
    Dim envelope() As Interval
    Dim uParam As Double
    Dim vParam As Double
    Dim paramPt As Point2d
    Dim pSurfacePt As PointOnSurface
    Dim index As Integer
    Dim RevHasAngle As Boolean = False
    Dim AngleVal As Double = 0
    Dim FaceAngleStr As String
    Dim FeatureCreated As Boolean = False
    Dim HasTorus As Boolean = False
    Dim TorusIndex As Integer
    Dim TorusSurf As Autodesk.AutoCAD.Geometry.Torus = Nothing
    Dim TorRad As New Collection
    Dim TorBot As New Collection
    Dim TorCtr As New Collection
    Dim FaceCtr As New Collection
    Dim RoundStr As Vector3d
    Dim NewBot As Double
    Dim FaceTop As Double
    Dim D1 As Double
    Dim D2 As Double
    ' Info.OnTop is read once here, and this copy alone chooses between top and bottom anchoring
    ' in the FeatInFeat branch below.
    Dim OnTopOrig As Boolean = Info.OnTop

    'holes
    depth = Abs(topZ - botZ)
    ' The Brep is disposed by the Using block, so faces, loops and edges taken from it must not be
    ' kept past its end. Only the Circle entities and the collections outlive it.
    Dim drillBrep As New Brep(solt)
    Using drillBrep
      ' The cone, torus and concentric-cylinder analysis only runs for solids with 4 or 5 faces.
      ' Other face counts go straight to the flat-face pass with all flags at their defaults.
      If drillBrep.Faces.Count = 4 Or drillBrep.Faces.Count = 5 Then
        'Round Over
        Dim cyl1 As Integer
        ' DifPoints counts cylinder-like faces that share the XY centre of the first one found.
        ' That first centre is kept in basePt with Z set to 0.
        DifPoints = 0
        index = 0
        For Each cFace As Autodesk.AutoCAD.BoundaryRepresentation.Face In drillBrep.Faces
          Using cFace
            ' A boundary-representation exception on one face is swallowed so the scan goes on.
            ' Such a face simply contributes no flags.
            Try
              ' The surface is cloned only to ask IsCone and IsTorus. The clone is disposed at the
              ' end of the Using block.
              ExtEnt = cFace.Surface.Clone
              Using ExtEnt
                ' A cone face with two classified loops is a closed conical band, as in a
                ' countersink. If several exist, cyl1 keeps the index of the last one.
                If ExtEnt.IsCone And cFace.Loops.Count = 2 Then
                  If cFace.Loops.ElementAtOrDefault(0).LoopType <> LoopType.LoopUnclassified And _
                      cFace.Loops.ElementAtOrDefault(1).LoopType <> LoopType.LoopUnclassified Then
                    RevHasAngle = True
                    cyl1 = index
                  End If
                ElseIf ExtEnt.IsTorus And cFace.Loops.Count = 2 Then
                  If cFace.Loops.ElementAtOrDefault(0).LoopType <> LoopType.LoopUnclassified And _
                      cFace.Loops.ElementAtOrDefault(1).LoopType <> LoopType.LoopUnclassified Then
                    ' Each qualifying torus adds one entry to four parallel 1-based Collections:
                    ' TorBot, TorRad, TorCtr and FaceCtr. Entry n of each describes the same
                    ' torus, in face order.
                    HasTorus = True
                    TorusIndex = index
                    TorusSurf = ExtEnt.BaseSurface
                    Dim CheckFace As Autodesk.AutoCAD.BoundaryRepresentation.Face = drillBrep.Faces.ElementAtOrDefault(TorusIndex)
                    Using CheckFace
                      CpS = CheckFace.Surface
                      Using CpS
                        envelope = CpS.GetEnvelope()
                        ' The normal is sampled at the middle of the parameter box. For example, a
                        ' u range of 0 to 6.2832 gives u = 3.1416.
                        uParam = envelope(0).LowerBound + envelope(0).Length / 2.0
                        vParam = envelope(1).LowerBound + envelope(1).Length / 2.0

                        paramPt = New Point2d(uParam, vParam)
                        pSurfacePt = New PointOnSurface(CpS, paramPt)
                        Using pSurfacePt
                          HolNorm = pSurfacePt.GetNormal(paramPt)
                          ' The surface normal is flipped when the face runs against its surface,
                          ' so HolNorm follows the face's orientation within the solid.
                          If CheckFace.IsOrientToSurface = False Then
                            HolNorm = HolNorm.Negate
                          End If

                        End Using
                      End Using
                    End Using
                    ' TorBot holds minus the Z of that normal. Its sign alone later decides
                    ' whether the round-over circle faces -Z or +Z.
                    TorBot.Add(-HolNorm.Z)
                    TorRad.Add(TorusSurf.MinorRadius)
                    TorCtr.Add(TorusSurf.Center)
                    FaceCtr.Add(TorusIndex)
                  End If
                End If
              End Using
              faceNurb = cFace.GetSurfaceAsNurb()
              ExtEnt = cFace.Surface.Clone
              Using faceNurb
                Using ExtEnt
                  ' This matches surfaces whose NURBS form is linear in one direction and
                  ' quadratic in the other. Cones fit that pattern too, so they are excluded
                  ' explicitly.
                  If ((faceNurb.DegreeInU = 1 And faceNurb.DegreeInV = 2) Or (faceNurb.DegreeInU = 2 And faceNurb.DegreeInV = 1)) And ExtEnt.IsCone = False Then
                    ' The first matching face sets the reference centre in the Else branch. Later
                    ' ones are compared against it.
                    If DifPoints > 0 Then
                      facebb = cFace.BoundBlock
                      FaceCenter = New Point3d((facebb.GetMinimumPoint.X + facebb.GetMaximumPoint.X) / 2, (facebb.GetMinimumPoint.Y + facebb.GetMaximumPoint.Y) / 2, 0)
                      ' The face's XY bounding box must be square within 0.01, an absolute
                      ' tolerance not scaled by Units. A 10 by 10.005 box passes (difference
                      ' 0.005).
                      If Abs(Abs(facebb.GetMaximumPoint.X - facebb.GetMinimumPoint.X) - Abs(facebb.GetMaximumPoint.Y - facebb.GetMinimumPoint.Y)) < 0.01 Then
                        ' A square face centred within 0.01 of basePt is concentric and counts
                        ' toward DifPoints. A square face centred elsewhere sets CamLock.
                        If basePt.DistanceTo(FaceCenter) < 0.01 Then
                          DifPoints += 1
                        Else
                          CamLock = True
                        End If
                      ElseIf drillBrep.Faces.Count = 5 Then
                        CamLock = True
                      End If
                    Else
                      DifPoints += 1
                      facebb = cFace.BoundBlock
                      basePt = New Point3d((facebb.GetMinimumPoint.X + facebb.GetMaximumPoint.X) / 2, (facebb.GetMinimumPoint.Y + facebb.GetMaximumPoint.Y) / 2, 0)
                    End If
                  End If
                End Using
              End Using
            Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
            End Try
          End Using
          index += 1
        Next
        ' Once CamLock is set, neither NarrowFace nor NotRounding is decided, and the cone angle
        ' stays 0.
        If Not CamLock Then
          ' A 5-face solid with fewer than three concentric cylinder-like faces and no torus is
          ' marked NarrowFace. A cone only matters when this test fails.
          If drillBrep.Faces.Count = 5 And DifPoints < 3 And Not HasTorus Then
            NarrowFace = True
          ElseIf RevHasAngle Then
            NotRounding = True
            Dim holeFace As Autodesk.AutoCAD.BoundaryRepresentation.Face = drillBrep.Faces.ElementAtOrDefault(cyl1)
            Using holeFace
              CpS = holeFace.Surface
              Using CpS
                envelope = CpS.GetEnvelope()
                uParam = envelope(0).LowerBound + envelope(0).Length / 2.0
                vParam = envelope(1).LowerBound + envelope(1).Length / 2.0

                paramPt = New Point2d(uParam, vParam)
                pSurfacePt = New PointOnSurface(CpS, paramPt)
                Using pSurfacePt
                  HolNorm = pSurfacePt.GetNormal(paramPt)
                  If holeFace.IsOrientToSurface = False Then
                    HolNorm = HolNorm.Negate
                  End If
                  ' The angle between the cone normal and +Z is turned into the cone's included
                  ' angle. A normal at 45° gives (90 - 45) * 2 = 90; a normal at 150° gives (150 -
                  ' 90) * 2 = 120.
                  AngleVal = Acos(HolNorm.DotProduct(New Vector3d(0, 0, 1)))
                  AngleVal = Abs(AngleVal * (180 / PI))
                  If AngleVal > 90 Then
                    AngleVal = (AngleVal - 90) * 2
                  Else
                    AngleVal = (90 - AngleVal) * 2
                  End If
                End Using
              End Using
            End Using
          End If
        End If
      End If
      ' counter is the face's index in drillBrep.Faces. It is used as the key into cbpFaces both
      ' here and in the neighbour search below.
      counter = 0
      For Each face1 As Autodesk.AutoCAD.BoundaryRepresentation.Face In drillBrep.Faces
        ' Collection.Contains looks up by key, and faces are added below with key CStr(counter).
        ' So a face index already recorded, here or by DefineHole, is skipped.
        If Not cbpFaces.Contains(counter) Then
          Using face1
            ' A face that throws is neither turned into a feature nor added to cbpFaces, because
            ' the Add at the end of this Try is never reached.
            Try
              ' The flag starts True and every test below can only clear it. Only faces that
              ' survive all of them are turned into holes.
              ScrewIsComplete = True
              'CASE 16059
              facebb = face1.BoundBlock
              ' Only faces flat in Z (height within 0.001) can start a hole. Walls and cones are
              ' rejected here.
              If Abs(facebb.GetMaximumPoint.Z - facebb.GetMinimumPoint.Z) > 0.001 Then
                ScrewIsComplete = False
              Else
                If face1.Loops.Count = 2 Then
                  ' Two loops of one edge each describe a flat ring between two circles, which is
                  ' not treated as a hole start.
                  If face1.Loops.ElementAtOrDefault(0).Edges.Count = 1 And face1.Loops.ElementAtOrDefault(1).Edges.Count = 1 Then
                    ScrewIsComplete = False
                  End If
                  ' An exterior loop of one edge around an interior loop is a ring around an
                  ' island. If the face's top is at or above -0.0001 * Units, the island is
                  ' reported through HasBoss.
                  If face1.Loops.ElementAtOrDefault(0).LoopType = LoopType.LoopExterior And face1.Loops.ElementAtOrDefault(0).Edges.Count = 1 And _
                      face1.Loops.ElementAtOrDefault(1).LoopType = LoopType.LoopInterior And face1.Loops.ElementAtOrDefault(1).Edges.Count >= 1 Then
                    ScrewIsComplete = False
                    If facebb.GetMaximumPoint.Z > -0.0001 * Units Then HasBoss = True
                  End If
                  ' This is the same test as above with the loop order reversed, since the Brep
                  ' does not guarantee the exterior loop comes first.
                  If face1.Loops.ElementAtOrDefault(1).LoopType = LoopType.LoopExterior And face1.Loops.ElementAtOrDefault(1).Edges.Count = 1 And _
                      face1.Loops.ElementAtOrDefault(0).LoopType = LoopType.LoopInterior And face1.Loops.ElementAtOrDefault(0).Edges.Count >= 1 Then
                    ScrewIsComplete = False
                    If facebb.GetMaximumPoint.Z > -0.0001 * Units Then HasBoss = True
                  End If
                End If
                ' A single-loop face qualifies only if its first edge is circular. That means a
                ' degree-2 NURBS that is not an elliptical arc; any other degree rejects it.
                If face1.Loops.Count = 1 Then
                  Loop1 = face1.Loops.ElementAtOrDefault(0)
                  Using Loop1

                    CurEdge = Loop1.Edges.ElementAtOrDefault(0)
                    Using CurEdge

                      oNurb = CurEdge.GetCurveAsNurb()
                      Using oNurb
                        NurbDegree = oNurb.Degree
                      End Using
                      If NurbDegree = 2 Then
                        TheCur = CurEdge.Curve
                        Using TheCur
                          CurextEnt = TheCur
                          Using CurextEnt
                            If CurextEnt.IsEllipticalArc Then
                              ScrewIsComplete = False
                            End If
                          End Using
                        End Using
                      Else
                        ScrewIsComplete = False
                      End If
                    End Using
                  End Using
                End If


                ' For faces with two or more loops, any loop lying wholly below -0.0001 * Units
                ' rejects the face and ends the scan. A single-edge interior loop at or above that
                ' level marks a boss and also rejects the face.
                If face1.Loops.Count >= 2 Then
                  For Each Loop1 In face1.Loops
                    Using Loop1
                      If Loop1.BoundBlock.GetMaximumPoint.Z > -0.0001 * Units Then
                        If Loop1.LoopType = LoopType.LoopInterior And Loop1.Edges.Count = 1 Then HasBoss = True : ScrewIsComplete = False
                      Else
                        ScrewIsComplete = False
                        Exit For
                      End If
                    End Using
                  Next
                End If
              End If
              ' For solids of three faces or fewer, the flat face must lie at topZ or at botZ
              ' within 0.001 * Units. A flat face in between is not a hole start.
              If ScrewIsComplete And drillBrep.Faces.Count <= 3 Then
                If Abs(facebb.GetMaximumPoint.Z - topZ) > 0.001 * Units And Abs(facebb.GetMaximumPoint.Z - botZ) > 0.001 * Units Then ScrewIsComplete = False
              End If
              If ScrewIsComplete Then
                ' CurvePosition comes back from DefineHole. A value above 0 draws the drill
                ' circle, and a value above 1 also draws the counterbore circle. LoopCount tells
                ' DefineHole which loop of the face is being examined.
                Dim CurvePosition As Integer = 0
                Dim LoopCount As Integer = 0
                For Each Loop1 In face1.Loops
                  Using Loop1

                    ' A one-edge loop is a full circle. A two-edge loop is a circle split into two
                    ' arcs.
                    Dim BBTopSingle As Boolean = (Loop1.Edges.Count = 1)
                    Dim BBBotSingle As Boolean = (Loop1.Edges.Count = 2)

                    ' And binds tighter than Or here. A one-edge loop passes whatever the face's
                    ' box shape, while a two-edge loop also needs a square box within 0.01 *
                    ' Units.
                    If BBTopSingle Or BBBotSingle And Abs(Abs(facebb.GetMaximumPoint.X - facebb.GetMinimumPoint.X) - Abs(facebb.GetMaximumPoint.Y - facebb.GetMinimumPoint.Y)) < 0.01 * Units Then
                      CurEdge = Loop1.Edges.ElementAtOrDefault(0)
                      Using CurEdge

                        oNurb = CurEdge.GetCurveAsNurb()
                        Using oNurb
                          NurbDegree = oNurb.Degree
                        End Using
                        If NurbDegree = 2 Then
                          TheCur = CurEdge.Curve
                          Using TheCur
                            CurextEnt = TheCur
                            Using CurextEnt
                              ' An elliptical arc also has degree 2, so NurbDegree is zeroed to
                              ' keep ellipses out of the test below.
                              If CurextEnt.IsEllipticalArc Then
                                NurbDegree = 0
                              End If
                            End Using
                          End Using
                        End If

                        If NurbDegree = 2 Then
                          Dim FlatFrontFace As Boolean = False
                          ' The edge's loops reach the faces on both sides of it. Any face other
                          ' than face1 is the neighbour, normally the hole wall.
                          Dim LoopCollection As EdgeLoopCollection = CurEdge.Loops
                          Dim CylFace As BoundaryLoop
                          For Each CylFace In LoopCollection
                            Using CylFace

                              If Not CType(face1, BrepEntity).Equals(CylFace.Face) Then
                                Dim FaceCount As Integer = 0
                                Dim CheckFace As Autodesk.AutoCAD.BoundaryRepresentation.Face
                                For Each CheckFace In drillBrep.Faces
                                  Using CheckFace
                                    If CType(CheckFace, BrepEntity).Equals(CylFace.Face) Then
                                      ' If the neighbouring face's index is already in cbpFaces,
                                      ' this circle belongs to a feature already recognised and is
                                      ' skipped.
                                      If cbpFaces.Contains(FaceCount) Then
                                        FlatFrontFace = True
                                        ' Exit For leaves only the search over drillBrep.Faces.
                                        ' The remaining loops of the edge are still visited.
                                        Exit For
                                      End If
                                    End If
                                  End Using
                                  FaceCount = FaceCount + 1
                                Next
                              End If
                            End Using
                          Next
                          If Not FlatFrontFace Then
                            ' The hole axis passes through the midpoint of the loop's min and max
                            ' corners. The Z comes from the edge's bounding block base point.
                            SupportFunctions.GetMinMaxOfLoop(Loop1, startP, endP)
                            Dim X As Double = (endP.X + startP.X) / 2
                            Dim Y As Double = (endP.Y + startP.Y) / 2
                            basePt = New Point3d(X, Y, CurEdge.BoundBlock.BasePoint.Z)
                            ' The diameters, depths, CurvePosition, HoleType and holeWay read
                            ' below are assigned nowhere else in this method except in the
                            ' re-anchoring steps. Their values therefore come from this call or
                            ' remain from an earlier face.
                            DefineHole(drillBrep, counter, LoopCount, topZ, botZ, cbpFaces, NarrowFace, NotRounding _
                                                , HolNorm, basePt, drillDiameter, drillDepth, cbDiameter, cbDepth, CurvePosition, HoleType, holeWay _
                                                , CamLock, IntersectingHoles)
                            ' CamLock forces a plain hole with CurvePosition 1, so no counterbore
                            ' circle is drawn for it.
                            If CamLock Then
                              HoleType = "Hole"
                              CurvePosition = 1
                            End If
                            If CurvePosition > 0 Then
                              If FeatInFeat AndAlso Not (NarrowFace Or NotRounding) Then
                                ' A cut shallower than the solid's full height loses its holeWay
                                ' suffix, so the name falls through to the depth-based branches
                                ' below.
                                If depth < Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z) Then holeWay = ""
                                'handles cases of touching top and bottom
                                If Info.TouchesTop And Info.TouchesBottom Then
                                  ' The hole is re-anchored at the top of the solid and runs its
                                  ' full height. With extents Z from 0 to -18, drillDepth becomes
                                  ' 18.
                                  basePt = New Point3d(basePt.X, basePt.Y, solextents.MaxPoint.Z)
                                  HolNorm = New Vector3d(0, 0, 1)
                                  drillDepth = Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)
                                  holeWay = "_Thru"
                                ElseIf OnTopOrig Then
                                  'handles cases of 2.5D which may be located partially through the panel
                                  basePt = New Point3d(basePt.X, basePt.Y, solextents.MaxPoint.Z)
                                  HolNorm = New Vector3d(0, 0, 1)
                                  ' Depth runs from the solid's top down to botZ. With top 0 and
                                  ' botZ -12, drillDepth is 12, which is not "_Thru" for an
                                  ' 18-high solid.
                                  drillDepth = Abs(solextents.MaxPoint.Z - botZ)
                                  If Abs(Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z) - drillDepth) < 0.001 * Units Then holeWay = "_Thru"
                                Else
                                  ' Otherwise the hole is anchored at the solid's bottom, points
                                  ' down, and reaches up to topZ.
                                  basePt = New Point3d(basePt.X, basePt.Y, solextents.MinPoint.Z)
                                  HolNorm = New Vector3d(0, 0, -1)
                                  drillDepth = Abs(solextents.MinPoint.Z - topZ)
                                  If Abs(Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z) - drillDepth) < 0.001 * Units Then holeWay = "_Thru"
                                End If
                              End If
                              ' The plain drill circle is skipped for any torus solid, and for a
                              ' three-face solid with a cone.
                              If Not (drillBrep.Faces.Count = 3 And NotRounding) And Not HasTorus Then
                                If NotRounding And AngleVal > 0 Then
                                  ' The cone's included angle is appended only for cone-bearing
                                  ' solids with a non-zero angle, e.g. "_90.00".
                                  FaceAngleStr = "_" & FormatNumber(AngleVal, 2)
                                Else
                                  FaceAngleStr = ""
                                End If
                                ' The name has the form HoleType, then CutPlaneLayerName, then "_"
                                ' and the converted diameter. Depth, way and angle suffixes are
                                ' appended below.
                                PocketLine = HoleType & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(drillDiameter), Settings.Decs, , , TriState.False)
                                If holeWay <> "" Then
                                  ' Through holes up to Settings.MaxDrillDiameter keep the drill
                                  ' name. A "Hole" gets only holeWay, while other types also get
                                  ' the angle. Wider ones become CutOut with diameter and depth.
                                  If drillDiameter <= Settings.MaxDrillDiameter Then
                                    If HoleType.ToUpper() = "HOLE" Then
                                      PocketLine &= holeWay
                                    Else
                                      PocketLine = PocketLine & holeWay & FaceAngleStr
                                    End If
                                  Else
                                    PocketLine = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(drillDiameter), Settings.Decs, , , TriState.False) & "_" &
                                                FormatNumber(SupportFunctions.ConvertToMeasure(drillDepth), Settings.Decs)
                                  End If
                                ElseIf PocketLine.ToUpper().Contains("CUTOUT") Or drillDiameter > Settings.MaxDrillDiameter Then
                                  If FeatInFeat Then
                                    If Info.TouchesTop And Info.TouchesBottom Then
                                      PocketLine = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(drillDiameter), Settings.Decs, , , TriState.False) & "_" &
                                                  FormatNumber(SupportFunctions.ConvertToMeasure(drillDepth), Settings.Decs)
                                    Else
                                      PocketLine = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(drillDiameter), Settings.Decs, , , TriState.False) & "_" &
                                                  FormatNumber(SupportFunctions.ConvertToMeasure(drillDepth), Settings.Decs)
                                    End If
                                  ElseIf Abs(depth - Abs(drillDepth)) > 0.001 * Units Then
                                    PocketLine = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(drillDiameter), Settings.Decs, , , TriState.False) & "_" &
                                                FormatNumber(SupportFunctions.ConvertToMeasure(drillDepth), Settings.Decs)
                                  Else
                                    PocketLine = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(drillDiameter), Settings.Decs, , , TriState.False) & "_" &
                                                FormatNumber(SupportFunctions.ConvertToMeasure(drillDepth), Settings.Decs)
                                  End If
                                Else
                                  ' An ordinary blind drill gets its depth and any angle suffix,
                                  ' for example HoleType, CutPlaneLayerName, "_" diameter, "_"
                                  ' depth, "_90.00".
                                  PocketLine = PocketLine & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(drillDepth), Settings.Decs) & FaceAngleStr
                                End If
                                ' A zero or negative depth produces no circle and leaves
                                ' FeatureCreated unchanged.
                                If Not drillDepth <= 0 Then
                                  ' The radius is half the diameter. The negative Thickness
                                  ' extrudes the circle against HolNorm, into the material.
                                  Dim HoleCir As New Circle(basePt, HolNorm, drillDiameter / 2)
                                  ' A layer record named PocketLine is added when LT.Has returns
                                  ' False, so each distinct name gets one layer.
                                  If Not LT.Has(PocketLine) Then
                                    layerID = New LayerTableRecord
                                    layerID.Name = PocketLine
                                    LT.Add(layerID)
                                    Trans.AddNewlyCreatedDBObject(layerID, True)
                                  End If
                                  HoleCir.Layer = PocketLine
                                  HoleCir.Thickness = -drillDepth
                                  BTR.AppendEntity(HoleCir)
                                  Trans.AddNewlyCreatedDBObject(HoleCir, True)
                                  ' The circle is reopened for write through Trans after being
                                  ' added to BTR, then moved by mat into its final position.
                                  HoleCir = Trans.GetObject(HoleCir.ObjectId, OpenMode.ForWrite)
                                  HoleCir.TransformBy(mat)
                                  Features.Add(HoleCir)
                                  FeatureCreated = True
                                End If
                              ElseIf HasTorus Then
                                'CASE 24653 & 23351
                                If TorBot.Count > 1 Then
                                  'CASE 24513
                                  FaceTop = facebb.GetMaximumPoint.Z
                                  ' With two tori, the Z of each torus centre is compared so the
                                  ' pair can be put in a fixed order before drawing.
                                  p1 = CType(TorCtr(1), Point3d)
                                  D1 = p1.Z
                                  p1 = CType(TorCtr(2), Point3d)
                                  D2 = p1.Z
                                  ' When the face top is at Z 0, the torus with the higher centre
                                  ' goes first. Otherwise the one with the lower centre goes
                                  ' first. With D1 = -2 and D2 = -10 and the face top at 0, 2 > 10
                                  ' is false, so there is no swap.
                                  If Abs(FaceTop - 0) < 0.001 * Units Then
                                    If FaceTop - D1 > FaceTop - D2 Then
                                      ' The first entry is appended to the end and then removed
                                      ' from the front. With two entries this swaps them, keeping
                                      ' all four parallel Collections aligned.
                                      TorBot.Add(TorBot(1))
                                      TorRad.Add(TorRad(1))
                                      TorCtr.Add(TorCtr(1))
                                      FaceCtr.Add(FaceCtr(1))
                                      TorBot.Remove(1)
                                      TorRad.Remove(1)
                                      TorCtr.Remove(1)
                                      FaceCtr.Remove(1)
                                    End If
                                  ElseIf FaceTop - D2 > FaceTop - D1 Then
                                    TorBot.Add(TorBot(1))
                                    TorRad.Add(TorRad(1))
                                    TorCtr.Add(TorCtr(1))
                                    FaceCtr.Add(FaceCtr(1))
                                    TorBot.Remove(1)
                                    TorRad.Remove(1)
                                    TorCtr.Remove(1)
                                    FaceCtr.Remove(1)
                                  End If
                                End If
                                ' drillDiameter now holds the torus minor radius. This round-over
                                ' radius is used for the name, the offset and the thickness.
                                drillDiameter = CDbl(TorRad(1))
                                ' The pocket-or-cutout choice reuses drillDepth as set by
                                ' DefineHole, compared with the full cut depth.
                                If Abs(depth - Abs(drillDepth)) > 0.001 * Units Then
                                  PocketLine = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(drillDiameter), Settings.Decs, , , TriState.False) & "_RND_" &
                                              FormatNumber(SupportFunctions.ConvertToMeasure(drillDiameter), Settings.Decs, , , TriState.False)
                                Else
                                  PocketLine = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(drillDiameter), Settings.Decs, , , TriState.False) & "_RND_" &
                                              FormatNumber(SupportFunctions.ConvertToMeasure(drillDiameter), Settings.Decs, , , TriState.False)
                                End If
                                ' The sign of the stored normal Z picks whether the round-over
                                ' circle faces -Z or +Z.
                                If TorBot(1) < 0.0 Then RoundStr = New Vector3d(0, 0, -1) Else RoundStr = New Vector3d(0, 0, 1)
                                p1 = CType(TorCtr(1), Point3d)
                                If RoundStr.Z < 0 Then
                                  ' The circle sits one radius beyond the torus centre along that
                                  ' direction.
                                  p1 = New Point3d(p1.X, p1.Y, p1.Z - drillDiameter)
                                Else
                                  p1 = New Point3d(p1.X, p1.Y, p1.Z + drillDiameter)
                                End If
                                ' A single torus keeps the full counterbore radius. With two tori
                                ' the radius is shrunk by the round-over radius.
                                If TorBot.Count = 1 Then
                                  NewBot = 0
                                Else
                                  NewBot = drillDiameter
                                End If
                                ' With cbDiameter 40 and a round-over radius of 3, two tori give a
                                ' circle radius of 40 / 2 - 3 = 17. A single torus gives 20.
                                Dim BotCir As New Circle(p1, RoundStr, cbDiameter / 2 - NewBot)
                                If Not LT.Has(PocketLine) Then
                                  layerID = New LayerTableRecord
                                  layerID.Name = PocketLine
                                  LT.Add(layerID)
                                  Trans.AddNewlyCreatedDBObject(layerID, True)
                                End If
                                BotCir.Layer = PocketLine
                                BotCir.Thickness = -drillDiameter
                                BTR.AppendEntity(BotCir)
                                Trans.AddNewlyCreatedDBObject(BotCir, True)
                                BotCir = Trans.GetObject(BotCir.ObjectId, OpenMode.ForWrite)
                                BotCir.TransformBy(mat)
                                Features.Add(BotCir)
                                ' The second torus always produces a CutOut name and always
                                ' shrinks its radius by its own minor radius.
                                If TorBot.Count > 1 Then 'CASE 24654
                                  drillDiameter = CDbl(TorRad(2))
                                  PocketLine = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(drillDiameter), Settings.Decs, , , TriState.False) & "_RND_" &
                                              FormatNumber(SupportFunctions.ConvertToMeasure(drillDiameter), Settings.Decs, , , TriState.False)
                                  If TorBot(2) < 0.0 Then RoundStr = New Vector3d(0, 0, -1) Else RoundStr = New Vector3d(0, 0, 1)
                                  p1 = CType(TorCtr(2), Point3d)
                                  If RoundStr.Z < 0 Then
                                    p1 = New Point3d(p1.X, p1.Y, p1.Z - drillDiameter)
                                  Else
                                    p1 = New Point3d(p1.X, p1.Y, p1.Z + drillDiameter)
                                  End If
                                  Dim BotCir2 As New Circle(p1, RoundStr, cbDiameter / 2 - drillDiameter)
                                  If Not LT.Has(PocketLine) Then
                                    layerID = New LayerTableRecord
                                    layerID.Name = PocketLine
                                    LT.Add(layerID)
                                    Trans.AddNewlyCreatedDBObject(layerID, True)
                                  End If
                                  BotCir2.Layer = PocketLine
                                  BotCir2.Thickness = -drillDiameter
                                  BTR.AppendEntity(BotCir2)
                                  Trans.AddNewlyCreatedDBObject(BotCir2, True)
                                  BotCir2 = Trans.GetObject(BotCir2.ObjectId, OpenMode.ForWrite)
                                  BotCir2.TransformBy(mat)
                                  Features.Add(BotCir2)
                                End If
                                FeatureCreated = True
                              End If
                              ' CurvePosition above 1 adds a second, wider circle for the
                              ' counterbore. It is built from cbDiameter and cbDepth.
                              If CurvePosition > 1 Then
                                ' Re-anchoring applies only when the counterbore spans the whole
                                ' cut (depth equals cbDepth within 0.001 * Units).
                                If FeatInFeat And Abs(depth - cbDepth) < 0.001 * Units Then
                                  If Info.TouchesBottom And Info.TouchesTop Then
                                    ' The Hole-or-CutOut choice here tests drillDiameter against
                                    ' MaxDrillDiameter, while the name itself shows cbDiameter.
                                    If drillDiameter > Settings.MaxDrillDiameter Then
                                      PocketLine = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cbDiameter), Settings.Decs, , , TriState.False) & "_" &
                                                  FormatNumber(SupportFunctions.ConvertToMeasure(cbDepth), Settings.Decs)
                                    Else
                                      PocketLine = "Hole" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cbDiameter), Settings.Decs, , , TriState.False) & "_Thru"
                                    End If
                                    basePt = New Point3d(basePt.X, basePt.Y, solextents.MaxPoint.Z)
                                    HolNorm = New Vector3d(0, 0, 1)
                                    cbDepth = Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)
                                  Else
                                    ' A counterbore touching the top but not starting there is
                                    ' stretched up to the top. For example, basePt Z -3 and
                                    ' cbDepth 5 give cbDepth 8 from the top.
                                    If Info.TouchesTop And Not Abs(basePt.Z - solextents.MaxPoint.Z) < 0.001 Then
                                      cbDepth = Abs(basePt.Z) + cbDepth
                                      basePt = New Point3d(basePt.X, basePt.Y, solextents.MaxPoint.Z)
                                    End If
                                    If drillDiameter > Settings.MaxDrillDiameter Then
                                      PocketLine = "Pktcutout" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cbDiameter), Settings.Decs, , , TriState.False) & "_" &
                                                  FormatNumber(SupportFunctions.ConvertToMeasure(cbDepth), Settings.Decs)
                                    Else
                                      PocketLine = "Hole" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cbDiameter), Settings.Decs, , , TriState.False) & "_" &
                                                  FormatNumber(SupportFunctions.ConvertToMeasure(cbDepth), Settings.Decs)
                                    End If
                                  End If
                                Else
                                  ' Outside that case, a counterbore as deep as the solid is a
                                  ' through hole or cutout. Otherwise it is a pocket named with
                                  ' its depth.
                                  If Abs(cbDepth - Abs(solextents.MaxPoint.Z - solextents.MinPoint.Z)) < 0.001 * Units Then
                                    If cbDiameter > Settings.MaxDrillDiameter Then
                                      PocketLine = "CutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cbDiameter), Settings.Decs, , , TriState.False) & "_" &
                                                  FormatNumber(SupportFunctions.ConvertToMeasure(cbDepth), Settings.Decs)
                                    Else
                                      PocketLine = "Hole" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cbDiameter), Settings.Decs, , , TriState.False) & "_Thru"
                                    End If
                                  ElseIf cbDiameter > Settings.MaxDrillDiameter Then
                                    PocketLine = "PktCutOut" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cbDiameter), Settings.Decs, , , TriState.False) & "_" &
                                                FormatNumber(SupportFunctions.ConvertToMeasure(cbDepth), Settings.Decs)
                                  Else
                                    PocketLine = "Hole" & CutPlaneLayerName & "_" & FormatNumber(SupportFunctions.ConvertToMeasure(cbDiameter), Settings.Decs, , , TriState.False) & "_" &
                                                FormatNumber(SupportFunctions.ConvertToMeasure(cbDepth), Settings.Decs)
                                  End If
                                End If
                                ' The radius shrink applies only when two tori were found,
                                ' matching the round-over circles above.
                                If Not HasTorus Or (HasTorus And TorBot.Count = 1) Then
                                  NewBot = 0
                                Else
                                  NewBot = drillDiameter
                                End If
                                Dim BeginCir As New Circle(basePt, HolNorm, cbDiameter / 2 - NewBot)
                                If Not LT.Has(PocketLine) Then
                                  layerID = New LayerTableRecord
                                  layerID.Name = PocketLine
                                  LT.Add(layerID)
                                  Trans.AddNewlyCreatedDBObject(layerID, True)
                                End If
                                BeginCir.Layer = PocketLine
                                ' As with the drill circle, the negative thickness extrudes
                                ' against HolNorm by the counterbore depth.
                                BeginCir.Thickness = -cbDepth
                                BTR.AppendEntity(BeginCir)
                                Trans.AddNewlyCreatedDBObject(BeginCir, True)
                                BeginCir = Trans.GetObject(BeginCir.ObjectId, OpenMode.ForWrite)
                                BeginCir.TransformBy(mat)
                                Features.Add(BeginCir)
                                FeatureCreated = True
                              End If
                            End If
                          End If
                        End If
                      End Using
                    End If
                  End Using
                  LoopCount += 1
                Next

                ' The face is recorded as consumed even if no circle was made. Later faces whose
                ' neighbouring edge touches it are then skipped.
                If Not cbpFaces.Contains(counter) Then cbpFaces.Add(counter, CStr(counter), Nothing, Nothing)
              End If
            Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
            End Try
          End Using
        End If
        counter += 1
      Next
      If FeatureCreated Then
        ' completed needs a created feature and either every face consumed or, for solids under 5
        ' faces, at least two. A 4-face solid with 2 faces recorded qualifies.
        If (cbpFaces.Count = drillBrep.Faces.Count) Or (cbpFaces.Count >= 2 And drillBrep.Faces.Count < 5) Then
          completed = True
        End If
      Else
        ' With no feature made, CamLock is cleared, so a solid classified but not drawn does not
        ' report it.
        CamLock = False
      End If
    End Using
    ' Only the last bounding block assigned to facebb is disposed here.
    If Not IsNothing(facebb) Then facebb.Dispose()
  End Sub
#End Region

End Class
