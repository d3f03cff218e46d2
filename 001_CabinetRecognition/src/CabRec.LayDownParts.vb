' Lays a cabinet model's parts flat on the XY plane, packs them into rows, and then prepares the
' drawing for a table view. LayDownParts selects the 3D solids in the current space and flattens
' each assembly member's solid. It applies the resulting matrix to the rest of that part's
' "CabRecPart<n>" group, then moves each group into a grid slot ordered by TopArea and zooms to
' the result. Setting USERS1 makes a second run exit early unless Settings.ReverseCutSide is set.
' BeforeTableShow snapshots each layer's on/off state into LayerStates, turns off all but two
' layers, and hides the hatches in every part group. Both methods reassign the shared DWG, DB, ED,
' Trans, BT, BTR and LT fields on entry.
#Region "Imports"

Imports System.ServiceModel
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Microsoft.VisualBasic
Imports OpenMode = Autodesk.AutoCAD.DatabaseServices.OpenMode
Imports System.IO.Packaging
Imports System.Windows
Imports System.Windows.Forms
Imports System.Drawing
Imports AcadApp = Autodesk.AutoCAD.ApplicationServices.Core.Application

#End Region

Partial Public Class CabRec

#Region "Detail Drawing"

    ''' <summary>
    ''' Works in two passes over the selection: the first flattens each part's solid and records its
    ''' matrix and extents, and the second applies that matrix to the other group members. A final
    ''' pass places groups in rows; all changes share one transaction that commits only if no
    ''' exception escapes.
    ''' </summary>
    Public Sub LayDownParts()
        Dim Solid3D1 As Solid3d
        Dim SelectedObject As SelectedObject
        Dim Tvs(1) As TypedValue
        ' Group code 0 filters by entity type, so only 3D solids are selected.
        Tvs(0) = New TypedValue(0, "3DSOLID")
        ' Group code 330 is the owner, so solids in other spaces or inside blocks are excluded.
        Tvs(1) = New TypedValue(330, AcadApp.DocumentManager.MdiActiveDocument.Database.CurrentSpaceId)
        Dim Sf As New SelectionFilter(Tvs)
        Dim I As Integer
        Dim K As Integer
        Dim CabPart As CabPart
        Dim HCabAsmSolid As Handle
        HCabAsmSolid = New Handle
        Dim HCabAsmSolidLong As Long
        Dim ObjID As ObjectId
        Dim DbObj As DBObject
        Dim flatMatrix As Matrix3d
        Dim TempAsmCollection As New Microsoft.VisualBasic.Collection
        Dim TempFlatMatCollection As New Microsoft.VisualBasic.Collection
        Dim J As Integer
        Dim Sid As ObjectId
        Dim Entity1 As Entity
        Dim TempMatrix As Matrix3d
        Dim LayoutspacingArry(0) As Double
        Dim LayoutIndex(0) As Integer
        Dim LayoutSpacing As Double
        Dim nextPartOrigin As Double
        Dim PartOrigin As Point3d
        Dim XOrigin As Double
        Dim YOrigin As Double
        Dim ZOrigin As Double
        ' Starts far below any real coordinate so that the first placed entity's extents replace
        ' it.
        Dim MaxX As Double = -999999999.9
        Dim MinX As Double
        Dim MinY As Double
        Dim MaxY As Double = -999999999.9
        Dim View As ViewTableRecord
        Dim LL, UR As Point2d
        ' Initial divisor for parts per row; the loop after the sort raises it until no more than
        ' 10 parts share a row.
        Dim RowMatrix As Integer = 5
        Dim R As Integer
        Dim ucsicon As Integer
        Dim NavCube As Integer
        Dim Attcollection As AttributeCollection
        Dim Att As AttributeReference
        Dim Cir As Circle
        Dim Pl As Polyline
        Dim NewLayer As String
        Dim OriLayOutSpac As Double
        Dim VecNor As Vector3d
        Dim Sign As Double
        Dim NewLay As String
        Dim Ext As Extents3d
        Dim Bref As BlockReference
        Dim Groupld As ObjectId
        Dim ObjsID() As ObjectId
        Dim s As Integer
        ' Comment: Selecting all parts before flattening the model
        If CStr(AcadApp.GetSystemVariable("USERS1")).Trim.ToUpper = "ASSEMBLY IS LAYING DOWN" And Settings.ReverseCutSide = False Then Exit Sub
        DWG = AcadApp.DocumentManager.MdiActiveDocument
        ' The document is locked before the model is touched, because the command can run from a
        ' modeless context.
        Using DocLock As DocumentLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor
        ' With no matching solids PSR.Value is Nothing, so layout is skipped; the flag is still
        ' set and the empty transaction committed.
        PSR = ED.SelectAll(Sf)
        Trans = DB.TransactionManager.StartTransaction()
        Try
        BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite)
        If IsNothing(PSR.Value) = False Then

            PartOrigin = New Point3d(0, 0, 0)
            ' Define Point 1 for the First Part
            XOrigin = PartOrigin.X
            YOrigin = PartOrigin.Y

            ' Comment: Turn off ucs icon before calculating extends.
            ucsicon = CInt(AcadApp.GetSystemVariable("UCSICON"))
            ' Both displays are switched off during flattening and restored in the Finally below,
            ' even if a part fails.
            AcadApp.SetSystemVariable("UCSICON", 0)
            NavCube = CInt(AcadApp.GetSystemVariable("NAVVCUBEDISPLAY"))
            AcadApp.SetSystemVariable("NAVVCUBEDISPLAY", 0)
            Try
            For I = 1 To PSR.Value.Count
                SelectedObject = PSR.Value.Item(I - 1)
                ' Opened for read first so non-members are never opened for write.
                Solid3D1 = Trans.GetObject(SelectedObject.ObjectId, OpenMode.ForRead)
                If IsMemberOfAssembly(Solid3D1) = True Then
                    Solid3D1 = Trans.GetObject(SelectedObject.ObjectId, OpenMode.ForWrite)
                    ' Comment: Flatten Provided Part into XY Plane.
                    CabPart = CabAsmbly(CurrentPartAsmIndex)
                    flatMatrix = Matrix3d.Identity
                    ' The part stores its solid's handle as a hex string, so "1A3" becomes 419
                    ' before building the Handle.
                    HCabAsmSolidLong = Convert.ToInt64(CabPart.HCabAsmSolid, 16)
                    HCabAsmSolid = New Handle(HCabAsmSolidLong)
                    ' The solid actually flattened is the one the part's handle names, which need
                    ' not be the selected object.
                    ObjID = DB.GetObjectId(False, HCabAsmSolid, 0)
                    DbObj = Trans.GetObject(ObjID, OpenMode.ForWrite)
                    Solid3D1 = DbObj
                    ' flatMatrix starts as identity; whatever it holds after this call is stored
                    ' below and later applied to the group's other entities.
                    Call FlattenCabPartAsSolid(Solid3D1, CabPart, flatMatrix)
                    ' Extents are captured after flattening and drive both side detection of holes
                    ' and row spacing.
                    CabPart.Extents = Solid3D1.GeometricExtents
                    TempAsmCollection.Add(CabPart)
                    TempFlatMatCollection.Add(flatMatrix)
                    CabAsmbly(CurrentPartAsmIndex).PreLayFlatOriginToFlatMat = flatMatrix ' Sep21'13
                End If
                Solid3D1.Dispose()
            Next I
            Finally
            AcadApp.SetSystemVariable("UCSICON", ucsicon)
            AcadApp.SetSystemVariable("NAVVCUBEDISPLAY", NavCube)
            End Try
            For I = 1 To TempAsmCollection.Count
                CabPart = TempAsmCollection.Item(I)
                K = CabPart.GroupNumber
                ReDim Preserve LayoutspacingArry(I - 1)
                ReDim Preserve LayoutIndex(I - 1)
                LayoutspacingArry(I - 1) = CabPart.TopArea
                ' LayoutIndex holds the 1-based collection position, so it still finds the right
                ' part after the sort reorders it.
                LayoutIndex(I - 1) = I
                ' GetAt throws if the group for this part's number is missing, which aborts the
                ' whole transaction.
                Sid = CType(Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForRead), DBDictionary).GetAt("CabRecPart" & K)
                ObjsID = CType(Trans.GetObject(Sid, OpenMode.ForWrite), Group).GetAllEntityIds()
                For s = 0 To ObjsID.Length - 1
                    Groupld = ObjsID(s)
                    DbObj = Trans.GetObject(Groupld, OpenMode.ForWrite)
                    ' Solids were already transformed in the first pass and are skipped here to
                    ' avoid moving them twice.
                    If DbObj.GetType.Name.ToUpper <> "SOLID3D" Then
                        Entity1 = DbObj
                        TempMatrix = TempFlatMatCollection.Item(I)
                        Entity1.TransformBy(TempMatrix)
                        If DbObj.GetType.Name.ToUpper = "CIRCLE" Then
                            Cir = DbObj
                            VecNor = Cir.Normal
                            ' A circle on a side layer whose normal is not exactly ±Z is
                            ' reassigned by the face of the flattened extents it lies nearest. For
                            ' example, a normal of (1,0,0) with the centre at X 95 and extents X
                            ' 0..100 gives 5 < 95, so it becomes RIGHT_.
                            If Math.Abs(VecNor.Z) <> 1 AndAlso (Entity1.Layer.ToUpper.Contains("BACK_") = True Or Entity1.Layer.ToUpper.Contains("FRONT_") = True Or Entity1.Layer.ToUpper.Contains("LEFT_") = True Or Entity1.Layer.ToUpper.Contains("RIGHT_") = True) Then
                                Ext = CabPart.Extents
                                NewLayer = Entity1.Layer
                                NewLay = ""
                                If Math.Abs(Math.Abs(VecNor.X) - 1) < 0.01 And Math.Abs(Cir.Center.X - Ext.MaxPoint.X) < Math.Abs(Cir.Center.X - Ext.MinPoint.X) Then
                                    NewLay = "RIGHT_"
                                ElseIf Math.Abs(Math.Abs(VecNor.X) - 1) < 0.01 And Math.Abs(Cir.Center.X - Ext.MinPoint.X) < Math.Abs(Cir.Center.X - Ext.MaxPoint.X) Then
                                    NewLay = "LEFT_"
                                ElseIf Math.Abs(Math.Abs(VecNor.Y) - 1) < 0.01 And Math.Abs(Cir.Center.Y - Ext.MaxPoint.Y) < Math.Abs(Cir.Center.Y - Ext.MinPoint.Y) Then
                                    NewLay = "BACK_"
                                ElseIf Math.Abs(Math.Abs(VecNor.Y) - 1) < 0.01 And Math.Abs(Cir.Center.Y - Ext.MinPoint.Y) < Math.Abs(Cir.Center.Y - Ext.MaxPoint.Y) Then
                                    NewLay = "FRONT_"
                                End If

                                ' When no face matches, NewLay stays empty and the entity keeps
                                ' its current layer, which is still created if absent.
                                If NewLay <> "" Then
                                    If Entity1.Layer.ToUpper.Contains("BACK_") = True Then
                                        ' Only the first prefix found in the order BACK_, FRONT_,
                                        ' LEFT_, RIGHT_ is replaced, case-insensitively and at
                                        ' every occurrence.
                                        NewLayer = Strings.Replace(Entity1.Layer, "BACK_", NewLay, 1, -1, CompareMethod.Text)
                                    ElseIf Entity1.Layer.ToUpper.Contains("FRONT_") = True Then
                                        NewLayer = Strings.Replace(Entity1.Layer, "FRONT_", NewLay, 1, -1, CompareMethod.Text)
                                    ElseIf Entity1.Layer.ToUpper.Contains("LEFT_") = True Then
                                        NewLayer = Strings.Replace(Entity1.Layer, "LEFT_", NewLay, 1, -1, CompareMethod.Text)
                                    ElseIf Entity1.Layer.ToUpper.Contains("RIGHT_") = True Then
                                        NewLayer = Strings.Replace(Entity1.Layer, "RIGHT_", NewLay, 1, -1, CompareMethod.Text)
                                    End If
                                End If

                                ' Missing layers are created with default properties so that the
                                ' assignment below cannot fail.
                                If LT.Has(NewLayer) = False Then
                                    Dim NewLayerRec As New LayerTableRecord
                                    NewLayerRec.Name = NewLayer
                                    LT.Add(NewLayerRec)
                                    Trans.AddNewlyCreatedDBObject(NewLayerRec, True)
                                End If
                                Entity1.Layer = NewLayer

                            End If
                            ' Normals within 0.001 of ±Z are snapped exactly, keeping their sign;
                            ' (0, 0.0004, -0.9999999) becomes (0, 0, -1).
                            If Math.Abs(Math.Abs(VecNor.Z) - 1) < 0.001 Then
                                Sign = 1
                                If VecNor.Z < 0 Then
                                    Sign = -1
                                End If
                                Cir.Normal = New Vector3d(0, 0, Sign)
                                Entity1 = Cir
                            End If
                        ElseIf DbObj.GetType.Name.ToUpper = "POLYLINE" Then
                            Pl = DbObj
                            VecNor = Pl.Normal
                            If Math.Abs(VecNor.Z) <> 1 AndAlso (Entity1.Layer.ToUpper.Contains("BACK_") = True Or Entity1.Layer.ToUpper.Contains("FRONT_") = True Or Entity1.Layer.ToUpper.Contains("LEFT_") = True Or Entity1.Layer.ToUpper.Contains("RIGHT_") = True) Then
                                Ext = CabPart.Extents
                                NewLayer = Entity1.Layer
                                NewLay = ""
                                ' Polylines are located by their start point rather than a centre,
                                ' using the same nearest-face rule as circles.
                                If Math.Abs(Math.Abs(VecNor.X) - 1) < 0.01 And Math.Abs(Pl.StartPoint.X - Ext.MaxPoint.X) < Math.Abs(Pl.StartPoint.X - Ext.MinPoint.X) Then
                                    NewLay = "RIGHT_"
                                ElseIf Math.Abs(Math.Abs(VecNor.X) - 1) < 0.01 And Math.Abs(Pl.StartPoint.X - Ext.MinPoint.X) < Math.Abs(Pl.StartPoint.X - Ext.MaxPoint.X) Then
                                    NewLay = "LEFT_"
                                ElseIf Math.Abs(Math.Abs(VecNor.Y) - 1) < 0.01 And Math.Abs(Pl.StartPoint.Y - Ext.MaxPoint.Y) < Math.Abs(Pl.StartPoint.Y - Ext.MinPoint.Y) Then
                                    NewLay = "BACK_"
                                ElseIf Math.Abs(Math.Abs(VecNor.Y) - 1) < 0.01 And Math.Abs(Pl.StartPoint.Y - Ext.MinPoint.Y) < Math.Abs(Pl.StartPoint.Y - Ext.MaxPoint.Y) Then
                                    NewLay = "FRONT_"
                                End If

                                If NewLay <> "" Then
                                    If Entity1.Layer.ToUpper.Contains("BACK_") = True Then
                                        NewLayer = Strings.Replace(Entity1.Layer, "BACK_", NewLay, 1, -1, CompareMethod.Text)
                                    ElseIf Entity1.Layer.ToUpper.Contains("FRONT_") = True Then
                                        NewLayer = Strings.Replace(Entity1.Layer, "FRONT_", NewLay, 1, -1, CompareMethod.Text)
                                    ElseIf Entity1.Layer.ToUpper.Contains("LEFT_") = True Then
                                        NewLayer = Strings.Replace(Entity1.Layer, "LEFT_", NewLay, 1, -1, CompareMethod.Text)
                                    ElseIf Entity1.Layer.ToUpper.Contains("RIGHT_") = True Then
                                        NewLayer = Strings.Replace(Entity1.Layer, "RIGHT_", NewLay, 1, -1, CompareMethod.Text)
                                    End If
                                End If

                                If LT.Has(NewLayer) = False Then
                                    Dim NewLayerRec As New LayerTableRecord
                                    NewLayerRec.Name = NewLayer
                                    LT.Add(NewLayerRec)
                                    Trans.AddNewlyCreatedDBObject(NewLayerRec, True)
                                End If
                                Entity1.Layer = NewLayer

                            End If
                            If Math.Abs(Math.Abs(VecNor.Z) - 1) < 0.001 Then
                                Sign = 1
                                If VecNor.Z < 0 Then
                                    Sign = -1
                                End If
                                Pl.Normal = New Vector3d(0, 0, Sign)
                                Entity1 = Pl
                            End If

                        End If
                        ' Block references are moved by the group matrix but laid back to zero
                        ' rotation, together with their attributes.
                        If DbObj.GetType.Name.ToUpper = "BLOCKREFERENCE" Then
                            Bref = DbObj
                            Bref.Rotation = 0
                            Attcollection = Bref.AttributeCollection
                            For Each ObjID In Attcollection
                                Att = Trans.GetObject(ObjID, OpenMode.ForRead)
                                ' Each attribute is opened for read and then upgraded, since the
                                ' rotation write needs write access.
                                Att.UpgradeOpen()
                                Att.Rotation = 0
                            Next
                        End If
                    End If
                    DbObj.Dispose()
                Next
            Next I
            ' Sorts TopArea ascending and permutes LayoutIndex alongside it, so that
            ' LayoutIndex(i) names the part with the i-th smallest area.
            Array.Sort(LayoutspacingArry, LayoutIndex)
            MinX = PartOrigin.X
            MinY = PartOrigin.Y
            ZOrigin = PartOrigin.Z
            nextPartOrigin = 0
            J = 1
            ' R is the parts-per-row count: 23 parts give Fix(23/5) = 4; 60 parts give 12, so
            ' RowMatrix rises to 6 and R becomes 10. With fewer than 5 parts R is 0, so every part
            ' starts a new row.
            R = CInt(Fix((UBound(LayoutspacingArry) + 1) / RowMatrix))
            While R > 10
                RowMatrix = RowMatrix + 1
                R = CInt(Fix((UBound(LayoutspacingArry) + 1) / RowMatrix))
            End While
            ' Walks the sorted arrays from the end, so parts are placed from largest TopArea to
            ' smallest.
            For I = TempAsmCollection.Count - 1 To 0 Step -1
                K = LayoutIndex(I)
                CabPart = TempAsmCollection.Item(K)
                K = CabPart.GroupNumber
                ' The slot width is the part's X size plus the configured gap, and the row height
                ' candidate is its Y size plus the same gap.
                LayoutSpacing = Math.Abs(CabPart.Extents.MaxPoint.X - CabPart.Extents.MinPoint.X) + Settings.LayOutSpacing ' Increase the layoutspacing for erasing gap
                OriLayOutSpac = Math.Abs(CabPart.Extents.MaxPoint.Y - CabPart.Extents.MinPoint.Y) + Settings.LayOutSpacing
                ' First figure out what displacement matrix would place the
                ' parts lower left corner at the new origin
                TempMatrix = Matrix3d.Displacement(New Point3d(MinX, MinY, ZOrigin) - Point3d.Origin)
                ' The matrix is kept on the part, so its placement can be referred to after
                ' layout.
                CabPart.PartDisplacementMatrix = TempMatrix
                Sid = CType(Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForRead), DBDictionary).GetAt("CabRecPart" & K)
                ObjsID = CType(Trans.GetObject(Sid, OpenMode.ForWrite), Group).GetAllEntityIds()
                For s = 0 To ObjsID.Length - 1
                    Groupld = ObjsID(s)
                    DbObj = Trans.GetObject(Groupld, OpenMode.ForWrite)
                    Entity1 = DbObj
                    Entity1.TransformBy(TempMatrix)
                    ' Block references are left out of the zoom bounds, so only geometry decides
                    ' the view size.
                    If DbObj.GetType.Name.ToUpper <> "BLOCKREFERENCE" Then
                        If Entity1.GeometricExtents.MaxPoint.X > MaxX Then MaxX = Entity1.GeometricExtents.MaxPoint.X
                        If Entity1.GeometricExtents.MaxPoint.Y > MaxY Then MaxY = Entity1.GeometricExtents.MaxPoint.Y
                    End If
                    DbObj.Dispose()
                Next
                ' The next slot starts one part width further along X.
                MinX = MinX + LayoutSpacing ' defined different for x and y
                ' The row's height is the largest Y size plus gap among its parts; the next row
                ' starts that far above.
                If OriLayOutSpac > nextPartOrigin Then nextPartOrigin = OriLayOutSpac
                J = J + 1
                ' Once R parts have been placed, the row resets to the left origin and moves up by
                ' the tallest part in the finished row.
                If J > R Then
                    J = 1
                    MinX = PartOrigin.X
                    MinY = MinY + nextPartOrigin
                    nextPartOrigin = 0
                End If
            Next I
        End If
        ' The view spans from the first slot's corner to the highest placed extents, padded by one
        ' unit on each side, looking down the Z axis.
        If TempAsmCollection.Count > 0 Then
        View = New ViewTableRecord()
        LL = New Point2d(XOrigin - 1, YOrigin - 1)
        UR = New Point2d(MaxX + 1, MaxY + 1)
        View.CenterPoint = LL + ((UR - LL) / 2)
        View.Height = UR.Y - LL.Y
        View.Width = UR.X - LL.X
        View.ViewDirection = New Vector3d(0, 0, 1)
        ED.SetCurrentView(View)
        View.Dispose()
        End If
        ' The flag is written even when no assembly part was found, so the early exit guard
        ' applies on the next run too.
        AcadApp.SetSystemVariable("USERS1", "ASSEMBLY IS LAYING DOWN")
        Trans.Commit()
        Finally
        ' Disposing without Commit aborts the transaction, so an exception leaves the model
        ' unchanged.
        Trans.Dispose()
        End Try
        End Using
    End Sub

    ''' <summary>
    ''' Must run before the table is shown; LayerStates keeps each layer's prior on/off state for a
    ''' later restore.
    ''' </summary>
    Public Sub BeforeTableShow()
        Dim LayerTestCol As New Microsoft.VisualBasic.Collection
        Dim GroupId As ObjectId
        Dim ObjID As ObjectId
        Dim Dbobj As DBObject
        Dim CabPart As CabPart
        Dim LayS As LayerState
        Dim Lay As LayerTableRecord
        DWG = AcadApp.DocumentManager.MdiActiveDocument
        Using DocLock As DocumentLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor
        AcadApp.SetSystemVariable("LWDISPLAY", LWDisplay)
        LWDisplay = CInt(AcadApp.GetSystemVariable("LWDISPLAY"))
        ' Lineweight display is forced on after the LWDisplay field has been written and then read
        ' back.
        AcadApp.SetSystemVariable("LWDISPLAY", 1)
        Trans = DB.TransactionManager.StartTransaction()
        BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
        Dim AcDbObjId As ObjectId
        Dim AcDbCurrLayer As LayerTableRecord
        Dim AcDbCurrLayerId As ObjectId
        AcDbCurrLayerId = DB.Clayer
        AcDbCurrLayer = Trans.GetObject(AcDbCurrLayerId, OpenMode.ForRead)
        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
        Dim LayEnumerator As SymbolTableEnumerator
        LayEnumerator = LT.GetEnumerator
        ' Replaced on every call, so only the latest snapshot of names and IsOff flags survives.
        LayerStates = New Microsoft.VisualBasic.Collection
        While LayEnumerator.MoveNext
            AcDbObjId = LayEnumerator.Current
            Lay = AcDbObjId.GetObject(OpenMode.ForRead)
            LayS = New LayerState
            LayS.LayerName = Lay.Name
            LayS.LayerIsOff = Lay.IsOff
            LayerStates.Add(LayS)
        End While
        LayEnumerator.Dispose()
        ' A fresh enumerator is needed because the first one has already reached the end.
        LayEnumerator = LT.GetEnumerator
        Do While LayEnumerator.MoveNext
            AcDbObjId = LayEnumerator.Current
            Lay = AcDbObjId.GetObject(OpenMode.ForWrite)
            ' Names are compared upper-cased; every layer except _CABZZZTABLE and _CABZZHATCH is
            ' turned off, the current layer included.
            If Lay.Name.ToUpper <> "_CABZZZTABLE" And Lay.Name.ToUpper <> "_CABZZHATCH" Then Lay.IsOff = True
        Loop
        LayEnumerator.Dispose()

        Dim DbDic As DBDictionary = Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForWrite)
        ' Comment: Turn off Hatches
        For Each CabPart In CabAsmbly
            ' Parts whose group is not in the dictionary are skipped instead of letting GetAt
            ' throw.
            If IsDBNull(DbDic) = False AndAlso DbDic.Contains("CabRecPart" & CabPart.GroupNumber) Then
                GroupId = DbDic.GetAt("CabRecPart" & CabPart.GroupNumber)
                For Each ObjID In CType(Trans.GetObject(GroupId, OpenMode.ForWrite), Group).GetAllEntityIds()
                    Dbobj = Trans.GetObject(ObjID, OpenMode.ForWrite)
                    If Dbobj.GetType.Name.ToUpper = "HATCH" Then
                        ' Hatches are hidden per entity, separately from their layer's on/off
                        ' state.
                        DirectCast(Dbobj, Hatch).Visible = False
                    End If
                    Dbobj.Dispose()
                Next
            End If
        Next
        ' There is no Try here, so an exception before this line leaves the transaction undisposed
        ' and uncommitted.
        Trans.Commit()
        Trans.Dispose()
        End Using
    End Sub
#End Region


End Class
