' Turns one feature outline from the active drawing into machining geometry that is copied into a
' second database (newDB, newBTR, newLT). ExportEvroTroFeatures locks the active document and
' opens one transaction. It stores that transaction, the block table, model space and the layer
' table in module fields, then picks a handler from the upper-cased prefix of the entity's layer
' name. Block handlers go through InsertToolPathBlock, which loads a block drawing from the
' settings folder, places and explodes a reference, and copies the pieces out. Path handlers build
' outline copies, offset pocket passes and slot polylines, and hand each one to
' AddZALVEBEXToolPath, which tags it with ZALRELIO_PREDEF "PD" XData, copies it into newDB and
' erases the working copy. A module-level counter and suffix, cleared by Reset, give each
' feature's layers a distinct ending.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.Math
Imports drareDex
Module modEvroTro
    ''' <summary>
    ''' Counts features handled since the last Reset. After a feature is handled, the dispatcher
    ''' copies this count into ZALVEBEXFeatureSuffix and then increments it. Curved-cutout blocks,
    ''' the dogbone rename and failed block insertions leave both fields unchanged.
    ''' </summary>
    Dim ZALVEBEXObjIndex As Integer
    ''' <summary>
    ''' Text appended to layer names by the path handlers. It is empty right after Reset; afterwards
    ''' it holds the index of the previously handled feature, turned into text by VB's implicit
    ''' Integer-to-String conversion.
    ''' </summary>
    Dim ZALVEBEXFeatureSuffix As String
    ''' <summary>
    ''' These are set at the start of ExportEvroTroFeatures and read by every helper below. The
    ''' helpers must only run inside that call, while Trans is open.
    ''' </summary>
    Dim DB As Autodesk.AutoCAD.DatabaseServices.Database
    Dim DWG As Autodesk.AutoCAD.ApplicationServices.Document
    Dim Trans As Autodesk.AutoCAD.DatabaseServices.Transaction
    Dim BT As Autodesk.AutoCAD.DatabaseServices.BlockTable
    ''' <summary>
    ''' InsertToolPathBlock replaces this with the record that owns its exploded reference, which is
    ''' model space. Later helpers in the same call therefore keep appending to model space.
    ''' </summary>
    Dim BTR As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord
    Dim LT As Autodesk.AutoCAD.DatabaseServices.LayerTable
    ''' <summary>
    ''' Both fields are module-level, so suffixes keep growing across calls until this runs. Example
    ''' after Reset: the next L notch puts ent on 501_450_TLTL_7 and its slot on 503_730_TLNL. The
    ''' dispatcher then sets the suffix to "0", so the following feature uses 501_450_TLTL_70 and
    ''' 503_730_TLNL0.
    ''' </summary>
    Public Sub Reset()
        ZALVEBEXObjIndex = 0
        ZALVEBEXFeatureSuffix = ""
    End Sub
    ''' <summary>
    ''' Handles one entity per call. The ByRef outputs are only ever set, never cleared:
    ''' BlockFeature becomes True on a successful block insertion and False in the L-notch branch,
    ''' Skip becomes True only for feature tabbing, and AngledPartList only grows. Values from an
    ''' earlier call therefore persist unless the caller resets them. The path and block handlers
    ''' cast ent to Polyline and may change its layer, direction, geometry and XData inside this
    ''' transaction.
    ''' </summary>
    Public Sub ExportEvroTroFeatures(ByVal ent As Entity, ByRef bTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable, ByRef BlockFeature As Boolean, ByRef AngledPartList As List(Of String), ByRef Part As CabPart, ByVal sCIMHost As SolidCIMHost, ByRef Skip As Boolean)


        'Get the current document and database, and start a transaction.
        DWG = Core.Application.DocumentManager.MdiActiveDocument
        ' The lock covers the whole transaction. Trans is committed and disposed just before End
        ' Using releases the lock.
        Using DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ' Trans is kept in a module field because every helper below opens objects and adds new
        ' ones through it rather than receiving it as a parameter.
        Trans = DB.TransactionManager.StartTransaction()

        ' check for existing layers; the path handlers add theirs, so the table is open for write
        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite)

        ' check for existing blocks
        BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)

        ' Model space is opened for write because the helpers append their temporary block
        ' references and polylines here. They then clone them into newDB and erase them.
        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

        ' The prefix tests are separate If blocks, not ElseIf, and each one reads ent.Layer
        ' afresh. No prefix in this list is a prefix of another, so a layer name matches at most
        ' one of them. Handlers that rename ent move it to names such as 501_450_TLTL_7…,
        ' BLIND_CUT7… or CutOut_W…, which none of the later prefixes match.
        If ent.Layer.ToUpper.StartsWith("HMIANGLEDCUTOUT") Then
            CreateZALVEBEXAngledCutoutPaths(ent, bTR2, newDB, newBTR, newLT)
            ' The suffix is updated after the handler has run, so the handler builds its layer
            ' names from the previous feature's index. Example after Reset: the first feature sees
            ' suffix "", and afterwards the suffix is "0" and the index 1. The second feature sees
            ' "0", and afterwards the suffix is "1" and the index 2.
            ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
            ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            ' Part.Name is added once per angled-cutout entity. List.Add keeps duplicates, so a
            ' part with two such outlines appears twice.
            AngledPartList.Add(Part.Name)
        End If
        If ent.Layer.ToUpper.StartsWith("HMICH200_END_PANEL") Then
            CreateHMICH200_End_PanelPaths(ent, bTR2, newDB, newBTR, newLT)
            ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
            ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
        End If
        If ent.Layer.ToUpper.StartsWith("HMIL2EW") Then
            ' The shelf handler renames ent to BLIND_CUT7<suffix> and, unlike the notch handlers,
            ' also lengthens and reverses its geometry in the working drawing.
            CreateHMIL2EW_ShelfPaths(ent, bTR2, newDB, newBTR, newLT)
            ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
            ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
        End If
        If ent.Layer.ToUpper.StartsWith("HMILNOTCH") Then
            CreateHMILNotchPaths(ent, bTR2, newDB, newBTR, newLT)
            ' This is the only path branch that writes BlockFeature, and it clears it. The other
            ' path branches leave whatever value the caller passed in.
            BlockFeature = False
            ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
            ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
        End If

        If ent.Layer.ToUpper.StartsWith("HMISHELFPOCKET") Then
            ' InsertToolPathBlock returns False only when the block drawing file is missing. In
            ' that case nothing is added, the suffix and index stay as they are, and a failure
            ' message is sent only when a host is present and monitoring is active.
            If InsertToolPathBlock("Shelf_Pocket", ent, bTR2, newDB, newBTR, newLT) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                ' And does not short-circuit in VB, so the monitoring flag is read even when
                ' sCIMHost is Nothing. The message is sent only when both conditions hold.
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: ZR1MZM1 Block Missing")
                End If
            End If
        End If
        If ent.Layer.ToUpper.StartsWith("HMIDOGBONE") Then
            Dim vars() As String
            ' Splitting on underscores needs at least three parts. Example: HMIDogbone_12_34 gives
            ' vars(1) = "12" and vars(2) = "34", so x = "CutOut_W12_34"; parts after the third are
            ' dropped. A name with fewer than two underscores makes vars(2) out of range.
            vars = ent.Layer.Split("_")
            Dim x = "CutOut_W" & vars(1) & "_" & vars(2)
            ' The new layer is created in the working drawing only. The dogbone branch copies
            ' nothing to newDB and touches neither the suffix, the index nor the flags.
            If Not LT.Has(x) Then
                Dim newLayer As New LayerTableRecord()
                LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForWrite)
                newLayer.Name = x
                LT.Add(newLayer)
                Trans.AddNewlyCreatedDBObject(newLayer, True)
            End If
            ' After the rename ent no longer starts with HMI, so no later branch in this call
            ' matches it.
            ent.Layer = x

        End If


        If ent.Layer.ToUpper.StartsWith("HMICURVEDCUTOUT_") Then
            ' Contains is case-sensitive and the codes are tried in this order, so a layer holding
            ' more than one code uses the first. These curved-cutout blocks never advance the
            ' suffix or the index, unlike the single-code block branches below.
            If ent.Layer.Contains("1B0KH5") Then
                If InsertToolPathBlock("1B0KH5", ent, bTR2, newDB, newBTR, newLT) Then
                    BlockFeature = True
                Else
                    If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                        sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: 1B0KH5 Block Missing")
                    End If
                End If
            ElseIf ent.Layer.Contains("SB6F93") Then
                If InsertToolPathBlock("SB6F93", ent, bTR2, newDB, newBTR, newLT) Then
                    BlockFeature = True
                Else
                    If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                        sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: SB6F93 Block Missing")
                    End If
                End If
            ElseIf ent.Layer.Contains("424260") Then
                If InsertToolPathBlock("424260", ent, bTR2, newDB, newBTR, newLT) Then
                    BlockFeature = True
                Else
                    If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                        sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: 424260 Block Missing")
                    End If
                End If
            End If
        End If
        ' The ZALVEBEX… branches and the HMI block branches below share one pattern. On success
        ' they raise BlockFeature and advance the suffix and index; otherwise they report a
        ' missing block.
        If ent.Layer.ToUpper.StartsWith("ZALVEBEX434262") Then
            If InsertToolPathBlock("434262", ent, bTR2, newDB, newBTR, newLT) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: 434262 Block Missing")
                End If
            End If
        End If
        If ent.Layer.ToUpper.StartsWith("ZALVEBEX434264") Then
            If InsertToolPathBlock("434264", ent, bTR2, newDB, newBTR, newLT) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: 434264 Block Missing")
                End If
            End If
        End If
        If ent.Layer.ToUpper.StartsWith("ZALVEBEX1B29ZB") Then
            If InsertToolPathBlock("1B29ZB", ent, bTR2, newDB, newBTR, newLT) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: 1B29ZB Block Missing")
                End If
            End If
        End If
        If ent.Layer.ToUpper.StartsWith("HMISBPRZ4") Then
            If InsertToolPathBlock("SBPRZ4", ent, bTR2, newDB, newBTR, newLT) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: SBPRZ4 Block Missing")
                End If
            End If
        End If
        If ent.Layer.ToUpper.StartsWith("HMISB6F93") Then
            ' This layer loads SB6F93_Complex.dwg, not the SB6F93.dwg used by the curved-cutout
            ' branch above.
            If InsertToolPathBlock("SB6F93_Complex", ent, bTR2, newDB, newBTR, newLT) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: SB6F93 Block Missing")
                End If
            End If
        End If
        If ent.Layer.ToUpper.StartsWith("HMIMCFLYNOTCH") Then
            If InsertToolPathBlock("MCFLYNOTCH", ent, bTR2, newDB, newBTR, newLT) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: McFly Notch Block Missing")
                End If
            End If
        End If
        If ent.Layer.ToUpper.StartsWith("HMIS9205247") Then
            If InsertToolPathBlock("S9205247", ent, bTR2, newDB, newBTR, newLT) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: S9205247 Block Missing")
                End If
            End If
        End If
        If ent.Layer.ToUpper.StartsWith("ZALVEBEX1BCTF5") Then
            If InsertToolPathBlock("1BCTF5", ent, bTR2, newDB, newBTR, newLT) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: 1BCTF5 Block Missing")
                End If
            End If
        End If
        If ent.Layer.ToUpper.StartsWith("ZALVEBEX1BGMVM") Then
            If InsertToolPathBlock("1BGMVM", ent, bTR2, newDB, newBTR, newLT) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: 1BGMVM Block Missing")
                End If
            End If
        End If
        If ent.Layer.ToUpper.StartsWith("ZALVEBEX1BH9KR") Then
            If InsertToolPathBlock("1BH9KR", ent, bTR2, newDB, newBTR, newLT) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: 1BH9KR Block Missing")
                End If
            End If
        End If
        If ent.Layer.ToUpper.StartsWith("HMITIGERNOTCH") Then
            If InsertToolPathBlock("TIGERNOTCH", ent, bTR2, newDB, newBTR, newLT) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: Tiger Notch Block Missing")
                End If
            End If
        End If
        If ent.Layer.ToUpper.StartsWith("HMIGLOVEBOX") Then
            ' The block name is the layer name with the text ZALVEBEXGloveBox_ removed. Replace is
            ' case-sensitive, and what remains, in its original case, is the file name that is
            ' looked up. InsertAtMidPoint True places the block at the centre of the outline's
            ' extents instead of at its first vertex.
            Dim blockName = ent.Layer.Replace("ZALVEBEXGloveBox_", "")
            If InsertToolPathBlock(blockName, ent, bTR2, newDB, newBTR, newLT, True) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: " & blockName & " Block Missing")
                End If
            End If
        End If
        If ent.Layer.ToUpper.StartsWith("HMITRASHCAN") Then
            ' Same naming rule as the glove box, with ZALVEBEXTrashCan_ removed, and the block is
            ' also centred on the outline's extents.
            Dim blockName = ent.Layer.Replace("ZALVEBEXTrashCan_", "")
            If InsertToolPathBlock(blockName, ent, bTR2, newDB, newBTR, newLT, True) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: " & blockName & " Block Missing")
                End If
            End If
        End If
        If ent.Layer.ToUpper.StartsWith("HMISHELFBLOCK") Then
            ' Shelf blocks strip ZALVEBEXShelfBlock_ in the same way, but they are placed at the
            ' first vertex because InsertAtMidPoint is left False.
            Dim blockName = ent.Layer.Replace("ZALVEBEXShelfBlock_", "")
            If InsertToolPathBlock(blockName, ent, bTR2, newDB, newBTR, newLT) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: " & blockName & " Block Missing")
                End If
            End If
        End If
        If ent.Layer.ToUpper.StartsWith("HMIZR0ZBGX") Then
            Dim blockName As String

            ' The block name is fixed here whatever follows the prefix in the layer name, and the
            ' block is centred on the outline's extents.
            blockName = "ZR0ZBGX"
            If InsertToolPathBlock(blockName, ent, bTR2, newDB, newBTR, newLT, True) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: " & blockName & " Block Missing")
                End If
            End If
        End If
        If ent.Layer.ToUpper.StartsWith("HMIBISCUIT_GROOVE") Then
            If InsertToolPathBlock("BISCUIT_GROOVE", ent, bTR2, newDB, newBTR, newLT) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: Biscuit_Groove Block Missing")
                End If
            End If
        End If

        'Angled Cutouts
        If ent.Layer.ToUpper.StartsWith("ZALVEBEX_FF73H") Then
            ' Codes are checked in this order with case-sensitive Contains, and the first match is
            ' inserted. Unlike the other block branches, the suffix and index advance after this
            ' If even when no code matched or the block file was missing.
            If ent.Layer.Contains("CS0804T0") Then
                If InsertToolPathBlock("CS0804T0", ent, bTR2, newDB, newBTR, newLT) Then
                    BlockFeature = True
                Else
                    If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                        sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: CS0804T0 Block Missing")
                    End If
                End If
            ElseIf ent.Layer.Contains("CS0804M0") Then
                If InsertToolPathBlock("CS0804M0", ent, bTR2, newDB, newBTR, newLT) Then
                    BlockFeature = True
                Else
                    If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                        sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: CS0804M0 Block Missing")
                    End If
                End If
            ElseIf ent.Layer.Contains("WOYA302") Then
                If InsertToolPathBlock("WOYA302", ent, bTR2, newDB, newBTR, newLT) Then
                    BlockFeature = True
                Else
                    If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                        sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: WOYA302 Block Missing")
                    End If
                End If
            ElseIf ent.Layer.Contains("CS0804S0") Then
                If InsertToolPathBlock("CS0804S0", ent, bTR2, newDB, newBTR, newLT) Then
                    BlockFeature = True
                Else
                    If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                        sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: CS0804S0 Block Missing")
                    End If
                End If
            ElseIf ent.Layer.Contains("ZR1B804") Then
                If InsertToolPathBlock("ZR1B804", ent, bTR2, newDB, newBTR, newLT) Then
                    BlockFeature = True
                Else
                    If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                        sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: ZR1B804 Block Missing")
                    End If
                End If
            ElseIf ent.Layer.Contains("ZR1GX9F") Then
                If InsertToolPathBlock("ZR1GX9F", ent, bTR2, newDB, newBTR, newLT) Then
                    BlockFeature = True
                Else
                    If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                        sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: ZR1GX9F Block Missing")
                    End If
                End If
            End If
            ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
            ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
        End If
        If ent.Layer.ToUpper.StartsWith("HMIFEATTABCUTOUT") Then
            CreateZALVEBEXFeatureTabbingPaths(ent, bTR2, newDB, newBTR, newLT)
            ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
            ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            ' Skip is raised only here, after the handler has already copied the tab pieces to
            ' newDB.
            Skip = True
        End If
        If ent.Layer.ToUpper.StartsWith("HMIFF50-15-DIVIDER") Then
            CreateHMIFF50_15_DividerPaths(ent, bTR2, newDB, newBTR, newLT)
            ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
            ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
        End If
        If ent.Layer.ToUpper.StartsWith("HMINARNIANOTCH") Then
            CreateZALVEBEXNarniaNotchPaths(ent, bTR2, newDB, newBTR, newLT)
            ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
            ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
        End If
        ' These run only when Settings.ZALVEBEXApplication is set, and ElseIf makes the three
        ' toe-kick kinds exclusive.
        If Settings.ZALVEBEXApplication And ent.Layer.ToUpper.StartsWith("HMITOEKICK") Then
            CreateZALVEBEXToeKickPaths(ent, bTR2, newDB, newBTR, newLT)
            ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
            ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
        ElseIf Settings.ZALVEBEXApplication And ent.Layer.ToUpper.StartsWith("HMIL2CPTOEKICK") Then
            CreateHMIL2CP_ToeKickPaths(ent, bTR2, newDB, newBTR, newLT)
            ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
            ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
        ElseIf Settings.ZALVEBEXApplication And ent.Layer.ToUpper.StartsWith("HMIZR1FRYWTOEKICK") Then
            ' This is the only toe-kick kind that uses a block. It is placed at the first vertex
            ' and is reached only when Settings.ZALVEBEXApplication is set and neither earlier
            ' toe-kick prefix matched.
            If InsertToolPathBlock("ZR1FRYW", ent, bTR2, newDB, newBTR, newLT) Then
                BlockFeature = True
                ZALVEBEXFeatureSuffix = ZALVEBEXObjIndex
                ZALVEBEXObjIndex = ZALVEBEXObjIndex + 1
            Else
                If sCIMHost IsNot Nothing And bsWCF.scim_CommandCenterMonitoringActive Then
                    sCIMHost.SendSCIMCommMessage("Solid-CIM Failure: ZR1FRYW Block Missing")
                End If
            End If
        End If
        ' Commit keeps the new layers, the ZALRELIO_PREDEF registration, any copied block
        ' definitions and the changes made to ent. The temporary entities were erased earlier in
        ' the same transaction.
        Trans.Commit()
        Trans.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' Returns False, changing nothing, when Blocks\&lt;blkName&gt;.dwg does not exist under
    ''' Settings.AppSettingsFolder. Otherwise it copies a block definition into the active drawing
    ''' and inserts a reference aligned with the outline and scaled by Settings.Units. It then
    ''' explodes the reference, sends each piece into newBTR tagged "PD", and leaves only the
    ''' definition behind.
    ''' </summary>
    Private Function InsertToolPathBlock(ByVal blkName As String, ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable, Optional ByVal InsertAtMidPoint As Boolean = False) As Boolean
        ' AppSettingsFolder is joined by plain concatenation, so it must end with a path
        ' separator. Example: a folder ending in \ and blkName Shelf_Pocket give
        ' <folder>\Blocks\Shelf_Pocket.dwg.
        Dim filePath As String = Settings.AppSettingsFolder & "Blocks\" & blkName & ".dwg"
        If IO.File.Exists(filePath) Then
            Dim insertedPoint As New Point3d
            ' XData may only name a registered application, so ZALRELIO_PREDEF is registered before
            ' the first XData write.
            Dim newRegApp = "ZALRELIO_PREDEF"
            ' The name is registered before the loop below writes XData on the exploded pieces.
            ' The table is upgraded to write only when the name is absent.
            Dim RegTable As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
            If Not RegTable.Has(newRegApp) Then
                RegTable.UpgradeOpen()
                Dim newRegAppTableRecord As New RegAppTableRecord()
                newRegAppTableRecord.Name = newRegApp
                RegTable.Add(newRegAppTableRecord)
                Trans.AddNewlyCreatedDBObject(newRegAppTableRecord, True)
            End If
            Dim Outpoints As New Point3dCollection
            Dim Outbulges As New DoubleCollection
            ' ent is cast to Polyline, so any other entity type throws here. retEnt and ent are
            ' the same object, so ReverseCurve below changes the outline in the working drawing.
            Dim retEnt As Polyline = ent
            For x As Integer = 0 To retEnt.NumberOfVertices - 1
                Outpoints.Add(retEnt.GetPoint3dAt(x))
                Outbulges.Add(retEnt.GetBulgeAt(x))
            Next
            ' Two-point lines keep their drawn direction, which then decides the rotation below.
            ' After a reversal the points are read again so that Outpoints(0) is the new start.
            If PlineDirection(Outpoints, Outbulges) < 0 And Outpoints.Count > 2 Then
                retEnt.ReverseCurve()
                Outpoints = New Point3dCollection
                Outbulges = New DoubleCollection
                retEnt = ent
                For x = 0 To retEnt.NumberOfVertices - 1
                    Outpoints.Add(retEnt.GetPoint3dAt(x))
                    Outbulges.Add(retEnt.GetBulgeAt(x))
                Next
            End If
            ' By default the insertion point is the outline's first vertex after any reversal. For
            ' midpoint blocks it is the centre of the extents, with Z set to 0.
            insertedPoint = Outpoints(0)
            If InsertAtMidPoint Then
                Dim xLength As Double, yLength As Double
                Dim minP As Point3d, maxP As Point3d

                minP = ent.GeometricExtents.MinPoint
                maxP = ent.GeometricExtents.MaxPoint
                xLength = maxP.X - minP.X
                yLength = maxP.Y - minP.Y
                insertedPoint = New Point3d(minP.X + (xLength / 2), minP.Y + (yLength / 2), 0)
            End If
            Dim p1 As New Point2d(Outpoints(0).X, Outpoints(0).Y)
            Dim p2 As New Point2d(Outpoints(Outpoints.Count - 1).X, Outpoints(Outpoints.Count - 1).Y)
            ' The rotation is the angle of the vector from the last vertex to the first, measured
            ' counterclockwise from +X. Example: first vertex (0,0) and last (10,0) give the
            ' vector (-10,0) and a rotation of π; the reversed outline would give 0.
            Dim v As Vector2d = p2.GetVectorTo(p1)
            Dim Angle As Double = v.Angle
            ' Strips any folder or extension from the requested name, so the definition looked up
            ' inside the file is named after the file alone.
            blkName = IO.Path.GetFileNameWithoutExtension(filePath)
            ' An empty database without a document is created for ReadDwgFile to fill from the
            ' block file, which is opened for shared reading.
            Dim blkDWG As Autodesk.AutoCAD.DatabaseServices.Database = New Database(False, True)
            blkDWG.ReadDwgFile(filePath, IO.FileShare.Read, False, "")
            Dim trans2 As Autodesk.AutoCAD.DatabaseServices.Transaction = blkDWG.TransactionManager.StartTransaction()
            Dim BT2 As BlockTable = trans2.GetObject(blkDWG.BlockTableId, OpenMode.ForRead)
            Dim BTR3 As BlockTableRecord = BT2(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForRead)
            Dim idcol1 As New ObjectIdCollection()
            ' A definition named after the file plus the outline's formatted thickness takes
            ' priority. Example: if ConvertToMeasure returns 0.75 and Settings.Decs is 2,
            ' Shelf_Pocket_0.75 is looked for first.
            Dim blkName2 As String = blkName & "_" & FormatNumber(ConvertToMeasure(Abs(retEnt.Thickness)), Settings.Decs)
            ' Lookup order is the thickness-specific record first. For layers containing MIRRORED
            ' it is then the _Mirrored record, then the plain name. For other layers it is then
            ' the plain name, and the whole file is inserted only when that too is absent. The
            ' first two are cloned with Ignore, so a same-named definition already in the drawing
            ' is kept; the plain name is cloned with Replace.
            If BT2.Has(blkName2) Then
                idcol1.Add(BT2(blkName2))
                Dim destDB As Database = DWG.Database
                destDB.WblockCloneObjects(idcol1, destDB.BlockTableId, New IdMapping, DuplicateRecordCloning.Ignore, False)
                ' blkName is switched to the name actually copied, so the reference below uses
                ' that definition.
                blkName = blkName2
            ElseIf ent.Layer.ToUpper.Contains("MIRRORED") Then
                Dim blkName1 As String = blkName & "_Mirrored"
                If BT2.Has(blkName1) Then
                    idcol1.Add(BT2(blkName1))
                    Dim destDB As Database = DWG.Database
                    blkDWG.WblockCloneObjects(idcol1, destDB.BlockTableId, New IdMapping, DuplicateRecordCloning.Ignore, False)
                    blkName = blkName1
                ElseIf BT2.Has(blkName) Then
                    idcol1.Add(BT2(blkName))
                    Dim destDB As Database = DWG.Database
                    blkDWG.WblockCloneObjects(idcol1, destDB.BlockTableId, New IdMapping, DuplicateRecordCloning.Replace, False)
                    blkName = blkName
                End If
            ElseIf BT2.Has(blkName) Then
                idcol1.Add(BT2(blkName))
                Dim destDB As Database = DWG.Database
                blkDWG.WblockCloneObjects(idcol1, destDB.BlockTableId, New IdMapping, DuplicateRecordCloning.Replace, False)
                blkName = blkName
            Else
                ' Copies the file's model space into the active drawing as a new block definition
                ' named blkName. The source database is not preserved, which does not matter
                ' because it is disposed just below.
                DWG.Database.Insert(blkName, blkDWG, False)
            End If
            ' The side transaction and the block database are released before the main transaction
            ' uses the copied definition.
            trans2.Commit()
            trans2.Dispose()
            blkDWG.Dispose()

            ' BT was read at the start of the call in the main transaction and also sees records
            ' added since, so the copied or inserted definition is found by name.
            Dim blkId As ObjectId = BT(blkName)
            Dim blkRecord As BlockTableRecord = blkId.GetObject(OpenMode.ForRead)

            ' Create Block Reference and append it to DB table then assign the block and reference properties
            ' to each other
            Dim bR As BlockReference = New BlockReference(insertedPoint, BT(blkName))
            ' Rotation is applied first. Matrix3d.Scaling about the insertion point leaves that
            ' point in place, so only the size changes.
            bR.Rotation = Angle

            ' AutoCAD uses original units instead of actual units so resize and re-position here
            Dim xform As Matrix3d = Matrix3d.Scaling(Settings.Units, bR.Position)
            bR.TransformBy(xform)

            ' append block into model space
            BTR.AppendEntity(bR)
            Trans.AddNewlyCreatedDBObject(bR, True)
            ' explode the block and copy its parts into the new drawing
            Dim blockObjectsCollection As New DBObjectCollection
            ' Explode returns new, non-resident entities with the reference's position, rotation
            ' and scale applied. The reference itself is untouched until it is erased at the end.
            bR.Explode(blockObjectsCollection)
            ' BTR is reopened from the reference's owner, which is the model space it was just
            ' appended to. The module field keeps this object for later helpers.
            BTR = Trans.GetObject(bR.OwnerId, OpenMode.ForWrite)
            For Each obj As DBObject In blockObjectsCollection
                ' Each piece is appended first because WblockCloneObjects works on ObjectIds of
                ' database-resident objects. The XData tag and the clone into newBTR follow, and
                ' then the working copy is erased so only the newDB copy remains.
                BTR.AppendEntity(obj)
                Trans.AddNewlyCreatedDBObject(obj, True)
                ' The tag is one ZALRELIO_PREDEF entry holding the string PD, the same tag
                ' AddZALVEBEXToolPath writes on path polylines.
                Dim rb As New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, newRegApp),
                                       New TypedValue(DxfCode.ExtendedDataAsciiString, "PD"))
                obj.XData = rb
                rb.Dispose()
                Dim im As New IdMapping()
                Dim ecol As New ObjectIdCollection()
                ecol.Add(obj.ObjectId)
                newDB.WblockCloneObjects(ecol, newBTR.ObjectId, im, DuplicateRecordCloning.Replace, False)
                obj.Erase()
            Next
            ' Only the reference is erased. The block definition copied in above stays in the
            ' active drawing's block table and is committed with the transaction.
            bR.Erase()
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Builds the L-notch paths from an outline. The whole outline goes on
    ''' 503_450_TLTL_7&lt;suffix&gt;, zigzag pocket passes at 0.2 × Units steps go on
    ''' 501_450_TLTL_6&lt;suffix&gt;, and one slot from each end goes on 503_730_TLNL&lt;suffix&gt;
    ''' and 501_730_TLNL&lt;suffix&gt;.
    ''' </summary>
    Private Sub CreateHMILNotchPaths(ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)
        Dim LayerName As String = ""
        Dim Pline1 As New Polyline
        Dim Pline2 As New Polyline
        Dim Pline3 As New Polyline
        Dim retPline As Polyline
        Dim Outpoints As Point3dCollection
        Dim Outbulges As DoubleCollection
        Dim newLayer As LayerTableRecord
        Dim offset As New Double
        ' Rds fixes the layer numbers (7 for the outline layers, 6 for the pocket) and caps the
        ' pocket at Rds - 1 = 6 passes.
        Dim Rds As Integer = 7
        ' dimple is the lead-in length of both slots. The outline must be at least this long,
        ' because GetPointAtDist throws past the end of the curve.
        Dim dimple As Double = 0.3 * Settings.Units


        ' The regapp must exist before ent's XData is set a few lines down, and this handler can
        ' be the first in the drawing to need it.
        Dim newRegApp2 = "ZALRELIO_PREDEF"
        Dim RegTable2 As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If Not RegTable2.Has(newRegApp2) Then
            RegTable2.UpgradeOpen()
            Dim newRegAppTableRecord As New RegAppTableRecord()
            newRegAppTableRecord.Name = newRegApp2
            RegTable2.Add(newRegAppTableRecord)
            Trans.AddNewlyCreatedDBObject(newRegAppTableRecord, True)
        End If

        Outpoints = New Point3dCollection
        Outbulges = New DoubleCollection
        ' retPline is ent cast to Polyline, so reversing it reverses the outline in the working
        ' drawing. All offsets and slot points below depend on this normalised direction.
        retPline = ent
        For x As Integer = 0 To retPline.NumberOfVertices - 1
            Outpoints.Add(retPline.GetPoint3dAt(x))
            Outbulges.Add(retPline.GetBulgeAt(x))
        Next

        If PlineDirection(Outpoints, Outbulges) < 0 Then
            retPline.ReverseCurve()
        End If

        Dim ext As Extents3d = ent.GeometricExtents
        ' The feature depth is the Z span of ent's extents, written as a negative thickness so
        ' every derived path extrudes downward by the same depth. Example: extents from Z = -0.75
        ' to 0 give zT = 0.75 and Thickness = -0.75.
        Dim zT As Double = Abs(ext.MaxPoint.Z - ext.MinPoint.Z)
        retPline.Thickness = -zT

        ' Example: suffix "3" gives 501_450_TLTL_73; right after Reset the name is 501_450_TLTL_7.
        LayerName = "501_450_TLTL_" & Rds & ZALVEBEXFeatureSuffix
        If Not LT.Has(LayerName) Then
            Dim newLayer2 = New LayerTableRecord()
            newLayer2.Name = LayerName
            LT.Add(newLayer2)
            Trans.AddNewlyCreatedDBObject(newLayer2, True)
        End If
        ' ent stays in the working drawing on this numbered layer and is tagged "PD". Only the
        ' derived paths are copied out by AddZALVEBEXToolPath.
        ent.Layer = LayerName

        Dim rb As New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, newRegApp2),
                                           New TypedValue(DxfCode.ExtendedDataAsciiString, "PD"))
        ent.XData = rb
        rb.Dispose()


        ' The clone is not in any database yet. AddZALVEBEXToolPath needs that, because it appends
        ' the object it is given.
        Pline1 = retPline.Clone

        LayerName = "503_450_TLTL_" & Rds & ZALVEBEXFeatureSuffix
        AddZALVEBEXToolPath(Pline1, LayerName, BTR2, newDB, newBTR, newLT)

        Dim pldelta As Double = retPline.StartPoint.DistanceTo(retPline.EndPoint) / 2
        ' Passes are half the start-to-end distance divided by 0.2 × Units, truncated and capped
        ' at 6. Example with Units = 1: ends 1.0 apart give 0.5 / 0.2 = 2.5, so 2 passes. Ends 4.0
        ' apart give 10, capped to 6.
        Dim iteration As Integer = CInt(Fix(pldelta / (0.2 * Settings.Units)))

        If iteration > (Rds - 1) Then
            iteration = Rds - 1
        End If
        Dim lastValue As Boolean = False

        Dim pts As Point2dCollection
        pts = New Point2dCollection
        ' Each pass offsets the outline by -0.2 × Units × f to one fixed side of the normalised
        ' direction, using only the first curve returned. Every second successful pass is
        ' reversed, starting with the second, so the collected points run back and forth. A pass
        ' that yields no curve leaves the alternation where it was.
        For f As Integer = 1 To iteration
            LayerName = "501_450_TLTL_" & (Rds - 1) & ZALVEBEXFeatureSuffix
            offset = (-0.2 * Settings.Units) * f
            Dim objcol As DBObjectCollection

            objcol = retPline.GetOffsetCurves(offset)
            If objcol.Count > 0 Then
                Pline1 = objcol(0)
                If lastValue = True Then
                    Pline1.ReverseCurve()
                    lastValue = False
                Else
                    lastValue = True
                End If
                For n As Integer = 0 To Pline1.NumberOfVertices - 1
                    pts.Add(Pline1.GetPoint2dAt(n))
                Next
            End If
        Next
        ' The points are added last to first with zero bulge, so any arcs in the offsets become
        ' straight chords and the pocket starts where the last pass ended. Nothing is emitted when
        ' no pass produced points.
        If pts.Count > 0 Then
            For n As Integer = (pts.Count - 1) To 0 Step -1
                Pline2.AddVertexAt(Pline2.NumberOfVertices, pts(n), 0, 0, 0)
            Next
            Pline2.Thickness = -zT
            AddZALVEBEXToolPath(Pline2, LayerName, BTR2, newDB, newBTR, newLT)
        End If

        ' Slot at the start: p1 is 0.125 × Units along the outline and p2 is dimple along it.
        ' Traced for a straight first segment from (0,0) along +X, with Units = 1 and ends 2.0
        ' apart (pldelta 1): the vertices are (-0.175,0), (0.125,0), (0.125,1) and (-0.175,1). The
        ' reversal below turns this into a path that starts at (-0.175,1).
        Dim p1 As Point3d = retPline.GetPointAtDist(0.125 * Settings.Units)
        Dim p2 As Point3d = retPline.GetPointAtDist(dimple)
        Dim lp As Point3dCollection

        lp = New Point3dCollection
        lp.Add(p1)
        ' GetSplitCurves at one point returns the piece before p1 first. Only its start point is
        ' used below, as the origin of the direction vectors.
        Pline1 = retPline.GetSplitCurves(lp)(0)

        pldelta = retPline.StartPoint.DistanceTo(retPline.EndPoint) / 2

        Dim v As Vector3d = Pline1.StartPoint.GetVectorTo(p2)
        Dim p As Vector2d = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(-Math.PI)
        p = p.MultiplyBy(dimple)
        Dim newpoint As Point2d = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, New Point2d(p1.X, p1.Y), 0, 0, 0)

        v = Pline1.StartPoint.GetVectorTo(p1)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(Math.PI / 2)
        p = p.MultiplyBy(pldelta)
        newpoint = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)

        v = p1.GetVectorTo(Pline1.StartPoint)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.MultiplyBy(dimple)
        newpoint = New Point2d(newpoint.X + p.X, newpoint.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.ReverseCurve()

        ' The slot layers have no underscore before the suffix, for example 503_730_TLNL0.
        LayerName = "503_730_TLNL" & ZALVEBEXFeatureSuffix
        Pline3.Thickness = -zT
        AddZALVEBEXToolPath(Pline3, LayerName, BTR2, newDB, newBTR, newLT)


        ' Second slot: the same construction from the other end on a reversed clone, turning right
        ' instead of left. This lands on the same side of the outline as the first slot, and the
        ' result goes on 501_730_TLNL<suffix>.
        Pline3 = New Polyline
        Pline2 = retPline.Clone
        Pline2.ReverseCurve()
        p1 = Pline2.GetPointAtDist(0.125 * Settings.Units)
        p2 = Pline2.GetPointAtDist(dimple)
        lp = New Point3dCollection
        lp.Add(p1)
        Pline1 = Pline2.GetSplitCurves(lp)(0)
        v = Pline1.StartPoint.GetVectorTo(p2)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(-Math.PI)
        p = p.MultiplyBy(dimple)
        newpoint = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, New Point2d(p1.X, p1.Y), 0, 0, 0)

        v = Pline1.StartPoint.GetVectorTo(p1)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(-Math.PI / 2)
        p = p.MultiplyBy(pldelta)
        newpoint = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)

        v = p1.GetVectorTo(Pline1.StartPoint)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.MultiplyBy(dimple)
        newpoint = New Point2d(newpoint.X + p.X, newpoint.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.ReverseCurve()
        LayerName = "501_730_TLNL" & ZALVEBEXFeatureSuffix
        Pline3.Thickness = -zT
        AddZALVEBEXToolPath(Pline3, LayerName, BTR2, newDB, newBTR, newLT)
        ' ent ends this handler reversed relative to the normalised direction used for the paths,
        ' and it stays that way in the working drawing when the transaction commits.
        retPline.ReverseCurve()
    End Sub
    ''' <summary>
    ''' Builds Narnia-notch paths shaped like the L notch. The pocket uses 0.25 × Units steps sized
    ''' from the outline's narrower extent and keeps its arcs. The slots use 0.585 × Units lead-ins
    ''' that include the outline's own first stretch.
    ''' </summary>
    Private Sub CreateZALVEBEXNarniaNotchPaths(ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)
        Dim LayerName As String = ""
        Dim Pline1 As New Polyline
        Dim Pline2 As New Polyline
        Dim Pline3 As New Polyline
        Dim retPline As Polyline
        Dim Outpoints As Point3dCollection
        Dim Outbulges As DoubleCollection
        Dim newLayer As LayerTableRecord
        Dim offset As Double
        Dim Rds As Integer = 7
        Dim dimple As Double = 0.585 * Settings.Units


        Dim newRegApp = "ZALRELIO_PREDEF"
        Dim RegTable As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If Not RegTable.Has(newRegApp) Then
            RegTable.UpgradeOpen()
            Dim newRegAppTableRecord As New RegAppTableRecord()
            newRegAppTableRecord.Name = newRegApp
            RegTable.Add(newRegAppTableRecord)
            Trans.AddNewlyCreatedDBObject(newRegAppTableRecord, True)
        End If

        Outpoints = New Point3dCollection
        Outbulges = New DoubleCollection
        retPline = ent
        For x As Integer = 0 To retPline.NumberOfVertices - 1
            Outpoints.Add(retPline.GetPoint3dAt(x))
            Outbulges.Add(retPline.GetBulgeAt(x))
        Next

        If PlineDirection(Outpoints, Outbulges) < 0 Then
            retPline.ReverseCurve()
        End If

        Dim ext As Extents3d = ent.GeometricExtents
        Dim zT As Double = Abs(ext.MaxPoint.Z - ext.MinPoint.Z)
        retPline.Thickness = -zT

        LayerName = "501_450_TLTL_" & Rds & ZALVEBEXFeatureSuffix
        If Not LT.Has(LayerName) Then
            Dim newLayer2 = New LayerTableRecord()
            newLayer2.Name = LayerName
            LT.Add(newLayer2)
            Trans.AddNewlyCreatedDBObject(newLayer2, True)
        End If
        ent.Layer = LayerName

        Dim rb As New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, newRegApp),
                                           New TypedValue(DxfCode.ExtendedDataAsciiString, "PD"))
        ent.XData = rb
        rb.Dispose()


        Pline1 = retPline.Clone

        LayerName = "503_450_TLTL_" & Rds & ZALVEBEXFeatureSuffix
        AddZALVEBEXToolPath(Pline1, LayerName, BTR2, newDB, newBTR, newLT)
        Dim xVal As Double = Abs(ent.GeometricExtents.MinPoint.X - ent.GeometricExtents.MaxPoint.X)
        Dim yVal As Double = Abs(ent.GeometricExtents.MinPoint.Y - ent.GeometricExtents.MaxPoint.Y)
        Dim wVal As Double
        If xVal < yVal Then
            wVal = xVal
        Else
            wVal = yVal
        End If
        wVal = wVal - (0.5 * Settings.Units)
        ' Pass count: the narrower extent minus 0.5 × Units, divided by 0.25 × Units, truncated,
        ' plus one, capped at 6; the loop then runs one time fewer. Example with Units = 1: an
        ' extent of 1.3 gives 0.8 / 0.25 = 3.2 → 3 → 4, so 3 passes at -0.25, -0.5 and -0.75. Any
        ' extent under 0.5 gives no passes.
        Dim iteration As Integer = CInt(Fix(wVal / (0.25 * Settings.Units)))
        iteration = iteration + 1
        If iteration > (Rds - 1) Then
            iteration = Rds - 1
        End If
        Dim lastValue As Boolean = False
        Dim pts As Point2dCollection
        pts = New Point2dCollection
        ' The bulges are rebuilt with a leading 0 so that Outbulges(n) holds the bulge of the
        ' segment ending at pts(n). When pts is walked backward that segment is traversed in
        ' reverse, so applying its negated bulge at pts(n) keeps each arc's shape.
        Outbulges = New DoubleCollection
        Dim outbulge As Double = 0
        Outbulges.Add(outbulge)
        For f As Integer = 1 To iteration - 1
            LayerName = "501_450_TLTL_" & (Rds - 1) & ZALVEBEXFeatureSuffix
            offset = (-0.25 * Settings.Units) * f
            Dim objcol As DBObjectCollection

            objcol = retPline.GetOffsetCurves(offset)
            If objcol.Count > 0 Then
                Pline1 = objcol(0)
                If lastValue = True Then
                    Pline1.ReverseCurve()
                    lastValue = False
                Else
                    lastValue = True
                End If
                For n As Integer = 0 To Pline1.NumberOfVertices - 1
                    pts.Add(Pline1.GetPoint2dAt(n))
                    Outbulges.Add(Pline1.GetBulgeAt(n))
                Next
            End If
        Next
        If pts.Count > 0 Then
            For n As Integer = (pts.Count - 1) To 0 Step -1
                Pline2.AddVertexAt(Pline2.NumberOfVertices, pts(n), -Outbulges(n), 0, 0)
            Next
            Pline2.Thickness = -zT
            AddZALVEBEXToolPath(Pline2, LayerName, BTR2, newDB, newBTR, newLT)
        End If

        ' Unlike the L notch, the kept piece Pline1 is the outline itself from its start to p1,
        ' 0.585 × Units along, and the slot vertices are appended to it. offset is reused here for
        ' half the start-to-end distance.
        Dim p1 As Point3d = retPline.GetPointAtDist(dimple)
        Dim lp As Point3dCollection

        lp = New Point3dCollection
        lp.Add(p1)
        Pline1 = retPline.GetSplitCurves(lp)(0)

        offset = retPline.StartPoint.DistanceTo(retPline.EndPoint) / 2
        Dim v As Vector3d = Pline1.StartPoint.GetVectorTo(p1)
        Dim p As Vector2d = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(Math.PI / 2)
        p = p.MultiplyBy(offset)
        Dim newpoint As Point2d = New Point2d(p1.X + p.X, p1.Y + p.Y)
        ' With a straight start along +X from (0,0), Units = 1 and ends 2.0 apart, the piece
        ' (0,0)→(0.585,0) gains (0.585,1) and then (0,1). After the reversal the path runs (0,1),
        ' (0.585,1), (0.585,0), (0,0).
        Pline1.AddVertexAt(Pline1.NumberOfVertices, newpoint, 0, 0, 0)

        v = p1.GetVectorTo(Pline1.StartPoint)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.MultiplyBy(0.585 * Settings.Units)
        newpoint = New Point2d(newpoint.X + p.X, newpoint.Y + p.Y)
        Pline1.AddVertexAt(Pline1.NumberOfVertices, newpoint, 0, 0, 0)
        Pline1.ReverseCurve()

        LayerName = "503_730_TLNL" & ZALVEBEXFeatureSuffix
        Pline1.Thickness = -zT
        AddZALVEBEXToolPath(Pline1, LayerName, BTR2, newDB, newBTR, newLT)


        ' Second slot from the other end on a reversed clone, turning right, which is the same
        ' side as the first slot; it goes on 501_730_TLNL<suffix>.
        Pline3 = retPline.Clone
        Pline3.ReverseCurve()
        Dim p2 As Point3d = Pline3.GetPointAtDist(dimple)
        lp = New Point3dCollection
        lp.Add(p2)
        Pline2 = Pline3.GetSplitCurves(lp)(0)
        v = Pline2.StartPoint.GetVectorTo(p2)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(-Math.PI / 2)
        p = p.MultiplyBy(offset)
        newpoint = New Point2d(p2.X + p.X, p2.Y + p.Y)
        Pline2.AddVertexAt(Pline2.NumberOfVertices, newpoint, 0, 0, 0)

        v = p2.GetVectorTo(Pline2.StartPoint)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.MultiplyBy(0.585 * Settings.Units)
        newpoint = New Point2d(newpoint.X + p.X, newpoint.Y + p.Y)
        Pline2.AddVertexAt(Pline2.NumberOfVertices, newpoint, 0, 0, 0)
        Pline2.ReverseCurve()
        LayerName = "501_730_TLNL" & ZALVEBEXFeatureSuffix
        Pline2.Thickness = -zT
        AddZALVEBEXToolPath(Pline2, LayerName, BTR2, newDB, newBTR, newLT)
        ' As in the L notch, ent is left reversed relative to the direction the paths were built
        ' from.
        retPline.ReverseCurve()
    End Sub
    ''' <summary>
    ''' Splits a straight cutout line into three pieces: a tab 1.3302 × Units long at each end and
    ''' the stretch between them. Each piece is emitted twice, forward on 501_TAB1A, 501_TAB2A and
    ''' 501_TAB3A and reversed on the 503_TAB*A layers. None of these names carry the suffix, and
    ''' ent's layer and XData are left alone.
    ''' </summary>
    Private Sub CreateZALVEBEXAngledCutoutPaths(ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)
        Dim retPline As Polyline
        Dim LayerName As String = ""
        Dim clockwise As Double
        Dim newRegApp = "ZALRELIO_PREDEF"
        Dim RegTable As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If Not RegTable.Has(newRegApp) Then
            RegTable.UpgradeOpen()
            Dim newRegAppTableRecord As New RegAppTableRecord()
            newRegAppTableRecord.Name = newRegApp
            RegTable.Add(newRegAppTableRecord)
            Trans.AddNewlyCreatedDBObject(newRegAppTableRecord, True)
        End If

        Dim InsPoint1 As Point3d
        Dim InsPoint2 As Point3d
        Dim tabDivoffset As Double
        tabDivoffset = 1.3302 * Settings.Units

        Dim Outpoints As Point3dCollection
        Dim Outbulges As DoubleCollection
        Outpoints = New Point3dCollection
        Outbulges = New DoubleCollection
        retPline = ent
        For i As Integer = 0 To retPline.NumberOfVertices - 1
            Outpoints.Add(retPline.GetPoint3dAt(i))
            Outbulges.Add(retPline.GetBulgeAt(i))
        Next
        Dim vert1 As Boolean = False
        Dim vert2 As Boolean = False

        ' vert1 is True when the first point lies at least 0.001 × Units to the right of the
        ' second. The test is signed, so a line running toward smaller X gives True and one
        ' running toward larger X gives False. vert2 applies the same test to Y.
        If retPline.GetPoint2dAt(0).X - retPline.GetPoint2dAt(1).X < 0.001 * Settings.Units Then
            vert1 = False
        Else
            vert1 = True
        End If
        If retPline.GetPoint2dAt(0).Y - retPline.GetPoint2dAt(1).Y < 0.001 * Settings.Units Then
            vert2 = False
        Else
            vert2 = True
        End If

        ' A two-point line takes its direction from the layer name. Contains is case-sensitive,
        ' and the first of Top, Bottom, Right and Left found wins. Example: on a Top layer a line
        ' from (0,0) to (10,0) gets clockwise -1 and is reversed, while (10,0)→(0,0) keeps its
        ' direction. With none of the four words, clockwise stays 0 and nothing is reversed.
        If Outpoints.Count = 2 Then
            Select Case True
                Case retPline.Layer.Contains("Top")
                    If vert1 Then
                        clockwise = 1
                    Else
                        clockwise = -1
                    End If
                Case retPline.Layer.Contains("Bottom")
                    If vert1 Then
                        clockwise = -1
                    Else
                        clockwise = 1
                    End If
                Case retPline.Layer.Contains("Right")
                    If vert2 Then
                        clockwise = -1
                    Else
                        clockwise = 1
                    End If
                Case retPline.Layer.Contains("Left")
                    If vert2 Then
                        clockwise = 1
                    Else
                        clockwise = -1
                    End If
            End Select
        Else
            clockwise = PlineDirection(Outpoints, Outbulges)
        End If
        If clockwise < 0 Then
            retPline.ReverseCurve()
        End If


        InsPoint1 = retPline.GetPointAtDist(tabDivoffset)

        Dim insPline As Polyline = New Polyline()
        insPline.AddVertexAt(0, New Point2d(retPline.StartPoint.X, retPline.StartPoint.Y), 0, 0, 0)
        insPline.AddVertexAt(1, New Point2d(InsPoint1.X, InsPoint1.Y), 0, 0, 0)
        ' The tabs keep the outline's own thickness rather than the extents-based depth used by
        ' the notch handlers.
        insPline.Thickness = retPline.Thickness
        LayerName = "501_TAB1A"
        AddZALVEBEXToolPath(insPline, LayerName, BTR2, newDB, newBTR, newLT)
        ' ent is reversed here and not restored, so it ends opposite to its normalised direction.
        retPline.ReverseCurve()
        InsPoint2 = retPline.GetPointAtDist(tabDivoffset)
        Dim insPline1 As Polyline = New Polyline()
        insPline1.AddVertexAt(0, New Point2d(retPline.StartPoint.X, retPline.StartPoint.Y), 0, 0, 0)
        insPline1.AddVertexAt(1, New Point2d(InsPoint2.X, InsPoint2.Y), 0, 0, 0)
        insPline1.Thickness = retPline.Thickness
        ' Reversed so that all three 501 pieces run the same way along the line: start→InsPoint1,
        ' InsPoint1→InsPoint2 and InsPoint2→end.
        insPline1.ReverseCurve()
        LayerName = "501_TAB3A"
        AddZALVEBEXToolPath(insPline1, LayerName, BTR2, newDB, newBTR, newLT)

        Dim insPline2 As Polyline = New Polyline()
        insPline2.AddVertexAt(0, New Point2d(InsPoint1.X, InsPoint1.Y), 0, 0, 0)
        insPline2.AddVertexAt(1, New Point2d(InsPoint2.X, InsPoint2.Y), 0, 0, 0)
        insPline2.Thickness = retPline.Thickness
        LayerName = "501_TAB2A"
        AddZALVEBEXToolPath(insPline2, LayerName, BTR2, newDB, newBTR, newLT)

        ' Clone gives a fresh non-resident copy, needed because AddZALVEBEXToolPath appended and
        ' erased the previous object. The 503 set runs the other way and swaps the end-tab labels,
        ' so the start tab is 501_TAB1A forward and 503_TAB3A reversed.
        insPline = insPline.Clone
        insPline.ReverseCurve()
        LayerName = "503_TAB3A"
        AddZALVEBEXToolPath(insPline, LayerName, BTR2, newDB, newBTR, newLT)

        insPline1 = insPline1.Clone
        insPline1.ReverseCurve()
        LayerName = "503_TAB1A"
        AddZALVEBEXToolPath(insPline1, LayerName, BTR2, newDB, newBTR, newLT)

        insPline2 = insPline2.Clone
        insPline2.ReverseCurve()
        LayerName = "503_TAB2A"
        AddZALVEBEXToolPath(insPline2, LayerName, BTR2, newDB, newBTR, newLT)

    End Sub
    ''' <summary>
    ''' Splits an outline at four points on its two longer sides and emits each piece forward on a
    ''' 503_INSIDE_TAB layer and reversed on a 501_INSIDE_TAB layer. The layer names carry no
    ''' suffix, and ent is neither renamed nor tagged here.
    ''' </summary>
    Private Sub CreateZALVEBEXFeatureTabbingPaths(ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)
        Dim InsertedLines As New Polyline
        Dim retLines As New Polyline
        Dim retPline As Polyline
        Dim LayerName As String = ""
        Dim Outpoints As Point3dCollection
        Dim Outbulges As DoubleCollection
        Dim newLayer As LayerTableRecord


        Dim newRegApp = "ZALRELIO_PREDEF"
        Dim RegTable As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If Not RegTable.Has(newRegApp) Then
            RegTable.UpgradeOpen()
            Dim newRegAppTableRecord As New RegAppTableRecord()
            newRegAppTableRecord.Name = newRegApp
            RegTable.Add(newRegAppTableRecord)
            Trans.AddNewlyCreatedDBObject(newRegAppTableRecord, True)
        End If

        Outpoints = New Point3dCollection
        Outbulges = New DoubleCollection
        retPline = ent
        For i = 0 To retPline.NumberOfVertices - 1
            Outpoints.Add(retPline.GetPoint3dAt(i))
            Outbulges.Add(retPline.GetBulgeAt(i))
        Next

        If PlineDirection(Outpoints, Outbulges) < 0 Then
            retPline.ReverseCurve()
        End If
        Dim e As Extents3d = retPline.GeometricExtents
        Dim minp = e.MinPoint
        Dim maxp = e.MaxPoint
        Dim midpoint As New Point3d(minp.X + ((maxp.X - minp.X) / 2), minp.Y + ((maxp.Y - minp.Y) / 2), 0)
        Dim xWidth As Double = Abs(maxp.X - minp.X)
        Dim yWidth As Double = Abs(maxp.Y - minp.Y)
        Dim Opoints As New Point3dCollection
        ' The split points sit on the longer sides, tWidth either side of the midline. tWidth is
        ' one sixth of the longer extent but at least 2 drawing units, a floor that is not scaled
        ' by Settings.Units. Example: a 30 × 10 outline gives tWidth 5, so the points lie near x =
        ' mid ± 5 on the bottom and top edges; a 9 × 4 outline gives 1.5, raised to 2.
        If xWidth > yWidth Then
            NewStartPoint(retPline, New Point3d(midpoint.X, minp.Y, 0))
            Dim tWidth As Double = (xWidth / 3) / 2
            If tWidth < 2 Then
                tWidth = 2
            End If
            ' GetClosestPointTo with extend False keeps each split point on the outline. The
            ' points are gathered in the order bottom-right, top-right, top-left, bottom-left.
            Dim pt As Point3d = retPline.GetClosestPointTo(New Point3d(midpoint.X + tWidth, minp.Y, 0), False)
            Opoints.Add(pt)
            pt = retPline.GetClosestPointTo(New Point3d(midpoint.X + tWidth, maxp.Y, 0), False)
            Opoints.Add(pt)
            pt = retPline.GetClosestPointTo(New Point3d(midpoint.X - tWidth, maxp.Y, 0), False)
            Opoints.Add(pt)
            pt = retPline.GetClosestPointTo(New Point3d(midpoint.X - tWidth, minp.Y, 0), False)
            Opoints.Add(pt)
        Else
            NewStartPoint(retPline, New Point3d(minp.X, midpoint.Y, 0))
            Dim tWidth As Double = (yWidth / 3) / 2
            If tWidth < 2 Then
                tWidth = 2
            End If
            Dim pt As Point3d = retPline.GetClosestPointTo(New Point3d(minp.X, midpoint.Y - tWidth, 0), False)
            Opoints.Add(pt)
            pt = retPline.GetClosestPointTo(New Point3d(maxp.X, midpoint.Y - tWidth, 0), False)
            Opoints.Add(pt)
            pt = retPline.GetClosestPointTo(New Point3d(maxp.X, midpoint.Y + tWidth, 0), False)
            Opoints.Add(pt)
            pt = retPline.GetClosestPointTo(New Point3d(minp.X, midpoint.Y + tWidth, 0), False)
            Opoints.Add(pt)
        End If
        ' The two lists name layers by piece index: piece i goes on lt2(i) forward and lt1(i)
        ' reversed. For example, piece 0 goes on 503_INSIDE_TAB2 and 501_INSIDE_TAB4. Each list
        ' holds four names, so a fifth piece would index past its end.
        Dim retc = retPline.GetSplitCurves(Opoints)
        Dim lt1 As New List(Of String)({"501_INSIDE_TAB4", "501_INSIDE_TAB3", "501_INSIDE_TAB2", "501_INSIDE_TAB1"})
        Dim lt2 As New List(Of String)({"503_INSIDE_TAB2", "503_INSIDE_TAB3", "503_INSIDE_TAB4", "503_INSIDE_TAB1"})
        Dim index As Integer = 0
        For Each r As Curve In retc
            ' Each piece is treated as a Polyline. The pieces are new objects that are not yet in
            ' the drawing, which AddZALVEBEXToolPath requires.
            retLines = r
            Dim rb As New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, newRegApp),
                                      New TypedValue(DxfCode.ExtendedDataAsciiString, "PD"))
            retLines.XData = rb
            rb.Dispose()
            LayerName = lt2(index)
            ' The layer is created here, not only in AddZALVEBEXToolPath, so that the name exists
            ' before retLines.Layer is assigned.
            If Not LT.Has(LayerName) Then
                Dim newLayer2 = New LayerTableRecord()
                newLayer2.Name = LayerName
                LT.Add(newLayer2)
                Trans.AddNewlyCreatedDBObject(newLayer2, True)
            End If
            retLines.Layer = LayerName
            InsertedLines = retLines
            AddZALVEBEXToolPath(InsertedLines, LayerName, BTR2, newDB, newBTR, newLT)
            LayerName = lt1(index)
            If Not LT.Has(LayerName) Then
                Dim newLayer2 = New LayerTableRecord()
                newLayer2.Name = LayerName
                LT.Add(newLayer2)
                Trans.AddNewlyCreatedDBObject(newLayer2, True)
            End If
            ' The clone is taken after the forward piece was appended and erased, giving a fresh
            ' non-resident copy for the reversed path.
            Dim retLines2 As Polyline = retLines.Clone
            retLines2.Layer = LayerName
            retLines2.ReverseCurve()
            AddZALVEBEXToolPath(retLines2, LayerName, BTR2, newDB, newBTR, newLT)
            index = index + 1
        Next

    End Sub
    ''' <summary>
    ''' Builds divider paths in the L-notch shape, with 0.25 × Units pocket steps and one extra
    ''' finishing pass 0.125 × Units beyond the last step.
    ''' </summary>
    Private Sub CreateHMIFF50_15_DividerPaths(ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)
        Dim LayerName As String = ""
        Dim Pline1 As New Polyline
        Dim Pline2 As New Polyline
        Dim Pline3 As New Polyline
        Dim retPline As Polyline
        Dim Outpoints As Point3dCollection
        Dim Outbulges As DoubleCollection
        Dim newLayer As LayerTableRecord
        Dim offset As New Double
        Dim Rds As Integer = 7
        Dim dimple As Double = 0.3 * Settings.Units


        Dim newRegApp = "ZALRELIO_PREDEF"
        Dim RegTable As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If Not RegTable.Has(newRegApp) Then
            RegTable.UpgradeOpen()
            Dim newRegAppTableRecord As New RegAppTableRecord()
            newRegAppTableRecord.Name = newRegApp
            RegTable.Add(newRegAppTableRecord)
            Trans.AddNewlyCreatedDBObject(newRegAppTableRecord, True)
        End If

        Outpoints = New Point3dCollection
        Outbulges = New DoubleCollection
        retPline = ent
        For x As Integer = 0 To retPline.NumberOfVertices - 1
            Outpoints.Add(retPline.GetPoint3dAt(x))
            Outbulges.Add(retPline.GetBulgeAt(x))
        Next

        If PlineDirection(Outpoints, Outbulges) < 0 Then
            retPline.ReverseCurve()
        End If

        Dim ext As Extents3d = ent.GeometricExtents
        Dim zT As Double = Abs(ext.MaxPoint.Z - ext.MinPoint.Z)
        retPline.Thickness = -zT

        LayerName = "501_450_TLTL_" & Rds & ZALVEBEXFeatureSuffix
        If Not LT.Has(LayerName) Then
            Dim newLayer2 = New LayerTableRecord()
            newLayer2.Name = LayerName
            LT.Add(newLayer2)
            Trans.AddNewlyCreatedDBObject(newLayer2, True)
        End If
        ent.Layer = LayerName

        Dim rb As New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, newRegApp),
                                           New TypedValue(DxfCode.ExtendedDataAsciiString, "PD"))
        ent.XData = rb
        rb.Dispose()


        Pline1 = retPline.Clone

        LayerName = "503_450_TLTL_" & Rds & ZALVEBEXFeatureSuffix
        AddZALVEBEXToolPath(Pline1, LayerName, BTR2, newDB, newBTR, newLT)

        Dim pldelta As Double = retPline.StartPoint.DistanceTo(retPline.EndPoint) / 2
        Dim iteration As Integer = CInt(Fix(pldelta / (0.25 * Settings.Units)))
        ' Drops one pass when half the span is an exact multiple of the step, within 0.001 ×
        ' Units. Example with Units = 1: ends 2.0 apart give pldelta 1.0, which is 4 steps with
        ' remainder 0, so 3 passes. Ends 2.2 apart give 4.4 → 4 with remainder 0.1, so 4 passes.
        If pldelta Mod (0.25 * Settings.Units) < 0.001 * Settings.Units Then
            iteration = iteration - 1
        End If
        If iteration > (Rds - 1) Then
            iteration = Rds - 1
        End If
        Dim lastValue As Boolean = False

        Dim pts As Point2dCollection
        pts = New Point2dCollection
        For f As Integer = 1 To iteration
            LayerName = "501_450_TLTL_" & (Rds - 1) & ZALVEBEXFeatureSuffix
            offset = (-0.25 * Settings.Units) * f
            Dim objcol As DBObjectCollection

            objcol = retPline.GetOffsetCurves(offset)
            If objcol.Count > 0 Then
                Pline1 = objcol(0)
                If lastValue = True Then
                    Pline1.ReverseCurve()
                    lastValue = False
                Else
                    lastValue = True
                End If
                For n As Integer = 0 To Pline1.NumberOfVertices - 1
                    pts.Add(Pline1.GetPoint2dAt(n))
                Next
            End If
            ' On the last pass a further -0.125 × Units offset of that pass's curve is added under
            ' the same alternation, so the pocket ends at -(0.25 × iteration + 0.125) × Units.
            ' Example: 3 passes end with a finish at -0.875 × Units.
            If f = iteration Then
                objcol = retPline.GetOffsetCurves(offset)
                If objcol.Count > 0 Then
                    Pline1 = objcol(0)
                    objcol = Pline1.GetOffsetCurves(-0.125 * Settings.Units)
                    If objcol.Count > 0 Then
                        Pline1 = objcol(0)
                        If lastValue = True Then
                            Pline1.ReverseCurve()
                            lastValue = False
                        Else
                            lastValue = True
                        End If
                        For n As Integer = 0 To Pline1.NumberOfVertices - 1
                            pts.Add(Pline1.GetPoint2dAt(n))
                        Next
                    End If
                End If
            End If
        Next
        If pts.Count > 0 Then
            For n As Integer = (pts.Count - 1) To 0 Step -1
                Pline2.AddVertexAt(Pline2.NumberOfVertices, pts(n), 0, 0, 0)
            Next
            Pline2.Thickness = -zT
            AddZALVEBEXToolPath(Pline2, LayerName, BTR2, newDB, newBTR, newLT)
        End If

        Dim p1 As Point3d = retPline.GetPointAtDist(0.125 * Settings.Units)
        Dim p2 As Point3d = retPline.GetPointAtDist(dimple)
        Dim lp As Point3dCollection

        lp = New Point3dCollection
        lp.Add(p1)
        Pline1 = retPline.GetSplitCurves(lp)(0)

        pldelta = retPline.StartPoint.DistanceTo(retPline.EndPoint) / 2

        Dim v As Vector3d = Pline1.StartPoint.GetVectorTo(p2)
        Dim p As Vector2d = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(-Math.PI)
        p = p.MultiplyBy(dimple)
        Dim newpoint As Point2d = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, New Point2d(p1.X, p1.Y), 0, 0, 0)

        v = Pline1.StartPoint.GetVectorTo(p1)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(Math.PI / 2)
        p = p.MultiplyBy(pldelta)
        newpoint = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)

        v = p1.GetVectorTo(Pline1.StartPoint)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.MultiplyBy(dimple)
        newpoint = New Point2d(newpoint.X + p.X, newpoint.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.ReverseCurve()

        LayerName = "503_730_TLNL" & ZALVEBEXFeatureSuffix
        Pline3.Thickness = -zT
        AddZALVEBEXToolPath(Pline3, LayerName, BTR2, newDB, newBTR, newLT)


        Pline3 = New Polyline
        Pline2 = retPline.Clone
        Pline2.ReverseCurve()
        p1 = Pline2.GetPointAtDist(0.125 * Settings.Units)
        p2 = Pline2.GetPointAtDist(dimple)
        lp = New Point3dCollection
        lp.Add(p1)
        Pline1 = Pline2.GetSplitCurves(lp)(0)
        v = Pline1.StartPoint.GetVectorTo(p2)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(-Math.PI)
        p = p.MultiplyBy(dimple)
        newpoint = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, New Point2d(p1.X, p1.Y), 0, 0, 0)

        v = Pline1.StartPoint.GetVectorTo(p1)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(-Math.PI / 2)
        p = p.MultiplyBy(pldelta)
        newpoint = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)

        v = p1.GetVectorTo(Pline1.StartPoint)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.MultiplyBy(dimple)
        newpoint = New Point2d(newpoint.X + p.X, newpoint.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.ReverseCurve()
        LayerName = "501_730_TLNL" & ZALVEBEXFeatureSuffix
        Pline3.Thickness = -zT
        AddZALVEBEXToolPath(Pline3, LayerName, BTR2, newDB, newBTR, newLT)
        retPline.ReverseCurve()
    End Sub
    ''' <summary>
    ''' Builds end-panel paths: the outline copy, pocket passes at 0.25 × Units steps sized by the
    ''' narrower extent with a 0.3 × Units lead-in, and two slots with 0.45 × Units dimples measured
    ''' from points 0.15 × Units in from each end.
    ''' </summary>
    Private Sub CreateHMICH200_End_PanelPaths(ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)
        Dim LayerName As String = ""
        Dim Pline1 As New Polyline
        Dim Pline2 As New Polyline
        Dim Pline3 As New Polyline
        Dim retPline As Polyline
        Dim Outpoints As Point3dCollection
        Dim Outbulges As DoubleCollection
        Dim newLayer As LayerTableRecord
        Dim offset As New Double
        Dim Rds As Integer = 7
        Dim dimple As Double = 0.45 * Settings.Units


        Dim newRegApp = "ZALRELIO_PREDEF"
        Dim RegTable As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If Not RegTable.Has(newRegApp) Then
            RegTable.UpgradeOpen()
            Dim newRegAppTableRecord As New RegAppTableRecord()
            newRegAppTableRecord.Name = newRegApp
            RegTable.Add(newRegAppTableRecord)
            Trans.AddNewlyCreatedDBObject(newRegAppTableRecord, True)
        End If


        Outpoints = New Point3dCollection
        Outbulges = New DoubleCollection
        retPline = ent
        For x As Integer = 0 To retPline.NumberOfVertices - 1
            Outpoints.Add(retPline.GetPoint3dAt(x))
            Outbulges.Add(retPline.GetBulgeAt(x))
        Next

        If PlineDirection(Outpoints, Outbulges) < 0 Then
            retPline.ReverseCurve()
        End If

        Dim ext As Extents3d = ent.GeometricExtents
        Dim zT As Double = Abs(ext.MaxPoint.Z - ext.MinPoint.Z)
        retPline.Thickness = -zT

        LayerName = "501_450_TLTL_" & Rds & ZALVEBEXFeatureSuffix
        If Not LT.Has(LayerName) Then
            Dim newLayer2 = New LayerTableRecord()
            newLayer2.Name = LayerName
            LT.Add(newLayer2)
            Trans.AddNewlyCreatedDBObject(newLayer2, True)
        End If
        ent.Layer = LayerName

        Dim rb As New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, newRegApp),
                                           New TypedValue(DxfCode.ExtendedDataAsciiString, "PD"))
        ent.XData = rb
        rb.Dispose()

        Pline1 = retPline.Clone
        LayerName = "503_450_TLTL_" & Rds & ZALVEBEXFeatureSuffix
        AddZALVEBEXToolPath(Pline1, LayerName, BTR2, newDB, newBTR, newLT)

        Dim width As Double = ext.MaxPoint.X - ext.MinPoint.X
        Dim height As Double = ext.MaxPoint.Y - ext.MinPoint.Y
        Dim wVal As Double
        If width < height Then
            wVal = width
        Else
            wVal = height
        End If

        ' Example with Units = 1: a narrower extent of 1.2 gives 4.8 → 4 passes, at -0.25 down to
        ' -1.0, and 2.0 gives 8, capped to 6. Unlike the Narnia notch, no 0.5 allowance is
        ' subtracted here.
        Dim iteration As Integer = CInt(Fix(wVal / (0.25 * Settings.Units)))
        If iteration > (Rds - 1) Then
            iteration = Rds - 1
        End If

        ' lastValue starts True, so the first pass is reversed, and the points are then added in
        ' collected order. The pocket therefore runs from the first pass to the pass with the
        ' largest offset, which is the opposite order to the L notch.
        Dim lastValue As Boolean = True

        Dim pts As Point2dCollection
        pts = New Point2dCollection
        For f As Integer = 1 To iteration
            LayerName = "501_450_TLTL_6" & ZALVEBEXFeatureSuffix
            offset = (-0.25 * Settings.Units) * f
            Dim objcol As DBObjectCollection

            objcol = retPline.GetOffsetCurves(offset)
            If objcol.Count > 0 Then
                Pline1 = objcol(0)
                If lastValue = True Then
                    Pline1.ReverseCurve()
                    lastValue = False
                Else
                    lastValue = True
                End If
                For n As Integer = 0 To Pline1.NumberOfVertices - 1
                    pts.Add(Pline1.GetPoint2dAt(n))
                Next
            End If
        Next
        If pts.Count > 0 Then
            For n As Integer = 0 To (pts.Count - 1)
                Pline2.AddVertexAt(Pline2.NumberOfVertices, pts(n), 0, 0, 0)
            Next
        End If

        ' The split piece before p1 only supplies the start point for the direction vectors below.
        Dim p1 As Point3d = retPline.GetPointAtDist(0.15 * Settings.Units)
        Dim lp As Point3dCollection
        lp = New Point3dCollection
        lp.Add(p1)
        Pline1 = retPline.GetSplitCurves(lp)(0)
        Dim pldelta As Double = retPline.StartPoint.DistanceTo(retPline.EndPoint) / 2

        Dim v As Vector3d = Pline1.StartPoint.GetVectorTo(p1)
        Dim p As Vector2d = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(-Math.PI)
        p = p.MultiplyBy(0.3 * Settings.Units)
        ' When at least one pass was collected, this adds a lead-in vertex 0.3 × Units beyond the
        ' pocket's last point, pointing against the outline's start-to-p1 direction. The reversal
        ' then makes it the first point of the path.
        Dim newpoint As Point2d
        If pts.Count > 0 Then
            newpoint = New Point2d(Pline2.EndPoint.X + p.X, Pline2.EndPoint.Y + p.Y)
            Pline2.AddVertexAt(Pline2.NumberOfVertices, newpoint, 0, 0, 0)
            Pline2.ReverseCurve()
            Pline2.Thickness = -zT
            AddZALVEBEXToolPath(Pline2, LayerName, BTR2, newDB, newBTR, newLT)
        End If


        ' First slot: traced with Units = 1, a straight start along +X from (0,0) and ends 2.0
        ' apart, the vertices are (-0.3,0), (0.15,0), (0.15,1) and (-0.3,1) before the reversal.
        v = Pline1.StartPoint.GetVectorTo(p1)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(-Math.PI)
        p = p.MultiplyBy(dimple)
        newpoint = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, New Point2d(p1.X, p1.Y), 0, 0, 0)

        v = Pline1.StartPoint.GetVectorTo(p1)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(Math.PI / 2)
        p = p.MultiplyBy(pldelta)
        newpoint = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)

        v = p1.GetVectorTo(Pline1.StartPoint)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.MultiplyBy(dimple)
        newpoint = New Point2d(newpoint.X + p.X, newpoint.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.ReverseCurve()

        LayerName = "503_730_TLNL" & ZALVEBEXFeatureSuffix
        Pline3.Thickness = -zT
        AddZALVEBEXToolPath(Pline3, LayerName, BTR2, newDB, newBTR, newLT)


        Pline3 = New Polyline
        Pline2 = retPline.Clone
        Pline2.ReverseCurve()
        p1 = Pline2.GetPointAtDist(0.15 * Settings.Units)
        lp = New Point3dCollection
        lp.Add(p1)

        Pline1 = Pline2.GetSplitCurves(lp)(0)
        v = Pline1.StartPoint.GetVectorTo(p1)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(-Math.PI)
        p = p.MultiplyBy(dimple)
        newpoint = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, New Point2d(p1.X, p1.Y), 0, 0, 0)

        v = Pline1.StartPoint.GetVectorTo(p1)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(-Math.PI / 2)
        p = p.MultiplyBy(pldelta)
        newpoint = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)

        v = p1.GetVectorTo(Pline1.StartPoint)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.MultiplyBy(dimple)
        newpoint = New Point2d(newpoint.X + p.X, newpoint.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.ReverseCurve()

        LayerName = "501_730_TLNL" & ZALVEBEXFeatureSuffix
        Pline3.Thickness = -zT
        AddZALVEBEXToolPath(Pline3, LayerName, BTR2, newDB, newBTR, newLT)
        ' ent is left reversed relative to the direction used for the paths, as in the other notch
        ' handlers.
        retPline.ReverseCurve()
    End Sub
    ''' <summary>
    ''' Publishes one path. It tags the path PD, puts it on layername and appends it to model space
    ''' so that it gets an ObjectId. It then clones the path into newBTR, cloning its layer into
    ''' newLT first if newLT lacks it, and erases the working copy. retPline must not already belong
    ''' to a database, because it is appended here; the callers pass clones, split pieces or new
    ''' polylines.
    ''' </summary>
    Private Sub AddZALVEBEXToolPath(ByRef retPline As Polyline, ByVal layername As String, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)
        Dim newRegApp = "ZALRELIO_PREDEF"
        Dim RegTable As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If Not RegTable.Has(newRegApp) Then
            RegTable.UpgradeOpen()
            Dim newRegAppTableRecord As New RegAppTableRecord()
            newRegAppTableRecord.Name = newRegApp
            RegTable.Add(newRegAppTableRecord)
            Trans.AddNewlyCreatedDBObject(newRegAppTableRecord, True)
        End If
        ' The layer must exist in the working drawing before the Layer property is set below and
        ' before it can be cloned to newDB.
        If Not LT.Has(layername) Then
            Dim newLayer = New LayerTableRecord()
            newLayer.Name = layername
            LT.Add(newLayer)
            Trans.AddNewlyCreatedDBObject(newLayer, True)
        End If
        Dim rb As New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, newRegApp),
                                  New TypedValue(DxfCode.ExtendedDataAsciiString, "PD"))
        ' XData is written before the append, and the regapp registered above makes its
        ' application name valid.
        retPline.XData = rb
        rb.Dispose()
        retPline.Layer = layername
        ' Appending uses the module's BTR, which is model space of the active drawing, inside the
        ' shared transaction.
        BTR.AppendEntity(retPline)
        Trans.AddNewlyCreatedDBObject(retPline, True)
        Dim myEnt As Polyline = retPline


        'copy new layer into the new layer table
        If Not newLT.Has(layername) Then
            Dim im2 As New IdMapping()
            Dim ecol2 As New ObjectIdCollection()
            Dim newLayer As LayerTableRecord = LT(layername).GetObject(OpenMode.ForRead)
            ecol2.Add(newLayer.ObjectId)
            newDB.WblockCloneObjects(ecol2, newLT.ObjectId, im2, DuplicateRecordCloning.Replace, False)
        End If
        'copy entity into the newbtr
        Dim im As New IdMapping()
        Dim ecol As New ObjectIdCollection()
        ecol.Add(retPline.ObjectId)
        ' Cloning needs the ObjectId obtained by the append above. Only the newDB copy survives,
        ' because the working copy is erased next.
        newDB.WblockCloneObjects(ecol, newBTR.ObjectId, im, DuplicateRecordCloning.Replace, False)
        ' myEnt is the same object as retPline. Erasing it inside the transaction removes the
        ' temporary path from the working drawing when the transaction commits.
        myEnt.Erase()


    End Sub
    ''' <summary>
    ''' Builds shelf paths. ent itself, lengthened by 0.02 × Units at one end and reversed, stays in
    ''' the working drawing on BLIND_CUT7&lt;suffix&gt;. A zigzag of up to 9 passes at 0.15 × Units
    ''' steps goes to BLIND_CUT6, and a single slot goes to BLIND_CUT1. Only the last two are copied
    ''' to newDB.
    ''' </summary>
    Private Sub CreateHMIL2EW_ShelfPaths(ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)
        Dim Inspline As New Polyline
        Dim LayerName As String = ""
        Dim Pline1 As Polyline
        Dim Pline2 As New Polyline
        Dim Pline3 As New Polyline
        Dim Pline4 As New Polyline
        Dim Pline5 As New Polyline
        Dim Outpoints As Point3dCollection
        Dim Outbulges As DoubleCollection
        Dim newLayer As LayerTableRecord
        Dim clockwise As Double
        Dim offset As Double
        Dim Rds As Integer = 10
        ' m1 is the slot lead length, m2 the start extension, m4 the amount added to the narrower
        ' extent for the slot's depth, and m5 the pass step; m3 is zero.
        Dim m1 As Double = 0.5 * Settings.Units
        Dim m2 As Double = 0.02 * Settings.Units
        Dim m3 As Double = 0 * Settings.Units
        Dim m4 As Double = 0.05 * Settings.Units
        Dim m5 As Double = 0.15 * Settings.Units

        Dim newRegApp = "ZALRELIO_PREDEF"
        Dim RegTable As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If Not RegTable.Has(newRegApp) Then
            RegTable.UpgradeOpen()
            Dim newRegAppTableRecord As New RegAppTableRecord()
            newRegAppTableRecord.Name = newRegApp
            RegTable.Add(newRegAppTableRecord)
            Trans.AddNewlyCreatedDBObject(newRegAppTableRecord, True)
        End If

        Outpoints = New Point3dCollection
        Outbulges = New DoubleCollection
        Pline1 = ent
        For x As Integer = 0 To Pline1.NumberOfVertices - 1
            Outpoints.Add(Pline1.GetPoint3dAt(x))
            Outbulges.Add(Pline1.GetBulgeAt(x))
        Next

        clockwise = PlineDirection(Outpoints, Outbulges)
        If clockwise < 0 Then
            Pline1.ReverseCurve()
            clockwise = clockwise * -1
        End If
        ' Net effect of these steps: when PlineDirection is nonzero the outline always ends in its
        ' positive direction. clockwise is negative, and flip is -1, only when the last segment
        ' was shorter than the first, so both loop branches offset by -m5 × f. When PlineDirection
        ' is 0, clockwise stays 0, the else branch runs and the offset is +m5 × f.
        Dim flip As Double = 1
        ' GetLineSegment2dAt needs the first and last segments to be straight.
        Dim lseg1 As LineSegment2d = Pline1.GetLineSegment2dAt(0)
        Dim lseg2 As LineSegment2d = Pline1.GetLineSegment2dAt(Pline1.NumberOfVertices - 2)
        If lseg2.Length < lseg1.Length Then
            Pline1.ReverseCurve()
            lseg1 = Pline1.GetLineSegment2dAt(0)
            lseg2 = Pline1.GetLineSegment2dAt(Pline1.NumberOfVertices - 2)
            clockwise = -clockwise
        End If
        If clockwise < 0 Then
            Pline1.ReverseCurve()
            flip = -1
        End If

        Dim ext As Extents3d = ent.GeometricExtents
        Dim zT As Double = Abs(ext.MaxPoint.Z - ext.MinPoint.Z)
        Pline1.Thickness = -zT
        ' Pline3 keeps the normalised outline before the extension below. The pocket passes and
        ' the slot are measured from it, not from the lengthened ent.
        Pline3 = Pline1.Clone

        ' Pline1 is ent, so the lines below add a vertex m2 before its start, against its start
        ' direction, and then reverse it, changing the entity in the working drawing. Example with
        ' Units = 1: a start at (0,0) heading +X gains a new first vertex at (-0.02,0).
        Dim ptstartpos As Point3d = Pline1.GetPointAtDist(m2)
        Dim pts As Point3dCollection = New Point3dCollection()
        pts.Add(ptstartpos)
        Pline2 = Pline1.GetSplitCurves(pts)(0)
        Dim pldelta As Double = Pline1.StartPoint.DistanceTo(Pline1.EndPoint) / 2
        Dim v As Vector3d = Pline2.StartPoint.GetVectorTo(ptstartpos)
        Dim P As Vector2d = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        P = P.MultiplyBy(1 / P.Length)
        P = P.RotateBy(-Math.PI)
        P = P.MultiplyBy(m2)
        Dim newpoint As Point2d = New Point2d(Pline1.StartPoint.X + P.X, Pline1.StartPoint.Y + P.Y)
        Pline1.AddVertexAt(0, newpoint, 0, 0, 0)
        Pline1.ReverseCurve()

        LayerName = "BLIND_CUT7" & ZALVEBEXFeatureSuffix
        If Not LT.Has(LayerName) Then
            newLayer = New LayerTableRecord()
            newLayer.Name = LayerName
            LT.Add(newLayer)
            Trans.AddNewlyCreatedDBObject(newLayer, True)
        End If
        ent.Layer = LayerName

        Dim rb As New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, newRegApp),
                                           New TypedValue(DxfCode.ExtendedDataAsciiString, "PD"))
        ent.XData = rb
        rb.Dispose()

        Dim xVal As Double = ext.MaxPoint.X - ext.MinPoint.X
        Dim yVal As Double = ext.MaxPoint.Y - ext.MinPoint.Y
        Dim wVal As Double
        If xVal < yVal Then
            wVal = xVal
        Else
            wVal = yVal
        End If

        Dim minw = wVal
        ' Example with Units = 1: a narrower extent of 0.5 gives 0.5 / 0.15 = 3.33, so 3 passes.
        ' The cap is Rds - 1 = 9.
        Dim iteration As Integer = CInt(Fix(wVal / (m5)))
        If iteration > (Rds - 1) Then
            iteration = Rds - 1
        End If
        Dim lastvValue As Boolean = False
        Dim Ppts As Point2dCollection
        Ppts = New Point2dCollection
        For f As Integer = 1 To iteration
            If clockwise > 0 Then
                ' The pocket layer carries no suffix, so every shelf feature shares BLIND_CUT6.
                LayerName = "BLIND_CUT6"
                offset = -m5 * f * flip
                Dim objcol As DBObjectCollection
                objcol = Pline3.GetOffsetCurves(offset)
                If objcol.Count > 0 Then
                    Pline1 = objcol(0)
                    If lastvValue = True Then
                        Pline1.ReverseCurve()
                        lastvValue = False
                    Else
                        lastvValue = True
                    End If
                    For n As Integer = 0 To Pline1.NumberOfVertices - 1
                        Ppts.Add(Pline1.GetPoint2dAt(n))
                    Next
                End If
            Else
                LayerName = "BLIND_CUT6"
                offset = m5 * f * flip
                Dim objcol As DBObjectCollection
                objcol = Pline3.GetOffsetCurves(offset)
                If objcol.Count > 0 Then
                    Pline1 = objcol(0)
                    If lastvValue = True Then
                        Pline1.ReverseCurve()
                        lastvValue = False
                    Else
                        lastvValue = True
                    End If
                    For n As Integer = 0 To Pline1.NumberOfVertices - 1
                        Ppts.Add(Pline1.GetPoint2dAt(n))
                    Next
                End If

            End If
        Next
        ' offset now holds the narrower extent and sets the slot's depth below.
        offset = Abs(minw)

        If Ppts.Count > 0 Then
            For n As Integer = (Ppts.Count - 1) To 0 Step -1
                Pline4.AddVertexAt(Pline4.NumberOfVertices, Ppts(n), 0, 0, 0)
            Next
            Pline4.Thickness = -zT
            AddZALVEBEXToolPath(Pline4, LayerName, BTR2, newDB, newBTR, newLT)
        End If


        Dim p1 As New Point3d
        Dim objcol2 As New DBObjectCollection
        Dim LayerString2 As String


        Dim xDelta As Double = Abs(Pline3.StartPoint.X - Pline3.EndPoint.X)
        Dim yDelta As Double = Abs(Pline3.StartPoint.Y - Pline3.EndPoint.Y)

        ' The slot point is 0.205 along Pline3 in drawing units, not scaled by Settings.Units,
        ' unlike m1, m4 and m5.
        p1 = Pline3.GetPointAtDist(0.205)

        Dim lp As Point3dCollection
        lp = New Point3dCollection
        lp.Add(p1)
        Pline1 = Pline3.GetSplitCurves(lp)(0)

        Dim v1 As Vector3d = Pline1.StartPoint.GetVectorTo(p1)
        Dim pSlot As Vector2d = v1.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        pSlot = pSlot.MultiplyBy(1 / pSlot.Length)
        pSlot = pSlot.RotateBy(-Math.PI)
        pSlot = pSlot.MultiplyBy(m1)
        ' Traced with Units = 1, a straight start from (0,0) along +X and a narrower extent of
        ' 0.5, the vertices are (-0.295,0), (0.205,0), (0.205,0.55) and (-0.295,0.55). Pline5 is
        ' not reversed, so the path starts at the outer lead point.
        Dim newpoint2 As Point2d = New Point2d(p1.X + pSlot.X, p1.Y + pSlot.Y)
        Pline5.AddVertexAt(Pline5.NumberOfVertices, newpoint2, 0, 0, 0)
        Pline5.AddVertexAt(Pline5.NumberOfVertices, New Point2d(p1.X, p1.Y), 0, 0, 0)

        v1 = Pline1.StartPoint.GetVectorTo(p1)
        pSlot = v1.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        pSlot = pSlot.MultiplyBy(1 / pSlot.Length)
        pSlot = pSlot.MultiplyBy(offset + m4)
        pSlot = pSlot.RotateBy(Math.PI / 2)
        newpoint2 = New Point2d(p1.X + pSlot.X, p1.Y + pSlot.Y)
        Pline5.AddVertexAt(Pline5.NumberOfVertices, newpoint2, 0, 0, 0)

        v1 = p1.GetVectorTo(Pline1.StartPoint)
        pSlot = v1.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        pSlot = pSlot.MultiplyBy(1 / pSlot.Length)
        pSlot = pSlot.MultiplyBy(m1)
        newpoint2 = New Point2d(newpoint2.X + pSlot.X, newpoint2.Y + pSlot.Y)
        Pline5.AddVertexAt(Pline5.NumberOfVertices, newpoint2, 0, 0, 0)

        ' The slot is 0.005 deeper than the pocket, an amount that is also in unscaled drawing
        ' units.
        Pline5.Thickness = -zT - 0.005
        LayerString2 = "BLIND_CUT1"

        AddZALVEBEXToolPath(Pline5, LayerString2, BTR2, newDB, newBTR, newLT)

    End Sub
    ''' <summary>
    ''' Builds L2CP toe-kick paths: a reversed copy of the outline on 503_450_TLTL_7&lt;suffix&gt;,
    ''' pocket passes at 0.2 × Units steps on 501_450_TLTL_6&lt;suffix&gt;, and one slot from each
    ''' end whose depth comes from the outline's start-to-end span. ent stays in the working drawing
    ''' on 501_450_TLTL_7&lt;suffix&gt; with a PD tag.
    ''' </summary>
    Private Sub CreateHMIL2CP_ToeKickPaths(ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)
        Dim LayerName As String = ""
        Dim Pline1 As Polyline
        Dim Pline2 As New Polyline
        Dim Pline3 As New Polyline
        Dim retPline As Polyline
        Dim Outpoints As Point3dCollection
        Dim Outbulges As DoubleCollection
        Dim newLayer As LayerTableRecord
        Dim clockwise As Double
        Dim offset As New Double
        ' Rds only caps the passes here, at Rds - 1 = 7. The layer numbers 7 and 6 are written out
        ' literally.
        Dim Rds As Integer = 8
        Dim dimple As Double = 0.25 * Settings.Units
        Dim slotoffset As Double = 0.125 * Settings.Units
        Dim radius As Double = 0.2 * Settings.Units

        Dim newRegApp = "ZALRELIO_PREDEF"
        Dim RegTable As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If Not RegTable.Has(newRegApp) Then
            RegTable.UpgradeOpen()
            Dim newRegAppTableRecord As New RegAppTableRecord()
            newRegAppTableRecord.Name = newRegApp
            RegTable.Add(newRegAppTableRecord)
            Trans.AddNewlyCreatedDBObject(newRegAppTableRecord, True)
        End If

        Outpoints = New Point3dCollection
        Outbulges = New DoubleCollection
        retPline = ent
        For x As Integer = 0 To retPline.NumberOfVertices - 1
            Outpoints.Add(retPline.GetPoint3dAt(x))
            Outbulges.Add(retPline.GetBulgeAt(x))
        Next

        clockwise = PlineDirection(Outpoints, Outbulges)

        If clockwise < 0 Then
            retPline.ReverseCurve()
            clockwise = clockwise * -1
        End If
        ' Here the third step reverses when clockwise is positive, which is the opposite of the
        ' shelf routine. So when PlineDirection is nonzero, the outline ends up running against
        ' its positive direction, and both loop branches below give an offset of +radius × f.
        ' flip is -1 only when the first segment was the shorter one.
        Dim flip As Double = 1
        Dim lseg1 As LineSegment2d = retPline.GetLineSegment2dAt(0)
        Dim lseg2 As LineSegment2d = retPline.GetLineSegment2dAt(retPline.NumberOfVertices - 2)
        If lseg2.Length < lseg1.Length Then
            retPline.ReverseCurve()
            lseg1 = retPline.GetLineSegment2dAt(0)
            lseg2 = retPline.GetLineSegment2dAt(retPline.NumberOfVertices - 2)
            clockwise = -clockwise
        End If

        If clockwise > 0 Then
            retPline.ReverseCurve()
            flip = -1
        End If


        Dim ext As Extents3d = ent.GeometricExtents
        Dim zT As Double = Abs(ext.MaxPoint.Z - ext.MinPoint.Z)
        retPline.Thickness = -zT

        LayerName = "501_450_TLTL_7" & ZALVEBEXFeatureSuffix
        If Not LT.Has(LayerName) Then
            Dim newLayer2 = New LayerTableRecord()
            newLayer2.Name = LayerName
            LT.Add(newLayer2)
            Trans.AddNewlyCreatedDBObject(newLayer2, True)
        End If
        ent.Layer = LayerName

        Dim rb As New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, newRegApp),
                                           New TypedValue(DxfCode.ExtendedDataAsciiString, "PD"))
        ent.XData = rb
        rb.Dispose()


        ' The outline copy is reversed again, so when PlineDirection is nonzero the exported path
        ' runs in its positive direction while ent keeps the opposite one.
        Pline1 = retPline.Clone
        Pline1.ReverseCurve()
        LayerName = "503_450_TLTL_7" & ZALVEBEXFeatureSuffix
        AddZALVEBEXToolPath(Pline1, LayerName, BTR2, newDB, newBTR, newLT)
        Dim xVal As Double = ext.MaxPoint.X - ext.MinPoint.X
        Dim yVal As Double = ext.MaxPoint.Y - ext.MinPoint.Y
        Dim wVal As Double
        If xVal < yVal Then
            wVal = xVal
        Else
            wVal = yVal
        End If
        Dim minw = wVal
        Dim iteration As Integer
        ' Narrow outlines get no pocket: this happens when the narrower extent is within 0.001 ×
        ' Units of 0.25 or below 0.25, both in unscaled drawing units. Otherwise, with Units = 1,
        ' an extent of 1.0 gives 1.0 / 0.2 = 5 passes and 2.0 gives 10, capped to 7.
        If Abs(Abs(minw) - 0.25) < 0.001 * Settings.Units Or Abs(minw) < 0.25 Then
            iteration = 0
        Else
            iteration = CInt(Fix(wVal / radius))
            If iteration > (Rds - 1) Then
                iteration = Rds - 1
            End If
        End If
        ' lastValue starts True, so the first pass is reversed, and the points are then walked
        ' backward. The pocket therefore starts on the last pass in its forward direction when the
        ' pass count is odd.
        Dim lastValue As Boolean = True

        Dim pts As Point2dCollection
        pts = New Point2dCollection
        For f As Integer = 1 To iteration
            If clockwise > 0 Then
                LayerName = "501_450_TLTL_6" & ZALVEBEXFeatureSuffix
                offset = -radius * f * flip
                Dim objcol As DBObjectCollection

                objcol = retPline.GetOffsetCurves(offset)
                If objcol.Count > 0 Then
                    Pline1 = objcol(0)
                    If lastValue = True Then
                        Pline1.ReverseCurve()
                        lastValue = False
                    Else
                        lastValue = True
                    End If
                    For n As Integer = 0 To Pline1.NumberOfVertices - 1
                        pts.Add(Pline1.GetPoint2dAt(n))
                    Next
                End If
            Else
                LayerName = "501_450_TLTL_6" & ZALVEBEXFeatureSuffix
                offset = radius * f * flip
                Dim objcol As DBObjectCollection

                objcol = retPline.GetOffsetCurves(offset)
                If objcol.Count > 0 Then
                    Pline1 = objcol(0)
                    If lastValue = True Then
                        Pline1.ReverseCurve()
                        lastValue = False
                    Else
                        lastValue = True
                    End If
                    For n As Integer = 0 To Pline1.NumberOfVertices - 1
                        pts.Add(Pline1.GetPoint2dAt(n))
                    Next
                End If

            End If
        Next
        If pts.Count > 0 Then
            For n As Integer = (pts.Count - 1) To 0 Step -1
                Pline2.AddVertexAt(Pline2.NumberOfVertices, pts(n), 0, 0, 0)
            Next
            Pline2.Thickness = -zT
            AddZALVEBEXToolPath(Pline2, LayerName, BTR2, newDB, newBTR, newLT)
        End If
        ' xdelta and ydelta are the X and Y spans between the outline's ends. In every case below
        ' the two slots take opposite layers and opposite spans: one slot uses the larger span and
        ' the other the smaller, each plus slotoffset, as its depth.
        Dim xdelta As Double = Abs(retPline.StartPoint.X - retPline.EndPoint.X)
        Dim ydelta As Double = Abs(retPline.StartPoint.Y - retPline.EndPoint.Y)
        Dim lsegStart = retPline.GetLineSegment2dAt(0)
        Dim lsegEnd = retPline.GetLineSegment2dAt(retPline.NumberOfVertices - 2)
        ' p1 is 0.125 in unscaled drawing units while p2 = dimple is scaled, so with Units = 1
        ' they lie 0.125 and 0.25 along the outline.
        Dim p1 As Point3d = retPline.GetPointAtDist(0.125)
        Dim p2 As Point3d = retPline.GetPointAtDist(dimple)
        Dim lp As Point3dCollection
        lp = New Point3dCollection
        lp.Add(p1)
        Pline1 = retPline.GetSplitCurves(lp)(0)
        ' Example: with xdelta 3, ydelta 1, clockwise ≤ 0 and a shorter start segment, this slot
        ' goes on 501_730_TLNL with depth 3 + 0.125 × Units. The second slot then goes on
        ' 503_730_TLNL with depth 1 + 0.125 × Units.
        If clockwise > 0 Then
            If lsegStart.Length < lsegEnd.Length Then
                LayerName = "503_730_TLNL" & ZALVEBEXFeatureSuffix
                If xdelta < ydelta Then
                    offset = ydelta
                Else
                    offset = xdelta
                End If
                offset = offset + slotoffset
            Else
                LayerName = "501_730_TLNL" & ZALVEBEXFeatureSuffix
                If xdelta < ydelta Then
                    offset = xdelta
                Else
                    offset = ydelta
                End If
                offset = offset + slotoffset
            End If
        Else
            If lsegStart.Length < lsegEnd.Length Then
                LayerName = "501_730_TLNL" & ZALVEBEXFeatureSuffix
                If xdelta < ydelta Then
                    offset = ydelta
                Else
                    offset = xdelta
                End If
                offset = offset + slotoffset
            Else
                LayerName = "503_730_TLNL" & ZALVEBEXFeatureSuffix
                If xdelta < ydelta Then
                    offset = xdelta
                Else
                    offset = ydelta
                End If
                offset = offset + slotoffset
            End If
        End If
        Dim v As Vector3d = Pline1.StartPoint.GetVectorTo(p2)
        Dim p As Vector2d = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(-Math.PI)
        p = p.MultiplyBy(dimple)
        Dim newpoint As Point2d = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, New Point2d(p1.X, p1.Y), 0, 0, 0)

        v = Pline1.StartPoint.GetVectorTo(p1)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        ' This slot turns right of the start direction. The second slot turns left on the reversed
        ' clone, which is the same side of the outline.
        p = p.RotateBy(-Math.PI / 2)
        p = p.MultiplyBy(offset)
        newpoint = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)

        v = p1.GetVectorTo(Pline1.StartPoint)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.MultiplyBy(dimple)
        newpoint = New Point2d(newpoint.X + p.X, newpoint.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.ReverseCurve()
        Pline3.Thickness = -zT


        AddZALVEBEXToolPath(Pline3, LayerName, BTR2, newDB, newBTR, newLT)


        Pline3 = New Polyline
        Pline2 = retPline.Clone
        Pline2.ReverseCurve()
        ' The lengths are read again from retPline, not from the reversed clone, so they match
        ' those used for the first slot.
        lsegStart = retPline.GetLineSegment2dAt(0)
        lsegEnd = retPline.GetLineSegment2dAt(retPline.NumberOfVertices - 2)
        p1 = Pline2.GetPointAtDist(0.125)
        p2 = Pline2.GetPointAtDist(dimple)
        lp = New Point3dCollection
        lp.Add(p1)
        Pline1 = Pline2.GetSplitCurves(lp)(0)

        If clockwise > 0 Then
            If lsegStart.Length < lsegEnd.Length Then
                LayerName = "501_730_TLNL" & ZALVEBEXFeatureSuffix
                If xdelta < ydelta Then
                    offset = xdelta
                Else
                    offset = ydelta
                End If
                offset = offset + slotoffset
            Else
                LayerName = "503_730_TLNL" & ZALVEBEXFeatureSuffix
                If xdelta < ydelta Then
                    offset = ydelta
                Else
                    offset = xdelta
                End If
                offset = offset + slotoffset
            End If
        Else
            If lsegStart.Length < lsegEnd.Length Then
                LayerName = "503_730_TLNL" & ZALVEBEXFeatureSuffix
                If xdelta < ydelta Then
                    offset = xdelta
                Else
                    offset = ydelta
                End If
                offset = offset + slotoffset
            Else
                LayerName = "501_730_TLNL" & ZALVEBEXFeatureSuffix
                If xdelta < ydelta Then
                    offset = ydelta
                Else
                    offset = xdelta
                End If
                offset = offset + slotoffset
            End If
        End If
        v = Pline1.StartPoint.GetVectorTo(p2)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(-Math.PI)
        p = p.MultiplyBy(dimple)
        newpoint = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, New Point2d(p1.X, p1.Y), 0, 0, 0)

        v = Pline1.StartPoint.GetVectorTo(p1)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(Math.PI / 2)
        p = p.MultiplyBy(offset)
        newpoint = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)

        v = p1.GetVectorTo(Pline1.StartPoint)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.MultiplyBy(dimple)
        newpoint = New Point2d(newpoint.X + p.X, newpoint.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.ReverseCurve()
        Pline3.Thickness = -zT
        AddZALVEBEXToolPath(Pline3, LayerName, BTR2, newDB, newBTR, newLT)


    End Sub
    ''' <summary>
    ''' This works like the L2CP toe kick with a 0.25 × Units step. Narrow outlines change the slot
    ''' geometry through isNarrow.
    ''' </summary>
    Private Sub CreateZALVEBEXToeKickPaths(ByRef ent As Entity, ByRef BTR2 As BlockTableRecord, ByRef newDB As Database, ByRef newBTR As BlockTableRecord, ByRef newLT As LayerTable)
        Dim LayerName As String = ""
        Dim Pline1 As Polyline
        Dim Pline2 As New Polyline
        Dim Pline3 As New Polyline
        Dim retPline As Polyline
        Dim Outpoints As Point3dCollection
        Dim Outbulges As DoubleCollection
        Dim newLayer As LayerTableRecord
        Dim clockwise As Double
        Dim offset As New Double
        ' Constants for this kind: a pocket step of 0.25 × Units, at most Rds - 1 = 6 passes, and
        ' slots with a 0.3 × Units lead-in and 0.3 × Units of extra depth.
        Dim Rds As Integer = 7
        Dim dimple As Double = 0.3 * Settings.Units
        Dim slotoffset As Double = 0.3 * Settings.Units
        Dim radius As Double = 0.25 * Settings.Units

        Dim newRegApp = "ZALRELIO_PREDEF"
        Dim RegTable As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If Not RegTable.Has(newRegApp) Then
            RegTable.UpgradeOpen()
            Dim newRegAppTableRecord As New RegAppTableRecord()
            newRegAppTableRecord.Name = newRegApp
            RegTable.Add(newRegAppTableRecord)
            Trans.AddNewlyCreatedDBObject(newRegAppTableRecord, True)
        End If

        Outpoints = New Point3dCollection
        Outbulges = New DoubleCollection
        retPline = ent
        For x As Integer = 0 To retPline.NumberOfVertices - 1
            Outpoints.Add(retPline.GetPoint3dAt(x))
            Outbulges.Add(retPline.GetBulgeAt(x))
        Next

        clockwise = PlineDirection(Outpoints, Outbulges)
        If clockwise < 0 Then
            retPline.ReverseCurve()
            clockwise = clockwise * -1
        End If
        ' Same orientation rule as the L2CP toe kick. When PlineDirection is nonzero, the outline
        ' runs against its positive direction and each pass is offset by +radius × f.
        Dim flip As Double = 1
        Dim lseg1 As LineSegment2d = retPline.GetLineSegment2dAt(0)
        Dim lseg2 As LineSegment2d = retPline.GetLineSegment2dAt(retPline.NumberOfVertices - 2)
        If lseg2.Length < lseg1.Length Then
            retPline.ReverseCurve()
            lseg1 = retPline.GetLineSegment2dAt(0)
            lseg2 = retPline.GetLineSegment2dAt(retPline.NumberOfVertices - 2)
            clockwise = -clockwise
        End If
        If clockwise > 0 Then
            retPline.ReverseCurve()
            flip = -1
        End If


        Dim ext As Extents3d = ent.GeometricExtents
        Dim zT As Double = Abs(ext.MaxPoint.Z - ext.MinPoint.Z)
        retPline.Thickness = -zT

        LayerName = "501_450_TLTL_" & Rds & ZALVEBEXFeatureSuffix
        If Not LT.Has(LayerName) Then
            Dim newLayer2 = New LayerTableRecord()
            newLayer2.Name = LayerName
            LT.Add(newLayer2)
            Trans.AddNewlyCreatedDBObject(newLayer2, True)
        End If
        ent.Layer = LayerName

        Dim rb As New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, newRegApp),
                                           New TypedValue(DxfCode.ExtendedDataAsciiString, "PD"))
        ent.XData = rb
        rb.Dispose()


        Pline1 = retPline.Clone
        Pline1.ReverseCurve()
        LayerName = "503_450_TLTL_" & Rds & ZALVEBEXFeatureSuffix
        AddZALVEBEXToolPath(Pline1, LayerName, BTR2, newDB, newBTR, newLT)
        Dim xVal As Double = ext.MaxPoint.X - ext.MinPoint.X
        Dim yVal As Double = ext.MaxPoint.Y - ext.MinPoint.Y
        Dim wVal As Double
        If xVal < yVal Then
            wVal = xVal
        Else
            wVal = yVal
        End If
        Dim minw = wVal
        Dim iteration As Integer
        ' Example with Units = 1: a narrower extent of 1.0 gives 4 passes and 2.0 gives 8, capped
        ' to 6. An extent of 0.25 or less gives none.
        If Abs(Abs(minw) - 0.25) < 0.001 * Settings.Units Or Abs(minw) < 0.25 Then
            iteration = 0
        Else
            iteration = CInt(Fix(wVal / radius))
            If iteration > (Rds - 1) Then
                iteration = Rds - 1
            End If
        End If
        ' lastValue starts False here, unlike the L2CP toe kick, so the first pass keeps its
        ' direction. After the backward walk the pocket starts on the last pass, running forward
        ' when the pass count is even.
        Dim lastValue As Boolean = False

        Dim pts As Point2dCollection
        pts = New Point2dCollection
        For f As Integer = 1 To iteration
            If clockwise > 0 Then
                LayerName = "501_450_TLTL_" & (Rds - 1) & ZALVEBEXFeatureSuffix
                offset = -radius * f * flip
                Dim objcol As DBObjectCollection

                objcol = retPline.GetOffsetCurves(offset)
                If objcol.Count > 0 Then
                    Pline1 = objcol(0)
                    If lastValue = True Then
                        Pline1.ReverseCurve()
                        lastValue = False
                    Else
                        lastValue = True
                    End If
                    For n As Integer = 0 To Pline1.NumberOfVertices - 1
                        pts.Add(Pline1.GetPoint2dAt(n))
                    Next
                End If
            Else
                LayerName = "501_450_TLTL_" & (Rds - 1) & ZALVEBEXFeatureSuffix
                offset = radius * f * flip
                Dim objcol As DBObjectCollection

                objcol = retPline.GetOffsetCurves(offset)
                If objcol.Count > 0 Then
                    Pline1 = objcol(0)
                    If lastValue = True Then
                        Pline1.ReverseCurve()
                        lastValue = False
                    Else
                        lastValue = True
                    End If
                    For n As Integer = 0 To Pline1.NumberOfVertices - 1
                        pts.Add(Pline1.GetPoint2dAt(n))
                    Next
                End If

            End If
        Next
        If pts.Count > 0 Then
            For n As Integer = (pts.Count - 1) To 0 Step -1
                Pline2.AddVertexAt(Pline2.NumberOfVertices, pts(n), 0, 0, 0)
            Next
            Pline2.Thickness = -zT
            AddZALVEBEXToolPath(Pline2, LayerName, BTR2, newDB, newBTR, newLT)
        End If
        ' isNarrow repeats the test above. A narrow outline with no pocket passes changes the slots
        ' below: on one side slotoffset is left out, and on the other side the direction is taken
        ' to the end of the first segment instead of to the dimple point.
        Dim isNarrow As Boolean = False
        If Abs(Abs(minw) - 0.25) < 0.001 * Settings.Units Or Abs(minw) < 0.25 Then
            isNarrow = True
        Else
            isNarrow = False
        End If
        Dim xdelta As Double = Abs(retPline.StartPoint.X - retPline.EndPoint.X)
        Dim ydelta As Double = Abs(retPline.StartPoint.Y - retPline.EndPoint.Y)
        Dim lsegStart = retPline.GetLineSegment2dAt(0)
        Dim lsegEnd = retPline.GetLineSegment2dAt(retPline.NumberOfVertices - 2)
        ' With Units = 1 and a straight first segment, p1 at 0.125 and p2 at 0.3 put the lead-in
        ' vertex 0.175 before the start.
        Dim p1 As Point3d = retPline.GetPointAtDist(0.125)
        Dim p2 As Point3d = retPline.GetPointAtDist(dimple)
        Dim lp As Point3dCollection
        lp = New Point3dCollection
        lp.Add(p1)
        Pline1 = retPline.GetSplitCurves(lp)(0)
        ' Example on a narrow outline with xdelta 3, ydelta 1, clockwise > 0 and a longer start
        ' segment: the first slot goes on 501_730_TLNL with depth 1 and no slotoffset added.
        If clockwise > 0 Then
            If lsegStart.Length < lsegEnd.Length Then
                LayerName = "503_730_TLNL" & ZALVEBEXFeatureSuffix
                If xdelta < ydelta Then
                    offset = ydelta
                Else
                    offset = xdelta
                End If
                If isNarrow Then
                    p2 = retPline.GetPointAtDist(lsegStart.Length)
                End If
                offset = offset + slotoffset
            Else
                LayerName = "501_730_TLNL" & ZALVEBEXFeatureSuffix
                If xdelta < ydelta Then
                    offset = xdelta
                Else
                    offset = ydelta
                End If
                If Not isNarrow Then
                    offset = offset + slotoffset
                End If
            End If
        Else
            If lsegStart.Length < lsegEnd.Length Then
                LayerName = "501_730_TLNL" & ZALVEBEXFeatureSuffix
                If xdelta < ydelta Then
                    offset = ydelta
                Else
                    offset = xdelta
                End If
                If isNarrow Then
                    p2 = retPline.GetPointAtDist(lsegStart.Length)
                End If
                offset = offset + slotoffset
            Else
                LayerName = "503_730_TLNL" & ZALVEBEXFeatureSuffix
                If xdelta < ydelta Then
                    offset = xdelta
                Else
                    offset = ydelta
                End If
                offset = offset + slotoffset
            End If
        End If
        Dim v As Vector3d = Pline1.StartPoint.GetVectorTo(p2)
        Dim p As Vector2d = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(-Math.PI)
        p = p.MultiplyBy(dimple)
        Dim newpoint As Point2d = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, New Point2d(p1.X, p1.Y), 0, 0, 0)

        v = Pline1.StartPoint.GetVectorTo(p1)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(-Math.PI / 2)
        p = p.MultiplyBy(offset)
        newpoint = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)

        v = p1.GetVectorTo(Pline1.StartPoint)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.MultiplyBy(dimple)
        newpoint = New Point2d(newpoint.X + p.X, newpoint.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.ReverseCurve()
        Pline3.Thickness = -zT


        AddZALVEBEXToolPath(Pline3, LayerName, BTR2, newDB, newBTR, newLT)


        Pline3 = New Polyline
        Pline2 = retPline.Clone
        Pline2.ReverseCurve()
        ' The lengths again come from retPline, so lsegEnd is the segment where the reversed clone
        ' begins. In the narrow case p2 therefore lands at the end of the clone's first segment.
        lsegStart = retPline.GetLineSegment2dAt(0)
        lsegEnd = retPline.GetLineSegment2dAt(retPline.NumberOfVertices - 2)
        p1 = Pline2.GetPointAtDist(0.125)
        p2 = Pline2.GetPointAtDist(dimple)
        lp = New Point3dCollection
        lp.Add(p1)
        Pline1 = Pline2.GetSplitCurves(lp)(0)
        If clockwise > 0 Then
            If lsegStart.Length < lsegEnd.Length Then
                LayerName = "501_730_TLNL" & ZALVEBEXFeatureSuffix
                If xdelta < ydelta Then
                    offset = xdelta
                Else
                    offset = ydelta
                End If
                If Not isNarrow Then
                    offset = offset + slotoffset
                End If
            Else
                LayerName = "503_730_TLNL" & ZALVEBEXFeatureSuffix
                If xdelta < ydelta Then
                    offset = ydelta
                Else
                    offset = xdelta
                End If
                If isNarrow Then
                    p2 = Pline2.GetPointAtDist(lsegEnd.Length)
                End If
                offset = offset + slotoffset
            End If
        Else
            If lsegStart.Length < lsegEnd.Length Then
                LayerName = "503_730_TLNL" & ZALVEBEXFeatureSuffix
                If xdelta < ydelta Then
                    offset = xdelta
                Else
                    offset = ydelta
                End If
                offset = offset + slotoffset
            Else
                LayerName = "501_730_TLNL" & ZALVEBEXFeatureSuffix
                If xdelta < ydelta Then
                    offset = ydelta
                Else
                    offset = xdelta
                End If
                If isNarrow Then
                    p2 = Pline2.GetPointAtDist(lsegEnd.Length)
                End If
                offset = offset + slotoffset
            End If
        End If
        v = Pline1.StartPoint.GetVectorTo(p2)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.RotateBy(-Math.PI)
        p = p.MultiplyBy(dimple)
        newpoint = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, New Point2d(p1.X, p1.Y), 0, 0, 0)

        v = Pline1.StartPoint.GetVectorTo(p1)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        ' A left turn on the reversed clone, which is the same side as the first slot's right
        ' turn.
        p = p.RotateBy(Math.PI / 2)
        p = p.MultiplyBy(offset)
        newpoint = New Point2d(p1.X + p.X, p1.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)

        v = p1.GetVectorTo(Pline1.StartPoint)
        p = v.Convert2d(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
        p = p.MultiplyBy(1 / p.Length)
        p = p.MultiplyBy(dimple)
        newpoint = New Point2d(newpoint.X + p.X, newpoint.Y + p.Y)
        Pline3.AddVertexAt(Pline3.NumberOfVertices, newpoint, 0, 0, 0)
        Pline3.ReverseCurve()
        Pline3.Thickness = -zT
        ' Neither toe-kick handler reverses ent again at the end, so ent keeps the orientation
        ' chosen above.
        AddZALVEBEXToolPath(Pline3, LayerName, BTR2, newDB, newBTR, newLT)
    End Sub
End Module
