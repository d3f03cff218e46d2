' Builds one AutoCAD block per group of matching cabinet parts, to be used as cut list images, and
' checks an edited cut list table for consistency before its edits are used. CreateBlocksForAsmbly
' groups the parts in CabAsmbly by code, material and ChkCentroids, then clones and flattens each
' group's assembly solid. It stores each result as a "_CABRECPART_" block named from the solid's
' CREC_NAME XData. It fills several 1-based collections in step, then reads them back by the same
' index to build the blocks inside one transaction. ValidateCutListTable compares CurrentTable
' with PreviousTable and rejects changed dimensions or duplicate material or part names.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Internal
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.MacroRecorder
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.IO
Imports System.Text.RegularExpressions
Partial Public Class CabRec
#Region "Class Variables"
#End Region
#Region "Create Blocks For Cut List Image"
    ''' <summary>
    ''' Earlier "_CABRECPART_" blocks are erased first, so each run rebuilds the blocks from the
    ''' current CabAsmbly.
    ''' </summary>
    Public Sub CreateBlocksForAsmbly()
        'Taken from the original cabinet assembly.
        Dim PartJ, PartK As CabPart
        ' Keys are the 1-based positions of parts in CabAsmbly, as strings; a part already claimed
        ' by an earlier group is skipped as a group leader.
        Dim PartIndices As New Collection
        Dim Ptr, Ptr2 As Integer
        Dim msg, CodeK As String
        Dim BlkName As String
        ' PartsList, PartBlkBsePts, NameArray and BlockBasePoints get exactly one entry per group,
        ' in the same order, so index Ptr in the block loop refers to the same part in all four.
        Dim PartsList As New DBObjectCollection
        Dim PartBlkBsePts As New Collection
        Dim PrtHandle As Handle = Nothing
        Dim PrtHandleNum As Long
        Dim PrtObjId As ObjectId
        Dim PrtSolid01, PrtSolid02, holeSolid As Solid3d
        Dim PrtEnt01, BlockRefHole As Entity
        Dim BlockBasePoints As New Collection

        Dim AllBlockEnts As ResultBuffer
        Dim EntData As TypedValue

        ' Within the XData, code 1001 marks the registered application name and code 1000 carries
        ' a string; the first 1000 value after the CREC_NAME entry becomes the block name.
        Dim ApplicationName As String = "CREC_NAME"
        Dim ApplicationCode As Integer = 1001
        Dim CodeValue As Integer = 1000
        Dim RegAppTable As RegAppTable
        Dim RegAppName As RegAppTableRecord
        Dim ApplicationFound As Boolean
        Dim ApplicationPartRecNm As String = ""

        Dim NameArray As New Collection
        Dim instanceMatrix As Matrix3d = New Matrix3d
        Dim cenPoint As Point3d
        Dim psolid As Solid3dMassProperties
        Dim ExtentsBox As Extents3d
        Dim BoxH, BoxL, BoxW As Double
        Dim transposeMatrix As Matrix3d
        Dim NrmSysVarUcsIcon, NrmSysVarNavVCube As Integer
        Dim ApplicationMsg As String = ""
        Dim KILLVOLUME As Double
        ' Keeps a failed boolean subtraction from showing its warning more than once per run.
        Dim First As Boolean = True

        DWG = Core.Application.DocumentManager.MdiActiveDocument
        Dim DocLock As DocumentLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)

        DB = DWG.Database
        ED = DWG.Editor

        ' The previous values are restored after the Try block, whether or not the work failed.
        NrmSysVarUcsIcon = Core.Application.GetSystemVariable("UCSICON")
        Core.Application.SetSystemVariable("UCSICON", 0)
        NrmSysVarNavVCube = Core.Application.GetSystemVariable("NAVVCUBEDISPLAY")
        Core.Application.SetSystemVariable("NAVVCUBEDISPLAY", 0)

        Try 'Try-01
            Trans = DB.TransactionManager.StartTransaction
            BT = DirectCast(Trans.GetObject(DB.BlockTableId, OpenMode.ForWrite), BlockTable)

            RegAppTable = DirectCast(Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead), RegAppTable)
            ' XData can only be read under a registered application name, so CREC_NAME is added to
            ' the RegApp table if it is missing.
            If RegAppTable.Has(ApplicationName) = False Then
                'RegApp Table must be written to.
                RegAppTable.UpgradeOpen()
                'create a new entry in the RegApp Table for our app name
                RegAppName = New RegAppTableRecord
                RegAppName.Name = ApplicationName
                RegAppTable.Add(RegAppName)
                Trans.AddNewlyCreatedDBObject(RegAppName, True)
            End If
            'Delete any pre-existing CabRecPart blocks.
            Dim acBlkTblEnum As SymbolTableEnumerator = BT.GetEnumerator()
            ' Each record is opened for write so that matching blocks can be erased in the same
            ' pass.
            Do While acBlkTblEnum.MoveNext()
                BTR = acBlkTblEnum.Current.GetObject(OpenMode.ForWrite)
                If BTR.Name.ToUpper.StartsWith("_CABRECPART_") Then
                    BTR.Erase()
                End If
            Loop
            acBlkTblEnum.Dispose()
            '---
            'Collect the separate parts into groups that will be blocks
            'Put them in the assembly coordinates, which are relative to the cabinet base.
            Ptr = 1
            ' Outer pass over the assembly; only parts not yet claimed start a new group, and Ptr
            ' tracks the 1-based position of PartJ.
            For Each PartJ In CabAsmbly
                If PartIndices.Contains(CStr(Ptr)) = False Then
                    ApplicationMsg = ""
                    msg = PartJ.Code
                    Ptr2 = 1
                    For Each PartK In CabAsmbly
                        ' This parses as (Ptr = Ptr2) = False, which skips comparing a part with
                        ' itself.
                        If Ptr = Ptr2 = False Then
                            If PartIndices.Contains(CStr(Ptr2)) = False Then
                                CodeK = PartK.Code
                                ' A part joins the group only if its code and material index both
                                ' match and ChkCentroids accepts the pair.
                                If msg = CodeK And PartJ.MaterialIndex = PartK.MaterialIndex Then
                                    If ChkCentroids(PartJ, PartK) Then
                                        If PartIndices.Contains(CStr(Ptr2)) = False Then
                                            PartIndices.Add(Ptr2, CStr(Ptr2))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        Ptr2 += 1
                    Next
                    '---
                    If PartIndices.Contains(CStr(Ptr)) = False Then
                        PartIndices.Add(Ptr, CStr(Ptr))
                    End If
                    ' The assembly solid handle is stored as a hex string, e.g. "2A3" gives 675.
                    PrtHandleNum = Convert.ToInt64(PartJ.HCabAsmSolid, 16)
                    PrtHandle = New Handle(PrtHandleNum)
                    PrtObjId = DB.GetObjectId(False, PrtHandle, 0)
                    PrtSolid01 = Trans.GetObject(PrtObjId, OpenMode.ForWrite)
                    ApplicationPartRecNm = ""
                    AllBlockEnts = PrtSolid01.GetXDataForApplication(ApplicationName)
                    If Not IsNothing(AllBlockEnts) Then
                        'look at individual block entities.
                        ApplicationFound = False
                        ' The flag is set by the 1001 entry and cleared after the first following
                        ' 1000 entry, so later strings are ignored.
                        For Each EntData In AllBlockEnts
                            If ApplicationFound Then
                                If EntData.TypeCode = CodeValue Then
                                    'There is a Cabinet Recognition XDATA code on this entity
                                    ApplicationPartRecNm = CStr(EntData.Value)
                                    ApplicationFound = False
                                End If
                            End If
                            If EntData.TypeCode = ApplicationCode Then
                                ApplicationFound = True
                            End If
                        Next
                        AllBlockEnts.Dispose()
                    End If
                    'Work with this CabPart.
                    PrtSolid02 = DirectCast(PrtSolid01.Clone, Solid3d)
                    PrtSolid02.Visible = True
                    PrtSolid02.Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(ColorMethod.ByLayer, Settings.HatchColorIndex)
                    PrtSolid02.Layer = "_CabzzzTable"
                    'Set transposed matrices.
                    ' 1. Translate to 0,0,0
                    ' 2. rotate x by 90 degrees
                    ' 3. rotate z by +(90 + 180) degrees
                    ' 4. translate to 0,0,0 again - final at sheet margin.  These points will become block origins
                    transposeMatrix = Matrix3d.Identity
                    ' The flattening transform starts from identity; the comments above list the
                    ' steps.
                    FlattenCabPartAsSolid(PrtSolid02, PartJ, transposeMatrix)
                    psolid = PrtSolid02.MassProperties
                    'deal with multiple holes and all the fudges. Hole information retained in the Xrecord of the asmbly solid - but the ignore flags are not.
                    ExtentsBox = PrtSolid02.GeometricExtents
                    BoxL = Abs(ExtentsBox.MaxPoint.X - ExtentsBox.MinPoint.X)
                    BoxH = Abs(ExtentsBox.MaxPoint.Y - ExtentsBox.MinPoint.Y)
                    BoxW = Abs(ExtentsBox.MaxPoint.Z - ExtentsBox.MinPoint.Z)
                    ' If the part is taller than it is long, it is turned -90 degrees about Z
                    ' through cenPoint, so the longer side runs along X in the image.
                    If BoxH > BoxL Then
                        Dim RotationAngle As Double = PI / 2
                        '90 Degrees
                        ' rotate 90 degrees
                        'Originally rotated through X - but we've already rotated through X ( part 2 transpose matrix )
                        instanceMatrix = Matrix3d.Rotation(-RotationAngle, Vector3d.ZAxis, cenPoint)
                        PrtSolid02.TransformBy(instanceMatrix)
                        psolid = PrtSolid02.MassProperties
                        cenPoint = psolid.Centroid
                        psolid = PrtSolid02.MassProperties
                        ExtentsBox = PrtSolid02.GeometricExtents
                    End If
                    psolid = PrtSolid02.MassProperties
                    cenPoint = psolid.Centroid
                    ' These are added for every group, so their indices match PartsList.
                    NameArray.Add(ApplicationPartRecNm)
                    BlockBasePoints.Add(PrtSolid02.MassProperties.Centroid)
                    'Now create a solid of the material size required (freshest sizes from original cabinet) give it the list's bore points
                    psolid = PrtSolid02.MassProperties
                    ExtentsBox = PrtSolid02.GeometricExtents
                    BoxL = Abs(ExtentsBox.MaxPoint.X - ExtentsBox.MinPoint.X)
                    BoxH = Abs(ExtentsBox.MaxPoint.Y - ExtentsBox.MinPoint.Y)
                    BoxW = Abs(ExtentsBox.MaxPoint.Z - ExtentsBox.MinPoint.Z)
                    ' The box gets the part's bounding dimensions; Solid3d.CreateBox centres it on
                    ' the origin.
                    holeSolid = New Solid3d
                    holeSolid.CreateBox(BoxL, BoxH, BoxW)
                    psolid = holeSolid.MassProperties
                    ExtentsBox = holeSolid.GeometricExtents
                    ' A volume gap above 0.005 percent means the part has features cut into it,
                    ' e.g. a box of 600x300x18 = 3,240,000 against a solid of 3,239,000 gives
                    ' about 0.031 percent.
                    If Abs(psolid.Volume - PrtSolid02.MassProperties.Volume) / psolid.Volume * 100.0 > 0.005 Then
                        ' This puts the box corner at (min X, min Y, max Z) on the origin.
                        instanceMatrix = Matrix3d.Displacement(Point3d.Origin - New Point3d(ExtentsBox.MinPoint.X, ExtentsBox.MinPoint.Y, ExtentsBox.MaxPoint.Z))
                        holeSolid.TransformBy(instanceMatrix)
                        psolid = holeSolid.MassProperties
                        ExtentsBox = holeSolid.GeometricExtents
                        ' PrtSolid02 is the operand of the subtraction, so this clone holds the
                        ' copy of the part that goes into the block.
                        BlockRefHole = DirectCast(PrtSolid02.Clone, Solid3d)
                        Try
                            ApplicationMsg = "Requires running BREP on solids!" & vbNewLine &
                        ApplicationPartRecNm & " features ignored in Cut List images."
                            ' If the subtraction throws, KILLVOLUME stays 0 and the plain part
                            ' solid is used with no feature solid.
                            KILLVOLUME = 0.0
                            holeSolid.BooleanOperation(BooleanOperationType.BoolSubtract, PrtSolid02)
                            psolid = holeSolid.MassProperties
                            KILLVOLUME = psolid.Volume
                        Catch ex As System.Exception
                            KILLVOLUME = 0.0
                            If (First) Then
                                MsgBox("Exception. CabRec.CreateBlocksForAsmbly: " & vbNewLine & " " & vbNewLine & ApplicationMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "SylaNia 3D")
                                First = False
                            End If
                        End Try

                        ' Only a leftover above 0.001 counts as real features; otherwise the part
                        ' goes into the block by itself.
                        If KILLVOLUME > 0.001 Then
                            PrtSolid02.Dispose()
                            PartsList.Add(BlockRefHole)
                            holeSolid.Visible = True
                            holeSolid.Color = Autodesk.AutoCAD.Colors.Color.FromColor(System.Drawing.Color.Black)
                            holeSolid.Layer = "_CabzzzTable"
                            ' This collection holds the black feature solid, or Nothing as a
                            ' placeholder that keeps its indices aligned.
                            PartBlkBsePts.Add(holeSolid)
                        Else
                            PartsList.Add(PrtSolid02)
                            PartBlkBsePts.Add(Nothing)
                        End If
                    Else
                        PartsList.Add(PrtSolid02)
                        PartBlkBsePts.Add(Nothing)
                        holeSolid.Dispose()
                    End If
                End If
                Ptr += 1
            Next
            '---
            'Now, with the Partsolids in the right order in the PartsList, and the BlockPoints with same order, we can make blocks.
            'to the translated solid
            'The solids will be added to the model space blocks as entities.
            Ptr = 1
            ' Ptr starts again at 1 because the Collection objects are read by 1-based index.
            For Each PrtEnt01 In PartsList
                BlkName = NameArray(Ptr)
                ' "*" and "," are swapped for spaces, and RepairSymbolName then fixes any other
                ' characters that are not allowed in a block name.
                BlkName = BlkName.Replace("*", " ")
                BlkName = BlkName.Replace(",", " ")
                ' If two groups give the same name, only the first makes a block; the later entity
                ' is only disposed.
                If BT.Has(SymbolUtilityServices.RepairSymbolName("_CABRECPART_" & BlkName, False)) = False Then
                    BTR = New BlockTableRecord
                    BTR.Name = SymbolUtilityServices.RepairSymbolName("_CABRECPART_" & BlkName, False)
                    'The base point of the block is added here.  This is the coordinate of the part.
                    BTR.Origin = BlockBasePoints(Ptr)
                    BT.Add(BTR)
                    Trans.AddNewlyCreatedDBObject(BTR, True)
                    BTR.AppendEntity(PrtEnt01)
                    Trans.AddNewlyCreatedDBObject(PrtEnt01, True)
                    'If there are Bore entities, add them here.
                    If Not IsNothing(PartBlkBsePts(Ptr)) Then
                        BlockRefHole = DirectCast(PartBlkBsePts(Ptr), Entity)
                        BTR.AppendEntity(BlockRefHole)
                        Trans.AddNewlyCreatedDBObject(BlockRefHole, True)
                        BlockRefHole.Dispose()
                    End If
                End If
                ' Every entity in PartsList is disposed here, whether or not it was appended.
                PrtEnt01.Dispose()
                Ptr += 1
            Next
            'Close(commit) the transaction
            Trans.Commit()
            Trans.Dispose()
            PartsList.Dispose()
        Catch ex As System.Exception
            MsgBox("Exception. CabRec.CreateBlocksForAsmbly: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SylaNia 3D")
            ' Disposing a transaction that was never committed discards everything done inside it.
            If Not IsNothing(Trans) AndAlso Not Trans.IsDisposed Then Trans.Dispose()
        End Try
        Core.Application.SetSystemVariable("UCSICON", NrmSysVarUcsIcon)
        Core.Application.SetSystemVariable("NAVVCUBEDISPLAY", NrmSysVarNavVCube)
        DocLock.Dispose()
    End Sub
#End Region
    ''' <summary>
    ''' Returns False after showing a message for the first problem found; the part check runs only
    ''' when part recognition images are not suppressed.
    ''' </summary>
    Public Function ValidateCutListTable() As Boolean
        Dim Ptr1, Ptr2, YY, Ptr01, Ptr02 As Integer
        Dim VL1, VL2, PrtVl1, PrtVl2 As String
        Dim invalids() As Char = System.IO.Path.GetInvalidFileNameChars()
        Dim NumBlnks As Integer

        'Do rows and columns match?
        If (CurrentTable.Rows.Count <> PreviousTable.Rows.Count) Or (CurrentTable.Columns.Count <> PreviousTable.Columns.Count) Then
            ' A change in the number of rows or columns makes the table unusable, so it is erased
            ' and both table references are cleared.
            MsgBox("The table has been altered! Number of Rows/Columns has changed." & vbNewLine &
                   "All Edits are Aborted.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "CutList Table Error")
            CurrentTable.Erase()
            CurrentTable = Nothing
            PreviousTable = Nothing
            Return False
        End If
        'Check for duplicate Material Names
        Ptr1 = 0
        Ptr2 = 0
        ' Material names sit in column 1 from row 2, one row per entry in CabMats; Ptr1 and Ptr2
        ' are 1-based numbers used in the message.
        For Ptr01 = 2 To CabMats.Count + 1
            Ptr1 += 1
            VL1 = CurrentTable.Cells(Ptr01, 1).Value
            ' The scan stops at the first empty cell, so materials after a blank row are not
            ' checked.
            If IsNothing(VL1) Then
                Exit For
            End If
            Ptr2 = 0
            For Ptr02 = 2 To CabMats.Count + 1
                Ptr2 += 1
                If Ptr01 <> Ptr02 Then
                    VL2 = CurrentTable.Cells(Ptr02, 1).Value
                    If IsNothing(VL2) Then
                        Exit For
                    End If
                    ' Names differing only in case count as duplicates.
                    If (VL1.ToUpper = VL2.ToUpper) Then
                        MsgBox("Duplicate Material names in materials " & Ptr1 & " and " & Ptr2 & "." & vbNewLine &
                               "Correct the duplicate material names.", MsgBoxStyle.OkOnly, "CutList Table Error")
                        Return False
                    End If
                End If
            Next
        Next
        'Get past the materials block
        NumBlnks = 0
        ' Counts the non-empty cells in column 1 from row 2, which gives the height of the
        ' materials block.
        Do While Not IsNothing(CurrentTable.Cells(2 + NumBlnks, 1).Value)
            NumBlnks += 1
        Loop
        'Check for duplicate Part Names and Material
        'Ptr1 = number of parts listed
        Ptr1 = 0
        Ptr2 = 0
        ' Parts start two rows below the materials; with 3 materials they begin at row 7, and the
        ' last Rows.Count-2 row is included.
        For Ptr01 = 4 + NumBlnks To CurrentTable.Rows.Count - 2
            Ptr1 += 1
            ' Appending "" turns an empty cell into an empty string, so the Replace calls do not
            ' fail.
            VL1 = CStr(CurrentTable.Cells(Ptr01, 1).Value) & ""
            'More stringent, this should help recognize when a person puts in the same dimension, and stops duplicate imaging in cutlist
            PrtVl1 = CurrentTable.Cells(Ptr01, 4).Value
            'Convert to underscore for file name compatibility.
            For YY = 0 To UBound(invalids)
                ' Characters that are invalid in file names, and commas, become underscores, so
                ' the comparison uses the names as they would be written to image files.
                VL1 = VL1.Replace(invalids(YY), "_")
            Next
            VL1 = VL1.Replace(",", "_")


            'Only do this if we include part recognition images
            If Not Settings.SuppressPartRec Then
                ' With part recognition images suppressed, duplicate part names are allowed.
                Ptr2 = 0
                For Ptr02 = 4 + NumBlnks To CurrentTable.Rows.Count - 2
                    Ptr2 += 1
                    If Ptr01 <> Ptr02 Then
                        VL2 = CStr(CurrentTable.Cells(Ptr02, 1).Value) & ""
                        For YY = 0 To UBound(invalids)
                            VL2 = VL2.Replace(invalids(YY), "_")
                        Next
                        VL2 = VL2.Replace(",", "_")
                        PrtVl2 = CurrentTable.Cells(Ptr02, 4).Value
                        ' Duplicates need both a matching cleaned name and a matching column 4
                        ' value, e.g. "Side/Left" and "Side_Left" with the same column 4 value
                        ' clash, because "/" becomes "_".
                        If (VL1.ToUpper = VL2.ToUpper) And (PrtVl1.ToUpper = PrtVl2.ToUpper) Then
                            MsgBox("Duplicate Part name/material in parts " & Ptr1 & " and " & Ptr2 & "." & vbNewLine &
                               "Correct the duplicate part names.", MsgBoxStyle.OkOnly, "CutList Table Error")
                            Return False
                        End If
                    End If
                Next
            End If
        Next
        ' Reached only when no mismatch or duplicate was found.
        Return True
    End Function
End Class
