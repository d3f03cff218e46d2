' Builds a cut-list table from the recognised cabinet parts in CabAsmbly and the materials in
' CabMats, and puts it into the active drawing. A first pass counts the parts under each material
' and thickness into MaterialRow entries. A second pass collapses parts that share code, material
' and centroid check into one PartRow with a quantity. Both lists are then written into an AutoCAD
' Table as a "Materials" section sorted by thickness, a "Parts" section and a total row. When a
' page collection is passed, the table is cut into pages of Settings.numOfRowsPerPage rows, each
' kept as a "__CutList<n>" block placed side by side in model space. Otherwise one table is
' appended to model space and copied into a "__CutList" block. The view is zoomed to the result,
' and the view that was current before is returned.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry

Partial Public Class CabRec
    ''' <summary>
    ''' min2DCol and max2DCol are replaced with new collections that receive the lower-left and
    ''' upper-right corners of each placed page. PageCol, when not Nothing, receives the ObjectId of
    ''' each page's block reference and switches on paging. The return value is the editor view
    ''' captured before the zoom. The method uses the shared fields DWG, DB, ED, Trans, BT and BTR,
    ''' and leaves Trans disposed on exit.
    ''' </summary>
    Public Function CreateCutListTable(ByRef min2DCol As Collection, ByRef max2DCol As Collection, ByRef PageCol As Collection) As ViewTableRecord

        Dim index1, index2, index3 As Integer
        Dim tableIndex As Integer
        Dim tableRow As Integer
        Dim colinit, colct As Integer

        Dim t As Double
        Dim pndw As CabPart

        Dim I As Integer
        Dim PartQty As Integer
        Dim MaterialsCount As Integer = 0
        Dim material As CabMaterial

        Dim code As String
        Dim Description As String
        Dim backSide As String

        ' xmin and ymin are the top-left start for paged output (-100, -100 in drawing units,
        ' scaled below for metric drawings). xmax and ymax then track the right edge of the last
        ' page and the lowest bottom edge of all pages.
        Dim xmin As Double = -100
        Dim ymax As Double = 0
        Dim xmax As Double = 0
        Dim ymin As Double = -100
        Dim insX, insY As Double

        Dim table1 As Table
        Dim cuview As ViewTableRecord
        Dim physLen, Area As Double

        Dim groupCol As Collection
        Dim PList As New Collection
        Dim QtySort(0) As Double
        Dim OrderSort(0) As Integer
        Dim PRow As PartRow
        Dim materialName As String = ""
        Dim materialName2 As String = ""
        Dim materialName3, dupMaterialName, thk As String
        Dim UsePaintColor As Boolean
        Dim IDHandleAsd As Long
        Dim IDiD As ObjectId
        Dim HandleIDAsd As Handle
        Dim Solid1, Solid2 As Solid3d
        Dim partName As String
        Dim sf As ResultBuffer
        ' XData is read per registered application. Group code 1001 marks the application-name
        ' entry, and the 1000 string that follows it holds the part name or material name.
        Dim TheDictName As String = "CREC_NAME"
        Dim TheDictMaterial As String = "CREC_MATERIAL"
        Dim AppNameCode As Integer = 1001
        Dim TextCode As Integer = 1000
        Dim insideDict As Boolean
        Dim tValue As TypedValue
        Dim hatch As Hatch
        Dim boundaries As Extents3d

        ' ThickQty holds each material row's thickness and ThickQtyRow its 1-based position in
        ' mCol; both are sorted together further down.
        Dim ThickQty(0) As Double
        Dim ThickQtyRow(0) As Integer
        Dim lastThickOrder As Integer
        Dim mRow As MaterialRow

        ' mCol gets one MaterialRow for each material/thickness combination that has at least one
        ' part.
        Dim mCol As New Collection

        Dim range1 As CellRange

        Dim ColHeaders(6), ColHeaderMats(6), ColHeaderParts(6) As String
        Dim mblockrec As BlockTableRecord
        Dim ent1 As SymbolTableEnumerator
        Dim twinNum As ObjectId
        Dim dupCol As New Collection
        Dim materialRowAdded As New Collection
        Dim iMaterial, iBRow, iMat, kMatRow As Integer
        Dim materialID As ObjectId
        Dim material2 As Autodesk.AutoCAD.DatabaseServices.Material
        Dim cp As CabPart
        Dim current_y As Double = 0
        Dim X_Table As Integer = 0
        Dim newbtr1, newbtr2 As BlockTableRecord
        Dim objid As ObjectId
        Dim newtbl1, newTbl2 As Table
        Dim min2DPnt, max2DPnt As Point2d
        Dim min3DPnt, max3DPnt As Point3d
        Dim BlkRef As BlockReference = Nothing
        Dim objHandle As String
        ' AutoCFactor is the thickness tolerance 10^-(Decs-1). For example, Decs = 3 gives 0.1 *
        ' 0.1 = 0.01. Decs of 1 or less runs the loop zero times and leaves a tolerance of 1.
        Dim AutoCFactor As Double = 1

        For I = 1 To Settings.Decs - 1
            AutoCFactor = AutoCFactor * 0.1
        Next

        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        ' The document is locked for the whole method because the block table, model space and new
        ' entities are all written inside one transaction.
        Dim docLock As DocumentLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        Try
        DB = DWG.Database
        ED = DWG.Editor
        Trans = DB.TransactionManager.StartTransaction()

        ' The block table is opened for read and upgraded only when a block definition has to be
        ' added. Model space is opened for write because tables and block references are appended
        ' to it.
        BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
        'Initialize the indexes
        kMatRow = 1
        iMat = 0

        'find part quantity
        Dim listOfThk As Collection = New Collection
        ' iMat is the 1-based position of the material in CabMats and is compared with each part's
        ' MaterialIndex, so MaterialIndex is taken as 1-based.
        For Each material In CabMats
            iMat = iMat + 1
            If materialRowAdded.Contains(CStr(kMatRow)) = False Then
                t = material.Thickness
                iBRow = 0
                iMaterial = 1
                materialID = Nothing
                For Each pndw In CabAsmbly
                    ' dupCol keys each part position once it has been counted. A part that matches
                    ' more than one material entry is therefore counted only under the first one,
                    ' and MaterialsCount counts each part at most once.
                    If dupCol.Contains(CStr(iMaterial)) = False Then
                        physLen = pndw.Thickness
                        ' A part belongs to this row when its material index equals iMat and its
                        ' thickness is within the tolerance. For example, with tolerance 0.01,
                        ' thicknesses 0.75 and 0.755 match, but 0.75 and 0.77 do not.
                        If iMat = pndw.MaterialIndex And Math.Abs(t - physLen) < AutoCFactor Then
                            iBRow = iBRow + 1
                            MaterialsCount = MaterialsCount + 1

                            ' A nonzero handle value converts to True, so this runs only for parts
                            ' that carry a real material object id.
                            If pndw.MaterialID.Handle.Value Then
                                material2 = Trans.GetObject(pndw.MaterialID, OpenMode.ForRead)
                                ' Material names BYLAYER, BYBLOCK and GLOBAL are never kept, so
                                ' materialID ends up as the last matching part's explicit
                                ' material, or stays Nothing.
                                If material2.Name.ToUpper <> "BYLAYER" And material2.Name.ToUpper <> "BYBLOCK" And material2.Name.ToUpper <> "GLOBAL" Then
                                    materialID = pndw.MaterialID
                                End If
                            End If
                            materialName = CabMats(iMat - 1).Name
                            dupCol.Add(iMaterial, CStr(iMaterial), Nothing, Nothing)
                        End If
                    End If
                    iMaterial = iMaterial + 1
                Next

                ' Materials with no matching part get no row, so mCol can be shorter than CabMats.
                If iBRow <> 0 Then
                    ' Assigning Nothing resets every field of the row before it is filled, so
                    ' nothing carries over from the previous material.
                    mRow = Nothing
                    mRow.Index = iMat
                    mRow.Name = materialName
                    mRow.Thickness = material.Thickness
                    mRow.MaterialID = materialID
                    mRow.PartQty = iBRow
                    mCol.Add(mRow)
                End If

            End If
            kMatRow = kMatRow + 1
        Next

        'one row for each part
        index1 = 1
        index3 = 0
        ' index1 is the 1-based position of pndw in CabAsmbly. Parts already taken as duplicates
        ' of an earlier row are skipped.
        For Each pndw In CabAsmbly
            If listOfThk.Contains(CStr(index1)) = False Then
                UsePaintColor = False
                PRow = Nothing
                PRow.Index = index1
                code = pndw.Code
                physLen = pndw.Thickness
                ' Edge-band extents are used only when appearance recognition is on. If a part has
                ' edge bands but an empty collection, the plain extents are used.
                If Settings.AppearanceRec Then
                    If pndw.HasEdgeBands Then
                        If pndw.EdgeBandCol.Count > 0 Then
                            boundaries = DefinePartExtentsUsingEdgeBands(pndw)
                        Else
                            boundaries = pndw.Extents
                        End If
                    Else
                        boundaries = pndw.Extents
                    End If
                Else
                    boundaries = pndw.Extents
                End If

                ' Size text is width x height x thickness, each formatted to Settings.Decs places.
                ' For example, extents 0..24 in X and 0..30 in Y at thickness 0.75 with Decs = 2
                ' give "24.00 x 30.00 x 0.75".
                Description = FormatNumber(Math.Abs(boundaries.MaxPoint.X - boundaries.MinPoint.X), Settings.Decs) & " x " & FormatNumber(Math.Abs(boundaries.MaxPoint.Y - boundaries.MinPoint.Y), Settings.Decs) & " x " & FormatNumber(physLen, Settings.Decs)
                PRow.Description = Description
                PartQty = 1

                Area = Math.Abs(pndw.Extents.MaxPoint.X - pndw.Extents.MinPoint.X) * Math.Abs(pndw.Extents.MaxPoint.Y - pndw.Extents.MinPoint.Y)

                backSide = ""
                If pndw.HasBackSide Then
                    backSide = "Yes"
                End If
                PRow.HasBackSide = backSide

                PRow.GroupNumber = pndw.GroupNumber

                groupCol = New Collection
                ' HCabAsmSolid holds the solid's handle as hexadecimal text. It is parsed base 16
                ' into a Handle and resolved without creating a new id, so the handle must point
                ' to an object in this database.
                IDHandleAsd = Convert.ToInt64(pndw.HCabAsmSolid, 16)
                HandleIDAsd = New Handle(IDHandleAsd)
                IDiD = DB.GetObjectId(False, HandleIDAsd, 0)
                Solid1 = Trans.GetObject(IDiD, OpenMode.ForWrite)
                partName = ""
                ' Only the first text value after each application-name entry is taken. For
                ' example, 1001 "CREC_NAME" followed by 1000 "Door" gives partName "Door". A solid
                ' without this XData keeps an empty name.
                sf = Solid1.GetXDataForApplication(TheDictName)
                If Not IsNothing(sf) Then
                    insideDict = False
                    For Each tValue In sf
                        If insideDict = True AndAlso tValue.TypeCode = TextCode Then
                            partName = CStr(tValue.Value)
                            insideDict = False
                        End If
                        If tValue.TypeCode = AppNameCode Then
                            insideDict = True
                        End If
                    Next
                    sf.Dispose()
                End If

                PRow.Name = partName

                IDHandleAsd = Convert.ToInt64(pndw.HTopHatch, 16)
                HandleIDAsd = New Handle(IDHandleAsd)
                IDiD = DB.GetObjectId(False, HandleIDAsd, 0)
                hatch = Trans.GetObject(IDiD, OpenMode.ForWrite)
                materialName3 = ""
                ' The material name comes first from the top hatch's CREC_MATERIAL XData, in the
                ' same way as the part name.
                sf = hatch.GetXDataForApplication(TheDictMaterial)
                If Not IsNothing(sf) Then
                    insideDict = False
                    For Each tValue In sf
                        If insideDict = True AndAlso tValue.TypeCode = TextCode Then
                            materialName3 = CStr(tValue.Value)
                            insideDict = False
                        End If
                        If tValue.TypeCode = AppNameCode Then
                            insideDict = True
                        End If
                    Next
                    sf.Dispose()
                End If

                ' A part with a real material id replaces the hatch name with the solid's own
                ' material name, unless that name is BYLAYER, BYBLOCK or GLOBAL.
                If pndw.MaterialID.Handle.Value Then
                    If Solid1.Material.ToUpper <> "BYLAYER" And Solid1.Material.ToUpper <> "BYBLOCK" And Solid1.Material.ToUpper <> "GLOBAL" Then
                        materialName3 = Solid1.Material
                    End If
                End If
                Solid1.Dispose()

                ' UsePaintColor ends up False only when the name starts with "Material_" and is
                ' not an Inventor part with a non-empty name. An empty name also sets it True,
                ' because "".StartsWith returns False. While it stays False, the duplicate loop
                ' below may borrow a better material name from a copy.
                If pndw.InventorPart And materialName3 <> "" Then
                    materialName2 = materialName3
                    UsePaintColor = True
                ElseIf materialName3.StartsWith("Material_") = False Then
                    materialName2 = materialName3
                    UsePaintColor = True
                End If
                hatch.Dispose()

                lastThickOrder = 1
                ' Finds the 1-based position in mCol of the row whose material index and thickness
                ' (within tolerance) match this part. The part is expected to match one, since the
                ' first pass built the rows from the same test.
                For Each mRow In mCol
                    If mRow.Index = pndw.MaterialIndex And Math.Abs(mRow.Thickness - pndw.Thickness) < AutoCFactor Then
                        Exit For
                    Else
                        lastThickOrder = lastThickOrder + 1
                    End If
                Next

                ' The matched row has its name refreshed from CabMats and is then removed and
                ' re-added, which moves it to the end of mCol. The thickness arrays are built only
                ' after this loop, so they index the final order.
                mRow = mCol(lastThickOrder)
                mRow.Name = CabMats(mRow.Index - 1).Name
                mCol.Remove(lastThickOrder)
                mCol.Add(mRow)

                lastThickOrder = 1
                ' Scans every other part not yet used. Those with the same code and material index
                ' that pass ChkCentroids are counted as copies of this row.
                For Each cp In CabAsmbly
                    If index1 <> lastThickOrder Then
                        If listOfThk.Contains(CStr(lastThickOrder)) = False Then
                            thk = cp.Code
                            If code = thk And pndw.MaterialIndex = cp.MaterialIndex Then
                                If ChkCentroids(pndw, cp) Then

                                    ' The copy's material name is read only while no usable name
                                    ' has been found. It goes through the same hatch XData, solid
                                    ' material and "Material_" tests as above, and the first
                                    ' usable one ends the search.
                                    If UsePaintColor = False Then
                                        IDHandleAsd = Convert.ToInt64(cp.HCabAsmSolid, 16)
                                        HandleIDAsd = New Handle(IDHandleAsd)
                                        IDiD = DB.GetObjectId(False, HandleIDAsd, 0)
                                        Solid2 = Trans.GetObject(IDiD, OpenMode.ForWrite)

                                        IDHandleAsd = Convert.ToInt64(cp.HTopHatch, 16)
                                        HandleIDAsd = New Handle(IDHandleAsd)
                                        IDiD = DB.GetObjectId(False, HandleIDAsd, 0)
                                        hatch = Trans.GetObject(IDiD, OpenMode.ForWrite)
                                        dupMaterialName = ""
                                        sf = hatch.GetXDataForApplication(TheDictMaterial)

                                        If Not IsNothing(sf) Then
                                            insideDict = False
                                            For Each tValue In sf
                                                If insideDict = True AndAlso tValue.TypeCode = TextCode Then
                                                    dupMaterialName = CStr(tValue.Value)
                                                    insideDict = False
                                                End If
                                                If tValue.TypeCode = AppNameCode Then
                                                    insideDict = True
                                                End If
                                            Next
                                            sf.Dispose()
                                        End If

                                        If cp.MaterialID.Handle.Value Then
                                            If Solid2.Material.ToUpper <> "BYLAYER" And Solid2.Material.ToUpper <> "BYBLOCK" And Solid2.Material.ToUpper <> "GLOBAL" Then
                                                dupMaterialName = Solid2.Material
                                            End If
                                        End If
                                        Solid2.Dispose()

                                        If cp.InventorPart And dupMaterialName <> "" Then
                                            materialName2 = dupMaterialName
                                            UsePaintColor = True
                                        ElseIf dupMaterialName.StartsWith("Material_") = False Then
                                            materialName2 = dupMaterialName
                                            UsePaintColor = True
                                        End If
                                        hatch.Dispose()
                                    End If

                                    ' groupCol collects the 1-based positions of this row's
                                    ' copies. PartQty starts at 1 for the part itself, so three
                                    ' identical parts give Quantity "3".
                                    groupCol.Add(lastThickOrder, CStr(lastThickOrder), Nothing, Nothing)
                                    PartQty = PartQty + 1
                                    If listOfThk.Contains(CStr(lastThickOrder)) = False Then
                                        listOfThk.Add(lastThickOrder, CStr(lastThickOrder), Nothing, Nothing)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    lastThickOrder = lastThickOrder + 1
                Next

                PRow.DupIndices = groupCol
                PRow.Quantity = CStr(PartQty)
                ' materialName2 holds the accepted name. When no usable name was found, the row
                ' keeps the part's own name, even if it starts with "Material_".
                If UsePaintColor = True Then
                    PRow.Material = materialName2
                Else
                    PRow.Material = materialName3
                End If
                ReDim Preserve QtySort(index3)
                ReDim Preserve OrderSort(index3)
                QtySort(index3) = Area
                OrderSort(index3) = index3 + 1
                index3 = index3 + 1
                PList.Add(PRow)
                ' The row's own part is marked as used so that later rows cannot pick it up as a
                ' duplicate.
                If listOfThk.Contains(CStr(index1)) = False Then
                    listOfThk.Add(index1, CStr(index1), Nothing, Nothing)
                End If
            End If

            index1 = index1 + 1
        Next

        tableIndex = 0

        ' If mCol is empty, the loop does not run and both arrays keep their single zero entry.
        For Each mRow In mCol
            ReDim Preserve ThickQty(tableIndex)
            ReDim Preserve ThickQtyRow(tableIndex)
            ThickQty(tableIndex) = mRow.Thickness
            ThickQtyRow(tableIndex) = tableIndex + 1
            tableIndex = tableIndex + 1
        Next

        ' Array.Sort(keys, items) sorts thicknesses in ascending order and carries the 1-based
        ' mCol positions along. The materials loop then walks from UBound down, so the thickest
        ' material is listed first. If mCol is empty, both arrays keep their single zero entry,
        ' and the loop skips it.
        Array.Sort(ThickQty, ThickQtyRow)

        Dim CutListColSize As Double = 1
        ' The MEASUREMENT system variable chooses the unit. The metric setting scales every table
        ' size by 25.4, turning inch sizes into millimetres. For example, the row height 0.285
        ' becomes 7.239.
        Dim measureVal As Integer = CInt(Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("MEASUREMENT"))
        If measureVal = MeasureSetting.Imperial Then
            CutListColSize = 1
        ElseIf measureVal = MeasureSetting.Metric Then
            CutListColSize = 25.4
        End If

        ' This moves the paged start point to (-2540, -2540) in metric drawings.
        xmin = xmin * CutListColSize
        ymin = ymin * CutListColSize

        Dim cellHgt, cellWdth As Double

        ' cellHgt is used as text height and cellWdth as data-row height.
        cellHgt = 0.125 * CutListColSize
        cellWdth = 0.285 * CutListColSize
        Dim titleHt As Double = 0.5 * CutListColSize
        Dim ColHdrTitleHgt As Double = 0.25 * CutListColSize
        Dim ColHdrCellHgt As Double = 0.1875 * CutListColSize
        Dim HeaderRowHt As Double = 0.375 * CutListColSize

        ' The column widths add up to 15.25 units before the Name column is widened in the Parts
        ' section.
        Dim ColWidths(6) As Double
        ColWidths(0) = 0.875 * CutListColSize
        ColWidths(1) = 4 * CutListColSize
        ColWidths(2) = 3 * CutListColSize
        ColWidths(3) = 1.5 * CutListColSize
        ColWidths(4) = 3 * CutListColSize
        ColWidths(5) = 0.875 * CutListColSize
        ColWidths(6) = 2 * CutListColSize

        ' The caller's corner collections and the _PageCol field of block references start empty
        ' on each call.
        min2DCol = New Collection
        max2DCol = New Collection
        _PageCol = New Collection

        ' The table sits on layer "_CabzzzTable" at the origin. Page copies are placed through
        ' block references, so their position comes from the reference.
        table1 = New Table
        table1.Layer = "_CabzzzTable"
        table1.Position = New Point3d(0, 0, 0)

        ' index2 counts rows on the current page and decides page breaks. It counts the title as 1
        ' and the header as 2.
        tableRow = 0
        index2 = 0
        index1 = 0
        index2 = index2 + 1
        index1 = index1 + 1
        current_y = current_y + titleHt

        ' Columns 0 to 6 are addressed in every row below. The 14.25 width is replaced by
        ' ColWidths when data rows are written.
        table1.InsertColumns(0, 14.25, 6)

        ' The title row is row 0 merged across all seven columns.
        range1 = CellRange.Create(table1, tableRow, 0, tableRow, 6)
        table1.MergeCells(range1)
        table1.Rows(tableRow).Height = titleHt
        table1.Cells(tableRow, 0).TextHeight = ColHdrTitleHgt
        table1.Cells(tableRow, 0).Alignment = CellAlignment.MiddleCenter
        table1.Cells(tableRow, 0).TextString = "Materials"
        tableRow = tableRow + 1

        table1.InsertRows(tableRow, HeaderRowHt, 1)
        index2 = index2 + 1
        index1 = index1 + 1
        current_y = current_y + HeaderRowHt

        'Column headers
        range1 = CellRange.Create(table1, tableRow, 4, tableRow, 6)
        ' Columns 4 to 6 of the header are merged, because the Materials section uses only four
        ' columns of text.
        table1.MergeCells(range1)
        ColHeaderMats(0) = "Num."
        ColHeaderMats(1) = "Name"
        ColHeaderMats(2) = "Thickness"
        ColHeaderMats(3) = "Part Qty."
        ColHeaderMats(4) = ""
        ColHeaderMats(5) = ""
        ColHeaderMats(6) = ""

        table1.Rows(tableRow).Height = HeaderRowHt
        For colinit = 0 To 6
            table1.Cells(tableRow, colinit).TextHeight = ColHdrCellHgt
            table1.Cells(tableRow, colinit).Alignment = CellAlignment.MiddleCenter
            table1.Cells(tableRow, colinit).TextString = ColHeaderMats(colinit)
        Next

        Dim mPartCount As Integer = 0

        ' The walk goes from the last sorted index down to 0, which lists the thickest material
        ' first.
        tableIndex = mCol.Count - 1
        Do While (tableIndex >= 0)
            tableRow = tableRow + 1
            index2 = index2 + 1
            ' With paging on, a row that would make index2 exceed numOfRowsPerPage first closes
            ' the current page. For example, with 10 rows per page, the first page holds the
            ' title, the header and 8 material rows, and the 9th row starts page 2.
            If IsNothing(PageCol) = False And index2 > Settings.numOfRowsPerPage Then
                X_Table = X_Table + 1

                ' Any block named "__CUTLIST<n>" for this page number, compared without case, is
                ' erased so the new page can take its name.
                ent1 = BT.GetEnumerator()
                While ent1.MoveNext()
                    newbtr1 = ent1.Current.GetObject(OpenMode.ForWrite)
                    If newbtr1.Name.ToUpper = ("__CUTLIST" + CStr(X_Table)) Then
                        newbtr1.Erase()
                        Exit While
                    End If
                End While
                ent1.Dispose()

                ' Each page becomes its own block definition holding a laid-out clone of the table
                ' built so far. The live table1 is never added to the database here.
                newbtr2 = New BlockTableRecord()
                newbtr2.Name = "__CutList" + CStr(X_Table)
                newbtr2.Origin = New Point3d(0, 0, 0)
                BT.UpgradeOpen()

                objid = BT.Add(newbtr2)
                Trans.AddNewlyCreatedDBObject(newbtr2, True)

                newtbl1 = table1.Clone()
                newtbl1.GenerateLayout()
                newbtr2.AppendEntity(newtbl1)
                Trans.AddNewlyCreatedDBObject(newtbl1, True)

                ' Pages are placed left to right with a gap of 0.5 units before each one, and
                ' their top edge is at ymin. The bottom corner is ymin minus the clone's height
                ' taken from its bounds.
                min3DPnt = newtbl1.Bounds.Value.MinPoint
                xmin = xmin + 0.5 * CutListColSize
                min3DPnt = New Point3d(xmin, ymin - Math.Abs(min3DPnt.Y), min3DPnt.Z)
                min2DCol.Add(min3DPnt)

                max3DPnt = newtbl1.Bounds.Value.MaxPoint
                max3DPnt = New Point3d(xmin + newtbl1.Bounds.Value.MaxPoint.X, ymin, max3DPnt.Z)
                max2DCol.Add(max3DPnt)

                ' The insertion point is the page's top-left corner, since the table is drawn
                ' downward from its origin.
                insX = min3DPnt.X
                insY = max3DPnt.Y

                If BT.Has(newbtr2.Name) Then

                    BlkRef = New BlockReference(New Point3d(insX, insY, 0), objid)
                    BTR.AppendEntity(BlkRef)

                    Trans.AddNewlyCreatedDBObject(BlkRef, True)

                    PageCol.Add(BlkRef.ObjectId, Nothing, Nothing, Nothing)
                    _PageCol.Add(BlkRef)
                End If

                ' The next page starts at this page's right edge. ymax keeps the lowest bottom
                ' edge seen so far, which later frames the view.
                xmax = xmin + newtbl1.Bounds.Value.MaxPoint.X

                If (ymin - Math.Abs(newtbl1.Bounds.Value.MinPoint.Y)) < ymax Then
                    ymax = ymin - Math.Abs(newtbl1.Bounds.Value.MinPoint.Y)
                End If
                xmin = xmax

                ' A fresh table is started with the same title and header rows, so each page can
                ' be read on its own.
                table1.Dispose()
                table1 = New Table
                table1.Layer = "_CabzzzTable"
                table1.Position = New Point3d(0, 0, 0)

                tableRow = 0
                index2 = 0
                index2 = index2 + 1
                index1 = index1 + 1
                current_y = current_y + titleHt

                table1.InsertColumns(0, 14.25, 6)

                range1 = CellRange.Create(table1, tableRow, 0, tableRow, 6)
                table1.MergeCells(range1)
                table1.Rows(tableRow).Height = titleHt
                table1.Cells(tableRow, 0).TextHeight = ColHdrTitleHgt
                table1.Cells(tableRow, 0).Alignment = CellAlignment.MiddleCenter
                table1.Cells(tableRow, 0).TextString = "Materials"
                tableRow = tableRow + 1

                table1.InsertRows(tableRow, HeaderRowHt, 1)
                index2 = index2 + 1
                index1 = index1 + 1
                current_y = current_y + HeaderRowHt

                'Column headers
                range1 = CellRange.Create(table1, tableRow, 4, tableRow, 6)
                table1.MergeCells(range1)
                ColHeaderMats(0) = "Num."
                ColHeaderMats(1) = "Name"
                ColHeaderMats(2) = "Thickness"
                ColHeaderMats(3) = "Part Qty."
                ColHeaderMats(4) = ""
                ColHeaderMats(5) = ""
                ColHeaderMats(6) = ""

                table1.Rows(tableRow).Height = HeaderRowHt
                For colinit = 0 To 6
                    table1.Cells(tableRow, colinit).TextHeight = ColHdrCellHgt
                    table1.Cells(tableRow, colinit).Alignment = CellAlignment.MiddleCenter
                    table1.Cells(tableRow, colinit).TextString = ColHeaderMats(colinit)
                Next
                ' tableRow moves past the new header so the data row inserted below lands at row 2.
                tableRow = tableRow + 1
            End If

            mPartCount = mPartCount + 1

            ' Each data row is inserted with height cellWdth, and its columns 4 to 6 are merged
            ' like the header.
            table1.InsertRows(tableRow, cellWdth, 1)
            index1 = index1 + 1

            current_y = current_y + cellWdth

            range1 = CellRange.Create(table1, tableRow, 4, tableRow, 6)
            table1.MergeCells(range1)

            ' ThickQtyRow maps the sorted thickness position back to the row's 1-based position in
            ' mCol.
            mRow = mCol(ThickQtyRow(tableIndex))
            materialID = mRow.MaterialID

            ColHeaders(0) = CStr(mPartCount)
            ' A material row with an empty name is shown as "Removed", and that name cell is made
            ' read-only below.
            If mRow.Name = "" Then
                mRow.Name = "Removed"
            End If
            ColHeaders(1) = mRow.Name
            ' TriState.False drops the leading zero, so 0.75 with Decs = 2 shows as ".75".
            ColHeaders(2) = FormatNumber(mRow.Thickness, Settings.Decs, , , TriState.False)
            ColHeaders(3) = CStr(mRow.PartQty)
            ColHeaders(4) = ""
            ColHeaders(5) = ""
            ColHeaders(6) = ""

            table1.Rows(tableRow).Height = cellWdth
            table1.Rows(tableRow).TextHeight = cellHgt
            For colct = 0 To 6
                table1.Columns(colct).Width = ColWidths(colct)
                table1.Cells(tableRow, colct).TextHeight = cellHgt
                table1.Cells(tableRow, colct).Alignment = CellAlignment.MiddleCenter
                table1.Cells(tableRow, colct).TextString = ColHeaders(colct)
            Next

            ' Every cell is read-only except the name cell, which stays editable only for
            ' materials without a real material id and not shown as "Removed".
            For colct = 0 To 6

                If colct = 1 Then
                    If ColHeaders(1).ToUpper = "REMOVED" Then
                        table1.Cells(tableRow, colct).State = CellStates.ContentReadOnly
                    Else
                        If materialID.Handle.Value Then
                            table1.Cells(tableRow, colct).State = CellStates.ContentReadOnly
                        End If
                    End If
                Else
                    table1.Cells(tableRow, colct).State = CellStates.ContentReadOnly
                End If
            Next

            tableIndex = tableIndex - 1
        Loop

        ' The Parts section goes on in the same table (or the current page) with its own title and
        ' header. These two rows add to index2 but do not trigger a page break.
        tableRow = tableRow + 1
        table1.InsertRows(tableRow, titleHt, 1)
        index2 = index2 + 1
        index1 = index1 + 1
        current_y = current_y + titleHt
        range1 = CellRange.Create(table1, tableRow, 0, tableRow, 6)
        table1.MergeCells(range1)
        table1.Rows(tableRow).Height = titleHt
        table1.Cells(tableRow, 0).TextHeight = ColHdrTitleHgt
        table1.Cells(tableRow, 0).Alignment = CellAlignment.MiddleCenter
        table1.Cells(tableRow, 0).TextString = "Parts"
        tableRow = tableRow + 1

        table1.InsertRows(tableRow, HeaderRowHt, 1)
        index2 = index2 + 1
        index1 = index1 + 1
        current_y = current_y + HeaderRowHt

        'Column headers
        ColHeaderParts(0) = "Num."
        ColHeaderParts(1) = "Name"
        ColHeaderParts(2) = "Size"
        ColHeaderParts(3) = "Image"
        ColHeaderParts(4) = "Material"
        ColHeaderParts(5) = "Qty."
        ColHeaderParts(6) = "Has BackSide"

        table1.Rows(tableRow).Height = HeaderRowHt

        For colinit = 0 To 6
            table1.Cells(tableRow, colinit).TextHeight = ColHdrCellHgt
            table1.Cells(tableRow, colinit).Alignment = CellAlignment.MiddleCenter
            table1.Cells(tableRow, colinit).TextString = ColHeaderParts(colinit)
        Next

        tableIndex = 0
        ' tableIndex numbers the Parts rows 1, 2, 3 in PList order, and this number fills the Num.
        ' column.
        For Each PRow In PList
            tableRow = tableRow + 1
            index2 = index2 + 1
            ' Page breaks work as in the Materials section, but the new page repeats the "Parts"
            ' title and header.
            If IsNothing(PageCol) = False And index2 > Settings.numOfRowsPerPage Then
                X_Table = X_Table + 1

                ent1 = BT.GetEnumerator()
                While ent1.MoveNext()
                    newbtr1 = ent1.Current.GetObject(OpenMode.ForWrite)
                    If newbtr1.Name.ToUpper = ("__CUTLIST" + CStr(X_Table)) Then
                        newbtr1.Erase()
                        Exit While
                    End If
                End While
                ent1.Dispose()

                newbtr2 = New BlockTableRecord()
                newbtr2.Name = "__CutList" + CStr(X_Table)
                newbtr2.Origin = New Point3d(0, 0, 0)
                BT.UpgradeOpen()

                objid = BT.Add(newbtr2)
                Trans.AddNewlyCreatedDBObject(newbtr2, True)

                newtbl1 = table1.Clone()
                newtbl1.GenerateLayout()
                newbtr2.AppendEntity(newtbl1)
                Trans.AddNewlyCreatedDBObject(newtbl1, True)

                min3DPnt = newtbl1.Bounds.Value.MinPoint
                xmin = xmin + 0.5 * CutListColSize
                min3DPnt = New Point3d(xmin, ymin - Math.Abs(min3DPnt.Y), min3DPnt.Z)
                min2DCol.Add(min3DPnt)

                max3DPnt = newtbl1.Bounds.Value.MaxPoint
                max3DPnt = New Point3d(xmin + newtbl1.Bounds.Value.MaxPoint.X, ymin, max3DPnt.Z)
                max2DCol.Add(max3DPnt)

                insX = min3DPnt.X
                insY = max3DPnt.Y

                If BT.Has(newbtr2.Name) Then

                    BlkRef = New BlockReference(New Point3d(insX, insY, 0), objid)
                    BTR.AppendEntity(BlkRef)

                    Trans.AddNewlyCreatedDBObject(BlkRef, True)

                    PageCol.Add(BlkRef.ObjectId, Nothing, Nothing, Nothing)
                    _PageCol.Add(BlkRef)
                End If

                xmax = xmin + newtbl1.Bounds.Value.MaxPoint.X

                If (ymin - Math.Abs(newtbl1.Bounds.Value.MinPoint.Y)) < ymax Then
                    ymax = ymin - Math.Abs(newtbl1.Bounds.Value.MinPoint.Y)
                End If
                xmin = xmax

                table1.Dispose()
                table1 = New Table
                table1.Layer = "_CabzzzTable"
                table1.Position = New Point3d(0, 0, 0)

                tableRow = 0
                index2 = 0
                index2 = index2 + 1
                index1 = index1 + 1
                current_y = current_y + titleHt

                table1.InsertColumns(0, 14.25, 6)

                range1 = CellRange.Create(table1, tableRow, 0, tableRow, 6)
                table1.MergeCells(range1)
                table1.Rows(tableRow).Height = titleHt
                table1.Cells(tableRow, 0).TextHeight = ColHdrTitleHgt
                table1.Cells(tableRow, 0).Alignment = CellAlignment.MiddleCenter
                table1.Cells(tableRow, 0).TextString = "Parts"
                tableRow = tableRow + 1

                table1.InsertRows(tableRow, HeaderRowHt, 1)
                index2 = index2 + 1
                index1 = index1 + 1
                current_y = current_y + HeaderRowHt

                'Column headers
                ColHeaderParts(0) = "Num."
                ColHeaderParts(1) = "Name"
                ColHeaderParts(2) = "Size"
                ColHeaderParts(3) = "Image"
                ColHeaderParts(4) = "Material"
                ColHeaderParts(5) = "Qty."
                ColHeaderParts(6) = "Has BackSide"

                table1.Rows(tableRow).Height = HeaderRowHt

                For colinit = 0 To 6
                    table1.Cells(tableRow, colinit).TextHeight = ColHdrCellHgt
                    table1.Cells(tableRow, colinit).Alignment = CellAlignment.MiddleCenter
                    table1.Cells(tableRow, colinit).TextString = ColHeaderParts(colinit)
                Next
                tableRow = tableRow + 1
            End If
            tableIndex = tableIndex + 1

            table1.InsertRows(tableRow, cellWdth, 1)
            index1 = index1 + 1
            current_y = current_y + cellWdth

            ' Column 3 is left without text; it holds the part's image block when one exists.
            ColHeaders(0) = CStr(tableIndex)
            ColHeaders(1) = PRow.Name
            ColHeaders(2) = PRow.Description
            ColHeaders(4) = PRow.Material
            ColHeaders(5) = CStr(PRow.Quantity)
            ColHeaders(6) = PRow.HasBackSide

            table1.Rows(tableRow).Height = cellWdth
            table1.Rows(tableRow).TextHeight = cellHgt

            For colct = 0 To 6

                If colct = 1 Then
                    ' The Name column only widens, to 0.9 times the text height per character. For
                    ' example, a 40-character name at text height 0.125 needs 4.5, which replaces
                    ' the default 4.
                    If ColWidths(colct) < PRow.Name.Length * cellHgt * 0.9 Then
                        ColWidths(colct) = PRow.Name.Length * cellHgt * 0.9
                    End If
                End If

                table1.Columns(colct).Width = ColWidths(colct)
                ' The Image cell gets the full row height as its text height and no text string.
                If colct = 3 Then
                    table1.Cells(tableRow, colct).TextHeight = cellWdth
                    table1.Cells(tableRow, colct).Alignment = CellAlignment.MiddleCenter
                Else
                    table1.Cells(tableRow, colct).TextHeight = cellHgt
                    table1.Cells(tableRow, colct).Alignment = CellAlignment.MiddleCenter
                    table1.Cells(tableRow, colct).TextString = ColHeaders(colct)
                End If

            Next

            ' The block lookup key is "_CABRECPART_" plus the part name, with "*" and "," replaced
            ' by spaces and then made into a valid symbol name.
            objHandle = ColHeaders(1)
            objHandle = objHandle.Replace("*", " ")
            objHandle = objHandle.Replace(",", " ")

            ' When such a block exists, its id is found by a name comparison that ignores case,
            ' and the Image cell shows that block.
            If BT.Has(SymbolUtilityServices.RepairSymbolName("_CABRECPART_" + objHandle, False)) = True Then

                ent1 = BT.GetEnumerator()
                While ent1.MoveNext()
                    mblockrec = ent1.Current.GetObject(OpenMode.ForWrite)
                    If mblockrec.Name.ToUpper = SymbolUtilityServices.RepairSymbolName("_CABRECPART_" + objHandle, False).ToUpper Then
                        twinNum = mblockrec.Id
                        Exit While
                    End If
                End While
                ent1.Dispose()

                table1.Cells(tableRow, 3).BlockTableRecordId = twinNum

            End If

            ' The Name column stays editable, and Has BackSide stays editable only when it is
            ' empty. Every other cell is read-only.
            For colinit = 0 To 6
                If colinit <> 1 Then
                    If colinit = 6 Then
                        If PRow.HasBackSide <> "" Then
                            table1.Cells(tableRow, colinit).State = CellStates.ContentReadOnly
                        End If
                    Else
                        table1.Cells(tableRow, colinit).State = CellStates.ContentReadOnly
                    End If
                End If
            Next

        Next

        ' The closing row merges columns 0 to 4 for the right-aligned label and puts the total in
        ' the Qty. column.
        tableRow = tableRow + 1
        table1.InsertRows(tableRow, HeaderRowHt, 1)
        range1 = CellRange.Create(table1, tableRow, 0, tableRow, 4)
        table1.MergeCells(range1)

        table1.Rows(tableRow).Height = HeaderRowHt
        table1.Cells(tableRow, 0).TextHeight = ColHdrCellHgt
        table1.Cells(tableRow, 0).Alignment = CellAlignment.MiddleRight
        table1.Cells(tableRow, 0).TextString = "Total Parts "
        table1.Cells(tableRow, 5).TextHeight = ColHdrCellHgt
        table1.Cells(tableRow, 5).Alignment = CellAlignment.MiddleCenter
        ' MaterialsCount is the number of parts counted in the first pass, so it equals the sum of
        ' the Materials section's Part Qty values.
        table1.Cells(tableRow, 5).TextString = CStr(MaterialsCount)
        table1.Cells(tableRow, 5).State = CellStates.ContentReadOnly

        ' With paging on, the last table is always saved as one more page, after any pages closed
        ' by the row limit.
        If IsNothing(PageCol) = False Then
            X_Table = X_Table + 1

            ent1 = BT.GetEnumerator()
            While ent1.MoveNext()
                newbtr1 = ent1.Current.GetObject(OpenMode.ForWrite)
                If newbtr1.Name.ToUpper = ("__CUTLIST" + CStr(X_Table)) Then
                    newbtr1.Erase()
                    Exit While
                End If
            End While
            ent1.Dispose()

            newbtr2 = New BlockTableRecord()
            newbtr2.Name = "__CutList" + CStr(X_Table)
            newbtr2.Origin = New Point3d(0, 0, 0)
            BT.UpgradeOpen()

            objid = BT.Add(newbtr2)
            Trans.AddNewlyCreatedDBObject(newbtr2, True)

            newtbl1 = table1.Clone()
            newtbl1.GenerateLayout()
            newbtr2.AppendEntity(newtbl1)
            Trans.AddNewlyCreatedDBObject(newtbl1, True)

            min3DPnt = newtbl1.Bounds.Value.MinPoint
            xmin = xmin + 0.5 * CutListColSize
            min3DPnt = New Point3d(xmin, ymin - Math.Abs(min3DPnt.Y), min3DPnt.Z)
            min2DCol.Add(min3DPnt)

            max3DPnt = newtbl1.Bounds.Value.MaxPoint
            max3DPnt = New Point3d(xmin + newtbl1.Bounds.Value.MaxPoint.X, ymin, max3DPnt.Z)
            max2DCol.Add(max3DPnt)

            insX = min3DPnt.X
            insY = max3DPnt.Y

            If BT.Has(newbtr2.Name) Then

                BlkRef = New BlockReference(New Point3d(insX, insY, 0), objid)
                BTR.AppendEntity(BlkRef)

                Trans.AddNewlyCreatedDBObject(BlkRef, True)

                PageCol.Add(BlkRef.ObjectId, Nothing, Nothing, Nothing)
                _PageCol.Add(BlkRef)
            End If

            xmax = xmin + newtbl1.Bounds.Value.MaxPoint.X

            If (ymin - Math.Abs(newtbl1.Bounds.Value.MinPoint.Y)) < ymax Then
                ymax = ymin - Math.Abs(newtbl1.Bounds.Value.MinPoint.Y)
            End If
            xmin = xmax

        End If

        Dim newView As New ViewTableRecord

        ' In paged mode, table1 itself was never added to the database and is disposed. The view
        ' spans from x = -100 units to the last page's right edge plus the gap, and from the
        ' lowest page bottom up to y = -100 units.
        If IsNothing(PageCol) = False Then
            table1.Dispose()

            cuview = ED.GetCurrentView()
            xmin = -100 * CutListColSize
            ymin = -100 * CutListColSize
            ' For example, in inches with pages reaching x = -60 and a lowest bottom of -112, the
            ' view runs from (-100, -112) to (-59.5, -100): height 12, width 40.5.
            min2DPnt = New Point2d(xmin, ymax)
            max2DPnt = New Point2d(xmax + 0.5 * CutListColSize, ymin)

            newView.CenterPoint = min2DPnt + ((max2DPnt - min2DPnt) / 2)
            newView.Height = max2DPnt.Y - min2DPnt.Y
            newView.Width = max2DPnt.X - min2DPnt.X
            newView.ViewDirection = New Vector3d(0.0, 0.0, 1.0)

        Else
            ' Without paging, the whole table goes into model space at the origin.
            table1.GenerateLayout()
            BTR.AppendEntity(table1)
            Trans.AddNewlyCreatedDBObject(table1, True)

            ' An older "__CutList" block is erased first, so the new definition can take the name.
            ent1 = BT.GetEnumerator()
            While ent1.MoveNext()
                newbtr1 = ent1.Current.GetObject(OpenMode.ForWrite)
                If newbtr1.Name.ToUpper = "__CUTLIST" Then
                    newbtr1.Erase()
                    Exit While
                End If
            End While
            ent1.Dispose()

            Dim cutListBtr As New BlockTableRecord()
            cutListBtr.Name = "__CutList"
            cutListBtr.Origin = New Point3d(0, 0, 0)
            BT.UpgradeOpen()
            BT.Add(cutListBtr)
            Trans.AddNewlyCreatedDBObject(cutListBtr, True)
            ' The "__CutList" block gets its own clone of the table, while the model-space table
            ' remains the object that is edited.
            newTbl2 = table1.Clone

            cutListBtr.AppendEntity(newTbl2)
            Trans.AddNewlyCreatedDBObject(newTbl2, True)
            newTbl2.Dispose()

            ' The model-space table is kept in CurrentTable, and a clone taken now is kept in
            ' PreviousTable.
            CurrentTable = table1
            PreviousTable = CurrentTable.Clone()
            cuview = ED.GetCurrentView()
            xmin = 0
            ymin = 0
            xmax = table1.Width
            ymax = -table1.Height
            ' The view frames the table with a margin of one row height on every side. For
            ' example, a 15.25 by 10 inch table gives corners (-0.285, -10.285) and (15.535,
            ' 0.285).
            min2DPnt = New Point2d(xmin - cellWdth, ymax - cellWdth)
            max2DPnt = New Point2d(xmax + cellWdth, ymin + cellWdth)

            newView.CenterPoint = min2DPnt + ((max2DPnt - min2DPnt) / 2)
            newView.Height = max2DPnt.Y - min2DPnt.Y
            newView.Width = max2DPnt.X - min2DPnt.X
            newView.ViewDirection = New Vector3d(0.0, 0.0, 1.0)
        End If

        ' Everything written in this method is committed in this single transaction. Any exception
        ' before this line leaves the transaction to be disposed in Finally without committing.
        Trans.Commit()
        Trans.Dispose()

        ' Part numbers are applied after the commit, in PList order with the same 1-based numbers
        ' as the Num. column.
        If Settings.UsePartNumbers = True Then
            index1 = 1
            For Each PRow In PList
                UpdatePartNumbers(PRow, index1)
                index1 = index1 + 1
            Next
        End If
        ' The zoom is applied only after the commit, and the view record is disposed once the
        ' editor has taken it.
        ED.SetCurrentView(newView)
        ED.Regen()
        newView.Dispose()
        ' cuview was read before SetCurrentView, so the caller gets the view that was current
        ' before the zoom.
        Return cuview
        Finally
            ' On the normal path Trans has already been disposed after the commit. Either way, the
            ' document lock is released last.
            If Trans IsNot Nothing Then Trans.Dispose()
            docLock.Dispose()
        End Try
    End Function
End Class
