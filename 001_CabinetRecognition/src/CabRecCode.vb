' Works on recognised cabinet parts in the drawing database. It projects extents onto a coordinate
' system and formats them as quoted coordinate pairs, and widens a part's flat extents by its edge
' band offsets. It also copies a named material and per-face materials onto a solid, writes part
' numbers into the attributes of grouped block references, and slices a solid at Z levels to
' collect outline polylines. The methods share class fields (DWG, DB, ED, Trans, BT, BTR,
' Settings, CabAsmbly, _ZSliceLevels, _CurrentFlatEntities, Units). AssignMaterial uses Trans and
' BTR as already set, while UpdatePartNumbers sets those fields itself and disposes its own
' transaction.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Partial Public Class CabRec


    ''' <summary>
    ''' Each coordinate is the dot product of the point with one axis vector of the matrix's
    ''' coordinate system, so only the rotation is applied and the origin offset is ignored. Each
    ''' value is rounded to 6 decimals. For example, with Xaxis (0,1,0) and Min (2,3,5), MinPts(0)
    ''' is 3. The Z values are computed but never used in the result.
    ''' </summary>
    Function ConvertPoints(ByVal Min As Point3d, ByVal Max As Point3d, ByVal CurrentMatrix As Matrix3d) As String
        Dim MinPts(2) As Double
        Dim MaxPts(2) As Double
        Dim XAxis As Vector3d = CurrentMatrix.CoordinateSystem3d.Xaxis
        Dim YAxis As Vector3d = CurrentMatrix.CoordinateSystem3d.Yaxis
        Dim ZAxis As Vector3d = CurrentMatrix.CoordinateSystem3d.Zaxis

        MinPts(0) = FormatNumber(XAxis.X * Min.X + XAxis.Y * Min.Y + XAxis.Z * Min.Z, 6, , TriState.False)
        MinPts(1) = FormatNumber(YAxis.X * Min.X + YAxis.Y * Min.Y + YAxis.Z * Min.Z, 6, , TriState.False)
        MinPts(2) = FormatNumber(ZAxis.X * Min.X + ZAxis.Y * Min.Y + ZAxis.Z * Min.Z, 6, , TriState.False)
        MaxPts(0) = FormatNumber(XAxis.X * Max.X + XAxis.Y * Max.Y + XAxis.Z * Max.Z, 6, , TriState.False)
        MaxPts(1) = FormatNumber(YAxis.X * Max.X + YAxis.Y * Max.Y + YAxis.Z * Max.Z, 6, , TriState.False)
        MaxPts(2) = FormatNumber(ZAxis.X * Max.X + ZAxis.Y * Max.Y + ZAxis.Z * Max.Z, 6, , TriState.False)

        ' Produces the form "minX,minY","maxX,maxY" with literal double quotes, using invariant
        ' culture so the decimal separator is always a point, e.g. "0,0","600,400".
        Return Chr(34) & MinPts(0).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & MinPts(1).ToString(System.Globalization.CultureInfo.InvariantCulture) & Chr(34) & "," & Chr(34) & MaxPts(0).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & MaxPts(1).ToString(System.Globalization.CultureInfo.InvariantCulture) & Chr(34)

    End Function
    ''' <summary>
    ''' Each edge band's reference point is mapped into the part's flat space and assigned to the
    ''' nearest side not yet claimed. That side is pushed outward by the band's offset. Sides are 1
    ''' = MinY, 2 = MaxX, 3 = MaxY, 4 = MinX. For example, on extents 0..600 by 0..400, a point at
    ''' (300, 2) measures 2, 300, 398 and 300, so side 1 wins and MinY becomes -Offset.
    ''' </summary>
    Private Function DefinePartExtentsUsingEdgeBands(ByVal Part As CabPart) As Extents3d
        Dim EB As CabRec_EdgeBand
        Dim j As Integer
        Dim CurrentOrientationIndex As Integer
        ' Holds the sides already claimed, keyed by Str of the side number, so each side is
        ' widened by at most one band.
        Dim Indices As New Collection
        Dim PartExtents As Extents3d = Part.Extents
        Dim MinX As Double = PartExtents.MinPoint.X
        Dim MinY As Double = PartExtents.MinPoint.Y
        Dim MinZ As Double = PartExtents.MinPoint.Z
        Dim MaxX As Double = PartExtents.MaxPoint.X
        Dim MaxY As Double = PartExtents.MaxPoint.Y
        Dim MaxZ As Double = PartExtents.MaxPoint.Z
        Dim NewMinPoint As Point3d
        Dim NewMaxPoint As Point3d
        Dim Offset As Double
        Dim Matrix As Matrix3d
        Dim RotMatx As Matrix3d
        Dim RefPt2D As Point2d
        Dim RefPt3D As Point3d
        Dim OffsetLength As Double
        Dim modDiff As Double
        Dim EdgeBands As Collection = Part.EdgeBandCol
        Matrix = Part.OriginToFlatMat
        For Each EB In EdgeBands
            RefPt3D = EB.RefPt3D
            RefPt3D = RefPt3D.TransformBy(Matrix)
            ' The grain rotation is applied only for a non-zero GrainDirection, passed through
            ' SupportFunctions.Radians and turned about the Z axis at the part centroid.
            If Math.Abs(Part.GrainDirection) > 0 Then
                RotMatx = Matrix3d.Rotation(SupportFunctions.Radians(Part.GrainDirection), Vector3d.ZAxis, Part.Centroid)
                RefPt3D = RefPt3D.TransformBy(RotMatx)
            End If

            RefPt2D = New Point2d(RefPt3D.X, RefPt3D.Y)
            ' Large starting distance so the first unclaimed side always wins the first
            ' comparison. The strict less-than keeps the lower side number on ties.
            OffsetLength = 999999.9
            CurrentOrientationIndex = 0
            For j = 1 To 4
                If Not Indices.Contains(Str(j)) Then
                    Select Case j
                        Case 1
                            modDiff = Math.Abs(RefPt2D.Y - MinY)
                            If modDiff < OffsetLength Then
                                CurrentOrientationIndex = 1
                                OffsetLength = modDiff
                            End If
                        Case 2
                            modDiff = Math.Abs(RefPt2D.X - MaxX)
                            If modDiff < OffsetLength Then
                                CurrentOrientationIndex = 2
                                OffsetLength = modDiff
                            End If
                        Case 3
                            modDiff = Math.Abs(RefPt2D.Y - MaxY)
                            If modDiff < OffsetLength Then
                                CurrentOrientationIndex = 3
                                OffsetLength = modDiff
                            End If
                        Case 4
                            modDiff = Math.Abs(RefPt2D.X - MinX)
                            If modDiff < OffsetLength Then
                                CurrentOrientationIndex = 4
                                OffsetLength = modDiff
                            End If
                    End Select
                End If
            Next
            ' When all four sides are already claimed, CurrentOrientationIndex stays 0 and the
            ' band changes nothing.
            If CurrentOrientationIndex > 0 And Not Indices.Contains(Str(CurrentOrientationIndex)) Then
                Indices.Add(CurrentOrientationIndex, Str(CurrentOrientationIndex))
                Offset = EB.Offset
                ' A band whose Type begins with ROUND (in any case) grows all four sides by its
                ' offset. Exit For then stops processing of any remaining bands, though its
                ' nearest side is still recorded.
                If EB.Type.ToUpper.StartsWith("ROUND") Then
                    MinY -= Offset
                    MaxX += Offset
                    MaxY += Offset
                    MinX -= Offset
                    Exit For
                End If
                Select Case CurrentOrientationIndex
                    Case 1
                        MinY -= Offset
                    Case 2
                        MaxX += Offset
                    Case 3
                        MaxY += Offset
                    Case 4
                        MinX -= Offset
                End Select
            End If
        Next EB

        ' Z limits pass through unchanged; only the X and Y sides are widened.
        NewMinPoint = New Point3d(MinX, MinY, MinZ)
        NewMaxPoint = New Point3d(MaxX, MaxY, MaxZ)
        Return New Extents3d(NewMinPoint, NewMaxPoint)

    End Function
    ''' <summary>
    ''' Requires Trans, BTR and DB to be set. A clone of sol is appended to model space so that a
    ''' Brep and its per-face materials can be read from a database-resident copy. sol then gets the
    ''' named material, and a new blank Material entry is created under that name when the
    ''' dictionary lacks it. With Settings.AppearanceRec, face materials are copied from clone to
    ''' sol. Every failure is swallowed, and the clone is erased at the end.
    ''' </summary>
    Private Sub AssignMaterial(ByRef sol As Solid3d, ByVal MaterialName As String)

        Dim MaterialDictionary As DBDictionary
        Dim M As Material
        Dim Sol2 As Solid3d = Nothing
        Try
            Sol2 = sol.Clone
            BTR.AppendEntity(Sol2)
            Trans.AddNewlyCreatedDBObject(Sol2, True)

            Dim Brp As Autodesk.AutoCAD.BoundaryRepresentation.Brep

            Dim faceArray(0) As ObjectId
            faceArray(0) = Sol2.ObjectId
            Dim sfp As FullSubentityPath = New FullSubentityPath(faceArray, New SubentityId(SubentityType.Null, CType(Nothing, IntPtr)))
            Dim Face As Autodesk.AutoCAD.BoundaryRepresentation.Face
            Try
                Brp = New Autodesk.AutoCAD.BoundaryRepresentation.Brep(sfp)

                ' The dictionary is opened for read, so UpgradeOpen must come before SetAt adds
                ' the new entry.
                MaterialDictionary = CType(Trans.GetObject(DB.MaterialDictionaryId, OpenMode.ForRead), DBDictionary)
                If MaterialDictionary.Contains(MaterialName) Then
                    sol.Material = MaterialName
                    sol.MaterialId = MaterialDictionary(MaterialName)
                Else
                    MaterialDictionary.UpgradeOpen()
                    M = New Material
                    MaterialDictionary.SetAt(MaterialName, M)
                    Trans.AddNewlyCreatedDBObject(M, True)
                    sol.Material = MaterialName
                    sol.MaterialId = MaterialDictionary(MaterialName)
                End If
                If Settings.AppearanceRec Then
                    ' Faces are paired by position n in each Brep's face enumeration. The clone's
                    ' face n supplies the material for sol's face n, and sol's Brep is rebuilt
                    ' from its ObjectId on every pass.
                    For n = 0 To Brp.Faces.Count - 1
                        faceArray(0) = sol.ObjectId
                        sfp = New FullSubentityPath(faceArray, New SubentityId(SubentityType.Null, CType(Nothing, IntPtr)))
                        Dim brep2 As New Autodesk.AutoCAD.BoundaryRepresentation.Brep(sfp)
                        Face = Brp.Faces.ElementAtOrDefault(n)
                        Dim it As ObjectId
                        Try
                            ' A failure reading or setting one face's material skips only that
                            ' face; the loop moves on to the next index.
                            it = Sol2.GetSubentityMaterial(Face.SubentityPath.SubentId)
                            Try
                                Dim Face2 As Autodesk.AutoCAD.BoundaryRepresentation.Face = brep2.Faces.ElementAtOrDefault(n)
                                sol.SetSubentityMaterial(Face2.SubentityPath.SubentId, it)
                                Face2.Dispose()
                            Catch ex As Exception
                            End Try


                        Catch ex As Autodesk.AutoCAD.Runtime.Exception
                            Dim er As Autodesk.AutoCAD.Runtime.ErrorStatus = ex.ErrorStatus
                        Catch ex As Exception
                        End Try
                        Face.Dispose()
                        brep2.Dispose()

                    Next n


                End If
                Brp.Dispose()
            Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception

            End Try
        Catch ex As Exception

        End Try
        ' Runs after both Try blocks, so the temporary clone is erased whether or not an error
        ' occurred. Sol2 stays Nothing only if Clone itself failed.
        If Not IsNothing(Sol2) Then
            If Not Sol2.IsErased Then
                Sol2.Erase()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Locks the active document, opens its own transaction and sets the shared DWG, DB, ED, Trans,
    ''' BT and BTR fields. It then renumbers the row's duplicates plus the row itself. For each
    ''' part's group, every block reference is set to rotation 0, and each attribute gets rotation
    ''' 0, prefix plus PartNumber as text, and several annotation scales.
    ''' </summary>
    Private Sub UpdatePartNumbers(ByVal PartR As PartRow, ByVal PartNumber As Integer)
        Dim DupIndices As New Collection
        Dim i As Integer
        Dim Part As CabPart

        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        ' The lock is held for the whole update and released last, in the Finally block.
        Dim DocLock As DocumentLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor
        Trans = DB.TransactionManager.StartTransaction()
        BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

        Dim ocm As ObjectContextManager = DB.ObjectContextManager
        Dim contextColl As ObjectContextCollection = ocm.GetContextCollection("ACDB_ANNOTATIONSCALES")
        Try
        DupIndices = PartR.DupIndices
        ' The row's own index is added so it is renumbered along with its duplicates.
        DupIndices.Add(PartR.Index)
        Dim GroupDict As DBDictionary = CType(Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForRead), DBDictionary)
        If Not IsDBNull(GroupDict) Then
            For Each i In DupIndices
                ' CabAsmbly is read at i - 1, so the values in DupIndices are one greater than the
                ' CabAsmbly position.
                Part = CabAsmbly(i - 1)
                ' GetAt throws if no group has this name. No Catch is present, so the exception
                ' leaves through Finally and the transaction is disposed uncommitted, which
                ' discards every change made so far.
                Dim GrpId As ObjectId = GroupDict.GetAt("CabRecPart" & Part.GroupNumber)
                Dim Grp As Group = CType(Trans.GetObject(GrpId, OpenMode.ForRead), Group)
                For Each id As ObjectId In Grp.GetAllEntityIds()
                    Dim obj As DBObject = Trans.GetObject(id, OpenMode.ForWrite)
                    ' Compares the runtime type name, so only objects whose type is exactly
                    ' BlockReference are renumbered.
                    If obj.GetType().Name.ToUpper = "BLOCKREFERENCE" Then
                        Dim bRef As BlockReference = CType(obj, BlockReference)
                        bRef.Rotation = 0

                        Dim atcol As AttributeCollection = bRef.AttributeCollection
                        For Each atid As ObjectId In atcol
                            Dim atRef As AttributeReference =
                                                    CType(Trans.GetObject(atid, OpenMode.ForRead), AttributeReference)
                            atRef.UpgradeOpen()
                            atRef.Rotation = 0
                            ' A non-empty part-specific prefix replaces the global
                            ' Settings.PartNumberPrefix, e.g. prefix "P" and number 7 give "P7".
                            If Not Part.PartPrefixOverride = "" Then
                                atRef.TextString = Part.PartPrefixOverride & PartNumber
                            Else
                                atRef.TextString = Settings.PartNumberPrefix & PartNumber
                            End If
                            Part.AssignedPartNumber = PartNumber
                            Try
                                ' If any of these scale names is missing or fails, the scales
                                ' after it are skipped for this attribute and the error is
                                ' ignored.
                                atRef.AddContext(contextColl.GetContext("1:2"))
                                atRef.AddContext(contextColl.GetContext("1:4"))
                                atRef.AddContext(contextColl.GetContext("1:5"))
                                atRef.AddContext(contextColl.GetContext("1:8"))
                                atRef.AddContext(contextColl.GetContext("1:10"))
                            Catch ex As Exception

                            End Try

                        Next
                    End If
                Next
            Next
        End If

        ' Commit happens only when the whole loop finishes; the Finally block then disposes the
        ' transaction, the context objects and the lock.
        Trans.Commit()
        Finally
            Trans.Dispose()
            contextColl.Dispose()
            ocm.Dispose()
            DocLock.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Cuts horizontal planes through the solid between its lowest and highest Z. A section is kept
    ''' only when its area is larger than every earlier section. The exterior loops of each kept
    ''' section are converted to entities, and Polyline results are added to _CurrentFlatEntities.
    ''' </summary>
    Private Sub SliceSolid(ByVal sol As Solid3d, resolution As Double)
        Dim i As Integer = 1
        Dim slicevaltot As Double = 0.0
        Dim ent As Entity = Nothing

        Dim Reg As Autodesk.AutoCAD.DatabaseServices.Region = Nothing
        Dim Lp As Autodesk.AutoCAD.BoundaryRepresentation.BoundaryLoop
        Dim f As Autodesk.AutoCAD.BoundaryRepresentation.Face
        Dim edge As Autodesk.AutoCAD.BoundaryRepresentation.Edge
        Dim pl As Plane
        Dim Outlines As Collection
        Dim extents As Extents3d = sol.GeometricExtents
        Dim MinZ As Double = extents.MinPoint.Z
        Dim MaxZ As Double = extents.MaxPoint.Z
        Dim StepVal As Double
        Dim bln As Boolean
        Dim JSONOnly As Boolean
        ' A resolution of 0 slices at the levels in _ZSliceLevels (a 1-based Collection), and -1
        ' slices once at mid-height. Any other value steps by 0.1 raised to (Settings.Decs -
        ' resolution), e.g. Decs 4 and resolution 2 give 0.01. A resolution of Decs or more leaves
        ' the step at 1.
        If resolution = 0 Then
            JSONOnly = True
            StepVal = 0
        ElseIf resolution = -1 Then
            StepVal = (Math.Abs(MaxZ - MinZ) / 2)
        Else
            StepVal = 1
            For n = 1 To Settings.Decs - resolution
                StepVal = StepVal * 0.1
            Next
        End If
        Dim Pz As Double
        If JSONOnly Then
            Pz = CType(_ZSliceLevels.Item(i), Double)
        Else
            Pz = MinZ + StepVal
        End If

        ' Slicing stops once Pz is within half a step of MaxZ. With -1 and Z from 0 to 18, the
        ' step is 9, so it slices at 9 and stops at 18. In level mode the step is 0, so any level
        ' not exactly MaxZ is sliced.
        While Math.Abs(MaxZ - Pz) > StepVal / 2
            pl = New Plane(New Point3d(0, 0, Pz), New Vector3d(0, 0, 1))
            Reg = Nothing
            Try
                ' With exactly one slice level, Units equal to 25.4 and Pz at most 1.45, no
                ' section is taken at this level.
                If _ZSliceLevels.Count = 1 And Units = 25.4 And Pz <= 1.45 Then
                    bln = False
                Else
                    Reg = sol.GetSection(pl)
                    ' The strict greater-than keeps only growing areas: areas 100, 100 and 120
                    ' keep the first and third sections.
                    If Reg.Area > slicevaltot Then
                        slicevaltot = Reg.Area
                        bln = True
                    Else
                        bln = False
                    End If
                End If


            Catch ex As Exception
                ' A failed GetSection leaves bln False, so this level adds nothing.
                bln = False
            End Try
            If bln Then
                Try
                    Dim Brep As Autodesk.AutoCAD.BoundaryRepresentation.Brep = New Autodesk.AutoCAD.BoundaryRepresentation.Brep(Reg)

                    Using Brep
                        For Each f In Brep.Faces
                            Using f
                                For Each Lp In f.Loops
                                    If Lp.LoopType = Autodesk.AutoCAD.BoundaryRepresentation.LoopType.LoopExterior Then
                                        Outlines = New Collection
                                        Try
                                            For Each edge In Lp.Edges
                                                Using edge
                                                    Using ent3d = edge.Curve
                                                        If Not IsNothing(ent3d) Then
                                                            If Not ent3d.IsDegenerate(ent3d) Then
                                                                Outlines.Add(ent3d.Clone)
                                                            End If
                                                        End If
                                                    End Using
                                                End Using
                                            Next
                                        Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception
                                        End Try
                                        ' The outline curves are converted with a plane through
                                        ' the origin normal to Z, not the slice plane at Pz.
                                        pl = New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1))

                                        ent = SupportFunctions.ConvertLoopToEntity(Outlines, pl, False)
                                        ' The cloned curves are disposed once the conversion call
                                        ' has used them.
                                        For Each ent3d In Outlines
                                            ent3d.Dispose()
                                        Next
                                        Outlines.Clear()
                                        If Not IsNothing(ent) Then
                                            ' Only results whose runtime type name is Polyline are
                                            ' kept; other converted entities are not added.
                                            If ent.GetType().Name.ToUpper() = "POLYLINE" Then
                                                Dim Pline As Entity = ent
                                                If Not IsNothing(Pline) Then
                                                    _CurrentFlatEntities.Add(Pline)
                                                End If
                                            End If
                                        End If

                                    End If
                                Next
                            End Using
                        Next
                    End Using
                Catch ex As Exception
                End Try
                If Not IsNothing(Reg) Then
                    Reg.Dispose()
                End If

            End If
            ' Level mode moves to the next listed level. After the last one, Pz is set to MaxZ
            ' with step 1, which makes the loop condition false and ends slicing.
            If JSONOnly Then
                i += 1
                If i > _ZSliceLevels.Count Then
                    Pz = MaxZ
                    StepVal = 1
                Else
                    Pz = CType(_ZSliceLevels.Item(i), Double)
                End If
            Else
                Pz = Pz + StepVal
            End If
            ' The region may already have been disposed in the branch above, so IsDisposed guards
            ' against disposing it twice.
            If Not IsNothing(Reg) Then
                If Not Reg.IsDisposed Then
                    Reg.Dispose()
                End If
            End If
        End While
    End Sub

End Class
