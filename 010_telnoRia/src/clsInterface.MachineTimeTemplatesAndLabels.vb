' Groups several data helpers of the shared clsInterface object. Label configurations, their job
' associations and multi-post templates are read and written through AutomationDB calls.
' Machine-time parameters round-trip between the MachineTimeParameters property and
' MachinesTimeData.xml in the ZALRELIOWork folder. Write helpers report a clsReturnValueBase whose
' ReturnStatus goes False when the call throws, after the exception is handed to objExceptHandle;
' list readers return Nothing instead of an empty list. Two maintenance routines rewrite stored
' data in place: one re-checks every label configuration against its templates, the other turns
' material descriptions into material IDs.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports rcGlobalExceptionHandler.clsGlobalExceptionHandler.ExceptionTypes
Imports telnoRia.CommonEnumerations
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Data.Entity.Core.Objects

Partial Public Class clsInterface
    Implements INotifyPropertyChanged



    ''' <summary>
    ''' Plain holder of public fields with no logic of its own; every field starts as Nothing or 0
    ''' until a caller sets it.
    ''' </summary>
    Public Class AcadListItem
        Public AcadVersion As String
        Public Year As Integer
        Public Id As String
        Public registryLocation As String
        Public exeLocation As String
    End Class

    ''' <summary>
    ''' One Boolean flag per named entity set. Because this is a Structure, assigning it copies
    ''' every flag, so a saved snapshot is not changed by later edits to the variable it came from.
    ''' </summary>
    Public Structure EntityRollBackState
        Public AuditTrail As Boolean
        Public BatchedJobs As Boolean
        Public BatchList As Boolean
        Public DefaultDynVars As Boolean
        Public DynVars As Boolean
        Public ExcLayer As Boolean
        Public FolderStructure As Boolean
        Public IncLayer As Boolean
        Public JobDefaults As Boolean
        Public JobRecord As Boolean
        Public LabelCaptions As Boolean
        Public Labels As Boolean
        Public LimitCheckerResults As Boolean
        Public LogEntry As Boolean
        Public MatCrossRef As Boolean
        Public Materials As Boolean
        Public MergedJobs As Boolean
        Public MergeList As Boolean
        Public OutsideLayers As Boolean
        Public PartRecord As Boolean
        Public ReserverWords As Boolean
        Public Scrap As Boolean
        Public SystemDefaults As Boolean
        Public SysVarChangedEntries As Boolean
        Public TagVars As Boolean
        Public TagVarsTemp As Boolean
        Public UserButtons As Boolean
        Public WizFormat As Boolean
    End Structure

    ''' <summary>
    ''' Payload for JobLockedEventHandler. LockedAt is a String rather than a date, so its format is
    ''' whatever the code filling it writes.
    ''' </summary>
    Public Structure JobLockedData
        Public JobName As String
        Public LockedBy As String
        Public LockedAt As String
    End Structure

    ''' <summary>
    ''' Loads every label configuration, passes each one through the template check and writes it
    ''' back with LabelConfiguration_UpdateLabelConfiguration. A Nothing or empty list does nothing.
    ''' The update result is not inspected, so one failed save is only reported by the update helper
    ''' and the loop goes on to the next label.
    ''' </summary>
    Public Sub ConvertLabelConfigurationData()
        Dim labels As List(Of LabelConfiguration) = LabelConfiguration_GetAllLabelConfigs()
        If labels IsNot Nothing AndAlso labels.Count > 0 Then
            For Each curLabel As LabelConfiguration In labels
                LabelConfigurationHelper.CheckLabelTemplatesAgainstLabelConfiguration(curLabel)
                LabelConfiguration_UpdateLabelConfiguration(curLabel)
            Next
        End If
    End Sub

#Region " Machine Time Data Function & Procedures "

    ''' <summary>
    ''' Resets MachineTimeParameters to a fresh MachineTimeData before reading. A missing file, or
    ''' one that fails to deserialize, therefore leaves those defaults in place. The inner Try
    ''' swallows read errors silently, so only a failure creating the default object reaches the
    ''' outer handler.
    ''' </summary>
    Public Sub InitialMachineTimeData()

        Try
            MachineTimeParameters = New MachineTimeData()
            Try

                ' The same file path is built in SaveMachineTimeData, so the two must change
                ' together or saved data will not be found on the next load.
                Dim szr As New XmlSerializer(GetType(MachineTimeData))
                If File.Exists(objCommonSettings.ZALRELIOWork & "\MachinesTimeData.xml") Then

                    Using reader As TextReader = New StreamReader(objCommonSettings.ZALRELIOWork & "\MachinesTimeData.xml")
                        ' The property is assigned only after Deserialize returns, so a half-read
                        ' file never replaces the defaults.
                        MachineTimeParameters = CType(szr.Deserialize(reader), MachineTimeData)
                    End Using
                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub


    ''' <summary>
    ''' Writes the current MachineTimeParameters to the same XML file, creating it or replacing its
    ''' contents. The serializer is built outside the Try, so an exception from its construction
    ''' goes to the caller instead of objExceptHandle.
    ''' </summary>
    Public Sub SaveMachineTimeData()

        Dim ser As New XmlSerializer(GetType(MachineTimeData))
        Try
            Using writer As TextWriter = New StreamWriter(objCommonSettings.ZALRELIOWork & "\MachinesTimeData.xml")
                ser.Serialize(writer, MachineTimeParameters)
            End Using

        Catch ex As Exception
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Converts material references from description text to material IDs in two passes. In the
    ''' first pass, each job is converted only when the DefaultMaterial on its listed row matches an
    ''' existing material description. The job record fetched by GUID is then rewritten with the
    ''' matching ID and saved inside the loop. The same test is then applied to the SysDef and
    ''' default-job fields.
    ''' </summary>
    Private Sub UpdateMaterialDescToMaterialID()

        For Each objrc As spGetJobRecords_Result In Job_Function_ReturnJobList().ToList()
            Dim jobrecord As JobRecord = Job_Function_GetJobRecordByGUID(objrc.JobGUID)
            If jobrecord IsNot Nothing Then
                If Material_Function_DoesExist_By_MatDesc(objrc.DefaultMaterial) Then
                    jobrecord.DefaultMaterial = Material_Function_Return_MaterialId_from_Description(jobrecord.DefaultMaterial)
                    Job_Function_UpdateJobRecord(jobrecord)
                End If
            End If
        Next

        If Material_Function_DoesExist_By_MatDesc(SysDef.DefaultMaterial) Then
            SysDef.DefaultMaterial = Material_Function_Return_MaterialId_from_Description(SysDef.DefaultMaterial)
        End If
        If Material_Function_DoesExist_By_MatDesc(SysDef.DefMatNewMaterials) Then
            SysDef.DefMatNewMaterials = Material_Function_Return_MaterialId_from_Description(SysDef.DefMatNewMaterials)
        End If
        If Material_Function_DoesExist_By_MatDesc(Container_DefaultJob.DefaultMaterial) Then
            Container_DefaultJob.DefaultMaterial = Material_Function_Return_MaterialId_from_Description(Container_DefaultJob.DefaultMaterial)
        End If

        ' In the second pass, any default that still does not resolve to a material falls back to
        ' the first material's ID. A value such as "Steel" makes CLng throw, and the Catch assigns
        ' the fallback. A numeric value whose lookup has ReturnStatus False is replaced the same
        ' way. CLng also rounds a string such as "12.6" to 13 before the lookup.
        Dim defaultmaterial As Material = Material_Function_GetEntity_First_Material()
        Try
            If Material_Function_GetEntity_Using_MaterialID(CLng(SysDef.DefaultMaterial)).ReturnStatus = False Then
                SysDef.DefaultMaterial = defaultmaterial.MaterialID
            End If
        Catch
            SysDef.DefaultMaterial = defaultmaterial.MaterialID
        End Try

        Try
            If Material_Function_GetEntity_Using_MaterialID(CLng(SysDef.DefMatNewMaterials)).ReturnStatus = False Then
                SysDef.DefMatNewMaterials = defaultmaterial.MaterialID
            End If
        Catch
            SysDef.DefMatNewMaterials = defaultmaterial.MaterialID
        End Try

        Try
            If Material_Function_GetEntity_Using_MaterialID(CLng(Container_DefaultJob.DefaultMaterial)).ReturnStatus = False Then
                Container_DefaultJob.DefaultMaterial = defaultmaterial.MaterialID
            End If
        Catch
            Container_DefaultJob.DefaultMaterial = defaultmaterial.MaterialID
        End Try

        ' This is the only save call after the SysDef and Container_DefaultJob assignments; job
        ' records were already saved one by one in the loop.
        Call SaveChanges(System.Reflection.MethodInfo.GetCurrentMethod().Name)

    End Sub

#Region " Multi Post Templates "
    ''' <summary>
    ''' Returns Nothing, not an empty list, when the job has no templates, so callers must test for
    ''' Nothing before using Count or iterating.
    ''' </summary>
    Public Function MultiPostTemplates_GetTemplatesByJobGUID(psJobGUID As String) As List(Of MultiPostTemplate)

        Dim listMultipostTemplates As List(Of MultiPostTemplate) = AutomationDB.sp_MultiPostTemplate_SelectAll_By_Job(psJobGUID).ToList()

        If listMultipostTemplates.Count > 0 Then
            Return listMultipostTemplates
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Same Nothing-on-empty rule as the per-job query, applied to every template.
    ''' </summary>
    Public Function MultiPostTemplates_GetAllTemplates() As List(Of MultiPostTemplate)

        Dim listMultipostTemplates As List(Of MultiPostTemplate) = AutomationDB.spGetMultiPostTemplate().ToList()

        If listMultipostTemplates.Count > 0 Then
            Return listMultipostTemplates
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' ReturnStatus is set True before the call and stays True only if the call returns without
    ''' throwing. ReturnInteger carries whatever the AutomationDB call returns. ReturnStatusMessage
    ''' is empty on both paths, so callers must branch on ReturnStatus.
    ''' </summary>
    Public Function MultiPostTemplates_UpdateMultiPostTemplates(labelConfig As MultiPostTemplate) As clsReturnValueBase
        Dim returnvalue As New clsReturnValueBase
        Try
            returnvalue.ReturnStatus = True
            returnvalue.ReturnStatusMessage = ""
            returnvalue.ReturnInteger = AutomationDB.spUpdateMultiPostTemplate(labelConfig)
        Catch ex As Exception
            returnvalue.ReturnStatus = False
            returnvalue.ReturnStatusMessage = ""
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try
        Return returnvalue
    End Function

    ''' <summary>
    ''' Same result pattern as the update. The whole template object is passed to the insert call.
    ''' </summary>
    Public Function MultiPostTemplates_InsertMultiPostTemplates(multipostTemplate As MultiPostTemplate) As clsReturnValueBase
        Dim returnvalue As New clsReturnValueBase
        Try
            returnvalue.ReturnStatus = True
            returnvalue.ReturnStatusMessage = ""
            returnvalue.ReturnInteger = AutomationDB.spInsertMultiPostTemplate(multipostTemplate)
        Catch ex As Exception
            returnvalue.ReturnStatus = False
            returnvalue.ReturnStatusMessage = ""
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try
        Return returnvalue
    End Function

    ''' <summary>
    ''' Only PrimGUID is sent. A Nothing argument raises NullReferenceException inside the Try,
    ''' which is caught and yields ReturnStatus False.
    ''' </summary>
    Public Function MultiPostTemplates_DeleteMultiPostTemplates(labelConfig As MultiPostTemplate) As clsReturnValueBase
        Dim returnvalue As New clsReturnValueBase
        Try
            returnvalue.ReturnStatus = True
            returnvalue.ReturnStatusMessage = ""
            returnvalue.ReturnInteger = AutomationDB.spDeleteMultiPostTemplate(labelConfig.PrimGUID)
        Catch ex As Exception
            returnvalue.ReturnStatus = False
            returnvalue.ReturnStatusMessage = ""
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try
        Return returnvalue
    End Function
#End Region

    ''' <summary>
    ''' Signatures for the class's notifications. Only the job-locked one carries data, and it
    ''' receives a JobLockedData copy because that type is a Structure.
    ''' </summary>
    Public Delegate Sub JobLockedEventHandler(objJobLockedInfo As JobLockedData)
    Public Delegate Sub JobUnlockedEventHandler()

    Public Delegate Sub UpdateDateModifiedEventHandler()

    Public Delegate Sub RecreateContextObjectCompleteEventHandler()
    Public Delegate Sub RecreateContextObjectStartEventHandler()

    Public Delegate Sub ShutdownEventHandler()

#Region " Label Configuration "
    ''' <summary>
    ''' Used by ConvertLabelConfigurationData for every label. Follows the same ReturnStatus,
    ''' ReturnInteger and empty-message pattern as the template helpers.
    ''' </summary>
    Public Function LabelConfiguration_UpdateLabelConfiguration(labelConfig As LabelConfiguration) As clsReturnValueBase
        Dim returnvalue As New clsReturnValueBase
        Try
            returnvalue.ReturnStatus = True
            returnvalue.ReturnStatusMessage = ""
            returnvalue.ReturnInteger = AutomationDB.spUpdateLabelConfiguration(labelConfig)
        Catch ex As Exception
            returnvalue.ReturnStatus = False
            returnvalue.ReturnStatusMessage = ""
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try
        Return returnvalue
    End Function

    ''' <summary>
    ''' Inserts the whole configuration object. Failures are caught, reported and returned as
    ''' ReturnStatus False.
    ''' </summary>
    Public Function LabelConfiguration_InsertLabelConfiguration(labelConfig As LabelConfiguration) As clsReturnValueBase
        Dim returnvalue As New clsReturnValueBase
        Try
            returnvalue.ReturnStatus = True
            returnvalue.ReturnStatusMessage = ""
            returnvalue.ReturnInteger = AutomationDB.spInsertLabelConfiguration(labelConfig)
        Catch ex As Exception
            returnvalue.ReturnStatus = False
            returnvalue.ReturnStatusMessage = ""
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try
        Return returnvalue
    End Function

    ''' <summary>
    ''' Deletes by PrimGUID only. A Nothing argument fails inside the Try and comes back as
    ''' ReturnStatus False.
    ''' </summary>
    Public Function LabelConfiguration_DeleteLabelConfiguration(labelConfig As LabelConfiguration) As clsReturnValueBase
        Dim returnvalue As New clsReturnValueBase
        Try
            returnvalue.ReturnStatus = True
            returnvalue.ReturnStatusMessage = ""
            returnvalue.ReturnInteger = AutomationDB.spDeleteLabelConfiguration(labelConfig.PrimGUID)
        Catch ex As Exception
            returnvalue.ReturnStatus = False
            returnvalue.ReturnStatusMessage = ""
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try
        Return returnvalue
    End Function

    ''' <summary>
    ''' Updates one job-to-label-configuration link, using the same result pattern as the other
    ''' write helpers.
    ''' </summary>
    Public Function LabelAssoc_UpdateLabelAssoc(labelAssoc As XREF_JobRecord_LabelConfiguration) As clsReturnValueBase
        Dim returnvalue As New clsReturnValueBase
        Try
            returnvalue.ReturnStatus = True
            returnvalue.ReturnStatusMessage = ""
            returnvalue.ReturnInteger = AutomationDB.spUpdateXREF_JobRecord_LabelConfiguration(labelAssoc)
        Catch ex As Exception
            returnvalue.ReturnStatus = False
            returnvalue.ReturnStatusMessage = ""
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try
        Return returnvalue
    End Function

    ''' <summary>
    ''' Inserts a new job-to-label-configuration link; the ReturnInteger value is passed straight
    ''' back from AutomationDB.
    ''' </summary>
    Public Function LabelAssoc_InsertLabelAssoc(labelAssoc As XREF_JobRecord_LabelConfiguration) As clsReturnValueBase
        Dim returnvalue As New clsReturnValueBase
        Try
            returnvalue.ReturnStatus = True
            returnvalue.ReturnStatusMessage = ""
            returnvalue.ReturnInteger = AutomationDB.spInsertXREF_JobRecord_LabelConfiguration(labelAssoc)
        Catch ex As Exception
            returnvalue.ReturnStatus = False
            returnvalue.ReturnStatusMessage = ""
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try
        Return returnvalue
    End Function

    ''' <summary>
    ''' Unlike the other delete helpers, this one takes the association GUID string directly instead
    ''' of an entity.
    ''' </summary>
    Public Function LabelAssoc_DeleteAssoc(labelAssocGUID As String) As clsReturnValueBase
        Dim returnvalue As New clsReturnValueBase
        Try
            returnvalue.ReturnStatus = True
            returnvalue.ReturnStatusMessage = ""
            returnvalue.ReturnInteger = AutomationDB.spDeleteXREF_JobRecord_LabelConfiguration(labelAssocGUID)
        Catch ex As Exception
            returnvalue.ReturnStatus = False
            returnvalue.ReturnStatusMessage = ""
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodInfo.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodInfo.GetCurrentMethod().Name, False, ""))
        End Try
        Return returnvalue
    End Function

    ''' <summary>
    ''' When several configurations share the name, only the first row returned is used. No match
    ''' gives Nothing.
    ''' </summary>
    Public Function LabelConfiguration_GetConfigByName(name As String) As LabelConfiguration
        Dim labels As List(Of LabelConfiguration) = AutomationDB.sp_SelectConfigByName(name).ToList()
        If labels IsNot Nothing AndAlso labels.Count > 0 Then
            Return labels(0)
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing, not an empty list, when the job has no label associations.
    ''' </summary>
    Public Function LabelAssoc_LabelAssocByJobGUID(jobGUID As String) As List(Of XREF_JobRecord_LabelConfiguration)
        Dim labelAssoc As List(Of XREF_JobRecord_LabelConfiguration) = AutomationDB.sp_XREF_SelectAssocByJobGUID(jobGUID).ToList()
        If labelAssoc IsNot Nothing AndAlso labelAssoc.Count > 0 Then
            Return labelAssoc
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing, not an empty list, when no job references the configuration.
    ''' </summary>
    Public Function LabelAssoc_LabelAssocByConfigGUID(configGUID As String) As List(Of XREF_JobRecord_LabelConfiguration)
        Dim labelAssocByConfig As List(Of XREF_JobRecord_LabelConfiguration) = AutomationDB.sp_XREF_SelectAssocByConfigGUID(configGUID).ToList()
        If labelAssocByConfig IsNot Nothing AndAlso labelAssocByConfig.Count > 0 Then
            Return labelAssocByConfig
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first matching row, or Nothing when the GUID matches no configuration.
    ''' </summary>
    Public Function LabelConfiguration_GetConfigByConfigGUID(configGUID As String) As LabelConfiguration
        Dim labels As List(Of LabelConfiguration) = AutomationDB.sp_LabelConfiguration_GetConfigByConfigGUID(configGUID).ToList()
        If labels IsNot Nothing AndAlso labels.Count > 0 Then
            Return labels(0)
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Converts the call's integer result to a Boolean: any nonzero value, such as 3 or -1, gives
    ''' True, and 0 gives False.
    ''' </summary>
    Public Function LabelAssoc_DeleteAllAssociationsByLabelConfig(configGUID As String) As Boolean
        Return (AutomationDB.sp_XREF_DeleteAllAssocByConfigGUID(configGUID) <> 0)
    End Function

    ''' <summary>
    ''' The timer is stopped before raising Shutdown, so the tick cannot fire again while handlers
    ''' run. ShutdownTimerHasFired is set only after RaiseEvent returns, so Shutdown handlers still
    ''' see it as False.
    ''' </summary>
    Private Sub tmAppExitTimer_Tick(sender As Object, e As EventArgs) Handles tmAppExitTimer.Tick
        tmAppExitTimer.Stop()
        RaiseEvent Shutdown()
        ShutdownTimerHasFired = True
    End Sub
#End Region

End Class
