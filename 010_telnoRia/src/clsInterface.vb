' Builds the shared data layer for one connection string: each constructor resets the global
' settings, exception handler, version info and database context, chooses proxy generation from
' settings, then loads lookup and entity lists into the public fields. The first two constructors
' first compare a per-connection structure-check version in the registry with the current
' application version and may run a schema script, loading nothing and starting the exit timer if
' that script fails. The third loads only job-run tables plus one job's records, and the fourth
' loads the system-wide tables without any schema check. Every failure is reported to the global
' handler instead of being thrown.
Option Compare Text

Imports System.ComponentModel
Imports Microsoft.Win32

Partial Public Class clsInterface
    Implements INotifyPropertyChanged

    'Events
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' These events are declared for subscribers; none of the code shown here raises them.
    ''' </summary>
    Public Event JobLocked As JobLockedEventHandler
    Public Event JobUnlocked As JobUnlockedEventHandler
    Public Event Shutdown As ShutdownEventHandler
    Public Event UpdateDateModified As UpdateDateModifiedEventHandler
    Public Event RecreateContextObjectStart As RecreateContextObjectStartEventHandler
    Public Event RecreateContextObjectComplete As RecreateContextObjectCompleteEventHandler

    'API
    Public MachineData As New Machines
    ''' <summary>
    ''' Created with the instance so that InitialMachineTimeData has an object to fill during
    ''' loading.
    ''' </summary>
    Public MachineTimeParameters As New MachineTimeData
    ''' <summary>
    ''' WithEvents lets this class handle events from the schema modifier; it also runs the schema
    ''' script and the version check.
    ''' </summary>
    Public WithEvents SchemaModifier As New clsSchemaModifications

    ''' <summary>
    ''' VB bounds are inclusive, so this holds 121 by 101 strings, indexed from 0 to 120 and from 0
    ''' to 100; LoadSequenceTasks fills it.
    ''' </summary>
    Public SequenceTasks(120, 100) As String ' Dimension to Max number of tasks &  Max number of machine group - add 10 for a buffer

    'threads
    Private WithEvents tmAppExitTimer As New System.Windows.Forms.Timer

    'These objects are exposed when working with no job present
    Public Container_DefaultJob As JobDefault
    ''' <summary>
    ''' These records describe the state used when no job is loaded.
    ''' </summary>
    Public Container_JobRecord As JobRecord
    Public Container_PartRecord As PartRecord
    Public Container_LabelCaptions As LabelCaption

    'singleton
    Public SysDef As SystemDefault


    'Entity List Objects
    'Parent Lists- child lists being detailed with their parent lists
    Public Entity_List_DynamicVariables As DynVar_List
    ''' <summary>
    ''' The list fields below are not created by New here; the constructors call InitObjects before
    ''' any load so they are not Nothing when filled.
    ''' </summary>
    Public Entity_List_DefaultDynamicVariables As DefaultDynVar_List
    Public Entity_List_JobRecord As JobRecord_List
    Public Entity_List_PartRecord As PartRecord_List

    'stand alone
    Public Entity_List_OutsideLayers As OutsideLayers_List
    Public Entity_List_InsideLayers As InsideLayers_List
    Public Entity_List_ExcludeLayers As ExcLayer_List
    Public Entity_List_IncludeLayer As IncLayer_List
    Public Entity_List_WizFormats As WizFormats_List
    Public Entity_List_FolderStructures As FolderStructures_List
    Public Entity_List_tagVar As TagVar_List
    Public Entity_List_Scrap As Scrap_List
    ''' <summary>
    ''' A plain generic list, unlike the dedicated list classes around it.
    ''' </summary>
    Public Entity_List_SysVarChangedEntry As List(Of SysVarChangedEntry)
    Public Entity_List_BatchList As BatchList_List
    Public Entity_List_SystemDefaults As SystemDefault_List
    Public Entity_List_UserButtons As UserButton_List

    ''' <summary>
    ''' Primary and secondary knowledge blocks share one list type but are held as separate
    ''' instances.
    ''' </summary>
    Public Entity_List_PrimaryKnowledgeBlocks As KnowledgeBlock_List
    Public Entity_List_SecondaryKnowledgeBlocks As KnowledgeBlock_List
    Public Entity_List_MaterialTypes As MaterialType_List


    ''' <summary>
    ''' File name lists filled by the knowledge, DoIt and post loaders during LoadSystemWideTables.
    ''' </summary>
    Public KnowledgeDrawingList As New List(Of String)
    Public DoItFileList As New List(Of String)
    Public PostFileList As New List(Of String)

    ''' <summary>
    ''' Filled by PopulateMaterialListForDropDowns in the sort order chosen from SysDef.MatDescCode.
    ''' </summary>
    Public MaterialSelectionList As New Material_Short_List  'list of mat_ShortDesc
    ''' <summary>
    ''' A separate instance from MaterialSelectionList, so each can be bound and sorted on its own.
    ''' </summary>
    Public MaterialSelectionListPartsGrid As New Material_Short_List  'list of mat_ShortDesc
    Public EntityRecordLockStatus As EntityRollBackState   'Entity object preserving all values before modifictions

    ''' <summary>
    ''' The full start-up path: the schema check may run the script with the caller's auto-version
    ''' choice, and the material conversion runs only after a version change that loaded cleanly.
    ''' </summary>
    Public Sub New(bAutoVersionDB As Boolean, ByRef bDatabaseVersionCheckHasAlreadyOccured As Boolean, psDatabaseConnectionString As String, bCheckSchema As Boolean)
        Try
            bsGlobals.objCommonSettings = New valtaVan.clsSettings
            bsGlobals.objExceptHandle = New rcGlobalExceptionHandler.clsExceptionHandler(bsGlobals.objCommonSettings.SuppressErrorDialogs)
            bsGlobals.DatabaseVersionInfo = New clsDBVersionInfo
            ' Each constructor clears the rollback snapshot, so a new instance never starts with a
            ' record marked as locked.
            EntityRecordLockStatus = Nothing
            ' The database context goes in a shared global, so building a second instance replaces
            ' the context that all other code uses.
            bsGlobals.AutomationDB = New CurrentDatabase(psDatabaseConnectionString, True)
            If bsGlobals.objCommonSettings.DynamicProxyEnabled Then
                SetGenerateProxyEntitiesFlag(True)
            Else
                SetGenerateProxyEntitiesFlag(False)
            End If
            ' The structure-check value is stored under the connection string itself as the value
            ' name, so each database keeps its own record of the last version checked.
            Dim sStructureCheckVersion As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager\ConnectionStrings_StructureCheck", psDatabaseConnectionString, "0"))
            ' Registry.GetValue returns Nothing, not the default, when the key itself is missing,
            ' so the key is created with "0" and read again.
            If sStructureCheckVersion Is Nothing Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager\ConnectionStrings_StructureCheck", psDatabaseConnectionString, "0")
                sStructureCheckVersion = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager\ConnectionStrings_StructureCheck", psDatabaseConnectionString, "0"))
            End If
            ' Missing values default to "0"; with both at "0" the versions match and no schema
            ' script runs.
            Dim sCurrentVersion As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\", "CurrentVersion", "0"))
            Dim bContinue As Boolean = True
            ' AndAlso short-circuits, so the schema script runs only when checking is requested
            ' and the two versions differ; its ReturnStatus decides whether loading continues.
            If bCheckSchema AndAlso sStructureCheckVersion.ToUpper() <> sCurrentVersion.ToUpper() AndAlso Not SchemaModifier.ExecuteDatabaseSchemaScript(bAutoVersionDB, bDatabaseVersionCheckHasAlreadyOccured, sCurrentVersion, psDatabaseConnectionString).ReturnStatus Then
                ' On a failed script the timer is started and bContinue is cleared, so nothing
                ' below loads.
                tmAppExitTimer.Interval = 75
                tmAppExitTimer.Start()
                bContinue = False
            End If
            If bContinue Then
                InitObjects()
                CreateMachinesDB()
                ' First throws when the stored procedure returns no rows; the Catch then reports
                ' it and the tables are left unloaded.
                SysDef = bsGlobals.AutomationDB.sp_SystemDefaults_SelectAll().ToList().First()
                ' Must come after SysDef is set, because this method copies SysDef into the
                ' defaults list and reads MatDescCode.
                LoadSystemWideTables()
                ' Repeats the version comparison, which is still true only when the script above
                ' succeeded, so materials are converted once per version change.
                If bCheckSchema AndAlso sStructureCheckVersion.ToUpper() <> sCurrentVersion.ToUpper() Then
                    UpdateMaterialDescToMaterialID()
                End If
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to the database context, which handles only entities already tracked as modified.
    ''' </summary>
    Public Sub RejectOnlyModifiedEntities()
        bsGlobals.AutomationDB.RejectModifiedChanges()
    End Sub

    ''' <summary>
    ''' Like the first constructor, but always passes False for auto-versioning, waits 250 ms
    ''' instead of 75 ms before exit, and never runs the material conversion.
    ''' </summary>
    Public Sub New(ByRef bDatabaseVersionCheckHasAlreadyOccured As Boolean, psDatabaseConnectionString As String, bCheckSchema As Boolean, bIsTransiant As Boolean)
        Try
            bsGlobals.objCommonSettings = New valtaVan.clsSettings
            bsGlobals.objExceptHandle = New rcGlobalExceptionHandler.clsExceptionHandler(bsGlobals.objCommonSettings.SuppressErrorDialogs)
            bsGlobals.DatabaseVersionInfo = New clsDBVersionInfo
            EntityRecordLockStatus = Nothing
            bsGlobals.AutomationDB = New CurrentDatabase(psDatabaseConnectionString, True)
            If bsGlobals.objCommonSettings.DynamicProxyEnabled Then
                SetGenerateProxyEntitiesFlag(True)
            Else
                SetGenerateProxyEntitiesFlag(False)
            End If
            Dim bContinue As Boolean = True
            ' The If operator replaces a Nothing result from a missing key with "0" in memory
            ' only, without writing it to the registry as the first constructor does.
            Dim sStructureCheckVersion As String = CStr(If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager\ConnectionStrings_StructureCheck", psDatabaseConnectionString, "0"), "0"))
            Dim sCurrentVersion As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM\", "CurrentVersion", "0"))
            If bCheckSchema AndAlso sStructureCheckVersion.ToUpper() <> sCurrentVersion.ToUpper() AndAlso Not SchemaModifier.ExecuteDatabaseSchemaScript(False, bDatabaseVersionCheckHasAlreadyOccured, sCurrentVersion, psDatabaseConnectionString).ReturnStatus Then
                tmAppExitTimer.Interval = 250
                tmAppExitTimer.Start()
                bContinue = False
            End If
            If bContinue Then
                InitObjects()
                CreateMachinesDB()
                SysDef = bsGlobals.AutomationDB.sp_SystemDefaults_SelectAll().ToList().First()
                LoadSystemWideTables()
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Loads the job-run subset and then one job with all its child records, ordered by part
    ''' number; it skips any schema check.
    ''' </summary>
    Public Sub New(psDatabaseConnectionString As String, psJobGUID As String, psZALRELIOSerial As String, psApplicationAndVersion As String)
        Try
            bsGlobals.objCommonSettings = New valtaVan.clsSettings
            bsGlobals.objExceptHandle = New rcGlobalExceptionHandler.clsExceptionHandler(bsGlobals.objCommonSettings.SuppressErrorDialogs)
            bsGlobals.DatabaseVersionInfo = New clsDBVersionInfo
            EntityRecordLockStatus = Nothing
            bsGlobals.AutomationDB = New CurrentDatabase(psDatabaseConnectionString, True)
            If bsGlobals.objCommonSettings.DynamicProxyEnabled Then
                SetGenerateProxyEntitiesFlag(True)
            Else
                SetGenerateProxyEntitiesFlag(False)
            End If
            InitObjects()
            ' This and the fourth constructor read defaults through spGetSystemDefaults before
            ' CreateMachinesDB, while the first two use sp_SystemDefaults_SelectAll after it.
            SysDef = bsGlobals.AutomationDB.spGetSystemDefaults().ToList().First()
            CreateMachinesDB()
            ' Loaded before the job so the layer lists, sequence tasks and machine data exist when
            ' its records are read.
            LoadJobRunRelatedTables()
            Job_Function_GetJobRecordAndAllChildRecords(psJobGUID, False, PartRecord_List.SortFields.PartNum)
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Loads all system-wide tables with no schema or version check.
    ''' </summary>
    Public Sub New(psDatabaseConnectionString As String, psZALRELIOSerial As String, psApplicationAndVersion As String)
        Try
            bsGlobals.objCommonSettings = New valtaVan.clsSettings
            bsGlobals.objExceptHandle = New rcGlobalExceptionHandler.clsExceptionHandler(bsGlobals.objCommonSettings.SuppressErrorDialogs)
            bsGlobals.DatabaseVersionInfo = New clsDBVersionInfo
            EntityRecordLockStatus = Nothing
            bsGlobals.AutomationDB = New CurrentDatabase(psDatabaseConnectionString, True)
            If bsGlobals.objCommonSettings.DynamicProxyEnabled Then
                SetGenerateProxyEntitiesFlag(True)
            Else
                SetGenerateProxyEntitiesFlag(False)
            End If
            InitObjects()
            SysDef = bsGlobals.AutomationDB.spGetSystemDefaults().ToList().First()
            CreateMachinesDB()
            LoadSystemWideTables()
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    Private Sub LoadUserButtons()
        Try
            ' SetList replaces the list contents with the stored procedure result rather than
            ' appending.
            Entity_List_UserButtons.SetList = bsGlobals.AutomationDB.spGetUserButtons().ToList()
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    Public Function dbVersioncheck() As Boolean
        ' Passes True through to the schema modifier's version check and returns its result
        ' unchanged.
        Return SchemaModifier.dbVersioncheck(True)
    End Function

    ''' <summary>
    ''' The Object argument is converted with CStr and sent as one SQL command through the context;
    ''' errors are reported, not thrown, so callers get no failure signal.
    ''' </summary>
    Public Sub ExecuteAdhocQuery(psSQLStatement As Object)
        Try
            bsGlobals.AutomationDB.Database.ExecuteSqlCommand(CStr(psSQLStatement))
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Loads in a fixed order and stops at the first exception, so later lists stay as they were
    ''' before the call.
    ''' </summary>
    Public Sub LoadSystemWideTables()
        Try
            ' The two root-folder stored procedures run before the lists are read, so the folder
            ' lists load the values they set.
            bsGlobals.AutomationDB.spUpdateJobRecordRootFolder()
            bsGlobals.AutomationDB.spUpdateFolderStructureRootFolder()
            ' Clearing first keeps a single entry, the current SysDef, even when this method is
            ' called again.
            Entity_List_SystemDefaults.Clear()
            Entity_List_SystemDefaults.Add(SysDef)
            LoadDefaultJob()
            LoadWizFormats()
            Ancillary_List_Functions_LoadKnowledges()
            Ancillary_List_Functions_LoadDoits()
            Ancillary_List_Functions_LoadPosts()
            Ancillary_List_Functions_LoadLabelCaptions()
            Ancillary_List_Functions_LoadOutsideLayers()
            Ancillary_List_Functions_LoadExcludeLayers()
            Ancillary_List_Functions_LoadInsideLayers()
            Ancillary_List_Functions_LoadLabelCaption()
            Ancillary_List_Functions_LoadFolderStructures()
            Ancillary_List_Functions_LoadMaterialTypes()
            LoadSequenceTasks()
            LoadUserButtons()
            ' MatDescCode 1 sorts the drop-down materials by code; any other value, for example 0
            ' or 2, sorts them by description.
            If SysDef.MatDescCode = 1 Then
                PopulateMaterialListForDropDowns(valtaVan.clsGlobalEnums.enumMatSortOrder.MatCode)
            Else
                PopulateMaterialListForDropDowns(valtaVan.clsGlobalEnums.enumMatSortOrder.MatDesc)
            End If
            ' Machine tables and time data load last.
            ReInitMachineTable()
            InitialMachineTimeData()
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' The smaller set needed to run a job: the three layer lists, the sequence tasks and the
    ''' machine data, without defaults, formats, captions, folders, materials or buttons.
    ''' </summary>
    Public Sub LoadJobRunRelatedTables()
        Try
            Ancillary_List_Functions_LoadOutsideLayers()
            Ancillary_List_Functions_LoadExcludeLayers()
            Ancillary_List_Functions_LoadInsideLayers()
            LoadSequenceTasks()
            ReInitMachineTable()
            InitialMachineTimeData()
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

End Class
