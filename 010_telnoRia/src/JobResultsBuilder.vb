' Assembles a JobData result for one job from files left by nesting and NC-code runs: per-material
' SYM and SUM XML, the -setup, -tool and -time .dat files, MATERIAL-DPS.dat and a scrap list. The
' build methods reset the shared counters, then BuildAllNestData runs a fixed chain.
' ParsePartFiles routes parts, ProcessSYMData builds nested stocks from copied part records,
' MatchCodeFilesWithNestedSheets names each sheet's NC file, ProcessSUMData adds areas, costs and
' tools, and ProcessToolData totals tool movement. BuildCodeSingleData then prices code-single
' parts against the active machine. Instance fields carry state between these steps, and PartNum
' and totalSheetCount are Shared across instances.
Option Compare Text

Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml.Serialization
Imports valtaVan

''' <summary>
''' Option Compare Text makes = and &lt;&gt; on strings in this class case-insensitive. That covers
''' the part-name, material-ID, TaskName, StockType and PRE-file comparisons below. Dictionary keys,
''' StartsWith and Replace are not affected and stay case-sensitive. Under VB string comparison
''' Nothing also equals "", so an unset label counts as empty.
''' </summary>
Public Class JobResultsBuilder

    ''' <summary>
    ''' nestJob and codeSingleJob decide in ParseData which records each part produces; every build
    ''' method sets both before any parts are parsed.
    ''' </summary>
    Dim nestJob As Boolean = False
    Dim codeSingleJob As Boolean = False
    ''' <summary>
    ''' BuildData and BuildLabelData replace this with a new JobData, while GetNestData keeps it.
    ''' SYM and SUM data queued by LoadMaterialNestingData are therefore dropped by the first two
    ''' and used only by GetNestData.
    ''' </summary>
    Dim jobResults As JobData
    Dim batchFolder As String = ""
    Dim jobOutputFolder As String = ""
    ''' <summary>
    ''' PartNum is Shared, so one counter serves every instance of this class. BuildData,
    ''' BuildLabelData and GetNestData reset it to 1, and ParseData appends it to, then increments
    ''' it for, each assembly member.
    ''' </summary>
    Private Shared PartNum As Object = 1

    ''' <summary>
    ''' Holds one NestedPartRecord per parsed nest part; ProcessSYMData and BuildLabelData search it
    ''' to match placements. No build method clears it, so records from earlier calls on the same
    ''' instance stay in it, and Find returns the earliest match.
    ''' </summary>
    Dim outputPartList As New List(Of NestedPartRecord)
    ''' <summary>
    ''' Matches any non-digit, so Replace with it keeps only the digits of a tool-number token:
    ''' "T05" becomes "05".
    ''' </summary>
    Private nonNumericCharacters As New Regex("\D")

    ''' <summary>
    ''' Sheet counters shared by ProcessNest and GetNCCodeFileName. MatchCodeFilesWithNestedSheets
    ''' resets intCNCFileCounter and totalSheetCount on each call and materialSheetCounter per
    ''' material. ContinuousJobID and intScheduleFileIndex only grow.
    ''' </summary>
    Private SheetNumberPersistCount As Integer = 0
    Private intScheduleFileIndex As Integer = 0
    Private ContinuousJobID As Integer
    Private materialSheetCounter As Integer = 0
    Private intCNCFileCounter As Integer = 0
    ''' <summary>
    ''' Shared across all instances and restarted at 1 by every MatchCodeFilesWithNestedSheets call.
    ''' </summary>
    Private Shared totalSheetCount As Integer
    Private tmpNestId As Integer = 0
    ''' <summary>
    ''' The sorted *PRE.&lt;ext&gt; files from the output folder. ProcessNest removes each one once
    ''' it has marked a stock as its pre-sheet. The list is replaced only when a build finds new PRE
    ''' files.
    ''' </summary>
    Private preList As New List(Of String)

    Dim dbdata As clsInterface

    ''' <summary>
    ''' Maps tool number to tool info. ProcessSUMData fills it from stock setup sheets, and
    ''' ProcessToolData and BuildCodeSingleData read it. Every build method starts it empty.
    ''' </summary>
    Private toolDictionary As Dictionary(Of String, ToolResults.toolInfo)

    Private materialDictionary As Dictionary(Of Integer, Material)

    ''' <summary>
    ''' The machine whose time parameters price code-single parts, chosen once in the constructor.
    ''' </summary>
    Private selectedMachine As MachineTimeData.TimeData

    ''' <summary>
    ''' Picks the pricing machine and loads the job's materials once. The JobData made here is only
    ''' used as it stands by GetNestData and GetCodeSinglePartData, because the other build methods
    ''' create their own.
    ''' </summary>
    Public Sub New(continJobID As Long, outputFolder As String, job As JobRecord, ByRef data As clsInterface)
        ContinuousJobID = continJobID
        dbdata = data
        jobOutputFolder = outputFolder
        jobResults = New JobData()
        jobResults.JobRecord = job
        jobResults.OutputFolder = outputFolder

        ' Each active machine overwrites the previous choice, so with several active entries the
        ' last one in MachineList is used.
        Dim times = dbdata.MachineTimeParameters
        For Each tmd In times.MachineList
            If tmd.Active Then
                selectedMachine = tmd
            End If
        Next

        ' With no active machine, an entry named DefaultMachine is created, added to the list and
        ' saved. Later costing then always has a machine, with whatever rates a new TimeData
        ' holds.
        If selectedMachine Is Nothing Then
            selectedMachine = New MachineTimeData.TimeData
            selectedMachine.PostName = "DefaultMachine"
            selectedMachine.Active = True
            times.MachineList.Add(selectedMachine)
            dbdata.SaveMachineTimeData()
        End If

        ' Materials are gathered here from the job's parts, including assembly members, and reused
        ' by every later build on this instance. Parts added to the job afterwards do not reach
        ' this dictionary.
        Me.materialDictionary = GetMaterialsInJob()
        jobResults.JobMaterials = materialDictionary.Values.ToList()


    End Sub

    ''' <summary>
    ''' Sets the starting continuous job ID; ProcessNest raises it by one for every stock it
    ''' numbers.
    ''' </summary>
    Public Sub SetContinuousJobId(continJobID As Long)

        ContinuousJobID = continJobID

    End Sub

    'Inputfile aus txt-datei! nicht loeschen 
    Private Function ProcessScrapFile(Optional DeleteScrapFile = True) As List(Of JobData.ScrapData)
        ' Reads lines of the form ScrapID,material code,sheet index. For example, "17,MDF18,2"
        ' looks up scrap 17 and files it under MDF18 with SheetIndex 2. The third field is
        ' converted with CInt before the numeric check on the first. A line with fewer than three
        ' fields or a non-numeric third field therefore ends reading and leaves the file in place.
        Dim scrapList As New List(Of JobData.ScrapData)
        Dim logname As String = bsGlobals.objCommonSettings.ZALRELIOWork & "\queues\out\ScrapCreated.lst"

        Try


            ' The queue file under ZALRELIOWork takes precedence over a copy in the job output folder.
            ' With neither present an empty list is returned and nothing is deleted.
            If Not My.Computer.FileSystem.FileExists(logname) Then
                logname = jobResults.OutputFolder & "\ScrapCreated.lst"

                If Not My.Computer.FileSystem.FileExists(logname) Then
                    Return scrapList
                End If
            End If

            Using sr As New StreamReader(logname)
                Dim line As String = sr.ReadLine()


                Do While Not (line Is Nothing)


                    Dim splitString() As String = line.Split(",")

                    Dim ScrapID = splitString(0)
                    Dim origMatCode = splitString(1)
                    Dim sheetIndex = CInt(splitString(2))

                    If IsNumeric(ScrapID) Then
                        ' Every numeric ID goes into ScrapDictionary, even when GetScrapData
                        ' returns Nothing. Only records that were found reach the returned list,
                        ' so the two collections can differ.
                        Dim scrapRecord As Scrap = dbdata.GetScrapData(CInt(ScrapID))

                        Dim CodeFileData As New JobData.ScrapData
                        CodeFileData.ScrapRecord = New Scrap


                        CodeFileData.ScrapRecord = scrapRecord
                        CodeFileData.OriginalMaterialCode = origMatCode
                        CodeFileData.SheetIndex = sheetIndex

                        If jobResults.ScrapDictionary.Keys.Contains(origMatCode) Then
                            jobResults.ScrapDictionary(origMatCode).Add(CodeFileData)
                        Else
                            Dim tmpLst As New List(Of JobData.ScrapData)
                            tmpLst.Add(CodeFileData)
                            jobResults.ScrapDictionary.Add(origMatCode, tmpLst)
                        End If
                        If CodeFileData.ScrapRecord IsNot Nothing Then
                            scrapList.Add(CodeFileData)
                        End If

                    End If

                    line = sr.ReadLine()

                Loop

            End Using

            ' The file is deleted only after a complete read. Any exception skips the delete, and
            ' the list built so far is still returned.
            If DeleteScrapFile Then
                My.Computer.FileSystem.DeleteFile(logname)
            End If


        Catch ex As Exception


        End Try

        Return scrapList
    End Function

    Private Function GetAllSYMData() As List(Of GeometricInsertionResults)

        ' One entry per job material. ReadSYMData returns Nothing when a material has no readable
        ' SYM file, and that Nothing is still added to the list.
        Dim tmpSymDataList As New List(Of GeometricInsertionResults)

        For Each jobMaterial In jobResults.JobMaterials

            Try
                tmpSymDataList.Add(ReadSYMData(jobMaterial.MatCode))

            Catch ex As Exception


            End Try
        Next

        Return tmpSymDataList

    End Function

    Private Function ReadSYMData(materialCode As String) As GeometricInsertionResults


        Try
            ' The path is RCIMROOT\task\<material code>_sym.xml. A missing file or failed
            ' deserialisation falls through and returns Nothing.
            If File.Exists(bsGlobals.objCommonSettings.RCIMROOT & "\task\" & materialCode & "_sym.xml") Then

                Dim serializer As New XmlSerializer(GetType(GeometricInsertionResults))

                Dim tmpGeo As GeometricInsertionResults

                Using tmpTextReader As TextReader = New StreamReader(bsGlobals.objCommonSettings.RCIMROOT & "\task\" & materialCode & "_sym.xml")

                    tmpGeo = CType(serializer.Deserialize(tmpTextReader), GeometricInsertionResults)

                End Using


                Return tmpGeo
            End If
        Catch

        End Try

    End Function

    Private Function LoadSYMFile(materialCode As String)


        ' Unlike ReadSYMData, this appends the result to jobResults.SymList, which ProcessSYMData
        ' walks. A missing or unreadable file adds nothing.
        Try

            Dim serializer As New XmlSerializer(GetType(GeometricInsertionResults))

            Dim tmpGeo As GeometricInsertionResults

            'if the file exists open it
            If File.Exists(bsGlobals.objCommonSettings.RCIMROOT & "\task\" & materialCode & "_sym.xml") Then

                Using tmpTextReader As TextReader = New StreamReader(bsGlobals.objCommonSettings.RCIMROOT & "\task\" & materialCode & "_sym.xml")

                    tmpGeo = CType(serializer.Deserialize(tmpTextReader), GeometricInsertionResults)

                End Using

                jobResults.SymList.Add(tmpGeo)

            End If

        Catch

        End Try


    End Function


    Private Function GetAllSUMData() As List(Of NestingSummaryReport)

        ' One entry per job material from RCIMROOT\task\<code>_sum.xml; materials without a
        ' readable file contribute Nothing entries.
        Dim tmpSumDataList As New List(Of NestingSummaryReport)

        For Each jobMaterial In jobResults.JobMaterials

            Try
                tmpSumDataList.Add(ReadSUMData(jobMaterial.MatCode))


            Catch ex As Exception
            End Try

        Next

        Return tmpSumDataList

    End Function

    Private Function ReadSUMData(matcode As String) As NestingSummaryReport


        ' A missing file or failed deserialisation returns Nothing.
        Try

            Dim serializer As New XmlSerializer(GetType(NestingSummaryReport))


            If File.Exists(bsGlobals.objCommonSettings.RCIMROOT & "\task\" & matcode & "_sum.xml") Then

                Dim tmpSummary As NestingSummaryReport
                Using tmpTextReader As TextReader = New StreamReader(bsGlobals.objCommonSettings.RCIMROOT & "\task\" & matcode & "_sum.xml")

                    tmpSummary = CType(serializer.Deserialize(tmpTextReader), NestingSummaryReport)

                End Using


                Return tmpSummary
            End If

        Catch
        End Try

    End Function

    Private Function LoadSUMfile(matcode As String) As NestingSummaryReport

        ' Appends the summary to jobResults.SumList for ProcessSUMData; nothing is added when the
        ' file is missing or fails to deserialise.
        Dim serializer As New XmlSerializer(GetType(NestingSummaryReport))

        Try

            If File.Exists(bsGlobals.objCommonSettings.RCIMROOT & "\task\" & matcode & "_sum.xml") Then

                Dim tmpSummary As NestingSummaryReport
                Using tmpTextReader As TextReader = New StreamReader(bsGlobals.objCommonSettings.RCIMROOT & "\task\" & matcode & "_sum.xml")

                    tmpSummary = CType(serializer.Deserialize(tmpTextReader), NestingSummaryReport)

                    jobResults.SumList.Add(tmpSummary)

                End Using


            End If

        Catch

        End Try

    End Function

    ''' <summary>
    ''' Queues both the SYM and the SUM result for one material on the current jobResults, so the
    ''' call only affects a later GetNestData.
    ''' </summary>
    Public Function LoadMaterialNestingData(matcode As String)

        LoadSYMFile(matcode)
        LoadSUMfile(matcode)

    End Function

    ''' <summary>
    ''' Fills each of the 16 labels of an assembly member by precedence. A non-empty job label wins.
    ''' Otherwise, when AssemblyLabelsInheritSetting is 0, the assembly's label is copied. Otherwise
    ''' the member keeps its own. For example, with job LabelInfo3 empty, setting 0 and assembly
    ''' LabelInfo3 "X", the member gets "X".
    ''' </summary>
    Private Function ChooseCorrectLabelsForAssemblyPart(ByRef assmPart As PartRecord, ByRef masterPart As PartRecord)

        If jobResults.JobRecord.LabelInfo1 <> "" Then
            assmPart.LabelInfo1 = jobResults.JobRecord.LabelInfo1
        ElseIf jobResults.JobRecord.AssemblyLabelsInheritSetting = 0 Then
            assmPart.LabelInfo1 = masterPart.LabelInfo1
        End If

        If jobResults.JobRecord.LabelInfo2 <> "" Then
            assmPart.LabelInfo2 = jobResults.JobRecord.LabelInfo2
        ElseIf jobResults.JobRecord.AssemblyLabelsInheritSetting = 0 Then
            assmPart.LabelInfo2 = masterPart.LabelInfo2
        End If

        If jobResults.JobRecord.LabelInfo3 <> "" Then
            assmPart.LabelInfo3 = jobResults.JobRecord.LabelInfo3
        ElseIf jobResults.JobRecord.AssemblyLabelsInheritSetting = 0 Then
            assmPart.LabelInfo3 = masterPart.LabelInfo3
        End If

        If jobResults.JobRecord.LabelInfo4 <> "" Then
            assmPart.LabelInfo4 = jobResults.JobRecord.LabelInfo4
        ElseIf jobResults.JobRecord.AssemblyLabelsInheritSetting = 0 Then
            assmPart.LabelInfo4 = masterPart.LabelInfo4
        End If

        If jobResults.JobRecord.LabelInfo5 <> "" Then
            assmPart.LabelInfo5 = jobResults.JobRecord.LabelInfo5
        ElseIf jobResults.JobRecord.AssemblyLabelsInheritSetting = 0 Then
            assmPart.LabelInfo5 = masterPart.LabelInfo5
        End If

        If jobResults.JobRecord.LabelInfo6 <> "" Then
            assmPart.LabelInfo6 = jobResults.JobRecord.LabelInfo6
        ElseIf jobResults.JobRecord.AssemblyLabelsInheritSetting = 0 Then
            assmPart.LabelInfo6 = masterPart.LabelInfo6
        End If

        If jobResults.JobRecord.LabelInfo7 <> "" Then
            assmPart.LabelInfo7 = jobResults.JobRecord.LabelInfo7
        ElseIf jobResults.JobRecord.AssemblyLabelsInheritSetting = 0 Then
            assmPart.LabelInfo7 = masterPart.LabelInfo7
        End If

        If jobResults.JobRecord.LabelInfo8 <> "" Then
            assmPart.LabelInfo8 = jobResults.JobRecord.LabelInfo8
        ElseIf jobResults.JobRecord.AssemblyLabelsInheritSetting = 0 Then
            assmPart.LabelInfo8 = masterPart.LabelInfo8
        End If

        If jobResults.JobRecord.LabelInfo9 <> "" Then
            assmPart.LabelInfo9 = jobResults.JobRecord.LabelInfo9
        ElseIf jobResults.JobRecord.AssemblyLabelsInheritSetting = 0 Then
            assmPart.LabelInfo9 = masterPart.LabelInfo9
        End If

        If jobResults.JobRecord.LabelInfo10 <> "" Then
            assmPart.LabelInfo10 = jobResults.JobRecord.LabelInfo10
        ElseIf jobResults.JobRecord.AssemblyLabelsInheritSetting = 0 Then
            assmPart.LabelInfo10 = masterPart.LabelInfo10
        End If

        If jobResults.JobRecord.LabelInfo11 <> "" Then
            assmPart.LabelInfo11 = jobResults.JobRecord.LabelInfo11
        ElseIf jobResults.JobRecord.AssemblyLabelsInheritSetting = 0 Then
            assmPart.LabelInfo11 = masterPart.LabelInfo11
        End If

        If jobResults.JobRecord.LabelInfo12 <> "" Then
            assmPart.LabelInfo12 = jobResults.JobRecord.LabelInfo12
        ElseIf jobResults.JobRecord.AssemblyLabelsInheritSetting = 0 Then
            assmPart.LabelInfo12 = masterPart.LabelInfo12
        End If

        If jobResults.JobRecord.LabelInfo13 <> "" Then
            assmPart.LabelInfo13 = jobResults.JobRecord.LabelInfo13
        ElseIf jobResults.JobRecord.AssemblyLabelsInheritSetting = 0 Then
            assmPart.LabelInfo13 = masterPart.LabelInfo13
        End If

        If jobResults.JobRecord.LabelInfo14 <> "" Then
            assmPart.LabelInfo14 = jobResults.JobRecord.LabelInfo14
        ElseIf jobResults.JobRecord.AssemblyLabelsInheritSetting = 0 Then
            assmPart.LabelInfo14 = masterPart.LabelInfo14
        End If

        If jobResults.JobRecord.LabelInfo15 <> "" Then
            assmPart.LabelInfo15 = jobResults.JobRecord.LabelInfo15
        ElseIf jobResults.JobRecord.AssemblyLabelsInheritSetting = 0 Then
            assmPart.LabelInfo15 = masterPart.LabelInfo15
        End If

        If jobResults.JobRecord.LabelInfo16 <> "" Then
            assmPart.LabelInfo16 = jobResults.JobRecord.LabelInfo16
        ElseIf jobResults.JobRecord.AssemblyLabelsInheritSetting = 0 Then
            assmPart.LabelInfo16 = masterPart.LabelInfo16
        End If

    End Function

    ''' <summary>
    ''' Routes one part, or one member of an assembly when assmPart is given, into the result lists
    ''' according to OutputToSaw, Backside, nestJob and codeSingleJob.
    ''' </summary>
    Private Function ParseData(ByVal part As PartRecord, Optional assmPart As PartRecord = Nothing)

        'since the original assembly is always included we need to give it a unique name and add back in the code
        Dim newPart As PartRecord = Nothing
        Dim parentPart As PartRecord = Nothing

        ' A member is copied through the PartRecord constructor and renamed with the shared
        ' PartNum. "BRACKET" with PartNum 3 becomes "BRACKET_3", since Str gives " 3" and Trim
        ' drops the space, and PartNum moves to 4. The assembly record becomes parentPart for the
        ' labels and for the new records.
        If Not assmPart Is Nothing Then
            newPart = New PartRecord(assmPart)
            parentPart = part
            newPart.PassedPartName = objCommonSettings.CheckNull(assmPart.PassedPartName, clsGlobalEnums.nVarType.vrstring) & "_" & Str(PartNum).Trim()
            PartNum += 1
            ChooseCorrectLabelsForAssemblyPart(newPart, parentPart)
        Else
            ' A plain part is used as passed, with no renaming and no label merge.
            newPart = part

        End If


        ' Saw output takes precedence over Backside. Backside 2 gives only a code-single record,
        ' and only when codeSingleJob is on. Backside 4 gives both, and its nest record carries
        ' the code-single file name, which is empty when codeSingleJob is off. Any other value
        ' gives only a nest record.
        If newPart.OutputToSaw Then
            jobResults.SawParts.Add(newPart)
        ElseIf newPart.Backside = 2 Then
            If codeSingleJob Then
                ProcessCodeSinglePart(newPart, parentPart)
            End If
        ElseIf newPart.Backside = 4 Then
            Dim nestFileName As String = ""
            If codeSingleJob = True Then
                nestFileName = ProcessCodeSinglePart(newPart, parentPart)
            End If

            If nestJob Then
                ProcessNestPart(newPart, parentPart, nestFileName)
            End If
        Else

            If nestJob Then
                ProcessNestPart(newPart, parentPart)
            End If
        End If


    End Function

    ''' <summary>
    ''' The code-single file base is SinglePrefix &amp; PassedPartName &amp; SingleSuffix. With
    ''' prefix "S_" and name "DOOR_2", it reads S_DOOR_2-tool.dat, S_DOOR_2-setup.dat and
    ''' S_DOOR_2-time.dat from the output folder. The returned CodeFileName feeds ParseData's
    ''' Backside 4 branch.
    ''' </summary>
    Private Function ProcessCodeSinglePart(ByRef processPart As PartRecord, ByRef parentRecord As PartRecord) As String


        Dim part As Object = New CodeSinglePartRecord(jobResults.JobRecord, processPart, parentRecord)

        GetPartToolData((jobResults.JobRecord.SinglePrefix & part.PassedPartName & jobResults.JobRecord.SingleSuffix), part.ToolResults)

        ReadSetupFile((jobResults.JobRecord.SinglePrefix & part.PassedPartName & jobResults.JobRecord.SingleSuffix), part)

        GetTimeData((jobResults.JobRecord.SinglePrefix & part.PassedPartName & jobResults.JobRecord.SingleSuffix), part.TimeResults)

        ' RetainCodeSingleFolder decides whether the code file is expected in a CodeSingleOut
        ' subfolder or directly in the output folder, as in <out>\CodeSingleOut\S_DOOR_2.<ext>.
        If objCommonSettings.FileAndFolderSettings.RetainCodeSingleFolder Then
            part.CodeFileName = jobResults.OutputFolder & "\CodeSingleOut\" & jobResults.JobRecord.SinglePrefix & part.PassedPartName & jobResults.JobRecord.SingleSuffix & "." & jobResults.JobRecord.NCCodeExtension
        Else
            part.CodeFileName = jobResults.OutputFolder & "\" & jobResults.JobRecord.SinglePrefix & part.PassedPartName & jobResults.JobRecord.SingleSuffix & "." & jobResults.JobRecord.NCCodeExtension
        End If


        ' Matching against the MATERIAL-DPS rows uses only the file name, because GetFileName
        ' strips the folder. Size becomes the sheet's length, "x" and width, e.g. "2440x1220".
        If jobResults.JobRecord.SingleSummaryReport Then

            Dim matchCodeData As JobData.CodeFileData = jobResults.CodeFileList.Find(Function(x As JobData.CodeFileData) x.NCCodeFileName = System.IO.Path.GetFileName(part.CodeFileName))

            If matchCodeData IsNot Nothing Then
                part.Size = matchCodeData.SheetLength.ToString & "x" & matchCodeData.SheetWidth.ToString
            End If
        End If

        'reset the material for this code
        Dim partMaterialID As Object = processPart.MaterialID
        ' Replaces the record's material with the job's own Material object for this MaterialID;
        ' with no match it becomes Nothing.
        part.material = jobResults.JobMaterials.Find(Function(x As Material) x.MaterialID = partMaterialID)

        jobResults.CodeSingleParts.Add(part)


        Return part.CodeFileName

    End Function

    ''' <summary>
    ''' Builds the nest record later matched against SYM placements. Tool and time data are read
    ''' with the same SinglePrefix/SingleSuffix file names as code-single parts, so a part without
    ''' such files gets no tool or time entries.
    ''' </summary>
    Private Sub ProcessNestPart(ByRef processPart As PartRecord, ByRef parentRecord As PartRecord, Optional codesinglefilename As String = "")

        Dim part As Object = New NestedPartRecord(jobResults.JobRecord, processPart, parentRecord, codesinglefilename)

        GetPartToolData((jobResults.JobRecord.SinglePrefix & part.PassedPartName & jobResults.JobRecord.SingleSuffix), part.ToolResults)

        GetTimeData((jobResults.JobRecord.SinglePrefix & part.PassedPartName & jobResults.JobRecord.SingleSuffix), part.TimeResults)

        ' ProcessSYMData never uses this record directly; it copies it once per placement.
        outputPartList.Add(part)
    End Sub

#Region "Build All Data"

    ''' <summary>
    ''' Full build: resets PartNum and the tool dictionary and replaces jobResults with a fresh
    ''' JobData for jobRec. It then reads MATERIAL-DPS.dat before nesting, because
    ''' MatchCodeFilesWithNestedSheets and ProcessCodeSinglePart match against that list.
    ''' </summary>
    Public Function BuildData(parts As PartRecord_List, ByRef jobRec As JobRecord, nest As Boolean, codeAsSingle As Boolean) As JobData

        PartNum = 1

        toolDictionary = New Dictionary(Of String, ToolResults.toolInfo)

        nestJob = nest
        codeSingleJob = codeAsSingle

        jobResults = New JobData()

        jobResults.JobRecord = jobRec
        jobResults.OutputFolder = jobOutputFolder
        jobResults.JobMaterials = materialDictionary.Values.ToList()

        jobResults.CodeFileList = ReadCodeFileData()

        ' The nest stage comes first. It is where ParsePartFiles fills CodeSingleParts and where
        ' ProcessSUMData fills the tool dictionary that BuildCodeSingleData applies.
        If nestJob Then
            BuildAllNestData(parts)
        End If

        If codeSingleJob Then
            BuildCodeSingleData()
        End If


        Return jobResults

    End Function

    ''' <summary>
    ''' Walks the parts in the given order, expanding each assembly into its members. When matID is
    ''' not empty, only parts or members with that MaterialID reach ParseData.
    ''' </summary>
    Private Sub ParsePartFiles(parts As PartRecord_List, Optional matID As String = "")


        For Each part In parts

            Dim tmpParts
            If part.IsAssembly Then


                ' Members are loaded by the assembly's GUID and sorted by material when
                ' PartCutOrder is MATERIAL, and by part number otherwise. Members are therefore
                ' routed, and given PartNum suffixes, in that order.
                tmpParts = dbdata.PartRecord_Function_GetAllPartsByJobGUID(part.AssemblyGUID)
                If objCommonSettings.PartCutOrder = clsGlobalEnums.PartCutOrderEnum.MATERIAL Then


                    tmpParts = tmpParts.SortMe(PartRecord_List.SortFields.PartMaterial)

                ElseIf objCommonSettings.PartCutOrder = clsGlobalEnums.PartCutOrderEnum.PARTNUM Then

                    tmpParts = tmpParts.SortMe(PartRecord_List.SortFields.PartNum)

                Else

                    tmpParts = tmpParts.SortMe(PartRecord_List.SortFields.PartNum)
                End If


                For Each tmpPart As PartRecord In tmpParts
                    If matID <> "" Then


                        If Not matID = tmpPart.MaterialID Then

                            Continue For


                        End If

                    End If
                    ' The assembly record goes first and the member second, matching ParseData's
                    ' (part, assmPart) parameters.
                    ParseData(part, tmpPart)

                Next

            Else
                If matID <> "" Then


                    If Not matID = part.MaterialID Then

                        Continue For


                    End If

                End If

                ParseData(part)


            End If

        Next

    End Sub

    ''' <summary>
    ''' Runs the nest chain in a fixed order, each step reading what the one before stored.
    ''' ParsePartFiles fills outputPartList for ProcessSYMData. ProcessSYMData creates the stocks
    ''' and setup data that MatchCodeFilesWithNestedSheets names and ProcessSUMData fills.
    ''' ProcessSUMData builds the tool dictionary and time results that ProcessToolData totals.
    ''' </summary>
    Private Function BuildAllNestData(parts As PartRecord_List)


        ' After a successful read the scrap file is deleted, so a second build over the same
        ' folder finds no scrap list.
        Me.jobResults.ScrapList = ProcessScrapFile()

        'first check for and insert the "pre" sheets into the beginning schedule file
        Dim preFiles() As String = Directory.GetFiles(Me.jobResults.OutputFolder, "*PRE." & jobResults.JobRecord.NCCodeExtension)

        ' Files named *PRE.<ext> in the output folder are sorted into preList for ProcessNest.
        ' When none exist, preList keeps whatever an earlier build left.
        If preFiles.Count > 0 Then

            preList = preFiles.ToList()
            preList.Sort()

        End If

        ' A new NestedJob per build receives this build's materials and totals.
        jobResults.NestedJobResults = New NestedJob(dbdata.SysDef, jobResults.JobRecord)


        ParsePartFiles(parts)


        ProcessSYMData()

        MatchCodeFilesWithNestedSheets()

        'Recreating Overall Summary Report
        ProcessSUMData()

        ProcessToolData()

    End Function


    ''' <summary>
    ''' Turns each loaded SYM result into a NestedMaterial with one NestedStock per nested stock.
    ''' Each stock gets copies of the matching part records and a price, including scrap or
    ''' alternate stock found in the database, and the stocks are counted into TotalSheetsInJob.
    ''' </summary>
    Private Sub ProcessSYMData()
        Dim intTotalSheetsInJob As Integer = 0

        For Each symResult In jobResults.SymList

            ' The job material is found by comparing MatCode and SymFileName upper-cased. A SYM
            ' file for a material outside the job leaves Material as Nothing.
            Dim tmpMaterial As Material = jobResults.JobMaterials.ToList().Find(Function(x As Material) x.MatCode.ToUpper = symResult.SymFileName.ToUpper)

            Dim tmpNestedMaterial As New NestedMaterial(jobResults.NestedJobResults)
            tmpNestedMaterial.Material = tmpMaterial
            tmpNestedMaterial.DistinctPartNum = symResult.DistinctPartNum
            tmpNestedMaterial.SymFileName = symResult.SymFileName
            tmpNestedMaterial.TotalIRStockUsed = symResult.TotalIRStockUsed
            tmpNestedMaterial.TotalPartNested = symResult.TotalPartNested
            tmpNestedMaterial.TotalStockUsed = symResult.TotalStockUsed

            'I need to figure out the basic name for the nested parts in this material so that I can match the correct part to the nested part in the results
            tmpNestedMaterial.NestNameBase = CreateCNCNameNest(jobResults.JobRecord, tmpNestedMaterial.SymFileName)

            'get the setup file for this material, it will help me pass information down to each sheet in this material.



            Dim materialSetup As Object = ReadSetupFile(tmpNestedMaterial.SymFileName)
            ' The setup file is <SymFileName>-setup.dat. When it exists, its header fields and
            ' summed cycle time go onto the material, and its per-sheet list is handed to the
            ' stocks by position below. A missing file leaves these fields unset.
            If materialSetup IsNot Nothing Then
                jobResults.SetupDataList.Add(CType(materialSetup, JobData.SetupData))
                tmpNestedMaterial.User = materialSetup.User
                tmpNestedMaterial.CodeFile = materialSetup.CodeFile
                tmpNestedMaterial.PRNFile = materialSetup.PRNFile
                tmpNestedMaterial.DrawingName = materialSetup.DrawingName

                tmpNestedMaterial.DateTime = materialSetup.DateTime
                tmpNestedMaterial.CycleTimeUniqueNests = materialSetup.MaterialCycleTime

            End If
            Dim j As Integer = 0

            'concat the whoel stock and ir stock lists together to have them be processed together

            Dim tmpList As New List(Of StockGeometry)
            ' tmpList is the same List object as StockList, so AddRange appends the reversed IR
            ' stocks onto symResult.StockList itself. That is why the loop below, over StockList,
            ' also visits the IR stocks and sorts them by type at the end. Reverse also reorders
            ' IRStockList in place.
            tmpList = symResult.StockList

            symResult.IRStockList.Reverse()
            tmpList.AddRange(symResult.IRStockList)

            For Each stock As StockGeometry In symResult.StockList


                Dim tmpNestedStock As New NestedStock(tmpNestedMaterial)

                tmpNestedStock.Size = stock.Size
                tmpNestedStock.StockID = stock.StockID
                tmpNestedStock.TotalPartArea = stock.TotalPartArea

                ' An empty Material.Cost string means cost 0; otherwise the text is parsed with
                ' Convert.ToSingle, so "30" gives 30.
                If tmpNestedMaterial.Material.Cost = "" Then
                    tmpNestedStock.Cost = 0
                Else
                    tmpNestedStock.Cost = Convert.ToSingle(tmpNestedMaterial.Material.Cost)
                End If

                tmpNestedStock.EnclRectLBPt = stock.EnclRectLBPt
                tmpNestedStock.EnclRectLength = stock.EnclRectLength
                tmpNestedStock.EnclRectWidth = stock.EnclRectWidth


                If Not materialSetup Is Nothing Then
                    ' Setup sheets pair with stocks by position: stock j gets SheetList(j). Stocks
                    ' beyond the number of TOTAL TIME blocks in the setup file get no SetupData,
                    ' which keeps them out of cycle time and tool collection in ProcessSUMData.
                    If j < materialSetup.SheetList.Count Then
                        tmpNestedStock.SetupData = materialSetup.SheetList.Item(j)
                    End If

                End If


                tmpNestedStock.NestedQty = stock.NestedQty
                ' Size is height x width here: "2440x1220" gives height 2440 and width 1220. The
                ' first alternate material of that code and size supplies MaterialCode; otherwise
                ' the SYM file name is used.
                If objCommonSettings.ExportAllMaterialDuringJobRun Then
                    Dim arrSizes = stock.Size.Split("x")
                    Dim tmpWidth As Double = 0.0
                    Dim tmpHeight As Double = 0.0
                    Double.TryParse(arrSizes(1), tmpWidth)
                    Double.TryParse(arrSizes(0), tmpHeight)

                    Dim tmpMatList As List(Of Material) = dbdata.Material_Function_GetAlternateByCodeAndSize(tmpNestedMaterial.SymFileName, tmpWidth, tmpHeight)
                    If tmpMatList.Count > 0 Then
                        'FOR CODE-ALL LOGIC, TAKES THE FIRST UPPER MATERIAL THAT HAT SIZE > AS SYMFILENAME
                        tmpNestedStock.MaterialCode = tmpMatList(0).MatCode
                    Else
                        tmpNestedStock.MaterialCode = symResult.SymFileName
                    End If

                Else
                    tmpNestedStock.MaterialCode = symResult.SymFileName
                End If


                If tmpMaterial IsNot Nothing Then
                    tmpNestedStock.MaterialDesc = tmpMaterial.MatDesc
                End If

                Dim foundPart As NestedPartRecord

                For Each part In stock.PartList

                    ' Placements are matched to outputPartList records by MaterialID and by
                    ' PassedPartName against the placed name, both upper-cased. Placements with no
                    ' match are left off the stock.
                    foundPart = outputPartList.Find(Function(x As NestedPartRecord) x.MaterialID = tmpNestedMaterial.Material.MaterialID AndAlso x.PassedPartName.ToUpper = part.Name.ToUpper)
                    If foundPart IsNot Nothing Then


                        ' Each placement gets its own copy, so several placements of one part keep
                        ' separate stock, position, angle and colour.
                        Dim part1 As New NestedPartRecord

                        part1.Copy(foundPart)

                        part1.Stock = tmpNestedStock

                        part1.Name = part.Name
                        part1.Angle = part.Angle
                        part1.XCoord = part.XCoord
                        part1.YCoord = part.YCoord
                        part1.DisplayColor = part.DisplayColor
                        part1.HoleNo = part.HoleNo

                        ' With InheritLabelData, all 16 labels are overwritten from the job
                        ' record, empty ones included.
                        If part1.InheritLabelData Then

                            part1.LabelInfo1 = jobResults.JobRecord.LabelInfo1
                            part1.LabelInfo2 = jobResults.JobRecord.LabelInfo2
                            part1.LabelInfo3 = jobResults.JobRecord.LabelInfo3
                            part1.LabelInfo4 = jobResults.JobRecord.LabelInfo4
                            part1.LabelInfo5 = jobResults.JobRecord.LabelInfo5
                            part1.LabelInfo6 = jobResults.JobRecord.LabelInfo6
                            part1.LabelInfo7 = jobResults.JobRecord.LabelInfo7
                            part1.LabelInfo8 = jobResults.JobRecord.LabelInfo8
                            part1.LabelInfo9 = jobResults.JobRecord.LabelInfo9
                            part1.LabelInfo10 = jobResults.JobRecord.LabelInfo10
                            part1.LabelInfo11 = jobResults.JobRecord.LabelInfo11
                            part1.LabelInfo12 = jobResults.JobRecord.LabelInfo12
                            part1.LabelInfo13 = jobResults.JobRecord.LabelInfo13
                            part1.LabelInfo14 = jobResults.JobRecord.LabelInfo14
                            part1.LabelInfo15 = jobResults.JobRecord.LabelInfo15
                            part1.LabelInfo16 = jobResults.JobRecord.LabelInfo16

                        End If


                        tmpNestedStock.Parts.Add(part1)

                        ' The first placement of a name is itself stored in UniquePartDictionary
                        ' with QtyOnSheet 1, and later placements raise that entry's count. Three
                        ' placements of "A" therefore leave the first placement object, which is
                        ' also in Parts, with QtyOnSheet 3.
                        If Not tmpNestedStock.UniquePartDictionary.ContainsKey(part1.Name) Then

                            part1.QtyOnSheet = 1

                            tmpNestedStock.UniquePartDictionary.Add(part1.Name, part1)

                        Else

                            tmpNestedStock.UniquePartDictionary(part1.Name).QtyOnSheet += 1


                        End If


                    End If

                Next

                ' j counts the stocks of this material and also indexes the next setup sheet.
                j += 1

                ' Size is split again as height x width, kept as strings, for the full-sheet check
                ' and the scrap lookup.
                Dim dimList() As String = stock.Size.Split("x")
                Dim height As String = dimList(0)
                Dim width As String = dimList(1)
                Dim isfullSHeet As Boolean = dbdata.Material_Function_Validate_IsFullSheet(symResult.SymFileName, width, height)


                ' sheetCost is taken before the loop, so each scrap match scales the material
                ' price and not an already scaled value.
                Dim rest = stock.NestedQty
                Dim sheetCost = tmpNestedStock.Cost
                ' Persists the database changes made during this stock's scrap lookups, once
                ' before and once after them.
                dbdata.SaveChanges(Reflection.MethodBase.GetCurrentMethod().Name)
                ' For a stock that is not a full sheet, one scrap lookup runs per nested copy.
                ' Every hit rewrites the same stock, so the last record found decides Type, Cost
                ' and the scrap details.
                If Not isfullSHeet Then
                    While rest > 0
                        intTotalSheetsInJob += 1

                        Dim foundScrap As Scrap = dbdata.FindDeleteScrap(symResult.SymFileName, width, height, jobResults.JobRecord.Accuracy)  'FIND THE SCRAP FOR THIS SHEET.

                        If foundScrap IsNot Nothing Then
                            ' StockType "0" is priced by its area share of the full material
                            ' sheet. XDim 2440 by YDim 1220 is 2,976,800; a 1000 x 1220 scrap is
                            ' 1,220,000, a factor of about 0.41, so a cost of 30 becomes about
                            ' 12.30. Other stock types are Alternate and take the record's own
                            ' Cost.
                            If foundScrap.StockType = "0" Then
                                tmpNestedStock.Type = NestedStock.StockType.Scrap
                                Dim measure = tmpNestedStock.Material.Material.XDim * tmpNestedStock.Material.Material.YDim
                                Dim area = width * height
                                Dim factor = area / measure
                                tmpNestedStock.Cost = sheetCost * factor
                                tmpNestedStock.ScrapIdentifier = foundScrap.ScrapID               'IF SCRAP, POPULATE STOCK ID AND DIMENSIONS
                                tmpNestedStock.ScrapBin = foundScrap.Bin

                                tmpNestedStock.ScrapDimensions = FormatNumber(CDbl(height), 3) + "x" + FormatNumber(CDbl(width), 3)
                            Else        'STOCKTYPE = ALTERNATE
                                tmpNestedStock.Type = NestedStock.StockType.Alternate
                                tmpNestedStock.Cost = foundScrap.Cost

                            End If
                        End If

                        rest -= 1
                    End While
                End If

                dbdata.SaveChanges(Reflection.MethodBase.GetCurrentMethod().Name)


                'sort out the irstocks from the normal stocks
                If stock.GetType Is GetType(GeometricInsertionResults.IRStockGeometry) Then
                    tmpNestedStock.Type = NestedStock.StockType.IRStock
                    tmpNestedMaterial.IRStocks.Add(tmpNestedStock)
                Else
                    tmpNestedMaterial.Stocks.Add(tmpNestedStock)
                End If

            Next

            ' TotalSheetsInJob grows by one per stock object, not per nested copy.
            jobResults.NestedJobResults.TotalSheetsInJob += j
            'add the nested material to the job.
            jobResults.NestedJobResults.Materials.Add(tmpNestedMaterial)

        Next


    End Sub

    ''' <summary>
    ''' Merges each SUM report into the matching NestedMaterial. It loads the material's -tool.dat
    ''' and -time.dat and copies area and usage figures onto stocks found by StockID. It then
    ''' derives yield and cost figures, sums job totals, collects tool info from each stock's setup
    ''' sheet and copies part usage onto placements. Totals named Avg become averages at the end.
    ''' </summary>
    Private Sub ProcessSUMData()
        ' Declared outside the material loop, so placement counts for "MAX." parts keep growing
        ' across materials and are not restarted per material.
        Dim allPartNameDict As New Dictionary(Of String, Integer)
        Dim NestedStockCount As Integer = 0

        For Each sum In jobResults.SumList

            Dim matchingNestedMaterial As New List(Of NestedStock)
            ' A report whose TaskName matches no material's SymFileName (case-insensitively) is
            ' skipped entirely.
            Dim tmpNestedMaterial As NestedMaterial = jobResults.NestedJobResults.Materials.Find(Function(x As NestedMaterial) x.SymFileName = sum.TaskName)
            If tmpNestedMaterial IsNot Nothing Then
                GetMaterialToolData(tmpNestedMaterial.SymFileName, tmpNestedMaterial.ToolResults)

                GetTimeData(tmpNestedMaterial.SymFileName, tmpNestedMaterial.TimeResults)

                For Each stockData In sum.NestingRpt.StockList

                    ' Every report stock is counted, matched or not, and this count is the divisor
                    ' for the averages at the end.
                    NestedStockCount += 1
                    ' StockID is looked up among the regular stocks first, then among the IR
                    ' stocks.
                    Dim tmpMatchingStock = tmpNestedMaterial.Stocks.Find(Function(x As NestedStock) x.StockID = stockData.StockID)

                    If tmpMatchingStock Is Nothing Then
                        tmpMatchingStock = tmpNestedMaterial.IRStocks.Find(Function(x As NestedStock) x.StockID = stockData.StockID)

                    End If

                    If tmpMatchingStock IsNot Nothing Then
                        tmpMatchingStock.Area = stockData.Area
                        ' Scrap area is stock area minus part area, floored at 0.
                        tmpMatchingStock.ScrapArea = If(stockData.Area - stockData.TotalPartArea < 0, 0, stockData.Area - stockData.TotalPartArea)


                        tmpMatchingStock.EnclRectArea = stockData.EnclRectArea
                        tmpMatchingStock.EnclRectSize = stockData.EnclRectSize
                        tmpMatchingStock.EnclRectStockArea = stockData.EnclRectStockArea
                        tmpMatchingStock.PartAreaEnclRect = stockData.PartAreaEnclRect

                        Dim partareastock As Double
                        ' PartAreaStock arrives as text such as "87.5%". The % is dropped before
                        ' parsing and the result is capped at 100; unparseable text gives 0.
                        Double.TryParse(stockData.PartAreaStock.Replace("%", ""), partareastock)
                        tmpMatchingStock.PartAreaStock = If(partareastock > 100, 100, partareastock)
                        tmpMatchingStock.Size = stockData.Size
                        tmpMatchingStock.StockUsed = If(stockData.StockUsed > 100, 100, stockData.StockUsed)
                        tmpMatchingStock.SubTotal = stockData.SubTotal
                        tmpMatchingStock.TotalPartArea = stockData.TotalPartArea
                        tmpMatchingStock.TotalPartPerimeter = stockData.TotalPartPerimeter

                        ' Worked example: TotalPartArea 1.5, EnclRectArea 2.0 and Area 2.5 give
                        ' PartYieldPercent 75 and StockUsedPercent 60. With Cost 30, YieldCost is
                        ' 18 and ScrapCost 12. AveragePartCost is 0.75 x 30 = 22.5 spread over the
                        ' placements, i.e. 7.5 for three.
                        tmpMatchingStock.PartYieldPercent = (tmpMatchingStock.TotalPartArea / tmpMatchingStock.EnclRectArea) * 100
                        tmpMatchingStock.StockUsedPercent = If(((tmpMatchingStock.TotalPartArea / stockData.Area) * 100) > 100, 100, ((tmpMatchingStock.TotalPartArea / stockData.Area) * 100))

                        tmpMatchingStock.YieldCost = (tmpMatchingStock.StockUsedPercent / 100) * tmpMatchingStock.Cost
                        tmpMatchingStock.ScrapCost = If((tmpMatchingStock.Cost - tmpMatchingStock.YieldCost) < 0, 0, (tmpMatchingStock.Cost - tmpMatchingStock.YieldCost))
                        tmpMatchingStock.AveragePartCost = ((stockData.TotalPartArea / tmpMatchingStock.EnclRectArea) * tmpMatchingStock.Cost) / tmpMatchingStock.Parts.Count
                        ' A NaN cost, for example from zero enclosed area and no placements, is
                        ' reset to 0 so it is not carried into the job average.
                        If Not IsNumeric(tmpMatchingStock.AveragePartCost) Or Double.IsNaN(tmpMatchingStock.AveragePartCost) Then
                            tmpMatchingStock.AveragePartCost = 0
                        End If

                        jobResults.NestedJobResults.totalNestedArea += stockData.EnclRectArea
                        jobResults.NestedJobResults.totalStockArea += stockData.Area
                        jobResults.NestedJobResults.totalPartArea += stockData.TotalPartArea
                        jobResults.NestedJobResults.TotalPartPerimeter += stockData.TotalPartPerimeter
                        jobResults.NestedJobResults.totalNestedQty += tmpMatchingStock.Parts.Count
                        jobResults.NestedJobResults.totalStockUsedAvg += tmpMatchingStock.StockUsedPercent
                        jobResults.NestedJobResults.totalStockYieldAvg += tmpMatchingStock.PartYieldPercent
                        jobResults.NestedJobResults.totalScrapArea += tmpMatchingStock.ScrapArea
                        jobResults.NestedJobResults.totalSheetCostAvg += tmpMatchingStock.Cost
                        jobResults.NestedJobResults.totalYieldCostAvg += tmpMatchingStock.YieldCost
                        jobResults.NestedJobResults.totalScrapCostAvg += tmpMatchingStock.ScrapCost
                        jobResults.NestedJobResults.totalAvgPerPart += tmpMatchingStock.AveragePartCost

                        ' Cycle time for all nests adds the sheet's TotalTime times StockUsed, the
                        ' capped value set above.
                        If tmpMatchingStock.SetupData IsNot Nothing Then
                            tmpNestedMaterial.CycleTimeAllNests += tmpMatchingStock.SetupData.TotalTime * tmpMatchingStock.StockUsed
                            For Each item In tmpMatchingStock.SetupData.ToolList
                                ' The first sheet using a tool number creates its entry. Drill
                                ' tools, whose description starts with DRILL, get LifeDistance
                                ' 1000 and Cost 8, and others get 30000 and 45. Later sheets only
                                ' overwrite CutterComp, LengthOffset and WorkCoord, so the last
                                ' sheet's values win.
                                If Not toolDictionary.ContainsKey(item.Number) Then
                                    Dim tmpToolInfo As New ToolResults.toolInfo
                                    tmpToolInfo.Number = item.Number
                                    tmpToolInfo.Desc = item.Description
                                    tmpToolInfo.CutterComp = item.CutterComp
                                    tmpToolInfo.CutDistance = item.CuttingDist
                                    tmpToolInfo.LengthOffset = item.Length
                                    tmpToolInfo.WorkCoord = item.WorkCoord

                                    If item.Description.StartsWith("DRILL") Then
                                        tmpToolInfo.LifeDistance = 1000
                                        tmpToolInfo.Cost = 8
                                    Else
                                        tmpToolInfo.LifeDistance = 30000
                                        tmpToolInfo.Cost = 45
                                    End If

                                    toolDictionary.Add(item.Number, tmpToolInfo)


                                Else
                                    toolDictionary(item.Number).CutterComp = item.CutterComp
                                    toolDictionary(item.Number).LengthOffset = item.Length
                                    toolDictionary(item.Number).WorkCoord = item.WorkCoord

                                End If

                            Next

                        End If

                        'Parts

                        For Each part In stockData.PartList
                            ' Only the first placement whose PassedPartName matches gets
                            ' NestedQty; other placements of the same part keep theirs.
                            Dim foundPart As NestedPartRecord = tmpMatchingStock.Parts.Find(Function(X As NestedPartRecord) X.PassedPartName = part.Name)

                            If foundPart IsNot Nothing Then
                                foundPart.NestedQty = part.NestedQty
                            End If
                        Next

                    End If

                Next

                'get the IR Stock Data
                For Each stockData In sum.NestingRpt.IRStockList
                    ' IR stocks from the report are looked up only among IR stocks and get the
                    ' same area, usage, cost and tool treatment. PartYieldPercent and
                    ' AveragePartCost are not derived here, and the totals add them as the stock
                    ' already holds them.
                    NestedStockCount += 1
                    Dim tmpMatchingStock = tmpNestedMaterial.IRStocks.Find(Function(x As NestedStock) x.StockID = stockData.StockID)

                    If tmpMatchingStock IsNot Nothing Then
                        tmpMatchingStock.Area = stockData.Area
                        tmpMatchingStock.ScrapArea = If(stockData.Area - stockData.TotalPartArea < 0, 0, stockData.Area - stockData.TotalPartArea)


                        tmpMatchingStock.EnclRectArea = stockData.EnclRectArea
                        tmpMatchingStock.EnclRectSize = stockData.EnclRectSize
                        tmpMatchingStock.EnclRectStockArea = stockData.EnclRectStockArea
                        tmpMatchingStock.PartAreaEnclRect = stockData.PartAreaEnclRect
                        Dim tempPartAreaStock As Double
                        If Not IsNothing(stockData.PartAreaStock) Then
                            Double.TryParse(stockData.PartAreaStock.Replace("%", ""), tempPartAreaStock)
                        End If
                        tmpMatchingStock.PartAreaStock = If(tempPartAreaStock > 100, 100, tempPartAreaStock)
                        tmpMatchingStock.Size = stockData.Size
                        tmpMatchingStock.StockUsed = If(stockData.StockUsed > 100, 100, stockData.StockUsed)
                        tmpMatchingStock.SubTotal = stockData.SubTotal
                        tmpMatchingStock.TotalPartArea = stockData.TotalPartArea
                        tmpMatchingStock.TotalPartPerimeter = stockData.TotalPartPerimeter

                        tmpMatchingStock.StockUsedPercent = If(((tmpMatchingStock.TotalPartArea / stockData.Area) * 100) > 100, 100, ((tmpMatchingStock.TotalPartArea / stockData.Area) * 100))

                        tmpMatchingStock.YieldCost = (tmpMatchingStock.StockUsedPercent / 100) * tmpMatchingStock.Cost
                        tmpMatchingStock.ScrapCost = If((tmpMatchingStock.Cost - tmpMatchingStock.YieldCost) < 0, 0, (tmpMatchingStock.Cost - tmpMatchingStock.YieldCost))

                        jobResults.NestedJobResults.totalStockArea += stockData.Area
                        jobResults.NestedJobResults.totalPartArea += stockData.TotalPartArea
                        jobResults.NestedJobResults.TotalPartPerimeter += stockData.TotalPartPerimeter
                        jobResults.NestedJobResults.totalNestedQty += tmpMatchingStock.Parts.Count
                        jobResults.NestedJobResults.totalStockUsedAvg += tmpMatchingStock.StockUsedPercent
                        jobResults.NestedJobResults.totalStockYieldAvg += tmpMatchingStock.PartYieldPercent
                        jobResults.NestedJobResults.totalScrapArea += tmpMatchingStock.ScrapArea
                        jobResults.NestedJobResults.totalSheetCostAvg += tmpMatchingStock.Cost
                        jobResults.NestedJobResults.totalYieldCostAvg += tmpMatchingStock.YieldCost
                        jobResults.NestedJobResults.totalScrapCostAvg += tmpMatchingStock.ScrapCost
                        jobResults.NestedJobResults.totalAvgPerPart += tmpMatchingStock.AveragePartCost

                        If tmpMatchingStock.SetupData IsNot Nothing Then
                            tmpNestedMaterial.CycleTimeAllNests += tmpMatchingStock.SetupData.TotalTime * tmpMatchingStock.StockUsed
                            For Each item In tmpMatchingStock.SetupData.ToolList
                                If Not toolDictionary.ContainsKey(item.Number) Then
                                    Dim tmpToolInfo As New ToolResults.toolInfo
                                    tmpToolInfo.Number = item.Number
                                    tmpToolInfo.Desc = item.Description
                                    tmpToolInfo.CutterComp = item.CutterComp
                                    tmpToolInfo.CutDistance = item.CuttingDist
                                    tmpToolInfo.LengthOffset = item.Length
                                    tmpToolInfo.WorkCoord = item.WorkCoord

                                    If item.Description.StartsWith("DRILL") Then
                                        tmpToolInfo.LifeDistance = 1000
                                        tmpToolInfo.Cost = 8
                                    Else
                                        tmpToolInfo.LifeDistance = 30000
                                        tmpToolInfo.Cost = 45
                                    End If

                                    toolDictionary.Add(item.Number, tmpToolInfo)


                                Else
                                    toolDictionary(item.Number).CutterComp = item.CutterComp
                                    toolDictionary(item.Number).LengthOffset = item.Length
                                    toolDictionary(item.Number).WorkCoord = item.WorkCoord
                                End If

                            Next

                        End If

                        For Each part In stockData.PartList
                            Dim foundPart As NestedPartRecord = tmpMatchingStock.Parts.Find(Function(X As NestedPartRecord) X.PassedPartName = part.Name)

                            If foundPart IsNot Nothing Then
                                foundPart.NestedQty = part.NestedQty
                            End If
                        Next


                    End If


                Next


                'get the Total Part Usage for the nested material

                'Copy Stock Usage Data
                For Each item In sum.SummaryRpt.StockList.Stocks
                    ' Stock usage rows from the summary are appended to the material as they are.
                    tmpNestedMaterial.StockUsageRpts.Add(item)
                Next

                tmpNestedMaterial.TotalAreaOfNestedParts = sum.SummaryRpt.PartList.TotalAreaOfNestedParts
                tmpNestedMaterial.TotalNestedBasicQty = sum.SummaryRpt.PartList.TotalNestedBasicQty
                tmpNestedMaterial.TotalNestedFillerQty = sum.SummaryRpt.PartList.TotalNestedFillerQty
                tmpNestedMaterial.TotalPartPerimeter = sum.SummaryRpt.PartList.TotalPartPerimeter


                ' Each summary part is applied to every placement of that name on the regular
                ' stocks. Before the summary part is stored in PartUsageRpts, its PartNum is set
                ' from the last matching placement.
                For Each part In sum.SummaryRpt.PartList.Parts

                    For Each stk In tmpNestedMaterial.Stocks

                        For Each rPart In stk.Parts

                            If rPart.Name = part.Name Then
                                rPart.NestedBasicQty = part.NestedBasicQty
                                rPart.NestedFillerQty = part.NestedFillerQty
                                rPart.TotalArea = part.TotalArea
                                rPart.TotalPerimeter = part.TotalPerimeter
                                rPart.Area = part.Area
                                rPart.BasicQty = part.BasicQty
                                rPart.FillerQty = part.FillerQty

                                part.PartNum = rPart.PartNum

                                ' Parts whose BasicQty is "MAX." count their placements. Twice on
                                ' one sheet and once on another gives 3, which is later written to
                                ' each of those placements as TotalQty "3".
                                If rPart.BasicQty.ToUpper = "MAX." Then


                                    If Not allPartNameDict.ContainsKey(rPart.Name) Then
                                        allPartNameDict.Add(rPart.Name, 1)
                                    Else
                                        allPartNameDict(rPart.Name) += 1
                                    End If

                                End If
                            End If
                        Next

                    Next

                    tmpNestedMaterial.PartUsageRpts.Add(part)

                Next

            End If

            ' Runs after each material and writes the running counts onto that material's
            ' regular-stock placements.
            If allPartNameDict IsNot Nothing AndAlso allPartNameDict.Count > 0 AndAlso tmpNestedMaterial IsNot Nothing Then

                For Each stk In tmpNestedMaterial.Stocks

                    For Each rPart In stk.Parts

                        If allPartNameDict.ContainsKey(rPart.Name) Then

                            rPart.TotalQty = allPartNameDict.Item(rPart.Name).ToString

                        End If

                    Next

                Next

            End If


        Next

        'the nested summary data gives the average stock used, stock yield, sheet cost, ect infor for the job.
        If NestedStockCount > 0 Then

            ' Sums become means over NestedStockCount; with no report stocks they stay as summed.
            jobResults.NestedJobResults.totalStockUsedAvg = jobResults.NestedJobResults.totalStockUsedAvg / NestedStockCount
            jobResults.NestedJobResults.totalStockYieldAvg = jobResults.NestedJobResults.totalStockYieldAvg / NestedStockCount
            jobResults.NestedJobResults.totalSheetCostAvg = jobResults.NestedJobResults.totalSheetCostAvg / NestedStockCount
            jobResults.NestedJobResults.totalYieldCostAvg = jobResults.NestedJobResults.totalYieldCostAvg / NestedStockCount
            jobResults.NestedJobResults.totalScrapCostAvg = jobResults.NestedJobResults.totalScrapCostAvg / NestedStockCount
            jobResults.NestedJobResults.totalAvgPerPart = jobResults.NestedJobResults.totalAvgPerPart / NestedStockCount
        End If
    End Sub

    ''' <summary>
    ''' For each collected tool, gathers its time-file moves from every nested material, grouped by
    ''' move type and feed rate, and adds cut distance from the material tool files. The per-tool
    ''' totals then roll up into jobResults.ToolingData.
    ''' </summary>
    Private Sub ProcessToolData()

        Dim toolMoveDict As Dictionary(Of String, JobData.ToolSummaryData.ToolMovementData.ToolOperationSummary.MoveData) = Nothing
        Dim tmpToolSummary As New JobData.ToolSummaryData

        For Each tool In toolDictionary

            Dim tmpToolMovement As New JobData.ToolSummaryData.ToolMovementData
            tmpToolMovement.ToolInfo = tool.Value


            ' These three per-feed-rate dictionaries are made once per tool and shared across
            ' materials, so a tool's moves from all materials merge into one summary.
            Dim cuttingDict As New Dictionary(Of String, JobData.ToolSummaryData.ToolMovementData.ToolOperationSummary.MoveData)
            Dim positionDict As New Dictionary(Of String, JobData.ToolSummaryData.ToolMovementData.ToolOperationSummary.MoveData)
            Dim toolChangeDict As New Dictionary(Of String, JobData.ToolSummaryData.ToolMovementData.ToolOperationSummary.MoveData)

            For Each nestedMat In jobResults.NestedJobResults.Materials
                For Each op In nestedMat.TimeResults.Operations
                    If op.Number = tool.Value.Number Then
                        For Each move In op.Moves
                            ' Move time is in minutes and seconds are minutes times 60, so a 0.5
                            ' minute move adds 30 seconds.
                            Select Case move.ToolMoveType

                                Case TimeResults.ToolMoveType.ToolChange


                                    toolMoveDict = toolChangeDict
                                    tmpToolMovement.ToolChangeTotalEntries += 1
                                    tmpToolMovement.ToolChangeTotalMins += move.Time
                                    tmpToolMovement.ToolChangeTotalSecs += move.Time * 60


                                Case TimeResults.ToolMoveType.Position


                                    toolMoveDict = positionDict
                                    tmpToolMovement.PositionTotalEntries += 1
                                    tmpToolMovement.PositionTotalMins += move.Time
                                    tmpToolMovement.PositionTotalSecs += move.Time * 60


                                Case TimeResults.ToolMoveType.Feed


                                    toolMoveDict = cuttingDict
                                    tmpToolMovement.CuttingTotalEntries += 1
                                    tmpToolMovement.CuttingTotalMins += move.Time
                                    tmpToolMovement.CuttingTotalSecs += move.Time * 60

                            End Select

                            ' Moves of one type are bucketed by FeedRate. Two cutting moves at
                            ' feed 5000 with distances 100 and 50 leave one entry with Distance
                            ' 150 and NumEntries 2.
                            If toolMoveDict.ContainsKey(move.FeedRate) Then
                                toolMoveDict(move.FeedRate).Distance += move.Distance
                                toolMoveDict(move.FeedRate).Mins += move.Time
                                toolMoveDict(move.FeedRate).Seconds += move.Time * 60
                                toolMoveDict(move.FeedRate).NumEntries += 1
                            Else
                                Dim tmpMove As New JobData.ToolSummaryData.ToolMovementData.ToolOperationSummary.MoveData
                                tmpMove.Distance = move.Distance
                                tmpMove.NumEntries = 1
                                tmpMove.Mins = move.Time
                                tmpMove.Seconds = move.Time * 60
                                tmpMove.Speed = move.FeedRate
                                toolMoveDict.Add(tmpMove.Speed, tmpMove)

                            End If

                            tmpToolMovement.toolTotalDistance += move.Distance
                            tmpToolMovement.toolTotalMins += move.Time
                            tmpToolMovement.toolTotalSecs += move.Time * 60
                            tmpToolMovement.toolTotalEntries += 1


                        Next

                        ' The same three dictionary objects are assigned on each matching
                        ' operation, so after the loops they hold the tool's moves from every
                        ' material.
                        tmpToolMovement.MovementSummary.CuttingAtFeedMoves = cuttingDict
                        tmpToolMovement.MovementSummary.PositionMoves = positionDict
                        tmpToolMovement.MovementSummary.ToolChangeMoves = toolChangeDict


                    End If


                Next

                ' Cut distance comes from the material -tool.dat rows for this tool number. It is
                ' added to both the job and the tool totals when a stock is found for the row's
                ' sheet, and ToolInfo.CutDistance then takes the running total.
                For Each item In nestedMat.ToolResults.ToolInformation


                    If item.Number = tool.Value.Number Then


                        Dim tmpStock As NestedStock = Nothing
                        For Each stk In nestedMat.Stocks
                            If stk.NCCodeFileName.Find(Function(x As String) x = item.Sheet) IsNot "" Then
                                tmpStock = stk
                                Exit For
                            End If

                        Next

                        If tmpStock Is Nothing Then
                            tmpStock = nestedMat.IRStocks.Find(Function(x As NestedStock) x.NCCodeFileName(0) = item.Sheet)
                        End If


                        If tmpStock IsNot Nothing Then
                            tmpToolSummary.CuttingToolsTotalDistance += item.CutDistance * 1
                            tmpToolMovement.CuttingTotalDistance += item.CutDistance * 1

                            tmpToolMovement.ToolInfo.CutDistance = tmpToolMovement.CuttingTotalDistance

                        End If

                    End If

                Next

            Next

            ' Job-wide totals add each tool's move totals, while CuttingToolsTotalDistance comes
            ' from the tool-file cut distances above.
            tmpToolSummary.AllToolsTotalDistance += tmpToolMovement.toolTotalDistance
            tmpToolSummary.AllToolsTotalMins += tmpToolMovement.toolTotalMins
            tmpToolSummary.AllToolsTotalSecs += tmpToolMovement.toolTotalSecs
            tmpToolSummary.AllToolsTotalEntries += tmpToolMovement.toolTotalEntries
            tmpToolSummary.ToolList.Add(tmpToolMovement)
        Next

        jobResults.ToolingData = tmpToolSummary


    End Sub


    ''' <summary>
    ''' Applies nest setup tool settings to each code-single part and computes its cost report from
    ''' the selected machine. It walks jobResults.CodeSingleParts, which ParseData fills during the
    ''' nest stage, and uses the tool dictionary built by ProcessSUMData.
    ''' </summary>
    Private Function BuildCodeSingleData()
        For Each part In jobResults.CodeSingleParts

            'Update the tool infor for this part based on the code single part info.
            For Each tool In part.ToolResults.ToolInformation

                ' Only tools also seen in nest setup data are updated; they take CutterComp,
                ' LengthOffset and WorkCoord from there.
                If toolDictionary.ContainsKey(tool.Number) Then

                    tool.CutterComp = toolDictionary(tool.Number).CutterComp
                    tool.LengthOffset = toolDictionary(tool.Number).LengthOffset
                    tool.WorkCoord = toolDictionary(tool.Number).WorkCoord

                End If

            Next

            'reset the material for this part.
            part.Material = jobResults.JobMaterials.ToList().Find(Function(x As Material) x.MaterialID = part.MaterialID)

            ' An exception leaves this part's cost report partly filled and moves on to the next
            ' part.
            Try

                If selectedMachine IsNot Nothing Then
                    'BuildPartsCost from machinetime has begin

                    Dim Tooling As Object = 0.0
                    ' Tooling sums CutDistance x EstQtyPerRun / LifeDistance x Cost over the
                    ' part's tools, so 500 x 100 / 30000 x 45 gives 75.
                    For Each tool In part.ToolResults.ToolInformation
                        Tooling += (tool.CutDistance * selectedMachine.EstQtyPerRun) / tool.LifeDistance * tool.Cost

                    Next

                    part.PartCostReport.PCSSkid = selectedMachine.PCSSkid
                    part.PartCostReport.HandlingSkid = selectedMachine.HandlingSkid
                    part.PartCostReport.HandlingPerPC = selectedMachine.HandlingSkid / selectedMachine.PCSSkid
                    part.PartCostReport.PCSOperation = selectedMachine.PCSOperation
                    part.PartCostReport.PCSPerCycle = selectedMachine.PCSOperation
                    part.PartCostReport.CycleTime = part.TimeResults.CycleTime
                    ' Times are in minutes. CycleTime gets a 10% allowance (MRDT10), is split over
                    ' pieces per cycle, and then 10% of that (PFD10), handling per piece and setup
                    ' per piece are added. For cycle 2, 1 piece per cycle, handling 10 per skid of
                    ' 50 and setup 30 over 100 pieces: 2.2 + 0.22 + 0.2 + 0.3 = 2.92.
                    part.PartCostReport.MRDT10 = part.PartCostReport.CycleTime * 1.1
                    part.PartCostReport.TimePerPC = part.PartCostReport.MRDT10 / part.PartCostReport.PCSPerCycle
                    part.PartCostReport.PFD10 = part.PartCostReport.TimePerPC * 0.1
                    part.PartCostReport.SetupTime = selectedMachine.SetupTimePerRun
                    part.PartCostReport.SetupTimePerPart = selectedMachine.SetupTimePerRun / selectedMachine.EstQtyPerRun
                    part.PartCostReport.TotalTime = part.PartCostReport.TimePerPC + part.PartCostReport.HandlingPerPC + part.PartCostReport.PFD10 + part.PartCostReport.SetupTimePerPart
                    part.PartCostReport.MachineName = selectedMachine.MachineName
                    part.PartCostReport.PostName = selectedMachine.PostName
                    part.PartCostReport.EstQtyPerRun = selectedMachine.EstQtyPerRun
                    part.PartCostReport.EstYearlyQty = selectedMachine.EstYearlyQty
                    ' 60 / TotalTime gives pieces per hour, about 20.5 for 2.92, and a shift
                    ' counts as 7.5 hours. MachineHrs is TotalTime x EstQtyPerRun / 60, about 4.87
                    ' hours for 100 pieces.
                    part.PartCostReport.PCSHr = 60 / part.PartCostReport.TotalTime
                    part.PartCostReport.PCS7HRShift = part.PartCostReport.PCSHr * 7.5
                    part.PartCostReport.HrsToCompYearly = (part.PartCostReport.EstYearlyQty * part.PartCostReport.TotalTime) / 60
                    part.PartCostReport.MachineHrs = (part.PartCostReport.TotalTime * part.PartCostReport.EstQtyPerRun) / 60
                    part.PartCostReport.MaterialCost = selectedMachine.MaterialCost
                    part.PartCostReport.MachineRate = selectedMachine.MachineRate
                    part.PartCostReport.ToolingCost = Tooling
                    ' TotalCost is MachineHrs x MachineRate plus tooling plus material cost for
                    ' the run. With rate 60, tooling 75 and material 40 that is 292 + 75 + 40 =
                    ' 407, or 4.07 per part over 100 parts.
                    part.PartCostReport.TotalCost = (part.PartCostReport.MachineHrs * part.PartCostReport.MachineRate) + part.PartCostReport.ToolingCost + part.PartCostReport.MaterialCost
                    part.PartCostReport.TotalParts = part.PartCostReport.EstQtyPerRun
                    part.PartCostReport.CostPerParts = part.PartCostReport.TotalCost / part.PartCostReport.TotalParts

                End If
                'BuildPartsCost from machinetime has ENDED


            Catch

            End Try

        Next

    End Function

#End Region

    ''' <summary>
    ''' Rebuilds the nesting data for one material code from its SYM file alone, with no scrap,
    ''' setup, SUM or tool-summary stages. It re-parses only that material's parts with both routing
    ''' flags on, builds stocks holding copies of the matched parts, then names the NC files. The
    ''' result holds at most one nested material.
    ''' </summary>
    Public Function BuildLabelData(ByRef materialcode As String, jobrec As JobRecord, databaseParts As PartRecord_List) As JobData

        PartNum = 1
        toolDictionary = New Dictionary(Of String, ToolResults.toolInfo)

        ' Both flags are on, so ParseData builds nest records for every matching part and
        ' code-single records for those with Backside 2 or 4.
        codeSingleJob = True

        nestJob = True

        jobResults = New JobData()
        jobResults.JobRecord = jobrec
        jobResults.JobMaterials = materialDictionary.Values.ToList()
        jobResults.OutputFolder = jobOutputFolder
        jobResults.NestedJobResults = New NestedJob(dbdata.SysDef, jobrec)

        Dim symData As GeometricInsertionResults = ReadSYMData(materialcode)

        ' A missing or unreadable SYM file returns the new, empty JobData.
        If symData IsNot Nothing Then

            Dim tmpNestedMaterial As New NestedMaterial(jobResults.NestedJobResults)

            Dim j As Integer = 0

            Dim tmpMaterial As Material = jobResults.JobMaterials.ToList().Find(Function(x As Material) x.MatCode.ToUpper = symData.SymFileName.ToUpper)

            tmpNestedMaterial.Material = tmpMaterial
            tmpNestedMaterial.DistinctPartNum = symData.DistinctPartNum
            tmpNestedMaterial.SymFileName = symData.SymFileName
            tmpNestedMaterial.TotalIRStockUsed = symData.TotalIRStockUsed
            tmpNestedMaterial.TotalPartNested = symData.TotalPartNested
            tmpNestedMaterial.TotalStockUsed = symData.TotalStockUsed

            'I need to figure out the basic name for the nested parts in this material so that I can match the correct part to the nested part in the results
            tmpNestedMaterial.NestNameBase = CreateCNCNameNest(jobResults.JobRecord, tmpNestedMaterial.SymFileName)

            'concat the whoel stock and ir stock lists together to have them be processed together

            Dim tmpList As New List(Of StockGeometry)
            ' As in ProcessSYMData, tmpList is StockList itself, so the IR stocks are appended to
            ' StockList and visited by the loop below, here in their original order.
            tmpList = symData.StockList
            tmpList.AddRange(symData.IRStockList)

            'SO HERE I MUST JUST RE-PARSE THE PARTS FILES SO I CAN BUILD A MATCHING LIST OF PARTS FOR EACH STOCK 

            ParsePartFiles(databaseParts, tmpNestedMaterial.Material.MaterialID)

            ' The ParsePartFiles call just above, filtered by this material's ID, fills
            ' outputPartList for the matching below. Unlike ProcessSYMData, stocks here get no
            ' setup sheet, scrap pricing or full-sheet check.
            For Each stock As StockGeometry In symData.StockList


                Dim tmpNestedStock As New NestedStock(tmpNestedMaterial)

                tmpNestedStock.Size = stock.Size
                tmpNestedStock.StockID = stock.StockID
                tmpNestedStock.TotalPartArea = stock.TotalPartArea

                If tmpNestedMaterial.Material.Cost = "" Then
                    tmpNestedStock.Cost = 0
                Else
                    tmpNestedStock.Cost = Convert.ToSingle(tmpNestedMaterial.Material.Cost)
                End If

                tmpNestedStock.EnclRectLBPt = stock.EnclRectLBPt
                tmpNestedStock.EnclRectLength = stock.EnclRectLength
                tmpNestedStock.EnclRectWidth = stock.EnclRectWidth


                tmpNestedStock.NestedQty = stock.NestedQty
                If objCommonSettings.ExportAllMaterialDuringJobRun Then
                    Dim arrSizes = stock.Size.Split("x")
                    Dim tmpWidth As Double = 0.0
                    Dim tmpHeight As Double = 0.0
                    Double.TryParse(arrSizes(1), tmpWidth)
                    Double.TryParse(arrSizes(0), tmpHeight)

                    Dim tmpMatList As List(Of Material) = dbdata.Material_Function_GetAlternateByCodeAndSize(tmpNestedMaterial.SymFileName, tmpWidth, tmpHeight)
                    If tmpMatList.Count > 0 Then
                        'FOR CODE-ALL LOGIC, TAKES THE FIRST UPPER MATERIAL THAT HAT SIZE > AS SYMFILENAME
                        tmpNestedStock.MaterialCode = tmpMatList(0).MatCode
                    Else
                        tmpNestedStock.MaterialCode = symData.SymFileName
                    End If

                Else
                    tmpNestedStock.MaterialCode = symData.SymFileName
                End If

                If tmpMaterial IsNot Nothing Then
                    tmpNestedStock.MaterialDesc = tmpMaterial.MatDesc
                End If

                Dim foundPart As NestedPartRecord

                For Each part In stock.PartList

                    foundPart = outputPartList.Find(Function(x As NestedPartRecord) x.MaterialID = tmpNestedMaterial.Material.MaterialID AndAlso x.PassedPartName.ToUpper = part.Name.ToUpper)
                    If foundPart IsNot Nothing Then

                        Dim placedPart As New NestedPartRecord
                        placedPart.Copy(foundPart)
                        foundPart = placedPart

                        ' As in the nest build, each placement gets its own copy of the matched
                        ' record, so several placements each keep their own stock, name and
                        ' coordinates. The UniquePartDictionary entry is a further copy.
                        foundPart.Stock = tmpNestedStock

                        foundPart.Name = part.Name
                        foundPart.Angle = part.Angle
                        foundPart.XCoord = part.XCoord
                        foundPart.YCoord = part.YCoord
                        foundPart.DisplayColor = part.DisplayColor
                        foundPart.HoleNo = part.HoleNo


                        tmpNestedStock.Parts.Add(foundPart)

                        If Not tmpNestedStock.UniquePartDictionary.ContainsKey(foundPart.Name) Then

                            Dim part1 As New NestedPartRecord
                            part1.Copy(foundPart)
                            part1.QtyOnSheet = 1
                            tmpNestedStock.UniquePartDictionary.Add(part1.Name, part1)

                        Else

                            tmpNestedStock.UniquePartDictionary(foundPart.Name).QtyOnSheet += 1

                        End If


                    End If

                Next

                j += 1

                dbdata.SaveChanges(Reflection.MethodBase.GetCurrentMethod().Name)

                If stock.GetType Is GetType(GeometricInsertionResults.IRStockGeometry) Then
                    tmpNestedStock.Type = NestedStock.StockType.IRStock
                    tmpNestedMaterial.IRStocks.Add(tmpNestedStock)
                Else
                    tmpNestedMaterial.Stocks.Add(tmpNestedStock)
                End If

            Next

            jobResults.NestedJobResults.TotalSheetsInJob += j
            'add the nested material to the job.
            jobResults.NestedJobResults.Materials.Add(tmpNestedMaterial)

            ' Sheets are numbered and matched to code files the same way as in a full nest build.
            MatchCodeFilesWithNestedSheets()

        End If

        Return jobResults

    End Function

#Region "Build CodeSingle "

    ''' <summary>
    ''' Nest-only build on the current jobResults. Unlike BuildData it does not replace jobResults,
    ''' so the JobRecord, the materials and any SYM/SUM data queued by LoadMaterialNestingData are
    ''' what BuildAllNestData works on.
    ''' </summary>
    Public Function GetNestData(ByRef jobRec As JobRecord, parts As PartRecord_List) As JobData

        PartNum = 1
        toolDictionary = New Dictionary(Of String, ToolResults.toolInfo)

        nestJob = True
        codeSingleJob = False

        jobResults.CodeFileList = ReadCodeFileData()

        BuildAllNestData(parts)

        Return jobResults

    End Function

    ''' <summary>
    ''' Builds and prices one code-single record outside the full build, using the same file naming
    ''' as ProcessCodeSinglePart. The parent is Nothing, and tool settings from the tool dictionary
    ''' are not applied here.
    ''' </summary>
    Public Function GetCodeSinglePartData(ByRef part As PartRecord) As CodeSinglePartRecord

        Dim codePart As Object = New CodeSinglePartRecord(jobResults.JobRecord, part, Nothing)

        GetPartToolData((jobResults.JobRecord.SinglePrefix & codePart.PassedPartName & jobResults.JobRecord.SingleSuffix), codePart.ToolResults)

        ReadSetupFile((jobResults.JobRecord.SinglePrefix & codePart.PassedPartName & jobResults.JobRecord.SingleSuffix), codePart)

        GetTimeData((jobResults.JobRecord.SinglePrefix & codePart.PassedPartName & jobResults.JobRecord.SingleSuffix), codePart.TimeResults)

        If objCommonSettings.FileAndFolderSettings.RetainCodeSingleFolder Then
            codePart.CodeFileName = jobResults.OutputFolder & "\CodeSingleOut\" & jobResults.JobRecord.SinglePrefix & codePart.PassedPartName & jobResults.JobRecord.SingleSuffix & "." & jobResults.JobRecord.NCCodeExtension
        Else
            codePart.CodeFileName = jobResults.OutputFolder & "\" & jobResults.JobRecord.SinglePrefix & codePart.PassedPartName & jobResults.JobRecord.SingleSuffix & "." & jobResults.JobRecord.NCCodeExtension
        End If


        codePart.Material = jobResults.JobMaterials.ToList().Find(Function(x As Material) x.MaterialID = codePart.MaterialID)

        If jobResults.JobRecord.SingleSummaryReport Then

            Dim matchCodeData As JobData.CodeFileData = jobResults.CodeFileList.Find(Function(x As JobData.CodeFileData) x.NCCodeFileName = System.IO.Path.GetFileName(codePart.CodeFileName))

            If matchCodeData IsNot Nothing Then
                codePart.Size = matchCodeData.SheetLength.ToString & "x" & matchCodeData.SheetWidth.ToString
            End If
        End If


        codePart.Material = jobResults.JobMaterials.ToList().Find(Function(x As Material) x.MaterialID = codePart.MaterialID)

        'BuildPartsCost from machinetime has been started

        Try
            ' Same cost chain as BuildCodeSingleData, written to newPartCostReport. The part joins
            ' CodeSingleParts only if this block finishes without an exception, but it is returned
            ' either way.
            If selectedMachine IsNot Nothing Then

                Dim Tooling As Object = 0.0
                For Each tool As ToolResults.toolInfo In codePart.ToolResults.ToolInformation
                    Tooling += (tool.CutDistance * selectedMachine.EstQtyPerRun) / tool.LifeDistance * tool.Cost
                Next

                codePart.newPartCostReport.PCSSkid = selectedMachine.PCSSkid
                codePart.newPartCostReport.HandlingSkid = selectedMachine.HandlingSkid
                codePart.newPartCostReport.HandlingPerPC = selectedMachine.HandlingSkid / selectedMachine.PCSSkid
                codePart.newPartCostReport.PCSOperation = selectedMachine.PCSOperation
                codePart.newPartCostReport.PCSPerCycle = selectedMachine.PCSOperation
                codePart.newPartCostReport.CycleTime = codePart.TimeResults.CycleTime
                codePart.newPartCostReport.MRDT10 = codePart.newPartCostReport.CycleTime * 1.1
                codePart.newPartCostReport.TimePerPC = codePart.newPartCostReport.MRDT10 / codePart.newPartCostReport.PCSPerCycle
                codePart.newPartCostReport.PFD10 = codePart.newPartCostReport.TimePerPC * 0.1
                codePart.newPartCostReport.SetupTime = selectedMachine.SetupTimePerRun
                codePart.newPartCostReport.SetupTimePernewPart = selectedMachine.SetupTimePerRun / selectedMachine.EstQtyPerRun
                codePart.newPartCostReport.TotalTime = codePart.newPartCostReport.TimePerPC + codePart.newPartCostReport.HandlingPerPC + codePart.newPartCostReport.PFD10 + codePart.newPartCostReport.SetupTimePernewPart
                codePart.newPartCostReport.MachineName = selectedMachine.MachineName
                codePart.newPartCostReport.PostName = selectedMachine.PostName
                codePart.newPartCostReport.EstQtyPerRun = selectedMachine.EstQtyPerRun
                codePart.newPartCostReport.EstYearlyQty = selectedMachine.EstYearlyQty
                codePart.newPartCostReport.PCSHr = 60 / codePart.newPartCostReport.TotalTime
                codePart.newPartCostReport.PCS7HRShift = codePart.newPartCostReport.PCSHr * 7.5
                codePart.newPartCostReport.HrsToCompYearly = (codePart.newPartCostReport.EstYearlyQty * codePart.newPartCostReport.TotalTime) / 60
                codePart.newPartCostReport.MachineHrs = (codePart.newPartCostReport.TotalTime * codePart.newPartCostReport.EstQtyPerRun) / 60
                codePart.newPartCostReport.MaterialCost = selectedMachine.MaterialCost
                codePart.newPartCostReport.MachineRate = selectedMachine.MachineRate
                codePart.newPartCostReport.ToolingCost = Tooling
                codePart.newPartCostReport.TotalCost = (codePart.newPartCostReport.MachineHrs * codePart.newPartCostReport.MachineRate) + codePart.newPartCostReport.ToolingCost + codePart.newPartCostReport.MaterialCost
                codePart.newPartCostReport.TotalnewParts = codePart.newPartCostReport.EstQtyPerRun
                codePart.newPartCostReport.CostPernewParts = codePart.newPartCostReport.TotalCost / codePart.newPartCostReport.TotalnewParts

            End If
            'BuildPartsCost from machinetime has ENDED

            jobResults.CodeSingleParts.Add(codePart)
        Catch

        End Try

        Return codePart

    End Function

#End Region


    ''' <summary>
    ''' This function walks through the job results and corrects the stock codefiles names to the found code files.
    ''' </summary>
    ''' <returns></returns>
    Private Function MatchCodeFilesWithNestedSheets()

        ' totalSheetCount restarts at 1 and the file counter at 0 on every call.
        ' materialSheetCounter restarts per material, and so does SheetNumberPersistCount when
        ' SheetNumberPersist is on. Regular stocks are numbered before IR stocks, and an exception
        ' ends numbering for all remaining stocks.
        Try
            totalSheetCount = 1
            intCNCFileCounter = 0

            For Each nestedMaterial In jobResults.NestedJobResults.Materials
                materialSheetCounter = 0
                If jobResults.JobRecord.SheetNumberPersist Then
                    SheetNumberPersistCount = 1
                End If
                For Each Stock In nestedMaterial.Stocks
                    ProcessNest(Stock)
                Next
                For Each Stock In nestedMaterial.IRStocks
                    ProcessNest(Stock)
                Next
            Next
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Gives one stock its sheet numbers and one NC file name per nested copy, and links it to the
    ''' MATERIAL-DPS row for its first file. It also marks the stock as a pre-sheet when a PRE file
    ''' matches.
    ''' </summary>
    Private Function ProcessNest(ByRef stock As NestedStock)
        materialSheetCounter += stock.StockUsed
        intCNCFileCounter += 1
        Dim tmpStockUsed = stock.StockUsed
        ' Numbering mode: continuous job IDs (system setting on, SheetNumberPersist off) use
        ' ContinuousJobID, SheetNumberPersist uses the per-material count, no repeated layout uses
        ' the per-stock file counter, and otherwise the running sheet count is used.
        ' GetNCCodeFileName repeats this choice from the fields, so tmpNestId only reaches the
        ' stock through TmpNestID.
        If dbdata.SysDef.ContinuousJobId() And Not dbdata.Container_JobRecord.SheetNumberPersist Then
            tmpNestId = ContinuousJobID
        ElseIf jobResults.JobRecord.SheetNumberPersist Then
            tmpNestId = SheetNumberPersistCount
        ElseIf Not jobResults.JobRecord.RepeatedLayout Then
            tmpNestId = intCNCFileCounter
        Else
            tmpNestId = totalSheetCount
        End If
        stock.TmpNestID = tmpNestId
        stock.MaterialSheetCounterIndex = materialSheetCounter
        stock.ContinuousJobIDIndex = ContinuousJobID
        stock.CNCFileCounterIndex = intCNCFileCounter
        stock.TotalSheetCountIndex = totalSheetCount
        stock.SheetNumberPersistIndex = SheetNumberPersistCount
        ' Under repeated layout, totalSheetCount advances per copy, so a stock of 3 copies
        ' starting at 4 gets names ending 4, 5 and 6. Without it the file counter is fixed within
        ' a stock, so all copies of the second stock end in 2. Feature 320200 formats the number
        ' with 0000, turning 7 into 0007.
        For index = 0 To stock.NestedQty - 1
            If objCommonSettings.CheckIfFeatureIsAvailable(320200) Then
                stock.NCCodeFileName.Add(GetNCCodeFileName(stock, "0000"))
            Else
                stock.NCCodeFileName.Add(GetNCCodeFileName(stock))
            End If

            If jobResults.JobRecord.RepeatedLayout Or (Not jobResults.JobRecord.RepeatedLayout And index = 0) Then
                If jobResults.JobRecord.SheetNumberPersist Then
                    SheetNumberPersistCount += 1
                Else
                    tmpNestId += 1
                End If
            End If
            totalSheetCount += 1
        Next


        ' Only the first file name is matched, case-insensitively, against the MATERIAL-DPS rows.
        Dim tmpCodeFileName = stock.NCCodeFileName.Item(0)
        stock.CodeFileData = jobResults.CodeFileList.Find(
                        Function(x As JobData.CodeFileData)
                            Return x.NCCodeFileName.ToUpper = tmpCodeFileName.ToUpper
                        End Function)


        'WE CAN'T FIND THIS SHEET IN SCHEDULE.DAT, FIND THE STOCK ID AND WRITHE THIS CODE FILE
        If stock.CodeFileData Is Nothing And jobResults.CodeFileList.Count > 0 Then

            ' Fallback when no row has that name. The first row qualifies whose description
            ' resolves to a material with Attribute5 equal to the stock's MaterialCode, and whose
            ' SheetID equals the stock ID without "#" ("#3" gives 3). Every file name of the
            ' stock, plus its material code and description, is then taken from that row.
            For Each cfile In jobResults.CodeFileList

                Dim MATCode As Material = dbdata.Material_Function_GetEntity_Using_MatCode_And_MatDesc(cfile.MaterialDesc)

                Dim scrapStockId As Integer
                Integer.TryParse(stock.StockID.Replace("#", ""), scrapStockId)
                If MATCode.Attribute5 = stock.MaterialCode And scrapStockId = cfile.SheetID Then
                    stock.CodeFileData = cfile

                    For i = 0 To stock.NCCodeFileName.Count - 1
                        stock.NCCodeFileName(i) = stock.CodeFileData.NCCodeFileName
                    Next
                    stock.MaterialCode = stock.CodeFileData.MaterialCode
                    stock.MaterialDesc = stock.CodeFileData.MaterialDesc
                    Exit For
                End If
            Next
        End If

        'FIND IS OBJECT A PRE-SHEET

        Try
            ' PRE files are compared by name without extension after every uppercase "PRE" is
            ' removed, so JOB_3PRE.<ext> matches a stock file JOB_3.<ext>. A matched PRE file is
            ' removed so it marks only one stock, and walking backwards keeps the indices valid
            ' after removal.
            If preList.Count > 0 Then
                For index = preList.Count - 1 To 0 Step -1
                    Dim x = preList(index)
                    For Each item In stock.NCCodeFileName
                        If (Path.GetFileNameWithoutExtension(x).Replace("PRE", "") = Path.GetFileNameWithoutExtension(item)) Then
                            stock.PreSheet = True
                            intScheduleFileIndex += 1
                            preList.Remove(x)
                            Exit For
                        End If
                    Next
                Next
            End If
        Catch ex As Exception

        End Try

        ' Both indexes move once per stock on top of the pre-sheet increments, so the next stock
        ' gets the next continuous job ID.
        intScheduleFileIndex += 1
        ContinuousJobID += 1

    End Function

    ''' <summary>
    ''' Builds one NC file name: a base from GenCNCSheetName, then the current sheet number chosen
    ''' by the same rule as ProcessNest and optionally formatted, then the job's NC extension.
    ''' </summary>
    Private Function GetNCCodeFileName(ByRef stock As NestedStock, Optional formatSheetCounterToXPlaces As String = "") As String

        Dim tmpNameBase As Object
        Dim NCCodeFileName As String


        ' The five name-space values come from the container job record. Str turns each into text
        ' with a leading space for non-negative numbers, Trim removes it, and the texts are
        ' concatenated before CInt, so values 1, 0, 2, 0, 0 give 10200.
        Dim tmpCNCNameSpace1 As String = Str(dbdata.Container_JobRecord.CNCNameSpace1).Trim()
        Dim tmpCNCNameSpace2 As Object = Str(dbdata.Container_JobRecord.CNCNameSpace2).Trim()
        Dim tmpCNCNameSpace3 As Object = Str(dbdata.Container_JobRecord.CNCNameSpace3).Trim()
        Dim tmpCNCNameSpace4 As Object = Str(dbdata.Container_JobRecord.CNCNameSpace4).Trim()
        Dim tmpCNCNameSpace5 As Object = Str(dbdata.Container_JobRecord.CNCNameSpace5).Trim()

        Dim tmpJobName As Object
        Dim tmpMaterialCode As Object
        Dim tmpLabel1 As Object
        Dim tmpLabel2 As Object
        Dim tmpLabel3 As Object
        Dim tmpSheetCount As Object
        tmpJobName = objCommonSettings.CheckNull(jobResults.JobRecord.JobName, clsGlobalEnums.nVarType.vrstring)
        tmpMaterialCode = objCommonSettings.CheckNull(stock.MaterialCode, clsGlobalEnums.nVarType.vrstring)
        ' Label1 is the stock material's Attribute1 here, while CreateCNCNameNest looks it up
        ' through the database by material code.
        tmpLabel1 = stock.Material.Material.Attribute1 'Shapetype
        tmpLabel2 = objCommonSettings.CheckNull(jobResults.JobRecord.LabelInfo1, clsGlobalEnums.nVarType.vrstring) 'Profile
        tmpLabel3 = objCommonSettings.CheckNull(jobResults.JobRecord.LabelInfo2, clsGlobalEnums.nVarType.vrstring) 'Project

        tmpSheetCount = CInt(tmpCNCNameSpace1 & tmpCNCNameSpace2 & tmpCNCNameSpace3 & tmpCNCNameSpace4 & tmpCNCNameSpace5)
        tmpNameBase = objCommonSettings.GenCNCSheetName(tmpJobName, tmpMaterialCode, tmpLabel1, tmpLabel2, tmpLabel3, tmpSheetCount)
        Dim tmpId As Integer

        If dbdata.SysDef.ContinuousJobId() And Not jobResults.JobRecord.SheetNumberPersist() Then
            tmpId = ContinuousJobID
        ElseIf jobResults.JobRecord.SheetNumberPersist Then
            tmpId = SheetNumberPersistCount
        ElseIf Not jobResults.JobRecord.RepeatedLayout Then
            tmpId = intCNCFileCounter
        Else
            tmpId = totalSheetCount
        End If
        ' A non-empty format goes to Integer.ToString, so "0000" turns 12 into "0012".
        If formatSheetCounterToXPlaces <> "" Then

            NCCodeFileName = tmpNameBase & tmpId.ToString(formatSheetCounterToXPlaces)


        Else
            NCCodeFileName = tmpNameBase & tmpId.ToString()
        End If

        NCCodeFileName = NCCodeFileName & "." & jobResults.JobRecord.NCCodeExtension

        Return NCCodeFileName

    End Function


    ''' <summary>
    ''' Maps each MaterialID used by the job's parts, and by the members of its assemblies, to one
    ''' Material loaded from the database, looking each ID up once. The sorting only changes the
    ''' order in which IDs are first met.
    ''' </summary>
    Private Function GetMaterialsInJob() As Dictionary(Of Integer, Material)

        Dim tmpDictionary As New Dictionary(Of Integer, Material)

        Dim materialCode As Material
        Dim tmpParts As PartRecord_List = dbdata.PartRecord_Function_GetAllPartsByJobGUID(jobResults.JobRecord.JobGUID)

        Dim sortedParts As List(Of PartRecord)
        If objCommonSettings.PartCutOrder = clsGlobalEnums.PartCutOrderEnum.MATERIAL Then

            sortedParts = tmpParts.SortMe(PartRecord_List.SortFields.PartMaterial).ToList()

        ElseIf objCommonSettings.PartCutOrder = clsGlobalEnums.PartCutOrderEnum.PARTNUM Then

            sortedParts = tmpParts.SortMe(PartRecord_List.SortFields.PartNum).ToList()

        Else

            sortedParts = tmpParts.SortMe(PartRecord_List.SortFields.PartNum).ToList()

        End If

        For Each part In sortedParts

            Dim tmpassmparts

            If part.IsAssembly Then

                tmpassmparts = dbdata.PartRecord_Function_GetAllPartsByJobGUID(part.AssemblyGUID)

                If objCommonSettings.PartCutOrder = clsGlobalEnums.PartCutOrderEnum.MATERIAL Then


                    tmpassmparts = tmpassmparts.SortMe(PartRecord_List.SortFields.PartMaterial)

                ElseIf objCommonSettings.PartCutOrder = clsGlobalEnums.PartCutOrderEnum.PARTNUM Then

                    tmpassmparts = tmpassmparts.SortMe(PartRecord_List.SortFields.PartNum)

                Else

                    tmpassmparts = tmpassmparts.SortMe(PartRecord_List.SortFields.PartNum)
                End If


                For Each tmppart As PartRecord In tmpassmparts
                    If Not tmpDictionary.ContainsKey(tmppart.MaterialID) Then
                        materialCode = dbdata.Material_Function_GetEntity_Using_MaterialID(tmppart.MaterialID)
                        tmpDictionary.Add(tmppart.MaterialID, materialCode)
                    End If

                Next

            Else
                If Not tmpDictionary.ContainsKey(part.MaterialID) Then
                    materialCode = dbdata.Material_Function_GetEntity_Using_MaterialID(part.MaterialID)
                    tmpDictionary.Add(part.MaterialID, materialCode)
                End If
            End If


        Next

        Return tmpDictionary

    End Function


    ''' <summary>
    ''' Parses &lt;OutputFolder&gt;\MATERIAL-DPS.dat, one comma-separated row of 12 fields per
    ''' sheet. The fields are SheetID, material description, cut time, enclosing X and Y, quantity,
    ''' material code, NC file name, sheet width, sheet length, bunk number and the rotate flag. The
    ''' split has no quoting, so a comma inside a field shifts the columns. A bad row or a missing
    ''' file stops reading, and rows already read are kept.
    ''' </summary>
    Public Function ReadCodeFileData() As List(Of JobData.CodeFileData)

        Dim codeFileList As New List(Of JobData.CodeFileData)


        Try
            Using tmpFile As New StreamReader(jobResults.OutputFolder + "\" + "MATERIAL-DPS.dat")

                While Not tmpFile.EndOfStream

                    Dim tmpCodeFileData As New JobData.CodeFileData
                    Dim line = tmpFile.ReadLine().Split(",")

                    tmpCodeFileData.SheetID = Convert.ToSingle(line(0))

                    tmpCodeFileData.MaterialDesc = line(1)
                    tmpCodeFileData.CutTimePerSheet = Convert.ToSingle(line(2))
                    tmpCodeFileData.EnclRecX = Convert.ToSingle(line(3))
                    tmpCodeFileData.EnclRecY = Convert.ToSingle(line(4))
                    ' Quantity is stored as an absolute value, so "-2" becomes 2.
                    tmpCodeFileData.Quantity = System.Math.Abs(Convert.ToInt32(line(5)))
                    tmpCodeFileData.MaterialCode = line(6)
                    tmpCodeFileData.NCCodeFileName = line(7)
                    tmpCodeFileData.SheetWidth = Convert.ToSingle(line(8))
                    tmpCodeFileData.SheetLength = Convert.ToSingle(line(9))
                    tmpCodeFileData.BunkNumber = Convert.ToInt32(line(10))
                    tmpCodeFileData.PartsCanRotate = line(11)

                    codeFileList.Add(tmpCodeFileData)

                End While
            End Using
        Catch ex As Exception

        End Try
        Return codeFileList


    End Function

#Region "ReadTimeToolSetupData"

    Public Sub GetPartToolData(file As String, ByRef ToolResults As ToolResults)


        Try
            Using tmpFile As New StreamReader(jobResults.OutputFolder + "\" + file + "-tool.dat")

                While Not tmpFile.EndOfStream

                    'NEED TO REBUILD TOOL OBJECTS

                    Dim tmpToolObj As New ToolResults.toolInfo

                    Dim line1 As String 'TOOL DEFINITION
                    Dim line2 As String 'TOOL PLACEMENT
                    Dim line3 As String 'CUTTING DISTANCE PER SHEET
                    line1 = tmpFile.ReadLine()
                    line2 = tmpFile.ReadLine()
                    line3 = tmpFile.ReadLine()

                    Dim ArLine1 = line1.Split(" ")
                    tmpToolObj.Number = Convert.ToInt32(ArLine1(1).Replace("/", ""))
                    Dim ToolPlacement As MatchCollection = Regex.Matches(line2, """[^""]*""|\S+")
                    tmpToolObj.ToolType = ToolPlacement(0).Value
                    tmpToolObj.ToolComment = ToolPlacement(1).Value

                    ' Tokens 2 to 7 are diameter, radius and length (with their D, R and L
                    ' prefixes stripped), then name, description and units. If any is missing or
                    ' not numeric, all six fall back to 0 or empty together.
                    Try
                        tmpToolObj.Diameter = Convert.ToDouble(ToolPlacement(2).Value.Replace("D", ""))
                        tmpToolObj.Radius = Convert.ToDouble(ToolPlacement(3).Value.Replace("R", ""))
                        tmpToolObj.Length = Convert.ToDouble(ToolPlacement(4).Value.Replace("L", ""))
                        tmpToolObj.Name = ToolPlacement(5).Value
                        tmpToolObj.Desc = ToolPlacement(6).Value
                        tmpToolObj.Units = ToolPlacement(7).Value
                    Catch ex As Exception
                        tmpToolObj.Diameter = 0.0
                        tmpToolObj.Radius = 0.0
                        tmpToolObj.Length = 0.0
                        tmpToolObj.Name = ""
                        tmpToolObj.Desc = ""
                        tmpToolObj.Units = ""
                    End Try


                    Dim line3Array = line3.Split(",")

                    tmpToolObj.CutDistance = Convert.ToDouble(line3Array(1))
                    ' Quotes are removed before the DRILL test, so a quoted "DRILL 8" description
                    ' counts. Drills get LifeDistance 1000 and Cost 8 and other tools 30000 and
                    ' 45; BuildCodeSingleData uses these for tooling cost.
                    If tmpToolObj.Desc.Replace("""", "").StartsWith("DRILL") Then
                        tmpToolObj.LifeDistance = 1000
                        tmpToolObj.Cost = 8
                    Else
                        tmpToolObj.LifeDistance = 30000
                        tmpToolObj.Cost = 45
                    End If

                    ToolResults.ToolInformation.Add(tmpToolObj)


                End While
            End Using
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reads in data from the setup.dat file.
    ''' </summary>
    ''' <param name="material">This is the materialcode for this part or sheet.</param>
    ''' <returns></returns>
    Public Function ReadSetupFile(material As String) As JobData.SetupData

        ' Parses <OutputFolder>\<material>-setup.dat. A missing file returns Nothing, while an
        ' existing file returns a SetupData, empty when the file is empty.
        Dim SetupData As JobData.SetupData = Nothing

        Try
            Using tmpFile As New StreamReader(jobResults.OutputFolder + "\" + material + "-setup.dat")

                Dim firstpass As Boolean = False

                SetupData = New JobData.SetupData

                ' The header is three ignored lines, then material code, code file, extension, PRN
                ' file, drawing name, user and date/time, one per line.
                If Not tmpFile.EndOfStream Then

                    If Not firstpass Then
                        firstpass = True
                        'the header data needs to be moved up to the setup data object
                        tmpFile.ReadLine()
                        tmpFile.ReadLine()
                        tmpFile.ReadLine()
                        SetupData.MaterialCode = tmpFile.ReadLine()
                        SetupData.CodeFile = tmpFile.ReadLine()
                        SetupData.FileExtension = tmpFile.ReadLine()
                        SetupData.PRNFile = tmpFile.ReadLine()
                        SetupData.DrawingName = tmpFile.ReadLine()
                        SetupData.User = tmpFile.ReadLine()
                        SetupData.DateTime = tmpFile.ReadLine()
                    End If

                    Dim tmpCodeFileData As New JobData.SetupData.SheetData

                    ' Body lines add tools to the current sheet until a TOTAL TIME line closes it.
                    ' "TOTAL TIME: 12.5 MIN." gives TotalTime 12.5, adds it to MaterialCycleTime
                    ' and starts a new sheet. Tools after the last TOTAL TIME line belong to no
                    ' stored sheet.
                    While Not tmpFile.EndOfStream

                        Dim line As Object = tmpFile.ReadLine()

                        If line.StartsWith("TOTAL TIME") Then
                            Dim timeTotal As String = CType(line, String)
                            timeTotal = timeTotal.Replace("TOTAL TIME: ", "")
                            timeTotal = timeTotal.Replace("MIN.", "")
                            timeTotal.Remove(timeTotal.Length - 2, 1)

                            tmpCodeFileData.TotalTime = Convert.ToSingle(timeTotal)

                            SetupData.MaterialCycleTime += Convert.ToSingle(timeTotal)

                            SetupData.SheetList.Add(tmpCodeFileData)


                            tmpCodeFileData = New JobData.SetupData.SheetData

                        ElseIf line.StartsWith("CUTTER COMP") Then

                            ' CUTTER COMP marks the current sheet's most recent tool. If that
                            ' sheet has no tool yet, Last throws and the rest of the file is not
                            ' read.
                            tmpCodeFileData.ToolList.Last().CutterComp = 1

                        Else
                            Try
                                Dim tmpToolObj As New JobData.SetupData.ToolData()

                                Dim tmpArray = CType(line, String).Split(",")
                                tmpToolObj.Description = tmpArray(0)
                                ' A tool line holds description, a number field, a length field
                                ' and the work coordinate. A number field such as " T05 X" loses
                                ' its first character, keeps its first word and then its digits,
                                ' giving 5. The length field is read the same way without digit
                                ' stripping. A line that fails to parse is skipped on its own.
                                tmpToolObj.Number = Convert.ToInt32(nonNumericCharacters.Replace(tmpArray(1).Remove(0, 1).Split(" ")(0), String.Empty))

                                tmpToolObj.Length = tmpArray(2).Remove(0, 1).Split(" ")(0)
                                tmpToolObj.WorkCoord = tmpArray(3)

                                ' toolDictionary keeps the first definition of each tool number,
                                ' while each sheet's ToolList keeps every occurrence.
                                If Not SetupData.toolDictionary.ContainsKey(tmpToolObj.Number) Then
                                    SetupData.toolDictionary.Add(tmpToolObj.Number, tmpToolObj)
                                End If

                                tmpCodeFileData.ToolList.Add(tmpToolObj)
                            Catch

                            End Try

                        End If

                    End While

                End If

            End Using
        Catch ex As Exception


        End Try

        Return SetupData

    End Function

    ''' <summary>
    ''' Same parsing as the material overload, for a code-single part, and the result is also stored
    ''' on part.SetupData. That assignment follows each tool line, so a file with only header and
    ''' TOTAL TIME lines leaves part.SetupData unchanged.
    ''' </summary>
    Public Function ReadSetupFile(partFile As String, ByRef part As CodeSinglePartRecord)

        Dim SetupData As JobData.SetupData = Nothing

        Try
            Using tmpFile As New StreamReader(jobResults.OutputFolder + "\" + partFile + "-setup.dat")

                Dim firstpass As Boolean = False

                SetupData = New JobData.SetupData

                If Not tmpFile.EndOfStream Then

                    If Not firstpass Then
                        firstpass = True
                        'the header data needs to be moved up to the setup data object
                        tmpFile.ReadLine()
                        tmpFile.ReadLine()
                        tmpFile.ReadLine()
                        SetupData.MaterialCode = tmpFile.ReadLine()
                        SetupData.CodeFile = tmpFile.ReadLine()
                        SetupData.FileExtension = tmpFile.ReadLine()
                        SetupData.PRNFile = tmpFile.ReadLine()
                        SetupData.DrawingName = tmpFile.ReadLine()
                        SetupData.User = tmpFile.ReadLine()
                        SetupData.DateTime = tmpFile.ReadLine()
                    End If

                    Dim tmpCodeFileData As New JobData.SetupData.SheetData

                    While Not tmpFile.EndOfStream

                        Dim line As Object = tmpFile.ReadLine()

                        If line.StartsWith("TOTAL TIME") Then
                            Dim timeTotal = line
                            timeTotal = timeTotal.Replace("TOTAL TIME: ", "")
                            timeTotal = timeTotal.Replace("MIN.", "")
                            timeTotal.Remove(timeTotal.Length - 2, 1)

                            tmpCodeFileData.TotalTime = Convert.ToSingle(timeTotal)

                            SetupData.MaterialCycleTime += Convert.ToSingle(timeTotal)
                            SetupData.SheetList.Add(tmpCodeFileData)
                            tmpCodeFileData = New JobData.SetupData.SheetData
                        ElseIf line.StartsWith("CUTTER COMP") Then

                            tmpCodeFileData.ToolList.Last().CutterComp = 1

                        Else
                            Try
                                Dim tmpToolObj As New JobData.SetupData.ToolData

                                Dim tmpArray = line.Split(",")
                                tmpToolObj.Description = tmpArray(0)
                                tmpToolObj.Number = Convert.ToInt32(nonNumericCharacters.Replace(CStr(tmpArray(1).Remove(0, 1).Split(" ")(0)), String.Empty))

                                tmpToolObj.Length = tmpArray(2).Remove(0, 1).Split(" ")(0)
                                tmpToolObj.WorkCoord = tmpArray(3)

                                If Not SetupData.toolDictionary.ContainsKey(tmpToolObj.Number) Then
                                    SetupData.toolDictionary.Add(tmpToolObj.Number, tmpToolObj)
                                End If

                                tmpCodeFileData.ToolList.Add(tmpToolObj)
                            Catch

                            End Try

                            part.SetupData = SetupData


                        End If

                    End While

                End If

            End Using
        Catch ex As Exception

        End Try

        Return SetupData

    End Function

    ''' <summary>
    ''' Like GetPartToolData, but for a material's -tool.dat, where a group may be preceded by a
    ''' "SHEET: &lt;name&gt;" line. That name sticks to every later group until the next SHEET line.
    ''' The tool number keeps only the digits of the second token, and life and cost are not set.
    ''' The placement line is split into fields only when it has exactly 8 tokens; otherwise the
    ''' whole line becomes Desc.
    ''' </summary>
    Public Sub GetMaterialToolData(file As String, ByRef ToolResults As ToolResults)


        Try
            Dim sheet As String = ""

            Using tmpFile As New StreamReader(jobResults.OutputFolder + "\" + file + "-tool.dat")

                While Not tmpFile.EndOfStream

                    'NEED TO REBUILD TOOL OBJECTS

                    Dim tmpToolObj As New ToolResults.toolInfo

                    Dim line1 As String 'TOOL DEFINITION
                    Dim line2 As String
                    Dim line3 As String 'CUTTING DISTANCE PER SHEET

                    Dim rowStartingWithSheet As String = tmpFile.ReadLine()

                    If rowStartingWithSheet.StartsWith("SHEET") Then

                        tmpToolObj.Sheet = rowStartingWithSheet.Replace("SHEET: ", "")

                        sheet = tmpToolObj.Sheet

                        line1 = tmpFile.ReadLine()
                    Else

                        tmpToolObj.Sheet = sheet
                        line1 = rowStartingWithSheet
                    End If

                    line2 = tmpFile.ReadLine()
                    line3 = tmpFile.ReadLine()


                    Dim ArLine1 = line1.Split(" ")

                    tmpToolObj.Number = Convert.ToInt32(nonNumericCharacters.Replace(ArLine1(1), String.Empty))
                    Dim ToolPlacement As MatchCollection = Regex.Matches(line2, """[^""]*""|\S+")

                    If ToolPlacement.Count = 8 Then

                        tmpToolObj.ToolType = ToolPlacement(0).Value
                        tmpToolObj.ToolComment = ToolPlacement(1).Value
                        tmpToolObj.Diameter = Convert.ToDouble(ToolPlacement(2).Value.Replace("D", ""))
                        tmpToolObj.Radius = Convert.ToDouble(ToolPlacement(3).Value.Replace("R", ""))
                        tmpToolObj.Length = Convert.ToDouble(ToolPlacement(4).Value.Replace("L", ""))
                        tmpToolObj.Name = ToolPlacement(5).Value
                        tmpToolObj.Desc = ToolPlacement(6).Value
                        tmpToolObj.Units = ToolPlacement(7).Value

                    Else
                        tmpToolObj.Desc = line2
                    End If



                    Dim line3Array = line3.Split(",")

                    tmpToolObj.CutDistance = Convert.ToDouble(line3Array(1))
                    ToolResults.ToolInformation.Add(tmpToolObj)


                End While
            End Using
        Catch ex As Exception

        End Try

    End Sub

    Public Sub GetTimeData(file As String, ByRef TimeResults As TimeResults)

        Dim toolOperation As TimeResults.ToolOperation
        Dim lineSplit As Object = Nothing
        Dim cuttingAtFeedMoves As Dictionary(Of String, JobData.ToolSummaryData.ToolMovementData.ToolOperationSummary.MoveData)
        Dim positionMoves As Dictionary(Of String, JobData.ToolSummaryData.ToolMovementData.ToolOperationSummary.MoveData)
        Dim toolChangeMoves As Dictionary(Of String, JobData.ToolSummaryData.ToolMovementData.ToolOperationSummary.MoveData)
        Dim toolMoveDictionary As Dictionary(Of String, JobData.ToolSummaryData.ToolMovementData.ToolOperationSummary.MoveData) = Nothing

        Try

            Using tmpFile As New StreamReader(jobResults.OutputFolder + "\" + file + "-time.dat")

                While Not tmpFile.EndOfStream

                    Dim line As Object = tmpFile.ReadLine()
                    Dim toolMove As New TimeResults.ToolMove

                    If line.StartsWith("CHG. TO TOOL: ") Then

                        If toolOperation IsNot Nothing Then
                            TimeResults.Operations.Add(toolOperation)
                        End If

                        toolMove.ToolMoveType = telnoRia.TimeResults.ToolMoveType.ToolChange
                        line = line.Replace("CHG. TO TOOL: ", "")
                        lineSplit = line.Split(",")

                        toolOperation = New TimeResults.ToolOperation()

                        toolOperation.Number = Convert.ToInt32(nonNumericCharacters.Replace(CStr(lineSplit(0)), String.Empty))

                    ElseIf line.StartsWith("POSITION MOVES") Then
                        toolMove.ToolMoveType = telnoRia.TimeResults.ToolMoveType.Position
                        line = line.Replace("POSITION MOVES", "")
                        lineSplit = line.Split(",")


                    ElseIf line.StartsWith("CUTTING AT FEED") Then

                        toolMove.ToolMoveType = telnoRia.TimeResults.ToolMoveType.Feed
                        line = line.Replace("CUTTING AT FEED", "")
                        lineSplit = line.Split(",")


                    End If
                    Dim dist As String = lineSplit(1)
                    ' Distance uses TryParse, so a blank distance is 0, while feed rate and time
                    ' must parse or reading stops and no summary is built. Every line's time adds
                    ' to CycleTime, but moves before the first tool change belong to no operation.
                    Double.TryParse(dist, toolMove.Distance)
                    toolMove.FeedRate = Convert.ToDouble(lineSplit(2))
                    toolMove.Time = Convert.ToDouble(lineSplit(3))
                    If toolOperation IsNot Nothing Then
                        toolOperation.Moves.Add(toolMove)
                    End If
                    TimeResults.CycleTime += toolMove.Time

                End While
                ' The last open operation is added only here, after the loop.
                If toolOperation IsNot Nothing Then
                    TimeResults.Operations.Add(toolOperation)
                End If


                Dim operationRunningTotalDictionary As New Dictionary(Of Integer, JobData.ToolSummaryData.ToolMovementData)
                Dim toolSummaryData As New JobData.ToolSummaryData
                Dim tmptoolMoveData As JobData.ToolSummaryData.ToolMovementData

                For Each operation In TimeResults.Operations

                    ' Operations sharing a tool number, such as tool 5 used twice, merge into one
                    ' ToolMovementData and reuse its three per-feed-rate dictionaries.
                    If operationRunningTotalDictionary.ContainsKey(operation.Number) Then
                        tmptoolMoveData = operationRunningTotalDictionary(operation.Number)
                        cuttingAtFeedMoves = tmptoolMoveData.MovementSummary.CuttingAtFeedMoves
                        positionMoves = tmptoolMoveData.MovementSummary.PositionMoves
                        toolChangeMoves = tmptoolMoveData.MovementSummary.ToolChangeMoves

                    Else
                        tmptoolMoveData = New JobData.ToolSummaryData.ToolMovementData
                        tmptoolMoveData.ToolInfo.Number = operation.Number
                        operationRunningTotalDictionary.Add(tmptoolMoveData.ToolInfo.Number, tmptoolMoveData)
                        cuttingAtFeedMoves = New Dictionary(Of String, JobData.ToolSummaryData.ToolMovementData.ToolOperationSummary.MoveData)
                        positionMoves = New Dictionary(Of String, JobData.ToolSummaryData.ToolMovementData.ToolOperationSummary.MoveData)
                        toolChangeMoves = New Dictionary(Of String, JobData.ToolSummaryData.ToolMovementData.ToolOperationSummary.MoveData)

                    End If

                    For Each move In operation.Moves


                        Select Case move.ToolMoveType

                            Case telnoRia.TimeResults.ToolMoveType.ToolChange
                                toolMoveDictionary = toolChangeMoves
                                tmptoolMoveData.ToolChangeTotalDistance += move.Distance
                                tmptoolMoveData.ToolChangeTotalEntries += 1
                                tmptoolMoveData.ToolChangeTotalMins += move.Time
                                tmptoolMoveData.ToolChangeTotalSecs += move.Time * 60

                            Case telnoRia.TimeResults.ToolMoveType.Position
                                toolMoveDictionary = positionMoves
                                tmptoolMoveData.PositionTotalDistance += move.Distance
                                tmptoolMoveData.PositionTotalEntries += 1
                                tmptoolMoveData.PositionTotalMins += move.Time
                                tmptoolMoveData.PositionTotalSecs += move.Time * 60

                            Case telnoRia.TimeResults.ToolMoveType.Feed
                                toolMoveDictionary = cuttingAtFeedMoves
                                ' CuttingToolsTotalDistance sums feed-move distance over all
                                ' tools; the other job-wide totals are added from the per-tool
                                ' totals below.
                                toolSummaryData.CuttingToolsTotalDistance += move.Distance
                                tmptoolMoveData.CuttingTotalDistance += move.Distance
                                tmptoolMoveData.CuttingTotalEntries += 1
                                tmptoolMoveData.CuttingTotalMins += move.Time
                                tmptoolMoveData.CuttingTotalSecs += move.Time * 60

                        End Select


                        If toolMoveDictionary.ContainsKey(move.FeedRate) Then
                            toolMoveDictionary(move.FeedRate).Distance += move.Distance
                            toolMoveDictionary(move.FeedRate).Mins += move.Time
                            toolMoveDictionary(move.FeedRate).Seconds += move.Time * 60
                            toolMoveDictionary(move.FeedRate).NumEntries += 1
                        Else
                            Dim tmpMove As New JobData.ToolSummaryData.ToolMovementData.ToolOperationSummary.MoveData
                            tmpMove.Distance = move.Distance
                            tmpMove.NumEntries = 1
                            tmpMove.Mins = move.Time
                            tmpMove.Seconds = move.Time * 60
                            tmpMove.Speed = move.FeedRate
                            toolMoveDictionary.Add(tmpMove.Speed, tmpMove)

                        End If

                        tmptoolMoveData.toolTotalDistance += move.Distance
                        tmptoolMoveData.toolTotalMins += move.Time
                        tmptoolMoveData.toolTotalSecs += move.Time * 60
                        tmptoolMoveData.toolTotalEntries += 1
                    Next
                    tmptoolMoveData.MovementSummary.CuttingAtFeedMoves = cuttingAtFeedMoves
                    tmptoolMoveData.MovementSummary.PositionMoves = positionMoves
                    tmptoolMoveData.MovementSummary.ToolChangeMoves = toolChangeMoves

                Next




                For Each tmpToolMoveData In operationRunningTotalDictionary.Values.ToList()
                    toolSummaryData.AllToolsTotalDistance += tmpToolMoveData.toolTotalDistance
                    toolSummaryData.AllToolsTotalMins += tmpToolMoveData.toolTotalMins
                    toolSummaryData.AllToolsTotalSecs += tmpToolMoveData.toolTotalSecs
                    toolSummaryData.AllToolsTotalEntries += tmpToolMoveData.toolTotalEntries
                Next

                ' ToolList holds one entry per distinct tool number in the file.
                toolSummaryData.ToolList = operationRunningTotalDictionary.Values.ToList()
                TimeResults.MovementSummary = toolSummaryData

            End Using
        Catch ex As Exception

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Builds a material's sheet-name base from the given job record and passes it to
    ''' GenCNCSheetName. The inputs are the five name-space values concatenated into a number as in
    ''' GetNCCodeFileName, the job name, the material code, Attribute1 looked up by that code, and
    ''' job labels 1 and 2. A Nothing job record returns Nothing.
    ''' </summary>
    Private Function CreateCNCNameNest(jobRec As JobRecord, matcode As String) As String
        Dim newcncname As String
        Dim tmpJobName As String
        Dim tmpMaterialCode As String
        Dim tmpLabel1 As String
        Dim tmpLabel2 As String
        Dim tmpLabel3 As String
        Dim tmpSheetCount As Integer
        Dim tmpCNCNameSpace1 As String
        Dim tmpCNCNameSpace2 As String
        Dim tmpCNCNameSpace3 As String
        Dim tmpCNCNameSpace4 As String
        Dim tmpCNCNameSpace5 As String


        Dim tmpMatCode As String = matcode
        If jobRec IsNot Nothing Then

            tmpCNCNameSpace1 = Str(jobRec.CNCNameSpace1).Trim()
            tmpCNCNameSpace2 = Str(jobRec.CNCNameSpace2).Trim()
            tmpCNCNameSpace3 = Str(jobRec.CNCNameSpace3).Trim()
            tmpCNCNameSpace4 = Str(jobRec.CNCNameSpace4).Trim()
            tmpCNCNameSpace5 = Str(jobRec.CNCNameSpace5).Trim()

            tmpJobName = objCommonSettings.CheckNull(jobRec.JobName, clsGlobalEnums.nVarType.vrstring)
            tmpMaterialCode = objCommonSettings.CheckNull(tmpMatCode, clsGlobalEnums.nVarType.vrstring)
            tmpLabel1 = objCommonSettings.CheckNull(dbdata.Material_Function_Return_Attribute1_from_MatDesc(tmpMaterialCode), clsGlobalEnums.nVarType.vrstring) 'Shapetype
            tmpLabel2 = objCommonSettings.CheckNull(jobRec.LabelInfo1, clsGlobalEnums.nVarType.vrstring) 'Profile
            tmpLabel3 = objCommonSettings.CheckNull(jobRec.LabelInfo2, clsGlobalEnums.nVarType.vrstring) 'Project

            tmpSheetCount = CInt(tmpCNCNameSpace1 & tmpCNCNameSpace2 & tmpCNCNameSpace3 & tmpCNCNameSpace4 & tmpCNCNameSpace5)
            newcncname = objCommonSettings.GenCNCSheetName(tmpJobName, tmpMaterialCode, tmpLabel1, tmpLabel2, tmpLabel3, tmpSheetCount)

        End If

        Return newcncname

    End Function


End Class
