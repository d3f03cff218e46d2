' Gives each recognized cabinet part a name and a material by reading and writing XData on the
' part's solid and on its top and bottom hatches. It keeps the in-memory part list (CabAsmbly) and
' material list (CabMats) in step with the drawing. When UpdatingFromAutoCAD is set, a first
' transaction pulls material changes made in the drawing back into the parts, adds materials and
' "_CabMaterial_" layers as needed, and passes each change on to sibling parts with the same Code.
' A second pass, with one transaction per part, settles each part's name and material, rewrites
' the XData and renames material layers. Changed parts are queued with their zero-based indices
' and put back into CabAsmbly by index after each loop, not inside it.
#Region "Imports"

Imports Autodesk.AutoCAD.DatabaseServices          'Needed for Database, Transaction, BlockTable, BlockTableRecord, DBObjectCollection
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.GraphicsInterface
Imports AcadApp = Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors


#End Region 'Imports

Partial Public Class CabRec

    ''' <summary>
    ''' Entry point. True adds the first pass, which reconciles materials edited in the drawing;
    ''' False runs only the naming and material stamping pass. DWG, DB, ED, Trans, BT, BTR and LT
    ''' are not declared in this method and are set here. CabAsmbly, CabMats and Settings must
    ''' already be filled before the call.
    ''' </summary>
    Public Sub UpdatePartNames(ByVal UpdatingFromAutoCAD As Boolean)
        Dim ThisPart As CabPart
        Dim OtherPart As CabPart
        ' Keyed by the zero-based part index as a string, so a part is queued at most once when it
        ' borrows its material from other parts in the second pass.
        Dim RemoveIndices As New Collection
        Dim x As Integer
        Dim y As Integer
        Dim PartComplete As Boolean
        Dim NameComplete As Boolean
        Dim MatComplete As Boolean
        Dim ThisCode As String
        Dim OtherCode As String
        Dim MtlCode As String
        Dim OtherMtlCode As String
        Dim ThisHandle As New Handle
        Dim TH As Long
        Dim AsID As ObjectId
        Dim PartSolid As Solid3d
        Dim PartSolid2 As Solid3d
        Dim OtherSolid As Solid3d

        ' Registered application names for the XData groups this method reads and writes. Each
        ' must exist in the RegApp table before XData under it can be attached, and the setup
        ' block below ensures that.
        Dim PartNameXDataAppName As String = "CREC_NAME"
        Dim MatNameXDataAppName As String = "CREC_MATERIAL"
        Dim TopSideXDataAppName As String = "CREC_TOPSIDE"
        Dim Label123XDataAppName() As String = {"CREC_LABEL1", "CREC_LABEL2", "CREC_LABEL3", "CREC_LABEL4", "CREC_LABEL5", "CREC_LABEL6", "CREC_LABEL7", "CREC_LABEL8"}
        ' Standard XData group codes: 1001 opens a group with its application name and 1000
        ' carries a string. Every XData read below keeps the first 1000 string that follows a 1001
        ' entry.
        Dim appNameCode As Integer = 1001
        Dim stringCode As Integer = 1000

        Dim NameRetBuf As ResultBuffer
        ' Number for the next generated name such as "Kitchen_13". It is raised past any number
        ' already in use before the second pass starts.
        Dim EntInc As Integer = 1
        Dim CurName As String = ""
        Dim SubCode As ObjectId
        Dim OtherSubCode As ObjectId
        Dim PartMatID As ObjectId
        Dim NextName As String
        Dim OtherName As String
        Dim CurMatDof As String = ""
        Dim NextMatDof As String
        Dim OtherMatDof As String
        Dim RetStr As String
        Dim ReadNextItem As Boolean
        Dim TVal As TypedValue
        Dim acrTable As RegAppTable
        Dim acrTableRec As RegAppTableRecord
        Dim TopHatch As Hatch
        Dim BotHatch As Hatch
        Dim ThisHatch As Hatch
        Dim TopHatches As Collection
        Dim BotHatches As Collection
        ' Keyed by the name itself. It holds every name handed out so far in the second pass, so
        ' the same name is not given to two unrelated parts.
        Dim TmpNames As New Collection
        Dim MatThickness As Double
        Dim TopInc As Integer
        Dim PartMatInd As Integer
        Dim PartInd As Integer
        Dim MatInc As Integer
        Dim TargetMat As CabMaterial = Nothing
        Dim CabMatchFound As Boolean
        Dim ThickMatch As Boolean
        Dim CurToLayerString As String = ""
        Dim LayerMatch As Boolean
        Dim LTR As LayerTableRecord
        Dim LTEnum As SymbolTableEnumerator
        Dim NewLayerStr As String = ""
        Dim CabMat As CabMaterial
        Dim ct1 As Integer
        Dim MatCodeInd1 As Integer

        ' First-pass queues, filled in parallel so that position k in each refers to the same
        ' changed part: its CabAsmbly index, the part, its old MaterialIndex, its new
        ' MaterialIndex, its Code and its MaterialID. VB Collections are one-based, which is why
        ' the loops that read them start at 1.
        Dim TmpIndSets As New Collection
        Dim TmpParts As New Collection
        Dim TmpIndSets2 As New Collection
        Dim TmpParts2 As New Collection
        Dim TmpMatInds As New Collection
        Dim TmpMatDofs As New Collection
        Dim TmpMatNames As New Collection
        Dim TmpMatIDs As New Collection
        Dim MatLayerString As String = ""

        DWG = AcadApp.Application.DocumentManager.MdiActiveDocument
        ' Locks the active document for writing for the whole method; the lock is released in
        ' Finally on every exit path.
        Dim DocLock As AcadApp.DocumentLock = DWG.LockDocument(AcadApp.DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor

        Try
            'Start a new transaction in the current database
            Trans = DB.TransactionManager.StartTransaction

            BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
            BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
            ' Registers the material, name, top-side and eight label application names when they
            ' are missing. The table is upgraded to write only when a name actually has to be
            ' added.
            acrTable = CType(Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead), RegAppTable)
            If Not acrTable.Has(PartNameXDataAppName) Then
                acrTable.UpgradeOpen()
                acrTableRec = New RegAppTableRecord
                acrTableRec.Name = PartNameXDataAppName
                acrTable.Add(acrTableRec)
                Trans.AddNewlyCreatedDBObject(acrTableRec, True)
            End If
            If Not acrTable.Has(MatNameXDataAppName) Then
                acrTable.UpgradeOpen()
                acrTableRec = New RegAppTableRecord
                acrTableRec.Name = MatNameXDataAppName
                acrTable.Add(acrTableRec)
                Trans.AddNewlyCreatedDBObject(acrTableRec, True)
            End If
            If Not acrTable.Has(TopSideXDataAppName) Then
                acrTable.UpgradeOpen()
                acrTableRec = New RegAppTableRecord
                acrTableRec.Name = TopSideXDataAppName
                acrTable.Add(acrTableRec)
                Trans.AddNewlyCreatedDBObject(acrTableRec, True)
            End If
            ' Label names CREC_LABEL1 to CREC_LABEL8 sit at array positions 0 to 7.
            For ct1 = 0 To 7
                If Not acrTable.Has(Label123XDataAppName(ct1)) Then
                    acrTable.UpgradeOpen()
                    acrTableRec = New RegAppTableRecord
                    acrTableRec.Name = Label123XDataAppName(ct1)
                    acrTable.Add(acrTableRec)
                    Trans.AddNewlyCreatedDBObject(acrTableRec, True)
                End If
            Next

            ' The drawing name without folder or extension, e.g. "Kitchen.dwg" gives "Kitchen". It
            ' prefixes generated part names and is used to recognize them.
            Dim BaseNameNoExt As String = System.IO.Path.GetFileNameWithoutExtension(DWG.Name)


            ' First pass, in one transaction: pull material names that were changed in the drawing
            ' back into the parts and CabMats.
            If UpdatingFromAutoCAD Then
                For PartInd = 0 To CabAsmbly.Count - 1
                    ThisPart = CabAsmbly(PartInd)

                    ' Part handles are stored as hex strings, so base 16 turns e.g. "2A3" into 675
                    ' for the Handle, which is then resolved to an id in this database. A string
                    ' that cannot be parsed throws, and the method ends through the Catch.
                    TH = Convert.ToInt64(ThisPart.HTopHatch, 16)
                    ThisHandle = New Handle(TH)
                    AsID = DB.GetObjectId(False, ThisHandle, 0)
                    TopHatch = Trans.GetObject(AsID, OpenMode.ForWrite)
                    NextMatDof = ""
                    ' Reads the material name from the top hatch. For example, (1001
                    ' "CREC_MATERIAL")(1000 "Maple") yields "Maple"; with no XData, NextMatDof
                    ' stays "".
                    NameRetBuf = TopHatch.GetXDataForApplication(MatNameXDataAppName)
                    If IsNothing(NameRetBuf) = False Then
                        ReadNextItem = False
                        For Each TVal In NameRetBuf
                            If ReadNextItem Then
                                If TVal.TypeCode = stringCode Then
                                    NextMatDof = TVal.Value
                                    ReadNextItem = False
                                End If
                            End If
                            If TVal.TypeCode = appNameCode Then ReadNextItem = True
                        Next
                        NameRetBuf.Dispose()
                    End If

                    ' PartMatInd keeps the index the part had before this pass; it is queued later
                    ' so siblings still carrying it can be found.
                    PartMatInd = ThisPart.MaterialIndex
                    PartMatID = ThisPart.MaterialID
                    TH = Convert.ToInt64(ThisPart.HCabAsmSolid, 16)
                    ThisHandle = New Handle(TH)
                    AsID = DB.GetObjectId(False, ThisHandle, 0)
                    PartSolid = Trans.GetObject(AsID, OpenMode.ForWrite)
                    ' A solid whose material id is null counts as "BYLAYER"; otherwise the solid's
                    ' material name is used.
                    If PartSolid.MaterialId.Handle.Value <> 0 Then
                        MtlCode = PartSolid.Material
                    Else
                        MtlCode = "BYLAYER"
                    End If
                    ' MaterialIndex is one-based into CabMats, hence the -1. When the part has no
                    ' material id yet, the CabMats name is assigned to the solid only if the
                    ' drawing's material dictionary already holds a material by that name.
                    If ThisPart.MaterialID.Handle.Value = 0 Then
                        Dim MatName As String = CabMats(PartMatInd - 1).Name
                        If CType(Trans.GetObject(DB.MaterialDictionaryId, OpenMode.ForRead), DBDictionary).Contains(MatName) Then
                            AssignMaterial(PartSolid, MatName)
                            ThisPart.MaterialID = PartSolid.MaterialId
                            MtlCode = MatName
                            PartMatID = PartSolid.MaterialId
                        End If
                    End If
                    ' If the solid's material differs by name, ignoring case, from the material
                    ' the part records, the two names and the solid go to
                    ' ResolveMaterialNameWithPartthickness, and its result becomes MtlCode.
                    If ThisPart.MaterialID.Handle.Value <> 0 Then

                        Dim ThisMat1 As Autodesk.AutoCAD.DatabaseServices.Material
                        Dim ThisMat2 As Autodesk.AutoCAD.DatabaseServices.Material

                        ThisMat1 = Trans.GetObject(PartSolid.MaterialId, OpenMode.ForRead)
                        ThisMat2 = Trans.GetObject(PartMatID, OpenMode.ForRead)
                        If ThisMat2.Name.ToUpper <> ThisMat1.Name.ToUpper Then
                            MtlCode = ResolveMaterialNameWithPartthickness(ThisMat1.Name, ThisMat2.Name, ThisPart, PartSolid)

                        End If
                    End If

                    ' A real material on the solid outranks the name stored in the hatch XData.
                    If MtlCode.ToUpper <> "BYLAYER" Then NextMatDof = MtlCode
                    ' First check: the name must match the CabMats entry at the part's own
                    ' MaterialIndex, with thickness within 0.0001. If it does, the part is left
                    ' alone for the rest of this pass: no layer move, no XData rewrite, no
                    ' queueing.
                    CabMatchFound = False
                    ThickMatch = False
                    TopInc = 1
                    For Each CabMat In CabMats
                        ' Names are compared upper-cased and trimmed, so "maple " and "MAPLE"
                        ' match.
                        If NextMatDof.ToUpper.Trim = CabMat.Name.ToUpper.Trim And TopInc = ThisPart.MaterialIndex Then
                            CabMatchFound = True
                            If System.Math.Abs(CabMat.Thickness - ThisPart.Thickness) < 0.0001 Then
                                ThickMatch = True
                                Exit For
                            End If
                        End If
                        TopInc = TopInc + 1
                    Next
                    ' Otherwise search all of CabMats for the bare name or for the name with the
                    ' part's thickness appended, and stop only at an entry whose thickness also
                    ' matches. Example: name "Maple", part 0.75 thick, Settings.Decs 3; an entry
                    ' "Maple" at 0.5 matches the name but not the thickness, so the search goes on
                    ' and stops at "Maple_0.750" if it exists at 0.75. FormatNumber follows the
                    ' current culture.
                    If CabMatchFound = False Or (CabMatchFound = True And ThickMatch = False) Then
                        CabMatchFound = False
                        ThickMatch = False
                        TopInc = 1
                        For Each CabMat In CabMats
                            If NextMatDof.ToUpper.Trim = CabMat.Name.ToUpper.Trim Or NextMatDof.ToUpper.Trim & "_" & FormatNumber(ThisPart.Thickness, Settings.Decs).ToUpper.Trim = CabMat.Name.ToUpper.Trim Then
                                CabMatchFound = True
                                If System.Math.Abs(CabMat.Thickness - ThisPart.Thickness) < 0.0001 Then
                                    ThickMatch = True
                                    MatCodeInd1 = TopInc
                                    Exit For
                                End If
                            End If
                            TopInc = TopInc + 1
                        Next
                        ' If the name was found but no thickness matched, the suffix makes a
                        ' distinct name such as "Maple_0.750", which is then added as a new
                        ' CabMaterial. If nothing matched at all, the bare name is added.
                        If CabMatchFound And Not ThickMatch Then
                            NextMatDof = NextMatDof & "_" & FormatNumber(ThisPart.Thickness, Settings.Decs)
                        End If
                        If CabMatchFound And ThickMatch Then
                            ' MatCodeInd1 is the one-based position found by the search, so the
                            ' part now points at that entry and takes its exact stored name.
                            ThisPart.MaterialIndex = MatCodeInd1
                            NextMatDof = CabMats(ThisPart.MaterialIndex - 1).Name
                        Else
                            Dim NewMat As New CabMaterial
                            NewMat.Name = NextMatDof
                            NewMat.Thickness = ThisPart.Thickness
                            CabMats.Add(NewMat)
                            ' The new material is last in CabMats, so its one-based index equals
                            ' the new Count.
                            ThisPart.MaterialIndex = CabMats.Count
                        End If
                        ' Each material has a layer named "_CabMaterial_" plus its name. The layer
                        ' is created on demand with ACI color 7, turned on, and the solid is moved
                        ' onto it.
                        MatLayerString = "_CabMaterial_" & NextMatDof
                        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                        ' The layer table is reopened for write only when the layer has to be
                        ' created.
                        If Not LT.Has(MatLayerString) Then
                            Dim NewLTR As New LayerTableRecord
                            LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite)
                            NewLTR.Name = MatLayerString
                            NewLTR.Color = Color.FromColorIndex(ColorMethod.ByAci, 7)
                            NewLTR.IsOff = False
                            LT.Add(NewLTR)
                            Trans.AddNewlyCreatedDBObject(NewLTR, True)
                        End If
                        TH = Convert.ToInt64(ThisPart.HCabAsmSolid, 16)
                        ThisHandle = New Handle(TH)
                        AsID = DB.GetObjectId(False, ThisHandle, 0)
                        ' Both hatches then receive the resolved material name plus their side
                        ' tag, "TOP" or "BOTTOM", so later reads of either hatch see the same
                        ' name.
                        PartSolid2 = Trans.GetObject(AsID, OpenMode.ForWrite)
                        PartSolid2.Layer = MatLayerString
                        TH = Convert.ToInt64(ThisPart.HBottomHatch, 16)
                        ThisHandle = New Handle(TH)
                        AsID = DB.GetObjectId(False, ThisHandle, 0)
                        BotHatch = Trans.GetObject(AsID, OpenMode.ForWrite)

                        NameRetBuf = New ResultBuffer(New TypedValue(appNameCode, MatNameXDataAppName), New TypedValue(stringCode, NextMatDof))
                        NameRetBuf.Add(New TypedValue(appNameCode, TopSideXDataAppName))
                        NameRetBuf.Add(New TypedValue(stringCode, "BOTTOM"))
                        BotHatch.XData = NameRetBuf
                        NameRetBuf.Dispose()
                        NameRetBuf = New ResultBuffer(New TypedValue(appNameCode, MatNameXDataAppName), New TypedValue(stringCode, NextMatDof))
                        NameRetBuf.Add(New TypedValue(appNameCode, TopSideXDataAppName))
                        NameRetBuf.Add(New TypedValue(stringCode, "TOP"))
                        TopHatch.XData = NameRetBuf
                        NameRetBuf.Dispose()
                        ' Record the change in the parallel queues. PartMatInd still holds the
                        ' index before the change, which the propagation loop uses to find
                        ' siblings.
                        TmpIndSets.Add(PartInd)
                        TmpParts.Add(ThisPart)
                        TmpMatInds.Add(PartMatInd)
                        TmpMatDofs.Add(ThisPart.MaterialIndex)
                        TmpMatNames.Add(ThisPart.Code)
                        TmpMatIDs.Add(ThisPart.MaterialID)
                    End If
                Next

                'Copy each of TmpParts back to its index in TmpIndSets.
                For x = 1 To TmpIndSets.Count
                    ' Insert at PartInd followed by RemoveAt(PartInd + 1) replaces the entry in
                    ' place. For index 3, the part goes in at 3, the old entry moves to 4, and 4
                    ' is removed.
                    PartInd = TmpIndSets(x)
                    ThisPart = TmpParts(x)
                    CabAsmbly.Insert(PartInd, ThisPart)
                    CabAsmbly.RemoveAt(PartInd + 1)
                Next

                'Find additional parts that have matching Code and MaterialIndex values.
                'Set the MaterialIndex and MaterialID values of the others to that of the first.
                For x = 1 To TmpMatInds.Count
                    ' For each recorded change, siblings are parts at other indices with the same
                    ' Code that still carry the old MaterialIndex.
                    PartMatInd = TmpMatInds(x)
                    MatCodeInd1 = TmpMatDofs(x)
                    SubCode = TmpMatIDs(x)
                    ThisCode = TmpMatNames(x)
                    For PartInd = 0 To CabAsmbly.Count - 1
                        ThisPart = CabAsmbly(PartInd)

                        If PartInd <> TmpIndSets(x) And ThisCode = ThisPart.Code And ThisPart.MaterialIndex = PartMatInd Then

                            ' Siblings are touched only when the index actually changed, since the
                            ' test above already made this part's index equal to the old one.
                            If ThisPart.MaterialIndex <> MatCodeInd1 Then

                                TH = Convert.ToInt64(ThisPart.HCabAsmSolid, 16)
                                ThisHandle = New Handle(TH)
                                AsID = DB.GetObjectId(False, ThisHandle, 0)
                                PartSolid2 = Trans.GetObject(AsID, OpenMode.ForWrite)
                                ' Siblings take the changed part's new index and material id.
                                ' Their name is then resolved against the old material's name and
                                ' their own solid.
                                ThisPart.MaterialIndex = TmpMatDofs(x)
                                ThisPart.MaterialID = TmpMatIDs(x)
                                NextMatDof = CabMats(ThisPart.MaterialIndex - 1).Name

                                NextMatDof = ResolveMaterialNameWithPartthickness(NextMatDof, CabMats(PartMatInd - 1).Name, ThisPart, PartSolid2)

                                ' SubCode takes the sibling's material id only when the resolved
                                ' name exists in the material dictionary.
                                If CType(Trans.GetObject(DB.MaterialDictionaryId, OpenMode.ForRead), DBDictionary).Contains(NextMatDof) Then SubCode = ThisPart.MaterialID
                                MatLayerString = "_CabMaterial_" & NextMatDof
                                TmpIndSets2.Add(PartInd)
                                TmpParts2.Add(ThisPart)
                                LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                                If Not LT.Has(MatLayerString) Then
                                    Dim NewLTR As New LayerTableRecord
                                    LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite)
                                    NewLTR.Name = MatLayerString
                                    NewLTR.Color = Color.FromColorIndex(ColorMethod.ByAci, 7)
                                    NewLTR.IsOff = False
                                    LT.Add(NewLTR)
                                    Trans.AddNewlyCreatedDBObject(NewLTR, True)
                                End If

                                ' The sibling gets the same treatment as the changed part, using
                                ' its own resolved name: layer move, material assignment and XData
                                ' on both hatches.
                                PartSolid2.Layer = MatLayerString

                                AssignMaterial(PartSolid2, NextMatDof)

                                TH = Convert.ToInt64(ThisPart.HTopHatch, 16)
                                ThisHandle = New Handle(TH)
                                AsID = DB.GetObjectId(False, ThisHandle, 0)
                                TopHatch = Trans.GetObject(AsID, OpenMode.ForWrite)
                                TH = Convert.ToInt64(ThisPart.HBottomHatch, 16)
                                ThisHandle = New Handle(TH)
                                AsID = DB.GetObjectId(False, ThisHandle, 0)
                                BotHatch = Trans.GetObject(AsID, OpenMode.ForWrite)
                                NameRetBuf = New ResultBuffer(New TypedValue(appNameCode, MatNameXDataAppName), New TypedValue(stringCode, NextMatDof))
                                NameRetBuf.Add(New TypedValue(appNameCode, TopSideXDataAppName))
                                NameRetBuf.Add(New TypedValue(stringCode, "BOTTOM"))
                                BotHatch.XData = NameRetBuf
                                NameRetBuf.Dispose()
                                NameRetBuf = New ResultBuffer(New TypedValue(appNameCode, MatNameXDataAppName), New TypedValue(stringCode, NextMatDof))
                                NameRetBuf.Add(New TypedValue(appNameCode, TopSideXDataAppName))
                                NameRetBuf.Add(New TypedValue(stringCode, "TOP"))
                                TopHatch.XData = NameRetBuf
                                NameRetBuf.Dispose()
                            End If
                        End If
                    Next
                Next
                ' Siblings are written back by index in the same way as the first queue.
                For x = 1 To TmpIndSets2.Count
                    PartInd = TmpIndSets2(x)
                    ThisPart = TmpParts2(x)
                    CabAsmbly.Insert(PartInd, ThisPart)
                    CabAsmbly.RemoveAt(PartInd + 1)
                Next

            End If

            ' x is the one-based position of ThisPart in the second pass. The queues are cleared
            ' and reused for parts whose name or material changes there.
            x = 1
            TmpIndSets.Clear()
            TmpParts.Clear()
            ' Raise EntInc past the numbers already used in generated names so new names do not
            ' repeat them. With base "Kitchen", the names "Kitchen_7" and "Kitchen_12-2" give 7
            ' and 12, so EntInc ends at 13.
            If Settings.SuppressPartRec = False Then
                For Each ThisPart In CabAsmbly
                    CurName = ThisPart.Name
                    ' Only names starting with the drawing name and an underscore count. The text
                    ' after the last "_" is cut at its first "-", and a tail that is not a number
                    ' counts as 1.
                    If CurName.ToUpper.StartsWith(BaseNameNoExt.ToUpper & "_") Then
                        Dim numstr As String = CurName.Split("_").Last
                        Dim num As Integer
                        If numstr.Contains("-") = True Then
                            numstr = numstr.Split("-").First
                        End If

                        Try
                            num = CInt(numstr)
                        Catch ex As Exception
                            num = 1
                        End Try
                        If num >= EntInc Then
                            EntInc = num + 1
                        End If
                    End If
                Next

            End If
            ' Commits all first-pass edits, including the registered application names, before the
            ' per-part pass starts.
            Trans.Commit()

            Trans.Dispose()
            Dim ct0 As Integer = CabAsmbly.Count
            Dim ct3 As Integer = 0
            Dim ct4 As Integer
            ' Screen refresh interval: every 75 parts when there are more than 500 parts,
            ' otherwise every 250. With 600 parts, refreshes happen at parts 75, 150 and so on up
            ' to 600.
            If ct0 > 500 Then
                ct4 = 75
            Else
                ct4 = 250
            End If


            For Each ThisPart In CabAsmbly

                ' Each part gets its own transaction, committed at the end of the iteration, so
                ' parts already processed stay committed if a later part throws.
                Trans = DB.TransactionManager.StartTransaction()
                ct3 = ct3 + 1
                If ct3 Mod ct4 = 0 Then
                    ED.UpdateTiledViewportsFromDatabase()
                    ED.UpdateScreen()
                End If

                BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
                BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                ' Hatch lists start with this part's own hatches; hatches of matching parts may be
                ' added in the scan below and are restamped with the same material.
                TopHatches = New Collection
                BotHatches = New Collection
                PartComplete = False
                MatComplete = False
                ThisCode = ThisPart.Code
                TH = Convert.ToInt64(ThisPart.HCabAsmSolid, 16)
                ThisHandle = New Handle(TH)
                AsID = DB.GetObjectId(False, ThisHandle, 0)
                PartSolid2 = Trans.GetObject(AsID, OpenMode.ForWrite)
                ' The recorded MaterialID serves only as a test here; the material name and id
                ' themselves are taken from the solid.
                If ThisPart.MaterialID.Handle.Value <> 0 Then
                    SubCode = PartSolid2.MaterialId
                    MtlCode = PartSolid2.Material
                Else
                    MtlCode = "BYLAYER"
                    SubCode = Nothing
                End If

                TH = Convert.ToInt64(ThisPart.HTopHatch, 16)
                ThisHandle = New Handle(TH)
                AsID = DB.GetObjectId(False, ThisHandle, 0)
                ThisHatch = Trans.GetObject(AsID, OpenMode.ForWrite)
                TopHatches.Add(ThisHatch)

                NextMatDof = ""
                ' The hatch XData material name is the fallback; a real solid material replaces it
                ' below.
                NameRetBuf = ThisHatch.GetXDataForApplication(MatNameXDataAppName)
                If IsNothing(NameRetBuf) = False Then
                    ReadNextItem = False
                    For Each TVal In NameRetBuf
                        If ReadNextItem Then
                            If TVal.TypeCode = stringCode Then
                                NextMatDof = TVal.Value
                                ReadNextItem = False
                            End If
                        End If
                        If TVal.TypeCode = appNameCode Then ReadNextItem = True
                    Next
                    NameRetBuf.Dispose()
                End If

                ' When the solid's material shares its name with a CabMats entry of a different
                ' thickness, the thickness is appended. For example, "Oak" on a 0.75 part, with
                ' "Oak" stored at 0.5, becomes "Oak_0.750". The first same-name entry with a
                ' differing thickness triggers this and ends the search.
                If MtlCode.ToUpper <> "BYLAYER" Then
                    NextMatDof = MtlCode
                    'search if newly named material matches thickness.
                    For Each CabMat In CabMats
                        If NextMatDof.ToUpper.Trim = CabMat.Name.ToUpper.Trim Then
                            If System.Math.Abs(CabMat.Thickness - ThisPart.Thickness) > 0.0001 Then
                                'append thickness to name here to generate a new unique material name.
                                NextMatDof = NextMatDof + "_" + FormatNumber(ThisPart.Thickness, Settings.Decs)
                                Exit For
                            End If
                        End If
                    Next
                End If

                ' Called with an empty second name for every part, whatever source the name came
                ' from.
                NextMatDof = ResolveMaterialNameWithPartthickness(NextMatDof, "", ThisPart, PartSolid2)

                TH = Convert.ToInt64(ThisPart.HBottomHatch, 16)
                ThisHandle = New Handle(TH)
                AsID = DB.GetObjectId(False, ThisHandle, 0)
                ThisHatch = Trans.GetObject(AsID, OpenMode.ForWrite)
                BotHatches.Add(ThisHatch)

                NextName = ""
                ' Reads the stored part name from the solid's CREC_NAME XData, trimmed; the result
                ' is "" when there is none.
                NameRetBuf = PartSolid2.GetXDataForApplication(PartNameXDataAppName)
                If IsNothing(NameRetBuf) = False Then
                    ReadNextItem = False
                    For Each TVal In NameRetBuf
                        If ReadNextItem Then
                            If TVal.TypeCode = stringCode Then
                                NextName = TVal.Value
                                NextName = NextName.Trim
                                ReadNextItem = False
                            End If
                        End If
                        If TVal.TypeCode = appNameCode Then ReadNextItem = True
                    Next
                    NameRetBuf.Dispose()
                End If

                For CurInc = 0 To 7
                    NameRetBuf = PartSolid2.GetXDataForApplication(Label123XDataAppName(CurInc))
                    If IsNothing(NameRetBuf) = False Then
                        ReadNextItem = False
                        For Each TVal In NameRetBuf
                            If ReadNextItem Then
                                If TVal.TypeCode = stringCode Then
                                    RetStr = TVal.Value
                                    ReadNextItem = False
                                End If
                            End If
                            If TVal.TypeCode = appNameCode Then ReadNextItem = True
                        Next
                        NameRetBuf.Dispose()
                    End If
                Next

                ' Taken together, these branches accept any non-empty stored name. An Inventor
                ' part keeps its stored name even when it is empty. PartComplete then keeps the
                ' name from being replaced by a generated one.
                If ThisPart.InventorPart Then
                    CurName = NextName
                    PartComplete = True

                ElseIf IsInScimConnect And NextName <> "" And TmpNames.Contains(NextName) = False Then
                    CurName = NextName
                    PartComplete = True
                ElseIf NextName <> "" And ProcessingMultipleSolidWorksBlocks = False And NextName.ToUpper.StartsWith(BaseNameNoExt.ToUpper) = False And TmpNames.Contains(NextName) = False Then
                    CurName = NextName
                    PartComplete = True
                ElseIf NextName <> "" And ProcessingMultipleSolidWorksBlocks = True Then
                    CurName = NextName
                    PartComplete = True
                ElseIf NextName <> "" Then
                    CurName = NextName
                    PartComplete = True
                End If


                ' Likewise, any non-empty material name counts as settled.
                If ThisPart.InventorPart And NextMatDof <> "" Then
                    CurMatDof = NextMatDof
                    MatComplete = True

                ElseIf NextMatDof <> "" Then
                    CurMatDof = NextMatDof
                    MatComplete = True

                End If


                ' y is the one-based position of OtherPart in the scan below. NameComplete and
                ' CabMatchFound start from this part's own state and can be set by matching parts.
                y = 1
                NameComplete = PartComplete
                CabMatchFound = MatComplete
                Dim CommonName As String = ""
                Dim CurCompInc As Integer = 1
                Dim UsedRepName As Boolean = False

                If Settings.SuppressPartRec = False Then
                    ' When PartRecDictionary has entries, each Code maps to groups of parts. If
                    ' this part's Code is present, each group gets one name, written to every
                    ' solid in the group, and the key is then removed so later parts with this
                    ' Code skip the work. A part whose Code has no entry gets no name XData
                    ' written here.
                    If PartRecDictionary.Count > 0 Then
                        If PartRecDictionary.ContainsKey(ThisCode) Then
                            Dim ptreclist As List(Of List(Of CabPart)) = PartRecDictionary(ThisCode)

                            For ptreclistct = 0 To ptreclist.Count - 1
                                UsedRepName = False
                                Dim ptreclistcnt As List(Of CabPart) = ptreclist(ptreclistct)
                                ' Without a settled name, each group gets a fresh generated name
                                ' such as "Kitchen_13". The assembly name replaces the drawing
                                ' name when IsInScimConnect is set.
                                If NameComplete = False Then
                                    If IsInScimConnect = True Then
                                        CurName = CabAsmbly.AssemblyName & "_" & EntInc
                                    Else
                                        CurName = BaseNameNoExt & "_" & EntInc
                                    End If
                                    EntInc += 1
                                Else
                                    'See if Name Already Assigned
                                    If TmpNames.Contains(CurName) Then
                                        CommonName = CurName
                                        While TmpNames.Contains(CurName)
                                            CurName = CommonName & "_" & CurCompInc
                                            CurCompInc += 1
                                        End While
                                        UsedRepName = True
                                    End If
                                End If

                                For Each OtherPart In ptreclistcnt
                                    TH = Convert.ToInt64(OtherPart.HCabAsmSolid, 16)
                                    ThisHandle = New Handle(TH)
                                    AsID = DB.GetObjectId(False, ThisHandle, 0)
                                    ' With a suffixed name, the part's Name is updated and
                                    ' "*Shelf*" inside its Code becomes "*Shelf_2*", so Code stays
                                    ' in step with the name.
                                    If UsedRepName = True Then OtherPart.Name = CurName : OtherPart.Code = OtherPart.Code.Replace("*" & CommonName & "*", "*" & CurName & "*")
                                    OtherSolid = Trans.GetObject(AsID, OpenMode.ForWrite)
                                    NameRetBuf = New ResultBuffer(New TypedValue(appNameCode, PartNameXDataAppName), New TypedValue(stringCode, CurName))
                                    OtherSolid.XData = NameRetBuf
                                    NameRetBuf.Dispose()
                                Next

                                ' The group's name is recorded at once, so the next group of the
                                ' same Code sees it as taken.
                                TmpNames.Add(CurName, CurName)
                                ' Restores the base name so the next group's suffix search starts
                                ' from it.
                                If UsedRepName = True And ptreclist.Count > 1 Then CurName = CommonName

                            Next

                            PartRecDictionary.Remove(ThisCode)
                        End If
                    Else


                        ' Empty dictionary: scan every other part (y <> x) that has the same Code
                        ' and MaterialIndex for a name and a material to share.
                        For Each OtherPart In CabAsmbly
                            If y <> x Then

                                OtherCode = OtherPart.Code
                                If ThisCode = OtherCode And ThisPart.MaterialIndex = OtherPart.MaterialIndex Then
                                    ' A name is taken only from parts that also pass ChkCentroids,
                                    ' and only when this part had no settled name. PartComplete
                                    ' never changes inside the loop, so each later qualifying part
                                    ' overwrites CurName and the last one wins.
                                    If ChkCentroids(ThisPart, OtherPart) Then

                                        TH = Convert.ToInt64(OtherPart.HCabAsmSolid, 16)
                                        ThisHandle = New Handle(TH)
                                        AsID = DB.GetObjectId(False, ThisHandle, 0)
                                        OtherSolid = Trans.GetObject(AsID, OpenMode.ForWrite)

                                        If OtherPart.MaterialID.Handle.Value <> 0 Then
                                            OtherMtlCode = OtherSolid.Material
                                            OtherSubCode = OtherSolid.MaterialId
                                        Else
                                            OtherMtlCode = "BYLAYER"
                                            OtherSubCode = Nothing
                                        End If
                                        If PartComplete = False Then
                                            OtherName = ""
                                            NameRetBuf = OtherSolid.GetXDataForApplication(PartNameXDataAppName)
                                            If IsNothing(NameRetBuf) = False Then
                                                ReadNextItem = False
                                                For Each TVal In NameRetBuf
                                                    If ReadNextItem Then
                                                        If TVal.TypeCode = stringCode Then
                                                            OtherName = TVal.Value
                                                            OtherName = OtherName.Trim
                                                            ReadNextItem = False
                                                        End If
                                                    End If
                                                    If TVal.TypeCode = appNameCode Then ReadNextItem = True
                                                Next
                                                NameRetBuf.Dispose()
                                            End If

                                            If OtherPart.InventorPart Then
                                                CurName = OtherName
                                                NameComplete = True

                                            ElseIf IsInScimConnect And OtherName <> "" Then
                                                CurName = OtherName
                                                NameComplete = True
                                            ElseIf OtherName <> "" And ProcessingMultipleSolidWorksBlocks = False And OtherName.ToUpper.StartsWith(BaseNameNoExt.ToUpper) = False Then
                                                CurName = OtherName
                                                NameComplete = True
                                            ElseIf OtherName <> "" And ProcessingMultipleSolidWorksBlocks = True Then
                                                CurName = OtherName
                                                NameComplete = True
                                            ElseIf OtherName <> "" Then
                                                CurName = OtherName
                                                NameComplete = True
                                            End If
                                        End If
                                    End If

                                    ' Material sharing needs only a matching Code and
                                    ' MaterialIndex and a thickness within 0.0001, not
                                    ' ChkCentroids.
                                    TH = Convert.ToInt64(OtherPart.HCabAsmSolid, 16)
                                    ThisHandle = New Handle(TH)
                                    AsID = DB.GetObjectId(False, ThisHandle, 0)
                                    OtherSolid = Trans.GetObject(AsID, OpenMode.ForWrite)

                                    If OtherPart.MaterialID.Handle.Value <> 0 Then
                                        OtherMtlCode = OtherSolid.Material
                                        OtherSubCode = OtherSolid.MaterialId
                                    Else
                                        OtherMtlCode = "BYLAYER"
                                        OtherSubCode = Nothing
                                    End If

                                    If MatComplete = False And System.Math.Abs(ThisPart.Thickness - OtherPart.Thickness) < 0.0001 Then

                                        TH = Convert.ToInt64(OtherPart.HTopHatch, 16)
                                        ThisHandle = New Handle(TH)
                                        AsID = DB.GetObjectId(False, ThisHandle, 0)
                                        ThisHatch = Trans.GetObject(AsID, OpenMode.ForWrite)

                                        OtherMatDof = ""
                                        NameRetBuf = ThisHatch.GetXDataForApplication(MatNameXDataAppName)
                                        If IsNothing(NameRetBuf) = False Then
                                            ReadNextItem = False
                                            For Each TVal In NameRetBuf
                                                If ReadNextItem Then
                                                    If TVal.TypeCode = stringCode Then
                                                        OtherMatDof = TVal.Value
                                                        ReadNextItem = False
                                                    End If
                                                End If
                                                If TVal.TypeCode = appNameCode Then ReadNextItem = True
                                            Next
                                            NameRetBuf.Dispose()

                                        End If

                                        ' A real solid material outranks the other part's hatch
                                        ' XData.
                                        If OtherMtlCode.ToUpper <> "BYLAYER" Then
                                            OtherMatDof = OtherMtlCode

                                        End If

                                        ' An Inventor source lends only its material name. Any
                                        ' other source also lends its material id and index, and
                                        ' the other part's hatches join this part's lists so they
                                        ' are restamped with CurMatDof below.
                                        If OtherPart.InventorPart And OtherMatDof <> "" Then
                                            CurMatDof = OtherMatDof
                                            CabMatchFound = True
                                        ElseIf OtherMatDof <> "" Then
                                            CurMatDof = OtherMatDof
                                            SubCode = OtherSubCode
                                            ThisPart.MaterialIndex = OtherPart.MaterialIndex
                                            ThisPart.MaterialID = OtherSubCode

                                            ' ThisPart is queued for write-back once, keyed by its
                                            ' zero-based index, however many parts lend it a
                                            ' material.
                                            If RemoveIndices.Contains(CStr(x - 1)) = False Then
                                                TmpIndSets.Add(x - 1, CStr(x - 1))
                                                TmpParts.Add(ThisPart)
                                                RemoveIndices.Add(x - 1, CStr(x - 1))
                                            End If

                                            CabMatchFound = True
                                            TopHatches.Add(ThisHatch)

                                            TH = Convert.ToInt64(OtherPart.HBottomHatch, 16)
                                            ThisHandle = New Handle(TH)
                                            AsID = DB.GetObjectId(False, ThisHandle, 0)
                                            ThisHatch = Trans.GetObject(AsID, OpenMode.ForWrite)
                                            BotHatches.Add(ThisHatch)

                                        End If

                                    End If
                                End If

                            End If

                            ' Lets the UI process messages every 50 scanned parts in assemblies
                            ' with more than 300 parts.
                            If CabAsmbly.Count > 300 Then
                                If y Mod 50 = 0 Then System.Windows.Forms.Application.DoEvents()
                            End If
                            y += 1
                        Next

                        ' If no name was found, one is generated, and the name is written to this
                        ' part's solid.
                        If NameComplete = False Then

                            If IsInScimConnect = True Then
                                CurName = CabAsmbly.AssemblyName & "_" & EntInc
                            Else
                                CurName = BaseNameNoExt & "_" & EntInc
                            End If
                            EntInc += 1
                        End If
                        NameRetBuf = New ResultBuffer(New TypedValue(appNameCode, PartNameXDataAppName), New TypedValue(stringCode, CurName))
                        PartSolid2.XData = NameRetBuf
                        NameRetBuf.Dispose()
                    End If

                Else

                    ' With SuppressPartRec set, no matching is done: the stored name is kept, or a
                    ' new one is generated.
                    If NameComplete = False Then

                        If IsInScimConnect = True Then
                            CurName = CabAsmbly.AssemblyName & "_" & EntInc
                        Else
                            CurName = BaseNameNoExt & "_" & EntInc
                        End If
                        EntInc += 1
                    End If
                    NameRetBuf = New ResultBuffer(New TypedValue(appNameCode, PartNameXDataAppName), New TypedValue(stringCode, CurName))
                    PartSolid2.XData = NameRetBuf
                    NameRetBuf.Dispose()
                End If


                ThisPart.Name = CurName


                ' Queues the part for write-back when its new name differs, ignoring case, from
                ' the entry currently at its position.
                OtherPart = CabAsmbly(x - 1)

                If OtherPart.Name.ToUpper <> ThisPart.Name.ToUpper Then
                    TmpIndSets.Add(x - 1)
                    TmpParts.Add(ThisPart)
                End If

                ' A solid material is assigned only when a material was settled and SubCode is a
                ' real id. The BYLAYER path set SubCode to Nothing, the empty ObjectId.
                If CabMatchFound Then
                    If SubCode.Handle.Value <> 0 Then AssignMaterial(PartSolid2, CurMatDof)
                End If

                ' An unsettled material gets a name based on thickness, e.g. "Material_0.750".
                If CabMatchFound = False Then
                    CurMatDof = "Material_" & FormatNumber(ThisPart.Thickness, Settings.Decs)
                End If
                LayerMatch = False
                MatInc = 0

                ' Looks for the CabMats entry at the part's one-based MaterialIndex whose
                ' thickness is within 0.001, a looser tolerance than the 0.0001 used above.
                For Each CabMat In CabMats
                    MatInc = MatInc + 1

                    MatThickness = CabMat.Thickness

                    If MatInc = ThisPart.MaterialIndex And Math.Abs(MatThickness - ThisPart.Thickness) < 0.001 Then
                        LayerMatch = True
                        TargetMat = CabMat
                        TopInc = ThisPart.MaterialIndex
                        Exit For
                    End If
                Next

                ' The layer to rename is "_CabMaterial_" plus the stored name, or the solid's
                ' actual layer if the solid sits elsewhere. If the settled name implies a
                ' different layer, the CabMats entry is renamed and written back at TopInc - 1.
                ' The layer is also renamed unless the new name already exists. Example: entry 2
                ' is "Maple" and CurMatDof is "Oak", so "_CabMaterial_Maple" becomes
                ' "_CabMaterial_Oak" and CabMats(1).Name becomes "Oak".
                If LayerMatch Then
                    CurToLayerString = "_CabMaterial_" & TargetMat.Name
                    If PartSolid2.Layer.ToUpper <> CurToLayerString.ToUpper Then
                        CurToLayerString = PartSolid2.Layer
                    End If
                    NewLayerStr = "_CabMaterial_" & CurMatDof
                    If CurToLayerString.ToUpper <> NewLayerStr.ToUpper Then
                        TargetMat.Name = CurMatDof
                        CabMats.Insert(TopInc - 1, TargetMat)
                        CabMats.RemoveAt(TopInc)
                        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
                        LTEnum = LT.GetEnumerator
                        While LTEnum.MoveNext
                            LTR = LTEnum.Current.GetObject(OpenMode.ForRead)
                            If LTR.Name.ToUpper = CurToLayerString.ToUpper And Not LT.Has(NewLayerStr) Then
                                LTR.UpgradeOpen()
                                LTR.Name = NewLayerStr
                            End If
                        End While
                        LTEnum.Dispose()
                    End If

                End If

                ' Every collected hatch, including those borrowed from matching parts, is stamped
                ' with the settled material and its side.
                For Each ThisHatch In BotHatches
                    NameRetBuf = New ResultBuffer(New TypedValue(appNameCode, MatNameXDataAppName), New TypedValue(stringCode, CurMatDof))
                    NameRetBuf.Add(New TypedValue(appNameCode, TopSideXDataAppName))
                    NameRetBuf.Add(New TypedValue(stringCode, "BOTTOM"))
                    ThisHatch.XData = NameRetBuf
                    NameRetBuf.Dispose()
                Next

                For Each ThisHatch In TopHatches
                    NameRetBuf = New ResultBuffer(New TypedValue(appNameCode, MatNameXDataAppName), New TypedValue(stringCode, CurMatDof))
                    NameRetBuf.Add(New TypedValue(appNameCode, TopSideXDataAppName))
                    NameRetBuf.Add(New TypedValue(stringCode, "TOP"))
                    ThisHatch.XData = NameRetBuf
                    NameRetBuf.Dispose()
                Next

                ' The name is recorded as used, except when SuppressPartRec is set.
                If TmpNames.Contains(CurName) = False And Settings.SuppressPartRec = False Then TmpNames.Add(CurName, CurName)
                x += 1

                ' Progress message and message pump every 50 parts for assemblies with more than
                ' 300 parts.
                If CabAsmbly.Count > 300 Then
                    If x Mod 50 = 0 Then
                        System.Windows.Forms.Application.DoEvents()
                        ED.WriteMessage(vbCrLf & "Examined Part " & x)
                    End If
                End If
                Trans.Commit()
                Trans.Dispose()
            Next

            ' Writes parts whose name or material changed back into CabAsmbly by index, as after
            ' the first pass.
            For x = 1 To TmpIndSets.Count
                PartInd = TmpIndSets(x)
                ThisPart = TmpParts(x)
                CabAsmbly.Insert(PartInd, ThisPart)
                CabAsmbly.RemoveAt(PartInd + 1)
            Next

        Catch ex As Exception
            ' The failing part's transaction is disposed without a commit, which discards its
            ' edits; transactions committed earlier stay.
            If Trans IsNot Nothing AndAlso Not Trans.IsDisposed Then Trans.Dispose()
            MsgBox("Exception. CabRec.UpdatePartNames: " & ex.Message, MsgBoxStyle.Critical, "Solid-CIM 3D")
        Finally
            ' Releases the document lock on every exit path.
            DocLock.Dispose()
        End Try
    End Sub

End Class
