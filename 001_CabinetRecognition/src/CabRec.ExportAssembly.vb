Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Partial Public Class CabRec

    ''' <summary>
    ''' The SCIM export. Asks for the export directory and the job name (ExportArgs items 1 and 2
    ''' answer both; in one-button and SCIMCONNECT runs JOBDirectory and the assembly name are
    ''' taken without asking; "X" to either prompt cancels). Each part of CabAsmbly is laid flat
    ''' with FlattenCabPartAsSolid and its group's entities are copied flat into a new drawing
    ''' through WblockCloneObjects, the HMI/ZALVEBEX features first passing through
    ''' modEvroTro.ExportEvroTroFeatures, which writes their tool paths. Each part goes to its own
    ''' file, or with MergeExportFiles all parts go side by side into one file named after the job.
    ''' With BackSideDwg and BackSideFileSeparate, a part's back-side features go to a second file
    ''' (name plus BackSideFileSuffix), which may also take the outline (IncludeOutSideWithBackSide)
    ''' and the side features (IncludeSideFeaturesWithBackSide).
    ''' Settings.ExportType picks DWG, DXF or Both. The job's Microvellum XML is written with
    ''' MVTools, angled parts are handed to Receive_AngledParts, and the directory is kept in
    ''' Settings.LastExportDirectory and USERS4. Returns directory plus job name (the PDF cut-list
    ''' name without extension), or "" when cancelled or when there is nothing to export.
    ''' </summary>
    Public Function ExportAssembly() As String
        Dim DirName As String = ""
        Dim JobName As String = ""
        Dim AngledPartList As New List(Of String)
        Dim FileNames As New Collection
        Dim PartIndex As Integer = 0
        Dim MergeOffsetX As Double = 0

        If IsNothing(CabAsmbly) OrElse CabAsmbly.Count = 0 Then Return ""

        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor

        If Not IsNothing(ExportArgs) AndAlso ExportArgs.Count >= 1 Then
            DirName = CStr(ExportArgs(1))
            If ExportArgs.Count >= 2 Then JobName = CStr(ExportArgs(2))
        ElseIf Not (Settings.OneButton Or IsInScimConnect) Then
            Dim PLO As PromptStringOptions = New PromptStringOptions("Enter Directory Name<" + JOBDirectory + ">[X to Exit]: ")
            PLO.AllowSpaces = False
            Dim PR As PromptResult = ED.GetString(PLO)
            If PR.Status <> PromptStatus.OK Then Return ""
            DirName = PR.StringResult
            If DirName.ToUpper = "X" Then Return ""
            PLO = New PromptStringOptions("Enter Job Name<" + CabAsmbly.AssemblyName + ">[X to Exit]: ")
            PLO.AllowSpaces = False
            PR = ED.GetString(PLO)
            If PR.Status <> PromptStatus.OK Then Return ""
            JobName = PR.StringResult
            If JobName.ToUpper = "X" Then Return ""
        End If
        If DirName = "" Then DirName = JOBDirectory
        If JobName = "" Then JobName = CabAsmbly.AssemblyName
        If JobName = "" Then JobName = Path.GetFileNameWithoutExtension(DWG.Name)
        If DirName.EndsWith("\") = False And DirName.EndsWith("/") = False Then
            DirName = DirName + If(DirName.Contains("/") And Not DirName.Contains("\"), "/", "\")
        End If
        Directory.CreateDirectory(DirName)

        modEvroTro.Reset()
        Trans = DB.TransactionManager.StartTransaction()
        Try
            BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
            BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
            LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
            Dim GPDICT As DBDictionary = Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForRead)

            Dim newDB As Database = Nothing
            For Each Part As CabPart In CabAsmbly
                PartIndex += 1
                If newDB Is Nothing Then newDB = New Database(True, True)
                Dim newTrans As Transaction = newDB.TransactionManager.StartTransaction()
                Dim newBT As BlockTable = newTrans.GetObject(newDB.BlockTableId, OpenMode.ForRead)
                Dim newBTR As BlockTableRecord = newTrans.GetObject(newBT(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                Dim newLT As LayerTable = newTrans.GetObject(newDB.LayerTableId, OpenMode.ForWrite)
                ' With BackSideDwg and BackSideFileSeparate, the back-side features of a part that
                ' has them go to a drawing of their own (name plus BackSideFileSuffix).
                Dim SeparateBack As Boolean = Not MergeExportFiles AndAlso Settings.BackSideDwg AndAlso Settings.BackSideFileSeparate AndAlso Part.HasBackSide
                Dim backDB As Database = Nothing, backTrans As Transaction = Nothing
                Dim backBTR As BlockTableRecord = Nothing, backLT As LayerTable = Nothing
                If SeparateBack Then
                    backDB = New Database(True, True)
                    backTrans = backDB.TransactionManager.StartTransaction()
                    backBTR = backTrans.GetObject(CType(backTrans.GetObject(backDB.BlockTableId, OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    backLT = backTrans.GetObject(backDB.LayerTableId, OpenMode.ForWrite)
                End If

                ' The part solid, laid flat on a clone; the matrix flattens its features as well.
                Dim PartSolid As Solid3d = Trans.GetObject(DB.GetObjectId(False, New Handle(Convert.ToInt64(Part.HCabAsmSolid, 16)), 0), OpenMode.ForRead)
                Dim FlatSolid As Solid3d = PartSolid.Clone
                Dim FlatMatrix As Matrix3d = Matrix3d.Identity
                FlattenCabPartAsSolid(FlatSolid, Part, FlatMatrix)
                Dim FlatExtents As Extents3d = FlatSolid.GeometricExtents
                Dim PlaceMat As Matrix3d = Matrix3d.Identity
                If MergeExportFiles Then
                    PlaceMat = Matrix3d.Displacement(New Vector3d(MergeOffsetX - FlatExtents.MinPoint.X, -FlatExtents.MinPoint.Y, 0))
                    MergeOffsetX += Math.Abs(FlatExtents.MaxPoint.X - FlatExtents.MinPoint.X) + Settings.LayOutSpacing
                End If

                ' The part's group holds its feature outlines, hatches and symbols.
                Dim Members As New List(Of Entity)
                If GPDICT.Contains("CabRecPart" & Part.GroupNumber) Then
                    Dim Grp As Group = Trans.GetObject(GPDICT.GetAt("CabRecPart" & Part.GroupNumber), OpenMode.ForRead)
                    For Each grpObjId As ObjectId In Grp.GetAllEntityIds
                        Dim GrpObj As DBObject = Trans.GetObject(grpObjId, OpenMode.ForRead)
                        Dim TypeName As String = GrpObj.GetType.Name.ToUpper
                        If TypeName = "HATCH" Or TypeName = "BLOCKREFERENCE" Or TypeName = "SOLID3D" Then Continue For
                        Members.Add(CType(GrpObj, Entity))
                    Next
                End If
                If Not Settings.SuppressSolidOnExport Then
                    BTR.AppendEntity(FlatSolid)
                    Trans.AddNewlyCreatedDBObject(FlatSolid, True)
                    FlatSolid.TransformBy(PlaceMat)
                    CloneToExportDB(FlatSolid, newDB, newBTR, newLT)
                    FlatSolid.Erase()
                Else
                    FlatSolid.Dispose()
                End If

                For Each Member As Entity In Members
                    ' A flat copy is made in this drawing and cloned from there; the group's own
                    ' entities stay where they are.
                    Dim ent As Entity = Member.Clone
                    BTR.AppendEntity(ent)
                    Trans.AddNewlyCreatedDBObject(ent, True)
                    ent.TransformBy(FlatMatrix)
                    Dim BlockFeature As Boolean = False
                    Dim Skip As Boolean = False
                    If Settings.ZALVEBEXApplication Then
                        modEvroTro.ExportEvroTroFeatures(ent, BTR, newDB, newBTR, newLT, BlockFeature, AngledPartList, Part, SCIMHost, Skip)
                    End If
                    If Not BlockFeature And Not Skip And Not ent.IsErased Then
                        If Settings.CutriteLayers Then ConvertLayersforCutrite(ent)
                        ent.TransformBy(PlaceMat)
                        ' Laid flat, a back-side feature faces down (normal -Z) and a side feature
                        ' faces sideways; the outline is neither.
                        Dim FaceZ As Double = 1
                        If TypeOf ent Is Polyline Then FaceZ = CType(ent, Polyline).Normal.Z
                        If TypeOf ent Is Circle Then FaceZ = CType(ent, Circle).Normal.Z
                        If TypeOf ent Is Arc Then FaceZ = CType(ent, Arc).Normal.Z
                        Dim IsOutside As Boolean = ent.Layer.ToUpper.StartsWith("OUTSIDE")
                        Dim ToBack As Boolean = SeparateBack AndAlso Not IsOutside AndAlso FaceZ < -0.5
                        Dim AlsoBack As Boolean = SeparateBack AndAlso ((IsOutside AndAlso Settings.IncludeOutSideWithBackSide) OrElse
                                                                        (Not IsOutside AndAlso Math.Abs(FaceZ) < 0.5 AndAlso Settings.IncludeSideFeaturesWithBackSide))
                        If Not ToBack Then CloneToExportDB(ent, newDB, newBTR, newLT)
                        If ToBack Or AlsoBack Then CloneToExportDB(ent, backDB, backBTR, backLT)
                    End If
                    If Not ent.IsErased Then ent.Erase()
                Next

                MapUserLayerNamesAndColors(newDB, newTrans, newBTR, newLT, Part.Thickness)
                If Settings.ShiftOutSideToZero And Not MergeExportFiles Then
                    ShiftNewDBObjects(newDB, newTrans, newBTR, Matrix3d.Displacement(Point3d.Origin - New Point3d(FlatExtents.MinPoint.X, FlatExtents.MinPoint.Y, 0)))
                End If
                newTrans.Commit()
                newTrans.Dispose()

                If Not MergeExportFiles Then
                    Dim PartName As String = Part.Name
                    If String.IsNullOrEmpty(PartName) Then PartName = JobName & "_" & PartIndex
                    SaveExportDB(newDB, DirName & UniqueExportName(PartName, FileNames))
                    newDB.Dispose()
                    newDB = Nothing
                    If SeparateBack Then
                        MapUserLayerNamesAndColors(backDB, backTrans, backBTR, backLT, Part.Thickness)
                        If Settings.ShiftOutSideToZero Then
                            ShiftNewDBObjects(backDB, backTrans, backBTR, Matrix3d.Displacement(Point3d.Origin - New Point3d(FlatExtents.MinPoint.X, FlatExtents.MinPoint.Y, 0)))
                        End If
                        backTrans.Commit()
                        backTrans.Dispose()
                        SaveExportDB(backDB, DirName & UniqueExportName(PartName & Settings.BackSideFileSuffix, FileNames))
                        backDB.Dispose()
                    End If
                End If
            Next
            If MergeExportFiles AndAlso newDB IsNot Nothing Then
                SaveExportDB(newDB, DirName & UniqueExportName(JobName, FileNames))
                newDB.Dispose()
            End If
            Trans.Commit()
        Finally
            Trans.Dispose()
        End Try

        If AngledPartList.Count > 0 Then Receive_AngledParts(AngledPartList)
        MV.Initialize(Me)
        MV.MV_ExportToXML(JobName, DirName, CabAsmbly)

        Settings.LastExportDirectory = DirName
        Try
            Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("USERS4", DirName)
        Catch ex As System.Exception
        End Try
        Return DirName & JobName
        End Using
    End Function

    ''' <summary>
    ''' Copies ent (resident in this drawing) into the export drawing's model space, its layer
    ''' record first so the copy keeps its layer.
    ''' </summary>
    Private Sub CloneToExportDB(ByVal ent As Entity, ByVal newDB As Database, ByVal newBTR As BlockTableRecord, ByVal newLT As LayerTable)
        If Not newLT.Has(ent.Layer) AndAlso LT.Has(ent.Layer) Then
            Dim layerIds As New ObjectIdCollection
            layerIds.Add(LT(ent.Layer))
            newDB.WblockCloneObjects(layerIds, newLT.ObjectId, New IdMapping, DuplicateRecordCloning.Replace, False)
        End If
        Dim ids As New ObjectIdCollection
        ids.Add(ent.ObjectId)
        newDB.WblockCloneObjects(ids, newBTR.ObjectId, New IdMapping, DuplicateRecordCloning.Replace, False)
    End Sub

    ''' <summary>
    ''' Writes the export drawing as DWG, DXF or both, following Settings.ExportType.
    ''' </summary>
    Private Sub SaveExportDB(ByVal newDB As Database, ByVal FileBase As String)
        If Settings.ExportType = "DXF" Or Settings.ExportType = "Both" Then
            newDB.DxfOut(FileBase & ".dxf", 16, DwgVersion.Current)
        End If
        If Settings.ExportType <> "DXF" Then
            newDB.SaveAs(FileBase & ".dwg", DwgVersion.Current)
        End If
    End Sub

    ''' <summary>
    ''' A file name (no extension) not yet used in this export: characters a file name cannot hold
    ''' become "_", and a repeated name gets "_2", "_3", ...
    ''' </summary>
    Private Function UniqueExportName(ByVal Name As String, ByVal Used As Collection) As String
        For Each c As Char In Path.GetInvalidFileNameChars()
            Name = Name.Replace(c, "_"c)
        Next
        Dim Candidate As String = Name
        Dim i As Integer = 1
        Do While Used.Contains(Candidate.ToUpper)
            i += 1
            Candidate = Name & "_" & i
        Loop
        Used.Add(Candidate, Candidate.ToUpper)
        Return Candidate
    End Function

End Class
