' Helpers for a cabinet-recognition class: deciding whether two cabinet parts have the same shape,
' finding which assembly entry owns a drawing object, building a solid face hatch from boundary
' entities, and testing whether a solid fits inside a cube of a given size. ChkCentroids compares
' areas, centroid-to-corner distances, outline points and feature centres, in that order, and
' stops at the first test that settles the answer. IsMemberOfAssembly reads the shared CabAsmbly
' list and writes PartGroupNumber and CurrentPartAsmIndex for later use. CreateFaceHatch writes
' through the shared BTR and Trans, so both must be open before it is called, and it records every
' boundary clone it adds in _CurrentHatchEntities.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors
Imports System.Math
Imports vb = Microsoft.VisualBasic

Partial Public Class CabRec


#Region "Class Level variables"

    'declarations

#End Region


    ''' <summary>
    ''' Compare if the centroids of part 1 and two equal, it could be that they are just rotated.
    ''' </summary>
    ''' <param name="part1"></param>
    ''' <param name="part2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ChkCentroids(ByVal part1 As CabPart, ByVal part2 As CabPart) As Boolean
        Dim ndx As Integer
        Dim dctPrt1Dist As New Dictionary(Of Integer, Double)
        Dim dctPrt2Dist As New Dictionary(Of Integer, Double)
        Dim dist As Double
        Dim res1 As Double
        Dim pt As Integer
        Dim p1min As Point3d
        Dim p1xmax As Point3d
        Dim p1ymax As Point3d
        Dim p1max As Point3d
        Dim p2min As Point3d
        Dim p2xmax As Point3d
        Dim p2ymax As Point3d
        Dim p2max As Point3d
        Dim d12 As Double
        Dim d23 As Double
        Dim d41 As Double
        Dim chkLine As Boolean
        Dim pc3dcoll As Point3dCollection
        Dim dblcoll As DoubleCollection
        Dim chkFeatCtr As Boolean
        Dim p1prt1 As Point3d
        Dim np1prt1 As Point3d
        Dim p1prt2 As Point3d
        Dim np1prt2 As Point3d
        Dim dprt1minprt2 As Double  'Distance from part1 point to part2 point
        Dim ftrprt1minprt2 As Double
        Dim x1p1 As Double
        Dim y1p1 As Double
        Dim z1p1 As Double
        Dim x2p1 As Double
        Dim y2p1 As Double
        Dim z2p1 As Double
        Dim xc1p1 As Double
        Dim yc1p1 As Double
        Dim zc1p1 As Double
        Dim xc2p1 As Double
        Dim yc2p1 As Double
        Dim zc2p1 As Double
        'part2
        Dim x1p2 As Double
        Dim y1p2 As Double
        Dim z1p2 As Double
        Dim x2p2 As Double
        Dim y2p2 As Double
        Dim z2p2 As Double
        Dim xc1p2 As Double
        Dim yc1p2 As Double
        Dim zc1p2 As Double
        Dim xc2p2 As Double
        Dim yc2p2 As Double
        Dim zc2p2 As Double

        ' The four corners of each part's bounding box are all taken at the minimum Z. So later Z
        ' offsets from the centroid are the same for every corner of a part, and only X and Y tell
        ' corners apart.
        p1min = part1.Extents.MinPoint
        p1xmax = New Point3d(part1.Extents.MaxPoint.X, part1.Extents.MinPoint.Y, part1.Extents.MinPoint.Z)
        p1ymax = New Point3d(part1.Extents.MinPoint.X, part1.Extents.MaxPoint.Y, part1.Extents.MinPoint.Z)
        p1max = New Point3d(part1.Extents.MaxPoint.X, part1.Extents.MaxPoint.Y, part1.Extents.MinPoint.Z)

        p2min = part2.Extents.MinPoint
        p2xmax = New Point3d(part2.Extents.MaxPoint.X, part2.Extents.MinPoint.Y, part2.Extents.MinPoint.Z)
        p2ymax = New Point3d(part2.Extents.MinPoint.X, part2.Extents.MaxPoint.Y, part2.Extents.MinPoint.Z)
        p2max = New Point3d(part2.Extents.MaxPoint.X, part2.Extents.MaxPoint.Y, part2.Extents.MinPoint.Z)

        'resolution from the number of decimal places
        res1 = 1.0
        ' The tolerance follows the decimal-places setting. With Decs = 3, metric gives 0.1^2 =
        ' 0.01 and imperial gives 0.1^3 = 0.001. For metric with Decs of 1 or less, the loop does
        ' not run and the tolerance stays 1.0.
        If Settings.Measurement = MeasureSetting.Metric Then
            For z = 1 To Settings.Decs - 1
                res1 = res1 * 0.1
            Next
        Else
            For z = 1 To Settings.Decs
                res1 = res1 * 0.1
            Next
        End If
        ' This is a quick rejection. Top and bottom areas must each agree within a fixed 0.1,
        ' whatever the unit setting.
        If Not (Abs(part1.TopArea - part2.TopArea) < 0.1 And Abs(part1.BotArea - part2.BotArea) < 0.1) Then
            ChkCentroids = False
            Exit Function
        End If

        dist = part1.Centroid.DistanceTo(p1min)

        ' The distance from part1's centroid to its min corner must match part2's centroid
        ' distance to at least one of its four corners. Part2 may therefore be turned so that any
        ' of its corners plays the role of part1's min corner.
        If Abs(dist - part2.Centroid.DistanceTo(p2min)) > res1 And
            Abs(dist - part2.Centroid.DistanceTo(p2xmax)) > res1 And
            Abs(dist - part2.Centroid.DistanceTo(p2max)) > res1 And
            Abs(dist - part2.Centroid.DistanceTo(p2ymax)) > res1 Then
            ChkCentroids = False
            Exit Function
        End If

        d23 = part2.Centroid.DistanceTo(p2xmax)
        d12 = part1.Centroid.DistanceTo(p1ymax)
        d41 = part2.Centroid.DistanceTo(p2max)

        ' This catches a corner pattern in which part2's xmax corner stands where part1's min
        ' corner would. Part1's own xmax distance differs from its min distance, while ymax and
        ' max distances cross-match. Such pairs are rejected only when part1 has top or bottom
        ' features. Featureless parts fall through to the later tests.
        If Abs(dist - part1.Centroid.DistanceTo(p1xmax)) > res1 And Abs(dist - d23) < res1 And
            Abs(d12 - d41) < res1 Then
            If (part1.TopFeatureCount > 0 Or part1.BotFeatureCount > 0) Then ChkCentroids = False : Exit Function
        End If


        d23 = part2.Centroid.DistanceTo(p2ymax)
        d12 = part1.Centroid.DistanceTo(p1xmax)
        d41 = part2.Centroid.DistanceTo(p2max)
        ' This is the same test with the roles of the xmax and ymax corners swapped.
        If Abs(dist - part1.Centroid.DistanceTo(p1ymax)) > res1 And Abs(dist - d23) < res1 And
            Abs(d12 - d41) < res1 Then
            If (part1.TopFeatureCount > 0 Or part1.BotFeatureCount > 0) Then ChkCentroids = False : Exit Function
        End If

        chkLine = False

        ndx = 0


        '~~~~~~~~~~~~~~~~~~~~ Tag : chklines
        'outside point arrays
        If Not part1.OutsidePointsCol Is Nothing And Not part2.OutsidePointsCol Is Nothing Then
            ' If either outline collection is Nothing, the outline comparison is skipped and only
            ' the feature tests decide. Outlines with different point counts never match.
            If part1.OutsidePointsCol.Count = part2.OutsidePointsCol.Count Then
                'find the matching pt
                For pt = 0 To part1.OutsidePointsCol.Count - 1
                    ' ndx stays 0, so the search looks for the part2 outline point that lies on
                    ' part1's first point, within the tolerance.
                    If Not SupportFunctions.ArePointsSimilar(part1.OutsidePointsCol(ndx), part2.OutsidePointsCol(pt), res1) Then
                        chkLine = False
                    Else
                        chkLine = True
                    End If
                    If chkLine Then Exit For
                Next
                If chkLine Then
                    ' Part2's points and bulges are rotated so that the matched point becomes
                    ' index 0. This changes part2 itself for the caller. Example: with 4 points
                    ' and a match at pt = 2, the new order is 2, 3, 0, 1. Bulges move with their
                    ' points, so each arc stays on the same segment.
                    If pt <> ndx Then
                        'redefine point array for part2
                        pc3dcoll = New Point3dCollection
                        dblcoll = New DoubleCollection
                        For j = pt To part2.OutsidePointsCol.Count - 1
                            pc3dcoll.Add(part2.OutsidePointsCol(j))
                            dblcoll.Add(part2.OutsideBulgeCol(j))
                        Next
                        For j = 0 To pt - 1
                            pc3dcoll.Add(part2.OutsidePointsCol(j))
                            dblcoll.Add(part2.OutsideBulgeCol(j))
                        Next
                        part2.OutsidePointsCol = pc3dcoll
                        part2.OutsideBulgeCol = dblcoll
                    End If
                    ' After alignment, every point and every bulge must agree index by index. A
                    ' single miss rejects the pair, so outlines that run in opposite directions do
                    ' not match.
                    For j = 0 To part1.OutsidePointsCol.Count - 1
                        If Not SupportFunctions.ArePointsSimilar(part1.OutsidePointsCol(j), part2.OutsidePointsCol(j), res1) Or
                            Abs(part1.OutsideBulgeCol(j) - part2.OutsideBulgeCol(j)) > res1 Then
                            ChkCentroids = False
                            Exit Function
                        End If
                    Next
                    GoTo OnlyFeats
                Else
                    ' This branch is also reached when both outlines are empty. The search loop
                    ' never runs, so chkLine stays False.
                    ChkCentroids = False
                    Exit Function
                End If
            Else
                ChkCentroids = False
                Exit Function
            End If
        End If
OnlyFeats:
        ' Parts with no top or bottom features and exactly one through feature are accepted at
        ' this point, without comparing feature positions.
        If part1.TopFeatureCount = 0 And part1.BotFeatureCount = 0 And part1.ThruFeatureCount = 1 And
           part2.TopFeatureCount = 0 And part2.BotFeatureCount = 0 And part2.ThruFeatureCount = 1 Then
            ChkCentroids = True : Exit Function
        End If

        ' Feature centres are compared only when both parts have the same non-zero number of them.
        If part1.FeatureCenters.Count = 0 And part2.FeatureCenters.Count = 0 Then
            ChkCentroids = True : Exit Function
        ElseIf part1.FeatureCenters.Count <> part2.FeatureCenters.Count Then
            ChkCentroids = False : Exit Function
        Else
            chkFeatCtr = True
            dist = part1.Centroid.DistanceTo(p1min)
            p1prt1 = p1min
            dist = part2.Centroid.DistanceTo(p2min)
            p1prt2 = p2min
            'For each part1 feature center find closest part 2 feature center
            'Check to see if its within res
            For Each pt1 As Point3d In part1.FeatureCenters
                np1prt1 = pt1
                ' The large starting value means that any real distance difference replaces it on
                ' the first inner pass.
                dprt1minprt2 = 99999999
                dist = np1prt1.DistanceTo(p1prt1)
                For Each pt2 As Point3d In part2.FeatureCenters
                    np1prt2 = pt2
                    ftrprt1minprt2 = Abs(dist - np1prt2.DistanceTo(p1prt2))
                    ' For each part1 centre, this finds the smallest gap between its distance to
                    ' the min corner and a part2 centre's distance to part2's min corner. A new
                    ' value replaces the current one only if it is smaller by more than the
                    ' tolerance. Matching is by distance alone, and several part1 centres can
                    ' match the same part2 centre. If any part1 centre's best gap exceeds the
                    ' tolerance, the parts differ.
                    If Abs(ftrprt1minprt2 - dprt1minprt2) > res1 Then
                        If ftrprt1minprt2 <= dprt1minprt2 Then dprt1minprt2 = ftrprt1minprt2
                    End If
                Next
                'check dprt1minprt2
                If dprt1minprt2 > res1 Then chkFeatCtr = False : Exit For
            Next
            If Not chkFeatCtr Then
                ChkCentroids = False
                Exit Function
            End If
        End If
        'Here, part1 and part2 have the same number of feature centers
        'and all feature centers are within res
        'prt2 could be rotated 180-deg, accounted for here

        'Offsets from each centroid to the corners
        x1p1 = Abs(part1.Centroid.X - p1min.X)
        y1p1 = Abs(part1.Centroid.Y - p1min.Y)
        z1p1 = Abs(part1.Centroid.Z - p1min.Z)

        xc1p1 = Abs(part1.Centroid.X - p1xmax.X)
        yc1p1 = Abs(part1.Centroid.Y - p1xmax.Y)
        zc1p1 = Abs(part1.Centroid.Z - p1xmax.Z)

        x2p1 = Abs(part1.Centroid.X - p1ymax.X)
        y2p1 = Abs(part1.Centroid.Y - p1ymax.Y)
        z2p1 = Abs(part1.Centroid.Z - p1ymax.Z)

        xc2p1 = Abs(part1.Centroid.X - p1max.X)
        yc2p1 = Abs(part1.Centroid.Y - p1max.Y)
        zc2p1 = Abs(part1.Centroid.Z - p1max.Z)

        'part2
        x1p2 = Abs(part2.Centroid.X - p2min.X)
        y1p2 = Abs(part2.Centroid.Y - p2min.Y)
        z1p2 = Abs(part2.Centroid.Z - p2min.Z)

        ' In part2, the names are ordered differently from part1. Here x2p2 and its partners hold
        ' offsets to the xmax corner, and xc1p2 and its partners hold offsets to the ymax corner.
        x2p2 = Abs(part2.Centroid.X - p2xmax.X)
        y2p2 = Abs(part2.Centroid.Y - p2xmax.Y)
        z2p2 = Abs(part2.Centroid.Z - p2xmax.Z)

        xc1p2 = Abs(part2.Centroid.X - p2ymax.X)
        yc1p2 = Abs(part2.Centroid.Y - p2ymax.Y)
        zc1p2 = Abs(part2.Centroid.Z - p2ymax.Z)

        xc2p2 = Abs(part2.Centroid.X - p2max.X)
        yc2p2 = Abs(part2.Centroid.Y - p2max.Y)
        zc2p2 = Abs(part2.Centroid.Z - p2max.Z)

        ' Example with both boxes spanning X 0..10 and Y 0..4. Part1 has its centroid at X 3, so
        ' its min offsets are (3, 2). Part2 has its centroid at X 7, so its min offsets are (7, 2)
        ' and fail the first test. Its xmax offsets are (3, 2), so the second test accepts the
        ' pair.
        If Abs(x1p1 - x1p2) <= res1 And
            Abs(y1p1 - y1p2) <= res1 And
            Abs(z1p1 - z1p2) <= res1 Then
            ChkCentroids = True : Exit Function
        ElseIf Abs(x1p1 - x2p2) <= res1 And
            Abs(y1p1 - y2p2) <= res1 And
            Abs(z1p1 - z2p2) <= res1 Then
            ChkCentroids = True : Exit Function
        Else
            ' The two further corner pairings are allowed only when neither part has top or bottom
            ' features.
            If part1.TopFeatureCount = 0 And part1.BotFeatureCount = 0 And
            part2.TopFeatureCount = 0 And part2.BotFeatureCount = 0 Then
                If Abs(x1p1 - xc1p2) <= res1 And
               Abs(y1p1 - yc1p2) <= res1 And
               Abs(z1p1 - zc1p2) <= res1 Then
                    ChkCentroids = True : Exit Function
                ElseIf Abs(x2p1 - xc2p2) <= res1 And
               Abs(y2p1 - yc2p2) <= res1 And
               Abs(z2p1 - zc2p2) <= res1 Then
                    ChkCentroids = True : Exit Function
                End If
            End If
            ChkCentroids = False
        End If

    End Function

    ''' <summary>
    ''' Checks to see if a database object is already part of the assembly 
    ''' </summary>
    ''' <param name="dbObj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsMemberOfAssembly(ByVal dbObj As DBObject) As Boolean
        ' The match is made by handle text. An object counts as a member if it is a part's solid,
        ' its top hatch or its bottom hatch.
        Dim retval As Boolean = False
        Dim cEnt As CabPart
        Dim indx As Integer = 0

        If Not IsNothing(CabAsmbly) Then
            'if assembly list has no parts then no action
            If CabAsmbly.Count > 0 Then
                For Each cEnt In CabAsmbly
                    If dbObj.Handle.ToString = cEnt.HCabAsmSolid Or
                        dbObj.Handle.ToString = cEnt.HTopHatch Or
                        dbObj.Handle.ToString = cEnt.HBottomHatch Then

                        ' On a match, the part's group number and its zero-based position in
                        ' CabAsmbly are kept in class-level fields. When nothing matches, both
                        ' fields keep their earlier values.
                        PartGroupNumber = cEnt.GroupNumber
                        'Need to save current part index
                        CurrentPartAsmIndex = indx
                        retval = True
                        Exit For
                    End If
                    indx += 1
                Next
            End If
        End If
        IsMemberOfAssembly = retval
    End Function

    ''' <summary>
    ''' Given a collection of face entities return a Hatch object created by the entities
    ''' </summary>
    ''' <param name="entCol"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateFaceHatch(ByVal entCol As Collection, ByVal FcePlane As Plane, ByVal orgmat As Matrix3d) As Hatch
        Dim newHatch As Hatch = Nothing
        Dim hatchLoops As ObjectIdCollection
        Dim cEnt As Entity
        Dim newPline As Polyline
        Dim newCircle As Circle
        Dim ndxOuterBnd As Integer
        Dim ndxh As Integer
        Dim mat1 As Matrix3d = New Matrix3d


        'perform all exception handling here
        Try
            ' entCol is a one-based VB Collection, and its last item is always used as the outer
            ' boundary. An empty collection makes the lookup below fail, which goes to the Catch
            ' block.
            ndxOuterBnd = entCol.Count


            'Initialize the hatch object
            newHatch = New Hatch
            newHatch.SetDatabaseDefaults()
            newHatch.SetHatchPattern(HatchPatternType.PreDefined, "SOLID")
            newHatch.HatchStyle = HatchStyle.Normal
            ' The hatch is a solid fill, with its transparency taken from the settings.
            newHatch.Transparency = New Autodesk.AutoCAD.Colors.Transparency(Settings.Transparency)

            'Make the outer loop segment
            cEnt = DirectCast(entCol(ndxOuterBnd), Entity)
            ' The type is matched by exact class name, so only Polyline and Circle entities become
            ' loops. If the last item is any other type, the hatch gets no outermost loop.
            If cEnt.GetType.Name.ToUpper = "POLYLINE" Then
                newPline = DirectCast(cEnt.Clone, Polyline)
                ' Loops are added by ObjectId, so each boundary is cloned and placed in the
                ' database first. The source entity is left untouched.
                BTR.AppendEntity(newPline)
                Trans.AddNewlyCreatedDBObject(newPline, True)
                hatchLoops = New ObjectIdCollection
                hatchLoops.Add(newPline.ObjectId)
                newHatch.AppendLoop(HatchLoopTypes.Outermost, hatchLoops)
                ' Each clone is recorded as part of the current hatch's entity set. The clones
                ' stay in the drawing after the hatch drops its link to them.
                _CurrentHatchEntities.Add(newPline, Nothing, Nothing, Nothing)
            ElseIf cEnt.GetType.Name.ToUpper = "CIRCLE" Then
                newCircle = DirectCast(cEnt.Clone, Circle)
                BTR.AppendEntity(newCircle)
                Trans.AddNewlyCreatedDBObject(newCircle, True)
                hatchLoops = New ObjectIdCollection
                hatchLoops.Add(newCircle.ObjectId)
                newHatch.AppendLoop(HatchLoopTypes.Outermost, hatchLoops)
                _CurrentHatchEntities.Add(newCircle, Nothing, Nothing, Nothing)
            End If


            For ndxh = 1 To entCol.Count
                'Make the inner loop segments
                If ndxh <> ndxOuterBnd Then
                    cEnt = DirectCast(entCol(ndxh), Entity)
                    If cEnt.GetType.Name.ToUpper = "POLYLINE" Then
                        newPline = TryCast(cEnt, Polyline)
                        ' The area is read from the original entity before cloning. Polylines of
                        ' 0.01 or less are left out of the hatch altogether.
                        If newPline.Area > 0.01 Then 'SLOT HACK - If Area is too small, skip adding it to the hatch
                            newPline = DirectCast(cEnt.Clone, Polyline)
                            BTR.AppendEntity(newPline)
                            Trans.AddNewlyCreatedDBObject(newPline, True)
                            hatchLoops = New ObjectIdCollection
                            hatchLoops.Add(newPline.ObjectId)
                            newHatch.AppendLoop(HatchLoopTypes.Default, hatchLoops)
                            _CurrentHatchEntities.Add(newPline, Nothing, Nothing, Nothing)
                        End If
                    ElseIf cEnt.GetType.Name.ToUpper = "CIRCLE" Then
                        newCircle = DirectCast(cEnt.Clone, Circle)
                        BTR.AppendEntity(newCircle)
                        Trans.AddNewlyCreatedDBObject(newCircle, True)
                        hatchLoops = New ObjectIdCollection
                        hatchLoops.Add(newCircle.ObjectId)
                        newHatch.AppendLoop(HatchLoopTypes.Default, hatchLoops)
                        _CurrentHatchEntities.Add(newCircle, Nothing, Nothing, Nothing)
                    End If
                End If
            Next


            'Create the hatch with evaluation edges
            newHatch.EvaluateHatch(True)

            'remove the associated boundaries
            newHatch.RemoveAssociatedObjectIds()
            ' The hatch is built around the origin. It is first shifted so that the origin lands
            ' on the face plane's point, and then carried into world space by the inverse of
            ' orgmat. This means orgmat is expected to map world space into the face's frame.
            mat1 = Matrix3d.Displacement(FcePlane.PointOnPlane - Point3d.Origin)
            newHatch.TransformBy(mat1)


            orgmat = orgmat.Inverse()

            'put the current part hatch in world position
            newHatch.TransformBy(orgmat)


            BTR.AppendEntity(newHatch)
            Trans.AddNewlyCreatedDBObject(newHatch, True)


        Catch ex As Exception
            ' After an error, the message is shown and whatever hatch exists is still returned.
            ' That hatch may lack loops and may not have been added to the database.
            MsgBox("Exception. CabRec.CreateFaceHatch: " & ex.Message, MsgBoxStyle.Critical, "Solid-CIM 3D")
        End Try

        Return newHatch

    End Function

    ''' <summary>
    ''' Calculates if the min/max cube limit is passed.
    ''' </summary>
    ''' <param name="sol"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckCubeLimit(ByRef sol As Solid3d, ByVal CubeLimit As Double) As Boolean
        Dim retval As Boolean
        Dim SolLngX As Double
        Dim SolLngY As Double
        Dim SolLngZ As Double
        Dim geo As Extents3d
        Dim cent As Point3d

        Try
            ' If reading either the extents or the mass properties throws, the solid is treated as
            ' outside the limit.
            geo = sol.GeometricExtents
            cent = sol.MassProperties.Centroid
        Catch ex As Exception
            Return False
        End Try

        SolLngX = Abs(geo.MaxPoint.X - geo.MinPoint.X)
        SolLngY = Abs(geo.MaxPoint.Y - geo.MinPoint.Y)
        SolLngZ = Abs(geo.MaxPoint.Z - geo.MinPoint.Z)

        ' The test is inclusive on every axis. Example: a 600 × 300 × 18 solid fails against a
        ' limit of 500 because of its X size, but passes against a limit of 600.
        If SolLngX <= CubeLimit And SolLngY <= CubeLimit And SolLngZ <= CubeLimit Then
            retval = True
        Else
            retval = False
        End If

        Return retval
    End Function

End Class
