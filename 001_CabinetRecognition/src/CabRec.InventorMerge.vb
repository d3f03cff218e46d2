Imports System
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Math
Imports System.Windows.Forms
Imports System.ServiceModel
Imports Microsoft.VisualBasic
Imports OpenMode = Autodesk.AutoCAD.DatabaseServices.OpenMode
Imports Microsoft.VisualBasic.Interaction
Imports Microsoft.VisualBasic.Strings
Imports Microsoft.VisualBasic.Collection
Imports Microsoft.VisualBasic.FileIO
Imports System.Collections.ObjectModel
Imports Autodesk.AutoCAD
Imports ACAD = Autodesk.AutoCAD.ApplicationServices.Core.Application
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.DatabaseServices.Filters
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Windows
Imports CREC = CabinetRecognition

Imports AuxillaryLib
Imports System.Windows.Interop
Imports acMPolygonObj = Autodesk.AutoCAD.DatabaseServices.Polyline
Imports acPoly = Autodesk.AutoCAD.Geometry
Imports acPolyCurve = Autodesk.AutoCAD.DatabaseServices.Curve


Partial Public Class CabRec
#Region "  Class Variables  "
    ' Declare global variables

#End Region
#Region " Private Methods "
    ''' <summary>
    ''' Copies the part name from the source solid solo onto the solid solc split off from it,
    ''' adding a suffix j + 2, and gives solc the material of solo. If solo carries no CREC_NAME
    ''' name, solc is left unchanged.
    ''' </summary>
    Private Sub AssignPartNameMaterialToSeparatedBody(ByVal solo As Solid3d, ByRef solc As Solid3d, ByVal j As Integer)
        Dim AppName As String = "CREC_NAME"
        ' The CREC_NAME application name is added to the RegAppTable when it is missing, because
        ' XData tagged with an application name can only be written once that name is registered
        ' in the drawing.
        Dim regAppTbl As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If Not regAppTbl.Has(AppName) Then
            regAppTbl.UpgradeOpen()
            Dim regAppTblRec As New RegAppTableRecord
            regAppTblRec.Name = AppName
            regAppTbl.Add(regAppTblRec)
            Trans.AddNewlyCreatedDBObject(regAppTblRec, True)
        End If
        Dim pname As String = ""
        ' A solid without CREC_NAME XData returns Nothing here, so pname stays empty and nothing
        ' is assigned further down.
        Dim rb As ResultBuffer = solo.GetXDataForApplication(AppName)
        If IsNothing(rb) = False Then
            Dim NextString As Boolean = False
            For Each tV As TypedValue In rb
                ' Takes the first ASCII string that follows the application-name entry. If the
                ' XData holds no string, pname stays empty.
                If NextString AndAlso tV.TypeCode = DxfCode.ExtendedDataAsciiString Then
                    pname = CStr(tV.Value)
                    NextString = False
                End If
                If tV.TypeCode = DxfCode.ExtendedDataRegAppName Then
                    NextString = True
                End If
            Next
            rb.Dispose()
        End If
        If pname <> "" Then
            ' The & operators bind more loosely than +, so j + 2 is added first. For example,
            ' pname "SIDE" with j = 0 gives "SIDE_2".
            pname = pname & "_" & j + 2
            rb = New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, AppName), _
                                  New TypedValue(DxfCode.ExtendedDataAsciiString, pname))
            solc.XData = rb
            rb.Dispose()
            AssignMaterial(solc, solo.Material)
        End If
    End Sub
    ''' <summary>
    ''' Reads the part name from the solid's CREC_NAME XData and fills the part's name, stock name
    ''' and, when appearance recognition is on, its grain direction. Without appearance recognition
    ''' it compares the materials on the top face, the bottom face and the first side face to set
    ''' InventLinked and Reversed. Both flags are only ever set to True here, never cleared.
    ''' </summary>
    Private Sub InventorSCIMConnect(ByRef Part As CabPart, ByRef sol As Solid3d, ByVal CabFeats As CabFeatures, ByRef InventLinked As Boolean, ByRef Reversed As Boolean)
        Dim counter As Integer
        Dim Bots As Integer
        Dim Tops As Integer
        Dim myCol As Collection = New Collection
        Dim p_Material As Boolean
        Dim FceMatId As ObjectId
        Dim FceMatName As String
        Dim SideMatName As String = ""
        Debug.Print("InventorSCIMConnect")

        ' Builds a Brep over the whole solid, using a null subentity, so its faces can be walked
        ' in enumeration order further down.
        Dim fpath As New FullSubentityPath(New ObjectId() {sol.ObjectId}, New SubentityId(SubentityType.Null, IntPtr.Zero))
        Dim brp As New Brep(fpath)

        Dim pname As String = ""
        Dim AppName As String = "CREC_NAME"
        Dim rb As ResultBuffer = sol.GetXDataForApplication(AppName)
        If IsNothing(rb) = False Then
            Dim NextString As Boolean = False
            For Each tV As TypedValue In rb
                If NextString AndAlso tV.TypeCode = DxfCode.ExtendedDataAsciiString Then
                    pname = CStr(tV.Value)
                    NextString = False
                End If
                If tV.TypeCode = DxfCode.ExtendedDataRegAppName Then
                    NextString = True
                End If
            Next
            rb.Dispose()
        End If

        Dim StockName As String = ""
        Dim GrainDirection As Double = 0.0
        ' Names are upper-cased before lookup, so StockNames and GrainDirections are keyed by
        ' upper-case part names. A name missing from either collection leaves the empty stock name
        ' or the 0.0 grain direction.
        If pname <> "" Then
            pname = pname.ToUpper
            If StockNames.Count > 0 Then
                If StockNames.Contains(pname) Then
                    StockName = StockNames(pname)
                End If
            End If

            If GrainDirections.Count > 0 Then
                If GrainDirections.Contains(pname) Then
                    GrainDirection = GrainDirections(pname)
                End If
            End If

        End If
        ' Part.Name is overwritten even when no name was found, which leaves an empty name on the
        ' part.
        Part.Name = pname
        Part.StockName = StockName
        ' In appearance mode the Brep is disposed here and the face analysis below is skipped.
        ' Otherwise the Using block disposes it.
        If Settings.AppearanceRec Then
            Part.GrainDirection = GrainDirection
            brp.Dispose()
        End If

        If Not Settings.AppearanceRec Then
            With CabFeats
                Tops = .TopFceIndex
                Bots = .BotfceIndex
            End With
            Using brp
                For Each fce As Autodesk.AutoCAD.BoundaryRepresentation.Face In brp.Faces
                    ' counter starts at 0, so TopFceIndex and BotfceIndex are zero-based positions
                    ' in the order brp.Faces enumerates the faces.
                    If counter = Tops Or counter = Bots Then
                        Using fce
                            Try
                                FceMatId = sol.GetSubentityMaterial(fce.SubentityPath.SubentId)
                                p_Material = True
                            Catch Ex As Autodesk.AutoCAD.Runtime.Exception
                                p_Material = False
                                Dim cdf = Ex.ErrorStatus
                            Catch ex As System.Exception
                                p_Material = False
                            End Try

                            If p_Material Then
                                FceMatName = CType(Trans.GetObject(FceMatId, OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.Material).Name.ToUpper.Trim
                                ' Faces whose material is GENERIC are not recorded. A face whose
                                ' material lookup throws is recorded as "NONE".
                                If FceMatName.ToUpper = "GENERIC" = True Then
                                ElseIf myCol.Contains(FceMatName) = False Then
                                    ' myCol is keyed by material name and holds the face index. A
                                    ' bottom face with the same material as the top face is
                                    ' therefore not added, and myCol then has a single entry.
                                    myCol.Add(counter, FceMatName)
                                End If
                            Else
                                FceMatName = "NONE"
                                If myCol.Contains(FceMatName) = False Then myCol.Add(counter, FceMatName)
                            End If
                        End Using
                    Else
                        ' Only the first side face met in enumeration order supplies SideMatName.
                        ' Later side faces are skipped without being read.
                        If SideMatName = "" Then
                            Using fce
                                Try
                                    FceMatId = sol.GetSubentityMaterial(fce.SubentityPath.SubentId)
                                    p_Material = True
                                Catch Ex As Autodesk.AutoCAD.Runtime.Exception
                                    p_Material = False
                                    Dim cdf = Ex.ErrorStatus
                                Catch ex As System.Exception
                                    p_Material = False
                                End Try

                                If p_Material Then
                                    SideMatName = CType(Trans.GetObject(FceMatId, OpenMode.ForRead), Autodesk.AutoCAD.DatabaseServices.Material).Name.ToUpper.Trim
                                Else
                                    SideMatName = "NONE"
                                End If
                            End Using
                        End If
                    End If

                    counter = counter + 1
                Next
            End Using
            ' compare Assigned materials to Top & Bottom

            ' scim links using Assigned Materials , Top & Bottom
            If myCol.Count = 2 Then
                Try
                    ' This runs only when the top and bottom faces have two different recorded
                    ' materials. For example, top "OAK", bottom "MAPLE" and side "OAK" give
                    ' myCol("OAK") = Tops, which sets both flags. A side material missing from
                    ' myCol makes the keyed lookup throw, and the catch leaves both flags
                    ' unchanged.
                    If myCol.Item(SideMatName) = Tops Then
                        Reversed = True
                        InventLinked = True
                    End If
                Catch ex As System.Exception

                End Try
            End If

        End If
    End Sub
    ''' <summary>
    ''' Matches the part's assembly solid to an Inventor data entry whose centre of mass lies within
    ''' 0.1 of the solid's centroid. It then copies the entry's name and material onto the part, the
    ''' solid's XData and both face hatches. From the entry's point on a face it decides whether the
    ''' part is reversed. Only the first matching entry is used.
    ''' </summary>
    Private Sub InventorMerge(ByRef Part As CabPart, ByVal CabFeats As CAbFeatures, ByRef InventLinked As Boolean, ByRef Reversed As Boolean, ByRef TopFceHatch As Autodesk.AutoCAD.DatabaseServices.Hatch, ByRef BotFceHatch As Autodesk.AutoCAD.DatabaseServices.Hatch, ByRef materialName As String)
        Dim IData As InventorData = Nothing
        Dim idx As Integer
        Dim CP As New Point3d
        Dim NewData As InventorData = Nothing
        Dim handleId As Handle = Nothing
        Dim entId As Long
        Dim objId As ObjectId
        Dim obj As Solid3d
        Dim PartNameKey As String = "CREC_NAME"
        Dim MaterialKey As String = "CREC_MATERIAL"
        Dim TopSideKey As String = "CREC_TOPSIDE"
        Dim appNameCode As Integer = 1001
        Dim stringCode As Integer = 1000
        Dim rb As ResultBuffer
        ' ensure that the reg apps are present
        Dim regAppTbl As RegAppTable = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)

        ' All three application names are registered before any XData using them is written to the
        ' solid or the hatches.
        If Not regAppTbl.Has(PartNameKey) Then
            regAppTbl.UpgradeOpen()
            Dim regAppTblRec As New RegAppTableRecord
            regAppTblRec.Name = PartNameKey
            regAppTbl.Add(regAppTblRec)
            Trans.AddNewlyCreatedDBObject(regAppTblRec, True)
        End If
        If Not regAppTbl.Has(MaterialKey) Then
            regAppTbl.UpgradeOpen()
            Dim regAppTblRec As New RegAppTableRecord
            regAppTblRec.Name = MaterialKey
            regAppTbl.Add(regAppTblRec)
            Trans.AddNewlyCreatedDBObject(regAppTblRec, True)
        End If
        If Not regAppTbl.Has(TopSideKey) Then
            regAppTbl.UpgradeOpen()
            Dim regAppTblRec As New RegAppTableRecord
            regAppTblRec.Name = TopSideKey
            regAppTbl.Add(regAppTblRec)
            Trans.AddNewlyCreatedDBObject(regAppTblRec, True)
        End If

        ' HCabAsmSolid holds the handle as hexadecimal text. For example, "2A3" gives 675.
        ' GetObjectId is called with createIfNotFound set to False.
        entId = Convert.ToInt64(Part.HCabAsmSolid, 16)
        handleId = New Handle(entId)
        objId = DB.GetObjectId(False, handleId, 0)
        obj = Trans.GetObject(objId, OpenMode.ForWrite)

        Dim p_solm3d As Solid3dMassProperties = obj.MassProperties
        Dim InvPt As Point3d = p_solm3d.Centroid

        ' idx is the one-based position of NewData in InventorDataCol, kept in step so that
        ' Collection.Remove can drop the matched entry.
        idx = 1
        For Each NewData In Settings.InventorDataCol

            IData = NewData

            CP = New Point3d(IData.CenterOfMassX, IData.CenterOfMassY, IData.CenterOfMassZ)

            If InvPt.DistanceTo(CP) < 0.1 Then

                Part.InventorPart = True

                Part.Name = IData.PartName
                rb = New ResultBuffer(New TypedValue(appNameCode, PartNameKey), _
                                      New TypedValue(stringCode, Part.Name))
                obj.XData = rb
                rb.Dispose()

                ' if material of inventor part has non-identical thickness to Material of cabpart.. then amend material
                If IData.MaterialName <> "" Then
                    ' materialName is returned to the caller through ByRef, even when the search
                    ' ends early at the face-point check.
                    materialName = IData.MaterialName
                    For i = 0 To CabMats.Count - 1

                        If CabMats.Item(i).Name.Trim.ToUpper = materialName.Trim.ToUpper Then
                            ' When the listed cabinet material's thickness differs from the part's
                            ' by more than 0.01, the thickness is appended to the name. For
                            ' example, "BIRCH" with thickness 18 and Settings.Decs = 1 becomes
                            ' "BIRCH_18.0".
                            If Abs(CabMats.Item(i).Thickness - Part.Thickness) > 0.01 Then
                                materialName = materialName & "_" & FormatNumber(Part.Thickness, Settings.Decs, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                                Dim nuData As New InventorData

                                IData.MaterialName = materialName

                                nuData = IData

                                ' The updated entry is moved to the end of InventorDataCol. The
                                ' outer loop always leaves after this match, through either of its
                                ' Exit For statements, so the moved entry is never visited again.
                                Settings.InventorDataCol.Remove(idx)
                                Settings.InventorDataCol.Add(nuData)
                                Exit For
                            End If
                        End If
                    Next
                End If

                ' Check if Part is derived from vb reversed, and set local variable "reversed" accordingly
                Dim ucsmat As Matrix3d = CabFeats.OriginToFlatMat

                Dim PtOnFace As New Point3d(IData.PointOnFaceX, IData.PointOnFaceY, IData.PointOnFaceZ)
                ' A face point within 0.1 of this coordinate ends the search here. Reversed,
                ' InventLinked and the hatch XData are then left as they were, although the part
                ' name and XData have already been written.
                If PtOnFace.DistanceTo(New Point3d(-999999999.9, -999999999.9, -999999999.9)) <= 0.1 Then
                    Exit For
                End If
                ' The face point and both hatch maximum points are transformed by the same
                ' OriginToFlatMat, so their Z values are compared in one frame.
                PtOnFace = PtOnFace.TransformBy(ucsmat)
                Dim mattyp As String
                mattyp = IData.MaterialName
                materialName = mattyp
                Dim tposX As Double
                Dim tposy As Double
                Dim tposz As Double

                tposX = TopFceHatch.Bounds.Value.MaxPoint.TransformBy(ucsmat).X
                tposy = TopFceHatch.Bounds.Value.MaxPoint.TransformBy(ucsmat).Y
                tposz = TopFceHatch.Bounds.Value.MaxPoint.TransformBy(ucsmat).Z

                Dim bposX As Double
                Dim bposy As Double
                Dim bposz As Double

                bposX = BotFceHatch.Bounds.Value.MaxPoint.TransformBy(ucsmat).X
                bposy = BotFceHatch.Bounds.Value.MaxPoint.TransformBy(ucsmat).Y
                bposz = BotFceHatch.Bounds.Value.MaxPoint.TransformBy(ucsmat).Z

                ' Reversed is set only when the face point is off the top hatch's Z and on the
                ' bottom hatch's Z, each within 0.001. For example, with top Z = 18, bottom Z = 0
                ' and point Z = 0, the part is reversed. Otherwise the caller's value is kept.
                If Abs(PtOnFace.Z - tposz) >= 0.001 Then
                    If Abs(PtOnFace.Z - bposz) < 0.001 Then
                        Reversed = True
                    End If
                End If


                ' Both hatches get the same CREC_MATERIAL string, which is the material name after
                ' any thickness suffix was added.
                rb = New ResultBuffer(New TypedValue(appNameCode, MaterialKey), _
                                      New TypedValue(stringCode, mattyp))
                BotFceHatch.XData = rb
                rb.Dispose()

                rb = New ResultBuffer(New TypedValue(appNameCode, MaterialKey), _
                                      New TypedValue(stringCode, mattyp))
                TopFceHatch.XData = rb
                rb.Dispose()

                InventLinked = True
                Exit For
            End If
            idx = idx + 1
        Next

    End Sub
    ''' <summary>
    ''' Moves every selected assembly part by one increment of dist along its own expansion vector,
    ''' or back to its assembled place when assemble is True. It runs inside a locked document and
    ''' its own transaction.
    ''' </summary>
    Private Sub ExpandPartsTransform(ByVal dist As Double, ByVal assemble As Boolean)
        ' The message handler is detached while the drawing is changed. It is attached again at
        ' the end only if a drag is still in progress.
        If DRAGGING Then
            RemoveHandler ACAD.PreTranslateMessage, AddressOf ExpandPartsCallBack
        End If
        DWG = ACAD.DocumentManager.MdiActiveDocument
        Dim docLock As DocumentLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor
        Trans = DB.TransactionManager.StartTransaction()
        Dim i As Integer
        Dim PartIdx As Integer = 0
        Dim sol As Solid3d
        Dim SelObj As SelectedObject
        Dim DispMat As Matrix3d
        Dim GrpId As ObjectId
        Dim EntId As ObjectId
        Dim Part As CabPart
        ' PartIdx counts only the selections that pass IsMemberOfAssembly, so the n-th such solid
        ' uses entry n of _PartsVecCol and _PartsDispCol. The same count is used in
        ' ExpandPartsEnd.
        For i = 1 To PSR.Value.Count
            SelObj = PSR.Value(i - 1)
            sol = Trans.GetObject(SelObj.ObjectId, OpenMode.ForRead)
            If IsMemberOfAssembly(sol) Then
                Part = CabAsmbly(CurrentPartAsmIndex)
                ' Each part's entities are found in the group named "CabRecPart" followed by
                ' PartGroupNumber, read right after the IsMemberOfAssembly check.
                GrpId = CType(Trans.GetObject(DB.GroupDictionaryId, OpenMode.ForRead), DBDictionary).GetAt("CabRecPart" & PartGroupNumber)
                Dim Grp As Group = Trans.GetObject(GrpId, OpenMode.ForRead)
                PartIdx = PartIdx + 1
                DispMat = ExpandPartsMatrix(dist, PartIdx, assemble)
                Part.PartDisplacementMatrix = DispMat
                ' DispMat is a relative move, applied to the entities' current positions. During a
                ' drag, PartDisplacementMatrix therefore holds only the latest increment until
                ' ExpandPartsEnd stores the total.
                For Each EntId In Grp.GetAllEntityIds
                    CType(Trans.GetObject(EntId, OpenMode.ForWrite), Entity).TransformBy(DispMat)
                Next
            End If
            sol.Dispose()
        Next
        Trans.Commit()
        Trans.Dispose()
        docLock.Dispose()
        If DRAGGING Then
            AddHandler ACAD.PreTranslateMessage, AddressOf ExpandPartsCallBack
        End If
    End Sub
    ''' <summary>
    ''' Returns the displacement for part index and keeps _PartsDispCol(index) as the running total
    ''' of distance applied along that part's vector.
    ''' </summary>
    Private Function ExpandPartsMatrix(ByVal dist As Double, ByVal index As Integer, ByVal assemble As Boolean) As Matrix3d
        Dim PartVec As Vector3d = _PartsVecCol(index)
        Dim ScaleMat As Matrix3d
        ' In assemble mode the move is the negative of the running total. For example, drags of 2
        ' and 3 along vector (1,0,0) total 5, so the part moves by (-5,0,0) and its total is reset
        ' to 0.
        If assemble Then
            dist = -_PartsDispCol(index)
        End If
        ' Scaling about the origin multiplies the vector's components by dist. A negative dist
        ' therefore moves the part back along its vector.
        ScaleMat = Matrix3d.Scaling(dist, Point3d.Origin)
        PartVec = PartVec.TransformBy(ScaleMat)
        Dim DispMat As Matrix3d = Matrix3d.Displacement(PartVec)
        If assemble Then
            _PartsDispCol(index) = 0.0
            Return DispMat
        End If
        _PartsDispCol(index) = _PartsDispCol(index) + dist
        Return DispMat
    End Function
    ''' <summary>
    ''' Handles left-button down, mouse move and left-button up to drive a horizontal drag that
    ''' expands or collapses the parts.
    ''' </summary>
    Private Sub ExpandPartsCallBack(ByVal sender As Object, ByVal e As PreTranslateMessageEventArgs)
        ' Button-down records the start point, resets the previous point and distance, and starts
        ' the drag.
        If e.Message.message = _WM_LBUTTONDOWN Then
            PTX = e.Message.pt_x
            PTY = e.Message.pt_y
            STARTPTX = PTX
            STARTPTY = PTY
            LASTDIST = 0.0
            LASTPTX = PTX
            LASTPTY = PTY
            DRAGGING = True
        ElseIf DRAGGING And e.Message.message = _WM_MOUSEMOVE Then
            ' The old pointer position becomes the previous one before the new one is read, so
            ' ExpandPartsDragging sees the movement since the last message.
            LASTPTX = PTX
            LASTPTY = PTY
            PTX = e.Message.pt_x
            PTY = e.Message.pt_y
            ExpandPartsDragging()
        ElseIf e.Message.message = _WM_LBUTTONUP Then
            ' Button-up ends the drag and finishes the operation through ExpandPartsEnd.
            PTX = e.Message.pt_x
            PTY = e.Message.pt_y
            LASTPTX = PTX
            LASTPTY = PTY
            DRAGGING = False
            ExpandPartsEnd()
        End If
    End Sub
    Private Sub ExpandPartsDragging()
        ' Only horizontal pointer movement of more than one pixel moves the parts. Vertical
        ' movement is ignored.
        If Abs(LASTPTX - PTX) > 1 Then
            ' For example, a 30-pixel move to the right with XPIXELSPERUNIT = 10 expands by 3
            ' units, and the same move to the left gives -3.
            Dim dist As Double = (PTX - LASTPTX) / XPIXELSPERUNIT
            ExpandPartsTransform(dist, False)
            LASTDIST = dist
            LASTPTX = _PTX
            LASTPTY = _PTY
        End If
    End Sub
    ''' <summary>
    ''' Ends the expand operation. It stores each assembly part's total displacement on the part,
    ''' detaches the message handler, restores QPMODE, and resets NOMUTT to 0.
    ''' </summary>
    Private Sub ExpandPartsEnd()
        Trans = DB.TransactionManager.StartTransaction()
        Dim sol As Solid3d
        Dim SelObj As SelectedObject
        Dim PartIdx As Integer = 0
        Dim i As Integer
        Dim DispMat As Matrix3d
        Dim ScaleMat As Matrix3d
        Dim PartVec As Vector3d
        For i = 1 To PSR.Value.Count
            SelObj = PSR.Value(i - 1)
            sol = Trans.GetObject(SelObj.ObjectId, OpenMode.ForRead)
            If IsMemberOfAssembly(sol) Then
                Dim Part As CabPart = CabAsmbly(CurrentPartAsmIndex)
                PartIdx = PartIdx + 1
                PartVec = _PartsVecCol(PartIdx)
                ' The scale is the running total from ExpandPartsMatrix, so the stored matrix is
                ' the part's whole offset from its assembled place, not the last increment.
                ScaleMat = Matrix3d.Scaling(_PartsDispCol(PartIdx), Point3d.Origin)
                PartVec = PartVec.TransformBy(ScaleMat)
                DispMat = Matrix3d.Displacement(PartVec)
                Part.PartDisplacementMatrix = DispMat
            End If
        Next
        Trans.Commit()
        Trans.Dispose()
        RemoveHandler ACAD.PreTranslateMessage, AddressOf ExpandPartsCallBack
        ACAD.SetSystemVariable("QPMODE", LASTQPMODE)
        ' Three Escape characters are sent to cancel whatever command is active in the document.
        DWG.SendStringToExecute(ChrW(27) & ChrW(27) & ChrW(27), True, False, False)
        ACAD.SetSystemVariable("NOMUTT", 0)
        ED.WriteMessage(vbCrLf & "Expand Parts.")
    End Sub

#End Region

End Class
