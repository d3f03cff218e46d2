' Merges a top outline, a bottom outline and the current flat entities into one outline by uniting
' their regions, then returns that outline's exterior boundary as a new entity, or Nothing. First
' the function compares area and vertex count of the top, bottom and flat polylines, and stops
' early when they all match. Otherwise it moves top and bottom to z=0 and builds regions in BTR
' under Trans. It unites them in two passes, reads the exterior loop through the boundary
' representation and passes its curves to ConvertLoopToEntity. Each catch block and the rejection
' path erase the temporary regions, dispose the local clones and return Nothing.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.BoundaryRepresentation

Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD

Partial Public Class CabRec

#Region "Support Functions"

    ''' <summary>
    ''' Callers see two side effects: TopEnt and BotEnt are moved in place, and the entities in
    ''' _CurrentFlatEntities are disposed. Both arguments must convert to Polyline, because their
    ''' clones are assigned to Polyline variables before any Try, so a failed cast is not caught
    ''' here.
    ''' </summary>
    Private Function SwitchTopBotEntsWithFlats(TopEnt As Entity, BotEnt As Entity) As Entity
        'This function takes the topent and bottomment at the coordinates of the current dwg, not the original captured coordinates

        Dim returnvalue As Entity
        Dim thismatrix As New Matrix3d
        Dim startingPoint As Point3d
        Dim FlatPoly As Polyline = Nothing

        Dim RemainingFlatsList As New Collection

        Dim collection As New DBObjectCollection

        Dim currentobject As DBObject

        Dim FlatRegion As Region = Nothing
        Dim InsetRegion As Region
        Dim FlatEnt As Entity
        Dim RegBrep As Brep
        Dim RegBFace As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim RegBLoop As BoundaryLoop
        Dim RegLoopEdge As Autodesk.AutoCAD.BoundaryRepresentation.Edge
        Dim RegLoopcurveCol As Collection
        Dim RegionEnt As Entity
        Dim successfulregion As Boolean

        ' The very negative start makes the first comparison below always take the top outline's
        ' area, so MaxFlatArea ends up as the larger of the top and bottom areas.
        Dim MaxFlatArea As Double = -999999999

        Dim FlatArea As Double
        Dim FlatRem As Region

        Dim InversedFlatRem As Region

        Dim UsableFlatRem As Region

        Dim InverseFlatRemRegions As New Collection

        Dim IntersectIndex As Integer
        Dim TopEntArea As Double
        Dim FlatRemIndex As Integer
        Dim BotEntArea As Double

        Dim newtopent As Polyline
        Dim newbotent As Polyline
        ' These three collections are filled in parallel, one entry per flat polyline, and are
        ' read by 1-based index.
        Dim FlatVertexCounter As New Collection
        Dim FlatLengthCounter As New Collection
        Dim FlatAreaCompCollection As New Collection

        ' Clones are read only for area, vertex count and length; the originals are what get moved
        ' and turned into regions later.
        newtopent = TopEnt.Clone()
        newbotent = BotEnt.Clone()

        TopEntArea = newtopent.Area
        Dim TopEntVertexCount As Integer = newtopent.NumberOfVertices
        Dim TopEntLength As Double = newtopent.Length

        BotEntArea = newbotent.Area

        Dim BotEntVertexCount As Integer = newbotent.NumberOfVertices
        Dim BotEntLength As Integer = newbotent.Length

        'create collection of all flats, but areas
        For Each FlatEnt In _CurrentFlatEntities

            ' The type name test matches only the Polyline class; other curve types in the flat
            ' list are skipped here but still go through region creation below.
            If FlatEnt.GetType().Name.ToUpper() = "POLYLINE" Then
                FlatPoly = FlatEnt

                FlatAreaCompCollection.Add(FlatPoly.Area)
                FlatVertexCounter.Add(FlatPoly.NumberOfVertices)
                FlatLengthCounter.Add(FlatPoly.Length)

            End If

        Next

        'if they are identical polygons
        If (Math.Abs(TopEntArea - BotEntArea) < 0.01 * Units) And TopEntVertexCount = BotEntVertexCount Then

            'if there is some reference to it in flats
            'check for multiple matches
            Dim multibool As Boolean

            ' The all-flats-match case needs more than two flat polylines; with two or fewer it is
            ' never taken.
            If FlatVertexCounter.Count > 2 Then

                multibool = True

                ' Stops at the first flat that differs. Example with Units = 1 and top area 50:
                ' flats of 50, 50 and 49.5 fail on the third, because 0.5 > 0.01.
                For FlatRemIndex = 1 To FlatVertexCounter.Count

                    If Math.Abs(TopEntArea - FlatAreaCompCollection(FlatRemIndex)) > 0.01 * Units Or TopEntVertexCount <> FlatVertexCounter(FlatRemIndex) Then

                        'can switch the value to prevent thrashing
                        multibool = False
                        Exit For

                    End If

                Next

            Else

                multibool = False

            End If

            ' When top, bottom and every flat polyline share area and vertex count, no merged
            ' outline is built: the flats are disposed, the shared list is cleared and Nothing is
            ' returned.
            If multibool = True Then

                For Each FlatEnt In _CurrentFlatEntities

                    If FlatEnt.GetType().Name.ToUpper() = "POLYLINE" AndAlso FlatEnt.IsDisposed = False Then
                        FlatEnt.Dispose()
                    End If

                Next

                _CurrentFlatEntities.Clear()

                RegionEnt = Nothing

                If Not IsNothing(FlatPoly) Then
                    ' FlatPoly still points at the last flat polyline, which the loop above has
                    ' already disposed, so the guard keeps it from being disposed twice.
                    If Not FlatPoly.IsDisposed Then FlatPoly.Dispose()
                End If

                If Not newtopent.IsDisposed Then newtopent.Dispose()
                If Not newbotent.IsDisposed Then newbotent.Dispose()

                Return RegionEnt

            End If

        End If

        ' This clone is only read for its area and start point, and is disposed straight after.
        FlatPoly = TopEnt.Clone()

        'flatpoly = toporbot ent
        If FlatPoly.Area > MaxFlatArea Then
            MaxFlatArea = FlatPoly.Area
        End If

        'plane origin point
        startingPoint = FlatPoly.StartPoint

        ' The shift is by the start point's Z only. A start point at Z = 36 moves the whole
        ' outline down 36, so it lies in the z=0 plane later handed to ConvertLoopToEntity.
        thismatrix = Matrix3d.Displacement(New Vector3d(0, 0, -startingPoint.Z))

        'transforming topent to z=0
        TopEnt.TransformBy(thismatrix)

        FlatPoly.Dispose()
        ' The same handling is applied to the bottom outline. If its area is larger, for example
        ' bottom 120 against top 100, MaxFlatArea becomes 120.
        FlatPoly = BotEnt.Clone()

        If FlatPoly.Area > MaxFlatArea Then
            MaxFlatArea = FlatPoly.Area
        End If

        'plane origin point
        startingPoint = FlatPoly.StartPoint

        thismatrix = Matrix3d.Displacement(New Vector3d(0, 0, -startingPoint.Z))
        'transforming botent to z=0
        BotEnt.TransformBy(thismatrix)
        FlatPoly.Dispose()

        Try

            collection.Clear()
            currentobject = TopEnt.Clone()

            collection.Add(currentobject)
            ' CreateFromCurves returns a new collection. If it yields no region, reading item 0
            ' throws and the catch below cleans up.
            collection = Region.CreateFromCurves(collection)

            'creating region out of copied ent
            FlatRegion = collection(0)
            ''adding region to the layout
            BTR.AppendEntity(FlatRegion)
            ' Once registered with Trans, the region belongs to the transaction, so later cleanup
            ' erases it rather than disposing it. The curve clone never entered the database and
            ' is disposed instead.
            Trans.AddNewlyCreatedDBObject(FlatRegion, True)
            currentobject.Dispose()

            collection.Clear()
            currentobject = BotEnt.Clone()
            collection.Add(currentobject)
            collection = Region.CreateFromCurves(collection)

            InsetRegion = collection(0)
            ''adding region to the layout
            BTR.AppendEntity(InsetRegion)

            Trans.AddNewlyCreatedDBObject(InsetRegion, True)

            ' The bottom region goes first in RemainingFlatsList, so it is united with the top
            ' region before any flat.
            RemainingFlatsList.Add(InsetRegion)
            currentobject.Dispose()

            ' A flat that cannot become a region is skipped without error. Every flat entity is
            ' disposed whether or not its region was made, but the list itself is not cleared
            ' here.
            For Each FlatEnt In _CurrentFlatEntities
                collection.Clear()
                currentobject = FlatEnt

                collection.Add(currentobject)

                successfulregion = False
                Try

                    collection = Region.CreateFromCurves(collection)
                    successfulregion = True

                Catch ex As System.Exception

                End Try

                If successfulregion Then

                    FlatRem = collection(0)
                    ''adding regions to the layout
                    BTR.AppendEntity(FlatRem)
                    Trans.AddNewlyCreatedDBObject(FlatRem, True)
                    RemainingFlatsList.Add(FlatRem)

                End If

                FlatEnt.Dispose()

            Next

        Catch ex As System.Exception

            ' FlatRegion is not in RemainingFlatsList, so it needs its own erase here.
            If Not IsNothing(FlatRegion) Then
                If Not FlatRegion.IsDisposed Then
                    If Not FlatRegion.IsErased Then FlatRegion.Erase()
                End If
            End If

            For Each FlatRem In RemainingFlatsList

                If Not IsNothing(FlatRem) Then
                    If Not FlatRem.IsDisposed Then
                        If Not FlatRem.IsErased Then FlatRem.Erase()
                    End If
                End If
            Next

            If Not IsNothing(FlatPoly) Then
                If Not FlatPoly.IsDisposed Then FlatPoly.Dispose()
            End If

            If Not newtopent.IsDisposed Then newtopent.Dispose()
            If Not newbotent.IsDisposed Then newbotent.Dispose()

            returnvalue = Nothing

            Return returnvalue

        End Try

        ' UsableFlatRem is the working copy that each union changes. FlatRegion always holds the
        ' last accepted result.
        Try

            'getting region clones for removal
            UsableFlatRem = FlatRegion.Clone()
            BTR.AppendEntity(UsableFlatRem)
            Trans.AddNewlyCreatedDBObject(UsableFlatRem, True)

            For FlatRemIndex = 1 To RemainingFlatsList.Count

                FlatRem = RemainingFlatsList(FlatRemIndex)

                ' A union consumes its argument region, so a copy is united and the listed
                ' original is erased at once.
                InversedFlatRem = FlatRem.Clone()
                BTR.AppendEntity(InversedFlatRem)
                Trans.AddNewlyCreatedDBObject(InversedFlatRem, True)

                FlatRem.Erase()

                Try

                    ' The union changes UsableFlatRem in place. FlatRegion takes the merged result only when
                    ' the merged area exceeds 0.01, and otherwise the region's index is queued for
                    ' a second try.
                    UsableFlatRem.BooleanOperation(BooleanOperationType.BoolUnite, InversedFlatRem)

                    'if new region is created
                    If UsableFlatRem.Area > 10 ^ -2 Then

                        ' The accepted union replaces FlatRegion. Both working regions are erased,
                        ' and a fresh working copy is cloned for the next item.
                        FlatRegion.Erase()
                        FlatRegion = UsableFlatRem.Clone()
                        BTR.AppendEntity(FlatRegion)
                        Trans.AddNewlyCreatedDBObject(FlatRegion, True)

                        If UsableFlatRem.IsDisposed = False Then
                            If UsableFlatRem.IsErased = False Then
                                UsableFlatRem.Erase()
                            End If
                        End If

                        If InversedFlatRem.IsDisposed = False Then
                            If InversedFlatRem.IsErased = False Then
                                InversedFlatRem.Erase()
                            End If
                        End If

                        UsableFlatRem = FlatRegion.Clone()
                        BTR.AppendEntity(UsableFlatRem)
                        Trans.AddNewlyCreatedDBObject(UsableFlatRem, True)

                    Else
                        'if nonnew region is created
                        UsableFlatRem.Erase()

                        ' Rebuilds the working copy and FlatRegion from the previous FlatRegion,
                        ' so a union that left almost no area does not change the accumulated
                        ' outline.
                        UsableFlatRem = FlatRegion.Clone()
                        BTR.AppendEntity(UsableFlatRem)
                        Trans.AddNewlyCreatedDBObject(UsableFlatRem, True)

                        FlatRegion.Erase()
                        FlatRegion = UsableFlatRem.Clone()
                        BTR.AppendEntity(FlatRegion)
                        Trans.AddNewlyCreatedDBObject(FlatRegion, True)

                        If InversedFlatRem.IsDisposed = False Then
                            If InversedFlatRem.IsErased = False Then
                                InversedFlatRem.Erase()
                            End If
                        End If

                        InverseFlatRemRegions.Add(FlatRem, CStr(FlatRemIndex))

                    End If

                Catch ex As System.Exception

                    ' A failed union may leave the working copy partly changed, so it is replaced
                    ' by a copy of FlatRegion before the region is queued.
                    UsableFlatRem.Erase()
                    UsableFlatRem = FlatRegion.Clone()
                    BTR.AppendEntity(UsableFlatRem)
                    Trans.AddNewlyCreatedDBObject(UsableFlatRem, True)

                    If InversedFlatRem.IsDisposed = False Then
                        If InversedFlatRem.IsErased = False Then
                            InversedFlatRem.Erase()
                        End If
                    End If

                    InverseFlatRemRegions.Add(FlatRem, CStr(FlatRemIndex))

                End Try

            Next

            ' The working copy from the first pass is discarded. A new one is cloned only if the
            ' second pass runs.
            If Not UsableFlatRem.IsErased Then UsableFlatRem.Erase()

            ' The second pass retries each queued region against the outline built so far, in
            ' queue order. Nothing is queued again, and failures are ignored.
            If InverseFlatRemRegions.Count > 0 Then

                UsableFlatRem = FlatRegion.Clone()
                BTR.AppendEntity(UsableFlatRem)
                Trans.AddNewlyCreatedDBObject(UsableFlatRem, True)

                For IntersectIndex = 1 To InverseFlatRemRegions.Count

                    FlatRem = InverseFlatRemRegions(IntersectIndex)

                    InversedFlatRem = FlatRem.Clone()
                    BTR.AppendEntity(InversedFlatRem)
                    Trans.AddNewlyCreatedDBObject(InversedFlatRem, True)

                    If Not FlatRem.IsErased Then FlatRem.Erase()

                    Try

                        UsableFlatRem.BooleanOperation(BooleanOperationType.BoolUnite, InversedFlatRem)
                        'if new region is created
                        If UsableFlatRem.Area > 10 ^ -2 Then

                            FlatRegion.Erase()
                            FlatRegion = UsableFlatRem.Clone()
                            BTR.AppendEntity(FlatRegion)
                            Trans.AddNewlyCreatedDBObject(FlatRegion, True)

                            If UsableFlatRem.IsDisposed = False Then
                                If UsableFlatRem.IsErased = False Then
                                    UsableFlatRem.Erase()
                                End If
                            End If

                            If InversedFlatRem.IsDisposed = False Then
                                If InversedFlatRem.IsErased = False Then
                                    InversedFlatRem.Erase()
                                End If
                            End If

                        End If

                    Catch ex As System.Exception

                    End Try

                Next

            End If

            ' Regions still live in either list are erased. The IsErased checks make the repeated
            ' erase of entries already erased above harmless.
            For Each FlatRem In RemainingFlatsList
                If Not IsNothing(FlatRem) Then
                    If Not FlatRem.IsDisposed Then
                        If Not FlatRem.IsErased Then FlatRem.Erase()
                    End If
                End If
            Next

            For Each FlatRem In InverseFlatRemRegions
                If Not IsNothing(FlatRem) Then
                    If Not FlatRem.IsDisposed Then
                        If Not FlatRem.IsErased Then FlatRem.Erase()
                    End If
                End If
            Next

        Catch ex As System.Exception

            ' FlatRegion, both lists and the clones are cleaned up the same way as after the first
            ' Try, then Nothing is returned.
            If Not IsNothing(FlatRegion) Then
                If Not FlatRegion.IsDisposed Then
                    If Not FlatRegion.IsErased Then
                        FlatRegion.Erase()
                    End If
                End If
            End If

            For Each FlatRem In RemainingFlatsList
                If Not IsNothing(FlatRem) Then
                    If Not FlatRem.IsDisposed Then
                        If Not FlatRem.IsErased Then FlatRem.Erase()
                    End If
                End If
            Next

            For Each FlatRem In InverseFlatRemRegions
                If Not IsNothing(FlatRem) Then
                    If Not FlatRem.IsDisposed Then
                        If Not FlatRem.IsErased Then FlatRem.Erase()
                    End If
                End If
            Next

            If Not IsNothing(FlatPoly) Then
                If Not FlatPoly.IsDisposed Then FlatPoly.Dispose()
            End If

            If Not newtopent.IsDisposed Then newtopent.Dispose()
            If Not newbotent.IsDisposed Then newbotent.Dispose()

            returnvalue = Nothing

            Return returnvalue

        End Try

        Try

            'issue with many successive regions
            RegBrep = New Brep(FlatRegion)

            Using RegBrep

                ' Only the first face of the merged region is read. Other faces, if any, do not
                ' reach the result.
                RegBFace = RegBrep.Faces(0)

                Using RegBFace

                    ' Counts loops until the exterior one. With loops ordered interior, exterior,
                    ' the index ends at 1, and that loop is fetched again by index below.
                    IntersectIndex = 0
                    For Each RegBLoop In RegBFace.Loops
                        If RegBLoop.LoopType = LoopType.LoopExterior Then
                            Exit For
                        End If
                        IntersectIndex = IntersectIndex + 1
                    Next

                    RegBLoop = RegBFace.Loops(IntersectIndex)

                    Using RegBLoop

                        RegLoopcurveCol = New Collection

                        Try

                            ' A boundary representation exception while walking the edges stops
                            ' the walk and keeps the curves gathered so far, which then go to the
                            ' conversion.
                            For Each RegLoopEdge In RegBLoop.Edges

                                Using RegLoopEdge

                                    Using RegLoopCurve As Curve3d = RegLoopEdge.Curve

                                        If IsNothing(RegLoopCurve) = False Then

                                            ' Degenerate curves are left out so the conversion
                                            ' gets only real edges. Clones are kept because the
                                            ' originals are disposed with their edges.
                                            If Not RegLoopCurve.IsDegenerate(RegLoopCurve) Then

                                                RegLoopcurveCol.Add(RegLoopCurve.Clone())

                                            End If

                                        End If

                                    End Using

                                End Using

                            Next

                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception

                        End Try

                        'Many vertices caues reconversion to polyline to not be possible

                        RegionEnt = ConvertLoopToEntity(RegLoopcurveCol, New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)), False)

                        Dim item As Object

                        ' The curve clones are only needed for the conversion, so they are
                        ' disposed once it returns.
                        For Each item In RegLoopcurveCol

                            DirectCast(item, Curve3d).Dispose()

                        Next

                        ' Any result that is not a Polyline is cast as a Circle. Another entity
                        ' type makes the cast throw, which the catch below handles by returning
                        ' Nothing.
                        If RegionEnt.GetType.Name.ToUpper = "POLYLINE" Then

                            FlatPoly = RegionEnt

                            'calculating area of largegeset loop in flatentity
                            FlatArea = FlatPoly.Area

                        Else

                            'calculating area of largeset loop in flatentity
                            FlatArea = DirectCast(RegionEnt, Circle).Area

                        End If

                        'if the new max vlaue is less than current vlaue
                        If (Math.Abs(FlatArea - MaxFlatArea) > 0.01) And (FlatArea < MaxFlatArea) Then

                            ' The outline is rejected when it is smaller than MaxFlatArea by more
                            ' than 0.01. With MaxFlatArea 100, an outline of 95 is rejected,
                            ' 99.995 is kept, and 120 is kept.
                            RegionEnt.Dispose()

                            If Not FlatRegion Is Nothing Then
                                If FlatRegion.IsDisposed = False Then
                                    If FlatRegion.IsErased = False Then
                                        FlatRegion.Erase()
                                    End If
                                End If
                            End If

                            If Not InsetRegion Is Nothing Then

                                If InsetRegion.IsDisposed = False Then
                                    If InsetRegion.IsErased = False Then
                                        InsetRegion.Erase()
                                    End If
                                End If

                            End If

                            If Not newtopent.IsDisposed Then newtopent.Dispose()
                            If Not newbotent.IsDisposed Then newbotent.Dispose()
                            ' returnvalue has never been assigned on this path, so Nothing is
                            ' returned.
                            Return returnvalue

                        End If

                    End Using

                End Using

            End Using

            ' On success FlatRegion is erased as well, so no region built here stays in the
            ' drawing. Only the converted outline outlives the call.
            If FlatRegion.IsDisposed = False Then
                If FlatRegion.IsErased = False Then
                    FlatRegion.Erase()
                End If
            End If

        Catch ex As System.Exception

            If Not IsNothing(FlatRegion) Then
                If Not FlatRegion.IsDisposed Then
                    If Not FlatRegion.IsErased Then
                        FlatRegion.Erase()
                    End If
                End If
            End If

            If Not InsetRegion Is Nothing Then
                If InsetRegion.IsDisposed = False Then
                    If InsetRegion.IsErased = False Then
                        InsetRegion.Erase()
                    End If
                End If

            End If

            ' FlatPoly may point at RegionEnt here, so disposing it also releases an outline that
            ' was converted before the failure.
            If Not FlatPoly Is Nothing Then
                If FlatPoly.IsDisposed = False Then FlatPoly.Dispose()
            End If

            If Not newtopent.IsDisposed Then newtopent.Dispose()
            If Not newbotent.IsDisposed Then newbotent.Dispose()

            Return returnvalue

        End Try
        ' RegionEnt was never appended to BTR or registered with Trans, so whatever receives it
        ' must add it to the drawing or dispose it.
        If Not newtopent.IsDisposed Then newtopent.Dispose()
        If Not newbotent.IsDisposed Then newbotent.Dispose()
        Return RegionEnt

    End Function

#End Region

End Class
