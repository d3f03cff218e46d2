' Material lookups, edits and list queries for clsInterface, each a thin wrapper around a stored
' procedure on bsGlobals.AutomationDB, plus one job lookup by name. Single-value lookups turn the
' procedure's rows into an ID, code, description or existence flag, with -1 or an empty string as
' the not-found result. SysDef.MatDescCode decides whether a material is shown by its description
' or by its code. Edits report success through ReturnStatus on a clsReturnValueBase or Material,
' and list methods wrap rows in Material_List, Material_Short_List or Ardis_Export_List, returning
' Nothing on error. Every Catch block reports through bsGlobals.objExceptHandle with the current
' type and method names instead of rethrowing.
Imports valtaVan
Imports System.ComponentModel
Imports rcGlobalExceptionHandler
Imports valtaVan.clsGlobalEnums
Partial Public Class clsInterface
    Implements INotifyPropertyChanged
    'Material


    Public Function Material_Function_Return_MaterialID_from_MatDesc(ByVal MatDesc As String) As Long
        ' The procedure runs before the Try, so an exception from the query itself is not handled
        ' here and goes to the caller; only the conversion below is covered by the handler.
        Dim lstMaterialId As List(Of Long?) = bsGlobals.AutomationDB.sp_Materials_GetIDFromDesc(MatDesc).ToList
        Dim lngMaterialID As Long

        Try
            If lstMaterialId.Count > 0 Then
                ' Only the first matching ID is used when several rows share the description. The
                ' entry is a Long? narrowed to Long, so a null first entry throws, is reported,
                ' and the method then returns the default 0 rather than -1.
                lngMaterialID = lstMaterialId.First
            Else
                ' -1 is the not-found value callers test for; for example, an unknown description
                ' gives an empty list, so Count is 0 and -1 is returned.
                lngMaterialID = -1
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return lngMaterialID

    End Function

    Public Function Material_Function_Return_MaterialID_from_MatCode(ByVal MatCode As String) As Long
        ' Same shape as the description lookup: the query runs outside the Try, and an exception
        ' from it reaches the caller.
        Dim lstMaterialId As List(Of Long?) = bsGlobals.AutomationDB.sp_Materials_GetIDFromCode(MatCode).ToList
        Dim lngMaterialID As Long

        Try
            If lstMaterialId.Count > 0 Then
                ' When several rows match the code, the first ID wins; a null entry fails the Long
                ' conversion and leaves the default 0.
                lngMaterialID = lstMaterialId.First
            Else
                ' An unknown code gives -1, the same not-found value as the description lookup.
                lngMaterialID = -1
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return lngMaterialID

    End Function


    ''' <summary>
    ''' Starts at -1 so that an exception thrown by the inner lookup, including one from its query,
    ''' is reported here and still yields the not-found value.
    ''' </summary>
    Public Function Material_Function_Return_MaterialId_from_Description(ByVal pstrMatDesc As String) As Long
        Dim lngMatID As Long = -1
        Try
            lngMatID = Material_Function_Return_MaterialID_from_MatDesc(pstrMatDesc)
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return lngMatID
    End Function

    ''' <summary>
    ''' Wraps the code lookup in a clsReturnValueBase, so callers can tell a failed call
    ''' (ReturnStatus False) apart from a successful lookup that returned an empty code.
    ''' </summary>
    Public Function Material_Function_Return_MatCode_from_MatDesc_Dup(ByVal pstrMaterialDesc As String) As clsReturnValueBase
        Dim objval As New clsReturnValueBase
        Try
            ' Status is set True before the call and switched back to False in the Catch, so it
            ' ends False only when the lookup throws.
            objval.ReturnStatus = True
            objval.ReturnValueString = Material_Function_Return_MatCode_from_MatDesc(pstrMaterialDesc)
        Catch ex As Exception
            objval.ReturnStatus = False
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return objval
    End Function

    Public Function Material_Function_Return_Attribute1_from_MatDesc(ByVal psMatDesc As String) As String
        Dim strAttribute1 As String = ""

        Try
            ' The entity lookup reports its own outcome through ReturnStatus; when it is False,
            ' Attribute1 is not read and the empty string stands.
            Dim othermat As Material = Material_Function_GetEntity_Using_BothCodeAndDesc(psMatDesc)
            If othermat.ReturnStatus Then
                ' CheckNull is given the string type and an empty-string fallback, so a material
                ' with no Attribute1 yields "".
                strAttribute1 = CStr(bsGlobals.objCommonSettings.CheckNull(othermat.Attribute1, nVarType.vrstring, ""))
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return strAttribute1
    End Function

    Public Function Material_Function_Return_MatDesc_from_MaterialID(ByVal pintMaterialId As Integer) As String

        Dim strMatDesc As String = ""
        Try
            ' The entity is fetched whatever the display mode is; if that fetch throws or returns
            ' Nothing, the Catch reports it and "" is returned.
            Dim dbM As Material = Material_Function_GetEntity_Using_MaterialID(pintMaterialId)

            ' SysDef.MatDescCode picks the text shown for a material: 0 gives the description and
            ' 1 gives the code. For example, with mode 1 a material whose code is "A1" is shown as
            ' "A1" even when its description differs.
            If SysDef.MatDescCode = 0 Then
                strMatDesc = dbM.MatDesc

            ElseIf SysDef.MatDescCode = 1 Then
                strMatDesc = dbM.MatCode
            Else
                ' Any other mode value gives an empty string rather than either field.
                strMatDesc = ""
            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return strMatDesc
    End Function

    Public Function Material_Function_Return_MatDesc_from_MatCode_dup(ByVal pstrMaterialCode As String) As String
        ' Declared without a value, so if the lookup below throws, Nothing is returned instead of
        ' "".
        Dim strMatDesc As String

        Try

            ' Mirrors the ID-based lookup: in mode 0 the description is looked up from the code,
            ' and in mode 1 the code is already the text to show, so it is returned unchanged
            ' without a database call.
            If SysDef.MatDescCode = 0 Then
                strMatDesc = Material_Function_Return_MatDesc_from_MatCode(pstrMaterialCode)
            ElseIf SysDef.MatDescCode = 1 Then
                strMatDesc = pstrMaterialCode

            Else
                strMatDesc = ""
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return strMatDesc
    End Function

    Public Function Material_Function_Insert_Material(ByVal psMaterialData As Material) As clsReturnValueBase
        Dim RowsInserted As Integer
        ' The insert runs before the Try and before VerifyNullValues, so the row is written with
        ' the object as passed, and a database exception goes to the caller.
        RowsInserted = bsGlobals.AutomationDB.sp_Materials_Insert(psMaterialData)
        Dim objreturn As New clsReturnValueBase
        Try
            psMaterialData.VerifyNullValues()
            ' A zero row count is the only failure reported; the message carries the description
            ' so the user can see which material was rejected.
            If RowsInserted = 0 Then
                objreturn.ReturnStatus = False
                objreturn.ReturnStatusMessage = "Unable to insert material: " & psMaterialData.MatDesc
            Else
                objreturn.ReturnStatus = True
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return objreturn
    End Function

    ''' <summary>
    ''' The returned Material carries only ReturnStatus; it does not hold the updated field values.
    ''' </summary>
    Public Function Material_Function_Update_Material_Record(ByVal psMaterialData As Material) As Material
        Dim objreturn As New Material
        Dim lngNewId As Long = 0
        ' The procedure returns a list of IDs; the update is judged by the first one. The call
        ' sits outside the Try, so a database exception goes to the caller.
        Dim lstNewId As List(Of Long) = bsGlobals.AutomationDB.sp_Materials_Update(psMaterialData).ToList
        If lstNewId.Count > 0 Then
            lngNewId = lstNewId(0)
        End If


        Try
            ' Success needs the returned ID to equal the record's MaterialID. If the procedure
            ' returns no rows, lngNewId stays 0 and the status is False unless MaterialID is
            ' itself 0.
            If lngNewId = psMaterialData.MaterialID Then
                objreturn.ReturnStatus = True
            Else
                objreturn.ReturnStatus = False
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

        Return objreturn
    End Function

    Public Function Material_Function_Delete_Material(ByVal psMatID As Long) As clsReturnValueBase
        Dim cintAffectedRows As Integer

        Dim objreturn As New clsReturnValueBase
        Try
            ' The count of deleted rows is passed back in ReturnValueInteger; ReturnStatus is set
            ' only on the error path, so on success it keeps whatever default clsReturnValueBase
            ' gives it, and callers read the count instead.
            cintAffectedRows = bsGlobals.AutomationDB.sp_Materials_DeleteRow(psMatID)
            objreturn.ReturnValueInteger = cintAffectedRows

        Catch ex As Exception
            objreturn.ReturnStatus = False
            ' The exception text goes back to the caller as well as to the global handler.
            objreturn.ReturnStatusMessage = ex.Message
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try

        Return objreturn
    End Function

    Public Function Material_Function_Update_Material_Column_MaterialGUID(ByVal psMatID As Integer) As clsReturnValueBase

        Dim cintAffectedRows As Integer
        Dim objreturn As New clsReturnValueBase
        ' Guid.ToString gives the 36-character hyphenated form, and the braces make it 38
        ' characters, for example "{" plus the GUID plus "}". A new value is created on every
        ' call, so calling twice replaces the first GUID.
        Dim dbGUID As String = "{" & System.Guid.NewGuid.ToString & "}"
        ' The Integer ID is widened to Long for the procedure; the call runs outside the Try.
        cintAffectedRows = bsGlobals.AutomationDB.sp_Materials_UpdateGUID(CType(psMatID, Long), dbGUID)
        Try
            ' Any positive affected-row count counts as success; 0 means no material had that ID.
            If cintAffectedRows > 0 Then
                objreturn.ReturnStatus = True
            Else
                objreturn.ReturnStatus = False
            End If

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return objreturn
    End Function

    ''' <summary>
    ''' Returns a plain List(Of Material), unlike the Material_List overload below that runs the
    ''' same three queries.
    ''' </summary>
    Public Function Material_Function_Get_All_MaterialsDS(ByVal psSortOrder As enumMatSortOrder) As List(Of Material)
        Try
            Dim lstMaterial As New List(Of Material)
            ' MatCode and MatID select the ordered queries, and MatDesc uses the plain SelectAll
            ' procedure. Any other enum value matches no Case and returns the empty list made
            ' above.
            Select Case psSortOrder
                Case enumMatSortOrder.MatCode
                    lstMaterial = bsGlobals.AutomationDB.sp_Materials_SelectAllOrderByMatCode.ToList
                Case enumMatSortOrder.MatDesc
                    lstMaterial = bsGlobals.AutomationDB.sp_Materials_SelectAll.ToList
                Case enumMatSortOrder.MatID
                    lstMaterial = bsGlobals.AutomationDB.sp_Materials_SelectAllOrderByMatID.ToList

            End Select

            Return lstMaterial

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        ' Reached only after an exception, so Nothing means failure and an empty list means no
        ' rows.
        Return Nothing
    End Function

    Public Function Material_Function_Get_All_MaterialsNotInUse() As Material_List
        Try
            Dim lstMaterial As New Material_List
            ' SetList loads the query rows into the list wrapper, here the materials returned by
            ' the unused-materials procedure.
            lstMaterial.SetList = bsGlobals.AutomationDB.sp_Materials_SelectAllUnUsed.ToList
            Return lstMaterial

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return Nothing
    End Function

    Public Function Material_Function_Ardis_Export() As Ardis_Export_List
        Try
            ' The export rows go straight into the Ardis_Export_List constructor; no sorting or
            ' filtering is done here.
            Dim lstMaterial As New Ardis_Export_List(bsGlobals.AutomationDB.sp_Materials_Ardis_Export.ToList)
            Return lstMaterial

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return Nothing
    End Function

    Public Function Material_Function_Get_All_MaterialsWithScrap() As Material_List
        Try
            Dim lstMaterial As New Material_List
            ' Loaded through SetList from the procedure that selects materials with scrap; Nothing
            ' is returned only when an exception occurs.
            lstMaterial.SetList = bsGlobals.AutomationDB.sp_Materials_SelectAllWithScrap.ToList
            Return lstMaterial

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return Nothing
    End Function

    Public Function Material_Function_Get_All_MaterialsWithAlternate() As Material_List
        Try
            Dim lstMaterial As New Material_List
            ' Same pattern as the scrap list, using the procedure that selects materials with
            ' alternates.
            lstMaterial.SetList = bsGlobals.AutomationDB.sp_Materials_SelectAllWithAlternate.ToList
            Return lstMaterial

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return Nothing
    End Function

    Public Function Material_Function_Get_All_Materials(ByVal psSortOrder As enumMatSortOrder) As Material_List
        Try
            Dim lstMaterial As New Material_List
            ' Same choice of query as the List(Of Material) overload; an unmatched sort value
            ' leaves an empty Material_List.
            Select Case psSortOrder
                Case enumMatSortOrder.MatCode
                    lstMaterial.SetList = bsGlobals.AutomationDB.sp_Materials_SelectAllOrderByMatCode.ToList
                Case enumMatSortOrder.MatDesc
                    lstMaterial.SetList = bsGlobals.AutomationDB.sp_Materials_SelectAll.ToList
                Case enumMatSortOrder.MatID
                    lstMaterial.SetList = bsGlobals.AutomationDB.sp_Materials_SelectAllOrderByMatID.ToList
            End Select


            Return lstMaterial

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return Nothing
    End Function

    Public Function Material_Function_Get_All_Materials_ShortList(ByVal psSortOrder As enumMatSortOrder) As Material_Short_List
        Try
            ' The constructor already loads the description-ordered short list, so an unmatched
            ' sort value still returns that list rather than an empty one. For MatDesc the same
            ' query then runs a second time through SetList.
            Dim lstMaterial As New Material_Short_List(bsGlobals.AutomationDB.sp_Materials_SelectAll_Short.ToList)
            Select Case psSortOrder
                Case enumMatSortOrder.MatCode
                    lstMaterial.SetList = bsGlobals.AutomationDB.sp_Materials_SelectAllOrderByMatCode_Short.ToList
                Case enumMatSortOrder.MatDesc
                    lstMaterial.SetList = bsGlobals.AutomationDB.sp_Materials_SelectAll_Short.ToList
                Case enumMatSortOrder.MatID
                    lstMaterial.SetList = bsGlobals.AutomationDB.sp_Materials_SelectAllOrderByMatID_Short.ToList
            End Select

            Return lstMaterial

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds a distinct list of the materials that part records point to, in the order in which
    ''' each material first appears among the parts.
    ''' </summary>
    Public Function Material_Function_Get_All_Materials_Assigned_To_Parts() As Material_List
        Try
            Dim lstReturnList As Material_List
            Dim lstMaterial As New Material_List
            Dim lstPartRecord As PartRecord_List
            ' Every part record is loaded, then one material query per part follows, so the cost
            ' grows with the number of parts, not with the number of materials.
            lstPartRecord = New PartRecord_List(bsGlobals.AutomationDB.spGetPartRecords.ToList)
            For Each oitem As PartRecord In lstPartRecord
                Dim lstSingleMat As New Material_List
                lstSingleMat.SetList = bsGlobals.AutomationDB.sp_Materials_SelectRowByMatID(oitem.MaterialID).ToList
                ' A part whose MaterialID matches no material row is skipped instead of failing
                ' the whole list.
                If lstSingleMat.Count > 0 Then
                    ' The row is queried a second time here rather than taken from lstSingleMat,
                    ' so each matched part runs two queries.
                    Dim mymat As Material = bsGlobals.AutomationDB.sp_Materials_SelectRowByMatID(oitem.MaterialID).First
                    ' Duplicates are removed by MaterialID: for example, three parts with material
                    ' 7 add material 7 once. Exists scans a fresh copy of the list each time, so
                    ' the check grows with the list's length.
                    If Not lstMaterial.ToList.Exists(Function(x) x.MaterialID = mymat.MaterialID) Then
                        ' The cast reaches the Add defined on clsBaseList(Of Material).
                        CType(lstMaterial, clsBaseList(Of Material)).Add(mymat)
                    End If
                End If
            Next


            lstReturnList = lstMaterial
            Return lstReturnList

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return Nothing
    End Function

    Public Function Job_Function_GetJobRecordByName(ByVal psTemplateName As String) As JobRecord
        Try
            Dim lstJob As List(Of JobRecord)
            ' Starts from a default job built from Container_DefaultJob, so a missing name still
            ' returns a usable JobRecord, marked ReturnStatus False with the message "Not Found".
            Dim SingleJob As New JobRecord(Container_DefaultJob, False)
            lstJob = bsGlobals.AutomationDB.sp_JobRecord_SelectRow_By_Name(psTemplateName).ToList
            If lstJob.Count > 0 Then
                ' When several jobs share the name, the first row returned is used and the default
                ' job is discarded.
                SingleJob = lstJob.First
                SingleJob.ReturnStatus = True
            Else
                SingleJob.ReturnStatus = False
                SingleJob.ReturnMessage = "Not Found"
            End If


            Return SingleJob

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        ' Nothing is returned only after an exception; a name that is not found gives the default
        ' job, not Nothing.
        Return Nothing
    End Function

    ''' <summary>
    ''' Collects the distinct materials used by the part records of one job, identified by its GUID
    ''' string.
    ''' </summary>
    Public Function Material_Function_Get_All_Materials_In_Job(ByVal psJobGUID As String) As Material_List
        Try
            Dim lstReturnList As Material_List
            Dim lstMaterial As New Material_List
            Dim lstPartRecord As New PartRecord_List()
            lstPartRecord.SetList = bsGlobals.AutomationDB.sp_PartRecord_SelectAll_By_Job(psJobGUID).ToList
            For Each oitem As PartRecord In lstPartRecord
                Dim mymaterial As Material
                ' First is called without a count check, so a part whose material row does not
                ' exist throws here; the Catch then reports it and the whole call returns Nothing.
                mymaterial = bsGlobals.AutomationDB.sp_Materials_SelectRowByMatID(oitem.MaterialID).First
                ' Deduplicates by MaterialID as in the parts-wide list, keeping the order of first
                ' appearance.
                If Not lstMaterial.ToList.Exists(Function(x) x.MaterialID = mymaterial.MaterialID) Then
                    CType(lstMaterial, clsBaseList(Of Material)).Add(mymaterial)
                End If
            Next

            lstReturnList = lstMaterial
            Return lstReturnList

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return Nothing
    End Function

    Public Function Material_Function_GetAlternateByCodeAndSize(ByVal matcode As String, ByVal xdim As Double, ByVal ydim As Double) As List(Of Material)
        Try
            Dim lstReturnList As New List(Of Material)

            Return lstReturnList

        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return Nothing
    End Function

    Public Function Material_Function_DoesExist_By_Code_Material_Integrity(ByVal MatCode As String) As Boolean
        ' Any returned row counts as existing; the values themselves are not inspected, so even a
        ' null ID means the material exists.
        Dim lstMaterialId As List(Of Long?) = bsGlobals.AutomationDB.sp_Materials_DoesMatExistFromCode(MatCode).ToList
        Dim bMatExists As Boolean = False

        Try
            If lstMaterialId.Count > 0 Then
                bMatExists = True
            Else
                bMatExists = False
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return bMatExists

    End Function

    Public Function Material_Function_DoesExist_By_Desc_Material_Integrity(ByVal MatDesc As String) As Boolean
        ' Checks by description instead of code; as with the code check, the query runs before the
        ' Try, so its exceptions reach the caller.
        Dim lstMaterialId As List(Of Long?) = bsGlobals.AutomationDB.sp_Materials_DoesMatExistFromDesc(MatDesc).ToList
        Dim bMatExists As Boolean = False

        Try
            If lstMaterialId.Count > 0 Then
                bMatExists = True
            Else
                bMatExists = False
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return bMatExists

    End Function

    Public Function Material_Function_DoesExist_By_Code(ByVal MatCode As String) As Boolean
        ' Runs the same existence procedure as the code integrity check above, and gives the same
        ' result for the same code.
        Dim lstMaterialId As List(Of Long?) = bsGlobals.AutomationDB.sp_Materials_DoesMatExistFromCode(MatCode).ToList
        Dim bMatExists As Boolean = False

        Try
            If lstMaterialId.Count > 0 Then
                bMatExists = True
            Else
                bMatExists = False
            End If
        Catch ex As Exception
            bsGlobals.objExceptHandle.ReportAndLogError(bsGlobals.objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod.Name, False, ""))
        End Try
        Return bMatExists

    End Function

End Class
