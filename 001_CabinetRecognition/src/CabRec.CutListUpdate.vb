' Pushes edits made in a cut list table back into the drawing's cabinet assembly by comparing
' CurrentTable against PreviousTable row by row inside one transaction. The first block of rows
' holds materials: a renamed material is renamed in CabMats and written into the extended data of
' the top and bottom hatches of the parts that use it. The later rows hold parts: a renamed part
' gets its new name in CabAsmbly and in the CREC_NAME extended data of its solid. Drawing objects
' are reached through hexadecimal handle strings stored on each part.
Imports System.Runtime.InteropServices
Imports System.Collections.ObjectModel
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.GraphicsInterface
Imports System.IO
Partial Public Class CabRec


    ''' <summary>
    ''' Reads the class fields DWG, CabMats, CabAsmbly, CurrentTable and PreviousTable without
    ''' checking them, so they must be filled before this is called.
    ''' </summary>
    Sub UpdateAsmbyFromCutList()

        'If any module names have been changed in the cut list, change them in the assembly too.

        Dim Asmsolid As Solid3d
        Dim i, j As Integer
        Dim Modulecode As String
        Dim matname As String
        Dim pMat As CabMaterial
        Dim pAsmbPrt As CabPart
        Dim HHatchTop As Hatch
        Dim HHatchBot As Hatch

        Dim hand As New Handle
        Dim Code As Long
        Dim objID As ObjectId
        Dim Handcode As String = "CREC_NAME"
        Dim HandMaterial As String = "CREC_MATERIAL"
        Dim HandTopBottom As String = "CREC_TOPSIDE"
        ' 1001 and 1000 are the DXF group codes for an extended data application name and an
        ' extended data string.
        Dim appNameCode As Integer = 1001
        Dim stringCode As Integer = 1000
        Dim xdata As ResultBuffer

        Dim rgt As RegAppTable
        Dim rgtr As RegAppTableRecord

        Dim UpdatedMaterial As String = ""
        Dim UpdatedThickness As Double
        Dim UpdatedTopBot As String = ""
        Dim DoubleLoop As Boolean

        Dim index As Integer
        Dim code2 As String = ""

        ' Keyed by the upper-cased, trimmed new part name, so each new name is given to at most
        ' one part per call, and Collection.Add never meets a duplicate key.
        Dim processedparts As New Microsoft.VisualBasic.Collection
        Dim invalidChars() As Char

        invalidChars = Path.GetInvalidFileNameChars()

        DB = DWG.Database
        ED = DWG.Editor
        Trans = DB.TransactionManager.StartTransaction()
        Try
        BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)
        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)


        rgt = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)

        ' An application name must be registered before extended data using it can be attached, so
        ' each of the three names is added only when it is missing.
        If Not rgt.Has(Handcode) Then
            rgt.UpgradeOpen()
            rgtr = New RegAppTableRecord
            rgtr.Name = Handcode
            rgt.Add(rgtr)
            Trans.AddNewlyCreatedDBObject(rgtr, True)
        End If
        If Not rgt.Has(HandMaterial) Then
            rgt.UpgradeOpen()
            rgtr = New RegAppTableRecord
            rgtr.Name = HandMaterial
            rgt.Add(rgtr)
            Trans.AddNewlyCreatedDBObject(rgtr, True)
        End If
        If Not rgt.Has(HandTopBottom) Then
            rgt.UpgradeOpen()
            rgtr = New RegAppTableRecord
            rgtr.Name = HandTopBottom
            rgt.Add(rgtr)
            Trans.AddNewlyCreatedDBObject(rgtr, True)
        End If

        'Look for changed names.

        For i = 2 To CabMats.Count + 1
            ' Material rows start at row 2, with one row per CabMats entry, and the scan stops at
            ' the first empty name cell.
            Modulecode = CurrentTable.Cells(i, 1).Value
            If IsNothing(Modulecode) Then Exit For

            matname = PreviousTable.Cells(i, 1).Value
            ' Compared case-insensitively, so a change only in letter case is ignored.
            If Modulecode.ToUpper <> matname.ToUpper Then
                'Name has been changed in the Cutlist
                UpdatedMaterial = matname
                ' UpdatedMaterial holds the old name and UpdatedTopBot the new one, while the
                ' thickness comes from column 2 of the current table.
                UpdatedThickness = CurrentTable.Cells(i, 2).Value
                UpdatedTopBot = Modulecode

                'Update the material name in all occurances of that material.
                j = 1
                For Each pMat In CabMats
                    If UpdatedMaterial.ToUpper = pMat.Name.ToUpper And Math.Abs(pMat.Thickness - UpdatedThickness) < 0.0001 Then Exit For
                    j += 1
                Next
                pMat = CabMats.Item(j - 1)
                pMat.Name = UpdatedTopBot
                ' Inserting the edited item at j-1 pushes the old item to j, where RemoveAt drops
                ' it, so the list order is kept.
                CabMats.Insert(j - 1, pMat)
                CabMats.RemoveAt(j)

                'Update all the hatches
                For Each pAsmbPrt In CabAsmbly
                    ' MaterialIndex is compared with the 1-based j, so parts that reference the
                    ' renamed material by position are matched.
                    If j = pAsmbPrt.MaterialIndex And Math.Abs(pAsmbPrt.Thickness - UpdatedThickness) < 0.0001 Then
                        ' Handles are stored as hexadecimal text, so "1A3" becomes 419 before the
                        ' object is looked up.
                        Code = Convert.ToInt64(pAsmbPrt.HTopHatch, 16)
                        hand = New Handle(Code)
                        objID = DB.GetObjectId(False, hand, 0)
                        HHatchTop = Trans.GetObject(objID, OpenMode.ForWrite)

                        ' Replaces the hatch's CREC_MATERIAL value with the new name and tags it
                        ' TOP, while the bottom hatch below gets BOTTOM.
                        xdata = New ResultBuffer(
                                New TypedValue(appNameCode, HandMaterial),
                                New TypedValue(stringCode, UpdatedTopBot))
                        xdata.Add(New TypedValue(appNameCode, HandTopBottom))
                        xdata.Add(New TypedValue(stringCode, "TOP"))
                        HHatchTop.XData = xdata
                        xdata.Dispose()

                        Code = Convert.ToInt64(pAsmbPrt.HBottomHatch, 16)
                        hand = New Handle(Code)
                        objID = DB.GetObjectId(False, hand, 0)
                        HHatchBot = Trans.GetObject(objID, OpenMode.ForWrite)

                        xdata = New ResultBuffer(
                                New TypedValue(appNameCode, HandMaterial),
                                New TypedValue(stringCode, UpdatedTopBot))
                        xdata.Add(New TypedValue(appNameCode, HandTopBottom))
                        xdata.Add(New TypedValue(stringCode, "BOTTOM"))
                        HHatchBot.XData = xdata
                        xdata.Dispose()

                    End If
                Next

            End If

        Next

        'Offset for numbers of materials
        'Look for changed names.

        For i = CabMats.Count + 4 To CurrentTable.Rows.Count - 2
            Modulecode = CurrentTable.Cells(i, 1).Value
            If IsNothing(Modulecode) Then Modulecode = ""
            ' Characters that are invalid in file names, plus commas, become underscores.
            For index = 0 To UBound(invalidChars)
                Modulecode = Modulecode.Replace(invalidChars(index), "_")
            Next
            Modulecode = Modulecode.Replace(",", "_")

            'If the module name is blank (as it would likely be after a move)
            If Modulecode = "" Then Modulecode = PreviousTable.Cells(i, 1).Value

            matname = PreviousTable.Cells(i, 1).Value
            UpdatedTopBot = ""
            If Modulecode.ToUpper <> matname.ToUpper Then

                'Name has been changed in the Cutlist
                For j = 0 To CabAsmbly.Count - 1
                    pAsmbPrt = CabAsmbly.Item(j)
                    Code = Convert.ToInt64(pAsmbPrt.HCabAsmSolid, 16)
                    hand = New Handle(Code)
                    objID = DB.GetObjectId(False, hand, 0)
                    Asmsolid = Trans.GetObject(objID, OpenMode.ForWrite)

                    DoubleLoop = False
                    code2 = ""
                    ' Takes the first string after each application-name entry in the solid's
                    ' CREC_NAME data, which is the part name stored on it.
                    xdata = Asmsolid.GetXDataForApplication(Handcode)
                    If Not IsNothing(xdata) Then

                        For Each item As TypedValue In xdata
                            If DoubleLoop Then
                                If item.TypeCode = stringCode Then
                                    code2 = item.Value
                                    DoubleLoop = False
                                End If
                            End If
                            If item.TypeCode = appNameCode Then DoubleLoop = True
                        Next
                        xdata.Dispose()
                    End If
                    ' A solid is renamed only when its stored name matches the old row name and
                    ' the new name has not been used yet, so the first match takes the name and
                    ' later solids, rows or calls with that name are skipped.
                    If code2.ToUpper = matname.ToUpper And (UpdatedTopBot = "" Or UpdatedTopBot = pAsmbPrt.Code) And processedparts.Contains(Modulecode.ToUpper.Trim) = False Then
                        pAsmbPrt.Name = Modulecode
                        UpdatedTopBot = pAsmbPrt.Code
                        ' Writes the edited part back at position j in the same way as the
                        ' material update.
                        CabAsmbly.Insert(j, pAsmbPrt)
                        CabAsmbly.RemoveAt(j + 1)
                        xdata = New ResultBuffer(
                        New TypedValue(appNameCode, Handcode),
                        New TypedValue(stringCode, pAsmbPrt.Name))
                        ' Only the CREC_NAME data is replaced, and the CREC_MATERIAL and
                        ' CREC_TOPSIDE entries of other objects are left alone.
                        Asmsolid.XData = xdata
                        xdata.Dispose()
                        processedparts.Add(Modulecode, Modulecode.ToUpper.Trim)
                    End If
                Next
            End If

        Next

        ' Committing is the last step, so an exception anywhere above leaves the transaction
        ' uncommitted, and disposing it in Finally discards every change.
        Trans.Commit()

        Finally
        Trans.Dispose()
        End Try
    End Sub


End Class
