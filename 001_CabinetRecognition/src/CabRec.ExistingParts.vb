' Handles parts already modelled in the active drawing. One routine erases solids whose CREC_NAME
' xdata name is not in a CSV parts list, and logs the listed names that no solid carries. Another
' turns grouped solids, hatches and flat entities into CabPart records of a new CabAssembly. A
' third builds a material ON/OFF keyword prompt from that assembly and CabMats. State passes
' through class fields: ProcessExistingParts replaces CabAsmbly and CabMats and sets the drawing,
' database, editor and transaction fields, which EraseUnWantedSolids uses without setting them
' itself.
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Imports Autodesk.AutoCAD.Internal
Imports System.Environment

Imports Autodesk.AutoCAD.Windows

Partial Public Class CabRec

    ''' <summary>
    ''' Resolves the CSV path, collects the listed part names, then in one transaction sorts the
    ''' filtered selection into wanted and unwanted solids by each solid's CREC_NAME xdata name.
    ''' Unwanted solids are erased only if at least one solid matched the list. A stale .log beside
    ''' the CSV is deleted up front and a new one is written only when some listed name matched no
    ''' solid.
    ''' </summary>
    Public Sub EraseUnWantedSolids(Filter As SelectionFilter)
        'This routine will erase the solids unwanted in cabinet
        'the csv file name is of the cabinet plus .csv
        'the list is stored in a log file of the same cabinet with .log extension

        Dim ObjId As ObjectId
        Dim SolidData As Solid3d
        ' Registered application whose xdata carries each solid's part name; it is added to the
        ' drawing below if missing.
        Dim AppName As String = "CREC_NAME"
        Dim RegAppTbl As RegAppTable
        Dim RegAppTblRcd As RegAppTableRecord
        Dim FoundGR As Boolean
        Dim RB As ResultBuffer

        ' 1001 is the xdata group code that opens an application's entries and 1000 is an xdata
        ' string, so the name is the first string after the application marker.
        Dim CNameCode As Integer = 1001
        Dim CNameVal As Integer = 1000

        Dim strPath As String = ""
        Dim sr As IO.StreamReader

        Dim CSVColType As Collection   'Stores the part names listed in the csv file
        Dim FileNameWOExt As String
        Dim DirPath As String
        Dim ColRef As String
        Dim itm As String
        Dim sw As IO.StreamWriter
        Dim objSolidscol As New Collection
        Dim objUnWantedSolidsCol As New Collection

        ' The registry-supplied CSV path is only read while the host monitoring link is active;
        ' otherwise the path is derived from the drawing.
        If Not (SCIMHost Is Nothing) And bsWCF.scim_CommandCenterMonitoringActive Then
            strPath = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSVFile", "")
        End If
        If strPath = "" Then
            ' With no registry path, the CSV must sit beside the drawing with the same base name,
            ' e.g. Cab1.dwg gives Cab1.csv and Cab1.log in the drawing's folder.
            ColRef = DWG.Name

            FileNameWOExt = System.IO.Path.GetFileNameWithoutExtension(DWG.Name)
            DirPath = System.IO.Path.GetDirectoryName(ColRef)
            ' GetDirectoryName gives a trailing separator only for a root folder, so the backslash
            ' is added just when missing.
            If Not (DirPath.EndsWith("\")) Then
                DirPath = DirPath & "\"
            End If
            strpath = DirPath & FileNameWOExt & ".csv"
            If Not System.IO.File.Exists(strPath) Then
                ' Without a CSV there is nothing to compare against, so no solid is erased and any
                ' old log is left untouched.
                Exit Sub
            Else
                If System.IO.File.Exists(DirPath & FileNameWOExt & ".log") Then
                    System.IO.File.Delete(DirPath & FileNameWOExt & ".log")
                End If
            End If
        Else
            If Not System.IO.File.Exists(strPath) Then
                ' A registry path to a file that no longer exists is cleared, so later runs fall
                ' back to the drawing-based path.
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Auto-CIM", "CSVFile", "")
                Exit Sub
            End If
            'get the dir and filewo ext from file of path
            FileNameWOExt = System.IO.Path.GetFileNameWithoutExtension(strPath)
            DirPath = System.IO.Path.GetDirectoryName(strPath)
            If Not (DirPath.EndsWith("\")) Then
                DirPath = DirPath & "\"
            End If
            If System.IO.File.Exists(DirPath & FileNameWOExt & ".log") Then
                System.IO.File.Delete(DirPath & FileNameWOExt & ".log")
            End If
        End If
        'read the part names from the csv file
        sr = New IO.StreamReader(strPath)
        CSVColType = New Collection
        While sr.EndOfStream = False
            ' Each CSV line contributes only its first comma field, with directory and extension
            ' stripped, e.g. Cab_Door.sat,2 yields Cab_Door keyed as CAB_DOOR; a repeated name is
            ' stored once.
            ColRef = sr.ReadLine.Trim
            itm = ColRef.Split(",")(0)
            'get the solid name
            Dim line As String
            line = itm
            Try
                Dim FileName As String = System.IO.Path.GetFileNameWithoutExtension(line)
                'Check to see if this is already in the collection
                If Not CSVColType.Contains(FileName.ToUpper.Trim) Then
                    CSVColType.Add(FileName, FileName.ToUpper.Trim)
                End If
            Catch ex As Exception
                ' A first field that the Path call rejects stops reading; names collected so far
                ' are kept.
                Exit While
            End Try
        End While
        sr.Close()
        sr.Dispose()


        'Select all readin the solids and erase unwanted ones
        PSR = ED.SelectAll(Filter)
        ' With nothing selected the routine ends before any erase or log is written.
        If IsNothing(PSR.Value) Then
            Exit Sub
        End If

        Dim ARR() As ObjectId = PSR.Value.GetObjectIds
        Dim ThisXdata As String
        Trans = DB.TransactionManager.StartTransaction
        BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)

        BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

        'Create def reg app table and see if app name is in new drawings database
        RegAppTbl = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If Not RegAppTbl.Has(AppName) Then
            RegAppTbl.UpgradeOpen()
            RegAppTblRcd = New RegAppTableRecord
            RegAppTblRcd.Name = AppName
            RegAppTbl.Add(RegAppTblRcd)
            Trans.AddNewlyCreatedDBObject(RegAppTblRcd, True)
        End If

        Dim tempNamesCol As Collection
        tempNamesCol = New Collection
        ' Every selected object is opened as a Solid3d, so the filter passed in is expected to
        ' select only 3D solids.
        For ObjID_cntr As Integer = 0 To UBound(ARR)
            ObjId = ARR(ObjID_cntr)
            SolidData = Trans.GetObject(ObjId, OpenMode.ForWrite)

            'Only examine solids continue if not a solid
            ThisXdata = ""
            RB = SolidData.GetXDataForApplication(AppName)
            If Not IsNothing(RB) Then
                'Get the name
                FoundGR = False
                ' Only a string that follows the 1001 marker counts, and FoundGR is then cleared
                ' so later strings in the buffer are ignored.
                For Each tmpTypVal As TypedValue In RB
                    If FoundGR = True AndAlso tmpTypVal.TypeCode = CNameVal Then
                        ThisXdata = CStr(tmpTypVal.Value) 'get the name
                        ThisXdata = ThisXdata.ToUpper.Trim
                        FoundGR = False
                    End If
                    If tmpTypVal.TypeCode = CNameCode Then
                        FoundGR = True
                    End If
                Next

                RB.Dispose()
            End If

            ' Records each distinct name found in the drawing, used afterwards to spot CSV entries
            ' with no matching solid.
            If Not tempNamesCol.Contains(ThisXdata) Then
                tempNamesCol.Add(ThisXdata, ThisXdata)
            End If
            'Check to see if exists in the collection
            If Not CSVColType.Contains(ThisXdata) Then
                objUnWantedSolidsCol.Add(SolidData.ObjectId)
            Else
                objSolidscol.Add(SolidData.ObjectId)
            End If
        Next
        ' Erasing is skipped when no solid matched the list at all, so a CSV that does not fit
        ' this drawing leaves every solid in place.
        If objSolidscol.Count > 0 Then
            For Each objId In objUnWantedSolidsCol
                SolidData = Trans.GetObject(objId, OpenMode.ForWrite)
                SolidData.Erase()
            Next
        End If
        Trans.Commit()
        Trans.Dispose()
        'Create a log file of not found parts
        Dim tempNotFndCol As Collection
        tempNotFndCol = New Collection
        For Each itm In CSVColType
            ' Values keep the CSV's original case and are upper-cased here for the lookup and the
            ' log text.
            itm = itm.ToUpper.Trim
            If Not tempNamesCol.Contains(itm) Then
                ' Added without a key; the CSV collection already holds each name once.
                tempNotFndCol.Add(itm, Nothing)
            End If
        Next
        If tempNotFndCol.Count > 0 Then
            ' Overwrites any file of that name; each missing part gets one line ending in not
            ' found in assembly.
            sw = New IO.StreamWriter(DirPath & FileNameWOExt & ".log")

            For Each itm In tempNotFndCol
                sw.WriteLine(itm & " not found in assembly")
            Next
            sw.Close()
            sw.Dispose()
        End If



        If Not PSR.Value Is Nothing Then
            PSR.Value.Dispose()
        End If

ExitPnt:
    End Sub

    ''' <summary>
    ''' Builds a fresh CabAssembly from parts already in the drawing. objIdsCol and grpNameCol are
    ''' parallel 1-based collections: item i of the first is one part's ObjectId array and item i of
    ''' the second is its group name. Each part gets its own transaction: its solid goes through
    ''' ExamineSolid, its circle and polyline features are counted as top, bottom, through or side,
    ''' and a CabPart is added. Returns Nothing when no part yields a result above zero.
    ''' </summary>
    Public Function ProcessExistingParts(objIdsCol As Collection, grpNameCol As Collection) As CabAssembly

        Dim ObjId As ObjectId
        Dim SolidData As Solid3d
        Dim Grp As String
        ' Hatch xdata under this application distinguishes a part's top hatch from its bottom one.
        Dim AppName As String = "CREC_TOPSIDE"
        Dim RegAppTbl As RegAppTable
        Dim RegAppTblRcd As RegAppTableRecord
        Dim ThisXdata As String  'type of side

        Dim CNameCode As Integer = 1001
        Dim CNameVal As Integer = 1000
        Dim objId_col() As ObjectId
        Dim objIdBottom As ObjectId
        Dim dbObj As DBObject
        Dim ent As Entity
        Dim TopHatch As Hatch = Nothing
        Dim BotHatch As Hatch = Nothing
        Dim FoundSolid As Boolean = False
        Dim FoundGR As Boolean

        Dim CabPart As CabPart
        Dim SolidExamineResult As CabFeatures
        Dim workplaneinverse As Matrix3d

        Dim bfeatcnt As Integer, tfeatcnt As Integer, thrufeatcnt As Integer, sfeatcnt As Integer

        Dim FlatEntities As Collection

        Dim IsFoundSolid2 As Boolean 'Is solid found from direction otherthan front and right side

        Dim VCube As Boolean

        Dim ThicknessOfSolid As Double
        Dim thick As Double
        Dim PlNorm As Vector3d
        Dim elev As Double
        Dim Extnts As Extents3d
        Dim XDataBuffer As ResultBuffer

        Dim NOSolidsFound As Integer = 0


        Dim UCSIcon As Integer
        Dim ThreeDNavCubeIcon As Integer

        Dim PartNumber As Integer


        If Not (SCIMHost Is Nothing) And bsWCF.scim_CommandCenterMonitoringActive Then
            SCIMHost.SendSCIMCommMessage("Processing Parts")
            SCIMHost.UpdateInterfaceProgress(0.1, "SOLIDCIM", "Processing Parts")
            SCIMHost.UpdateInterfaceTotalProgress(0.15, "SOLIDCIM")
        End If
        ' Both shared collections are replaced, so any assembly or materials from a previous run
        ' are dropped.
        CabAsmbly = New CabAssembly
        CabMats = New CabMaterials

        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        ' The lock is held for the whole method and released just before returning.
        Dim DocLock As DocumentLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor

        Trans = DB.TransactionManager.StartTransaction

        'Create def reg app table and see if app name is in new drawings database
        RegAppTbl = Trans.GetObject(DB.RegAppTableId, OpenMode.ForRead)
        If Not RegAppTbl.Has(AppName) Then
            RegAppTbl.UpgradeOpen()
            RegAppTblRcd = New RegAppTableRecord
            RegAppTblRcd.Name = AppName
            RegAppTbl.Add(RegAppTblRcd)
            Trans.AddNewlyCreatedDBObject(RegAppTblRcd, True)
        End If


        ' Every layer is turned on before parts are examined; the change is committed and not
        ' reverted at the end.
        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)
        Dim L_Enum As SymbolTableEnumerator
        L_Enum = LT.GetEnumerator
        While L_Enum.MoveNext
            Dim LTR As LayerTableRecord = L_Enum.Current.GetObject(OpenMode.ForWrite)
            'switch on all layers
            LTR.IsOff = False
        End While
        L_Enum.Dispose()
        Trans.Commit()
        Trans.Dispose()


        'Construct list of named entities for each part
        UCSIcon = Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("UCSICON")
        Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("UCSICON", 0)
        ThreeDNavCubeIcon = Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("NAVVCUBEDISPLAY")
        Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("NAVVCUBEDISPLAY", 0)
        Dim Lcntr As Integer
        For Lcntr = 1 To objIdsCol.Count

            FlatEntities = New Collection
            Trans = DB.TransactionManager.StartTransaction
            BT = Trans.GetObject(DB.BlockTableId, OpenMode.ForRead)

            BTR = BT(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
            ' Both collections are read at the same index, so they must have equal length and
            ' matching order.
            objId_col = objIdsCol(Lcntr)
            grp = grpNameCol(Lcntr)

            ' Reset per part so a hatch or solid from the previous group cannot carry over.
            objIdBottom = Nothing
            TopHatch = Nothing
            BotHatch = Nothing

            For Each ObjId In objId_col
                dbObj = Trans.GetObject(ObjId, OpenMode.ForWrite)

                ' Members are classified by runtime type name; if a group holds several hatches of
                ' one side or several solids, the last one wins.
                If dbObj.GetType.Name.ToUpper = "HATCH" Then
                    'Determine whether this is a TOP or BOTTOM side
                    ent = dbObj
                    ThisXdata = ""
                    XDataBuffer = ent.GetXDataForApplication(AppName)

                    If Not IsNothing(XDataBuffer) Then
                        'Get the name
                        FoundGR = False
                        For Each tmpTypVal As TypedValue In XDataBuffer
                            If FoundGR = True AndAlso tmpTypVal.TypeCode = CNameVal Then
                                ThisXdata = CStr(tmpTypVal.Value)
                                FoundGR = False
                            End If
                            If tmpTypVal.TypeCode = CNameCode Then
                                FoundGR = True
                            End If
                        Next

                        XDataBuffer.Dispose()
                    End If
                    ' Only the xdata string TOP marks the top hatch; any other value, or no
                    ' CREC_TOPSIDE xdata, makes it the bottom hatch, which is hidden.
                    If ThisXdata = "TOP" Then
                        TopHatch = ent
                        TopHatch.Visible = True
                    Else
                        BotHatch = ent
                        BotHatch.Visible = False
                    End If
                ElseIf dbObj.GetType.Name.ToUpper = "SOLID3D" Then
                    ent = dbObj
                    ent.Visible = True
                    objIdBottom = ObjId

                Else
                    'Not a solid
                    ent = dbObj
                    ent.Visible = True
                    ' Block references are made visible but never treated as features; every other
                    ' non-solid, non-hatch entity is a candidate feature.
                    If ent.GetType.Name.ToUpper <> "BLOCKREFERENCE" Then
                        FlatEntities.Add(ent)
                    End If
                End If
            Next
            If Not objIdBottom.IsNull Then
                'Get the solid
                dbObj = Trans.GetObject(objIdBottom, OpenMode.ForWrite)
                If dbObj.GetType.Name.ToUpper = "SOLID3D" Then
                    SolidData = dbObj
                    ' The part number is parsed from the group name's eleventh character on, so
                    ' group names need a numeric tail after ten leading characters or this line
                    ' throws.
                    PartNumber = CInt(grp.Substring(10))

                    'Examine the part
                    _CurrentFlatEntities = New Collection
                    SolidExamineResult = ExamineSolid(SolidData, Settings.Maxthickness, Settings.Minthickness, TopHatch, True, Settings.CubeLimit, False, IsFoundSolid2)
                    SolidData = Trans.GetObject(SolidData.Id, OpenMode.ForWrite)

                    If SolidExamineResult.Result > 0 Then

                        bfeatcnt = 0
                        tfeatcnt = 0
                        thrufeatcnt = 0

                        Dim RP As Solid3dMassProperties
                        RP = SolidData.MassProperties
                        Extnts = SolidData.GeometricExtents

                        ' Thickness is the solid's Z extent as it sits after ExamineSolid and
                        ' before the inverse transform below; through features are judged against
                        ' it.
                        ThicknessOfSolid = Math.Abs(Extnts.MaxPoint.Z - Extnts.MinPoint.Z)
                        workplaneinverse = SolidExamineResult.OriginToFlatMat

                        'Count the features of the part
                        Dim m As Integer = 1
                        Dim NumFlatEnts As Integer = FlatEntities.Count
                        sfeatcnt = 0
                        Do While m <= NumFlatEnts
                            ent = FlatEntities(m)
                            ' Flat entities are moved by OriginToFlatMat into the frame where
                            ' thickness and normals are judged; the inverse after the loop moves
                            ' them back with the solid and face planes.
                            ent.TransformBy(workplaneinverse)
                            VCube = False
                            ' An entity disposed by the transform is dropped from the collection
                            ' and the loop bound shortened to match.
                            If ent.IsDisposed Then
                                FlatEntities.Remove(m)
                                NumFlatEnts = NumFlatEnts - 1
                            Else
                                Dim entType As String
                                entType = ent.GetType.Name.ToUpper
                                ' Only Circle and Polyline entities are classified; other types
                                ' leave VCube False and are not counted.
                                Select Case entType
                                    Case "CIRCLE"
                                        VCube = True
                                        Dim ThisCircle As Circle
                                        ThisCircle = ent
                                        thick = Math.Abs(ThisCircle.Thickness)
                                        PlNorm = ThisCircle.Normal
                                        ' elev holds the Z component of the normal, not an
                                        ' elevation; it picks side, top or bottom below.
                                        elev = PlNorm.Z
                                    Case "POLYLINE"
                                        VCube = True 'Is polyline
                                        Dim ThisPolyline As Polyline
                                        ThisPolyline = ent
                                        thick = Math.Abs(ThisPolyline.Thickness)
                                        PlNorm = ThisPolyline.Normal
                                        elev = PlNorm.Z
                                End Select
                            End If

                            If VCube Then

                                ' Tests run in order and the first hit wins: thickness equal to
                                ' the solid's within 0.001, not on a BEVEL layer, is through;
                                ' normal Z within 0.0001 of zero is side; then IsFeatureOnBottom;
                                ' then normal Z above 0.001 is top and below -0.001 is bottom.
                                ' E.g. with an 18 thick solid, a circle of thickness 5 and normal
                                ' (0,0,1) counts as top unless IsFeatureOnBottom claims it; a
                                ' normal Z of 0.0005 is counted only if IsFeatureOnBottom accepts
                                ' it.
                                If Math.Abs(thick - ThicknessOfSolid) < 0.001 And Not (ent.Layer.ToUpper.StartsWith("BEVEL")) Then

                                    thrufeatcnt = thrufeatcnt + 1
                                ElseIf Math.Abs(elev - 0) < 0.0001 Then
                                    sfeatcnt = sfeatcnt + 1
                                ElseIf IsFeatureOnBottom(ent, ThicknessOfSolid) Then
                                    bfeatcnt = bfeatcnt + 1
                                ElseIf Math.Abs(PlNorm.Z) > 0.001 And elev > 0 Then
                                    tfeatcnt = tfeatcnt + 1
                                ElseIf Math.Abs(PlNorm.Z) > 0.001 And elev < 0 Then
                                    bfeatcnt = bfeatcnt + 1
                                End If
                            End If
                            m = m + 1
                        Loop

                        SolidExamineResult.BotFeatCnt = bfeatcnt
                        SolidExamineResult.TopFeatCnt = tfeatcnt
                        SolidExamineResult.ThruFeatCnt = thrufeatcnt

                        SolidExamineResult.SideFeatCnt = sfeatcnt

                        workplaneinverse = SolidExamineResult.OriginToFlatMat
                        ' The inverse undoes OriginToFlatMat, so the solid, both face planes and
                        ' the flat entities are handed to CreateCabPart in one common frame.
                        workplaneinverse = workplaneinverse.Inverse
                        SolidData.TransformBy(workplaneinverse)
                        SolidExamineResult.TopFcePlane.TransformBy(workplaneinverse)
                        SolidExamineResult.BotFcePlane.TransformBy(workplaneinverse)
                        For Each ent In FlatEntities
                            ent.TransformBy(workplaneinverse)
                        Next

                        'Create a part data structure
                        CabPart = CreateCabPart(SolidData, SolidExamineResult, TopHatch, BotHatch, True, PartNumber, FlatEntities, Nothing, Nothing, False)
                        CabAsmbly.Add(CabPart)
                        FoundSolid = True
                        NOSolidsFound += 1
                        ED.WriteMessage(vbCrLf & "Examined Existing Part " + Str(NOSolidsFound))
                    End If

                End If
            End If
            Trans.Commit()
            Trans.Dispose()

        Next

        Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("UCSICON", UCSIcon)
        Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("NAVVCUBEDISPLAY", ThreeDNavCubeIcon)
        ED.Regen()
        ' An empty result is returned as Nothing rather than an empty assembly, and
        ' UpdatePartNames runs only for a non-empty one.
        If FoundSolid = False Then
            CabAsmbly = Nothing
        End If

        If Not IsNothing(CabAsmbly) Then
            'Update the part names since we have now got issues of parts being added as cabinets had to be named
            UpdatePartNames(False)
        End If

        DocLock.Dispose()
        Return CabAsmbly
    End Function

    ''' <summary>
    ''' Builds the keyword prompt for toggling material layers. A material is listed only if some
    ''' part in CabAsmbly has its 1-based position as MaterialIndex and the same thickness within
    ''' 0.0001, and only once per name regardless of case. Its label is its position, name and the
    ''' action its _CabMaterial_ layer would take.
    ''' </summary>
    Public Function GetMaterialSizesOptions() As String
        'Construct the materials menu
        'Loop through the materials and look at their layers
        Dim CabMat As CabMaterial
        Dim CabPart As CabPart
        Dim LayerName As String
        Dim OnOrOff As String = ""
        Dim MatArr() As String = New String(0) {}
        Dim NumArr() As Integer = New Integer() {0}
        Dim cntr As Integer
        Dim NameColl As New Collection
        Dim TmpNm As String
        Dim menuOptions As String = "Select Material ON/OFF Option["
        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim DocLock As DocumentLock = DWG.LockDocument(DocumentLockMode.ProtectedAutoWrite, Nothing, Nothing, True)
        DB = DWG.Database
        ED = DWG.Editor

        Trans = DB.TransactionManager.StartTransaction

        LT = Trans.GetObject(DB.LayerTableId, OpenMode.ForRead)

        'Remove duplicates from the material collection
        cntr = 0

        ' CPIdx is the 1-based position of CabMat in CabMats, which is what MaterialIndex is
        ' compared with.
        Dim CPIdx As Integer = 1
        Dim NumTMats As Integer
        For Each CabMat In CabMats
            NumTMats = 0
            For Each CabPart In CabAsmbly
                If CPIdx = CabPart.MaterialIndex And Math.Abs(CabMat.Thickness - CabPart.Thickness) < 0.0001 Then
                    NumTMats = NumTMats + 1
                End If
            Next
            If NumTMats Then
                TmpNm = CabMat.Name
                If Not NameColl.Contains(TmpNm.ToUpper) Then
                    'Go through the layers and if layer matches material then get the on or off
                    LayerName = "_CabMaterial_" + CabMat.Name
                    OnOrOff = ""

                    Dim L_Enum As SymbolTableEnumerator
                    L_Enum = LT.GetEnumerator
                    While L_Enum.MoveNext
                        Dim LTR As LayerTableRecord = L_Enum.Current.GetObject(OpenMode.ForRead)
                        ' Layer names compare case-insensitively; OnOrOff names the action
                        ' offered: ON when the layer is off, OFF when it is on, and nothing when
                        ' no such layer exists.
                        If LTR.Name.ToUpper = LayerName.ToUpper Then
                            If LTR.IsOff Then
                                OnOrOff = "ON"
                            Else
                                OnOrOff = "OFF"
                            End If
                            Exit While
                        End If
                    End While
                    L_Enum.Dispose()

                    ' Arrays are sized by cntr, which counts every material including skipped
                    ' ones, so skipped positions leave key 0 and no text. E.g. materials A used
                    ' with its layer on, B unused, C used with its layer off give NumArr {1,0,3}
                    ' and MatArr {1_A OFF/, Nothing, 3_C ON/}.
                    ReDim Preserve NumArr(cntr)
                    ReDim Preserve MatArr(cntr)
                    NumArr(cntr) = cntr + 1
                    MatArr(cntr) = CStr(cntr + 1) + "_" + TmpNm + " " + OnOrOff + "/"
                    NameColl.Add(TmpNm, TmpNm.ToUpper)

                End If
            End If
            cntr = cntr + 1
            CPIdx += 1
        Next

        ' Sorting by NumArr moves empty zero-key slots first, and Nothing adds no text when
        ' concatenated, so the example yields Select Material ON/OFF Option[1_A OFF/3_C ON/ALL
        ' ON/eXit] <eXit>: .
        Array.Sort(NumArr, MatArr)

        For cntr = 0 To UBound(NumArr)
            menuOptions += MatArr(cntr)
        Next
        ' With no material in use only ALL ON and eXit are offered, eXit being the default.
        menuOptions += "ALL ON/eXit] <eXit>: "
        ' The transaction only reads layers, so committing ends it without changes.
        Trans.Commit()
        Trans.Dispose()
        DocLock.Dispose()
        Return menuOptions
    End Function
End Class
