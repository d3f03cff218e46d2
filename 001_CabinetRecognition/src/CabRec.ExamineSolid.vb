Imports drareDex.clsSystemInterface
Imports System.Collections.ObjectModel


Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.BoundaryRepresentation


Partial Public Class CabRec

#Region "Collections"

#End Region

    '-----------Pre-Process checks------------------------
#Region "Pre-Process Checks"

    '-----------------------------------------------------
    '-----------------------------------------------------
    Private Function ExamineSolid(ByRef sol As Solid3d _
                           , ByVal maxthickness As Double _
                           , ByVal minthickness As Double _
                           , ByVal TopH As Hatch _
                           , ByVal Exists As Boolean _
                           , ByVal CubeLimit As Double _
                           , ByRef hasBoss As Boolean _
                           , ByRef Rounded As Boolean) As CabFeatures
        '------------------------------------------------------------------------------------
        '
        ' Welcome to the part constructor. You are like running a production line
        ' here. Your role is to strip materials which are not generally useful from the
        ' incoming cabinet part and to mark them clearly with the definitive dimensions,
        ' volume, type of cabinet part and other defining properties.
        ' This primary consistent, well prepared and well kept data will be used by the
        ' cabinet construction process to build more complex parts when
        ' orders are submitted.
        ' All traces of non relevant data are scrubbed off to avoid confusion and duplication
        ' of the Csol class. It will become a true daughter class with only the relevant
        ' information you have found for every part in the cabinet. If there are any
        ' problems with the data input, please look for errors upstream in the assembly process.
        '
        ' Your sources of information are all available with the understanding that the 
        ' incoming cabinet part (SOL3d) is in fact a cabinet part and you should know the
        ' "pattern" of a part so that you are not mislead by rogue rendering, or other 
        ' non-feature elements.
        ' 
        '------------------------------------------------------------------------------------

        Dim BoundBlock As Extents3d
        '
        Dim ReturnFeatures As CabFeatures
        '
        Dim TopFceIndex As Integer
        Dim BotFceIndex As Integer
        Dim TopFcePlane As Plane = Nothing
        Dim BotFcePlane As Plane = Nothing

        Dim TopEdgePerimeter As Double = 0

        Dim topEdgeCol As Collection
        Dim botEdgeCol As Collection

        Dim TopLoopCnt As Integer
        Dim BotLoopCnt As Integer
        Dim TopArea As Double
        Dim BotPerimeter As Double
        Dim BotArea As Double
        Dim TopFace As BoundaryRepresentation.Face
        '
        Dim brepEnt As Brep
        Dim foundByAppearance As Boolean
        Dim lngSideVector As Vector3d
        Dim fPlane As Plane = Nothing
        Dim OriginToFlatMat As Matrix3d = Matrix3d.Identity
        Dim Flipped As Boolean
        '
        Dim rotFceplane As Plane = Nothing
        '
        Dim FlatWithXAxis As Boolean = False
        ' Principal check variable for thickness of solid
        Dim SolidThickness As Double = 0.0
        'relocated fullpathid
        Dim pathIds(0) As ObjectId
        Dim fullPath As FullSubentityPath

        ' Result is 1 only when the part passes every check and both outer faces are parallel to
        ' XY; every rejection returns Result 0. Once flattenSolid has run, sol stays transformed,
        ' so rejections from the thickness check onward carry OriginToFlatMat instead of the
        ' identity.
        Try

            Try

                ' If reading the extents throws, the part is rejected before anything is changed.
                BoundBlock = sol.GeometricExtents

            Catch ex As System.Exception
                ReturnFeatures = New CabFeatures()
                ReturnFeatures.OriginToFlatMat = Matrix3d.Identity
                ReturnFeatures.Result = 0
                Return ReturnFeatures
            End Try

            pathIds(0) = sol.ObjectId
            ' A Null subentity id makes the path refer to the whole solid.
            fullPath = New FullSubentityPath(pathIds, New SubentityId(SubentityType.Null, IntPtr.Zero))
            brepEnt = New Brep(fullPath)

            ' This Brep describes the solid before flattening. It is released here, and a new one
            ' is built from the flattened solid below.
            Using (brepEnt)
                GetLongestSideRotationVector(sol, brepEnt, lngSideVector, fPlane, foundByAppearance, FlatWithXAxis)
            End Using

            ' Without a recognised long side nothing has been transformed, so the identity matrix
            ' is returned.
            If Not foundByAppearance Then
                ReturnFeatures = New CabFeatures()
                ReturnFeatures.OriginToFlatMat = Matrix3d.Identity
                ReturnFeatures.Result = 0
                Exit Try
            End If

            ' flattenSolid transforms sol in place, so every measurement after this is in the flat
            ' frame.
            flattenSolid(sol, lngSideVector, fPlane, OriginToFlatMat, TopH, Exists, Flipped, FlatWithXAxis)

            'Setting Flatten face plane data.
            rotFceplane = fPlane.Clone()
            ' The clone is returned as RotFcePlane, so the original plane can be disposed here.
            fPlane.Dispose()

            ' The extents are read again because the solid has moved. Thickness is the Z span of
            ' the flattened box.
            BoundBlock = sol.GeometricExtents

            SolidThickness = System.Math.Abs(BoundBlock.MaxPoint.Z - BoundBlock.MinPoint.Z)

            ' The accepted range is above minthickness up to and including maxthickness. Example:
            ' with limits 12 and 25, thicknesses 12 and 25.1 are rejected, while 18 and 25 pass.
            If SolidThickness > maxthickness Or SolidThickness <= minthickness Then

                ReturnFeatures = New CabFeatures()
                ReturnFeatures.OriginToFlatMat = OriginToFlatMat
                ReturnFeatures.Result = 0
                Exit Try
            End If
            'Checking solid length width of the solid and the cube limit.
            If CheckCubeLimit(sol, CubeLimit) Then
                ReturnFeatures = New CabFeatures()
                ReturnFeatures.OriginToFlatMat = OriginToFlatMat
                ReturnFeatures.Result = 0
                Exit Try
            End If

            ' initialise collection object that receives the individual features on the upper face of the part
            _CurrentFlatEntities = New Collection
            '
            'initialize collection that receives slices of boxes which represents the number of stepped surfaces
            _ZSliceLevels = New Collection


            'Check IF ROUNDED EDGE PRESENT
            Rounded = IsRounded(sol, BoundBlock.MaxPoint.Z, BoundBlock.MinPoint.Z)
            ' The value is kept in a field as well as returned through the ByRef argument.
            _Rounded = Rounded

            ' Return the solid as a Brep object and work out the indices to the top and
            ' bottom face. Faces in a Brep are made up of a first order loop or series of
            ' entities which is closed and return in a clockwise or counterclockwise
            ' direction depending whether its external or an internal perimeter. If
            ' the face is not planar, then the perimeter is calculated via the majority
            ' rule.
            '
            brepEnt = New Brep(sol)

            Using (brepEnt)


                If Not GetTopBotFceIndices(brepEnt, BoundBlock, TopFceIndex, BotFceIndex,
                                       TopFcePlane, BotFcePlane, TopEdgePerimeter, TopArea,
                                       BotPerimeter, BotArea, hasBoss, Rounded) Then

                    ReturnFeatures = New CabFeatures()
                    ReturnFeatures.OriginToFlatMat = OriginToFlatMat
                    ReturnFeatures.Result = 0
                    Exit Try
                End If

                'Checking whether top and bottom face are parallel to base plane.
                If System.Math.Abs(System.Math.Abs(TopFcePlane.Normal.Z) - 1) < 0.0001 And _
                    System.Math.Abs(System.Math.Abs(BotFcePlane.Normal.Z) - 1) < 0.0001 Then

                    'defering face from brep for top and bottom 
                    Dim suppressPanelsTemp As Boolean = Settings.SuppressPanels
                    ' SuppressPanels is a shared setting. Rounded parts have it forced on only
                    ' while their outlines are read, and then the old value is put back.
                    If Rounded Then Settings.SuppressPanels = True

                    Try
                    TopFace = brepEnt.Faces(TopFceIndex)

                    Using (TopFace)

                        'Gettitng loops in the top face.
                        TopLoopCnt = TopFace.Loops.Count

                        'Getting face boundary entities
                        topEdgeCol = GetFacePlines(TopFace, TopFcePlane, BoundBlock, hasBoss, True, Rounded)

                    End Using



                    'Deferring botface
                    TopFace = brepEnt.Faces(BotFceIndex)

                    ' The TopFace variable is reused for the bottom face; each face is disposed by
                    ' its own Using block.
                    Using (TopFace)

                        'Gettitng loops in the bottom face.
                        BotLoopCnt = TopFace.Loops.Count

                        'Getting face boundary entities
                        botEdgeCol = GetFacePlines(TopFace, BotFcePlane, BoundBlock, hasBoss, False, Rounded)

                    End Using

                    Finally
                        Settings.SuppressPanels = suppressPanelsTemp
                    End Try

                    ' This runs after the restore, so with either open-shape setting on,
                    ' SuppressPanels is left False beyond this call.
                    If Settings.OutSideOpenShape Or Settings.OutSideSplitOpenShape Then Settings.SuppressPanels = False

                    ReturnFeatures = New CabFeatures()
                    ReturnFeatures.Result = 1
                    ' Clones are stored because the local planes are disposed just below.
                    ReturnFeatures.TopFcePlane = TopFcePlane.Clone()
                    ReturnFeatures.BotFcePlane = BotFcePlane.Clone()
                    ReturnFeatures.TopPerimeter = TopEdgePerimeter
                    ReturnFeatures.TopArea = TopArea
                    ReturnFeatures.BotPerimeter = BotPerimeter
                    ReturnFeatures.BotArea = BotArea
                    ' Both indices refer to the Brep of the flattened solid, so they hold only
                    ' while sol keeps this orientation.
                    ReturnFeatures.TopFceIndex = TopFceIndex
                    ReturnFeatures.BotfceIndex = BotFceIndex
                    ReturnFeatures.TopLoopCnt = TopLoopCnt
                    ReturnFeatures.BotLoopCnt = BotLoopCnt
                    ReturnFeatures.TopFeatCnt = 0
                    ReturnFeatures.BotFeatCnt = 0
                    ReturnFeatures.ThruFeatCnt = 0
                    ReturnFeatures.TopEntCol = topEdgeCol
                    ReturnFeatures.BotEntCol = botEdgeCol
                    ReturnFeatures.OriginToFlatMat = OriginToFlatMat
                    ReturnFeatures.thickness = SolidThickness
                    ' Mass properties are read after flattening, so the centroid is in the flat
                    ' frame.
                    ReturnFeatures.Centroid = sol.MassProperties.Centroid
                    ReturnFeatures.Volume = sol.MassProperties.Volume
                    ReturnFeatures.Extents = sol.GeometricExtents
                    ReturnFeatures.MomentsOfInertia = sol.MassProperties.MomentsOfInertia
                    ReturnFeatures.lngSideVector = lngSideVector
                    ReturnFeatures.Flipped = Flipped
                    ReturnFeatures.RotFcePlane = rotFceplane
                    TopFcePlane.Dispose()
                    BotFcePlane.Dispose()

                    ReturnFeatures.FlattenedWithXAxisSymbol = FlatWithXAxis

                Else
                    ReturnFeatures = New CabFeatures()
                    ReturnFeatures.OriginToFlatMat = OriginToFlatMat
                    ReturnFeatures.Result = 0
                End If
            End Using

        Catch ex As System.Exception
            ReturnFeatures = New CabFeatures()
            ReturnFeatures.OriginToFlatMat = OriginToFlatMat
            ReturnFeatures.Result = 0
        End Try

        Return ReturnFeatures

    End Function

    ''' <summary>
    ''' Finds the transform that lays sol flat, with its long side along X, the chosen face up and
    ''' its box corner at the origin, then applies it. The editor UCS is used as a scratch frame and
    ''' is set back to world on normal exit. OriginToFlatMat and Flipped are outputs.
    ''' </summary>
    Private Sub flattenSolid(ByRef sol As Solid3d,
                             ByVal lngSideVector As Vector3d,
                             ByVal fPlane As Plane,
                             ByRef OriginToFlatMat As Matrix3d,
                             ByVal fceHatch As Hatch,
                             ByVal Exists As Boolean,
                             ByRef Flipped As Boolean,
                             ByVal FoundXAxisSymbol As Boolean)


        Dim propData As Solid3dMassProperties
        Dim BoundBlock As Extents3d
        Dim tempPnt As Point3d
        Dim origin As Point3d
        Dim perimeterPerm As Point3dCollection = New Point3dCollection
        'matric for transformation
        Dim transMat As Matrix3d = New Matrix3d
        ' Set up variable to hold a displacement vector
        Dim disp As Vector3d
        Dim vec1 As Vector2d
        Dim pNorm As Vector3d
        Dim ucsMat As Matrix3d
        Dim ucsInitOriginPnt As Point3d
        Dim ucsXaxisVec As Vector3d
        Dim ucsYaxisVec As Vector3d
        Dim vec As Vector2d
        Dim rotAngle As Double
        Dim WCSOrigin As Point3d
        Dim WCSXaxisVec As Vector3d
        Dim WCSZaxisVec As Vector3d
        Dim WCSYaxisVec As Vector3d
        Dim WCSPOP As CoordinateSystem3d
        Dim centriod As Point3d
        Dim minPerimeter As Double
        Dim maxPerimeter As Double
        Dim tolFact As Double = 1.0
        Dim dec As Integer
        Dim handle As String
        Dim reverseCut As Boolean = False

        Try

            ' tolFact becomes 10^-Decs, e.g. Decs 3 gives 0.001. With Decs below 1 the loop does
            ' not run and tolFact stays 1.
            tolFact = 1
            ' set up a tolerance factor
            For dec = 1 To Settings.Decs
                tolFact = tolFact * 0.1
            Next

            ' The handle is the key looked up in Settings.ReverseSolids.
            handle = sol.Handle.ToString

            'Reset the current coordinate system back to WCS'.
            ED.CurrentUserCoordinateSystem = Matrix3d.Identity

            'Initial
            WCSPOP = ED.CurrentUserCoordinateSystem.CoordinateSystem3d
            WCSOrigin = WCSPOP.Origin
            WCSXaxisVec = WCSPOP.Xaxis
            WCSYaxisVec = WCSPOP.Yaxis
            WCSZaxisVec = WCSPOP.Zaxis

            'propData contains solid massproperties.
            propData = sol.MassProperties
            centriod = propData.Centroid

            '===========================================================================================================================================
            'Flatten solid when the sktech feature exists.

            'Getting origin of the solid
            tempPnt = fPlane.PointOnPlane

            ' the Z axis, the origin and a X axis while retaining the Y orientation (right hand rule).
            'We have tempPnt which is the origin of the solid.
            'Setting the UCS point.
            ucsInitOriginPnt = WCSOrigin

            ' This vector is fPlaneNormal where the Z axis of the UCS will be.
            pNorm = fPlane.Normal

            ' Calculate the GetPerpendicularVector, from the CrossProduct of pNorm and the GetPerpendicularVector (this is so the 
            ' X + Y axes + origin followed the right hand rule).
            ucsXaxisVec = pNorm.GetPerpendicularVector
            ucsYaxisVec = pNorm.CrossProduct(ucsXaxisVec)

            ' Only the axes change here. The origin stays at the world origin until the
            ' displacement to the fPlane point below.
            ED.CurrentUserCoordinateSystem = _
              Matrix3d.AlignCoordinateSystem(WCSOrigin, WCSXaxisVec, WCSYaxisVec, WCSZaxisVec, _
                                             ucsInitOriginPnt, ucsXaxisVec, ucsYaxisVec, pNorm)

            ' Check to see the transformation - AutoCAD will be having its UCS align to the arrow icon when it is changed
            ucsMat = ED.CurrentUserCoordinateSystem


            'Check for SketchData
            If (Settings.ReverseCutSide And Not Settings.HMIApplication) Or _
                (Settings.RetainSketchData And PartSketchDictionary.Count > 0) Then

                ' reverseCut ends True only when exactly one of the two axis components changed,
                ' so a frame whose X and Y both changed counts as not reversed. The compare is
                ' exact, with no tolerance.
                If WCSXaxisVec.X <> ucsMat.CoordinateSystem3d.Xaxis.X Then
                    reverseCut = True
                End If

                If WCSYaxisVec.Y <> ucsMat.CoordinateSystem3d.Yaxis.Y Then
                    If Not reverseCut Then
                        reverseCut = True
                    Else
                        reverseCut = False
                    End If
                End If
            End If


            ' Create the displacement vector to the POP using the origin of the UCS
            disp = New Vector3d(tempPnt.X, tempPnt.Y, tempPnt.Z)

            ' And now a displacement matrix
            transMat = Matrix3d.Displacement(disp)

            ' PreMultiply to get what we need
            ED.CurrentUserCoordinateSystem = _
              ED.CurrentUserCoordinateSystem.PreMultiplyBy(transMat)

            ' Now align the angel.
            ucsMat = ED.CurrentUserCoordinateSystem

            WCSPOP = ucsMat.CoordinateSystem3d
            WCSOrigin = WCSPOP.Origin
            WCSXaxisVec = WCSPOP.Xaxis
            WCSYaxisVec = WCSPOP.Yaxis
            WCSZaxisVec = WCSPOP.Zaxis

            'Now rotating the part based on lagest side vector
            'Aligining UCS for the length side of the part.
            vec = New Vector2d(1.0, 0)
            vec1 = New Vector2d(lngSideVector.X, lngSideVector.Y)
            ' GetAngleTo returns an unsigned angle from 0 to pi, so the sign is taken from Y.
            ' Example: a long side of (1,1) gives pi/4, which becomes -pi/4.
            rotAngle = vec.GetAngleTo(vec1)
            If vec1.Y > 0 Then
                rotAngle = -rotAngle
            End If
            transMat = Matrix3d.Rotation(rotAngle, WCSZaxisVec, WCSOrigin)
            ED.CurrentUserCoordinateSystem = ED.CurrentUserCoordinateSystem.PreMultiplyBy(transMat)

            ucsMat = ED.CurrentUserCoordinateSystem
            WCSPOP = ucsMat.CoordinateSystem3d

            ' Setting UCS now

            'Capture the extent to calculate displacement vector to align with the X and Y axis.
            Dim tempSol As Solid3d = sol.Clone
            ' Measuring a disposable clone leaves sol unchanged until the single TransformBy at
            ' the end. The extents come out in UCS coordinates.
            tempSol.TransformBy(ucsMat.Inverse)
            BoundBlock = tempSol.GeometricExtents
            tempSol.Dispose()

            ' And the origin point
            origin = centriod.TransformBy(ucsMat.Inverse)

            'Setting Z-level for solid.
            minPerimeter = System.Math.Abs(origin.Z - BoundBlock.MinPoint.Z)
            maxPerimeter = System.Math.Abs(origin.Z - BoundBlock.MaxPoint.Z)

            ' With sketch data kept, only reverseCut decides the half-turn. The hatch, appearance
            ' and centroid tests and the box corner check below are all skipped on this path.
            If Settings.RetainSketchData And PartSketchDictionary.Count > 0 Then

                If reverseCut Then

                    ' Z angle (Move from the left face to the right face)
                    transMat = Matrix3d.Rotation(Math.PI, WCSPOP.Xaxis, WCSPOP.Origin)

                    ' PreMultiply to get what we need
                    ED.CurrentUserCoordinateSystem = _
                      ED.CurrentUserCoordinateSystem.PreMultiplyBy(transMat)

                    ' Now align the angel.
                    ucsMat = ED.CurrentUserCoordinateSystem

                    WCSPOP = ucsMat.CoordinateSystem3d

                    ' Setting UCS now

                    'Capture the extent to calculate displacement vector to align with the X and Y axis.
                    Dim tempSol2 As Solid3d = sol.Clone
                    tempSol2.TransformBy(ucsMat.Inverse)
                    BoundBlock = tempSol2.GeometricExtents
                    tempSol2.Dispose()

                    ' And the origin point
                    origin = centriod.TransformBy(ucsMat.Inverse)

                End If

            Else
                'Here we will be flipping side based on whether the top boss plate is payed or not.
                If Exists Then
                    'Here we are getting only the value of x and y for checking because before we have translate the point to center.
                    Dim pop As Point3d = fceHatch.GetPlane.PointOnPlane.TransformBy(ucsMat.Inverse)

                    'Checking the part needs flipping
                    If System.Math.Abs(pop.Z - BoundBlock.MaxPoint.Z) < 0.0001 Then
                        'it is normal hence nothiing to change
                        Flipped = False
                        ' Making the two distances equal stops the centroid test below from
                        ' turning the part once the hatch has been found on top.
                        minPerimeter = maxPerimeter
                    Else
                        'set status that we flipped the part
                        Flipped = True
                    End If
                Else
                    ' In this branch Flipped is only ever set True; otherwise it keeps the value
                    ' passed in.
                    If globalfoundByAppearanceRec Then
                        Dim brepEntity As Brep
                        Dim pathIds(0) As ObjectId
                        Dim FullPath As FullSubentityPath
                        pathIds(0) = sol.ObjectId
                        FullPath = New FullSubentityPath(pathIds, New SubentityId(SubentityType.Null, IntPtr.Zero))
                        brepEntity = New Brep(FullPath)

                        Using (brepEntity)
                            Dim bottomplane As BoundaryRepresentation.Face = brepEntity.Faces(globalfoundByAppearanceRecFaceInx)
                            Using (bottomplane)

                                'Transform the bottom plane point based on the ucs matrix.
                                Dim tempBottom_Point As Point3d = bottomplane.BoundBlock.GetMaximumPoint
                                tempBottom_Point = tempBottom_Point.TransformBy(ucsMat.Inverse)
                                origin = centriod.TransformBy(ucsMat.Inverse)
                                ' If the bottom face's box maximum lies below the centroid in UCS
                                ' Z, the part is turned over.
                                If tempBottom_Point.Z < origin.Z Then
                                    Flipped = True
                                End If
                            End Using
                        End Using
                    Else
                        If Settings.ReverseCutSide Then
                            If Settings.ReverseSolids.Contains(handle) Then
                                Flipped = True
                                ' A listed solid is flipped unless its centroid sits farther from
                                ' the bottom of the box than from the top. In that case swapping
                                ' the values keeps the test below from rotating it. An unlisted
                                ' solid gets the opposite outcome, so the list inverts the
                                ' default. When the two distances agree within 1e-8, a listed
                                ' solid stays flipped.
                                If Math.Abs(minPerimeter - maxPerimeter) > 0.00000001 Then
                                    If minPerimeter > maxPerimeter Then
                                        Flipped = False
                                        Dim temp As Double = minPerimeter
                                        minPerimeter = maxPerimeter
                                        maxPerimeter = temp
                                    End If
                                End If

                            End If
                        End If
                    End If
                End If
                ' Moving the part based on the max perimeter or min perimeter.
                If Flipped Or Math.Abs(minPerimeter - maxPerimeter) > 0.00000001 Then

                    ' When the part is marked Flipped and reverseCut is also set, no rotation is
                    ' made here and Flipped stays True.
                    If Not (Flipped And reverseCut) Then
                        If Flipped Or minPerimeter > maxPerimeter Then
                            ' Z angle (Move from the left face to the right face)
                            transMat = Matrix3d.Rotation(Math.PI, WCSPOP.Xaxis, WCSPOP.Origin)

                            ' PreMultiply to get what we need
                            ED.CurrentUserCoordinateSystem = _
                              ED.CurrentUserCoordinateSystem.PreMultiplyBy(transMat)

                            ' Now align the angel.
                            ucsMat = ED.CurrentUserCoordinateSystem

                            WCSPOP = ucsMat.CoordinateSystem3d

                            ' Setting UCS now

                            'Capture the extent to calculate displacement vector to align with the X and Y axis.
                            Dim tempSol2 As Solid3d = sol.Clone
                            tempSol2.TransformBy(ucsMat.Inverse)
                            BoundBlock = tempSol2.GeometricExtents
                            tempSol2.Dispose()

                            ' And the origin point
                            origin = centriod.TransformBy(ucsMat.Inverse)
                            ' Flipped also becomes True when the turn came from the centroid test
                            ' alone.
                            Flipped = True

                        ElseIf Not Exists And globalfoundByAppearanceRec Then
                            ' tempPnt is the fPlane point in world coordinates. Once it is in UCS
                            ' coordinates, the part is turned over if the point lies more than
                            ' 0.0001 below the top of the box.
                            tempPnt = tempPnt.TransformBy(ucsMat.Inverse)
                            If Math.Abs(tempPnt.Z - BoundBlock.MaxPoint.Z) > 0.0001 And _
                                tempPnt.Z < BoundBlock.MaxPoint.Z Then

                                transMat = Matrix3d.Rotation(Math.PI, WCSPOP.Xaxis, WCSPOP.Origin)

                                ' PreMultiply to get what we need
                                ED.CurrentUserCoordinateSystem = _
                                    ED.CurrentUserCoordinateSystem.PreMultiplyBy(transMat)

                                ' Now align the angel.
                                ucsMat = ED.CurrentUserCoordinateSystem

                                WCSPOP = ucsMat.CoordinateSystem3d

                                ' Setting UCS now

                                'Capture the extent to calculate displacement vector to align with the X and Y axis.
                                Dim tempSol2 As Solid3d = sol.Clone
                                tempSol2.TransformBy(ucsMat.Inverse)
                                BoundBlock = tempSol2.GeometricExtents
                                tempSol2.Dispose()

                                ' And the origin point
                                origin = centriod.TransformBy(ucsMat.Inverse)
                                Flipped = True
                            End If
                        End If
                    End If


                Else

                    If Not Exists Then
                        'point moved from center to 0,0.00
                        tempPnt = tempPnt.TransformBy(ucsMat.Inverse)
                        ' This is the same test as above, for a part whose centroid is centred in
                        ' Z and that has no hatch.
                        If Math.Abs(tempPnt.Z - BoundBlock.MaxPoint.Z) > 0.0001 And _
                            tempPnt.Z < BoundBlock.MaxPoint.Z Then

                            transMat = Matrix3d.Rotation(Math.PI, WCSPOP.Xaxis, WCSPOP.Origin)

                            ' PreMultiply to get what we need
                            ED.CurrentUserCoordinateSystem = _
                                ED.CurrentUserCoordinateSystem.PreMultiplyBy(transMat)

                            ' Now align the angel.
                            ucsMat = ED.CurrentUserCoordinateSystem

                            WCSPOP = ucsMat.CoordinateSystem3d

                            ' Setting UCS now

                            'Capture the extent to calculate displacement vector to align with the X and Y axis.
                            Dim tempSol2 As Solid3d = sol.Clone
                            tempSol2.TransformBy(ucsMat.Inverse)
                            BoundBlock = tempSol2.GeometricExtents
                            tempSol2.Dispose()

                            ' And the origin point
                            origin = centriod.TransformBy(ucsMat.Inverse)
                            Flipped = True
                        End If
                    End If
                End If

                'Cheking depth of the solid as minimum point and maximum point for perimeter.
                'This is helping for a condition when the part is flipped and lies on minperimeterplane.
                If Math.Abs(origin.DistanceTo(BoundBlock.MaxPoint) - _
                                origin.DistanceTo(BoundBlock.MinPoint)) > tolFact And _
                                    origin.DistanceTo(BoundBlock.MaxPoint) < origin.DistanceTo(BoundBlock.MinPoint) Then
                    ' Z angle (because of the of setting the thickness)
                    transMat = Matrix3d.Rotation(Math.PI, WCSPOP.Zaxis, BoundBlock.MinPoint)

                    ' PreMultiply to get what we need
                    ED.CurrentUserCoordinateSystem = _
                      ED.CurrentUserCoordinateSystem.PreMultiplyBy(transMat)

                    ' Now align the angel.
                    ucsMat = ED.CurrentUserCoordinateSystem

                    WCSPOP = ucsMat.CoordinateSystem3d

                    ' Setting UCS now

                    'Capture the extent to calculate displacement vector to align with the X and Y axis.
                    Dim tempSol2 As Solid3d = sol.Clone
                    tempSol2.TransformBy(ucsMat.Inverse)
                    BoundBlock = tempSol2.GeometricExtents
                    tempSol2.Dispose()

                    ' And the origin point
                    origin = centriod.TransformBy(ucsMat.Inverse)

                End If

            End If

            ' Create the displacement vector to the POP using the origin of the UCS
            disp = New Vector3d(BoundBlock.MinPoint.X, BoundBlock.MinPoint.Y, BoundBlock.MaxPoint.Z)
            ' Vector TransformBy applies only the rotation part of ucsMat, which is what moving
            ' the origin needs. The UCS origin lands on the box corner (min X, min Y, max Z), so
            ' after flattening the part lies in X >= 0, Y >= 0, Z <= 0 with its up face on Z = 0.
            ' Example: UCS extents (2,3,-5) to (800,400,13) give a flat part spanning X 0..798, Y
            ' 0..397, Z -18..0.
            disp = disp.TransformBy(ucsMat)

            ' And now a displacement matrix
            transMat = Matrix3d.Displacement(disp)

            ' PreMultiply to get what we need
            ED.CurrentUserCoordinateSystem = _
              ED.CurrentUserCoordinateSystem.PreMultiplyBy(transMat)

            ' Setting UCS NOW FOR FLATTENING AND setting others like panels etc.
            ucsMat = ED.CurrentUserCoordinateSystem

            ' The inverse of the final UCS maps world coordinates into the flat frame.
            ' ExamineSolid returns it as OriginToFlatMat.
            OriginToFlatMat = ucsMat.Inverse


            'Aligning the part to the X symbol direction (HMI application only).
            If Settings.HMIApplication And FoundXAxisSymbol Then

                Dim AxisVector As Vector3d
                Dim newvector As Vector3d
                Dim vecSL As Vector2d
                Dim axisAngl As Double
                Dim cross As Vector3d
                Dim tmat As Matrix3d
                'Getting symbol direction value from the variable.
                Select Case Settings.XSymbolDirection
                    ' Any other XSymbolDirection leaves vec at (1,0) from the long-side step.
                    Case 0
                        vec = New Vector2d(1, 0)
                    Case 90
                        vec = New Vector2d(0, 1)
                    Case 180
                        vec = New Vector2d(-1, 0)
                    Case 270
                        vec = New Vector2d(0, -1)
                End Select

                ' lngSideVector is passed by value, so expressing it in the flat frame here does
                ' not reach the caller.
                lngSideVector = lngSideVector.TransformBy(OriginToFlatMat)
                AxisVector = New Vector3d(vec.X, vec.Y, 0)
                newvector = New Vector3d(lngSideVector.X, lngSideVector.Y, 0)
                vecSL = New Vector2d(newvector.X, newvector.Y)
                ' This angle is also unsigned; the Z of the cross product supplies the direction.
                axisAngl = vecSL.GetAngleTo(vec)

                'Check for arc direction, which may rotating the part opposite side.
                cross = newvector.CrossProduct(AxisVector)
                If cross.Z < 0 Then
                    axisAngl = -axisAngl
                End If

                tmat = Matrix3d.Rotation(axisAngl, WCSZaxisVec, WCSOrigin)

                ED.CurrentUserCoordinateSystem = ED.CurrentUserCoordinateSystem.PreMultiplyBy(tmat)

                ucsMat = ED.CurrentUserCoordinateSystem
                WCSPOP = ucsMat.CoordinateSystem3d

                ' Setting UCS now

                'Capture the extent to calculate displacement vector to align with the X and Y axis.
                Dim tempSol2 As Solid3d = sol.Clone
                tempSol2.TransformBy(ucsMat.Inverse)
                BoundBlock = tempSol2.GeometricExtents
                tempSol2.Dispose()

                ' And the origin point
                origin = centriod.TransformBy(ucsMat.Inverse)

                ' Create the displacement vector to the POP using the origin of the UCS
                disp = New Vector3d(BoundBlock.MinPoint.X, BoundBlock.MinPoint.Y, BoundBlock.MaxPoint.Z)
                disp = disp.TransformBy(ucsMat)

                ' And now a displacement matrix
                transMat = Matrix3d.Displacement(disp)

                ' PreMultiply to get what we need
                ED.CurrentUserCoordinateSystem = _
                  ED.CurrentUserCoordinateSystem.PreMultiplyBy(transMat)

                ' Setting UCS NOW FOR FLATTENING AND setting others like panels etc.
                ucsMat = ED.CurrentUserCoordinateSystem

                OriginToFlatMat = ucsMat.Inverse
            End If
            ED.CurrentUserCoordinateSystem = Matrix3d.Identity

        Catch ex As System.Exception
            OriginToFlatMat = Matrix3d.Identity
            ED.CurrentUserCoordinateSystem = Matrix3d.Identity
            MsgBox("Exception. CabRec.FlattenSolid: " & ex.Message, MsgBoxStyle.Critical, "Solid-CIM 3D")
        End Try

        'Flattening solid.
        Try

            ' This is the only change made to sol; all the measuring above works on clones.
            sol.TransformBy(OriginToFlatMat)

        Catch ex As System.Exception
            MsgBox("Exception. CabRec.FattenSolid:Transforming Solid: " & ex.Message, MsgBoxStyle.Critical, "Solid-CIM 3D")
        End Try

    End Sub

#End Region

End Class
