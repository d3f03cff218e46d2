' Links cabinet parts in the active drawing to part records exported from Inventor, checks that
' the drawing's part groups still match the loaded assembly, and prints per-layer feature counts
' for a picked part. InventorLink fills the shared InventorDataCol collection from hidden text
' entities on a dedicated layer. If that layer holds no data, it reads a .dat file beside the
' drawing instead and copies each line into such hidden text, so later sessions can read it back
' from the drawing. CheckCabAsmbly and BuildFeatureList both look up groups named CabRecPart
' followed by a group number in the group dictionary. Each method locks the active document, runs
' its work in the shared Trans field and commits before the lock is released.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports System.Runtime.InteropServices
Imports System.IO

Partial Public Class CabRec

    ''' <summary>
    ''' The collection is built at most once: when InventorDataCol is already set, neither load path
    ''' runs and only the linked message is written.
    ''' </summary>
    Public Sub InventorLink()
        ' Set True by whichever load path ran in this call, which keeps the file path and the
        ' final message branch from running after a successful layer load.
        Dim LinkBackFromInventor As Boolean = False
        Dim RawData, AsmName, PrtName, MaterialName As String
        Dim x, y, z, px, py, pz As Double
        Dim AsmData() As String
        Dim Id As ObjectId
        Dim NewText As String
        Dim TextCol As Collection
        Dim Ent As Entity
        Dim PartGroupId As ObjectId
        Dim PartGroupName As String
        Dim PartGroup As DBDictionary
        Dim PartGroupIds As ObjectIdCollection
        Dim InvData As InventorData
        Dim k As Integer
        ' Invalid path characters are removed from the assembly name but replaced by "_" in the
        ' part name, so part names keep their length and separators.
        Dim BadCharsFile() As Char = Path.GetInvalidPathChars()
        Dim CurrentDrawingName As String
        Dim rdr As System.IO.StreamReader = Nothing
        Dim DocLock As DocumentLock = Nothing

        Try
            DWG = Core.Application.DocumentManager.MdiActiveDocument
            ' The lock is required because this method may add a layer and text entities; the
            ' Finally block releases it on every exit.
            DocLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
            DB = DWG.Database
            ED = DWG.Editor
            ' Trans is a shared class field; it is committed at the end, or disposed without
            ' commit in the Catch block.
            Trans = DB.TransactionManager.StartTransaction()

            BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
            ' Model space is opened for write here because the file path may later append text
            ' entities to it.
            BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
            LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
            Dim LayerName As String = "zzInventorLinkData"

            ' Both operands of And are evaluated, so LT.Has always runs. The layer is read only
            ' when it exists and no collection has been built yet.
            If LT.Has(LayerName) And IsNothing(InventorDataCol) Then
                Dim TVTS(1) As TypedValue
                TVTS(0) = New TypedValue(DxfCode.Start, "TEXT")
                TVTS(1) = New TypedValue(DxfCode.LayerName, LayerName)
                Dim SF As SelectionFilter = New SelectionFilter(TVTS)
                ' Only TEXT entities on the link layer match. If nothing matches, PSR.Value is
                ' Nothing and InventorDataCol stays Nothing, which lets the .dat path below run.
                PSR = ED.SelectAll(SF)
                If IsNothing(PSR.Value) = False Then
                    PartGroupIds = New ObjectIdCollection(PSR.Value.GetObjectIds)
                    InventorDataCol = New Collection
                    For Each Id In PartGroupIds
                        Ent = Trans.GetObject(Id, OpenMode.ForRead)
                        If Ent.GetType().Name.ToUpper = "DBTEXT" Then
                            Dim DBText As DBText = Ent
                            RawData = DBText.TextString
                            ' Each record is comma-separated: 0 assembly path, 1 part path, 2 to 4
                            ' centre of mass, 5 material, 6 to 8 point on face. Fewer than nine
                            ' fields throws IndexOutOfRange, and the Catch block then clears
                            ' InventorDataCol.
                            AsmData = RawData.Split(",")
                            InvData = New CabRec.InventorData
                            For k = 0 To UBound(BadCharsFile)
                                AsmData(0) = AsmData(0).Replace(BadCharsFile(k), "")
                                AsmData(1) = AsmData(1).Replace(BadCharsFile(k), "_")
                            Next
                            ' Only the file stem is kept, so "C:\Jobs\Base.iam" becomes "Base",
                            ' trimmed.
                            InvData.AssemblyName = Path.GetFileNameWithoutExtension(AsmData(0)).Trim
                            ' This is overwritten for every record, so the last record read sets
                            ' the assembly name.
                            Me.CabAsmbly.AssemblyName = InvData.AssemblyName
                            InvData.PartName = Path.GetFileNameWithoutExtension(AsmData(1)).Trim
                            ' A blank coordinate field becomes -999999999.0 instead of reaching
                            ' CDbl. A non-numeric field makes CDbl throw, and control goes to the
                            ' Catch block.
                            If AsmData(2).Trim = "" Then
                                InvData.CenterOfMassX = -999999999.0
                            Else
                                InvData.CenterOfMassX = CDbl(AsmData(2).Trim)
                            End If
                            If AsmData(3).Trim = "" Then
                                InvData.CenterOfMassY = -999999999.0
                            Else
                                InvData.CenterOfMassY = CDbl(AsmData(3).Trim)
                            End If
                            If AsmData(4).Trim = "" Then
                                InvData.CenterOfMassZ = -999999999.0
                            Else
                                InvData.CenterOfMassZ = CDbl(AsmData(4).Trim)
                            End If
                            InvData.MaterialName = AsmData(5).Trim
                            If AsmData(6).Trim = "" Then
                                InvData.PointOnFaceX = -999999999.0
                            Else
                                InvData.PointOnFaceX = CDbl(AsmData(6).Trim)
                            End If
                            If AsmData(7).Trim = "" Then
                                InvData.PointOnFaceY = -999999999.0
                            Else
                                InvData.PointOnFaceY = CDbl(AsmData(7).Trim)
                            End If
                            If AsmData(8).Trim = "" Then
                                InvData.PointOnFaceZ = -999999999.0
                            Else
                                InvData.PointOnFaceZ = CDbl(AsmData(8).Trim)
                            End If
                            ' Records are added in the order SelectAll returned the text entities.
                            InventorDataCol.Add(InvData)
                        End If
                    Next
                    PartGroupIds.Dispose()
                    ' Marks the data as found on the drawing layer, so the .dat file is not read.
                    LinkBackFromInventor = True
                    ED.WriteMessage(vbCrLf + "Solids are Inventor Linked.")
                End If
            End If

            ' The file is read only when the layer gave no records and no collection exists from
            ' an earlier call.
            If LinkBackFromInventor = False And IsNothing(InventorDataCol) Then
                CurrentDrawingName = DWG.Name
                ' Case-insensitive test on the full drawing path; other drawings skip the file
                ' load entirely.
                If CurrentDrawingName.ToUpper.Contains("ROUTER-CIM\INVENTORLINK") Then
                    Dim FilePath As String
                    Dim VB6FileName As String
                    FilePath = Path.GetDirectoryName(CurrentDrawingName)
                    VB6FileName = Path.GetFileNameWithoutExtension(CurrentDrawingName)
                    ' The data file shares the drawing's folder and base name, e.g. "...\Job1.dwg"
                    ' is paired with "...\Job1.dat".
                    If File.Exists(FilePath + "\" + VB6FileName + ".dat") Then
                        ED.WriteMessage(vbCrLf + "Examining Inventor Link data...")
                        InventorDataCol = New Collection
                        Dim StringData As New Collection
                        rdr = New System.IO.StreamReader(FilePath + "\" + VB6FileName + ".dat")
                        Do While Not rdr.EndOfStream
                            ' The trimmed line is also saved in StringData so it can be written
                            ' back into the drawing unchanged.
                            RawData = rdr.ReadLine.Trim
                            StringData.Add(RawData)
                            AsmData = RawData.Split(",")
                            InvData = New CabRec.InventorData
                            ' Same cleaning as the layer path, done in two loops: characters are
                            ' removed from the assembly name and replaced with "_" in the part
                            ' name.
                            For k = 0 To UBound(BadCharsFile)
                                AsmData(0) = AsmData(0).Replace(BadCharsFile(k), "")
                            Next
                            InvData.AssemblyName = Path.GetFileNameWithoutExtension(AsmData(0)).Trim
                            Me.CabAsmbly.AssemblyName = InvData.AssemblyName
                            For k = 0 To UBound(BadCharsFile)
                                AsmData(1) = AsmData(1).Replace(BadCharsFile(k), "_")
                            Next
                            InvData.PartName = Path.GetFileNameWithoutExtension(AsmData(1)).Trim
                            If AsmData(2).Trim = "" Then
                                InvData.CenterOfMassX = -999999999.0
                            Else
                                InvData.CenterOfMassX = CDbl(AsmData(2).Trim)
                            End If
                            If AsmData(3).Trim = "" Then
                                InvData.CenterOfMassY = -999999999.0
                            Else
                                InvData.CenterOfMassY = CDbl(AsmData(3).Trim)
                            End If
                            If AsmData(4).Trim = "" Then
                                InvData.CenterOfMassZ = -999999999.0
                            Else
                                InvData.CenterOfMassZ = CDbl(AsmData(4).Trim)
                            End If
                            InvData.MaterialName = AsmData(5).Trim
                            If AsmData(6).Trim = "" Then
                                InvData.PointOnFaceX = -999999999.0
                            Else
                                InvData.PointOnFaceX = CDbl(AsmData(6).Trim)
                            End If
                            If AsmData(7).Trim = "" Then
                                InvData.PointOnFaceY = -999999999.0
                            Else
                                InvData.PointOnFaceY = CDbl(AsmData(7).Trim)
                            End If
                            If AsmData(8).Trim = "" Then
                                InvData.PointOnFaceZ = -999999999.0
                            Else
                                InvData.PointOnFaceZ = CDbl(AsmData(8).Trim)
                            End If
                            InventorDataCol.Add(InvData)
                        Loop
                        ' Closed here on success; the Finally block disposes the reader if an
                        ' exception stops the loop.
                        rdr.Close()
                        LinkBackFromInventor = True
                        ' A new record is made up front and disposed unused when the layer already
                        ' exists.
                        Dim LTR As New LayerTableRecord
                        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite)
                        If LT.Has(LayerName) Then
                            LTR.Dispose()
                            LTR = Trans.GetObject(LT(LayerName), OpenMode.ForWrite)
                        Else
                            LTR.Name = LayerName
                            LT.Add(LTR)
                            ' Registering the new layer with the transaction makes the commit save
                            ' it. It is then fetched by Id so LTR is open for write when IsOff is
                            ' set.
                            Trans.AddNewlyCreatedDBObject(LTR, True)
                            LTR = Trans.GetObject(LTR.Id, OpenMode.ForWrite)
                        End If
                        ' Each saved line becomes one invisible text entity of height 0.001 at the
                        ' origin on the link layer. This lets the layer path at the top reload the
                        ' same records without the .dat file.
                        For Each NewText In StringData
                            Dim DBText As New DBText
                            DBText.SetDatabaseDefaults()
                            DBText.Layer = LayerName
                            DBText.Height = 0.001
                            DBText.TextString = NewText
                            DBText.Visible = False
                            DBText.Position = New Point3d(0, 0, 0)
                            BTR.AppendEntity(DBText)
                            Trans.AddNewlyCreatedDBObject(DBText, True)
                        Next
                        ' The link layer is switched off so the data text does not show.
                        LTR.IsOff = True
                        ED.WriteMessage(vbCrLf + "Solids are Inventor Linked.")
                    End If
                End If
            End If
            ' Reached when the collection was already built by an earlier call, so only the status
            ' message is written.
            If LinkBackFromInventor = False And Not IsNothing(InventorDataCol) Then
                ED.WriteMessage(vbCrLf + "Solids are Inventor Linked.")
            End If

            ' Committing saves any new layer and text; disposing without commit would discard
            ' them.
            Trans.Commit()
            Trans.Dispose()
        Catch ex As System.Exception
            ' Disposing without commit rolls back any layer or text added in this call.
            ' InventorDataCol is cleared so a later call tries both sources again.
            If Not IsNothing(Trans) AndAlso Not Trans.IsDisposed Then Trans.Dispose()
            InventorDataCol = Nothing
            MsgBox("Exception. CabRec.InventorLink: " + ex.Message, MsgBoxStyle.Critical, "Solid-CIM 3D")
        Finally
            ' Runs on success and failure alike, so the file handle and document lock are always
            ' released.
            If Not IsNothing(rdr) Then rdr.Dispose()
            If Not IsNothing(DocLock) Then DocLock.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only if every CabAsmbly part has its CabRecPart group with exactly three
    ''' Solid3d or Hatch members, and no group whose name starts with "*" holds exactly three such
    ''' members.
    ''' </summary>
    Public Function CheckCabAsmbly() As Boolean
        'This will loop through ALL of the solids and see if all of it's data can be found in the drawing
        'If everything is verified then this function returns true.
        Dim BadData As Boolean = False
        DWG = Core.Application.DocumentManager.MdiActiveDocument
        ' The lock is released near the end of the method, after the transaction is disposed.
        Dim DocLock As DocumentLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor
        Trans = DB.TransactionManager.StartTransaction()
        Dim Cp As CabPart
        Dim GrpId As ObjectId
        Dim i As Integer
        Dim Ent As DBObject
        Dim GD As DBDictionary
        Dim GE As DbDictionaryEnumerator
        Dim DE As DBDictionaryEntry
        Dim GroupName As String

        GD = Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForRead)
        If IsDBNull(GD) = False Then
            'First check the groups known from the LoadHVAC data
            For Each Cp In Me.CabAsmbly
                ' The shared PartGroupNumber field is updated for each part checked, so after the
                ' loop it holds the last part's number.
                PartGroupNumber = Cp.GroupNumber
                If GD.Contains("CabRecPart" & PartGroupNumber) = False Then
                    'If a group is missing,we know that naything could be out of place.
                    BadData = True
                    Exit For
                End If
                GrpId = GD.GetAt("CabRecPart" & PartGroupNumber)
                Dim GroupObject As DBObject = Trans.GetObject(GrpId, OpenMode.ForRead)
                Dim GrpEntIds() As ObjectId
                GrpEntIds = CType(GroupObject, Group).GetAllEntityIds
                i = 0
                For Each EntId As ObjectId In GrpEntIds
                    Ent = Trans.GetObject(EntId, OpenMode.ForRead)
                    ' Only Solid3d and Hatch members are counted; other members of the group do
                    ' not affect the count. Example: one solid and two hatches give 3 and pass,
                    ' while one solid and one hatch give 2 and fail.
                    If Ent.GetType().Name.ToUpper = "SOLID3D" Then
                        i += 1
                    ElseIf Ent.GetType().Name.ToUpper = "HATCH" Then
                        i += 1
                    End If
                Next
                If i <> 3 Then
                    BadData = True
                    ' The first failing part ends the check; the anonymous-group pass below still
                    ' runs.
                    Exit For
                End If
            Next
            ' Every entry in the group dictionary is visited, but only names beginning with "*"
            ' are examined.
            GE = GD.GetEnumerator
            Do While GE.MoveNext()
                DE = GE.Current
                GroupName = DE.Key
                If GroupName.ToUpper.StartsWith("*") Then
                    GrpId = GD.GetAt(GroupName)
                    Dim GroupObject As DBObject = Trans.GetObject(GrpId, OpenMode.ForRead)
                    Dim GrpEntIds() As ObjectId
                    GrpEntIds = CType(GroupObject, Group).GetAllEntityIds
                    i = 0
                    For Each EntId As ObjectId In GrpEntIds
                        Ent = Trans.GetObject(EntId, OpenMode.ForRead)
                        If Ent.GetType().Name.ToUpper = "SOLID3D" Then
                            i += 1
                        ElseIf Ent.GetType().Name.ToUpper = "HATCH" Then
                            i += 1
                        End If
                    Next
                    ' An anonymous group holding exactly three Solid3d or Hatch members marks the
                    ' data as bad and ends the scan.
                    If i = 3 Then
                        BadData = True
                        Exit Do
                    End If
                End If
            Loop
            GE.Dispose()
        Else
            BadData = True
        End If

        ' Committing a transaction that made no changes still closes it normally before the lock
        ' is released.
        Trans.Commit()
        Trans.Dispose()
        DocLock.Dispose()
        Return Not BadData
    End Function

    ''' <summary>
    ''' Asks the user to pick a solid or hatch, finds its assembly part, and reads the part name
    ''' from the solid's xdata. Members of the part's group that are not solids, hatches or block
    ''' references are counted by layer, and the counts are printed as a sorted table.
    ''' </summary>
    Public Sub BuildFeatureList()
        Dim Ent As Entity
        Dim Cp As CabPart
        Dim EntId As ObjectId
        Dim EntGroupId As ObjectId
        Dim Grp As DBDictionary
        Dim Ob As DBObject
        Dim Bc As New Collection
        Dim Ec As New Collection
        Dim FList(0) As String
        Dim FQty(0) As Integer
        Dim eName(), tName, tName2 As String
        Dim eQty() As Integer
        Dim Fc As New Collection
        Dim i, k, j, m As Integer
        Dim eNameE, eNameI As String
        Dim TotalFeatures As Integer = 0
        Dim tQty As String
        Dim spc As String
        Dim hc As String = "CREC_NAME"
        ' 1001 and 1000 are the DXF xdata group codes for the registered application name and for
        ' a string value.
        Dim appNameCode As Integer = 1001
        Dim stringCode As Integer = 1000
        Dim Cnh As Boolean
        Dim rb As ResultBuffer
        Dim xstr As String
        Dim hv As New Handle
        Dim PartName As String
        Dim PartDim As String

        DWG = Core.Application.DocumentManager.MdiActiveDocument
        Dim DocLock As DocumentLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor
        Trans = DB.TransactionManager.StartTransaction()
        PEO = New PromptEntityOptions("Select a Part to show Features: ")
        PEO.SetRejectMessage("You must select a Part." & vbCrLf)
        ' With exactMatch False, classes derived from Solid3d and Hatch are also accepted.
        PEO.AddAllowedClass(GetType(Solid3d), False)
        PEO.AddAllowedClass(GetType(Hatch), False)
        ' If the prompt is cancelled, the whole body is skipped, but the text screen is still
        ' shown and the transaction committed.
        PER = ED.GetEntity(PEO)
        If PER.Status = PromptStatus.OK Then
            BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
            BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
            Ent = Trans.GetObject(PER.ObjectId, OpenMode.ForRead)
            Ob = Ent

            'Find the Part bounding box params to use in the test below
            If IsMemberOfAssembly(Ob) Then
                ' Cp is read at CurrentPartAsmIndex only after IsMemberOfAssembly returns True for
                ' the picked object.
                Cp = Me.CabAsmbly(CurrentPartAsmIndex)
                Dim Solid As Solid3d
                Dim intHandle As Long
                Dim ObjId As ObjectId
                ' HCabAsmSolid is a hexadecimal handle string; for example, "2F" parses to 47.
                ' GetObjectId with createIfNotFound False looks up the existing object for that
                ' handle.
                intHandle = Convert.ToInt64(Cp.HCabAsmSolid, 16)
                hv = New Handle(intHandle)
                ObjId = DB.GetObjectId(False, hv, 0)
                Ob = Trans.GetObject(ObjId, OpenMode.ForRead)
                Solid = CType(Ob, Solid3d)

                xstr = ""
                Dim xd As ResultBuffer = Solid.GetXDataForApplication(hc)
                If IsNothing(xd) = False Then
                    Cnh = False
                    ' Cnh turns on after a 1001 app-name code, so the first 1000 string after it
                    ' is taken and later strings are ignored. If there is no xdata, xstr stays
                    ' empty.
                    For Each TV As TypedValue In xd
                        If Cnh = True AndAlso TV.TypeCode = stringCode Then
                            xstr = CStr(TV.Value)
                            Cnh = False
                        End If
                        If TV.TypeCode = appNameCode Then
                            Cnh = True
                        End If
                    Next
                    xd.Dispose()
                End If

                PartName = xstr
                ' Builds "name - width X length X thickness" from the X and Y extent spans, using
                ' Decs decimals. Example: X 0 to 24, Y 0 to 30, thickness 0.75, Decs 2 gives "Side
                ' - 24.00 X 30.00 X 0.75".
                PartDim = PartName & " - " & FormatNumber(Math.Abs(Cp.Extents.MaxPoint.X - Cp.Extents.MinPoint.X), Decs) & " X " & FormatNumber(Math.Abs(Cp.Extents.MaxPoint.Y - Cp.Extents.MinPoint.Y), Decs) & " X " & FormatNumber(Cp.Thickness, Decs)

                Grp = Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForRead)
                If IsDBNull(Grp) = False Then
                    ' The group key uses the current value of the shared PartGroupNumber field.
                    If Grp.Contains("CabRecPart" & PartGroupNumber) = True Then
                        'Ok, if I made it here, then give me the names of the Groups I need to get selectionsets for. These are ALWAYS named CabRecPart#.
                        Bc = New Collection
                        EntGroupId = Grp.GetAt("CabRecPart" & PartGroupNumber)
                        Dim GroupObject As DBObject = Trans.GetObject(EntGroupId, OpenMode.ForRead)
                        Dim GrpEntIds() As ObjectId
                        GrpEntIds = CType(GroupObject, Group).GetAllEntityIds
                        For Each EntId In GrpEntIds
                            Ob = Trans.GetObject(EntId, OpenMode.ForRead)
                            ' Any member that is not a solid, hatch or block reference counts as a
                            ' feature; And evaluates all three type tests.
                            If Ob.GetType().Name.ToUpper <> "SOLID3D" And Ob.GetType().Name.ToUpper <> "HATCH" And Ob.GetType().Name.ToUpper <> "BLOCKREFERENCE" Then
                                Ent = Ob
                                Bc.Add(Ent)
                            End If
                        Next
                    End If
                End If
                If Bc.Count > 0 Then
                    ' Only each feature's layer name is kept for counting, so features are
                    ' identified by layer.
                    For Each Ent In Bc
                        Ec.Add(Ent.Layer)
                        Ent.Dispose()
                    Next

                    'Now build the feature descriptor array
                    Rem ///////////////////////////////////////////////////////////////////////////
                    k = 1
                    j = 0
                    ' Feature names are grouped by layer and counted. k and i are 1-based
                    ' positions in Ec. Fc holds the positions already counted, keyed by the
                    ' position as a string, so each layer name is listed once. Example: layers A,
                    ' B, A, C give A=2, B=1, C=1 and TotalFeatures=4, which always equals Bc.Count.
                    For Each tName In Ec
                        If Not Fc.Contains(CStr(k)) Then
                            eNameE = tName
                            m = 1
                            i = 1
                            For Each tName2 In Ec
                                If k <> i Then
                                    If Not Fc.Contains(CStr(i)) Then
                                        eNameI = tName2
                                        If eNameE = eNameI Then
                                            m += 1
                                            If Not Fc.Contains(CStr(i)) Then
                                                Fc.Add(i, CStr(i))
                                            End If
                                        End If
                                    End If
                                End If
                                i += 1
                            Next
                            If Not Fc.Contains(CStr(k)) Then
                                Fc.Add(k, CStr(k))
                            End If
                            ' FList and FQty grow together by one slot per distinct layer name, so
                            ' index j pairs a name with its count.
                            ReDim Preserve FList(j)
                            ReDim Preserve FQty(j)
                            FList(j) = tName
                            FQty(j) = m
                            TotalFeatures += m
                            j += 1
                        End If
                        k += 1
                    Next
                    ' Sorting with FList as keys reorders FQty in step, so each count stays with
                    ' its name.
                    Array.Sort(FList, FQty)
                    '///////////////////////////////////////////////////////////////////////////
                    ED.WriteMessage(vbCrLf)
                    ED.WriteMessage(vbCrLf & "  Feature List for Part " & PartDim & ":")
                    ED.WriteMessage(vbCrLf)
                    ED.WriteMessage(vbCrLf & "    Qty.            Name")
                    For k = 0 To UBound(FList)
                        tQty = CStr(FQty(k))
                        ' Counts are left-padded to four characters, then followed by ten spaces;
                        ' for example, 2 becomes "   2" before the name.
                        Do While tQty.Length < 4
                            tQty = " " & tQty
                        Loop
                        For i = 1 To 10
                            tQty += " "
                        Next
                        ED.WriteMessage(vbCrLf & "  " & tQty & FList(k))
                    Next
                    ED.WriteMessage(vbCrLf)
                    ED.WriteMessage(vbCrLf & "  Total Features:  " & TotalFeatures)
                    ED.WriteMessage(vbCrLf)
                    ED.WriteMessage(vbCrLf)
                Else
                    ED.WriteMessage(vbCrLf)
                    ED.WriteMessage(vbCrLf & "  Feature List for Part " & PartDim & ":")
                    ED.WriteMessage(vbCrLf)
                    ED.WriteMessage(vbCrLf & "  No Features available for selected part.")
                    ED.WriteMessage(vbCrLf)
                    ED.WriteMessage(vbCrLf)
                End If
            End If
        End If
        ' The text window is opened whether or not a part was picked, so the printed list is
        ' visible.
        Application.DisplayTextScreen = True
        Trans.Commit()
        Trans.Dispose()
        DocLock.Dispose()
    End Sub

End Class
