' Loads the lookup lists, file-name lists and lock information that clsInterface keeps in its
' Entity_List_*, Container_* and file-list members. The data comes from AutomationDB stored
' procedures and from folders on disk. Most loaders follow one pattern: inside a Try, call one
' procedure and push the rows in through SetList; on an exception, send it through objExceptHandle
' and, in the functions, set ReturnStatus False in a clsReturnValueBase. The Entity_List loaders
' write into list objects that InitObjects creates, so InitObjects runs before them.
' LoadSequenceTasks and GetPostInfo parse post-processor text files under RCIMROOT\ncpost, and the
' lock methods key on objCommonSettings.SystemName. Option Compare Text makes every = and <>
' string test here case-insensitive, including the parsers' line matches.
Option Compare Text

Partial Public Class clsInterface
    Implements ComponentModel.INotifyPropertyChanged


#Region "Public Variables"

    'Database



    'For Knowledge blocks



    'Next ones are for the Material Selection

#End Region

#Region "Wiz Formats"


    ''' <summary>
    ''' Fills Entity_List_WizFormats from spGetWizFormats through SetList without clearing it first;
    ''' if InitObjects has not created the list yet, the resulting exception is caught and logged.
    ''' </summary>
    Private Sub LoadWizFormats()
        Try
            Me.Entity_List_WizFormats.SetList = bsGlobals.AutomationDB.spGetWizFormats.ToList
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

 
    ''' <summary>
    ''' Builds the SequenceTasks table from the post files in RCIMROOT\ncpost. Each row comes from a
    ''' .$PP file that has a matching .TSL file: column 0 holds the .$PP name, column 1 the .TSL
    ''' name, and columns 2 onward the sort task names read from the .TSL. Any exception ends the
    ''' whole scan and is logged, and the rows filled so far stay in place.
    ''' </summary>
    Public Sub LoadSequenceTasks()
        Dim path = My.Application.Info.DirectoryPath.Split("\")

        Try
            'Check if the ncpost exists, if not, create it because sometimes someone will delete the folders.

            If System.IO.Directory.Exists(bsGlobals.objCommonSettings.RCIMROOT + "\ncpost") = False Then
                ' The folder is created when it is missing, so the GetFiles call below enumerates
                ' an empty folder instead of throwing.
                System.IO.Directory.CreateDirectory(bsGlobals.objCommonSettings.RCIMROOT + "\ncpost")
            End If

            Dim postFile As String
            ' iCount is the next free row and advances only after a .TSL file has been parsed, so
            ' a .$PP file with no .TSL writes columns 0 and 1 of a row that the next .$PP file
            ' then overwrites.
            Dim iCount As Integer = 0
            Dim column As Integer
            For Each postFile In My.Computer.FileSystem.GetFiles(bsGlobals.objCommonSettings.RCIMROOT + "\ncpost")
                Dim fi As System.IO.FileInfo = New System.IO.FileInfo(postFile)
                If fi.Extension.ToUpper = ".$PP" Then
                    column = 0
                    SequenceTasks(iCount, column) = fi.Name
                    column = 1
                    ' The .TSL name is the upper-cased post name with "$PP" replaced, e.g.
                    ' "Laser.$pp" becomes "LASER.$PP" and then "LASER.TSL".
                    SequenceTasks(iCount, column) = fi.Name.ToUpper.Replace("$PP", "TSL")
                    If My.Computer.FileSystem.FileExists(bsGlobals.objCommonSettings.RCIMROOT + "\ncpost\" + SequenceTasks(iCount, column)) = True Then
                        Using file As System.IO.StreamReader = New System.IO.StreamReader(bsGlobals.objCommonSettings.RCIMROOT + "\ncpost\" + SequenceTasks(iCount, column))
                            Dim prev As String
                            Dim line As String
                            'Parse through until we find the section.
                            Do
                                ' Each line is trimmed and upper-cased before the comparison, and
                                ' Option Compare Text also makes the test case-insensitive, so
                                ' indentation and casing of the marker line in the file do not
                                ' matter.
                                line = file.ReadLine.ToUpper.Trim
                            Loop While line <> "(SETQ SEQ_SORT_TASKS"
                            'Now get the next line which should be the (LIST line.
                            line = file.ReadLine()
                            ' prev holds the line processed just before. A task is stored only
                            ' from a line that directly follows a line equal to "(LIST". prev is
                            ' reset here after the opening (LIST line has been read and discarded,
                            ' so the line right after that first (LIST is never stored.
                            prev = ""
                            column = 2
                            Do
                                line = file.ReadLine.ToUpper.Trim
                                ' The scan of this .TSL ends at the ";#END_SORT_TASKS" line; the
                                ' lines are already upper-cased, so the marker's casing in the
                                ' file does not matter.
                                If line.ToUpper = ";#END_SORT_TASKS" Then
                                    Exit Do
                                End If
                                If prev = "(LIST" Then
                                    ' Double quotes (Chr(34)) and the "SEQ_SORT - " prefix are
                                    ' removed, e.g. a quoted seq_sort - drill is upper-cased,
                                    ' stripped and stored as DRILL. column then moves to the next
                                    ' slot of the same row.
                                    SequenceTasks(iCount, column) = line.Replace(Chr(34), "").Replace("SEQ_SORT - ", "")
                                    column = column + 1
                                End If
                                prev = line
                            Loop
                        End Using
                        iCount = iCount + 1
                    End If
                End If
            Next
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Creates a fresh, empty instance of each container and entity list the loaders write into, so
    ''' calling it again discards anything they had loaded. Label captions are then replaced with
    ''' the first row from spGetLabelCaptions when that query returns any rows; otherwise the blank
    ''' LabelCaption stays.
    ''' </summary>
    Public Sub InitObjects()
        Try
            Me.Container_DefaultJob = New JobDefault
            Me.Container_JobRecord = New JobRecord
            Me.Container_PartRecord = New PartRecord
            Me.Container_LabelCaptions = New LabelCaption
            Me.SysDef = New SystemDefault
            Me.Entity_List_DynamicVariables = New DynVar_List
            Me.Entity_List_DefaultDynamicVariables = New DefaultDynVar_List
            Me.Entity_List_JobRecord = New JobRecord_List
            Me.Entity_List_PartRecord = New PartRecord_List
            Me.Entity_List_OutsideLayers = New OutsideLayers_List
            Me.Entity_List_InsideLayers = New InsideLayers_List
            Me.Entity_List_ExcludeLayers = New ExcLayer_List
            Me.Entity_List_IncludeLayer = New IncLayer_List
            Me.Entity_List_WizFormats = New WizFormats_List
            Me.Entity_List_FolderStructures = New FolderStructures_List
            Me.Entity_List_tagVar = New TagVar_List
            Me.Entity_List_Scrap = New Scrap_List
            Me.Entity_List_SysVarChangedEntry = New List(Of SysVarChangedEntry)
            Me.Entity_List_BatchList = New BatchList_List
            Me.Entity_List_SystemDefaults = New SystemDefault_List
            Me.Entity_List_UserButtons = New UserButton_List
            Me.Entity_List_PrimaryKnowledgeBlocks = New KnowledgeBlock_List
            Me.Entity_List_SecondaryKnowledgeBlocks = New KnowledgeBlock_List

            Dim tempList As List(Of LabelCaption) = bsGlobals.AutomationDB.spGetLabelCaptions.ToList
            If tempList IsNot Nothing AndAlso tempList.Count > 0 Then
                Me.Container_LabelCaptions = tempList(0)
            End If

            ' This runs after the caption query, so an exception from that query skips this line
            ' and leaves Entity_List_MaterialTypes as it was before the call.
            Me.Entity_List_MaterialTypes = New MaterialType_List
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    Private Sub Ancillary_List_Functions_LoadLabelCaption()
        Try
            ' First throws on an empty result; the exception is logged and Container_LabelCaptions
            ' keeps its previous value. When several rows come back, only the first is used.
            Me.Container_LabelCaptions = bsGlobals.AutomationDB.spGetLabelCaptions.First
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    Private Sub Ancillary_List_Functions_LoadFolderStructures()
        Try
            ' Reads the FolderStructures set itself rather than a stored procedure and replaces
            ' the list contents through SetList.
            Me.Entity_List_FolderStructures.SetList = bsGlobals.AutomationDB.FolderStructures.ToList
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Only counts the rows from spGetLabelCaptions and stores nothing. ReturnStatus is True
    ''' exactly when one row comes back; any other count, including two or more, gives False with
    ''' the fixed message.
    ''' </summary>
    Public Function Ancillary_List_Functions_LoadLabelCaptions() As clsReturnValueBase
        Dim mReturnValue As New clsReturnValueBase
        Try
            mReturnValue.ReturnStatus = True

            Dim labelCaptions As List(Of LabelCaption) = bsGlobals.AutomationDB.spGetLabelCaptions.ToList
            If labelCaptions.Count = 1 Then
            Else
                mReturnValue.ReturnStatus = False
                mReturnValue.ReturnMessage = "No records found in LabelCaption table"
            End If

        Catch ex As Exception
            mReturnValue.ReturnStatus = False
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return mReturnValue
    End Function

    ''' <summary>
    ''' Clears and then refills Entity_List_OutsideLayers from sp_OutsideLayers_SelectAll.
    ''' ReturnStatus is set True first and turns False only through an exception, so an empty result
    ''' still reports success. The exclude-layer, inside-layer and material-type loaders follow the
    ''' same pattern.
    ''' </summary>
    Public Function Ancillary_List_Functions_LoadOutsideLayers() As clsReturnValueBase
        Dim mReturnValue As New clsReturnValueBase
        Try
            mReturnValue.ReturnStatus = True
            Me.Entity_List_OutsideLayers.Clear()
            Me.Entity_List_OutsideLayers.SetList = bsGlobals.AutomationDB.sp_OutsideLayers_SelectAll.ToList
        Catch ex As Exception
            mReturnValue.ReturnStatus = False
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return mReturnValue
    End Function

    Public Function Ancillary_List_Functions_LoadExcludeLayers() As clsReturnValueBase
        Dim mReturnValue As New clsReturnValueBase
        Try
            Me.Entity_List_ExcludeLayers.Clear()
            mReturnValue.ReturnStatus = True
            Me.Entity_List_ExcludeLayers.SetList = bsGlobals.AutomationDB.spGetExcLayers.ToList
        Catch ex As Exception
            mReturnValue.ReturnStatus = False
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return mReturnValue
    End Function

    Public Function Ancillary_List_Functions_LoadInsideLayers() As clsReturnValueBase
        Dim mReturnValue As New clsReturnValueBase
        Try
            Me.Entity_List_InsideLayers.Clear()
            mReturnValue.ReturnStatus = True
            Me.Entity_List_InsideLayers.SetList = bsGlobals.AutomationDB.spGetInsideLayers.ToList
        Catch ex As Exception
            mReturnValue.ReturnStatus = False
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return mReturnValue
    End Function

    ''' <summary>
    ''' Rebuilds KnowledgeDrawingList with the bare file names, without the folder, of the .DWG
    ''' files directly in SysDef.KnwDwgDir, matched in any casing; subfolders are not searched. If
    ''' the folder is missing, the list is left empty. The sort sits outside the folder check, so it
    ''' also runs on an empty list.
    ''' </summary>
    Public Sub Ancillary_List_Functions_LoadKnowledges()
        Try
            Me.KnowledgeDrawingList.Clear()
            Dim sPath As String
            sPath = Me.SysDef.KnwDwgDir

            If My.Computer.FileSystem.DirectoryExists(sPath) Then
                Dim File As String
                For Each File In System.IO.Directory.GetFiles(sPath)
                    If System.IO.Path.GetExtension(File).ToUpper = ".DWG" Then
                        Me.KnowledgeDrawingList.Add(System.IO.Path.GetFileName(File))
                    End If
                Next File
            End If
            Me.KnowledgeDrawingList.Sort()
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try


    End Sub

    ''' <summary>
    ''' Rebuilds DoItFileList with the names of all files in SysDef.DOITFileDir, whatever their
    ''' extension, except names that start with "AN-" in any casing, e.g. "an-setup.txt" is skipped.
    ''' The list is sorted only when the folder exists.
    ''' </summary>
    Public Sub Ancillary_List_Functions_LoadDoits()
        Try
            Me.DoItFileList.Clear()
            Dim sPath As String
            sPath = Me.SysDef.DOITFileDir

            If My.Computer.FileSystem.DirectoryExists(sPath) Then
                Dim File As String
                For Each File In System.IO.Directory.GetFiles(sPath)
                    If System.IO.Path.GetFileName(File).ToUpper.StartsWith("AN-") = False Then
                        Me.DoItFileList.Add(System.IO.Path.GetFileName(File))
                    End If
                Next File
                Me.DoItFileList.Sort()
            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' This uses SysDef.ZalrelioLoc, while LoadSequenceTasks and GetPostInfo use the common settings
    ''' RCIMROOT. The extension test uses Contains, so any extension containing "$PP" is listed.
    ''' </summary>
    Public Sub Ancillary_List_Functions_LoadPosts()
        Try
            Me.PostFileList.Clear()
            Dim sPath As String
            sPath = Me.SysDef.ZalrelioLoc + "\ncpost"

            If My.Computer.FileSystem.DirectoryExists(sPath) Then
                Dim File As String
                For Each File In System.IO.Directory.GetFiles(sPath)
                    If System.IO.Path.GetExtension(File).ToUpper.Contains("$PP") Then
                        Me.PostFileList.Add(System.IO.Path.GetFileName(File))
                    End If
                Next File
                Me.PostFileList.Sort()
            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Clears and refills Entity_List_DefaultDynamicVariables from spGetDefaultDynVars. No status
    ''' is returned, so a failure after the Clear leaves the list empty, with only the logged error
    ''' to show for it.
    ''' </summary>
    Public Sub Ancillary_List_Functions_LoadDefaultDynamicVars()
        Try
            Me.Entity_List_DefaultDynamicVariables.Clear()
            Me.Entity_List_DefaultDynamicVariables.SetList = bsGlobals.AutomationDB.spGetDefaultDynVars.ToList
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Sub


    ''' <summary>
    ''' Refills both material drop-down sources, MaterialSelectionList and
    ''' MaterialSelectionListPartsGrid, from the short material procedures. Each list is filled from
    ''' its own query call, so the two get separate Material_Short_List objects. If the second query
    ''' throws, the first list keeps its new rows and the second stays empty.
    ''' </summary>
    Public Sub PopulateMaterialListForDropDowns(ByVal psSortOrder As valtaVan.clsGlobalEnums.enumMatSortOrder)
        Try

            Me.MaterialSelectionList.Clear()
            Me.MaterialSelectionListPartsGrid.Clear()

            ' MatCode picks the procedure ordered by material code; every other enum value falls
            ' through to sp_Materials_SelectAll_Short, whose row order is set by the database.
            Select Case psSortOrder
                Case valtaVan.clsGlobalEnums.enumMatSortOrder.MatCode
                    Me.MaterialSelectionList.InsertList(New Material_Short_List(bsGlobals.AutomationDB.sp_Materials_SelectAllOrderByMatCode_Short.ToList))
                    Me.MaterialSelectionListPartsGrid.InsertList(New Material_Short_List(bsGlobals.AutomationDB.sp_Materials_SelectAllOrderByMatCode_Short.ToList))
                Case Else
                    Me.MaterialSelectionList.InsertList(New Material_Short_List(bsGlobals.AutomationDB.sp_Materials_SelectAll_Short.ToList))
                    Me.MaterialSelectionListPartsGrid.InsertList(New Material_Short_List(bsGlobals.AutomationDB.sp_Materials_SelectAll_Short.ToList))
            End Select

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try


    End Sub

    Public Function Ancillary_List_Functions_LoadMaterialTypes() As clsReturnValueBase
        Dim mReturnValue As New clsReturnValueBase
        Try
            Me.Entity_List_MaterialTypes.Clear()

            mReturnValue.ReturnStatus = True
            Me.Entity_List_MaterialTypes.SetList = bsGlobals.AutomationDB.sp_MaterialType_GetAllRecords.ToList
        Catch ex As Exception
            mReturnValue.ReturnStatus = False
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return mReturnValue
    End Function

    ''' <summary>
    ''' Runs sp_TagVars_Delete_All_With_No_Value. A failure shows only in the returned ReturnStatus
    ''' and the fixed ReturnStatusMessage; the exception is neither passed to objExceptHandle nor
    ''' added to the message.
    ''' </summary>
    Public Function CleanDatabase() As clsReturnValueBase
        Dim mReturnValue As New clsReturnValueBase
        mReturnValue.ReturnStatus = True
        Try
            'Tagvar
            bsGlobals.AutomationDB.sp_TagVars_Delete_All_With_No_Value()
        Catch Ex As Exception
            mReturnValue.ReturnStatus = False
            mReturnValue.ReturnStatusMessage = "An attempt to delete all the Tagged Vars with a null values failed with the following exception.:  "
        End Try

        Return mReturnValue
    End Function

    ''' <summary>
    ''' Runs the two procedures in order with no handler, so an exception from the first skips the
    ''' second and reaches the caller.
    ''' </summary>
    Public Sub DeletePreExistingBatchJobsFolder()
        bsGlobals.AutomationDB.sp_FolderStructure_DeleteExistingBatchJobsFolder()
        bsGlobals.AutomationDB.sp_UpdateNullValueColumns()
    End Sub

    ''' <summary>
    ''' Reads a post file under RCIMROOT\ncpost line by line and collects three settings. Found
    ''' turns True only when a NESTCORNER line is seen; a missing file gives Found False with the
    ''' other fields at their defaults. A later matching line overwrites an earlier value.
    ''' </summary>
    Public Function GetPostInfo(ByVal strPostFile As String) As valtaVan.clsGlobalStructures.PostInfo
        Dim mReturnValue As valtaVan.clsGlobalStructures.PostInfo
        Dim mPostInfo As New valtaVan.clsGlobalStructures.PostInfo
        Try
            mPostInfo.Found = False
            If My.Computer.FileSystem.FileExists(bsGlobals.objCommonSettings.RCIMROOT + "\ncpost\" + strPostFile) Then
                Using file As System.IO.StreamReader = New System.IO.StreamReader(bsGlobals.objCommonSettings.RCIMROOT + "\ncpost\" + strPostFile)
                    Dim strCurrentLine As String
                    While file.EndOfStream = False
                        strCurrentLine = file.ReadLine
                        ' Lines of five characters or fewer are skipped so the Substring calls
                        ' below stay in range; a six-character NCEXT line gives an empty
                        ' extension.
                        If strCurrentLine.Length > 5 Then
                            ' A corner line has one digit at index 0 and the keyword from index 2,
                            ' e.g. "3 NESTCORNER" sets NestingStart to 3. The keyword match is
                            ' case-insensitive under Option Compare Text, and a non-numeric first
                            ' character makes CInt throw, which is logged.
                            If strCurrentLine.Substring(2) = "NESTCORNER" Then
                                mPostInfo.Found = True
                                mPostInfo.NestingStart = CInt(strCurrentLine.Substring(0, 1))
                            ElseIf strCurrentLine.Substring(2) = "SHEETCORNER" Then
                                mPostInfo.SheetOrigin = CInt(strCurrentLine.Substring(0, 1))
                            ElseIf strCurrentLine.Substring(0, 5) = "NCEXT" Then
                                ' An NCEXT line yields everything after its sixth character, e.g.
                                ' "NCEXT=nc" gives "nc". The corner tests are checked first, so
                                ' only lines that are not corner lines reach this branch.
                                mPostInfo.NCCodeExtension = strCurrentLine.Substring(6)
                            End If
                        End If

                    End While
                End Using
            End If
            mReturnValue = mPostInfo
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return mReturnValue
    End Function

    ''' <summary>
    ''' Clears the locks held under objCommonSettings.SystemName, on scrap records first and job
    ''' records second. If the scrap call throws, the job locks are not cleared and the status turns
    ''' False with a fixed message, without logging.
    ''' </summary>
    Public Function ClearMyLocks() As clsReturnValueBase
        Dim mReturnValue As New clsReturnValueBase
        mReturnValue.ReturnStatus = True

        Try
            'Clears all the records that were locked by this ServerName/User
            bsGlobals.AutomationDB.sp_Scrap_ClearLocks(bsGlobals.objCommonSettings.SystemName)
            bsGlobals.AutomationDB.sp_JobRecord_ClearLocks(bsGlobals.objCommonSettings.SystemName)

        Catch Ex As Exception
            mReturnValue.ReturnStatus = False
            mReturnValue.ReturnStatusMessage = "An attempt to clear all of this stations record locks failed with the following exception:  "
        End Try

        Return mReturnValue
    End Function

    ''' <summary>
    ''' Returns the strings from sp_JobRecord_Get_All_Locked_Rows_Not_Yours for this SystemName.
    ''' There is no handler, so a database error reaches the caller; the list created on the
    ''' declaration line is simply replaced by the query result.
    ''' </summary>
    Public Function ReturnLockedJobs() As List(Of String)
        Dim mReturnValue As New List(Of String)
        mReturnValue = bsGlobals.AutomationDB.sp_JobRecord_Get_All_Locked_Rows_Not_Yours(bsGlobals.objCommonSettings.SystemName).ToList
        Return mReturnValue
    End Function

    ''' <summary>
    ''' Passes the job GUID straight to sp_JobRecord_Clear_Specific_Lock; ReturnStatus is False only
    ''' when that call throws.
    ''' </summary>
    Public Function Job_Function_Clear_Specific_Lock(ByVal psJobGUID As String) As clsReturnValueBase
        Dim mReturnValue As New clsReturnValueBase
        mReturnValue.ReturnStatus = True
        Try
            bsGlobals.AutomationDB.sp_JobRecord_Clear_Specific_Lock(psJobGUID)
        Catch Ex As Exception
            mReturnValue.ReturnStatus = False
            mReturnValue.ReturnStatusMessage = "An attempt to break the lock on this specific job failed with the following exception:  "
        End Try
        Return mReturnValue
    End Function

    ''' <summary>
    ''' Returns a new JobRecord_List holding the folder's job records. When the query throws after
    ''' the list has been created, the error is logged and the empty list is returned.
    ''' </summary>
    Public Function Job_Function_GetAllJobRecordsByFolderGUID(ByVal psFolderGUID As String) As JobRecord_List
        Dim mReturnValue As JobRecord_List
        Try
            mReturnValue = New JobRecord_List
            mReturnValue.SetList = bsGlobals.AutomationDB.sp_JobRecord_SelectRowsByFolderGUID(psFolderGUID).ToList
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return mReturnValue
    End Function

    ''' <summary>
    ''' Looks up a job by folder GUID, job name and job GUID and returns the first match with
    ''' ReturnStatus True. With no match, a new blank JobRecord comes back with ReturnStatus False,
    ''' so callers test that flag rather than testing for Nothing.
    ''' </summary>
    Public Function Job_Function_GetAllJobRecordsByFolderGUIDJobGUIDJobName(ByVal psFolderGUID As String, psJobGUID As String, psJobName As String) As JobRecord
        Dim mReturnValue As JobRecord
        Try

            Dim mJob As New JobRecord
            Dim tempList As New JobRecord_List

            ' The procedure takes its arguments in the order folder, name, GUID, which differs
            ' from this method's parameter order.
            tempList.SetList = bsGlobals.AutomationDB.sp_JobRecord_SelectRowsByFolderGUIDAndJobNameAndJobGUID(psFolderGUID, psJobName, psJobGUID).ToList
            If tempList.Count > 0 Then
                mJob = tempList.First
                mJob.ReturnStatus = True
            Else
                mJob.ReturnStatus = False
            End If
            mReturnValue = mJob
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return mReturnValue

    End Function


    ''' <summary>
    ''' Returns a job name not yet used in the folder. That is the entered name when the first
    ''' lookup finds nothing; otherwise the name gets "_1", "_2" and so on until a lookup comes back
    ''' empty. Example: with "Bracket" and "Bracket_1" taken, the loop tries "Bracket_1", then
    ''' "Bracket_2", and returns "Bracket_2".
    ''' </summary>
    Public Function ReturnIncrementedJobName(ByVal psJobName As String, ByVal psFolderGUID As String) As String
        Dim mReturnValue As String
        Try
            Dim tempList As List(Of String)

            'Do An inital searcy to se if the Job Name entered is already in use.
            tempList = bsGlobals.AutomationDB.sp_JobRecord_SelectRowsByFolderGUIDAndJobName(psFolderGUID, psJobName).ToList
            If tempList.Count = 0 And psFolderGUID = "root" Then
                tempList = Nothing
                tempList = bsGlobals.AutomationDB.sp_JobRecord_SelectRowsByFolderGUIDAndJobName(psFolderGUID, psJobName).ToList
            End If

            'If the inital search reveals that the jobname is already in use then the following code increments through name1,name2... until it finds
            'the first unique name.
            Dim iCount As Integer = 1
            Dim tempString As String = psJobName
            While tempList.Count > 0
                ' The suffix is always added to the original psJobName, never to the previous
                ' candidate, so a second pass gives Bracket_2 and not Bracket_1_2.
                tempString = psJobName + "_" + CStr(iCount)
                tempList = bsGlobals.AutomationDB.sp_JobRecord_SelectRowsByFolderGUIDAndJobName(psFolderGUID, tempString).ToList
                iCount = iCount + 1
            End While
            mReturnValue = tempString
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return mReturnValue

    End Function

    ''' <summary>
    ''' Returns the first name from sp_JobRecord_GetJobName, or an empty string when the GUID
    ''' matches nothing or the query throws.
    ''' </summary>
    Public Function GetJobName(ByVal psJobGUID As String) As String
        Dim mReturnValue As String = ""
        Try
            Dim tempList As List(Of String) = bsGlobals.AutomationDB.sp_JobRecord_GetJobName(psJobGUID).ToList
            If tempList.Count > 0 Then
                mReturnValue = tempList(0)
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return mReturnValue
    End Function

    ''' <summary>
    ''' ReturnStatus reports whether the query ran, and ReturnValueBoolean holds the answer: True
    ''' when the procedure returns at least one row for the job. ReturnValueBoolean is not set when
    ''' the query fails, so callers check ReturnStatus first.
    ''' </summary>
    Public Function DoesJobHaveAssembly(ByVal psJobGUID As String) As clsReturnValueBase
        Dim mReturnValue As New clsReturnValueBase

        Try
            'Does this job have any assemblies?
            Dim tempList As List(Of sp_JobRecord_DoesJobHaveAssembly_Result)
            tempList = (bsGlobals.AutomationDB.sp_JobRecord_DoesJobHaveAssembly(psJobGUID).ToList)
            mReturnValue.ReturnStatus = True
            If tempList.Count > 0 Then
                mReturnValue.ReturnValueBoolean = True
            Else
                mReturnValue.ReturnValueBoolean = False
            End If
        Catch ex As Exception
            mReturnValue.ReturnStatus = False
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return mReturnValue
    End Function

End Class
