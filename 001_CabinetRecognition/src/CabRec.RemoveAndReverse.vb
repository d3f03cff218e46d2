' Removes cabinet parts from the in-memory assembly and reruns the reverse-cut-side workflow on
' solids in the active AutoCAD drawing. RemoveParts takes solids out of their part groups and
' moves them to an ignored or reverse layer. It then drops the part from CabAsmbly and erases a
' material layer that no other part needs. ReversePartSideReRun moves chosen solids, and
' optionally their duplicates, to the _CabzzzReverseSide layer, then calls RemoveParts and
' ProcessSolids with Settings.ReverseCutSide raised and finally parks those solids on
' _CabzIgnoredParts. AutoReverse records the handles of the current-space solids already on the
' reverse layer before calling ProcessSolids. The methods share the class's transaction,
' selection-result and document fields, so a caller commits its own transaction before handing
' over to another method.
Imports System.IO
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports System.Math
Imports System.Text
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports System.ServiceModel
Imports Autodesk.AutoCAD.Runtime
Imports Acap = Autodesk.AutoCAD.ApplicationServices.Application
Imports AcApp = Autodesk.AutoCAD.ApplicationServices.Core.Application
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.DatabaseServices.TransactionExtensionMethods
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Windows
Imports AcPl = Autodesk.AutoCAD.PlottingServices
Imports MgdAcApplication = Autodesk.AutoCAD.ApplicationServices.Application
Imports MgdAcDatabaseServices = Autodesk.AutoCAD.DatabaseServices
Imports MgdAcGeometry = Autodesk.AutoCAD.Geometry
Imports MgdAcEditorInput = Autodesk.AutoCAD.EditorInput
Imports rlNetLock
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports scCommonIntf
Imports scXMLGlobals
Imports scUserControls
Imports VB      = Microsoft.VisualBasic
Imports VbStrConv = Microsoft.VisualBasic.VbStrConv
Partial Public Class CabRec

    ''' <summary>
    ''' With ALLFlag set, everything in the drawing is taken without prompting. Otherwise, in
    ''' reverse mode, all current-space solids on _CabzzzReverseSide are taken, and in normal mode
    ''' the user picks solids. Returns the updated assembly, or Nothing once its last part has been
    ''' removed.
    ''' </summary>
    Public Function RemoveParts(ByVal ALLFlag As Boolean) As CabAssembly
        Dim groupId As ObjectId
        Dim partGroup As Autodesk.AutoCAD.DatabaseServices.Group
        Dim groupDict As DBDictionary = Nothing
        Dim entId As ObjectId
        Dim dbObj As DBObject
        Dim solid As Solid3d
        Dim selObj As SelectedObject
        ' DXF code 0 limits the pick to 3D solids and code 330 limits it to entities owned by the
        ' current space, so picks in other spaces are rejected.
        Dim filterValues(1) As TypedValue
        filterValues(0) = New TypedValue(0, "3DSOLID")
        filterValues(1) = New TypedValue(330, AcApp.DocumentManager.MdiActiveDocument.Database.CurrentSpaceId)
        Dim selFilter As New SelectionFilter(filterValues)
        Dim idx, asmIdx As Integer
        Dim part As CabPart = Nothing
        Dim partThickness, matThickness As Double
        Dim materialInUse As Boolean
        Dim matIdx As Integer
        Dim layerName As String = ""
        Dim materialIndex As Integer
        ' Extended-data application name. 1001 and 1000 are the DXF group codes for an xdata
        ' application name and an xdata string.
        Dim appName As String = "CREC_NAME"
        Dim xdAppCode As Integer = 1001
        Dim xdStringCode As Integer = 1000
        DWG = AcApp.DocumentManager.MdiActiveDocument
        ' The lock is held for the whole method and released just before returning, also when the
        ' selection was empty.
        Dim docLock As DocumentLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor
        PSO = New PromptSelectionOptions()
        PSO.AllowDuplicates = False
        PSO.MessageForAdding = "Select Parts to Remove: "
        Dim rb As ResultBuffer
        Dim regAppTbl As RegAppTable
        Dim regAppRec As RegAppTableRecord
        Dim dwgName As String = System.IO.Path.GetFileNameWithoutExtension(DWG.Name)
        Dim appFound As Boolean
        Dim tv As TypedValue
        Dim xdValue As String
        Dim reverseValues() As TypedValue
        Dim reverseFilter As SelectionFilter
        If ALLFlag Then
            PSR = ED.SelectAll()
        ElseIf Settings.ReverseCutSide Then
            reverseValues = New TypedValue(2) {}
            reverseValues(0) = New TypedValue(0, "3DSOLID")
            reverseValues(1) = New TypedValue(330, DB.CurrentSpaceId)
            reverseValues(2) = New TypedValue(8, "_CabzzzReverseSide")
            reverseFilter = New SelectionFilter(reverseValues)
            PSR = ED.SelectAll(reverseFilter)
        Else
            PSR = ED.GetSelection(PSO, selFilter)
        End If
        Dim rbEnum As ResultBufferEnumerator
        Try
            If Not IsNothing(PSR.Value) Then
                For idx = 1 To PSR.Value.Count
                    ' Each selected object gets its own transaction, committed before the next one
                    ' starts, so removals already made stay committed if a later solid raises an
                    ' exception.
                    Trans = DB.TransactionManager.StartTransaction()
                    BT = CType(Trans.GetObject(DB.BlockTableId, OpenMode.ForRead), BlockTable)
                    BTR = CType(BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite), BlockTableRecord)
                    regAppTbl = CType(Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead), RegAppTable)
                    ' The application name must be registered in the drawing before xdata that
                    ' uses it can be assigned to a solid.
                    If Not regAppTbl.Has(appName) Then
                        regAppTbl.UpgradeOpen()
                        regAppRec = New RegAppTableRecord()
                        regAppRec.Name = appName
                        regAppTbl.Add(regAppRec)
                        Trans.AddNewlyCreatedDBObject(regAppRec, True)
                    End If
                    selObj = PSR.Value(idx - 1)
                    solid = CType(Trans.GetObject(selObj.ObjectId, OpenMode.ForRead), Solid3d)
                    ' The following code reads CurrentPartAsmIndex and PartGroupNumber right after
                    ' this check, so it depends on them describing the part that owns this solid.
                    If IsMemberOfAssembly(solid) Then
                        solid = CType(Trans.GetObject(selObj.ObjectId, OpenMode.ForWrite), Solid3d)
                        groupDict = CType(Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForWrite), DBDictionary)
                        ' Changes to the group dictionary made here are kept out of the undo
                        ' record.
                        groupDict.DisableUndoRecording(True)
                        If Not IsDBNull(groupDict) AndAlso groupDict.Contains("CabRecPart" & PartGroupNumber) Then
                            groupId = groupDict.GetAt("CabRecPart" & PartGroupNumber)
                            partGroup = CType(Trans.GetObject(groupId, OpenMode.ForWrite), Autodesk.AutoCAD.DatabaseServices.Group)
                            ' The group is made unselectable and anonymous. Its non-solid members
                            ' are erased and every member is taken out of it, so only the solids
                            ' remain in the drawing, outside any part group.
                            partGroup.Selectable = False
                            partGroup.SetAnonymous()
                            For Each entId In partGroup.GetAllEntityIds()
                                dbObj = Trans.GetObject(entId, OpenMode.ForWrite)
                                If dbObj.GetType().Name.ToUpper() <> "SOLID3D" Then
                                    dbObj.Erase()
                                Else
                                    solid = CType(dbObj, Solid3d)
                                    ' In reverse mode the solid stays on the reverse layer, so a
                                    ' later SelectAll with the reverse filter finds it again.
                                    ' Otherwise it is parked on the ignored-parts layer.
                                    If Settings.ReverseCutSide Then
                                        solid.Layer = "_CabzzzReverseSide"
                                    Else
                                        solid.Layer = "_CabzIgnoredParts"
                                    End If
                                    If Not Settings.ReverseCutSide Then
                                        ' Outside reverse mode the name string is blanked,
                                        ' replacing any earlier xdata of this application on the
                                        ' solid.
                                        rb = New ResultBuffer(New TypedValue(xdAppCode, appName), New TypedValue(xdStringCode, ""))
                                        solid.XData = rb
                                        rb.Dispose()
                                    Else
                                        ' Reads the string that follows the application-name
                                        ' entry. For a buffer (1001 "CREC_NAME")(1000 " Base-3 "),
                                        ' appFound is set by the first entry and xdValue becomes
                                        ' "Base-3" at the second.
                                        xdValue = ""
                                        rb = solid.GetXDataForApplication(appName)
                                        If Not IsNothing(rb) Then
                                            appFound = False
                                            rbEnum = rb.GetEnumerator()
                                            While rbEnum.MoveNext()
                                                tv = rbEnum.Current
                                                If appFound AndAlso tv.TypeCode = xdStringCode Then
                                                    xdValue = CStr(tv.Value)
                                                    xdValue = xdValue.Trim()
                                                    appFound = False
                                                End If
                                                If tv.TypeCode = xdAppCode Then
                                                    appFound = True
                                                End If
                                            End While
                                            rb.Dispose()
                                        End If
                                        If xdValue <> "" And xdValue.ToUpper().StartsWith(dwgName.ToUpper()) And Not Settings.ReverseCutSide Then
                                            rb = New ResultBuffer(New TypedValue(xdAppCode, appName), New TypedValue(xdStringCode, ""))
                                            solid.XData = rb
                                            rb.Dispose()
                                        End If
                                    End If
                                End If
                                partGroup.Remove(entId)
                            Next
                        End If
                        ' The part's thickness and material index are read before the part leaves
                        ' the assembly, because the material check below needs them.
                        part = CabAsmbly(CurrentPartAsmIndex)
                        partThickness = part.Thickness
                        materialIndex = part.MaterialIndex
                        materialInUse = True
                        matIdx = 0
                        ' matIdx is a 1-based position in CabMats, compared with the part's
                        ' MaterialIndex; thicknesses match within 0.0001. Example: MaterialIndex 2
                        ' with thickness 0.75 matches the second material if its thickness is
                        ' 0.75. If no other assembly entry (asmIdx counts from 0) uses material 2
                        ' at that thickness, materialInUse becomes False and the loop stops with
                        ' matIdx 2. If no material matches at all, materialInUse stays True and no
                        ' layer is touched.
                        For Each mat As CabMaterial In CabMats
                            matIdx += 1
                            matThickness = mat.Thickness
                            If matIdx = materialIndex And Math.Abs(matThickness - partThickness) < 0.0001 Then
                                materialInUse = False
                                asmIdx = 0
                                For Each otherPart As CabPart In CabAsmbly
                                    If CurrentPartAsmIndex <> asmIdx AndAlso (matIdx = otherPart.MaterialIndex And Math.Abs(otherPart.Thickness - matThickness) < 0.0001) Then
                                        materialInUse = True
                                        Exit For
                                    End If
                                    asmIdx += 1
                                Next
                                If Not materialInUse Then
                                    Exit For
                                End If
                            End If
                        Next
                        CabAsmbly.Remove(CurrentPartAsmIndex)
                        part.Dispose()
                        ' The layer name is _CABMATERIAL_ plus the upper-cased material name,
                        ' taken from CabMats(matIdx - 1) to turn the 1-based counter into the
                        ' collection index. The layer is erased only when nothing in the drawing
                        ' still references it.
                        If Not materialInUse Then
                            LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForRead), LayerTable)
                            Dim layerRec As LayerTableRecord
                            Dim layerEnum As SymbolTableEnumerator = LT.GetEnumerator()
                            While layerEnum.MoveNext()
                                layerRec = CType(layerEnum.Current.GetObject(OpenMode.ForRead), LayerTableRecord)
                                layerName = "_CABMATERIAL_" & CabMats(matIdx - 1).Name.ToUpper()
                                If layerRec.Name.ToUpper() = layerName Then
                                    layerRec.UpgradeOpen()
                                    If Not layerRec.IsUsed Then
                                        layerRec.Erase()
                                        Exit While
                                    End If
                                End If
                            End While
                            layerEnum.Dispose()
                        End If
                    End If
                    ' The commit runs for every selected object, whether or not it belonged to the
                    ' assembly.
                    Trans.Commit()
                    Trans.Dispose()
                    If groupDict IsNot Nothing Then
                        groupDict.Dispose()
                    End If
                    If part IsNot Nothing Then
                        part.Dispose()
                    End If
                    solid.Dispose()
                    ' The screen is redrawn after each solid, so removals appear one by one.
                    ED.UpdateScreen()
                Next
            End If
        Catch ex As System.Exception
            MsgBox("Exception. CabRec.RemoveParts: " & ex.Message, MsgBoxStyle.Critical, "SylaNia 3D")
        End Try
        ' An emptied assembly and its material list are released together, so the caller receives
        ' Nothing.
        If CabAsmbly IsNot Nothing AndAlso CabAsmbly.Count = 0 Then
            CabAsmbly = Nothing
            CabMats = Nothing
        End If
        Try
            ' Part names are recomputed only while parts remain. A failure here is reported on its
            ' own and still lets the document lock be released.
            If Not IsNothing(CabAsmbly) Then
                UpdatePartNames(False)
            End If
        Catch ex As System.Exception
            MsgBox("Exception. CabRec.RemoveParts.UpdatePartNames: " & ex.Message, MsgBoxStyle.Critical, "SylaNia 3D")
        End Try
        docLock.Dispose()
        Return CabAsmbly
    End Function

    ''' <summary>
    ''' Prompts for solids to flip. With a single pick, the duplicates of its part can be included.
    ''' The chosen solids go to the reverse layer, the parts are rebuilt through RemoveParts and
    ''' ProcessSolids in reverse mode, and the reverse solids are then moved to the ignored layer.
    ''' </summary>
    Public Function ReversePartSideReRun() As CabAssembly
        Dim groupId As ObjectId
        Dim groupDict As DBDictionary
        Dim entId As ObjectId
        Dim dbObj As DBObject
        Dim solid, dupSolid As Solid3d
        Dim selObj As SelectedObject
        Dim filterValues(1) As TypedValue
        filterValues(0) = New TypedValue(0, "3DSOLID")
        filterValues(1) = New TypedValue(330, AcApp.DocumentManager.MdiActiveDocument.Database.CurrentSpaceId)
        Dim selFilter As New SelectionFilter(filterValues)
        Dim idx As Integer
        Dim selPart, otherPart As CabPart
        Dim solidHandle As Autodesk.AutoCAD.DatabaseServices.Handle
        Dim handleValue As Long
        Dim solidId As ObjectId
        ' A VB Collection indexed from 1. The picked solid is always its first item, so trimming
        ' from the end keeps it.
        Dim solidList As New Microsoft.VisualBasic.Collection
        DWG = AcApp.DocumentManager.MdiActiveDocument
        Dim docLock As DocumentLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor
        PSO = New PromptSelectionOptions()
        PSO.AllowDuplicates = False
        PSO.MessageForAdding = "Select Parts to Reverse Cut Side Up: "
        PSR = ED.GetSelection(PSO, selFilter)
        Dim answer As String
        Dim strOpts As PromptStringOptions
        Dim reverseValues() As TypedValue
        Dim reverseFilter As SelectionFilter
        Dim newLayer As LayerTableRecord
        If Not IsNothing(PSR.Value) Then
            Trans = DB.TransactionManager.StartTransaction()
            Try
            BT = CType(Trans.GetObject(DB.BlockTableId, OpenMode.ForRead), BlockTable)
            BTR = CType(BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite), BlockTableRecord)
            ' The duplicate search runs only for a single pick. A multi-pick takes just the
            ' selected solids that belong to the assembly.
            If PSR.Value.Count = 1 Then
                selObj = PSR.Value(0)
                solid = CType(Trans.GetObject(selObj.ObjectId, OpenMode.ForRead), Solid3d)
                If IsMemberOfAssembly(solid) Then
                    solid = CType(Trans.GetObject(selObj.ObjectId, OpenMode.ForWrite), Solid3d)
                    solidList.Add(solid)
                    selPart = CabAsmbly(CurrentPartAsmIndex)
                    For idx = 0 To CabAsmbly.Count - 1
                        otherPart = CabAsmbly(idx)
                        ' Another part counts as a duplicate when its code and material index
                        ' match and ChkCentroids accepts the pair. Its solid is found from the
                        ' stored hexadecimal handle; for example, "2A3" parses to 675.
                        If idx <> CurrentPartAsmIndex AndAlso (selPart.Code = otherPart.Code And selPart.MaterialIndex = otherPart.MaterialIndex) AndAlso ChkCentroids(selPart, otherPart) Then
                            handleValue = Convert.ToInt64(otherPart.HCabAsmSolid, 16)
                            solidHandle = New Autodesk.AutoCAD.DatabaseServices.Handle(handleValue)
                            solidId = DB.GetObjectId(False, solidHandle, 0)
                            dbObj = Trans.GetObject(solidId, OpenMode.ForWrite)
                            dupSolid = CType(dbObj, Solid3d)
                            solidList.Add(dupSolid)
                        End If
                    Next
                    If solidList.Count > 1 Then
                        ' FILEDIA set to 1 means dialogs are on, so the question is shown in a
                        ' message box; otherwise it is asked on the command line.
                        If CInt(AcApp.GetSystemVariable("FILEDIA")) = 1 Then
                            If MsgBox("Reverse Cut Side for all duplicates of this selected Part?", MsgBoxStyle.YesNo, "Reverse Cut Side") = MsgBoxResult.No Then
                                While solidList.Count > 1
                                    solidList.Remove(solidList.Count)
                                End While
                            End If
                        Else
                            strOpts = New PromptStringOptions("Reverse Cut Side for all duplicates of this selected Part?(<Y>/N): ")
                            strOpts.AllowSpaces = False
                            answer = ED.GetString(strOpts).StringResult
                            ' An empty reply (Enter) counts as Yes, matching the <Y> default. Any
                            ' other reply not starting with Y keeps only the picked solid.
                            If answer <> "" And Not answer.ToUpper().StartsWith("Y") Then
                                While solidList.Count > 1
                                    solidList.Remove(solidList.Count)
                                End While
                            End If
                        End If
                    End If
                End If
            ElseIf PSR.Value.Count > 0 Then
                For idx = 1 To PSR.Value.Count
                    selObj = PSR.Value(idx - 1)
                    solid = CType(Trans.GetObject(selObj.ObjectId, OpenMode.ForWrite), Solid3d)
                    If IsMemberOfAssembly(solid) Then
                        solidList.Add(solid)
                    End If
                Next
            End If
            ' The reverse layer is created on demand, so the layer assignment below always has a
            ' target.
            LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForRead), LayerTable)
            If Not LT.Has("_CabzzzReverseSide") Then
                newLayer = New LayerTableRecord()
                LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite), LayerTable)
                newLayer.Name = "_CabzzzReverseSide"
                LT.Add(newLayer)
                Trans.AddNewlyCreatedDBObject(newLayer, True)
            End If
            For Each solid In solidList
                ' Solids whose part HasBottomSymbol are left unchanged. Each solid of the part
                ' group moves to the reverse layer and its handle is toggled in
                ' Settings.ReverseSolids: added if absent, removed if already listed, so reversing
                ' the same part twice drops its entry.
                If IsMemberOfAssembly(solid) AndAlso Not CabAsmbly(CurrentPartAsmIndex).HasBottomSymbol Then
                    groupDict = CType(Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForRead), DBDictionary)
                    If Not IsDBNull(groupDict) AndAlso groupDict.Contains("CabRecPart" & PartGroupNumber) Then
                        groupId = groupDict.GetAt("CabRecPart" & PartGroupNumber)
                        For Each entId In CType(Trans.GetObject(groupId, OpenMode.ForWrite), Autodesk.AutoCAD.DatabaseServices.Group).GetAllEntityIds()
                            dbObj = Trans.GetObject(entId, OpenMode.ForWrite)
                            If dbObj.GetType().Name.ToUpper() = "SOLID3D" Then
                                Dim ent As Entity = CType(dbObj, Entity)
                                ent.Layer = "_CabzzzReverseSide"
                                Dim handleStr As String = ent.Handle.ToString()
                                If Not Settings.ReverseSolids.Contains(handleStr) Then
                                    Settings.ReverseSolids.Add(handleStr, handleStr)
                                Else
                                    Settings.ReverseSolids.Remove(handleStr)
                                End If
                            End If
                        Next
                    End If
                End If
            Next
            ' Gathers every current-space solid on the reverse layer, including any left there by
            ' earlier runs.
            reverseValues = New TypedValue(2) {}
            reverseValues(0) = New TypedValue(0, "3DSOLID")
            reverseValues(1) = New TypedValue(330, DB.CurrentSpaceId)
            reverseValues(2) = New TypedValue(8, "_CabzzzReverseSide")
            reverseFilter = New SelectionFilter(reverseValues)
            PSR = ED.SelectAll(reverseFilter)
            ' RemoveParts assigns the shared Trans field itself, so this transaction has to be
            ' finished before the call.
            Trans.Commit()
            Trans.Dispose()
            If Not IsNothing(PSR.Value) AndAlso PSR.Value.Count > 0 Then
                ' With ReverseCutSide raised, RemoveParts takes all reverse-layer solids without
                ' prompting and leaves them on that layer, ready for ProcessSolids(True).
                Settings.ReverseCutSide = True
                RemoveParts(False)
                ProcessSolids(True)
                ' After the rebuild the reverse solids are moved to the ignored-parts layer, so
                ' the reverse layer no longer selects them.
                Trans = DB.TransactionManager.StartTransaction()
                PSR = ED.SelectAll(reverseFilter)
                If Not IsNothing(PSR.Value) Then
                    For idx = 1 To PSR.Value.Count
                        selObj = PSR.Value(idx - 1)
                        solid = CType(Trans.GetObject(selObj.ObjectId, OpenMode.ForWrite), Solid3d)
                        solid.Layer = "_CabzIgnoredParts"
                    Next
                End If
                Trans.Commit()
                Trans.Dispose()
                ' Compares the USERS1 user string, trimmed and upper-cased, with ASSEMBLY IS
                ' LAYING DOWN; on a match LayDownParts runs after the rebuild.
                If CStr(AcApp.GetSystemVariable("USERS1")).Trim().ToUpper() = "ASSEMBLY IS LAYING DOWN" Then
                    LayDownParts()
                End If
                ' The flag is cleared, so later calls to RemoveParts go back to prompting for a
                ' selection.
                Settings.ReverseCutSide = False
            End If
            If PSR.Value IsNot Nothing Then
                PSR.Value.Dispose()
            End If
            Finally
                ' The shared Trans may already be committed and disposed, or replaced by a nested
                ' call's transaction; it is disposed here only if still live.
                If Trans IsNot Nothing AndAlso Not Trans.IsDisposed Then
                    Trans.Dispose()
                End If
            End Try
        End If
        docLock.Dispose()
        Return CabAsmbly
    End Function

    ''' <summary>
    ''' Runs without prompting. It adds the handle of each current-space solid on the reverse layer
    ''' to Settings.ReverseSolids, never removing entries. It then runs ProcessSolids(False) with
    ''' both reverse flags set and clears the flags afterwards.
    ''' </summary>
    Public Function AutoReverse() As CabAssembly
        Dim idx As Integer = 0
        DWG = AcApp.DocumentManager.MdiActiveDocument
        Dim docLock As DocumentLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor
        Trans = DB.TransactionManager.StartTransaction()
        Dim selObj As SelectedObject
        Dim filterValues(2) As TypedValue
        filterValues(0) = New TypedValue(0, "3DSOLID")
        filterValues(1) = New TypedValue(330, DB.CurrentSpaceId)
        filterValues(2) = New TypedValue(8, "_CabzzzReverseSide")
        Dim selFilter As New SelectionFilter(filterValues)
        PSR = ED.SelectAll(selFilter)
        If PSR.Value IsNot Nothing AndAlso PSR.Value.Count > 0 Then
            For idx = 1 To PSR.Value.Count
                selObj = PSR.Value(idx - 1)
                ' A handle is added only when it is missing, so running this repeatedly keeps a
                ' single entry per solid.
                Dim handleStr As String = CType(Trans.GetObject(selObj.ObjectId, OpenMode.ForWrite), Entity).Handle.ToString()
                If Not Settings.ReverseSolids.Contains(handleStr) Then
                    Settings.ReverseSolids.Add(handleStr, handleStr)
                End If
            Next
            ' Committed before ProcessSolids runs, because the shared Trans field is reused by the
            ' class's other methods.
            Trans.Commit()
            Trans.Dispose()
            Settings.ReverseCutSide = True
            Settings.ReverseCutSideBottom = True
            ProcessSolids(False)
            Settings.ReverseCutSide = False
            Settings.ReverseCutSideBottom = False
        Else
            ' With no reverse solids, the transaction is discarded and nothing is processed, but
            ' the lock and selection are still released below.
            Trans.Dispose()
        End If
        If PSR.Value IsNot Nothing Then
            PSR.Value.Dispose()
        End If
        docLock.Dispose()
        Return CabAsmbly
    End Function
End Class
