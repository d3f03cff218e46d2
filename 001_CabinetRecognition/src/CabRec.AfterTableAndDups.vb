' Restores the drawing after a cabinet table has been shown, and hides or re-shows duplicate
' cabinet parts. Both procedures lock the active document, reuse the class-level DWG, DB, ED,
' Trans, BT, BTR and LT fields, and make all their edits in one transaction that is committed only
' at the end. Each cabinet part is linked to a drawing group named "CabRecPart" plus its
' GroupNumber, and to a top hatch found through the hexadecimal handle string in HTopHatch.
' AfterTableShow undoes the table display, while HideShowDups hides the group members of parts
' that repeat an earlier part, or turns the cabinet layers and all group members back on.
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

Partial Public Class CabRec
    '-------------------------------------------------------------------
    '-------------------------------------------------------------------
    '-------------------------------------------------------------------
    '     Public Property PreviousTable() As Table ' declared in CabRec.vb
    '     Public Property LayerStates As Collection ' declared in CabRec.vb
    '     Public Property CurrentTable As Table ' declared in CabRec.vb
    '     Public Property CabAsmbly As CabAssembly ' declared in CabRec.vb
    '-------------------------------------------------------------------
    Public Sub AfterTableShow()
        Dim gpid As ObjectId
        Dim groupMember As DBObject
        Dim gps As DBDictionary
        Dim groupobjid As ObjectId
        Dim Obj As DBObject
        Dim s3d As Solid3d = Nothing
        Dim asmblyHhandle As Handle = Nothing
        Dim strLayerName As String
        Dim boolLayerClosed As Boolean
        '---------------------------------------------------------------
        DWG = Application.DocumentManager.MdiActiveDocument
        ' The lock is taken before the transaction and released after it in the Finally block, so
        ' writes from this procedure are allowed even when it is not run as a command.
        Dim DocLock As Autodesk.AutoCAD.ApplicationServices.DocumentLock = DWG.LockDocument(Autodesk.AutoCAD.ApplicationServices.DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor
        Trans = DB.TransactionManager.StartTransaction
        ' There is no Catch, so any exception propagates to the caller; the Finally block then
        ' disposes the uncommitted transaction, which rolls back every erase and visibility change
        ' made so far.
        Try
        BT = CType(Trans.GetObject(DB.BlockTableId, OpenMode.ForRead), BlockTable)
        BTR = CType(BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite), BlockTableRecord)
        ' The table is erased only if its id is valid and it is not already erased, so a table
        ' that was never added to the database or was erased elsewhere is skipped. It is still
        ' disposed and cleared either way.
        If Not IsNothing(CurrentTable) Then
            groupobjid = CurrentTable.Id
            If groupobjid.IsValid Then
                If Not CurrentTable.IsErased Then
                    Obj = Trans.GetObject(CurrentTable.Id, OpenMode.ForWrite)
                    Obj.Erase()
                End If
            End If
            CurrentTable.Dispose()
            If Not IsNothing(PreviousTable) Then PreviousTable.Dispose()
        End If
        ' Clearing both references stops a later call from erasing or disposing the same table
        ' objects again.
        CurrentTable = Nothing
        PreviousTable = Nothing
        If Not IsNothing(_PageCol) Then
            If _PageCol.Count > 0 Then
                For Each Obj In _PageCol
                    ' The third argument opens the object even if it is already erased; the
                    ' IsErased test then skips it instead of erasing it twice.
                    Obj = Trans.GetObject(Obj.Id, OpenMode.ForWrite, True)
                    If Not Obj.IsErased Then Obj.Erase()
                Next
            End If
        End If
        '---------------------------------------------------------------
        LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForRead), LayerTable)
        ' Each saved LayerState puts back its layer's on/off flag. A layer name missing from the
        ' layer table makes the indexer throw, which aborts the whole restore.
        For Each LayerState As LayerState In LayerStates
            strLayerName = LayerState.LayerName
            boolLayerClosed = LayerState.LayerIsOff
            groupobjid = LT(strLayerName)
            Dim LayerRec As LayerTableRecord = CType(Trans.GetObject(groupobjid, OpenMode.ForWrite), LayerTableRecord)
            LayerRec.IsOff = boolLayerClosed
        Next
        '-------------------------------------------------------------------
        gps = CType(Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForWrite), DBDictionary)
        ' Only the first Solid3d in each part's group decides the outcome: if that solid is
        ' visible, the part's top hatch is made visible again. Parts with no group or no solid are
        ' left as they are.
        For Each Part As CabPart In CabAsmbly
            If IsDBNull(gps) = False AndAlso gps.Contains("CabRecPart" & Part.GroupNumber) Then
                gpid = gps.GetAt("CabRecPart" & Part.GroupNumber)
                s3d = Nothing
                For Each groupobjid In CType(Trans.GetObject(gpid, OpenMode.ForWrite), Group).GetAllEntityIds
                    groupMember = Trans.GetObject(groupobjid, OpenMode.ForRead)
                    If groupMember.GetType.Name.ToUpper = "SOLID3D" Then
                        s3d = CType(Trans.GetObject(groupobjid, OpenMode.ForRead), Solid3d)
                        Exit For
                    End If
                    groupMember.Dispose()
                Next
                '--------------------------------------------------------
                If s3d IsNot Nothing AndAlso s3d.Visible = True Then
                    ' HTopHatch holds the handle as a hexadecimal string, for example "1A3F"
                    ' parses to 6719. A string that is not valid hex throws here.
                    Dim HandleNumber As Int64 = Convert.ToInt64(Part.HTopHatch, 16)
                    asmblyHhandle = New Handle(HandleNumber)
                    ' Passing False means no id is created for a handle that is not in the
                    ' database.
                    Dim HatchID As ObjectId = DB.GetObjectId(False, asmblyHhandle, 0)
                    Dim Hatch As DBObject = Trans.GetObject(HatchID, OpenMode.ForWrite)
                    CType(Hatch, Hatch).Visible = True
                    Hatch.Dispose()
                End If
                If s3d IsNot Nothing Then s3d.Dispose()
            End If
        Next
        ' Layer states, erasures and hatch visibility are saved together only when every step
        ' above has succeeded.
        Trans.Commit()
        Finally
        Trans.Dispose()
        DocLock.Dispose()
        End Try
    End Sub
    '-------------------------------------------------------------------
    Public Sub HideShowDups(IsDupsHidden As Boolean)
        Dim D1 As Integer
        Dim D2 As Integer
        Dim gpid As ObjectId
        Dim gps As DBDictionary
        Dim groupobjid As ObjectId
        Dim layerrec As LayerTableRecord
        Dim groupMember As DBObject
        Dim Hatch As DBObject
        Dim asmblyHhandle As Handle = Nothing
        Dim HexID As Long
        Dim HObjID As ObjectId
        ' The keys are the 1-based positions of parts, stored as strings. A key is added once a
        ' part is hidden as a duplicate, or once it has served as the reference in the outer loop,
        ' so no part is compared again after that.
        Dim CabAsmblyDups As New Collection
        Dim DocLock As Autodesk.AutoCAD.ApplicationServices.DocumentLock = Nothing
        Try
            DWG = Application.DocumentManager.MdiActiveDocument
            DocLock = DWG.LockDocument(Autodesk.AutoCAD.ApplicationServices.DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
            DB = DWG.Database
            ED = DWG.Editor
            Trans = DB.TransactionManager.StartTransaction
            BT = CType(Trans.GetObject(DB.BlockTableId, OpenMode.ForRead), BlockTable)
            BTR = CType(BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite), BlockTableRecord)
            gps = CType(Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForWrite), DBDictionary)
            ' False means the duplicates are to be hidden now; True means every cabinet part is to
            ' be shown again.
            If IsDupsHidden = False Then
                D1 = 1
                ' D1 and D2 count positions by hand because a For Each over the collection gives
                ' no index. Both counters are increased on every pass, including skipped ones, so
                ' they stay in step with the parts.
                For Each CabAsmblyPart1 As CabPart In CabAsmbly
                    If CabAsmblyDups.Contains(CStr(D1)) = False Then
                        Dim LayerName As String = CabAsmblyPart1.Code
                        D2 = 1
                        For Each CabAsmblyPart2 As CabPart In CabAsmbly
                            ' A part is compared with itself only when D1 = D2, and that case is
                            ' excluded. For example, with parts 1, 2 and 3 where 2 and 3 match 1,
                            ' the pass for D1 = 1 hides both 2 and 3. Positions 2 and 3 are then
                            ' skipped as outer parts, so part 1 stays visible.
                            If (D1 <> D2) AndAlso CabAsmblyDups.Contains(CStr(D2)) = False Then
                                Dim strLayerName As String = CabAsmblyPart2.Code
                                ' A duplicate needs the same Code and the same MaterialIndex.
                                ' ChkCentroids is called only when both of these already match.
                                If LayerName = strLayerName And
                                    CabAsmblyPart1.MaterialIndex = CabAsmblyPart2.MaterialIndex AndAlso
                                    ChkCentroids(CabAsmblyPart1, CabAsmblyPart2) Then
                                    'Set the visibility of the Hatch and Solid-Hatch as false=HIDDEN
                                    If IsDBNull(gps) = False AndAlso gps.Contains("CabRecPart" & CabAsmblyPart2.GroupNumber) Then
                                        gpid = gps.GetAt("CabRecPart" & CabAsmblyPart2.GroupNumber)
                                        For Each groupobjid In CType(Trans.GetObject(gpid, OpenMode.ForWrite), Group).GetAllEntityIds
                                            groupMember = Trans.GetObject(groupobjid, OpenMode.ForWrite)
                                            If groupMember.GetType.Name.ToUpper = "HATCH" Then
                                                CType(groupMember, Hatch).Visible = False
                                            ElseIf groupMember.GetType.Name.ToUpper = "SOLID3D" Then
                                                CType(groupMember, Solid3d).Visible = False
                                            Else
                                                CType(groupMember, Entity).Visible = False
                                            End If
                                            groupMember.Dispose()
                                        Next
                                    End If
                                    'Add the part to the Hidden parts list
                                    If CabAsmblyDups.Contains(CStr(D2)) = False Then CabAsmblyDups.Add(D2, CStr(D2))
                                End If
                            End If
                            D2 += 1
                        Next
                        ' Recording the reference part stops later outer passes from hiding it as
                        ' a duplicate of a part that comes after it.
                        If CabAsmblyDups.Contains(CStr(D1)) = False Then CabAsmblyDups.Add(D1, CStr(D1))
                    End If
                    D1 += 1
                Next
            Else
                LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForRead), LayerTable)
                For Each layerid As ObjectId In LT
                    layerrec = CType(layerid.GetObject(OpenMode.ForWrite), LayerTableRecord)
                    ' Every layer whose name starts with "_CAB", compared without regard to case,
                    ' is turned on, except the ignored-parts layer, which keeps its current state.
                    If layerrec.Name.ToUpper.StartsWith("_CAB") = True AndAlso layerrec.Name.ToUpper <> "_CABZIGNOREDPARTS" Then
                        layerrec.IsOff = False
                    End If
                Next
                For Each CabAsmblyPart1 As CabPart In CabAsmbly
                    If IsDBNull(gps) = False AndAlso gps.Contains("CabRecPart" & CabAsmblyPart1.GroupNumber) Then
                        gpid = gps.GetAt("CabRecPart" & CabAsmblyPart1.GroupNumber)
                        For Each groupobjid In CType(Trans.GetObject(gpid, OpenMode.ForWrite), Group).GetAllEntityIds
                            Hatch = Trans.GetObject(groupobjid, OpenMode.ForRead)
                            ' For a hatch member the code shows the part's top hatch, found
                            ' through HTopHatch, rather than the member itself. A group with
                            ' several hatches therefore shows the same top hatch several times.
                            If Hatch.GetType.Name.ToUpper = "HATCH" Then
                                HexID = Convert.ToInt64(CabAsmblyPart1.HTopHatch, 16)
                                asmblyHhandle = New Handle(HexID)
                                HObjID = DB.GetObjectId(False, asmblyHhandle, 0)
                                groupMember = Trans.GetObject(HObjID, OpenMode.ForWrite)
                                CType(groupMember, Hatch).Visible = True
                                groupMember.Dispose()
                            ElseIf Hatch.GetType.Name.ToUpper = "SOLID3D" Then
                                groupMember = Trans.GetObject(groupobjid, OpenMode.ForWrite)
                                CType(groupMember, Solid3d).Visible = True
                                groupMember.Dispose()
                            Else
                                groupMember = Trans.GetObject(groupobjid, OpenMode.ForWrite)
                                CType(groupMember, Entity).Visible = True
                                groupMember.Dispose()
                            End If
                        Next
                    End If
                Next
            End If
            ' Nothing is committed if any part fails, because the Catch only reports the error and
            ' the Finally block then discards the uncommitted transaction.
            Trans.Commit()
        Catch ex As System.Exception
            MsgBox("Exception. CabRec.HideShowDups: " & ex.Message, MsgBoxStyle.Critical, "SylaNia 3D")
        Finally
            If Trans IsNot Nothing Then Trans.Dispose()
            If DocLock IsNot Nothing Then DocLock.Dispose()
        End Try
    End Sub

End Class
