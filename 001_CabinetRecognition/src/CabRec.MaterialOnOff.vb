Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports System.Runtime.InteropServices
Imports System.Math

Partial Public Class CabRec
#Region "Class Fields"
#End Region

    ''' <summary>
    ''' Accepts "ALL" or a 1-based material number as text. Any other non-numeric value returns
    ''' before the drawing is opened or changed.
    ''' </summary>
    Sub SetMaterialOnOff(ByVal MatOption As String)
        'Purpose: This routine turns on and off the Global Material IDs after the "Show Materials" function was run

        Dim Answer As Integer, MatString As String = "", Handle2D As Handle = New Handle, B As Boolean = False

        'Turning on ALL materials must follow different logic than toggling a single Material/Layer
        Dim AllMaterials As Boolean = False

        If MatOption.ToUpper = "ALL" Then
            AllMaterials = True
        ElseIf IsNumeric(MatOption) = False Then
            Exit Sub
        Else
            'MatOption was numeric and will indicate which Material Index to toggle
            Dim i As Integer = 1
            For Each mat As CabMaterial In CabMats
                ' The counter is 1-based, so "3" selects the third material and stores Answer = 2
                ' for indexing CabMats. If no material matches, MatString stays empty.
                If CInt(MatOption) = i Then
                    'We want the one at index 1 less than material option
                    Answer = i - 1
                    MatString = "_CabMaterial_" & mat.Name
                    Exit For
                Else
                    i += 1
                End If
            Next
            If MatString = "" Then Exit Sub
        End If

        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim DocLock As DocumentLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor
        Trans = DB.TransactionManager.StartTransaction
        Try

        'We open the LayerTable for read; each record is upgraded before it is modified
        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)

        'Step through our Layer Names in the DWG
        For Each layer As ObjectId In LT
            'LayTblRec is the object we'll work with per iteration of the For Loop
            Dim LayTblRec As LayerTableRecord = layer.GetObject(OpenMode.ForRead)

            If AllMaterials Then
                'If we are turning ON all materials, we will utilize this code.
                'We are going to check against the Model Layers, which have the "_CabMaterial_" prefix to turn on
                If LayTblRec.Name.ToUpper.StartsWith("_CABMATERIAL_") Then
                    'This Layer Entry is our current Global Layer Entry Model Layer.  OK to turn it on
                    LayTblRec.UpgradeOpen()
                    ' ALL only ever turns layers on. Any layer whose name starts with the prefix
                    ' in any letter case is included.
                    LayTblRec.IsOff = False
                End If
            Else
                'If not all Materials, then we'll iterate until the Layer matches this.
                If LayTblRec.Name.ToUpper = MatString.ToUpper Then
                    LayTblRec.UpgradeOpen()
                    LayTblRec.IsOff = Not LayTblRec.IsOff
                    ' B records whether the toggled layer ended up on. The parts below are shown
                    ' or hidden to match it.
                    B = True
                    If LayTblRec.IsOff Then
                        B = False
                    End If
                    ' Layer names are unique in the table, so the first match is the only one.
                    Exit For   'We've found it.  Exit the loop
                End If
            End If
        Next


        'Step 1: Open the Group Dictionary
        Dim GpDict As DBDictionary = Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForWrite)

        Dim GrpId As ObjectId, EntIDs() As ObjectId

        For Each Part As CabPart In CabAsmbly
            Dim ThicknessValue As Single
            If AllMaterials Then
                ThicknessValue = Part.Thickness
            Else
                ThicknessValue = CabMats(Answer).Thickness
            End If

            ' MaterialIndex is 1-based, hence Answer + 1.
            If AllMaterials = True Or Answer + 1 = Part.MaterialIndex Then
                ' Parts are found through groups named "CabRecPart" plus the group number. A part
                ' without such a group is skipped.
                If IsDBNull(GpDict) Then
                ElseIf GpDict.Contains("CabRecPart" & Part.GroupNumber) = False Then
                Else
                    'We have found a panel of the specified material
                    GrpId = GpDict.GetAt("CabRecPart" & Part.GroupNumber)
                    Dim CabGroup As Group = Trans.GetObject(GrpId, OpenMode.ForWrite)
                    EntIDs = CabGroup.GetAllEntityIds
                    For Each PartGroupEntity As ObjectId In EntIDs
                        Dim DBO As DBObject = Trans.GetObject(PartGroupEntity, OpenMode.ForRead)
                        If DBO.GetType.Name.ToUpper = "HATCH" Then
                            Dim strDigit As Int64, EntID As ObjectId, HatchEntity As Hatch
                            ' Hatch handles are stored as hex text. For example, "2F" becomes
                            ' handle 47.
                            strDigit = Convert.ToInt64(Part.HTopHatch, 16)
                            Handle2D = New Handle(strDigit)
                            ' False means a missing handle is looked up but not created.
                            EntID = DB.GetObjectId(False, Handle2D, 0)
                            HatchEntity = Trans.GetObject(EntID, OpenMode.ForWrite)

                            ' Only the top hatch is ever made visible, and the bottom hatch is
                            ' always hidden. This runs once for each hatch in the group, with the
                            ' same result each time.
                            If (AllMaterials = True) Or (B = True And Answer + 1 = Part.MaterialIndex) Then
                                DirectCast(HatchEntity, Entity).Visible = True
                                strDigit = Convert.ToInt64(Part.HBottomHatch, 16)
                                Handle2D = New Handle(strDigit)
                                EntID = DB.GetObjectId(False, Handle2D, 0)
                                HatchEntity = Trans.GetObject(EntID, OpenMode.ForWrite)
                                DirectCast(HatchEntity, Entity).Visible = False
                            Else
                                DirectCast(HatchEntity, Entity).Visible = False

                                strDigit = Convert.ToInt64(Part.HBottomHatch, 16)
                                Handle2D = New Handle(strDigit)
                                EntID = DB.GetObjectId(False, Handle2D, 0)
                                HatchEntity = Trans.GetObject(EntID, OpenMode.ForWrite)
                                DirectCast(HatchEntity, Entity).Visible = False
                            End If
                        ElseIf DBO.GetType.Name.ToUpper = "SOLID3D" Then
                            Dim Ent3DSld As Solid3d = Trans.GetObject(PartGroupEntity, OpenMode.ForWrite)
                            ' Solids follow the same rule as the top hatch.
                            If (AllMaterials = True) Or (B = True And Answer + 1 = Part.MaterialIndex) Then
                                Ent3DSld.Visible = True
                            Else
                                Ent3DSld.Visible = False
                            End If

                        Else
                            Dim Ent As Entity = Trans.GetObject(PartGroupEntity, OpenMode.ForWrite)
                            If (AllMaterials = True) Or (B = True And Answer + 1 = Part.MaterialIndex) Then
                                Ent.Visible = True
                            Else
                                Ent.Visible = False
                            End If
                        End If
                    Next
                End If
            End If
        Next

        ' Layer changes and visibility changes are committed together.
        Trans.Commit()
        Finally
        Trans.Dispose()
        DocLock.Dispose()
        End Try
    End Sub

End Class
