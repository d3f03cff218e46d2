' Assembles one JobData object for a job run. It reads job, part, material and layer records
' through the clsInterface data layer and fills each section in a fixed order: startup name,
' preferences, per-job part lists (PRN), material list, layer lists, dynamic variables and KNO
' settings. The PRN step walks the master job's parts and queues every assembly part it finds in
' AssemblyList, then works through that queue, including assemblies nested inside assemblies,
' giving each its own numbered PRN name. The material list must run after the PRN step because it
' keeps only the materials recorded in matList while parts were emitted. builtJobData,
' AssemblyList and ShapeDoneHelper are Shared, so every instance writes to and resets the same
' objects, while JobRecord and PartRecords hold whichever job was loaded last and feed the CNC
' name helpers.
Option Compare Text

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text.Json.Serialization
Imports rcDataLayer
Imports rcGlobalExceptionHandler

''' <summary>
''' An instance keeps one data-layer reference plus per-run counters and caches. Each public entry
''' point resets the counters and replaces the Shared builtJobData, so one instance can be reused
''' for several runs. matList and LastAssemblyCartControlKey are not reset between runs and keep
''' growing.
''' </summary>
Public Class JobDataBuilder

    ''' <summary>
    ''' Each entry point replaces this with a new JobData, and every Generate step fills one of its
    ''' sections. Because it is Shared, two instances building at the same time write into the same
    ''' object.
    ''' </summary>
    Private Shared builtJobData As JobData
    ''' <summary>
    ''' Work queue of assemblies found while parts are emitted. GeneratePRNData appends to it, and
    ''' GeneratePRN reads it by index, so assemblies added while the queue is being processed are
    ''' processed too.
    ''' </summary>
    Private Shared AssemblyList As New List(Of AssemblyData)
    Private dbdata As clsInterface
    ''' <summary>
    ''' Starts at 1 on each run and goes up by one after each assembly is processed.
    ''' LoadJobFromDatabase, GenerateDYN and GenerateKNO append it to assembly job names, so the
    ''' first assembly becomes name &amp; "1".
    ''' </summary>
    Private PRNNumber As Integer
    ''' <summary>
    ''' Suffix counter for assembly part names (Name_1, Name_2, …). It is reset only at the start of
    ''' a run, so numbering continues across all assemblies in that run.
    ''' </summary>
    Private PartNum As Integer
    Private bJobShapeDoneOn As Boolean
    Private sShapeDoneFolder As String

    ''' <summary>
    ''' Shared, and replaced by every constructor call. ProcessShapeDoneLayers must run for the job
    ''' before GetShapeDoneStatus is asked about any of its parts.
    ''' </summary>
    Private Shared ShapeDoneHelper As ShapeDoneListHelper
    ''' <summary>
    ''' Keyed by cart number; each value pairs that number with the sort-field value it stands for.
    ''' Parts in later assemblies that share a sort value reuse the same number. Lookups by Count
    ''' expect the keys to run 1..Count.
    ''' </summary>
    Private LastAssemblyCartControlKey As Dictionary(Of Integer, KeyValuePair(Of Integer, String)) = New Dictionary(Of Integer, KeyValuePair(Of Integer, String))

    ''' <summary>
    ''' Label inheritance mode for assembly parts, read from the job record: 0 lets non-blank master
    ''' labels override, and any other value only fills blank part labels.
    ''' </summary>
    Dim nLabelAssemUsageSetting As Integer
    Dim intPartIndex As Integer
    ''' <summary>
    ''' When True, parts with a numeric quantity of zero are kept in the part list instead of being
    ''' skipped.
    ''' </summary>
    Private HmiNcVarActive As Boolean

    ''' <summary>
    ''' Trimmed material descriptions of every part emitted. GenerateMaterialList uses it to decide
    ''' which materials to export when exporting all materials is switched off.
    ''' </summary>
    Private matList As New List(Of String)
    ''' <summary>
    ''' Record of the job most recently loaded. LoadJobFromDatabase and GeneratePRNData overwrite
    ''' it, and the part loop, the cart key logic and CreateCNCNameNest read it afterwards.
    ''' </summary>
    Private JobRecord As JobRecord

    ''' <summary>
    ''' Parts of the job currently being processed. It is reloaded, renumbered and re-sorted several
    ''' times per job, and DetermineOpenCartControlKey may swap it for a list in cart-key order.
    ''' </summary>
    Private PartRecords As PartRecord_List

    ''' <summary>
    ''' Keeps the data layer and HMI flag. It also rebuilds the Shared helper and assembly queue,
    ''' which affects any other instance that uses them.
    ''' </summary>
    Public Sub New(ByRef data As clsInterface, hmiActive As Boolean)
        dbdata = data
        HmiNcVarActive = hmiActive
        ShapeDoneHelper = New ShapeDoneListHelper(dbdata)
        AssemblyList = New List(Of AssemblyData)
    End Sub

    ''' <summary>
    ''' Touch and Cut creates the single JobData object that 
    ''' feeds all the JobData to the Communication Service to 
    ''' support processing data with the M2C application
    ''' </summary>
    Public Function TouchAndCut(JobGUID As String, PartGUID As String) As JobData

        ' A fresh JobData and counters reset to 1 make each call independent of earlier runs on
        ' this instance, apart from matList and the cart key cache.
        builtJobData = New JobData()
        PartNum = 1
        PRNNumber = 1
        ' The result is passed to GeneratePRN as the isAssembly flag, which controls PRN naming
        ' and how parts of queued assemblies are numbered.
        Dim bHasAssemblies As Boolean = dbdata.DoesJobHaveAssembly(JobGUID).ReturnValueBoolean

        ' Shape-done layers are processed before any part list is built, because GeneratePRNData
        ' asks the helper for each part's shape-done status.
        ShapeDoneHelper.ProcessShapeDoneLayers(JobGUID)

        GenerateStartup(JobGUID)
        GeneratePreferences(JobGUID)

        ' A non-empty PartGUID builds the master job's part list from that single part only; an
        ' empty one emits every part. A Nothing PartGUID would throw here, because .Length is read
        ' directly.
        If PartGUID.Length > 0 Then
            GeneratePRN(bHasAssemblies, JobGUID, PartGUID)

        Else
            GeneratePRN(bHasAssemblies, JobGUID)

        End If
        ' Must follow GeneratePRN, since the material filter depends on matList, which the part
        ' loop fills.
        GenerateMaterialList(JobGUID)
        GenerateIX()
        ' GeneratePRN already calls GenerateDYN and GenerateKNO for each assembly, and each call
        ' replaces the section. These final calls with False and the master GUID make sure the
        ' returned sections describe the master job.
        GenerateDYN(False, JobGUID)
        GenerateKNO(False, JobGUID)
        Return builtJobData

    End Function

    ''' <summary>
    ''' This function will prepare the JobData instance for a particular single Job.  This
    ''' used to be a common practice, but in the Touch&Cut model we prepare JobData
    ''' for an entire cut sheet.  
    ''' </summary>
    Public Function GetSingleJobDataRun(Optional jobguid As String = Nothing) As JobData

        ' Same steps as TouchAndCut, but always for the whole job and with GenerateIX placed after
        ' GenerateDYN; the order of these last three does not matter because each fills a separate
        ' section.
        builtJobData = New JobData()
        PartNum = 1
        PRNNumber = 1
        Dim bHasAssemblies As Boolean = dbdata.DoesJobHaveAssembly(jobguid).ReturnValueBoolean

        ShapeDoneHelper.ProcessShapeDoneLayers(jobguid)

        GenerateStartup(jobguid)
        GeneratePreferences(jobguid)
        GeneratePRN(bHasAssemblies, jobguid)
        GenerateMaterialList(jobguid)
        GenerateDYN(False, jobguid)
        ' GenerateIX reads only the global layer lists, so the job GUID passed here does not
        ' change its output.
        GenerateIX(jobguid)
        GenerateKNO(False, jobguid)

        Return builtJobData
    End Function

    ''' <summary>
    ''' Returns the PRN base name for a job, and as a side effect loads that job's record and parts
    ''' into JobRecord and PartRecords, renumbered and sorted in cut order. GeneratePRN iterates
    ''' PartRecords straight after this call.
    ''' </summary>
    Public Function LoadJobFromDatabase(psJobGUID As String, bIsAssembly As Boolean, psPRNNumber As Integer, IsMaster As Boolean) As String
        Dim sPrnFileName As String = ""
        JobRecord = dbdata.Job_Function_GetJobRecordByGUID(psJobGUID)
        PartRecords = dbdata.PartRecord_Function_GetAllPartsByJobGUID(psJobGUID)

        PartRecords = dbdata.RenumberParts(PartRecords)

        ' MATERIAL groups parts by material; PARTNAME and every other setting sort by part number.
        If bsGlobals.objCommonSettings.PartCutOrder = bsGlobals.PartCutOrderEnum.MATERIAL Then
            PartRecords.SortMe(PartRecord_List.SortFields.PartMaterial)
        ElseIf bsGlobals.objCommonSettings.PartCutOrder = bsGlobals.PartCutOrderEnum.PARTNAME Then
            PartRecords.SortMe(PartRecord_List.SortFields.PartNum)
        Else
            PartRecords.SortMe(PartRecord_List.SortFields.PartNum)
        End If

        Dim sJobname = dbdata.GetJobName(psJobGUID)
        ' Only non-master assembly runs get the PRN number appended: job "CAB" with psPRNNumber 3
        ' gives "CAB3", while the master and plain jobs keep "CAB".
        If bIsAssembly Then
            If IsMaster Then
                sPrnFileName = sJobname
            Else
                sPrnFileName = sJobname & psPRNNumber
            End If
        Else
            sPrnFileName = sJobname
        End If
        Return sPrnFileName
    End Function


    ''' <summary>
    ''' Builds the whole PRNParams: first the master job's part list, then one list per queued
    ''' assembly. It stores the result on builtJobData only after every job has succeeded.
    ''' </summary>
    Private Sub GeneratePRN(isAssembly As Boolean, Optional ByRef jobguid As String = "", Optional ByRef PartGUID As String = "")

        Dim bMasterAssembly As Boolean
        Dim prnParameters = New PRNParams()
        ' Clearing the queue keeps assemblies from a previous run out of this one.
        AssemblyList.Clear()

        Dim PartList As New List(Of valtaVan.ZALRELIO_Shared_Datatypes.PartList)
        ' Besides giving the master name, this call loads PartRecords for the master job, which
        ' the manual-origin scan below walks.
        Dim Prnname As String = LoadJobFromDatabase(jobguid, isAssembly, PRNNumber, True)

        ' Sets isManualOriginJob if any part inside any assembly directly under the master has
        ' ManualOrgin "MANUAL ORIGIN" (any case). Exit For leaves only the inner loop, so the
        ' remaining assemblies are still fetched.
        For Each jobPart In PartRecords
            If jobPart.IsAssembly = True Then
                Dim assemblyparts = dbdata.PartRecord_Function_GetAllPartsByJobGUID(jobPart.AssemblyGUID)

                For Each part In assemblyparts
                    If part.ManualOrgin = "MANUAL ORIGIN" Then
                        prnParameters.isManualOriginJob = True
                        Exit For
                    End If

                Next
            End If
        Next

        Dim tempJobRecord = New JobRecord()
        ' if we got a jobguid (run substituted version), load that record to 
        ' tempJobRecord, else use this.JobRecord (already loaded with the regular #)
        If (jobguid IsNot "") Then
            Dim RecordTemp = dbdata.Job_Function_GetJobRecordByGUID(jobguid)
            tempJobRecord.Copy(RecordTemp, True)
            tempJobRecord.JobName = RecordTemp.JobName
        Else
            tempJobRecord.Copy(JobRecord, True)
        End If

        ' The shape-done root folder is combined below with the primary drawing name after
        ' StripExt, giving the folder passed as SDFolder.
        Dim SDFolder As String = NullCheck.CheckNull(dbdata.SysDef.ShapeDoneFolder, bsGlobals.nVarType.vtString, Nothing).trim

        ' Master labels are stored once on prnParameters. GeneratePRNData reads them when it
        ' merges labels for parts of queued assemblies.
        prnParameters.Masterlabel1 = tempJobRecord.LabelInfo1
        prnParameters.Masterlabel2 = tempJobRecord.LabelInfo2
        prnParameters.Masterlabel3 = tempJobRecord.LabelInfo3
        prnParameters.Masterlabel4 = tempJobRecord.LabelInfo4
        prnParameters.Masterlabel5 = tempJobRecord.LabelInfo5
        prnParameters.Masterlabel6 = tempJobRecord.LabelInfo6
        prnParameters.Masterlabel7 = tempJobRecord.LabelInfo7
        prnParameters.Masterlabel8 = tempJobRecord.LabelInfo8
        prnParameters.Masterlabel9 = tempJobRecord.LabelInfo9
        prnParameters.Masterlabel10 = tempJobRecord.LabelInfo10
        prnParameters.Masterlabel11 = tempJobRecord.LabelInfo11
        prnParameters.Masterlabel12 = tempJobRecord.LabelInfo12
        prnParameters.Masterlabel13 = tempJobRecord.LabelInfo13
        prnParameters.Masterlabel14 = tempJobRecord.LabelInfo14
        prnParameters.Masterlabel15 = tempJobRecord.LabelInfo15
        prnParameters.Masterlabel16 = tempJobRecord.LabelInfo16

        ' Remembered on the instance and passed to every GeneratePRNData call, so all assemblies
        ' in the run use the master job's inheritance mode.
        nLabelAssemUsageSetting = CInt(NullCheck.CheckNull(tempJobRecord.AssemblyLabelsInheritSetting, bsGlobals.nVarType.vtInteger, 0))

        Dim sDrawing = tempJobRecord.PrimaryDrawing.Trim
        sDrawing = bsGlobals.objCommonSettings.StripExt(sDrawing)

        prnParameters.SDFolder = SDFolder & "\" & sDrawing

        bJobShapeDoneOn = tempJobRecord.ShapeDone

        ' The master job is emitted with bIsAssembly False (bMasterAssembly is never set) and a
        ' placeholder AssemblyData whose GUID is "XX". The part-GUID filter applies only here, not
        ' to queued assemblies.
        If (Len(Prnname) > 0) Then
            Dim MasterAssembly = New AssemblyData
            MasterAssembly.AssemblyGUID = "XX"
            GeneratePRNData(prnParameters, jobguid, bMasterAssembly, Prnname, MasterAssembly, True, Me.nLabelAssemUsageSetting, PartGUID)
        End If

        ' The master GUID is kept so that assembly parts can use the master's settings and job
        ' name for nest CNC names.
        Dim psMasterJobGUID As String = jobguid

        ' An index loop is used instead of For Each because GeneratePRNData appends to
        ' AssemblyList during the loop; For Each would throw on a changed collection. Nested
        ' assemblies are therefore processed after their parents, in the order they were found.
        Dim nAssemblyIndex As Integer = 0
        Do While nAssemblyIndex < AssemblyList.Count
            Dim assemblyItem = AssemblyList(nAssemblyIndex)
            nAssemblyIndex += 1
            Dim AssemblyGUID As String = assemblyItem.AssemblyGUID
            ' The name uses PRNNumber before it is incremented: two assemblies named "BOX" and
            ' "DRW" become "BOX1" and "DRW2". An assembly whose job name comes back empty is
            ' skipped and does not use up a number.
            Prnname = LoadJobFromDatabase(AssemblyGUID, isAssembly, PRNNumber, False)
            If (Len(Prnname) > 0) Then
                GeneratePRNData(prnParameters, assemblyItem.AssemblyGUID, isAssembly, Prnname, assemblyItem, False, Me.nLabelAssemUsageSetting, "", psMasterJobGUID)
                ' These per-assembly calls replace the KNO and DYN sections each time; the caller
                ' restores the master's versions afterwards.
                GenerateKNO(isAssembly, assemblyItem.AssemblyGUID)
                GenerateDYN(isAssembly, assemblyItem.AssemblyGUID)
                PRNNumber += 1
            End If
        Loop

        ' Assigned only after every job has been added; an exception from GeneratePRNData leaves
        ' PRNParameters unset.
        builtJobData.PRNParameters = prnParameters
    End Sub

    ''' <summary>
    ''' Builds one PRNParamsJobData for psJobGUID and appends it to prnParameters.JobList. It holds
    ''' either every eligible part or only psPartGUID. Assembly parts it meets are queued in
    ''' AssemblyList. It overwrites the JobRecord and PartRecords fields with this job's data.
    ''' </summary>
    Private Sub GeneratePRNData(ByRef prnParameters As PRNParams, psJobGUID As String, bIsAssembly As Boolean, PrnName As String, psAssembly As AssemblyData, IsMaster As Boolean, AssemLabelUseSet As Integer, Optional ByRef psPartGUID As String = "", Optional psMasterJobGUID As String = "")
        Dim PartGUID As String = ""
        Dim TagVariables_Count As Short = 0
        Dim PartName As String = ""
        Dim CNCFileNameSP As String = ""
        Dim CNCFileNameNest As String = ""
        Dim ConcatPartName As String = ""
        Dim PartIndex As Short = 0
        Dim ShapeDone As Short = 0
        Dim ShapeDoneFullPath As String = ""
        ' An exception on any part ends the call before JobList.Add and goes to the caller, so
        ' the job then contributes no part list at all.
        Try
            Dim prnJobData = New PRNParams.PRNParamsJobData
            ' Reloaded here because the same method runs for the master and for each assembly, and
            ' the CNC name helpers and label inheritance below read Me.JobRecord.
            JobRecord = dbdata.Job_Function_GetJobRecordByGUID(psJobGUID)

            PartRecords = dbdata.PartRecord_Function_GetAllPartsByJobGUID(psJobGUID)
            PartRecords = dbdata.RenumberParts(PartRecords)

            If bsGlobals.objCommonSettings.PartCutOrder = bsGlobals.PartCutOrderEnum.MATERIAL Then
                PartRecords.SortMe(PartRecord_List.SortFields.PartMaterial)
            ElseIf bsGlobals.objCommonSettings.PartCutOrder = bsGlobals.PartCutOrderEnum.PARTNAME Then
                PartRecords.SortMe(PartRecord_List.SortFields.PartNum)
            Else
                PartRecords.SortMe(PartRecord_List.SortFields.PartNum)
            End If

            ' For a non-master assembly, a blank AssemblyUseMasterSettings counts as False, and
            ' MultiPostActive forces it to True. The adjusted flag lives only on this fetched
            ' record; the part loop fetches the master record again and reads the flag from that
            ' call.
            If (bIsAssembly And Not IsMaster) Then
                Dim MasterRecord = dbdata.Job_Function_GetJobRecordByGUID(psMasterJobGUID)
                Dim bUseMasterSettings = MasterRecord.AssemblyUseMasterSettings
                If bUseMasterSettings.ToString = "" Then
                    MasterRecord.AssemblyUseMasterSettings = False
                ElseIf bsGlobals.objCommonSettings.MultiPostActive Then
                    MasterRecord.AssemblyUseMasterSettings = True
                End If
                If MasterRecord.AssemblyUseMasterSettings Then
                    Dim sPrimDrawing = MasterRecord.PrimaryDrawing.ToString
                    Dim sSecondaryDrawing = MasterRecord.SecondaryDrawing.ToString
                    Dim sPrimaryPost = MasterRecord.PrimaryPost.ToString
                    Dim sSecondaryPost = MasterRecord.SecondaryPost.ToString
                    Dim sDOITFile = MasterRecord.DOITFile.ToString
                Else
                    Dim sPrimDrawing = Me.JobRecord.PrimaryDrawing.ToString
                    Dim sSecondaryDrawing = Me.JobRecord.SecondaryDrawing.ToString
                    Dim sPrimaryPost = Me.JobRecord.PrimaryPost.ToString
                    Dim sSecondaryPost = Me.JobRecord.SecondaryPost.ToString
                    Dim sDOITFile = Me.JobRecord.DOITFile.ToString
                End If
            Else
                Dim sPrimDrawing = Me.JobRecord.PrimaryDrawing.ToString
                Dim sSecondaryDrawing = Me.JobRecord.SecondaryDrawing.ToString
                Dim sPrimaryPost = Me.JobRecord.PrimaryPost.ToString
                Dim sSecondaryPost = Me.JobRecord.SecondaryPost.ToString
                Dim sDOITFile = Me.JobRecord.DOITFile.ToString
            End If
            ' PartIndex numbers the PRN file names given to assembly parts in the master list,
            ' starting at 1.
            PartIndex = 1
            Try
                ' Maps the stored selector to a part field for cart keys: "0" none, "1"
                ' Description, "2" to "17" LabelInfo1 to LabelInfo16 (for example "5" means
                ' LabelInfo4). Any other value leaves the keys untouched. When a field is chosen,
                ' PartRecords is reloaded in cart-key order.
                Select Case Me.JobRecord.OpenCartControlCBOKey
                    Case "0"
                        Me.DetermineOpenCartControlKey("None", bIsAssembly)
                    Case "1"
                        Me.DetermineOpenCartControlKey("Description", bIsAssembly)
                    Case "2"
                        Me.DetermineOpenCartControlKey("LabelInfo1", bIsAssembly)
                    Case "3"
                        Me.DetermineOpenCartControlKey("LabelInfo2", bIsAssembly)
                    Case "4"
                        Me.DetermineOpenCartControlKey("LabelInfo3", bIsAssembly)
                    Case "5"
                        Me.DetermineOpenCartControlKey("LabelInfo4", bIsAssembly)
                    Case "6"
                        Me.DetermineOpenCartControlKey("LabelInfo5", bIsAssembly)
                    Case "7"
                        Me.DetermineOpenCartControlKey("LabelInfo6", bIsAssembly)
                    Case "8"
                        Me.DetermineOpenCartControlKey("LabelInfo7", bIsAssembly)
                    Case "9"
                        Me.DetermineOpenCartControlKey("LabelInfo8", bIsAssembly)
                    Case "10"
                        Me.DetermineOpenCartControlKey("LabelInfo9", bIsAssembly)
                    Case "11"
                        Me.DetermineOpenCartControlKey("LabelInfo10", bIsAssembly)
                    Case "12"
                        Me.DetermineOpenCartControlKey("LabelInfo11", bIsAssembly)
                    Case "13"
                        Me.DetermineOpenCartControlKey("LabelInfo12", bIsAssembly)
                    Case "14"
                        Me.DetermineOpenCartControlKey("LabelInfo13", bIsAssembly)
                    Case "15"
                        Me.DetermineOpenCartControlKey("LabelInfo14", bIsAssembly)
                    Case "16"
                        Me.DetermineOpenCartControlKey("LabelInfo15", bIsAssembly)
                    Case "17"
                        Me.DetermineOpenCartControlKey("LabelInfo16", bIsAssembly)
                End Select
            Catch ex As Exception
                ' If evaluating the selector throws, every part falls back to the single key "1".
                Me.DetermineOpenCartControlKey("None", bIsAssembly)
            End Try

            'now save any record below this point in jobdata.partdata
            If Len(psPartGUID) = 0 Then

                ' Sorted again because the cart key step may have replaced PartRecords with a list
                ' in cart-key order; the emitted list follows the configured cut order.
                If bsGlobals.objCommonSettings.PartCutOrder = bsGlobals.PartCutOrderEnum.MATERIAL Then
                    PartRecords = PartRecords.SortMe(PartRecord_List.SortFields.PartMaterial)
                ElseIf bsGlobals.objCommonSettings.PartCutOrder = bsGlobals.PartCutOrderEnum.PARTNAME Then
                    PartRecords = PartRecords.SortMe(PartRecord_List.SortFields.PartNum)
                Else
                    PartRecords = PartRecords.SortMe(PartRecord_List.SortFields.PartNum)
                End If

                ' Caches the material between parts and fetches it again only when the MaterialID
                ' changes. With a material sort order, consecutive parts mostly share it.
                Dim lastMaterial As Material = Nothing
                For Each PartRecord In PartRecords
                    Try
                        ' Parts whose quantity is numerically zero are dropped unless the HMI flag
                        ' is on or they have a positive FillerQty. For example, Qty "0" with
                        ' FillerQty 0 and HMI off is skipped, while Qty "abc" is kept. Errors in
                        ' this test are ignored and the part is kept.
                        If IsNumeric(PartRecord.Qty) Then
                            If CDbl(PartRecord.Qty) = 0 Then
                                If Not (HmiNcVarActive) Then
                                    If Not (PartRecord.FillerQty > 0) Then Continue For
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try

                    Dim PartData = New PRNParams.PRNParamsPartData

                    If Not lastMaterial Is Nothing Then
                        ' keep using latest material
                        If (lastMaterial.MaterialID <> PartRecord.MaterialID) Then
                            lastMaterial = dbdata.Material_Function_GetEntity_Using_MaterialID(PartRecord.MaterialID)
                            Dim strMaterial = lastMaterial.MatCode
                        End If
                    Else
                        ' use first part's material
                        lastMaterial = dbdata.Material_Function_GetEntity_Using_MaterialID(PartRecord.MaterialID)
                        Dim strMaterial = lastMaterial.MatCode
                    End If
                    If (Not bIsAssembly) Then
                        Dim sPrimaryDrawing = PartRecord.KnowDrawPrim.ToString
                        Dim sSecondaryDrawing = PartRecord.KnowDrawSec.ToString
                        Dim sPrimaryPostCode = PartRecord.PostPrim.ToString
                        Dim sSecondaryPostCode = PartRecord.PostSec.ToString
                        Dim sDOITFilePrimary = PartRecord.DOITFilePrimary.ToString
                    End If

                    'Cleanup record layout may break part name out compare if a part name is blank in the record.
                    If PartRecord.JobGUID = psJobGUID Then
                        Dim sPRName = System.IO.Path.GetFileName(PartRecord.PartName.Trim())
                        ConcatPartName = PartRecord.PassedPartName.Trim
                        PartGUID = PartRecord.PartGUID
                        ' The nest name of an assembly part is built from the master job's record
                        ' when the master GUID is given, so parts in every assembly share the
                        ' master's nest naming.
                        CNCFileNameSP = CreateCNCNameSP(Me.JobRecord, PartRecord, lastMaterial)
                        CNCFileNameNest = CreateCNCNameNest(Me.JobRecord, PartRecord, lastMaterial, bIsAssembly, psMasterJobGUID)

                        Dim StripedExt = bsGlobals.objCommonSettings.StripExt(sPRName)
                        ShapeDoneFullPath = sShapeDoneFolder & "\" & sPRName

                        Dim sVecPath = sShapeDoneFolder & "\" & StripedExt & ".VEC"
                        Dim LabelData As New LabelData
                        LabelData.sLabel1 = PartRecord.LabelInfo1
                        LabelData.sLabel2 = PartRecord.LabelInfo2
                        LabelData.sLabel3 = PartRecord.LabelInfo3
                        LabelData.sLabel4 = PartRecord.LabelInfo4
                        LabelData.sLabel5 = PartRecord.LabelInfo5
                        LabelData.sLabel6 = PartRecord.LabelInfo6
                        LabelData.sLabel7 = PartRecord.LabelInfo7
                        LabelData.sLabel8 = PartRecord.LabelInfo8
                        LabelData.sLabel9 = PartRecord.LabelInfo9
                        LabelData.sLabel10 = PartRecord.LabelInfo10
                        LabelData.sLabel11 = PartRecord.LabelInfo11
                        LabelData.sLabel12 = PartRecord.LabelInfo12
                        LabelData.sLabel13 = PartRecord.LabelInfo13
                        LabelData.sLabel14 = PartRecord.LabelInfo14
                        LabelData.sLabel15 = PartRecord.LabelInfo15
                        LabelData.sLabel16 = PartRecord.LabelInfo16

                        ' An assembly part is queued with its own labels and material for
                        ' GeneratePRN's loop. In the master list its PRN name is part name & index
                        ' & ".prn", e.g. "Drawer" with index 1 gives "Drawer1.prn". Inside an
                        ' assembly it takes the current PrnName.
                        If bsGlobals.objCommonSettings.CheckBooleanNull(PartRecord.IsAssembly) = True Then
                            Dim theAssembly = New AssemblyData
                            theAssembly.AssemblyGUID = PartRecord.AssemblyGUID
                            theAssembly.AssemblyName = ""
                            theAssembly.Label1 = LabelData.sLabel1
                            theAssembly.Label2 = LabelData.sLabel2
                            theAssembly.Label3 = LabelData.sLabel3
                            theAssembly.Label4 = LabelData.sLabel4
                            theAssembly.Label5 = LabelData.sLabel5
                            theAssembly.Label6 = LabelData.sLabel6
                            theAssembly.Label7 = LabelData.sLabel7
                            theAssembly.Label8 = LabelData.sLabel8
                            theAssembly.Label9 = LabelData.sLabel9
                            theAssembly.Label10 = LabelData.sLabel10
                            theAssembly.Label11 = LabelData.sLabel11
                            theAssembly.Label12 = LabelData.sLabel12
                            theAssembly.Label13 = LabelData.sLabel13
                            theAssembly.Label14 = LabelData.sLabel14
                            theAssembly.Label15 = LabelData.sLabel15
                            theAssembly.Label16 = LabelData.sLabel16
                            theAssembly.MaterialID = PartRecord.MaterialID
                            If IsMaster = False Then
                                PartName = PrnName
                            Else
                                PartName = PartRecord.PartName.Trim & CStr(PartIndex) & ".prn"
                                PartIndex += 1
                            End If
                            AssemblyList.Add(theAssembly)
                        Else
                            PartName = CStr(NullCheck.CheckNull(PartRecord.PartName, bsGlobals.nVarType.vtString, Nothing))
                        End If

                        ' Assembly parts get the run-wide counter appended: "Side" with PartNum 7
                        ' becomes "Side_7". Str puts a leading space before positive numbers,
                        ' which Trim removes.
                        If bIsAssembly Then
                            ConcatPartName = NullCheck.CheckNull(ConcatPartName, bsGlobals.nVarType.vtString, Nothing) & "_" & Str(PartNum).Trim
                            PartNum += 1
                        Else
                            ConcatPartName = CStr(NullCheck.CheckNull(ConcatPartName, bsGlobals.nVarType.vtString, Nothing))
                        End If

                        Dim sMatCode As String = ""

                        ' Also copies the material description onto the part record, which the
                        ' melamine check further down reads. If lastMaterial is Nothing, the
                        ' exception leaves sMatCode empty.
                        Try
                            sMatCode = lastMaterial.MatCode
                            PartRecord.PartMaterial = lastMaterial.MatDesc
                        Catch ex As Exception
                            ShapeDone = 0
                        End Try

                        Try
                            ' Shape-done status is looked up only for parts without a cluster
                            ' name; clustered parts and lookup failures give 0.
                            If PartRecord.ClusterName = "" Then
                                ShapeDone = ShapeDoneHelper.GetShapeDoneStatus(PartRecord.PartGUID, sMatCode)
                            Else
                                ShapeDone = 0
                            End If
                        Catch ex As Exception
                            ShapeDone = 0
                        End Try

                        Dim sBackside As String

                        ' A database-null rotation is treated as "Same as Material", so the
                        ' rotation test below takes the material's rotation.
                        If IsDBNull(PartRecord.NestPartRotation) Then
                            PartRecord.NestPartRotation = "Same as Material"
                        End If

                        ' Backside mapping: blank gives "0", "5" gives "2", any other value passes
                        ' through unchanged (e.g. "1" stays "1"). Output to the saw then overrides
                        ' the result to "2".
                        If PartRecord.Backside.ToString.Trim = "" Then
                            sBackside = "0"
                        ElseIf PartRecord.Backside = "5" Then
                            sBackside = "2"
                        Else
                            sBackside = PartRecord.Backside
                        End If

                        If PartRecord.OutputToSaw = True Then
                            'Trying to be able to keep a cut part out of the backside run when outputting to the saw.
                            'SHuld keep these parts in the run.  They are technically a part 180'd off of the NC variable.
                            sBackside = "2"
                        End If

                        Dim sMirror As String
                        ' Mirror becomes the string "1" only when it is True; null and False both
                        ' give "0".
                        If IsDBNull(PartRecord.Mirror) Then
                            sMirror = "0"
                        Else
                            If PartRecord.Mirror = True Then
                                sMirror = "1"
                            Else
                                sMirror = "0"
                            End If
                        End If

                        Dim sLabel1 As String
                        Dim sLabel2 As String
                        Dim sLabel3 As String
                        Dim sLabel4 As String
                        Dim sLabel5 As String
                        Dim sLabel6 As String
                        Dim sLabel7 As String
                        Dim sLabel8 As String
                        Dim sLabel9 As String
                        Dim sLabel10 As String
                        Dim sLabel11 As String
                        Dim sLabel12 As String
                        Dim sLabel13 As String
                        Dim sLabel14 As String
                        Dim sLabel15 As String
                        Dim sLabel16 As String


                        ' Inheriting parts take all sixteen labels from this job's record; the
                        ' rest use their own labels, with nulls passed through CheckNull.
                        If PartRecord.InheritLabelData Then
                            sLabel1 = Me.JobRecord.LabelInfo1
                            sLabel2 = Me.JobRecord.LabelInfo2
                            sLabel3 = Me.JobRecord.LabelInfo3
                            sLabel4 = Me.JobRecord.LabelInfo4
                            sLabel5 = Me.JobRecord.LabelInfo5
                            sLabel6 = Me.JobRecord.LabelInfo6
                            sLabel7 = Me.JobRecord.LabelInfo7
                            sLabel8 = Me.JobRecord.LabelInfo8
                            sLabel9 = Me.JobRecord.LabelInfo9
                            sLabel10 = Me.JobRecord.LabelInfo10
                            sLabel11 = Me.JobRecord.LabelInfo11
                            sLabel12 = Me.JobRecord.LabelInfo12
                            sLabel13 = Me.JobRecord.LabelInfo13
                            sLabel14 = Me.JobRecord.LabelInfo14
                            sLabel15 = Me.JobRecord.LabelInfo15
                            sLabel16 = Me.JobRecord.LabelInfo16
                        Else
                            sLabel1 = CStr(NullCheck.CheckNull(PartRecord.LabelInfo1, bsGlobals.nVarType.vtString, Nothing))
                            sLabel2 = CStr(NullCheck.CheckNull(PartRecord.LabelInfo2, bsGlobals.nVarType.vtString, Nothing))
                            sLabel3 = CStr(NullCheck.CheckNull(PartRecord.LabelInfo3, bsGlobals.nVarType.vtString, Nothing))
                            sLabel4 = CStr(NullCheck.CheckNull(PartRecord.LabelInfo4, bsGlobals.nVarType.vtString, Nothing))
                            sLabel5 = CStr(NullCheck.CheckNull(PartRecord.LabelInfo5, bsGlobals.nVarType.vtString, Nothing))
                            sLabel6 = CStr(NullCheck.CheckNull(PartRecord.LabelInfo6, bsGlobals.nVarType.vtString, Nothing))
                            sLabel7 = CStr(NullCheck.CheckNull(PartRecord.LabelInfo7, bsGlobals.nVarType.vtString, Nothing))
                            sLabel8 = CStr(NullCheck.CheckNull(PartRecord.LabelInfo8, bsGlobals.nVarType.vtString, Nothing))
                            sLabel9 = CStr(NullCheck.CheckNull(PartRecord.LabelInfo9, bsGlobals.nVarType.vtString, Nothing))
                            sLabel10 = CStr(NullCheck.CheckNull(PartRecord.LabelInfo10, bsGlobals.nVarType.vtString, Nothing))
                            sLabel11 = CStr(NullCheck.CheckNull(PartRecord.LabelInfo11, bsGlobals.nVarType.vtString, Nothing))
                            sLabel12 = CStr(NullCheck.CheckNull(PartRecord.LabelInfo12, bsGlobals.nVarType.vtString, Nothing))
                            sLabel13 = CStr(NullCheck.CheckNull(PartRecord.LabelInfo13, bsGlobals.nVarType.vtString, Nothing))
                            sLabel14 = CStr(NullCheck.CheckNull(PartRecord.LabelInfo14, bsGlobals.nVarType.vtString, Nothing))
                            sLabel15 = CStr(NullCheck.CheckNull(PartRecord.LabelInfo15, bsGlobals.nVarType.vtString, Nothing))
                            sLabel16 = CStr(NullCheck.CheckNull(PartRecord.LabelInfo16, bsGlobals.nVarType.vtString, Nothing))
                        End If
                        ' For parts of a queued assembly, each of the sixteen labels is merged
                        ' from the part, its assembly and the master. With mode 0, a non-blank
                        ' master label wins, then a non-blank assembly label, otherwise the part
                        ' value stays. For example, master blank, assembly "Kitchen", part "Door"
                        ' gives "Kitchen". With any other mode the part's own non-blank label
                        ' stays, and only blanks are filled from the assembly first, then the
                        ' master.
                        If IsMaster = False And psAssembly.AssemblyName <> "XX" Then
                            Dim ALabel1 = psAssembly.Label1
                            Dim ALabel2 = psAssembly.Label2
                            Dim ALabel3 = psAssembly.Label3
                            Dim ALabel4 = psAssembly.Label4
                            Dim ALabel5 = psAssembly.Label5
                            Dim ALabel6 = psAssembly.Label6
                            Dim ALabel7 = psAssembly.Label7
                            Dim ALabel8 = psAssembly.Label8
                            Dim ALabel9 = psAssembly.Label9
                            Dim ALabel10 = psAssembly.Label10
                            Dim ALabel11 = psAssembly.Label11
                            Dim ALabel12 = psAssembly.Label12
                            Dim ALabel13 = psAssembly.Label13
                            Dim ALabel14 = psAssembly.Label14
                            Dim ALabel15 = psAssembly.Label15
                            Dim ALabel16 = psAssembly.Label16
                            If AssemLabelUseSet = 0 Then
                                If prnParameters.Masterlabel1.Trim.Length > 0 Then
                                    sLabel1 = prnParameters.Masterlabel1
                                ElseIf ALabel1.Trim.Length > 0 Then
                                    sLabel1 = ALabel1
                                End If
                                If prnParameters.Masterlabel2.Trim.Length > 0 Then
                                    sLabel2 = prnParameters.Masterlabel2
                                ElseIf ALabel2.Trim.Length > 0 Then
                                    sLabel2 = ALabel2
                                End If
                                If prnParameters.Masterlabel3.Trim.Length > 0 Then
                                    sLabel3 = prnParameters.Masterlabel3
                                ElseIf ALabel3.Trim.Length > 0 Then
                                    sLabel3 = ALabel3
                                End If
                                If prnParameters.Masterlabel4.Trim.Length > 0 Then
                                    sLabel4 = prnParameters.Masterlabel4
                                ElseIf ALabel4.Trim.Length > 0 Then
                                    sLabel4 = ALabel4
                                End If
                                If prnParameters.Masterlabel5.Trim.Length > 0 Then
                                    sLabel5 = prnParameters.Masterlabel5
                                ElseIf ALabel5.Trim.Length > 0 Then
                                    sLabel5 = ALabel5
                                End If
                                If prnParameters.Masterlabel6.Trim.Length > 0 Then
                                    sLabel6 = prnParameters.Masterlabel6
                                ElseIf ALabel6.Trim.Length > 0 Then
                                    sLabel6 = ALabel6
                                End If
                                If prnParameters.Masterlabel7.Trim.Length > 0 Then
                                    sLabel7 = prnParameters.Masterlabel7
                                ElseIf ALabel7.Trim.Length > 0 Then
                                    sLabel7 = ALabel7
                                End If
                                If prnParameters.Masterlabel8.Trim.Length > 0 Then
                                    sLabel8 = prnParameters.Masterlabel8
                                ElseIf ALabel8.Trim.Length > 0 Then
                                    sLabel8 = ALabel8
                                End If
                                If prnParameters.Masterlabel9.Trim.Length > 0 Then
                                    sLabel9 = prnParameters.Masterlabel9
                                ElseIf ALabel9.Trim.Length > 0 Then
                                    sLabel9 = ALabel9
                                End If
                                If prnParameters.Masterlabel10.Trim.Length > 0 Then
                                    sLabel10 = prnParameters.Masterlabel10
                                ElseIf ALabel10.Trim.Length > 0 Then
                                    sLabel10 = ALabel10
                                End If
                                If prnParameters.Masterlabel11.Trim.Length > 0 Then
                                    sLabel11 = prnParameters.Masterlabel11
                                ElseIf ALabel11.Trim.Length > 0 Then
                                    sLabel11 = ALabel11
                                End If
                                If prnParameters.Masterlabel13.Trim.Length > 0 Then
                                    sLabel13 = prnParameters.Masterlabel13
                                ElseIf ALabel13.Trim.Length > 0 Then
                                    sLabel13 = ALabel13
                                End If
                                If prnParameters.Masterlabel14.Trim.Length > 0 Then
                                    sLabel14 = prnParameters.Masterlabel14
                                ElseIf ALabel14.Trim.Length > 0 Then
                                    sLabel14 = ALabel14
                                End If
                                If prnParameters.Masterlabel15.Trim.Length > 0 Then
                                    sLabel15 = prnParameters.Masterlabel15
                                ElseIf ALabel15.Trim.Length > 0 Then
                                    sLabel15 = ALabel15
                                End If
                                If prnParameters.Masterlabel12.Trim.Length > 0 Then
                                    sLabel12 = prnParameters.Masterlabel12
                                ElseIf ALabel12.Trim.Length > 0 Then
                                    sLabel12 = ALabel12
                                End If
                                If prnParameters.Masterlabel16.Trim.Length > 0 Then
                                    sLabel16 = prnParameters.Masterlabel16
                                ElseIf ALabel16.Trim.Length > 0 Then
                                    sLabel16 = ALabel16
                                End If
                            Else
                                If sLabel1.Trim.Length = 0 Then
                                    If ALabel1.Trim.Length = 0 Then
                                        If prnParameters.Masterlabel1.Trim.Length > 0 Then
                                            sLabel1 = prnParameters.Masterlabel1
                                        End If
                                    Else
                                        sLabel1 = ALabel1
                                    End If
                                End If
                                If sLabel2.Trim.Length = 0 Then
                                    If ALabel2.Trim.Length = 0 Then
                                        If prnParameters.Masterlabel2.Trim.Length > 0 Then
                                            sLabel2 = prnParameters.Masterlabel2
                                        End If
                                    Else
                                        sLabel2 = ALabel2
                                    End If
                                End If
                                If sLabel3.Trim.Length = 0 Then
                                    If ALabel3.Trim.Length = 0 Then
                                        If prnParameters.Masterlabel3.Trim.Length > 0 Then
                                            sLabel3 = prnParameters.Masterlabel3
                                        End If
                                    Else
                                        sLabel3 = ALabel3
                                    End If
                                End If
                                If sLabel4.Trim.Length = 0 Then
                                    If ALabel4.Trim.Length = 0 Then
                                        If prnParameters.Masterlabel4.Trim.Length > 0 Then
                                            sLabel4 = prnParameters.Masterlabel4
                                        End If
                                    Else
                                        sLabel4 = ALabel4
                                    End If
                                End If
                                If sLabel5.Trim.Length = 0 Then
                                    If ALabel5.Trim.Length = 0 Then
                                        If prnParameters.Masterlabel5.Trim.Length > 0 Then
                                            sLabel5 = prnParameters.Masterlabel5
                                        End If
                                    Else
                                        sLabel5 = ALabel5
                                    End If
                                End If
                                If sLabel6.Trim.Length = 0 Then
                                    If ALabel6.Trim.Length = 0 Then
                                        If prnParameters.Masterlabel6.Trim.Length > 0 Then
                                            sLabel6 = prnParameters.Masterlabel6
                                        End If
                                    Else
                                        sLabel6 = ALabel6
                                    End If
                                End If
                                If sLabel7.Trim.Length = 0 Then
                                    If ALabel7.Trim.Length = 0 Then
                                        If prnParameters.Masterlabel7.Trim.Length > 0 Then
                                            sLabel7 = prnParameters.Masterlabel7
                                        End If
                                    Else
                                        sLabel7 = ALabel7
                                    End If
                                End If
                                If sLabel8.Trim.Length = 0 Then
                                    If ALabel8.Trim.Length = 0 Then
                                        If prnParameters.Masterlabel8.Trim.Length > 0 Then
                                            sLabel8 = prnParameters.Masterlabel8
                                        End If
                                    Else
                                        sLabel8 = ALabel8
                                    End If
                                End If
                                If sLabel9.Trim.Length = 0 Then
                                    If ALabel9.Trim.Length = 0 Then
                                        If prnParameters.Masterlabel9.Trim.Length > 0 Then
                                            sLabel9 = prnParameters.Masterlabel9
                                        End If
                                    Else
                                        sLabel9 = ALabel9
                                    End If
                                End If
                                If sLabel10.Trim.Length = 0 Then
                                    If ALabel10.Trim.Length = 0 Then
                                        If prnParameters.Masterlabel10.Trim.Length > 0 Then
                                            sLabel10 = prnParameters.Masterlabel10
                                        End If
                                    Else
                                        sLabel10 = ALabel10
                                    End If
                                End If
                                If sLabel11.Trim.Length = 0 Then
                                    If ALabel11.Trim.Length = 0 Then
                                        If prnParameters.Masterlabel11.Trim.Length > 0 Then
                                            sLabel11 = prnParameters.Masterlabel11
                                        End If
                                    Else
                                        sLabel11 = ALabel11
                                    End If
                                End If
                                If sLabel12.Trim.Length = 0 Then
                                    If ALabel12.Trim.Length = 0 Then
                                        If prnParameters.Masterlabel12.Trim.Length > 0 Then
                                            sLabel12 = prnParameters.Masterlabel12
                                        End If
                                    Else
                                        sLabel12 = ALabel12
                                    End If
                                End If
                                If sLabel13.Trim.Length = 0 Then
                                    If ALabel13.Trim.Length = 0 Then
                                        If prnParameters.Masterlabel13.Trim.Length > 0 Then
                                            sLabel13 = prnParameters.Masterlabel13
                                        End If
                                    Else
                                        sLabel13 = ALabel13
                                    End If
                                End If
                                If sLabel14.Trim.Length = 0 Then
                                    If ALabel14.Trim.Length = 0 Then
                                        If prnParameters.Masterlabel14.Trim.Length > 0 Then
                                            sLabel14 = prnParameters.Masterlabel14
                                        End If
                                    Else
                                        sLabel14 = ALabel14
                                    End If
                                End If
                                If sLabel15.Trim.Length = 0 Then
                                    If ALabel15.Trim.Length = 0 Then
                                        If prnParameters.Masterlabel15.Trim.Length > 0 Then
                                            sLabel15 = prnParameters.Masterlabel15
                                        End If
                                    Else
                                        sLabel15 = ALabel15
                                    End If
                                End If
                                If sLabel16.Trim.Length = 0 Then
                                    If ALabel16.Trim.Length = 0 Then
                                        If prnParameters.Masterlabel16.Trim.Length > 0 Then
                                            sLabel16 = prnParameters.Masterlabel16
                                        End If
                                    Else
                                        sLabel16 = ALabel16
                                    End If
                                End If
                            End If

                            ' With SecondShift "XYB" and a part material description containing
                            ' MELAMINE, the part switches to its assembly's material. The CNC
                            ' names are rebuilt from Container_JobRecord. Because lastMaterial is
                            ' replaced, this material also goes into matList and becomes the cache
                            ' for the next part.
                            If bsGlobals.objCommonSettings.SecondShift.ToUpper = "XYB" Then
                                If PartRecord.PartMaterial.ToUpper.Contains("MELAMINE") Then
                                    lastMaterial = dbdata.Material_Function_GetEntity_Using_MaterialID(psAssembly.MaterialID)
                                    PartData.AlternateMaterial = lastMaterial.MatDesc
                                    CNCFileNameSP = CreateCNCNameSP(dbdata.Container_JobRecord, PartRecord, lastMaterial)
                                    CNCFileNameNest = CreateCNCNameNest(dbdata.Container_JobRecord, PartRecord, lastMaterial, bIsAssembly, psMasterJobGUID)
                                End If
                            End If
                        End If

                        ' Records the description used, so GenerateMaterialList can export it;
                        ' duplicates are skipped.
                        Dim vMat As String = lastMaterial.MatDesc.ToString.Trim
                        If matList.Contains(vMat) = False Then
                            matList.Add(vMat)
                        End If

                        ' "Same as Material" in any case takes the material's rotation, but only
                        ' when the material load reported success; otherwise NestRotation keeps
                        ' its default.
                        If (PartRecord.NestPartRotation.ToUpper = "SAME AS MATERIAL") Then
                            If lastMaterial.ReturnStatus Then
                                PartData.NestRotation = lastMaterial.Rotation
                            End If
                        Else
                            PartData.NestRotation = PartRecord.NestPartRotation
                        End If

                        ' Quantity is scaled when the multiplier is enabled, except for Qty -1 or
                        ' Backside 5: Qty "3" with multiplier 2 gives "6". CInt then rounds half
                        ' to even, and negative quantities of assembly parts become positive, e.g.
                        ' "-4" gives "4". Any error in this block leaves the string as it was.
                        Dim Qty As String = CStr(NullCheck.CheckNull(PartRecord.Qty, bsGlobals.nVarType.vtString, Nothing))
                        ' This conversion sits outside the inner Try, so a non-numeric multiplier
                        ' fails the whole job through the outer rethrow.
                        Dim Multiplier As Integer = CInt(NullCheck.CheckNull(Me.JobRecord.PartMultiplier, bsGlobals.nVarType.vtString, Nothing))
                        Dim boolEnableMultiplier As Boolean = CBool(NullCheck.CheckNull(Me.JobRecord.IsPartMultiplierEnabled, bsGlobals.nVarType.vtBoolean, Nothing))
                        Try
                            If IsNumeric(Qty) Then
                                'Multiply the Part Quantity by the Multiplier
                                If boolEnableMultiplier = True AndAlso Qty <> -1 AndAlso PartRecord.Backside <> 5 Then
                                    prnJobData.PartMultiplier = Multiplier
                                    Qty = CDbl(Qty) * Multiplier
                                End If
                                Qty = CInt(Qty)
                                If CDbl(Qty) < 0 And bIsAssembly Then
                                    Dim nAbsQty As Integer = Math.Abs(Convert.ToInt32(Qty))
                                    Qty = nAbsQty.ToString
                                End If
                            End If
                        Catch ex As Exception
                        End Try

                        PartData.partRecord = New PartRecordDTO(PartRecord)
                        PartData.PartName = PartName
                        PartData.PartQty = Qty
                        PartData.Backside = sBackside
                        PartData.VarCount = 0

                        ' Chooses machine files. A non-master assembly whose master uses master
                        ' settings takes the master's drawings, posts and DOIT file, with the DOIT
                        ' file used for both. Otherwise the job's two flags decide: both set
                        ' copies the primary drawing, post and DOIT into the secondary slots; post
                        ' only copies the primary post and DOIT; drawing only copies the primary
                        ' drawing; neither keeps the part's own secondary values.
                        If (bIsAssembly And Not IsMaster) Then
                            Dim MasterRecord = dbdata.Job_Function_GetJobRecordByGUID(psMasterJobGUID)

                            If MasterRecord.AssemblyUseMasterSettings Then
                                PartData.DoitPrim = MasterRecord.DOITFile.ToString
                                PartData.DoitSec = MasterRecord.DOITFile.ToString
                                PartData.KnwDwgPrim = MasterRecord.PrimaryDrawing.ToString
                                PartData.KnwDwgSec = MasterRecord.SecondaryDrawing.ToString
                                PartData.PostPrim = MasterRecord.PrimaryPost.ToString
                                PartData.PostSec = MasterRecord.SecondaryPost.ToString
                            Else
                                If (Me.JobRecord.UsePrimaryPost AndAlso Me.JobRecord.UsePrimaryKnowDrawing) Then
                                    PartData.DoitPrim = PartRecord.DOITFilePrimary
                                    PartData.KnwDwgPrim = PartRecord.KnowDrawPrim
                                    PartData.PostPrim = PartRecord.PostPrim
                                    PartData.KnwDwgSec = PartRecord.KnowDrawPrim
                                    PartData.PostSec = PartRecord.PostPrim
                                    PartData.DoitSec = PartRecord.DOITFilePrimary
                                ElseIf (Me.JobRecord.UsePrimaryPost AndAlso Not Me.JobRecord.UsePrimaryKnowDrawing) Then
                                    PartData.DoitPrim = PartRecord.DOITFilePrimary
                                    PartData.KnwDwgPrim = PartRecord.KnowDrawPrim
                                    PartData.PostPrim = PartRecord.PostPrim
                                    PartData.KnwDwgSec = PartRecord.KnowDrawSec
                                    PartData.PostSec = PartRecord.PostPrim
                                    PartData.DoitSec = PartRecord.DOITFilePrimary
                                ElseIf (Not Me.JobRecord.UsePrimaryPost AndAlso Me.JobRecord.UsePrimaryKnowDrawing) Then
                                    PartData.DoitPrim = PartRecord.DOITFilePrimary
                                    PartData.KnwDwgPrim = PartRecord.KnowDrawPrim
                                    PartData.PostPrim = PartRecord.PostPrim
                                    PartData.KnwDwgSec = PartRecord.KnowDrawPrim
                                    PartData.PostSec = PartRecord.PostSec
                                    PartData.DoitSec = PartRecord.DOITFileSEcondary
                                Else
                                    PartData.DoitPrim = PartRecord.DOITFilePrimary
                                    PartData.DoitSec = PartRecord.DOITFileSEcondary
                                    PartData.KnwDwgPrim = PartRecord.KnowDrawPrim
                                    PartData.KnwDwgSec = PartRecord.KnowDrawSec
                                    PartData.PostPrim = PartRecord.PostPrim
                                    PartData.PostSec = PartRecord.PostSec
                                End If
                            End If
                        Else
                            If (Me.JobRecord.UsePrimaryPost AndAlso Me.JobRecord.UsePrimaryKnowDrawing) Then
                                PartData.DoitPrim = PartRecord.DOITFilePrimary
                                PartData.KnwDwgPrim = PartRecord.KnowDrawPrim
                                PartData.PostPrim = PartRecord.PostPrim
                                PartData.KnwDwgSec = PartRecord.KnowDrawPrim
                                PartData.PostSec = PartRecord.PostPrim
                                PartData.DoitSec = PartRecord.DOITFilePrimary
                            ElseIf (Me.JobRecord.UsePrimaryPost AndAlso Not Me.JobRecord.UsePrimaryKnowDrawing) Then
                                PartData.DoitPrim = PartRecord.DOITFilePrimary
                                PartData.KnwDwgPrim = PartRecord.KnowDrawPrim
                                PartData.PostPrim = PartRecord.PostPrim
                                PartData.KnwDwgSec = PartRecord.KnowDrawSec
                                PartData.PostSec = PartRecord.PostPrim
                                PartData.DoitSec = PartRecord.DOITFilePrimary
                            ElseIf (Not Me.JobRecord.UsePrimaryPost AndAlso Me.JobRecord.UsePrimaryKnowDrawing) Then
                                PartData.DoitPrim = PartRecord.DOITFilePrimary
                                PartData.KnwDwgPrim = PartRecord.KnowDrawPrim
                                PartData.PostPrim = PartRecord.PostPrim
                                PartData.KnwDwgSec = PartRecord.KnowDrawPrim
                                PartData.PostSec = PartRecord.PostSec
                                PartData.DoitSec = PartRecord.DOITFileSEcondary
                            Else
                                PartData.DoitPrim = PartRecord.DOITFilePrimary
                                PartData.DoitSec = PartRecord.DOITFileSEcondary
                                PartData.KnwDwgPrim = PartRecord.KnowDrawPrim
                                PartData.KnwDwgSec = PartRecord.KnowDrawSec
                                PartData.PostPrim = PartRecord.PostPrim
                                PartData.PostSec = PartRecord.PostSec
                            End If
                        End If

                        PartData.CNCFileNameNest = CNCFileNameNest
                        PartData.CNCFileNameSP = CNCFileNameSP
                        PartData.ShapeDone = ShapeDone
                        PartData.Mirror = sMirror
                        PartData.ConcatPartName = ConcatPartName
                        ' VeneerMatch is "0" when the flag is False and "1" otherwise. It is read
                        ' from a fresh material fetch by the part's own MaterialID, so a melamine
                        ' substitution does not change it.
                        PartData.VeneerMatch = CStr(IIf(dbdata.Material_Function_GetEntity_Using_MaterialID(PartRecord.MaterialID).VeneerMatch = False, 0, 1))

                        PartData.LabelInfo1 = sLabel1
                        PartData.LabelInfo2 = sLabel2
                        PartData.LabelInfo3 = sLabel3
                        PartData.LabelInfo4 = sLabel4
                        PartData.LabelInfo5 = sLabel5
                        PartData.LabelInfo6 = sLabel6
                        PartData.LabelInfo7 = sLabel7
                        PartData.LabelInfo8 = sLabel8
                        PartData.LabelInfo9 = sLabel9
                        PartData.LabelInfo10 = sLabel10
                        PartData.LabelInfo11 = sLabel11
                        PartData.LabelInfo12 = sLabel12
                        PartData.LabelInfo13 = sLabel13
                        PartData.LabelInfo14 = sLabel14
                        PartData.LabelInfo15 = sLabel15
                        PartData.LabelInfo16 = sLabel16

                        prnJobData.PartList.Add(PartData)
                    End If
                Next
            Else
                'end of loop where no specific part of the assembly is called out
                'start area to support individual parts called out with Part-
                'index run style
                PartGUID = psPartGUID
                ' Single-part path: the entry is built from one freshly fetched part record, with
                ' no assembly queueing, label merge, multiplier or shape-done lookup; ShapeDone
                ' stays 0.
                Dim TagVariables As TagVar_List = New TagVar_List
                TagVariables = dbdata.TagVar_Functions_GetTaggedVarsByPart(PartGUID)
                TagVariables.Sortme(TagVar_List.SortFields.SORTID)
                TagVariables_Count = TagVariables.Count

                Dim sPartRecord = dbdata.PartRecord_Function_GetRecord_AndReturn(psPartGUID)

                ' The GUID-based CNC name helpers work here because JobRecord was just reloaded
                ' for psJobGUID, which CreateCNCNameNest requires before it builds a name.
                CNCFileNameSP = CreateCNCNameSP(psJobGUID, sPartRecord)
                sPartRecord = dbdata.PartRecord_Function_GetRecord_AndReturn(psPartGUID)
                CNCFileNameNest = CreateCNCNameNest(psJobGUID, sPartRecord.MaterialID)

                If bsGlobals.objCommonSettings.PartCutOrder = bsGlobals.PartCutOrderEnum.MATERIAL Then
                    PartRecords.SortMe(PartRecord_List.SortFields.PartMaterial)
                ElseIf bsGlobals.objCommonSettings.PartCutOrder = bsGlobals.PartCutOrderEnum.PARTNAME Then
                    PartRecords.SortMe(PartRecord_List.SortFields.PartNum)
                Else
                    PartRecords.SortMe(PartRecord_List.SortFields.PartNum)
                End If

                ' The display name comes from the matching row in PartRecords; if the part is not
                ' in this job's list, ConcatPartName stays empty.
                For Each PartRecord In PartRecords
                    If PartRecord.PartGUID = psPartGUID Then
                        ConcatPartName = PartRecord.PassedPartName.Trim
                        ConcatPartName = CStr(NullCheck.CheckNull(ConcatPartName, bsGlobals.nVarType.vtString, Nothing))
                    End If
                Next

                If (Not bIsAssembly) Then
                    Dim sPrimaryDrawing = sPartRecord.KnowDrawPrim.ToString
                    Dim sSecondaryDrawing = sPartRecord.KnowDrawSec.ToString
                    Dim sPrimaryPostCode = sPartRecord.PostPrim.ToString
                    Dim sSecondaryPostCode = sPartRecord.PostSec.ToString
                    Dim sDOITFilePrimary = sPartRecord.DOITFilePrimary.ToString
                End If

                If bsGlobals.objCommonSettings.PartCutOrder = bsGlobals.PartCutOrderEnum.MATERIAL Then
                    PartRecords.SortMe(PartRecord_List.SortFields.PartMaterial)
                ElseIf bsGlobals.objCommonSettings.PartCutOrder = bsGlobals.PartCutOrderEnum.PARTNAME Then
                    PartRecords.SortMe(PartRecord_List.SortFields.PartNum)
                Else
                    PartRecords.SortMe(PartRecord_List.SortFields.PartNum)
                End If

                Dim PartData = New PRNParams.PRNParamsPartData
                PartName = CStr(NullCheck.CheckNull(sPartRecord.PartName, bsGlobals.nVarType.vtString, Nothing))
                Dim sMirror As String
                If IsDBNull(sPartRecord.Mirror) Then
                    sMirror = "0"
                Else
                    If sPartRecord.Mirror = True Then
                        sMirror = "1"
                    Else
                        sMirror = "0"
                    End If
                End If

                Dim ExportPartRecord = New PartRecord()
                ExportPartRecord.Copy(sPartRecord)

                Dim sMaterial = dbdata.Material_Function_GetEntity_Using_MaterialID(sPartRecord.MaterialID)
                Dim vMat As String = sMaterial.MatDesc.ToString.Trim
                If matList.Contains(vMat) = False Then
                    matList.Add(vMat)
                End If

                If (sPartRecord.NestPartRotation.ToUpper = "SAME AS MATERIAL") Then
                    If sMaterial.ReturnStatus Then
                        PartData.NestRotation = sMaterial.Rotation
                    End If
                Else
                    PartData.NestRotation = ExportPartRecord.NestPartRotation
                End If
                PartData.PartName = PartName
                ' The quantity is passed through exactly as stored, and Backside is fixed at "2"
                ' for any single part.
                PartData.PartQty = sPartRecord.Qty
                PartData.Backside = "2"
                PartData.VarCount = 0

                ' Same four-way choice of drawings, posts and DOIT files as in the all-parts path,
                ' driven by the job's UsePrimaryPost and UsePrimaryKnowDrawing flags.
                If (Me.JobRecord.UsePrimaryPost AndAlso Me.JobRecord.UsePrimaryKnowDrawing) Then
                    PartData.DoitPrim = sPartRecord.DOITFilePrimary
                    PartData.KnwDwgPrim = sPartRecord.KnowDrawPrim
                    PartData.PostPrim = sPartRecord.PostPrim
                    PartData.KnwDwgSec = sPartRecord.KnowDrawPrim
                    PartData.PostSec = sPartRecord.PostPrim
                    PartData.DoitSec = sPartRecord.DOITFilePrimary
                ElseIf (Me.JobRecord.UsePrimaryPost AndAlso Not Me.JobRecord.UsePrimaryKnowDrawing) Then
                    PartData.DoitPrim = sPartRecord.DOITFilePrimary
                    PartData.KnwDwgPrim = sPartRecord.KnowDrawPrim
                    PartData.PostPrim = sPartRecord.PostPrim
                    PartData.KnwDwgSec = sPartRecord.KnowDrawSec
                    PartData.PostSec = sPartRecord.PostPrim
                    PartData.DoitSec = sPartRecord.DOITFilePrimary
                ElseIf (Not Me.JobRecord.UsePrimaryPost AndAlso Me.JobRecord.UsePrimaryKnowDrawing) Then
                    PartData.DoitPrim = sPartRecord.DOITFilePrimary
                    PartData.KnwDwgPrim = sPartRecord.KnowDrawPrim
                    PartData.PostPrim = sPartRecord.PostPrim
                    PartData.KnwDwgSec = sPartRecord.KnowDrawPrim
                    PartData.PostSec = sPartRecord.PostSec
                    PartData.DoitSec = sPartRecord.DOITFileSEcondary
                Else
                    PartData.DoitPrim = sPartRecord.DOITFilePrimary
                    PartData.DoitSec = sPartRecord.DOITFileSEcondary
                    PartData.KnwDwgPrim = sPartRecord.KnowDrawPrim
                    PartData.KnwDwgSec = sPartRecord.KnowDrawSec
                    PartData.PostPrim = sPartRecord.PostPrim
                    PartData.PostSec = sPartRecord.PostSec
                End If

                PartData.CNCFileNameNest = CNCFileNameNest
                PartData.CNCFileNameSP = CNCFileNameSP
                PartData.ShapeDone = ShapeDone
                PartData.Mirror = sMirror
                PartData.ConcatPartName = ConcatPartName
                PartData.VeneerMatch = CStr(IIf(dbdata.Material_Function_GetEntity_Using_MaterialID(sPartRecord.MaterialID).VeneerMatch = False, 0, 1))
                ' Labels come either from the job or from the part directly, without CheckNull and
                ' without any assembly or master merge.
                If sPartRecord.InheritLabelData = True Then
                    PartData.LabelInfo1 = Me.JobRecord.LabelInfo1
                    PartData.LabelInfo2 = Me.JobRecord.LabelInfo2
                    PartData.LabelInfo3 = Me.JobRecord.LabelInfo3
                    PartData.LabelInfo4 = Me.JobRecord.LabelInfo4
                    PartData.LabelInfo5 = Me.JobRecord.LabelInfo5
                    PartData.LabelInfo6 = Me.JobRecord.LabelInfo6
                    PartData.LabelInfo7 = Me.JobRecord.LabelInfo7
                    PartData.LabelInfo8 = Me.JobRecord.LabelInfo8
                    PartData.LabelInfo9 = Me.JobRecord.LabelInfo9
                    PartData.LabelInfo10 = Me.JobRecord.LabelInfo10
                    PartData.LabelInfo11 = Me.JobRecord.LabelInfo11
                    PartData.LabelInfo12 = Me.JobRecord.LabelInfo12
                    PartData.LabelInfo13 = Me.JobRecord.LabelInfo13
                    PartData.LabelInfo14 = Me.JobRecord.LabelInfo14
                    PartData.LabelInfo15 = Me.JobRecord.LabelInfo15
                    PartData.LabelInfo16 = Me.JobRecord.LabelInfo16
                Else
                    PartData.LabelInfo1 = sPartRecord.LabelInfo1
                    PartData.LabelInfo2 = sPartRecord.LabelInfo2
                    PartData.LabelInfo3 = sPartRecord.LabelInfo3
                    PartData.LabelInfo4 = sPartRecord.LabelInfo4
                    PartData.LabelInfo5 = sPartRecord.LabelInfo5
                    PartData.LabelInfo6 = sPartRecord.LabelInfo6
                    PartData.LabelInfo7 = sPartRecord.LabelInfo7
                    PartData.LabelInfo8 = sPartRecord.LabelInfo8
                    PartData.LabelInfo9 = sPartRecord.LabelInfo9
                    PartData.LabelInfo10 = sPartRecord.LabelInfo10
                    PartData.LabelInfo11 = sPartRecord.LabelInfo11
                    PartData.LabelInfo12 = sPartRecord.LabelInfo12
                    PartData.LabelInfo13 = sPartRecord.LabelInfo13
                    PartData.LabelInfo14 = sPartRecord.LabelInfo14
                    PartData.LabelInfo15 = sPartRecord.LabelInfo15
                    PartData.LabelInfo16 = sPartRecord.LabelInfo16
                End If
                PartData.partRecord = New PartRecordDTO(sPartRecord)
                prnJobData.PartList.Add(PartData)
            End If  'end of check for a part
            'end area to support individual parts called out with Part-
            'index run style

            prnParameters.JobList.Add(prnJobData)


        Catch ex As Exception
            Throw
        End Try
        'end of over-all try

    End Sub

    ''' <summary>
    ''' Setup this records tag variables
    ''' </summary>
    Private Function AddTagVariables(ByRef prnPartData As PRNParams.PRNParamsPartData) As Integer

        Dim TagCount As Integer = 0
        Try
            Dim TagVariables As TagVar_List
            Dim TagVarDTO As TagVarDTO
            TagVariables = dbdata.TagVar_Functions_GetTaggedVarsByPart(prnPartData.partRecord.PartGUID)
            TagVariables.Sortme(TagVar_List.SortFields.SORTID)

            Dim TagList As List(Of TagVarDTO) = New List(Of TagVarDTO)()

            For Each tagvar In TagVariables
                TagVarDTO = New TagVarDTO()
                TagVarDTO.Name = tagvar.VarName
                TagVarDTO.Value = tagvar.VarValue
                TagVarDTO.Formula = tagvar.VarFormula
                TagVarDTO.PartGUID = tagvar.PartGUId
                TagList.Add(TagVarDTO)
            Next

            For Each tag In TagList
                If tag.PartGUID = prnPartData.partRecord.PartGUID Then
                    prnPartData.TagVarList.Add(tag)
                End If

            Next
            ' set function return to number of tags
            TagCount = TagVariables.Count
        Catch ex As Exception
            TagCount = 0
        End Try
        Return TagCount

    End Function

    ''' <summary>
    ''' Builds both material lists. PartMaterialList holds every material the data layer reports for
    ''' the job. MaterialList holds the global materials sorted by description, filtered through
    ''' matList unless exporting all materials is on. For example, matList {"Maple"} with Maple and
    ''' Oak defined exports only Maple.
    ''' </summary>
    Private Sub GenerateMaterialList(jobGUID As String)
        Dim nCount As Integer
        Dim GenericMatList As Material_List = dbdata.Material_Function_Get_All_Materials(bsGlobals.enumMatSortOrder.MatDesc)
        Dim PartMatList As Material_List = dbdata.Material_Function_Get_All_Materials_In_Job(jobGUID)
        Dim MaterialListParams = New MaterialListParams
        Dim dtoMaterial As MaterialDTO

        For Each partMat In PartMatList
            dtoMaterial = New MaterialDTO(partMat)
            MaterialListParams.PartMaterialList.Add(dtoMaterial)
        Next

        Try
            ' Each material is copied before it is changed, so the adjustments below reach the
            ' exported DTO; scrap rows are updated through the data layer and saved afterwards.
            For nCount = 0 To (GenericMatList.Count - 1)
                Dim objNewMat As New Material
                objNewMat.Copy(GenericMatList(nCount))
                objNewMat.MaterialID = GenericMatList(nCount).MaterialID

                If IsDBNull(objNewMat.UseScrap) Then
                    objNewMat.UseScrap = False
                End If


                ' For materials that do not already use scrap, null stock types are filled in and
                ' written back: "0" for scrap rows and "1" for alternate sizes. A failed update is
                ' shown in a message box.
                If objNewMat.UseScrap = False Then

                    Dim SRPALL As Scrap_List = dbdata.GetAllScrapByMaterialID(objNewMat.MaterialID)

                    For Each objScrap In SRPALL
                        If IsDBNull(objScrap.StockType) Then
                            objScrap.StockType = "0"
                            If objScrap.CustomID Is Nothing Then
                                objScrap.CustomID = ""
                            End If
                            Dim result = dbdata.UpdateScrap(objScrap)
                            If result.ReturnStatus = False Then
                                MsgBox(result.ReturnStatusMessage)
                            End If
                        End If
                    Next

                    Dim SRPXALL As Scrap_List = dbdata.GetAllAlternateSizeByMaterialID(objNewMat.MaterialID)
                    For Each objScrap In SRPXALL
                        If IsDBNull(objScrap.StockType) Then
                            objScrap.StockType = "1"
                            If objScrap.CustomID Is Nothing Then
                                objScrap.CustomID = ""
                            End If
                            Dim result = dbdata.UpdateScrap(objScrap)
                            If result.ReturnStatus = False Then
                                MsgBox(result.ReturnStatusMessage)
                            End If
                        End If
                        ' Having at least one alternate-size row marks the exported material as
                        ' using scrap.
                        objNewMat.UseScrap = True
                    Next
                End If

                Dim bPartMat As Boolean = False

                If bsGlobals.objCommonSettings.ExportAllMaterialDuringJobRun = False Then
                    For Each sCurrentMat In matList
                        ' Trimmed descriptions are compared with = under Option Compare Text, so
                        ' "maple" matches "Maple".
                        If sCurrentMat.Trim = NullCheck.CheckNull(objNewMat.MatDesc, bsGlobals.nVarType.vtString, Nothing).ToString.Trim Then
                            bPartMat = True
                        End If
                    Next
                Else
                    bPartMat = True
                End If
                If bPartMat = True Then
                    Dim matDTO = New MaterialDTO(objNewMat)
                    MaterialListParams.MaterialList.Add(matDTO)
                End If

            Next
            ' Any exception in the loop is swallowed, ending the loop; the materials gathered so
            ' far are still assigned below.
            dbdata.SaveChanges(MethodInfo.GetCurrentMethod.Name)
        Catch ex As Exception
        End Try

        builtJobData.MaterialListParameters = MaterialListParams

    End Sub
    ''' <summary>
    ''' Replaces the DYN section with the name/value pairs of the given job's dynamic variables, or
    ''' of Me.JobRecord when no GUID is given.
    ''' </summary>
    Private Sub GenerateDYN(isAssembly As Boolean, Optional jobguid As String = Nothing)
        Dim DYNParams = New DYNParams()
        Dim runRecord = New JobRecord()
        ' Only the job GUID of this copy is used for the lookup; the name suffix for assemblies
        ' does not affect which variables are fetched.
        If (jobguid IsNot Nothing) Then
            Dim Record = dbdata.Job_Function_GetJobRecordByGUID(jobguid)
            runRecord.Copy(Record, True)
            runRecord.JobName = Record.JobName
            runRecord.JobGUID = jobguid
        Else
            runRecord.Copy(Me.JobRecord, True)
            runRecord.JobGUID = Me.JobRecord.JobGUID
        End If
        If isAssembly Then
            runRecord.JobName &= PRNNumber
        End If
        Dim jobDynVars = dbdata.DynVar_Functions_GetDynVarsByJobGUID(runRecord.JobGUID)

        Dim dynVarList As List(Of DynamicVarDTO) = New List(Of DynamicVarDTO)()
        For Each dynVar In jobDynVars
            Dim dynVarDTO = New DynamicVarDTO()
            dynVarDTO.Name = dynVar.DynVarName
            dynVarDTO.Value = dynVar.VarValue
            dynVarList.Add(dynVarDTO)
        Next

        DYNParams.DynList = dynVarList
        builtJobData.DynParameters = DYNParams
    End Sub

    ''' <summary>
    ''' Replaces the KNO section with a copy of the given job's record and the system shape-done
    ''' folder. For assemblies the copy's name gets PRNNumber appended, e.g. "Base" with PRNNumber 2
    ''' becomes "Base2", matching the PRN name given to that assembly.
    ''' </summary>
    Private Sub GenerateKNO(isAssembly As Boolean, Optional jobguid As String = Nothing)

        Dim knoParameters = New KNOParams(bsGlobals.objCommonSettings.RCIMROOT)

        Dim runRecord = New JobRecord()
        If (jobguid IsNot Nothing) Then
            Dim record = dbdata.Job_Function_GetJobRecordByGUID(jobguid)
            runRecord.Copy(record, True)
            runRecord.JobGUID = record.JobGUID
            runRecord.JobName = record.JobName
        Else
            runRecord.Copy(Me.JobRecord, True)
            runRecord.JobGUID = Me.JobRecord.JobGUID
            runRecord.JobName = Me.JobRecord.JobName
        End If
        ' knoParameters.JobRecord and runRecord are the same object, so the name set below goes
        ' onto the stored copy and the job record in the data layer keeps its name.
        knoParameters.JobRecord = runRecord
        If (isAssembly) Then
            knoParameters.JobRecord.JobName = runRecord.JobName & PRNNumber
        Else
            knoParameters.JobRecord.JobName = runRecord.JobName
        End If

        knoParameters.ShapeDoneFolder = dbdata.SysDef.ShapeDoneFolder
        builtJobData.KNOParameters = knoParameters
    End Sub

    ''' <summary>
    ''' Copies system directories, label and WMF files, the outside-layer prefix, the
    ''' material-handling flag and every outside layer into the preferences section. The section
    ''' does not depend on which job is passed.
    ''' </summary>
    Private Sub GeneratePreferences(Optional jobguid As String = Nothing)

        Dim PreferencesParams = New PreferencesParams()

        PreferencesParams.KnwDwgDir = dbdata.SysDef.KnwDwgDir
        PreferencesParams.DOITFileDir = dbdata.SysDef.DOITFileDir
        PreferencesParams.GCodeFileDir = dbdata.SysDef.GCodeFileDir
        PreferencesParams.LabelFile = dbdata.SysDef.LabelFile
        PreferencesParams.WmfFile = dbdata.SysDef.WmfFile
        PreferencesParams.OutsideLayerPrefix = dbdata.SysDef.OutsideLayerPrefix
        PreferencesParams.EnableMaterialHandling = dbdata.SysDef.EnableMaterialHandling
        For Each OutsideLayer In dbdata.Entity_List_OutsideLayers
            PreferencesParams.OutsideLayerList.Add(OutsideLayer)
        Next

        builtJobData.PreferencesParameters = PreferencesParams

    End Sub

    ''' <summary>
    ''' Writes the .srp and .srpx files for every part material, and locks the material's scrap when
    ''' managed record locking is on. GenerateMaterialList must have run first. Any failure is
    ''' swallowed and stops the remaining materials.
    ''' </summary>
    Private Sub GenerateScrap(psAccuracy As Integer)
        ' Set the Scrap
        Try
            For Each Material In builtJobData.MaterialListParameters.PartMaterialList

                GenSRP(Material.MatCode, Material, psAccuracy)
                GenSRPX(Material.MatCode, Material, psAccuracy)

                'ManagedRecordLocking
                If dbdata.SysDef.ManagedRecordLocking Then
                    dbdata.LockAllScrapByMaterialID(Material.MaterialID)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes "&lt;matcode&gt;.srp" to the static queue. Regular and alternate-size rows go to the
    ''' same file as "Y X X Qty Priority Cost". Null stock types become "0" and null quantities
    ''' "999" before formatting. The scrap is locked afterwards, and the writer is closed on every
    ''' path.
    ''' </summary>
    Private Sub GenSRP(psMatCode As String, objMaterialData As MaterialDTO, psAccuracy As Integer)
        Dim sScrapString As String = ""
        Dim sXDim As String = ""
        Dim sYDim As String = ""
        Dim sQty As String = ""
        ' Declared As Object, so the WriteLine and Close calls are resolved at run time.
        Dim objFS As Object = New StreamWriter(bsGlobals.objCommonSettings.sDefaultStaticQueue & "\" & psMatCode.Trim & ".srp")
        Try

            Dim SRP As Scrap_List = dbdata.GetAllScrapByMaterialID_ForJobRun(objMaterialData.MaterialID)

            For Each objScrap In SRP

                sXDim = objScrap.XDim.Trim()
                sYDim = objScrap.YDim.Trim()

                sYDim = FormatHelper.PadToDecimalPlaces(sYDim, psAccuracy)
                sXDim = FormatHelper.PadToDecimalPlaces(sXDim, psAccuracy)

                If IsDBNull(objScrap.StockType) Then
                    objScrap.StockType = "0"
                End If

                If IsDBNull(objScrap.Qty) Then
                    objScrap.Qty = "999"
                End If

                sQty = objScrap.Qty.ToString().Trim()

                ' Dimensions are written Y first, each padded to psAccuracy decimal places by
                ' FormatHelper.
                sScrapString = sYDim.Trim() & " X " & sXDim.Trim() & " " & sQty & " " & objScrap.Priority.ToString().Trim() & " "

                ' Stock type "1" uses the row's own cost. Other rows get a share of the full sheet
                ' cost by area, rounded to cents: cost 46.08 on a 96 by 48 sheet gives 0.01 per
                ' square unit, so a 24 by 12 piece costs 2.88.
                If objScrap.StockType.ToString() = "1" Then
                    sScrapString = sScrapString & objScrap.Cost.ToString().Trim()
                Else
                    If objMaterialData.Cost.ToString().Trim = "" Then
                        objMaterialData.Cost = "0"
                    End If

                    Dim CostPerSqInch As Double = objMaterialData.Cost / (objMaterialData.XDim * objMaterialData.YDim)
                    Dim dblTempCost As Double = sYDim * sXDim * CostPerSqInch

                    dblTempCost = System.Math.Round(dblTempCost, 2)
                    sScrapString = sScrapString & dblTempCost.ToString()
                End If

                ' Nothing is written when the material quantity is not positive. Materials that do
                ' not use scrap write only stock type "1" rows; materials that use scrap write
                ' every row.
                If CDbl(objMaterialData.Qty) > 0 Then
                    If objMaterialData.UseScrap = False Then
                        If objScrap.StockType = "1" Then
                            objFS.WriteLine(sScrapString)
                        End If
                    Else
                        objFS.WriteLine(sScrapString)
                    End If
                End If

            Next
            ' Alternate sizes are formatted with the same rules as scrap and appended to the same
            ' file.
            Dim SRPX As Scrap_List = dbdata.GetAllAlternateSizeByMaterialID(objMaterialData.MaterialID)

            For Each objScrap In SRPX

                sXDim = objScrap.XDim.Trim()
                sYDim = objScrap.YDim.Trim()

                sYDim = FormatHelper.PadToDecimalPlaces(sYDim, psAccuracy)
                sXDim = FormatHelper.PadToDecimalPlaces(sXDim, psAccuracy)

                If IsDBNull(objScrap.StockType) Then
                    objScrap.StockType = "0"
                End If

                If IsDBNull(objScrap.Qty) Then
                    objScrap.Qty = "999"
                End If

                sQty = objScrap.Qty.ToString().Trim()

                sScrapString = sYDim.Trim() & " X " & sXDim.Trim() & " " & sQty & " " & objScrap.Priority.ToString().Trim() & " "

                If objScrap.StockType.ToString() = "1" Then
                    sScrapString = sScrapString & objScrap.Cost.ToString().Trim()
                Else

                    If objMaterialData.Cost.ToString().Trim = "" Then
                        objMaterialData.Cost = "0"
                    End If

                    Dim CostPerSqInch As Double = objMaterialData.Cost / (objMaterialData.XDim * objMaterialData.YDim)
                    Dim dblTempCost As Double = sYDim * sXDim * CostPerSqInch

                    dblTempCost = System.Math.Round(dblTempCost, 2)
                    sScrapString = sScrapString & dblTempCost.ToString()
                End If

                If CDbl(objMaterialData.Qty) > 0 Then
                    If objMaterialData.UseScrap = False Then
                        If objScrap.StockType = "1" Then
                            objFS.WriteLine(sScrapString)
                        End If
                    Else
                        objFS.WriteLine(sScrapString)
                    End If
                End If

            Next

            dbdata.LockAllScrapByMaterialID(objMaterialData.MaterialID)


        Catch ex As Exception
            Throw
        Finally
            objFS.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same rows, filters and cost rules as GenSRP, but comma-separated in "&lt;matcode&gt;.srpx"
    ''' with ScrapID and StockType added, e.g. "Y,X,Qty,Priority,Cost,ScrapID,StockType", so each
    ''' line can be traced back to its scrap row.
    ''' </summary>
    Private Sub GenSRPX(psMatCode As String, objMaterialData As MaterialDTO, psAccuracy As Integer)
        Dim sScrapString As String = ""
        Dim sXDim As String = ""
        Dim sYDim As String = ""
        Dim sQty As String = ""
        Dim objFS As Object = New StreamWriter(bsGlobals.objCommonSettings.sDefaultStaticQueue & "\" & psMatCode.Trim & ".srpx")
        Try

            Dim SRP As Scrap_List = dbdata.GetAllScrapByMaterialID_ForJobRun(objMaterialData.MaterialID)

            For Each objScrap In SRP

                sXDim = objScrap.XDim.Trim()
                sYDim = objScrap.YDim.Trim()

                sYDim = FormatHelper.PadToDecimalPlaces(sYDim, psAccuracy)
                sXDim = FormatHelper.PadToDecimalPlaces(sXDim, psAccuracy)

                If IsDBNull(objScrap.StockType) Then
                    objScrap.StockType = "0"
                End If

                If IsDBNull(objScrap.Qty) Then
                    objScrap.Qty = "999"
                End If

                sQty = objScrap.Qty.ToString().Trim()

                sScrapString = sYDim.Trim() & "," & sXDim.Trim() & "," & sQty & "," & objScrap.Priority.ToString().Trim() & ","

                If objScrap.StockType.ToString() = "1" Then
                    sScrapString = sScrapString & objScrap.Cost.ToString().Trim()
                Else

                    If objMaterialData.Cost.ToString().Trim = "" Then
                        objMaterialData.Cost = "0"
                    End If

                    Dim CostPerSqInch As Double = objMaterialData.Cost / (objMaterialData.XDim * objMaterialData.YDim)
                    Dim dblTempCost As Double = sYDim * sXDim * CostPerSqInch

                    dblTempCost = System.Math.Round(dblTempCost, 2)
                    sScrapString = sScrapString & dblTempCost.ToString()
                End If

                sScrapString = sScrapString & "," & objScrap.ScrapID & "," & objScrap.StockType

                If CDbl(objMaterialData.Qty) > 0 Then
                    If objMaterialData.UseScrap = False Then
                        If objScrap.StockType = "1" Then
                            objFS.WriteLine(sScrapString)
                        End If
                    Else
                        objFS.WriteLine(sScrapString)
                    End If
                End If

            Next

            Dim SRPX As Scrap_List = dbdata.GetAllAlternateSizeByMaterialID(objMaterialData.MaterialID)

            For Each objScrap In SRPX

                sXDim = objScrap.XDim.Trim()
                sYDim = objScrap.YDim.Trim()

                sYDim = FormatHelper.PadToDecimalPlaces(sYDim, psAccuracy)
                sXDim = FormatHelper.PadToDecimalPlaces(sXDim, psAccuracy)

                If IsDBNull(objScrap.StockType) Then
                    objScrap.StockType = "0"
                End If

                If IsDBNull(objScrap.Qty) Then
                    objScrap.Qty = "999"
                End If

                sQty = objScrap.Qty.ToString().Trim()

                sScrapString = sYDim.Trim() & "," & sXDim.Trim() & "," & sQty & "," & objScrap.Priority.ToString().Trim() & ","

                If objScrap.StockType.ToString() = "1" Then
                    sScrapString = sScrapString & objScrap.Cost.ToString().Trim()
                Else

                    If objMaterialData.Cost.ToString().Trim = "" Then
                        objMaterialData.Cost = "0"
                    End If

                    Dim CostPerSqInch As Double = objMaterialData.Cost / (objMaterialData.XDim * objMaterialData.YDim)
                    Dim dblTempCost As Double = sYDim * sXDim * CostPerSqInch

                    dblTempCost = System.Math.Round(dblTempCost, 2)
                    sScrapString = sScrapString & dblTempCost.ToString()
                End If

                sScrapString = sScrapString & "," & objScrap.ScrapID & "," & objScrap.StockType

                If CDbl(objMaterialData.Qty) > 0 Then
                    If objMaterialData.UseScrap = False Then
                        If objScrap.StockType = "1" Then
                            objFS.WriteLine(sScrapString)
                        End If
                    Else
                        objFS.WriteLine(sScrapString)
                    End If
                End If

            Next

            dbdata.LockAllScrapByMaterialID(objMaterialData.MaterialID)


        Catch ex As Exception
            Throw
        Finally
            objFS.Close()
        End Try
    End Sub


    ''' <summary>
    ''' The startup section points at _m2cstartup.dat in the input queue and names the PRN as job
    ''' name &amp; ".prn"; without a GUID it uses Me.JobRecord, which must already be loaded.
    ''' </summary>
    Private Sub GenerateStartup(Optional jobguid As String = Nothing)
        Dim StartupParams = New StartupParams()
        StartupParams.Filename = bsGlobals.objCommonSettings.sDefaultInQueue & "\_m2cstartup.dat"

        If (jobguid IsNot Nothing) Then
            Dim JobRecord = dbdata.Job_Function_GetJobRecordByGUID(jobguid)
            StartupParams.PRNName = JobRecord.JobName & ".prn"
        Else
            StartupParams.PRNName = Me.JobRecord.JobName & ".prn"
        End If

        builtJobData.StartupParameters = StartupParams

    End Sub

    ''' <summary>
    ''' Copies the exclude, inside and interference-check layer lists into three sections of
    ''' builtJobData; the job GUID is not used.
    ''' </summary>
    Private Sub GenerateIX(Optional jobguid As String = Nothing)

        Dim InsideParams = New InsideParams()
        Dim ExcludeParams = New ExcludeParams()
        Dim IntCheckParams = New IntCheckParams()

        For Each exlayer In dbdata.Entity_List_ExcludeLayers
            ExcludeParams.ExcludeLayers.Add(exlayer)
        Next

        For Each inside In dbdata.Entity_List_InsideLayers
            InsideParams.InsideLayers.Add(inside)
        Next

        For Each intcheck In dbdata.Entity_List_InterferenceCheckLayers
            IntCheckParams.IntCheckLayers.Add(intcheck)

        Next
        builtJobData.ExcludeParameters = ExcludeParams
        builtJobData.InsideParameters = InsideParams
        builtJobData.IntCheckParameters = IntCheckParams
    End Sub

    '''<summary>
    ''' Create an ordered int keyed list of unique Cart Keys to be used instead of 
    ''' descriptions when used as breaks in the open cart control.
    ''' Descriptions will probaly be too wide for practical residence on the holding
    ''' bar on the cart
    ''' </summary>
    Private Function DetermineOpenCartControlKey(SortField As String, IsAssembly As Boolean) As Boolean

        Dim sFirst As String = ""
        Dim iCtr As Integer
        Dim AssemblyKeyExists As Boolean = False

        Try

            'See if you need to Renumber incase the user set the key to numeric in the database and not via this function
            If SortField <> "None" AndAlso AreSortFieldsIntegers(SortField) Then

                'Get all parts, assemblies and non
                PartRecords = Nothing

                PartRecords = dbdata.PartRecord_Function_GetAllPartsByJobGUID_InCartKeyOrder(Me.JobRecord.JobGUID, SortField)

                'Convert all keys to numbers with no leading zeroes
                sFirst = dbdata.Entity_List_PartRecord.Item(0).GetPropertyValue(dbdata.Entity_List_PartRecord.Item(0), SortField)
                iCtr = 1
                For Each curPart In dbdata.Entity_List_PartRecord
                    ' Normalises each value in place, e.g. "007" becomes "7", and the key becomes
                    ' that value itself rather than a counter.
                    Dim lngTemp As Integer = CInt(curPart.GetPropertyValue(curPart, SortField).ToString.Trim())
                    curPart.SetPropertyValue(curPart, SortField, lngTemp.ToString.Trim)

                    If sFirst <> curPart.GetPropertyValue(curPart, SortField) Then
                        sFirst = curPart.GetPropertyValue(curPart, SortField)
                    End If
                    curPart.OpenCartControlKey = sFirst
                Next

            Else
                'Now use this simple key = part number
                ' the key may be ABC or 123 so no need to sort or alpha key to number
                If SortField <> "None" Then
                    PartRecords = Nothing
                    PartRecords = dbdata.PartRecord_Function_GetAllPartsByJobGUID_InCartKeyOrder(Me.JobRecord.JobGUID, SortField)

                    ' The first part's value seeds the comparison, so the first run of equal
                    ' values keeps the starting counter. An empty part list throws here and leaves
                    ' every key unchanged.
                    sFirst = PartRecords.GetPropertyValue(PartRecords.Item(0), SortField)
                End If
                iCtr = 1

                ' Assemblies continue numbering after the highest recorded key; Item(Count) works
                ' only while the keys run 1..Count.
                If IsAssembly And LastAssemblyCartControlKey.Count > 0 Then
                    Dim LastKvp = LastAssemblyCartControlKey.Item(LastAssemblyCartControlKey.Count)
                    iCtr = LastKvp.Key + 1
                End If

                For Each curPart In PartRecords

                    If SortField = "None" Then
                        curPart.OpenCartControlKey = "1"
                    Else
                        ' Parts arrive in cart-key order, so equal values sit together: A, A, B,
                        ' B, C gives keys 1, 1, 2, 2, 3.
                        If sFirst <> curPart.GetPropertyValue(curPart, SortField) Then

                            sFirst = curPart.GetPropertyValue(curPart, SortField)

                            iCtr += 1
                            ' When a new value appears in an assembly, a number already recorded
                            ' for that value is reused; otherwise the next number, Count + 1, is
                            ' assigned and recorded. In a first assembly with A, A, B, parts A get
                            ' 1 and B gets 2, and both pairs are stored.
                            If IsAssembly Then
                                AssemblyKeyExists = False
                                For Each cartControlKey In LastAssemblyCartControlKey
                                    Dim kvp As KeyValuePair(Of Integer, String) = cartControlKey.Value
                                    If kvp.Value = sFirst Then
                                        iCtr = cartControlKey.Key
                                        AssemblyKeyExists = True
                                        Exit For
                                    End If
                                Next
                                If AssemblyKeyExists = False Then
                                    iCtr = LastAssemblyCartControlKey.Count + 1
                                    LastAssemblyCartControlKey.Add(iCtr, New KeyValuePair(Of Integer, String)(iCtr, sFirst))
                                End If

                            End If

                        Else
                            ' A repeated value records the current number if it is not stored yet,
                            ' so the first run in an assembly is also added to the cache.
                            If IsAssembly Then
                                If LastAssemblyCartControlKey.ContainsKey(iCtr) = False Then

                                    LastAssemblyCartControlKey.Add(iCtr, New KeyValuePair(Of Integer, String)(iCtr, sFirst))
                                End If
                            End If
                        End If
                        'Set the key
                        curPart.OpenCartControlKey = iCtr.ToString
                    End If

                Next

            End If

        Catch ex As Exception
        End Try


    End Function

    ''' <summary>
    ''' Builds the single-part CNC name from the job's five SP name-space settings, the material
    ''' code looked up from the part's material description, colour, label 1 and the part's file
    ''' name component. When the job fails to load or its GUID does not match, the name is Nothing.
    ''' </summary>
    Private Function CreateCNCNameSP(psJobGUID As String, part As PartRecord) As String
        Dim CNCName As String
        Dim TempJobRecord As JobRecord = dbdata.Job_Function_GetJobRecordByGUID(psJobGUID)
        If TempJobRecord.ReturnStatus = True Then
            If TempJobRecord.JobGUID = psJobGUID Then

                Dim CncNameSpace1 As String = Str(TempJobRecord.SPCNCNameSpace1).Trim
                Dim CncNameSpace2 As String = Str(TempJobRecord.SPCNCNameSpace2).Trim
                Dim CncNameSpace3 As String = Str(TempJobRecord.SPCNCNameSpace3).Trim
                Dim CncNameSpace4 As String = Str(TempJobRecord.SPCNCNameSpace4).Trim
                Dim CncNameSpace5 As String = Str(TempJobRecord.SPCNCNameSpace5).Trim

                'Material_Function_Return_MatCode_from_MatDesc_Dup: Returns the matcode from the Materials table based on the
                'Matdescloaction.
                Dim sTempMatCode As String = dbdata.Material_Function_Return_MatCode_from_MatDesc_Dup(part.PartMaterial).ReturnValueString.Trim

                Dim sJobname As String = CStr(NullCheck.CheckNull(TempJobRecord.JobName, bsGlobals.nVarType.vtString, Nothing))
                Dim sTempMaterial As String = CStr(NullCheck.CheckNull(sTempMatCode, bsGlobals.nVarType.vtString, Nothing))
                Dim sTempColor As String = CStr(NullCheck.CheckNull(dbdata.Material_Function_Return_Attribute1_from_MatDesc(sTempMaterial), bsGlobals.nVarType.vtString, Nothing))
                Dim sLabel1 As String = CStr(NullCheck.CheckNull(TempJobRecord.LabelInfo1, bsGlobals.nVarType.vtString, Nothing))

                Dim PRNcomponent As String = CStr(NullCheck.CheckNull(part.CNCFileNameComponent, bsGlobals.nVarType.vtString, Nothing))

                ' The five digits are joined as text and then converted to Integer: settings 1, 3,
                ' 2, 0, 0 give "13200" and so 13200. GenCNCSheetName receives them as one number.
                Dim intCNCNameSpace As Integer = CncNameSpace1 & CncNameSpace2 & CncNameSpace3 & CncNameSpace4 & CncNameSpace5

                CNCName = bsGlobals.objCommonSettings.GenCNCSheetName(sJobname, sTempMaterial, sTempColor, sLabel1, PRNcomponent, intCNCNameSpace)

            End If
        End If

        Return CNCName

    End Function

    ''' <summary>
    ''' Builds the nest CNC name from Me.JobRecord's five name-space settings, the material code for
    ''' materialID, colour and labels 1 and 2. It returns Nothing unless Me.JobRecord is the job for
    ''' psJobGUID. For assemblies with a master GUID, the master's job name is used.
    ''' </summary>
    Private Function CreateCNCNameNest(psJobGUID As String, materialID As String, Optional pbIsAssembly As Boolean = False, Optional psMasterJobGUID As String = "") As String
        ''Below used to use psJobGUID but that changes the values for an assembly - no job record guid exists for the assemblies - only a part guid and I discovered we must set it to the master job.

        Dim NestCNCName As String
        Dim TempJobRecord As JobRecord = dbdata.Job_Function_GetJobRecordByGUID(psJobGUID)
        If TempJobRecord.ReturnStatus = True Then
            If Me.JobRecord.JobGUID = psJobGUID Then
                Dim CncNameSpace1 As String = Str(Me.JobRecord.CNCNameSpace1).Trim
                Dim CncNameSpace2 As String = Str(Me.JobRecord.CNCNameSpace2).Trim
                Dim CncNameSpace3 As String = Str(Me.JobRecord.CNCNameSpace3).Trim
                Dim CncNameSpace4 As String = Str(Me.JobRecord.CNCNameSpace4).Trim
                Dim CncNameSpace5 As String = Str(Me.JobRecord.CNCNameSpace5).Trim

                Dim sTempMatCode As String = dbdata.Material_Function_GetEntity_Using_MaterialID(CLng(materialID)).MatCode.Trim
                Dim sJobname As String

                If pbIsAssembly = True And psMasterJobGUID <> "" Then
                    'Former controls leave psJobguid from the assembly creating a different cncname for part 
                    sJobname = CStr(dbdata.Job_Function_GetJobRecordByGUID(psMasterJobGUID).JobName)
                Else
                    sJobname = CStr(NullCheck.CheckNull(Me.JobRecord.JobName, bsGlobals.nVarType.vtString, Nothing))
                End If

                Dim sTempMaterial As String = CStr(NullCheck.CheckNull(sTempMatCode, bsGlobals.nVarType.vtString, Nothing))
                Dim sTempColor As String = CStr(NullCheck.CheckNull(dbdata.Material_Function_Return_Attribute1_from_MatDesc(sTempMaterial), bsGlobals.nVarType.vtString, Nothing))
                Dim sLabel1 As String = CStr(NullCheck.CheckNull(Me.JobRecord.LabelInfo1, bsGlobals.nVarType.vtString, Nothing))
                Dim sLabel2 As String = CStr(NullCheck.CheckNull(Me.JobRecord.LabelInfo2, bsGlobals.nVarType.vtString, Nothing))

                Dim intCNCNameSpace As Integer = CncNameSpace1 & CncNameSpace2 & CncNameSpace3 & CncNameSpace4 & CncNameSpace5

                NestCNCName = bsGlobals.objCommonSettings.GenCNCSheetName(sJobname, sTempMaterial, sTempColor, sLabel1, sLabel2, intCNCNameSpace)
            End If
        End If

        Return NestCNCName
    End Function

    ''' <summary>
    ''' Checks that the sort field holds only short integers. When it does, it rewrites every value
    ''' in PartRecords as a plain integer string; a null value becomes "0" through CInt. The result
    ''' depends only on bNonNumeric, so an exception before any non-numeric value is found still
    ''' returns True.
    ''' </summary>
    Private Function AreSortFieldsIntegers(SortField As String) As Boolean
        Dim sValue As String = ""
        Dim bNonNumeric As Boolean = False, bAreSortFieldsIntegers As Boolean = False

        Try
            For Each Entity In PartRecords
                Dim temp = Entity.GetPropertyValue(Entity, SortField)
                If (temp IsNot Nothing) Then
                    sValue = temp.ToString()

                    If (sValue IsNot Nothing) Then
                        Dim ValueHolder = 0
                        ' bNonNumeric is set when any value fails to parse as Int32 or is longer than
                        ' 3 characters. The function therefore returns True only when every
                        ' non-null value is an integer of at most 3 characters.
                        If Int32.TryParse(sValue.ToString().Trim(), ValueHolder) = False Or sValue.ToString().Trim().Length > 3 Then
                            bNonNumeric = True
                        End If
                    End If
                End If

            Next

            If Not bNonNumeric Then

                For Each Entity In PartRecords
                    Dim lngTemp As Integer = CInt(Entity.GetPropertyValue(Entity, SortField))

                    Entity.SetPropertyValue(Entity, SortField, lngTemp.ToString().Trim())
                Next

            End If

        Catch ex As Exception

        End Try


        If bNonNumeric Then
            bAreSortFieldsIntegers = False
        Else
            bAreSortFieldsIntegers = True
        End If
        Return bAreSortFieldsIntegers

    End Function

    ''' <summary>
    ''' Builds the single-part CNC name from the given job's SP name-space settings and the supplied
    ''' material's code and Attribute1, so a substituted material changes the name directly.
    ''' </summary>
    Private Function CreateCNCNameSP(job As JobRecord, ByRef part As PartRecord, jobMaterial As Material) As String
        Dim CNCName As String

        Dim CncNameSpace1 As String = Str(job.SPCNCNameSpace1).Trim
        Dim CncNameSpace2 As String = Str(job.SPCNCNameSpace2).Trim
        Dim CncNameSpace3 As String = Str(job.SPCNCNameSpace3).Trim
        Dim CncNameSpace4 As String = Str(job.SPCNCNameSpace4).Trim
        Dim CncNameSpace5 As String = Str(job.SPCNCNameSpace5).Trim

        Dim sTempMatCode As String = jobMaterial.MatCode
        Dim sJobname As String = CStr(NullCheck.CheckNull(job.JobName, bsGlobals.nVarType.vtString, Nothing))
        Dim sTempMaterial As String = CStr(NullCheck.CheckNull(sTempMatCode, bsGlobals.nVarType.vtString, Nothing))
        Dim sTempColor As String = CStr(NullCheck.CheckNull(jobMaterial.Attribute1, bsGlobals.nVarType.vtString, Nothing))
        Dim sLabel1 As String = CStr(NullCheck.CheckNull(job.LabelInfo1, bsGlobals.nVarType.vtString, Nothing))

        Dim PRNcomponent As String = CStr(NullCheck.CheckNull(part.CNCFileNameComponent, bsGlobals.nVarType.vtString, Nothing))

        Dim intCNCNameSpace As Integer = CncNameSpace1 & CncNameSpace2 & CncNameSpace3 & CncNameSpace4 & CncNameSpace5

        CNCName = bsGlobals.objCommonSettings.GenCNCSheetName(sJobname, sTempMaterial, sTempColor, sLabel1, PRNcomponent, intCNCNameSpace)

        Return CNCName
    End Function

    ''' <summary>
    ''' Builds the nest CNC name from the given job's name-space settings and labels 1 and 2. For
    ''' assembly parts with a master GUID the whole job record is replaced by the master's, so name,
    ''' name spaces and labels all come from the master job.
    ''' </summary>
    Private Function CreateCNCNameNest(job As JobRecord, ByRef part As PartRecord, jobMaterial As Material, Optional pbIsAssembly As Boolean = False, Optional psMasterJobGUID As String = "") As String
        Dim NestCNCName As String

        Dim sTempMatCode As String = jobMaterial.MatCode.Trim
        Dim sJobname As String

        If pbIsAssembly = True And psMasterJobGUID <> "" Then
            'Former controls leave psJobguid from the assembly creating a different cncname for part 
            job = dbdata.Job_Function_GetJobRecordByGUID(psMasterJobGUID)
        End If

        sJobname = CStr(NullCheck.CheckNull(job.JobName, bsGlobals.nVarType.vtString, Nothing))

        Dim CncNameSpace1 As String = Str(job.CNCNameSpace1).Trim
        Dim CncNameSpace2 As String = Str(job.CNCNameSpace2).Trim
        Dim CncNameSpace3 As String = Str(job.CNCNameSpace3).Trim
        Dim CncNameSpace4 As String = Str(job.CNCNameSpace4).Trim
        Dim CncNameSpace5 As String = Str(job.CNCNameSpace5).Trim

        Dim sTempMaterial As String = CStr(NullCheck.CheckNull(sTempMatCode, bsGlobals.nVarType.vtString, Nothing))
        ' The colour is looked up by the material code through the same data-layer call that the
        ' GUID-based nest overload uses.
        Dim sTempColor As String = CStr(NullCheck.CheckNull(dbdata.Material_Function_Return_Attribute1_from_MatDesc(sTempMaterial), bsGlobals.nVarType.vtString, Nothing))
        Dim sLabel1 As String = CStr(NullCheck.CheckNull(job.LabelInfo1, bsGlobals.nVarType.vtString, Nothing))
        Dim sLabel2 As String = CStr(NullCheck.CheckNull(job.LabelInfo2, bsGlobals.nVarType.vtString, Nothing))

        Dim intCNCNameSpace As Integer = CncNameSpace1 & CncNameSpace2 & CncNameSpace3 & CncNameSpace4 & CncNameSpace5

        NestCNCName = bsGlobals.objCommonSettings.GenCNCSheetName(sJobname, sTempMaterial, sTempColor, sLabel1, sLabel2, intCNCNameSpace)


        Return NestCNCName
    End Function
End Class
