' Two editor commands on the cabinet recognition class work from the CabAsmbly collection of
' parts. Each part carries hex handle strings for its solid and its top and bottom hatches, plus a
' group number that names the drawing group "CabRecPart" followed by that number. HighLightPart
' asks for a name or a number, compares every part's CREC_NAME xdata string or SCIM:PartNumber
' attribute text with the answer, and recolours the hatches of each match. ModifyPartNumber takes
' one picked solid or hatch, optionally changes the number prefix and label position, then
' rewrites every attribute in that part's group. Both lock the active document first and keep the
' document, database, editor, transaction and block table in shared class fields, so those fields
' hold whatever the latest call set.
Imports Autodesk
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports drareDex
Imports scSecMonLibSCIM.ModSM

Imports Acad = Autodesk.AutoCAD
Imports System.Collections.ObjectModel
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports System.Reflection

Imports scSecMonLibSCIM


Partial Public Class CabRec

#Region "Declarations/Properties"

    ''' <summary>
    ''' Cabinet Assembly Collection
    ''' </summary>
    '     Public Property CabAsmbly As CabAssembly ' declared in CabRec.vb
    ''' <summary>
    ''' Current Part Assembly Index
    ''' </summary>
    '     Private Property CurrentPartAsmIndex As Integer ' declared in CabRec.vb

#End Region

    ''' <summary>
    ''' Nothing is changed unless the current space holds at least one 3D solid; parts that fail the
    ''' match test keep their hatch colours.
    ''' </summary>
    Public Sub HighLightPart()
        'Filter of Solids
        Dim Types(1) As Acad.DatabaseServices.TypedValue
        ' The filter keeps 3DSOLID entities whose owner pointer (DXF 330) is the current space, so
        ' solids in other layouts do not count.
        Types(0) = New Acad.DatabaseServices.TypedValue(Acad.DatabaseServices.DxfCode.Start, "3DSOLID")
        Types(1) = New Acad.DatabaseServices.TypedValue(Acad.DatabaseServices.DxfCode.SoftPointerId, Acad.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database.CurrentSpaceId)
        Dim Filter As New Acad.EditorInput.SelectionFilter(Types)
        Dim PSO As Acad.EditorInput.PromptStringOptions = Nothing
        Dim PartName As String = ""
        Dim PartNumber As Integer = 0

        Dim HighlightOption As String
        Dim DoorStyle As String = ""
        Dim Part As CabPart
        Dim PartGroupID As ObjectId
        Dim PartObject As DBObject
        Dim PartHandle As Handle = New Handle()
        Dim LongHandle As Long
        Dim RemovePartsInCollection As New Collection
        Dim ObjectId As ObjectId
        Dim ResultsBuffer As Acad.DatabaseServices.ResultBuffer
        ' In xdata, code 1001 holds the registered application name and 1000 a string; the scans
        ' below take the first string that follows the name.
        Dim lngDxfCode As Integer = 1001
        Dim lngValueType As Integer = 1000
        Dim AppName As String = "CREC_NAME"
        Dim State As Boolean
        Dim RBArray() As Acad.DatabaseServices.TypedValue
        Dim objTblId, objEntId As Acad.DatabaseServices.ObjectId
        Dim Attributes As Acad.DatabaseServices.AttributeCollection
        Dim Att As Acad.DatabaseServices.AttributeReference
        Dim OldPartNumber As String = ""

        ' Get the current document and database
        DWG = Acad.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        ' The lock is held for the whole command and released by the outer Finally even if a
        ' prompt or lookup throws.
        Dim DocLock As Acad.ApplicationServices.DocumentLock = DWG.LockDocument(Acad.ApplicationServices.DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        Try
        DB = DWG.Database
        ED = DWG.Editor

        ' Only whether the selection found anything is used; with no solid in the current space
        ' PSR.Value is Nothing and the command ends without prompting.
        PSR = ED.SelectAll(Filter)
        If Not IsNothing(PSR.Value) Then 'Cancel Command

            PSO = New Acad.EditorInput.PromptStringOptions("Enter Highlight Option [Name/nUmber] <Name>: ")
            PSO.AllowSpaces = False
            ' The reply is upper-cased, and an empty reply (plain Enter) falls into the Name case;
            ' any other word leaves PartName empty and PartNumber 0 and later matches no part,
            ' because the match test needs one of the listed keywords.
            HighlightOption = ED.GetString(PSO).StringResult.ToUpper
            Select Case HighlightOption
                Case "N", "NAME", ""
                    PSO = New Acad.EditorInput.PromptStringOptions("Enter Part Name: ")
                    PSO.AllowSpaces = False
                    ' Spaces end the input, and the upper-cased name is later compared with the
                    ' upper-cased xdata string, so the match ignores case.
                    PartName = ED.GetString(PSO).StringResult.ToUpper
                Case "U", "NUMBER"
                    ' The number is later compared as text, so 12 matches an attribute reading
                    ' exactly "12" and nothing with other characters around it.
                    PartNumber = ED.GetInteger("Enter Part Number: ").Value
            End Select

            ' The Finally disposes the transaction on every path; changes are kept only when the
            ' loop finishes and Commit runs.
            Trans = DB.TransactionManager.StartTransaction()
            Try
            BT = Trans.GetObject(DB.BlockTableId, Acad.DatabaseServices.OpenMode.ForRead)
            BTR = BT(Autodesk.AutoCAD.DatabaseServices.BlockTableRecord.ModelSpace).GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)

            ' Each part is tested on its own: its attribute and xdata values are gathered first
            ' and the match test comes last.
            For i As Integer = 0 To CabAsmbly.Count - 1
                Part = CabAsmbly.Item(i)

                ' Reset per part: a part whose group has no SCIM:PartNumber attribute keeps "0",
                ' so entering number 0 selects every such part.
                OldPartNumber = "0"
                DoorStyle = ""
                ' The group key is built from the part's GroupNumber, e.g. GroupNumber 7 gives
                ' "CabRecPart7".
                PartGroupID = CType(Trans.GetObject(DB.GroupDictionaryId, AutoCAD.DatabaseServices.OpenMode.ForRead), AutoCAD.DatabaseServices.DBDictionary) _
                .GetAt("CabRecPart" & Part.GroupNumber)
                For Each objEntId In CType(Trans.GetObject(PartGroupID, AutoCAD.DatabaseServices.OpenMode.ForRead), AutoCAD.DatabaseServices.Group).GetAllEntityIds
                    PartObject = CType(Trans.GetObject(objEntId, AutoCAD.DatabaseServices.OpenMode.ForWrite), DBObject)
                    ' The class is checked by its runtime type name, so only entities whose .NET
                    ' type is named BlockReference reach the attribute scan.
                    If PartObject.GetType().Name.ToUpper = "BLOCKREFERENCE" Then
                        With CType(PartObject, AutoCAD.DatabaseServices.BlockReference)
                            ' Every block reference in every scanned part gets rotation 0, whether
                            ' the part matches or not.
                            .Rotation = 0
                            ' get the attribute collection objectid
                            Attributes = .AttributeCollection
                            For Each objTblId In Attributes
                                Att = CType(Trans.GetObject(objTblId, AutoCAD.DatabaseServices.OpenMode.ForRead), AutoCAD.DatabaseServices.AttributeReference)
                                ' If several attributes carry this tag across the group's blocks,
                                ' the last one visited wins.
                                If Att.Tag = "SCIM:PartNumber" Then
                                    OldPartNumber = Att.TextString
                                End If
                            Next
                        End With
                    End If
                Next

                ' Handles are stored as hex text, e.g. "2A3" becomes 675; passing False to
                ' GetObjectId means no id is created for an unknown handle.
                LongHandle = Convert.ToInt64(Part.HCabAsmSolid, 16)
                PartHandle = New Handle(LongHandle)
                ObjectId = DB.GetObjectId(False, PartHandle, 0)
                PartObject = CType(Trans.GetObject(ObjectId, AutoCAD.DatabaseServices.OpenMode.ForWrite), DBObject)
                ' The handle must name a Solid3d or DirectCast throws; without CREC_NAME xdata the
                ' buffer is Nothing and DoorStyle stays "".
                ResultsBuffer = DirectCast(PartObject, Autodesk.AutoCAD.DatabaseServices.Solid3d).GetXDataForApplication(AppName)

                If Not IsNothing(ResultsBuffer) Then
                    ' State is raised by the 1001 entry and cleared once a 1000 string is taken,
                    ' so for (1001 "CREC_NAME", 1000 "DRAWER", 1000 "X") DoorStyle becomes
                    ' "DRAWER".
                    State = False
                    For Each TV As Autodesk.AutoCAD.DatabaseServices.TypedValue In ResultsBuffer
                        ' This test comes before the 1001 test, so the application-name entry
                        ' never counts as its own value.
                        If State AndAlso TV.TypeCode = lngValueType Then
                            DoorStyle = TV.Value
                            State = False
                        End If
                        If TV.TypeCode = lngDxfCode Then
                            State = True
                        End If
                    Next
                    ResultsBuffer.Dispose()
                End If

                ' A part matches on the number or on the name, whichever option was chosen.
                If ((HighlightOption = "U" OrElse HighlightOption = "NUMBER") AndAlso OldPartNumber = CStr(PartNumber)) OrElse ((HighlightOption = "N" OrElse HighlightOption = "NAME" OrElse HighlightOption = "") AndAlso DoorStyle.ToUpper = PartName) Then
                    'Highlight Object
                    LongHandle = Convert.ToInt64(Part.HBottomHatch, 16)
                    ' Both the bottom and the top hatch are opened by handle and cast to Hatch, so
                    ' each stored handle must point at a hatch.
                    PartHandle = New Handle(LongHandle)
                    ObjectId = DB.GetObjectId(False, PartHandle, 0)
                    PartObject = CType(Trans.GetObject(ObjectId, AutoCAD.DatabaseServices.OpenMode.ForWrite), DBObject)
                    With CType(PartObject, AutoCAD.DatabaseServices.Hatch)
                        ' ACI colour 6 is magenta, and an alpha of 242 out of 255 leaves the fill
                        ' nearly opaque; the top hatch below gets the same values.
                        .ColorIndex = 6
                        .Transparency = New AutoCAD.Colors.Transparency(242)
                    End With

                    LongHandle = Convert.ToInt64(Part.HTopHatch, 16)
                    PartHandle = New Handle(LongHandle)
                    ObjectId = DB.GetObjectId(False, PartHandle, 0)
                    PartObject = CType(Trans.GetObject(ObjectId, AutoCAD.DatabaseServices.OpenMode.ForWrite), DBObject)
                    With CType(PartObject, AutoCAD.DatabaseServices.Hatch)
                        .ColorIndex = 6
                        .Transparency = New AutoCAD.Colors.Transparency(242)
                    End With
                End If
            Next

            ' The commit keeps both the rotation resets and the hatch colours made inside the
            ' loop.
            Trans.Commit()
            Finally
            Trans.Dispose()
            End Try
        End If
        Finally
        DocLock.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Works on one picked part: it reads the part's CREC_NAME name, asks whether to change the
    ''' prefix and the label location, then writes the new number text, and optionally new
    ''' positions, into every attribute of the part's group.
    ''' </summary>
    Public Sub ModifyPartNumber()
        Dim LowerPoint, UpperPoint As Point3d
        Dim RegCabNumbers As New Collection
        Dim PartBoxLength As New Collection 'Contains the lengths on Y from each parts
        Dim CoordSystemMat As Matrix3d
        Dim DimensionAddOns(0) As String
        Dim NestedDims(0) As Integer
        Dim Volume As New Collection 'Contains the volumes for each part
        Dim PartSize As CabPart
        Dim DBGroupDict As AutoCAD.DatabaseServices.DBDictionary
        Dim PartsGroupId As ObjectId
        Dim PartObjectId As ObjectId
        Dim PartSolid As DBObject
        Dim lngDxfCode As Integer = 1001
        Dim lngValueType As Integer = 1000
        Dim AppName As String = "CREC_NAME"
        Dim State As Boolean
        Dim TV As Autodesk.AutoCAD.DatabaseServices.TypedValue
        Dim RBArray() As Acad.DatabaseServices.TypedValue
        Dim AssignedPartNumber As String
        Dim ParentName As String = ""
        Dim SolidID As DBObject
        Dim ResultsBuffer As Acad.DatabaseServices.ResultBuffer
        Dim PnI As Point3d
        Dim PnAtt As Point3d
        Dim strPrefix As String = ""
        Dim ModifiedPartNumPrefix As Boolean = False
        Dim ModifiedPartNumLoc As Boolean = False
        Dim objTblId, objEntId As Acad.DatabaseServices.ObjectId
        Dim Attributes As Acad.DatabaseServices.AttributeCollection
        Dim DoorStyle As String = ""
        Dim Att As Acad.DatabaseServices.AttributeReference
        Dim OldPartNumber As String = ""
        Dim PartValue As Integer
        Dim PartHandle As Handle = New Handle()
        Dim RemovePartsInCollection As New Collection
        Dim LongHandle As Long
        Dim PartObject As DBObject
        Dim PartPNUMBER As String = ""
        Dim PromptAnyKey As PromptKeywordOptions
        Dim CabOutlineExtents As Extents3d
        Dim NewPoint1, PartBottomLeft As Point3d
        Dim PointOptions As PromptPointOptions
        Dim Result As PromptPointResult
        Dim xAxis, yAxis, zAxis, origin As Vector3d
        Dim UcsTbl As UcsTable
        Dim UcsTblRec As UcsTableRecord
        Dim ArrayIndex As Integer = 0
        Dim CurrentUCSMat, UCSMatrix, UcsMatrix1 As Matrix3d
        Dim vtr As Autodesk.AutoCAD.DatabaseServices.ViewportTableRecord
        Dim ObjectId As ObjectId
        Dim LayingDown As Boolean = False
        Dim LayingDownExtents As Boolean = False
        Dim PnL As Point3d
        Dim UcsTblRecLCS As UcsTableRecord
        Dim CurrentUCSMat1, UcsMatrix11 As Matrix3d
        Dim VtrLCS As Autodesk.AutoCAD.DatabaseServices.ViewportTableRecord
        Dim PromptFirstPoint As Acad.EditorInput.PromptPointResult
        Dim PromptFirstPointOptions As PromptPointOptions
        Dim PPO As Acad.EditorInput.PromptPointOptions
        Dim ScrIndex As Integer = 0
        Dim ResultingVector3d As Plane
        Dim MergedResultMaterix3d As Matrix3d
        Dim CurrentPointAC1, CurrentPointAC2, CurrentPointAC3 As Vector3d
        Dim UppItemFromVectorBefore As Vector3d
        Dim initialPartPosition As String
        Dim CW As String
        Dim UCSMat As Matrix3d
        Dim IM38Parent As CabPart
        Dim LowRig, UppRig, LowRigBefore As Point3d
        Dim VectorBefore As Vector3d
        Dim xAxisRotation, yAxisRotation As Vector3d
        Dim UCSMatrix2 As Matrix3d

        ' Get the current document and database
        DWG = Acad.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        ' The lock and the transaction below span every prompt and are released only at the end,
        ' after Commit.
        Dim DocLock As Acad.ApplicationServices.DocumentLock = DWG.LockDocument(Acad.ApplicationServices.DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor
        Trans = DB.TransactionManager.StartTransaction()
        ' USERS1 holds a free-text flag; only this exact phrase (trimmed, any case) switches the
        ' location step to the laying-down branch.
        If CStr(Acad.ApplicationServices.Core.Application.GetSystemVariable("USERS1")).Trim().ToUpper() = "ASSEMBLY IS LAYING DOWN" Then
            LayingDown = True
        End If
        PEO = New PromptEntityOptions("Select a Part to modify the part number: ")
        PEO.SetRejectMessage("You must select a Part.")
        ' Only solids and hatches can be picked; False also admits classes derived from them.
        PEO.AddAllowedClass(GetType(AutoCAD.DatabaseServices.Solid3d), False)
        PEO.AddAllowedClass(GetType(AutoCAD.DatabaseServices.Hatch), False)

        PER = ED.GetEntity(PEO)
        ' Any status other than OK skips all work, and the transaction is still committed and the
        ' lock released at the end.
        If PER.Status = PromptStatus.OK Then
            BT = Trans.GetObject(DB.BlockTableId, Acad.DatabaseServices.OpenMode.ForRead)
            BTR = BT(Autodesk.AutoCAD.DatabaseServices.BlockTableRecord.ModelSpace).GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)

            PartObject = CType(Trans.GetObject(PER.ObjectId, AutoCAD.DatabaseServices.OpenMode.ForRead), AutoCAD.DatabaseServices.Entity)
            ' The part used is CabAsmbly at CurrentPartAsmIndex as it stands after this call
            ' returns True.
            If IsMemberOfAssembly(PartObject) Then
                PartSize = CabAsmbly(CurrentPartAsmIndex)
                CabOutlineExtents = PartSize.Extents
                ' Start from the world origin and axes; the transforms below carry them into the
                ' part's frame for the temporary UCS.
                xAxis = New Vector3d(1.0, 0.0, 0.0)
                yAxis = New Vector3d(0.0, 1.0, 0.0)
                zAxis = New Vector3d(0.0, 0.0, 1.0)
                LowerPoint = New Point3d(0.0, 0.0, 0.0)
                LongHandle = Convert.ToInt64(PartSize.HCabAsmSolid, 16)
                PartHandle = New Handle(LongHandle)
                PartObjectId = DB.GetObjectId(False, PartHandle, 0)
                PartSolid = CType(Trans.GetObject(PartObjectId, AutoCAD.DatabaseServices.OpenMode.ForRead), DBObject)
                ' The same CREC_NAME scan as in HighLightPart fills ParentName from the first
                ' string after the application entry.
                ResultsBuffer = DirectCast(PartSolid, Autodesk.AutoCAD.DatabaseServices.Solid3d).GetXDataForApplication(AppName)
                If Not IsNothing(ResultsBuffer) Then
                    State = False
                    For Each TV In ResultsBuffer
                        If State AndAlso TV.TypeCode = lngValueType Then
                            ParentName = TV.Value
                            State = False
                        End If
                        If TV.TypeCode = lngDxfCode Then
                            State = True
                        End If
                    Next
                    ResultsBuffer.Dispose()
                End If

                PromptAnyKey =
                   New Acad.EditorInput.PromptKeywordOptions(ControlChars.NewLine & "Would you like to change the part number prefix? ")
                PromptAnyKey.Keywords.Add("No")
                PromptAnyKey.Keywords.Add("Yes")
                PromptAnyKey.Keywords.Default = "No"
                PromptAnyKey.AllowNone = True
                ' Only a Yes answer sets strPrefix; No, Enter or anything else leaves it empty,
                ' and so does an empty string typed after Yes. An empty prefix later means the
                ' stored override or the settings prefix is used.
                Select Case ED.GetKeywords(PromptAnyKey).StringResult.ToUpper
                    Case "YES", "Y"
                        strPrefix = ED.GetString(New Acad.EditorInput.PromptStringOptions(ControlChars.NewLine & "Enter a new part number prefix: ")) _
                        .StringResult
                    Case "NO", "N"
                        strPrefix = ""
                End Select

                PromptAnyKey =
                    New Acad.EditorInput.PromptKeywordOptions(ControlChars.NewLine & "Would you like to change the part number location? ")
                PromptAnyKey.Keywords.Add("No")
                PromptAnyKey.Keywords.Add("Yes")
                PromptAnyKey.Keywords.Default = "No"
                PromptAnyKey.AllowNone = True
                ' Answering No or cancelling the point pick leaves ModifiedPartNumLoc False, so
                ' attributes keep their positions and only their text changes.
                Select Case ED.GetKeywords(PromptAnyKey).StringResult.ToUpper
                    Case "YES", "Y"

                        ' Laying down: only the outline extents move, by the part's displacement,
                        ' since the pick in that branch is clamped to them in current coordinates.
                        If LayingDown = True Then
                            CabOutlineExtents.TransformBy(PartSize.PartDisplacementMatrix)

                        Else
                            ' Expanded: undo OriginToFlatMat, then apply the displacement;
                            ' extents, origin and all three axes take the same two steps in the
                            ' same order, so they stay consistent with each other.
                            If _EXPANDED = True Then
                                CabOutlineExtents.TransformBy(PartSize.OriginToFlatMat.Inverse)
                                CabOutlineExtents.TransformBy(PartSize.PartDisplacementMatrix)
                                LowerPoint = LowerPoint.TransformBy(PartSize.OriginToFlatMat.Inverse)
                                LowerPoint = LowerPoint.TransformBy(PartSize.PartDisplacementMatrix)
                                xAxis = xAxis.TransformBy(PartSize.OriginToFlatMat.Inverse)
                                xAxis = xAxis.TransformBy(PartSize.PartDisplacementMatrix)
                                yAxis = yAxis.TransformBy(PartSize.OriginToFlatMat.Inverse)
                                yAxis = yAxis.TransformBy(PartSize.PartDisplacementMatrix)
                                zAxis = zAxis.TransformBy(PartSize.OriginToFlatMat.Inverse)
                                zAxis = zAxis.TransformBy(PartSize.PartDisplacementMatrix)
                            Else

                                ' Otherwise only OriginToFlatMat is undone.
                                CabOutlineExtents.TransformBy(PartSize.OriginToFlatMat.Inverse)
                                LowerPoint = LowerPoint.TransformBy(PartSize.OriginToFlatMat.Inverse)
                                xAxis = xAxis.TransformBy(PartSize.OriginToFlatMat.Inverse)
                                yAxis = yAxis.TransformBy(PartSize.OriginToFlatMat.Inverse)
                                zAxis = zAxis.TransformBy(PartSize.OriginToFlatMat.Inverse)
                            End If
                        End If

                        If LayingDown = False Then
                            UcsTbl = Trans.GetObject(DB.UcsTableId, Acad.DatabaseServices.OpenMode.ForRead)
                            ' A UCS record named after the part plus "_UCS" is created or reused,
                            ' set to the transformed origin and axes, and erased again after the
                            ' pick.
                            If UcsTbl.Has(PartSize.Name & "_UCS") = False Then
                                UcsTblRec = New UcsTableRecord
                                UcsTblRec.Name = PartSize.Name & "_UCS"
                                UcsTbl.UpgradeOpen()
                                UcsTbl.Add(UcsTblRec)
                                Trans.AddNewlyCreatedDBObject(UcsTblRec, True)
                            Else
                                UcsTblRec = Trans.GetObject(UcsTbl(PartSize.Name & "_UCS"), Acad.DatabaseServices.OpenMode.ForWrite)
                            End If
                            UcsTblRec.Origin = LowerPoint
                            UcsTblRec.XAxis = xAxis
                            UcsTblRec.YAxis = yAxis


                            CurrentUCSMat = ED.CurrentUserCoordinateSystem
                            ' The alignment matrix maps the current UCS onto the part's frame and
                            ' becomes the editor's UCS, so the picked point comes back in
                            ' part-aligned coordinates.
                            UcsMatrix1 = Matrix3d.AlignCoordinateSystem(CurrentUCSMat.CoordinateSystem3d.Origin,
                                                                            CurrentUCSMat.CoordinateSystem3d.Xaxis,
                                                                            CurrentUCSMat.CoordinateSystem3d.Yaxis,
                                                                            CurrentUCSMat.CoordinateSystem3d.Zaxis,
                                                                            LowerPoint, xAxis, yAxis, zAxis)

                            ' The active viewport shows the UCS icon at the part origin and is
                            ' bound to the temporary record during the pick.
                            vtr = Trans.GetObject(ED.ActiveViewportId, Acad.DatabaseServices.OpenMode.ForWrite)
                            vtr.IconAtOrigin = True
                            vtr.IconEnabled = True
                            vtr.SetUcs(UcsTblRec.ObjectId)
                            ED.CurrentUserCoordinateSystem = UcsMatrix1
                            PointOptions = New PromptPointOptions(ControlChars.NewLine & "Select a New Location for the Part Number")
                            Result = ED.GetPoint(PointOptions)
                            If Result.Status = PromptStatus.OK Then
                                PnI = Result.Value
                                ModifiedPartNumLoc = True
                                ' The pick is clamped in X and Y to the part's stored,
                                ' untransformed extents; e.g. with X from 0 to 600, a pick at X
                                ' 650 becomes 600, Y is clamped the same way, and Z is kept.
                                If PnI.X < PartSize.Extents.MinPoint.X Then
                                    PnI = New Point3d(PartSize.Extents.MinPoint.X, PnI.Y, PnI.Z)
                                ElseIf PnI.X > PartSize.Extents.MaxPoint.X Then
                                    PnI = New Point3d(PartSize.Extents.MaxPoint.X, PnI.Y, PnI.Z)
                                End If
                                If PnI.Y < PartSize.Extents.MinPoint.Y Then
                                    PnI = New Point3d(PnI.X, PartSize.Extents.MinPoint.Y, PnI.Z)
                                ElseIf PnI.Y > PartSize.Extents.MaxPoint.Y Then
                                    PnI = New Point3d(PnI.X, PartSize.Extents.MaxPoint.Y, PnI.Z)
                                End If

                                ' PnAtt is the same spot pushed back by the part thickness along
                                ' the pick frame's Z, and it is used for every attribute after the
                                ' first.
                                PnAtt = New Point3d(PnI.X, PnI.Y, -PartSize.Thickness)

                                Dim FromCoordSys As Matrix3d = Nothing
                                ' FromCoordSys maps world axes onto the viewport's UCS, turning
                                ' both pick-frame points into world coordinates before they are
                                ' written.
                                FromCoordSys = Matrix3d.AlignCoordinateSystem(Point3d.Origin,
                                                                              Vector3d.XAxis, Vector3d.YAxis,
                                                                              Vector3d.ZAxis, vtr.Ucs.Origin,
                                                                              vtr.Ucs.Xaxis, vtr.Ucs.Yaxis,
                                                                              vtr.Ucs.Zaxis)

                                PnI = PnI.TransformBy(FromCoordSys)
                                PnAtt = PnAtt.TransformBy(FromCoordSys)

                            ElseIf Result.Status = PromptStatus.Cancel Then
                            End If
                            ' Reached after both an OK and a cancelled pick, so the temporary UCS
                            ' record does not outlast the command.
                            UcsTblRec.Erase()
                            UcsTblRec.Dispose()
                            vtr.Dispose()
                        Else


                            ' Laying down: there is no temporary UCS; the point is taken in
                            ' current coordinates and clamped to the transformed outline extents,
                            ' with no conversion afterwards.
                            PPO = New PromptPointOptions((ControlChars.NewLine & "Select a New Location for the Part Number"))
                            PromptFirstPoint = ED.GetPoint(PPO)
                            If PromptFirstPoint.Status = PromptStatus.OK Then
                                PnI = PromptFirstPoint.Value
                                ModifiedPartNumLoc = True
                                If PnI.X < CabOutlineExtents.MinPoint.X Then
                                    PnI = New Point3d(CabOutlineExtents.MinPoint.X, PnI.Y, PnI.Z)
                                ElseIf PnI.X > CabOutlineExtents.MaxPoint.X Then
                                    PnI = New Point3d(CabOutlineExtents.MaxPoint.X, PnI.Y, PnI.Z)
                                End If
                                If PnI.Y < CabOutlineExtents.MinPoint.Y Then
                                    PnI = New Point3d(PnI.X, CabOutlineExtents.MinPoint.Y, PnI.Z)
                                ElseIf PnI.Y > CabOutlineExtents.MaxPoint.Y Then
                                    PnI = New Point3d(PnI.X, CabOutlineExtents.MaxPoint.Y, PnI.Z)
                                End If

                                PnAtt = New Point3d(PnI.X, PnI.Y, -PartSize.Thickness)
                            ElseIf PromptFirstPoint.Status = PromptStatus.Cancel Then
                                ' Exit Select leaves the location question at once, so a cancelled
                                ' pick goes straight to the text update with ModifiedPartNumLoc
                                ' False.
                                Exit Select
                            End If

                        End If
                    Case "NO", "N"
                        ModifiedPartNumLoc = False
                End Select
                ' The part's group is looked up by the same "CabRecPart" plus GroupNumber key that
                ' HighLightPart uses.
                DBGroupDict = Trans.GetObject(DB.GroupDictionaryId, AutoCAD.DatabaseServices.OpenMode.ForWrite)
                If Not IsDBNull(DBGroupDict) Then
                    PartsGroupId = DBGroupDict.GetAt("CabRecPart" & PartSize.GroupNumber)
                    For Each ObjectId In CType(Trans.GetObject(PartsGroupId, AutoCAD.DatabaseServices.OpenMode.ForRead), AutoCAD.DatabaseServices.Group).GetAllEntityIds
                        PartObject = Trans.GetObject(ObjectId, AutoCAD.DatabaseServices.OpenMode.ForWrite)
                        ' Only block references are touched, and every attribute in them is
                        ' rewritten regardless of its tag.
                        If PartObject.GetType().Name.ToUpper = "BLOCKREFERENCE" Then
                            Attributes = CType(PartObject, AutoCAD.DatabaseServices.BlockReference).AttributeCollection
                            For Each objTblId In Attributes
                                Att = Trans.GetObject(objTblId, AutoCAD.DatabaseServices.OpenMode.ForRead)
                                ' Attributes are opened for read and then upgraded, since both
                                ' position and text change.
                                Att.UpgradeOpen()
                                If ModifiedPartNumLoc = True Then
                                    ' ScrIndex runs across the whole group, not per block, so only
                                    ' the first attribute visited goes to PnI and every later one
                                    ' to PnAtt; with two single-attribute blocks, the first sits
                                    ' on the picked point and the second at the offset point.
                                    If ScrIndex = 0 Then
                                        ScrIndex += 1
                                        ' AttributeReference derives from DBText, so this cast and
                                        ' the ones below succeed for any attribute.
                                        CType(Att, AutoCAD.DatabaseServices.DBText).AlignmentPoint = New Point3d(PnI.X, PnI.Y, PnI.Z)
                                    Else
                                        DirectCast(Att, AutoCAD.DatabaseServices.DBText).AlignmentPoint = New Point3d(PnAtt.X, PnAtt.Y, PnAtt.Z)
                                    End If
                                End If
                                ' The text is a prefix plus AssignedPartNumber; with no new
                                ' prefix, a stored override wins over Settings.PartNumberPrefix,
                                ' e.g. an empty override, a settings prefix "P" and number 12 give
                                ' "P12".
                                If strPrefix = "" Then
                                    If PartSize.PartPrefixOverride <> "" Then
                                        DirectCast(Att, AutoCAD.DatabaseServices.DBText).TextString = PartSize.PartPrefixOverride & PartSize.AssignedPartNumber
                                    Else
                                        DirectCast(Att, AutoCAD.DatabaseServices.DBText).TextString = Settings.PartNumberPrefix & PartSize.AssignedPartNumber
                                    End If
                                Else
                                    ' A new prefix such as "CAB" gives "CAB12" and is stored as
                                    ' the part's override, so later runs without a new prefix keep
                                    ' "CAB".
                                    DirectCast(Att, AutoCAD.DatabaseServices.DBText) _
                                    .TextString = strPrefix & PartSize.AssignedPartNumber
                                    PartSize.PartPrefixOverride = strPrefix
                                End If
                            Next
                        End If
                    Next
                End If

                ' The editor's UCS is reset to World on the way out, whatever it was before the
                ' command, and Regen redraws the moved text.
                ED.CurrentUserCoordinateSystem = Matrix3d.Identity
                ED.Regen()
            End If
        End If
        ' Commit, dispose and unlock run on every normal exit, including a cancelled pick or a
        ' selection outside the assembly.
        Trans.Commit()
        Trans.Dispose()
        DocLock.Dispose()

    End Sub

End Class
