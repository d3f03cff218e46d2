' Gathers 3D solids from the drawing, splits any solid made of several disjoint bodies into
' separate solids, then examines each solid in turn to recognize a part with top and bottom faces,
' machining features and face hatches, and adds each recognized part to a CabAssembly that it
' returns. How the solids are gathered depends on the mode. When IsInScimConnect is set, every
' model space solid is taken. With Settings.ReverseCutSide, the solids already on the reverse-side
' layer are taken. Otherwise the user is prompted, after block inserts may have been exploded.
' Each solid is handled in its own transaction in a fixed order: ExamineSolid, face normalization,
' DefineFeatures, CreateFaceHatch, CreateCabPart, then erasing the temporary entities. The state
' that links these helpers lives in class fields such as DB, ED, Trans, CabAsmbly, CabMats, the
' _Current collections and TogglePanelization, while UCSICON and NAVVCUBEDISPLAY are switched off
' during the run and restored at the end.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports System.Math
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Colors
Imports System.ComponentModel
Imports Autodesk.AutoCAD.Interop
Imports scWCFCommonIntf.bsWCF
Imports Autodesk.AutoCAD.Internal

Partial Public Class CabRec

#Region "Process Solids"

#Region "Process Solids"
    ''' <summary>
    ''' AddingParts only matters on the interactive path, where True skips exploding and erasing
    ''' when block inserts exist. CabAsmbly is a class field that is created only when it is
    ''' Nothing, so any assembly left from an earlier call receives the new parts. The result is
    ''' that field, or Nothing when it holds no parts at the end.
    ''' </summary>
    Public Function ProcessSolids(ByVal AddingParts As Boolean) As CabAssembly

        Dim X As Integer
        Dim Y As Integer
        Dim CurrentIndex As Integer
        Dim CabFeatures As CabFeatures = Nothing
        Dim AlignmentMatrix As Matrix3d
        Dim PrimaryCabPart As CabPart
        Dim UpperHatch As Hatch = Nothing
        Dim LowerHatch As Hatch = Nothing
        Dim TopFeatCnt As Integer
        Dim BotFeatCnt As Integer
        Dim ThruFeatCnt As Integer
        Dim SideFeatCnt As Integer
        Dim PartCounter As Int32 = 0
        Dim MaxValue As Integer
        Dim SepCount As Integer
        Dim DumSolid As Solid3d
        Dim MSolid As Solid3d
        Dim TEt As Entity
        ' Holds the selected ids first and then the ids of separated bodies appended after them;
        ' the main loop walks this array by index.
        Dim MultArray() As ObjectId
        ' Collects the ids of bodies created by SeparateBody during the first pass; it starts as
        ' Nothing and grows one slot at a time.
        Dim MultSelection As ObjectId() = Nothing

        ' Count of ids in MultSelection, which is also the next free index used by ReDim Preserve.
        Dim TotalMultCount As Integer = 0
        Dim nSelectedItem As Autodesk.AutoCAD.DatabaseServices.ObjectId
        Dim nBrep As Brep
        Dim separateSolids() As Solid3d = Nothing
        Dim PFeatures As Collection = Nothing
        Dim TopEnt As Entity = Nothing
        Dim BotEnt As Entity = Nothing
        Dim BotP As Polyline
        Dim TopElev As Double
        Dim BotElev As Double
        Dim VDir As Vector3d
        Dim NVal As Double
        Dim UCSICONR As Int32
        Dim NAVVCUBEDISPLAYR As Int32
        ' Set only after both system variables have been read and changed, so the final restore
        ' runs only when there are saved values to put back.
        Dim bSysVarsSaved As Boolean = False
        ' Passed to ExamineSolid and read afterwards to choose the slicing call and to pass on to
        ' DefineFeatures, so it carries what ExamineSolid found about the solid.
        Dim bIsCircle As Boolean

        Dim bRefFound As Boolean
        ' Reset to False for each solid; its value after CreateCabPart decides whether the solid
        ' goes to the reverse-side layer instead of into the assembly.
        Dim bIsReverse As Boolean = False
        ' Used only to zoom to extents after block inserts have been exploded.
        Dim acApp As AcadApplication = Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication

        SupportFunctions.EnableSecondShifts()
        ' DB, DWG and ED are class fields that the other CabRec members called below also use, so
        ' they are taken from the working database before any other step.
        DB = HostApplicationServices.WorkingDatabase()
        DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.GetDocument(DB)
        ED = DWG.Editor

        Dim VOK As Boolean
        ' Collects each xref graph node that has a loaded database whose file differs from the
        ' host drawing and whose status is Resolved, then binds them all in one call. The filename
        ' test keeps the host drawing's own node out of the list. A node that throws while being
        ' read is skipped silently.
        If Settings.BindXREF Then
            Dim xrefsIdsToBind As New ObjectIdCollection
            Dim xrefGraph As XrefGraph = DB.GetHostDwgXrefGraph(False)
            For gi As Integer = 0 To xrefGraph.NumNodes - 1
                Try
                    Dim xrefNode As XrefGraphNode
                    xrefNode = xrefGraph.GetXrefNode(gi)
                    If xrefNode.Database IsNot Nothing Then
                        If Not xrefNode.Database.Filename.Equals(DB.Filename) Then
                            If xrefNode.XrefStatus = XrefStatus.Resolved Then
                                xrefsIdsToBind.Add(xrefNode.BlockTableRecordId)
                            End If
                        End If
                    End If
                Catch ex As System.Exception
                End Try
            Next
            If xrefsIdsToBind.Count > 0 Then
                ' The True argument requests an insert-style bind, so the xref contents merge into
                ' the host's own tables rather than being prefixed.
                DB.BindXrefs(xrefsIdsToBind, True)
            End If
        End If
        ED.UpdateTiledViewportsInDatabase()

        Dim filList(1) As TypedValue
        filList(0) = New TypedValue(0, "3DSOLID") 'Entity name is 3DSOLID
        filList(1) = New TypedValue(67, 0) 'Model space only
        ' The same filter is given to EraseUnWantedSolids, SelectAll and the prompt, so all three
        ' work only on solids in model space.
        Dim filter As New SelectionFilter(filList)

        Dim insertfilterlist(1) As TypedValue
        insertfilterlist(0) = New TypedValue(0, "INSERT") 'Entity name is INSERT
        insertfilterlist(1) = New TypedValue(67, 0) 'Model space only
        ' Used only to find out whether any block references exist in model space before the user
        ' is prompted.
        Dim insertfilter As New SelectionFilter(insertfilterlist)

        ' PSO is used only by the interactive GetSelection call; AllowDuplicates False keeps a
        ' solid that is picked twice from being listed twice.
        PSO = New PromptSelectionOptions
        PSO.AllowDuplicates = False
        PSO.MessageForAdding = "Select 3D Solids: "

        ' Cleared before any block exploding below, so a value from an earlier call does not carry
        ' over.
        ProcessingMultipleSolidWorksBlocks = False
        Dim ExpLoded As Boolean
        ' Connected mode takes every model space solid with no prompt, after EraseUnWantedSolids
        ' has run on the same filter.
        If IsInScimConnect Then
            EraseUnWantedSolids(filter)
            PSR = ED.SelectAll(filter)
        Else
            ' setup filtered selection for reverse side solids
            ' searching for solids on REVERSE layer to find out how many 
            ' reverse side solids have already been identified
            If Settings.ReverseCutSide Then

                ' Unlike the other filters, this one uses group 330 to restrict the owner to the
                ' current space and group 8 to restrict the layer. Every solid that matches is
                ' selected without a prompt.
                Dim revfilterlist(2) As TypedValue
                revfilterlist(0) = New TypedValue(0, "3DSOLID")   ' Entity name is 3DSOLID
                revfilterlist(1) = New TypedValue(330, DB.CurrentSpaceId)
                revfilterlist(2) = New TypedValue(8, "_CabzzzReverseSide") 'Entity's layer is ...
                Dim revfilter As New SelectionFilter(revfilterlist)

                ' search for reverse side marker solids already added
                PSR = ED.SelectAll(revfilter)

            Else

                ' This result is only a probe for block references; PSR is replaced by the user's
                ' selection further down.
                PSR = ED.SelectAll(insertfilter)

                If Not IsNothing(PSR.Value) Then
                    If Not AddingParts Then
                        ' Exploding happens only when parts are not being added. Sketch data is
                        ' read only when there is exactly one insert and RetainSketchData is on.
                        ' If AddingParts is True and inserts exist, neither exploding nor
                        ' EraseUnWantedSolids runs.
                        If PSR.Value.Count >= 1 Then
                            If PSR.Value.Count = 1 And Settings.RetainSketchData = True Then
                                GetSketchData()
                            End If
                            ExpLoded = SolidWorksExplodeBlocks()
                            EraseUnWantedSolids(filter)

                        End If
                    End If
                Else
                    ' No inserts were found, so unwanted solids are erased directly before the
                    ' prompt.
                    EraseUnWantedSolids(filter)
                End If
                ' After exploding, the view is zoomed to extents so that the new solids are
                ' visible when the user picks.
                If ExpLoded Then
                    acApp.ZoomExtents()

                End If
                ' If the user cancels or picks nothing, PSR.Value is Nothing and the method goes
                ' straight to the final cleanup.
                PSR = ED.GetSelection(PSO, filter)

            End If
        End If

        ' Every step below, including the system variable changes, runs only when a selection set
        ' exists.
        If Not IsNothing(PSR.Value) Then

            ' turn off the ucsicon
            UCSICONR = CInt(Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("UCSICON"))
            Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("UCSICON", 0)

            '  first store the current NAVVCUBEDISPLAY variable setting for later reset
            ' and set it to 0 to turn off the navigation cube display
            NAVVCUBEDISPLAYR = CInt(Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("NAVVCUBEDISPLAY"))
            Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("NAVVCUBEDISPLAY", 0)
            ' From here on, a failure in the separation pass puts these two variables back in its
            ' own catch; otherwise the end of the method restores them.
            bSysVarsSaved = True

            MultArray = PSR.Value.GetObjectIds
            ' The first transaction only splits solids with several bodies. It is committed before
            ' the per-solid processing starts, so the new bodies already have database ids when
            ' the main loop opens them.
            Trans = DB.TransactionManager.StartTransaction
            Try
            X = 0

            BT = CType(Trans.GetObject(DB.BlockTableId, OpenMode.ForRead), BlockTable)
            BTR = CType(Trans.GetObject(BT.Item(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)

            ' UBound gives the last index, so the loop is inclusive. For example, a selection of 1
            ' solid gives MaxValue 0 and a single pass.
            MaxValue = UBound(MultArray)

            For X = 0 To MaxValue

                nSelectedItem = MultArray(X)
                TEt = CType(Trans.GetObject(nSelectedItem, OpenMode.ForRead), Entity)
                Dim layername As String = TEt.Layer

                LT = CType(Trans.GetObject(DB.LayerTableId, OpenMode.ForRead), LayerTable)
                ' Solids on locked layers are skipped only in this separation pass. Their ids stay
                ' in MultArray, so the main loop still reaches them.
                Dim layerid As ObjectId = LT.Item(layername)
                Dim layerrec As LayerTableRecord = CType(layerid.GetObject(OpenMode.ForRead), LayerTableRecord)
                If layerrec.IsLocked Then
                    Continue For
                End If

                ' Opened for write because SeparateBody is called on this solid; the cast assumes
                ' every selected id is a 3DSOLID, which the filters guarantee.
                DumSolid = CType(Trans.GetObject(nSelectedItem, OpenMode.ForWrite), Solid3d)

                Try
                    nBrep = New Brep(DumSolid)
                    Using nBrep
                        ' More than one complex means the solid holds disjoint bodies. For
                        ' example, two unconnected boxes in one solid give a count of 2, and
                        ' SeparateBody returns solids that are each appended below.
                        If nBrep.Complexes.Count > 1 Then
                            ' Separate the body into separate entities
                            separateSolids = DumSolid.SeparateBody
                            ' Add each separated solid to the BlockTableRecord 
                            For SepCount = 0 To UBound(separateSolids)
                                Dim currEnt As Solid3d
                                currEnt = separateSolids(SepCount)

                                ' Each new body must be appended to model space and registered
                                ' with the transaction before its Id can be stored and used by the
                                ' main loop.
                                BTR.AppendEntity(currEnt)
                                Trans.AddNewlyCreatedDBObject(currEnt, True)
                                ' Receives the original solid, the new body and its index, so each
                                ' separated body gets its name and material from the solid it came
                                ' from.
                                AssignPartNameMaterialToSeparatedBody(DumSolid, currEnt, SepCount)

                                ' On the first call MultSelection is Nothing, and ReDim Preserve
                                ' creates a one-element array; each later call adds one slot.
                                ReDim Preserve MultSelection(TotalMultCount)
                                MultSelection(TotalMultCount) = currEnt.Id
                                TotalMultCount = TotalMultCount + 1

                            Next

                        End If
                    End Using
                Catch ex As Autodesk.AutoCAD.BoundaryRepresentation.Exception

                    ' A boundary representation failure leaves this solid unsplit, and the For
                    ' loop carries on with the next id.
                    Exit Try
                End Try

            Next

            ' Separated bodies are added after the original ids. For example, if 3 solids are
            ' selected and the second splits into 2 bodies, MultArray ends with 5 ids, and indices
            ' 3 and 4 are the new bodies.
            If TotalMultCount > 0 Then
                MaxValue = UBound(MultSelection)
                For Y = 0 To MaxValue

                    ReDim Preserve MultArray(UBound(MultArray) + 1)
                    nSelectedItem = MultSelection(Y)
                    MultArray(UBound(MultArray)) = MultSelection(Y)
                Next
            End If


            ' Any other exception in this pass disposes the transaction, restores the two system
            ' variables and rethrows, so the method ends without running the main loop.
            Trans.Commit()
            Catch ex As System.Exception
                Trans.Dispose()
                Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("UCSICON", UCSICONR)
                Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("NAVVCUBEDISPLAY", NAVVCUBEDISPLAYR)
                Throw
            End Try
            Trans.Dispose()

            ' The upper bound is evaluated once, when the loop starts. At the end of a pass
            ' CurrentIndex may be decremented so that the same solid is processed again.
            For CurrentIndex = 0 To UBound(MultArray)
                ' Re-read on every pass so that the helpers called below always work on the
                ' current working database and its editor.
                DB = HostApplicationServices.WorkingDatabase()
                DWG = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.GetDocument(DB)
                ED = DWG.Editor

                ' Each solid gets its own transaction. It is committed after part creation, and
                ' the catch further down may replace it with a fresh one.
                Trans = DB.TransactionManager.StartTransaction
                BT = CType(Trans.GetObject(DB.BlockTableId, OpenMode.ForWrite), BlockTable)
                BTR = CType(Trans.GetObject(BT.Item(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)


                ' These shared collections are cleared for each solid, so the erase passes at the
                ' end of the loop touch only entities created for this solid.
                _CurrentHatchEntities = Nothing
                _CurrentSolidEntities = Nothing
                bIsReverse = False
                nSelectedItem = MultArray(CurrentIndex)
                MSolid = CType(Trans.GetObject(nSelectedItem, OpenMode.ForWrite), Solid3d)

                ' PartNM is used only in the progress message and stays empty when the solid has
                ' no CREC_NAME xdata.
                Dim PartNM As String = ""
                Dim sdcode As Integer = 1001
                Dim sdname As Integer = 1000
                Dim bisdname As Boolean
                Dim macPartName As String = "CREC_NAME"

                ' A 1001 entry raises the flag, and the next 1000 entry becomes the name. For
                ' example, entries 1001 "CREC_NAME" then 1000 " side panel " give PartNM "SIDE
                ' PANEL".
                Dim rb As ResultBuffer = MSolid.GetXDataForApplication(macPartName)
                If Not IsNothing(rb) Then
                    bisdname = False
                    Dim rbiter As System.Collections.IEnumerator = rb.GetEnumerator()
                    While rbiter.MoveNext()
                        Dim tv As TypedValue = CType(rbiter.Current, TypedValue)
                        If bisdname And tv.TypeCode = sdname Then
                            PartNM = CStr(tv.Value)
                            PartNM = PartNM.ToUpper.Trim
                            bisdname = False
                        End If
                        If tv.TypeCode = sdcode Then
                            bisdname = True
                        End If
                    End While
                    rb.Dispose()
                End If

                ' Solids that already belong to an assembly are not touched; only the commit and
                ' the erase passes below run for them.
                If Not IsMemberOfAssembly(MSolid) Then

                    ' A solid that CheckCubeLimit flags is moved to the ignored layer without
                    ' being examined, so it gets no features, hatches or part.
                    If CheckCubeLimit(MSolid, Settings.CubeLimit) Then

                        MSolid.Layer = "_CabzIgnoredParts"

                    Else

                        VOK = False

                        If Not IsMemberOfAssembly(MSolid) Then

                            Try
                                bRefFound = False
                                globalfoundByAppearanceRec = False
                                Try
                                    ' The body is cleaned before ExamineSolid reads its faces.
                                    MSolid.CleanBody()
                                    With MSolid
                                        ' Progress runs from 0.1 to 0.85. For example, index 4 of
                                        ' 10 solids gives 5/10 = 0.5, and 0.1 + 0.75 * 0.5 =
                                        ' 0.475.
                                        Dim scnt As Integer = CurrentIndex + 1
                                        Dim scnt2 As Integer = (UBound(MultArray) + 1)
                                        Dim pctcomp As Double = scnt / scnt2
                                        ' so only goes up to about 85% until it completed the code
                                        Dim pct1 As Double = 0.1 + (0.75 * pctcomp)
                                        ' If any call to the host fails, the shared monitoring
                                        ' flag is turned off, so the later solids skip these
                                        ' calls.
                                        If Not (SCIMHost Is Nothing) And bsWCF.scim_CommandCenterMonitoringActive Then
                                            Try
                                                SCIMHost.SendSCIMCommMessage("Examining Part: " & PartNM)
                                                SCIMHost.UpdateInterfaceProgress(pct1, "SOLIDCIM", "Examining Part " & scnt & " out of " & scnt2)
                                                SCIMHost.UpdateInterfaceTotalProgress(pct1, "SOLIDCIM")
                                            Catch ex As System.Exception
                                                bsWCF.scim_CommandCenterMonitoringActive = False
                                            End Try
                                        End If
                                        ' ExamineSolid receives the thickness range and the cube
                                        ' limit, and it sets bRefFound and bIsCircle, which are
                                        ' read later in this pass.
                                        CabFeatures = ExamineSolid(MSolid, Settings.Maxthickness, Settings.Minthickness, Nothing, False, Settings.CubeLimit, bRefFound, bIsCircle)
                                    End With

                                Catch ex As System.Exception
                                    CabFeatures = Nothing
                                    Throw
                                End Try
                                ' A result of -1 is rewritten to 0, so it takes the ignored-part
                                ' path below along with every other non-positive result.
                                If CabFeatures.Result = -1 Then
                                    'Error
                                    CabFeatures.Result = 0
                                End If
                                If CabFeatures.Result = -1 Then
                                    VOK = False
                                Else
                                    If CabFeatures.Result > 0 Then
                                        PartCounter = PartCounter + 1

                                        VOK = True
                                        TopFeatCnt = 0 : BotFeatCnt = 0 : ThruFeatCnt = 0 : SideFeatCnt = 0
                                        PFeatures = New Collection
                                        HasBiscuitFeature = False
                                        ' TopEntCol and BotEntCol are 1-based VB Collections, so
                                        ' Item(Count) is the face that was added last; it is the
                                        ' one replaced in the steps below.
                                        TopEnt = CType(CabFeatures.TopEntCol.Item(CabFeatures.TopEntCol.Count), Entity)
                                        BotEnt = CType(CabFeatures.BotEntCol.Item(CabFeatures.BotEntCol.Count), Entity)
                                        Dim fltEntt As Entity
                                        ' Circular parts are always sliced, with 0.0 when
                                        ' _ZSliceLevels has entries and -1.0 when it does not.
                                        ' Other shapes are sliced only when _ZSliceLevels has
                                        ' entries.
                                        If bIsCircle Then
                                            If _ZSliceLevels.Count > 0 Then
                                                SliceSolid(MSolid, 0.0)
                                            Else
                                                SliceSolid(MSolid, -1.0)
                                            End If
                                        Else
                                            If _ZSliceLevels.Count > 0 Then
                                                SliceSolid(MSolid, 0.0)
                                            End If

                                        End If
                                        Dim switchedTopBotEnts As Boolean = False
                                        ' The check compares the runtime type name, so only the
                                        ' Polyline type matches; circles and any other face type
                                        ' skip the flat-face switch.
                                        If TopEnt.GetType().Name.ToUpper() = "POLYLINE" And BotEnt.GetType().Name.ToUpper() = "POLYLINE" Then
                                            If _CurrentFlatEntities.Count > 0 Then
                                                fltEntt = Nothing
                                                ' When a flat entity comes back, the last entry of
                                                ' each collection is replaced by its own clone of
                                                ' it. Both faces then share the same outline before
                                                ' the area comparison below, and the returned entity
                                                ' is disposed once both clones exist.
                                                fltEntt = SwitchTopBotEntsWithFlats(TopEnt, BotEnt)
                                                If Not IsNothing(fltEntt) Then
                                                    TopEnt.Dispose()
                                                    BotEnt.Dispose()
                                                    switchedTopBotEnts = True
                                                    'force original top and bottom faces to be swapped as
                                                    'bottom face has been determind to be the main planal one
                                                    TopEnt = CType(CabFeatures.TopEntCol.Item(CabFeatures.TopEntCol.Count), Entity)
                                                    CabFeatures.TopEntCol.Remove(CabFeatures.TopEntCol.Count)
                                                    TopEnt.Dispose()
                                                    'set original top face to be the same as original bottom face
                                                    TopEnt = CType(fltEntt.Clone, Entity)
                                                    CabFeatures.TopEntCol.Add(TopEnt)

                                                    BotEnt = CType(CabFeatures.BotEntCol.Item(CabFeatures.BotEntCol.Count), Entity)
                                                    CabFeatures.BotEntCol.Remove(CabFeatures.BotEntCol.Count)
                                                    BotEnt.Dispose()
                                                    'set original bottom face to be the same  as original top face
                                                    BotEnt = CType(fltEntt.Clone, Entity)
                                                    CabFeatures.BotEntCol.Add(BotEnt)
                                                    fltEntt.Dispose()
                                                End If
                                            End If
                                        End If

                                        Dim nCir As Circle
                                        Dim nPl As Polyline
                                        Dim TPlanarArea As Double
                                        Dim BPlanarArea As Double
                                        Dim ElevDif As Double
                                        ' Any face that is not a Circle is cast to Polyline, so a
                                        ' face of some other type would throw here and fall into
                                        ' the outer catch for this solid.
                                        If TopEnt.GetType().Name.ToUpper() = "CIRCLE" Then
                                            nCir = CType(TopEnt, Circle)
                                            TPlanarArea = nCir.Area
                                            TopElev = nCir.Center.Z
                                            NVal = nCir.Normal.Z
                                        Else
                                            nPl = CType(TopEnt, Polyline)
                                            TPlanarArea = nPl.Area
                                            TopElev = nPl.Elevation
                                            NVal = nPl.Normal.Z
                                        End If
                                        ' NVal is overwritten here, so the sign checks below
                                        ' always use the bottom face's normal Z.
                                        If BotEnt.GetType().Name.ToUpper() = "CIRCLE" Then
                                            nCir = CType(BotEnt, Circle)
                                            BPlanarArea = nCir.Area
                                            BotElev = nCir.Center.Z
                                            NVal = nCir.Normal.Z
                                        Else
                                            nPl = CType(BotEnt, Polyline)
                                            BPlanarArea = nPl.Area
                                            BotElev = nPl.Elevation
                                            NVal = nPl.Normal.Z
                                        End If
                                        ElevDif = Math.Abs(TopElev - BotElev)
                                        ' The larger face is treated as the main outline and
                                        ' copied onto the other face's elevation. If the
                                        ' difference is under 0.01, or the top is larger, the
                                        ' bottom is replaced. If the bottom is larger, the top is
                                        ' replaced. A difference of exactly 0.01 matches neither
                                        ' test, so both faces are kept.
                                        If Math.Abs(TPlanarArea - BPlanarArea) < 0.01 Or
                                        (Math.Abs(TPlanarArea - BPlanarArea) > 0.01 And TPlanarArea > BPlanarArea) Then

                                            ''replicate switching entities
                                            ' bottom face has been determind to be the main planal one
                                            'remove original bottom face and create a new one that is clone of topentity
                                            CabFeatures.BotEntCol.Remove(CabFeatures.BotEntCol.Count)
                                            BotEnt.Dispose()
                                            BotEnt = CType(TopEnt.Clone, Entity)
                                            ' For example, with TopElev 0.75 and BotElev 0,
                                            ' ElevDif becomes -0.75, and the clone of the top
                                            ' moves down onto the bottom's elevation. With NVal
                                            ' -1, the sign flips back, giving +0.75.
                                            If TopElev > BotElev Then
                                                ElevDif = -ElevDif
                                                ' added 8-28-2012  - so that reversed parts get changed correctly
                                                ' is the normal z negative means facing down
                                                If NVal < 0.0 Then
                                                    ElevDif = -ElevDif
                                                End If
                                                VDir = New Vector3d(0, 0, ElevDif)
                                            Else
                                                ' added 8-28-2012  - so that reversed parts get changed correctly
                                                ' is the normal z negative means facing down
                                                If NVal < 0.0 Then
                                                    ElevDif = -ElevDif
                                                End If
                                                VDir = New Vector3d(0, 0, ElevDif)
                                            End If

                                            AlignmentMatrix = Matrix3d.Displacement(VDir)
                                            BotEnt.TransformBy(AlignmentMatrix)
                                            CabFeatures.BotEntCol.Add(BotEnt)
                                        Else

                                            ' Mirror of the case above. For example, with BotElev
                                            ' 0.75, TopElev 0 and NVal 1, the clone of the bottom
                                            ' moves by -0.75 to the top's elevation.
                                            If Math.Abs(TPlanarArea - BPlanarArea) > 0.01 And BPlanarArea > TPlanarArea Then
                                                ' top face has been determind to be the main planal one
                                                'remove original top face and create a new one that is clone of botentity
                                                CabFeatures.TopEntCol.Remove(CabFeatures.TopEntCol.Count)
                                                TopEnt.Dispose()
                                                TopEnt = CType(BotEnt.Clone, Entity)
                                                If BotElev > TopElev Then
                                                    ElevDif = -ElevDif
                                                    ' added 8-28-2012  - so that reversed parts get changed correctly
                                                    ' is the normal z negative means facing down
                                                    If NVal < 0.0 Then
                                                        ElevDif = -ElevDif
                                                    End If
                                                    VDir = New Vector3d(0, 0, ElevDif)
                                                Else
                                                    ' added 8-28-2012  - so that reversed parts get changed correctly
                                                    ' is the normal z negative means facing down
                                                    If NVal < 0.0 Then
                                                        ElevDif = -ElevDif
                                                    End If
                                                    VDir = New Vector3d(0, 0, ElevDif)
                                                End If

                                                AlignmentMatrix = Matrix3d.Displacement(VDir)
                                                TopEnt.TransformBy(AlignmentMatrix)
                                                CabFeatures.TopEntCol.Add(TopEnt)

                                            End If
                                        End If
                                        ' Runs only after the flat-face switch, when panels are
                                        ' not suppressed and at least two flat entities exist.
                                        ' Both polyline faces are then replaced by the rectangle
                                        ' of the solid's XY extents.
                                        If switchedTopBotEnts And Not Settings.SuppressPanels And _CurrentFlatEntities.Count >= 2 Then

                                            If TopEnt.GetType().Name.ToUpper() = "POLYLINE" And BotEnt.GetType().Name.ToUpper() = "POLYLINE" Then
                                                Dim ext3D As Extents3d = MSolid.GeometricExtents
                                                Dim extMin As Point3d = ext3D.MinPoint
                                                Dim extMax As Point3d = ext3D.MaxPoint
                                                Dim Ddist As Double = Math.Abs(extMax.X - extMin.X)
                                                Dim Fdist As Double = Math.Abs(extMax.Y - extMin.Y)
                                                Dim rectArea As Double = Ddist * Fdist


                                                nPl = CType(TopEnt, Polyline)
                                                BotP = CType(BotEnt, Polyline)
                                                ' For example, extents of 24 by 30 give rectArea
                                                ' 720, and a top area of 700 gives 0.97. That is
                                                ' above 0.9, so the faces become a 24 by 30
                                                ' rectangle. A lower ratio keeps the faces as they
                                                ' are.
                                                If (nPl.Area / rectArea) > 0.9 Then

                                                    CabFeatures.TopEntCol.Remove(CabFeatures.TopEntCol.Count)
                                                    ' The plane passes through the face's start point
                                                    ' height along its normal. Convert2d projects each
                                                    ' world corner into that plane, so the Z of extMax
                                                    ' drops out and only the XY corners remain.
                                                    Dim polyPlane As Plane = New Plane(New Point3d(0.0, 0.0, nPl.StartPoint.Z), nPl.Normal)
                                                    TopEnt.Dispose()
                                                    nPl = New Polyline
                                                    nPl.SetDatabaseDefaults()
                                                    nPl.Normal = polyPlane.Normal
                                                    Dim polypt As Point3d = New Point3d(extMin.X, extMin.Y, extMax.Z)
                                                    Dim pt2d As Point2d = polypt.Convert2d(polyPlane)
                                                    ' Corners are added in the order minX minY, maxX
                                                    ' minY, maxX maxY, minX maxY, which gives a closed
                                                    ' four-sided loop.
                                                    nPl.AddVertexAt(nPl.NumberOfVertices, pt2d, 0, 0, 0)
                                                    polypt = New Point3d(extMax.X, extMin.Y, extMax.Z)
                                                    pt2d = polypt.Convert2d(polyPlane)
                                                    nPl.AddVertexAt(nPl.NumberOfVertices, pt2d, 0, 0, 0)
                                                    polypt = New Point3d(extMax.X, extMax.Y, extMax.Z)
                                                    pt2d = polypt.Convert2d(polyPlane)
                                                    nPl.AddVertexAt(nPl.NumberOfVertices, pt2d, 0, 0, 0)
                                                    polypt = New Point3d(extMin.X, extMax.Y, extMax.Z)
                                                    pt2d = polypt.Convert2d(polyPlane)
                                                    nPl.AddVertexAt(nPl.NumberOfVertices, pt2d, 0, 0, 0)
                                                    nPl.Closed = True
                                                    TopEnt = nPl
                                                    CabFeatures.TopEntCol.Add(TopEnt)
                                                    polyPlane.Dispose()

                                                    ' The bottom face is rebuilt the same way on its own
                                                    ' plane, so both faces end up with identical corner
                                                    ' points.
                                                    CabFeatures.BotEntCol.Remove(CabFeatures.BotEntCol.Count)
                                                    polyPlane = New Plane(New Point3d(0.0, 0.0, BotP.StartPoint.Z), BotP.Normal)
                                                    BotEnt.Dispose()
                                                    BotP = New Polyline
                                                    BotP.SetDatabaseDefaults()
                                                    BotP.Normal = polyPlane.Normal
                                                    polypt = New Point3d(extMin.X, extMin.Y, extMax.Z)
                                                    pt2d = polypt.Convert2d(polyPlane)
                                                    BotP.AddVertexAt(BotP.NumberOfVertices, pt2d, 0, 0, 0)
                                                    polypt = New Point3d(extMax.X, extMin.Y, extMax.Z)
                                                    pt2d = polypt.Convert2d(polyPlane)
                                                    BotP.AddVertexAt(BotP.NumberOfVertices, pt2d, 0, 0, 0)
                                                    polypt = New Point3d(extMax.X, extMax.Y, extMax.Z)
                                                    pt2d = polypt.Convert2d(polyPlane)
                                                    BotP.AddVertexAt(BotP.NumberOfVertices, pt2d, 0, 0, 0)
                                                    polypt = New Point3d(extMin.X, extMax.Y, extMax.Z)
                                                    pt2d = polypt.Convert2d(polyPlane)
                                                    BotP.AddVertexAt(BotP.NumberOfVertices, pt2d, 0, 0, 0)

                                                    BotP.Closed = True
                                                    BotEnt = BotP
                                                    CabFeatures.BotEntCol.Add(BotEnt)
                                                    polyPlane.Dispose()
                                                End If
                                            End If

                                        End If
                                        ' A fresh empty collection for this solid; whatever
                                        ' ObjectIds it holds after DefineFeatures are erased once
                                        ' this solid's transaction is committed.
                                        _CurrentSolidEntities = New Collection
                                        ' DefineFeatures fills PFeatures and the four feature
                                        ' counts from the solid and the two faces. A False result
                                        ' sends the solid to the ignored layer instead.
                                        If DefineFeatures(MSolid, PFeatures, TopFeatCnt, BotFeatCnt, ThruFeatCnt, SideFeatCnt,
                                                        TopEnt, BotEnt, CabFeatures.OriginToFlatMat, bRefFound,
                                                            CabFeatures.TopPerimeter, CabFeatures.BotPerimeter, CabFeatures.Volume, CabFeatures.TopLoopCnt, CabFeatures.BotLoopCnt, bIsCircle, CabFeatures.Flipped, CurrentIndex, UBound(MultArray)) Then
                                            ' Sketch entities read before exploding are opened for
                                            ' write and added to the part's features only when
                                            ' RetainSketchData is on and the dictionary holds
                                            ' SKETCHDATA.
                                            If Settings.RetainSketchData And PartSketchDictionary.ContainsKey("SKETCHDATA") Then
                                                For Each sentId As ObjectId In PartSketchDictionary("SKETCHDATA")
                                                    Dim sent As Entity = CType(Trans.GetObject(sentId, OpenMode.ForWrite), Entity)
                                                    PFeatures.Add(sent)
                                                Next
                                            End If
                                            CabFeatures.Features = PFeatures
                                            CabFeatures.BotFeatCnt = BotFeatCnt
                                            CabFeatures.TopFeatCnt = TopFeatCnt
                                            CabFeatures.ThruFeatCnt = ThruFeatCnt
                                            CabFeatures.SideFeatCnt = SideFeatCnt
                                            ' Holds the hatch entities for this solid; they are
                                            ' erased after the commit, while UpperHatch and
                                            ' LowerHatch are reopened by Id for CreateCabPart.
                                            _CurrentHatchEntities = New Collection
                                            UpperHatch = CreateFaceHatch(CabFeatures.TopEntCol, CabFeatures.TopFcePlane, CabFeatures.OriginToFlatMat)
                                            LowerHatch = CreateFaceHatch(CabFeatures.BotEntCol, CabFeatures.BotFcePlane, CabFeatures.OriginToFlatMat)
                                            ' The solid is reopened for write before it is moved,
                                            ' because the helper calls above have run between its
                                            ' first opening and this point.
                                            MSolid = CType(Trans.GetObject(MSolid.Id, OpenMode.ForWrite), Solid3d)

                                            ' Reposition entity
                                            MSolid.TransformBy(CabFeatures.OriginToFlatMat.Inverse)

                                            ' Remove all the top and bottom part elimination entities 
                                            ' they are used and should not go with the print
                                            '  ====================================================

                                            If Not IsNothing(CabFeatures.TopEntCol) Then
                                                ' The face, flat and profile entities are in-memory
                                                ' objects that are disposed here, not erased from
                                                ' the database; the IsDisposed checks avoid
                                                ' disposing an entity twice.
                                                For Each tEnt As Entity In CabFeatures.TopEntCol
                                                    If Not tEnt.IsDisposed Then
                                                        tEnt.Dispose()
                                                    End If
                                                Next
                                            End If
                                            If Not IsNothing(CabFeatures.BotEntCol) Then
                                                For Each bEnt As Entity In CabFeatures.BotEntCol
                                                    If Not bEnt.IsDisposed Then
                                                        bEnt.Dispose()
                                                    End If
                                                Next
                                            End If
                                            If Not IsNothing(_CurrentFlatEntities) Then
                                                For Each lEnt As Entity In _CurrentFlatEntities
                                                    If Not lEnt.IsDisposed Then
                                                        lEnt.Dispose()
                                                    End If
                                                Next
                                            End If
                                            If Not IsNothing(_CurrentProfileEnt) Then
                                                If Not _CurrentProfileEnt.IsDisposed Then
                                                    _CurrentProfileEnt.Dispose()
                                                End If
                                            End If


                                        Else

                                            ' When DefineFeatures fails, the solid gets the same
                                            ' inverse transform as on success, so that every
                                            ' examined solid is transformed in the same way.
                                            MSolid = CType(Trans.GetObject(MSolid.Id, OpenMode.ForWrite), Solid3d)
                                            MSolid.TransformBy(CabFeatures.OriginToFlatMat.Inverse)
                                            VOK = False
                                            MSolid.Layer = "_CabzIgnoredParts"
                                        End If

                                    Else

                                        ' A zero result from ExamineSolid also gets the inverse
                                        ' transform before the solid is moved to the ignored
                                        ' layer.
                                        MSolid.TransformBy(CabFeatures.OriginToFlatMat.Inverse)
                                        VOK = False
                                        MSolid.Layer = "_CabzIgnoredParts"

                                    End If
                                End If

                                ' Remove all the top and bottom part elimination entities 
                                ' they are used and should not go with the print
                                '  ====================================================
                                If Not VOK Then
                                    If Not IsNothing(CabFeatures.TopEntCol) Then
                                        For Each tEnt As Entity In CabFeatures.TopEntCol
                                            If Not tEnt.IsDisposed Then
                                                tEnt.Dispose()
                                            End If
                                        Next
                                    End If
                                    If Not IsNothing(CabFeatures.BotEntCol) Then
                                        For Each bEnt As Entity In CabFeatures.BotEntCol
                                            If Not bEnt.IsDisposed Then
                                                bEnt.Dispose()
                                            End If
                                        Next
                                    End If
                                    If Not IsNothing(_CurrentFlatEntities) Then
                                        For Each lEnt As Entity In _CurrentFlatEntities
                                            If Not lEnt.IsDisposed Then
                                                lEnt.Dispose()
                                            End If
                                        Next
                                    End If
                                    If Not IsNothing(_CurrentProfileEnt) Then
                                        If Not _CurrentProfileEnt.IsDisposed Then
                                            _CurrentProfileEnt.Dispose()
                                        End If
                                    End If
                                End If
                            Catch ex As System.Exception
                                ' Aborting rolls back everything this solid's transaction changed,
                                ' including any layer move. A new transaction is started so that
                                ' the commit below has one to commit. The hatch collection is
                                ' cleared, so the hatch erase pass is skipped.
                                VOK = False
                                Trans.Abort()
                                Trans.Dispose()
                                _CurrentHatchEntities = Nothing
                                Trans = DB.TransactionManager.StartTransaction

                            End Try

                        End If


                        ' A part is built only when recognition succeeded and ExamineSolid
                        ' reported a positive result.
                        If VOK Then
                            If CabFeatures.Result > 0 Then

                                Try
                                    ' The hatches are reopened by Id in this transaction for
                                    ' CreateCabPart, since the face hatches are database-resident.
                                    UpperHatch = CType(Trans.GetObject(UpperHatch.Id, OpenMode.ForWrite), Hatch)
                                    LowerHatch = CType(Trans.GetObject(LowerHatch.Id, OpenMode.ForWrite), Hatch)

                                    ' The face planes get the same inverse transform as the solid,
                                    ' so the part's planes and solid match.
                                    CabFeatures.TopFcePlane.TransformBy(CabFeatures.OriginToFlatMat.Inverse)
                                    CabFeatures.BotFcePlane.TransformBy(CabFeatures.OriginToFlatMat.Inverse)
                                    Dim PrimaryPart As CabPart = CreateCabPart(MSolid, CabFeatures, UpperHatch, LowerHatch, False, 0, PFeatures,
                                                                bIsReverse, TogglePanelization, HasBiscuitFeature)
                                    PrimaryCabPart = PrimaryPart
                                    ' A Nothing part throws into the empty catch below, so the
                                    ' solid stays where it is and no part is added.
                                    If IsNothing(PrimaryCabPart) Then Throw New System.Exception

                                    ' Perform reverse cut side operation if top face solid
                                    If bIsReverse Then
                                        MSolid = CType(Trans.GetObject(MSolid.Id, OpenMode.ForWrite), Solid3d)
                                        MSolid.Layer = "_CabzzzReverseSide"
                                        UpperHatch = Nothing
                                        LowerHatch = Nothing
                                        PrimaryCabPart = Nothing
                                        AutoReverseRequired = True
                                    ElseIf TogglePanelization Then
                                        ' if toggling panelization - no part is created - clean up and move on
                                        UpperHatch = Nothing
                                        LowerHatch = Nothing
                                        PrimaryCabPart = Nothing
                                    Else

                                        ' The assembly is named after the drawing file name
                                        ' without its extension, so that, for example, Base.dwg
                                        ' gives Base.
                                        If IsNothing(CabAsmbly) Then
                                            CabAsmbly = New CabAssembly
                                            CabAsmbly.AssemblyName = IO.Path.GetFileNameWithoutExtension(DWG.Name)
                                        End If
                                        If IsNothing(CabMats) Then
                                            CabMats = New CabMaterials
                                        End If
                                        CabAsmbly.Add(PrimaryCabPart)
                                    End If
                                Catch ex As System.Exception
                                End Try

                            End If
                        End If

                    End If

                End If


                ' Commit errors are swallowed, so one bad solid does not stop the loop.
                Try
                    Trans.Commit()
                    Trans.Dispose()
                Catch ex As Autodesk.AutoCAD.Runtime.Exception

                Catch ex As System.Exception
                End Try


                ' When the part was not kept, because it was reversed or panelization was toggled,
                ' each feature entity is erased; Features is a 1-based collection whose items
                ' carry an ObjectID.
                If bIsReverse Or TogglePanelization Then

                    Trans = DB.TransactionManager.StartTransaction
                    BT = CType(Trans.GetObject(DB.BlockTableId, OpenMode.ForRead), BlockTable)
                    BTR = CType(Trans.GetObject(BT.Item(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)

                    For X = 1 To CabFeatures.Features.Count
                        Dim Ent As Entity = CType(Trans.GetObject(CabFeatures.Features(X).ObjectID, OpenMode.ForWrite), Entity)

                        If Not (Ent.IsErased) Then
                            Ent.Erase()
                        End If
                    Next
                    Trans.Commit()
                    Trans.Dispose()
                End If

                ' Each ObjectId is opened and erased on its own, and an id that fails to open or
                ' erase is skipped without stopping the others.
                If Not IsNothing(_CurrentSolidEntities) Then
                    Trans = DB.TransactionManager.StartTransaction
                    BT = CType(Trans.GetObject(DB.BlockTableId, OpenMode.ForRead), BlockTable)
                    BTR = CType(Trans.GetObject(BT.Item(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)

                    For Each Id As ObjectId In _CurrentSolidEntities
                        nSelectedItem = Id
                        Try
                            Dim nEnt As Entity = CType(Trans.GetObject(nSelectedItem, OpenMode.ForWrite), Entity)
                            If Not nEnt.IsErased Then
                                nEnt.Erase()
                            End If
                        Catch ex As System.Exception

                        End Try


                    Next

                    Trans.Commit()
                    Trans.Dispose()
                End If

                If Not IsNothing(_CurrentHatchEntities) Then
                    Trans = DB.TransactionManager.StartTransaction
                    BT = CType(Trans.GetObject(DB.BlockTableId, OpenMode.ForRead), BlockTable)
                    BTR = CType(Trans.GetObject(BT.Item(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)

                    ' Each hatch is reopened by its ObjectId, because the entity objects in the
                    ' collection come from a transaction that is already closed.
                    For Each Ent As Entity In _CurrentHatchEntities
                        If Not Ent.IsErased Then
                            Ent = CType(Trans.GetObject(Ent.ObjectId, OpenMode.ForWrite), Entity)
                            Ent.Erase()
                        End If


                    Next

                    Trans.Commit()
                    Trans.Dispose()
                End If


                ' Screen refresh frequency scales with the selection size. More than 301 solids
                ' refresh on every 50th index; from 102 to 301 solids refresh on every 25th index;
                ' smaller selections never refresh here. For example, 400 solids refresh at
                ' indices 0, 50 and so on up to 350.
                If UBound(MultArray) > 300 Then
                    If (CurrentIndex Mod 50) = 0 Then

                        System.Windows.Forms.Application.DoEvents()
                        ED.UpdateScreen()

                    End If
                ElseIf UBound(MultArray) > 100 Then
                    If (CurrentIndex Mod 25) = 0 Then

                        System.Windows.Forms.Application.DoEvents()
                        ED.UpdateScreen()

                    End If
                End If

                ' controlled by a system variable 
                ' and turned on/off by the functions that toggle panelization
                ' ensures next solid is not processed
                If TogglePanelization Then
                    ' turn the toggling process OFF after all actions are taken
                    ' This must remain the last action taken in this loop
                    If Settings.SuppressPanels Then
                        ' SuppressPanels flips each time, so a solid that sets TogglePanelization
                        ' is run again under the opposite setting.
                        Settings.SuppressPanels = False
                    Else
                        Settings.SuppressPanels = True
                    End If

                    ' ensure same solid is processed ( if multiple passes are required ) 
                    CurrentIndex = CurrentIndex - 1
                    ' reset this flag to no panelization toggle is needed
                    TogglePanelization = False
                End If
            Next CurrentIndex

            ' An empty assembly is dropped together with its materials, so the caller gets Nothing
            ' rather than an assembly with no parts.
            If Not IsNothing(CabAsmbly) Then
                If CabAsmbly.Count = 0 Then

                    CabAsmbly = Nothing
                    CabMats = Nothing

                End If

            End If
        Else
            ' With no selection, an empty assembly left in the field from an earlier call is
            ' cleared in the same way.
            If Not IsNothing(CabAsmbly) Then
                If CabAsmbly.Count = 0 Then

                    CabAsmbly = Nothing
                    CabMats = Nothing

                End If

            End If
        End If
        If PSR.Value IsNot Nothing Then
            ' The selection set is disposed whether or not any solids were processed.
            PSR.Value.Dispose()
        End If
        If Not IsNothing(CabAsmbly) Then
            ' Part names are updated only when an assembly remains after processing.
            UpdatePartNames(False)
        End If
        ' Restores the values read before processing; if no selection was made, they were never
        ' changed and this is skipped.
        If bSysVarsSaved Then
            Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("UCSICON", UCSICONR)
            Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("NAVVCUBEDISPLAY", NAVVCUBEDISPLAYR)
        End If

        Return CabAsmbly
    End Function

#End Region ' Process Solids


#End Region ' Process Solids

End Class
