' Exposes database stored procedures as methods on the Entity Framework context, covering wizard
' formats, per-job dynamic and tag variables, material lookups, log entries,
' changed-system-variable entries and limit-checker results. Each method wraps its arguments in
' ObjectParameter objects and passes them to ObjectContext.ExecuteFunction on the context's
' underlying ObjectContext. Methods returning Integer run a procedure without reading rows.
' Methods returning ObjectResult read rows into typed objects. The methods share no state beyond
' the context itself, and none requires another to be called first.
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Runs spUpdateWizFormat with five optional values and returns the affected-row count the
    ''' provider reports. For example, spUpdateWizFormat(5, Nothing, "spec", Nothing, 2) sends
    ''' FormatID=5, FormatSpec="spec" and FormatType=2, plus FormatName and MaterialFormat as typed
    ''' parameters holding no value.
    ''' </summary>
    Public Overridable Function spUpdateWizFormat(formatID As Nullable(Of Long), formatName As String, formatSpec As String, materialFormat As Nullable(Of Boolean), formatType As Nullable(Of Long)) As Integer
        ' Every parameter in this file follows this pattern. A present value goes into a named
        ' parameter. A missing one becomes a parameter that carries only its CLR type, so the
        ' procedure gets a typed null and is not left without the argument. The quoted name must
        ' match the function import's parameter name in the model, or the call fails.
        Dim formatIDParameter As ObjectParameter = If(formatID.HasValue, New ObjectParameter("FormatID", formatID), New ObjectParameter("FormatID", GetType(Long)))

        Dim formatNameParameter As ObjectParameter = If(formatName IsNot Nothing, New ObjectParameter("FormatName", formatName), New ObjectParameter("FormatName", GetType(String)))

        Dim formatSpecParameter As ObjectParameter = If(formatSpec IsNot Nothing, New ObjectParameter("FormatSpec", formatSpec), New ObjectParameter("FormatSpec", GetType(String)))

        ' MaterialFormat is a Nullable(Of Boolean), so it has three states. False is sent as a
        ' real value, and only a Nullable with no value becomes the typed null.
        Dim materialFormatParameter As ObjectParameter = If(materialFormat.HasValue, New ObjectParameter("MaterialFormat", materialFormat), New ObjectParameter("MaterialFormat", GetType(Boolean)))

        Dim formatTypeParameter As ObjectParameter = If(formatType.HasValue, New ObjectParameter("FormatType", formatType), New ObjectParameter("FormatType", GetType(Long)))

        ' Casting to IObjectContextAdapter exposes the ObjectContext behind this DbContext. The
        ' non-generic ExecuteFunction returns the count of affected rows rather than reading a
        ' result set.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateWizFormat", formatIDParameter, formatNameParameter, formatSpecParameter, materialFormatParameter, formatTypeParameter)
    End Function

    ''' <summary>
    ''' Returns DynVar rows for one job. The ObjectResult reads from the executed command and can be
    ''' enumerated only once. Copy it into a list, for example, if it must be walked again.
    ''' </summary>
    Public Overridable Function sp_DynVars_Get_By_Job(jobGUID As String) As ObjectResult(Of DynVar)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of DynVar)("sp_DynVars_Get_By_Job", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Same procedure and parameter as the overload above, but the caller chooses how the returned
    ''' DynVar rows merge with objects this context already tracks. The other overload uses the
    ''' default merge option.
    ''' </summary>
    Public Overridable Function sp_DynVars_Get_By_Job(jobGUID As String, mergeOption As MergeOption) As ObjectResult(Of DynVar)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        ' The merge option goes before the parameter list because ExecuteFunction takes the
        ' procedure parameters as its trailing ParamArray.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of DynVar)("sp_DynVars_Get_By_Job", mergeOption, jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Looks up materials by code into the Material_Short shape. The ObjectResult may yield no
    ''' rows, so callers reading a single row should use something like FirstOrDefault and handle
    ''' Nothing.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectRowByMatCode_Short(matCode As String) As ObjectResult(Of Material_Short)
        Dim matCodeParameter As ObjectParameter = If(matCode IsNot Nothing, New ObjectParameter("MatCode", matCode), New ObjectParameter("MatCode", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material_Short)("sp_Materials_SelectRowByMatCode_Short", matCodeParameter)
    End Function

    ''' <summary>
    ''' Same lookup as the code-based one above, keyed by the MatDesc parameter instead.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectRowByMatDesc_Short(matDesc As String) As ObjectResult(Of Material_Short)
        Dim matDescParameter As ObjectParameter = If(matDesc IsNot Nothing, New ObjectParameter("MatDesc", matDesc), New ObjectParameter("MatDesc", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material_Short)("sp_Materials_SelectRowByMatDesc_Short", matDescParameter)
    End Function

    ''' <summary>
    ''' Takes no parameters. Any ordering of the Material_Short rows comes from the procedure,
    ''' because nothing here sorts them.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectAll_Short() As ObjectResult(Of Material_Short)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material_Short)("sp_Materials_SelectAll_Short")
    End Function

    ''' <summary>
    ''' Differs from the two neighbouring select-all methods only in the procedure name. Any
    ''' ordering by MatCode is the procedure's work and is not enforced in this code.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectAllOrderByMatCode_Short() As ObjectResult(Of Material_Short)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material_Short)("sp_Materials_SelectAllOrderByMatCode_Short")
    End Function

    ''' <summary>
    ''' Same pattern again, this time calling the procedure whose name refers to MatID ordering.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectAllOrderByMatID_Short() As ObjectResult(Of Material_Short)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material_Short)("sp_Materials_SelectAllOrderByMatID_Short")
    End Function

    ''' <summary>
    ''' Sends no parameters and returns the reported affected-row count, so the method itself puts
    ''' no limit on which rows the procedure removes.
    ''' </summary>
    Public Overridable Function sp_OutsideLayers_DeleteAll() As Integer
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_OutsideLayers_DeleteAll")
    End Function

    ''' <summary>
    ''' Reads the procedure's result into sp_JobRecord_DoesJobHaveAssembly_Result rows for the given
    ''' job. Callers interpret those rows, since no Boolean is derived here.
    ''' </summary>
    Public Overridable Function sp_JobRecord_DoesJobHaveAssembly(jobGUID As String) As ObjectResult(Of sp_JobRecord_DoesJobHaveAssembly_Result)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_JobRecord_DoesJobHaveAssembly_Result)("sp_JobRecord_DoesJobHaveAssembly", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Returns TagVar rows for one part, keyed by the PartGUID parameter rather than by a job.
    ''' </summary>
    Public Overridable Function sp_TagVars_GetByPartGUID(partGUID As String) As ObjectResult(Of TagVar)
        Dim partGUIDParameter As ObjectParameter = If(partGUID IsNot Nothing, New ObjectParameter("PartGUID", partGUID), New ObjectParameter("PartGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of TagVar)("sp_TagVars_GetByPartGUID", partGUIDParameter)
    End Function

    ''' <summary>
    ''' Merge-option overload of the TagVar lookup, with the same parameter handling as the overload
    ''' above.
    ''' </summary>
    Public Overridable Function sp_TagVars_GetByPartGUID(partGUID As String, mergeOption As MergeOption) As ObjectResult(Of TagVar)
        Dim partGUIDParameter As ObjectParameter = If(partGUID IsNot Nothing, New ObjectParameter("PartGUID", partGUID), New ObjectParameter("PartGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of TagVar)("sp_TagVars_GetByPartGUID", mergeOption, partGUIDParameter)
    End Function

    ''' <summary>
    ''' Reads a single-column result as strings. If no row comes back the enumeration is empty, so
    ''' FirstOrDefault would give Nothing and not an error.
    ''' </summary>
    Public Overridable Function sp_JobRecord_GetJobName(jobGUID As String) As ObjectResult(Of String)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of String)("sp_JobRecord_GetJobName", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Sends one LogGUID and returns the affected-row count, which a caller can check to tell
    ''' whether anything matched.
    ''' </summary>
    Public Overridable Function sp_LogEntry_DeleteRow(logGUID As String) As Integer
        Dim logGUIDParameter As ObjectParameter = If(logGUID IsNot Nothing, New ObjectParameter("LogGUID", logGUID), New ObjectParameter("LogGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_LogEntry_DeleteRow", logGUIDParameter)
    End Function

    ''' <summary>
    ''' Sends all five log fields. LogType and LogDate are nullables, and each one that has no value
    ''' becomes a typed Integer or Date null.
    ''' </summary>
    Public Overridable Function sp_LogEntry_Insert(logGUID As String, jobGUID As String, logType As Nullable(Of Integer), logDate As Nullable(Of Date), logText As String) As Integer
        Dim logGUIDParameter As ObjectParameter = If(logGUID IsNot Nothing, New ObjectParameter("LogGUID", logGUID), New ObjectParameter("LogGUID", GetType(String)))

        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim logTypeParameter As ObjectParameter = If(logType.HasValue, New ObjectParameter("LogType", logType), New ObjectParameter("LogType", GetType(Integer)))

        Dim logDateParameter As ObjectParameter = If(logDate.HasValue, New ObjectParameter("LogDate", logDate), New ObjectParameter("LogDate", GetType(Date)))

        Dim logTextParameter As ObjectParameter = If(logText IsNot Nothing, New ObjectParameter("LogText", logText), New ObjectParameter("LogText", GetType(String)))

        ' The five parameters are listed in the same order and with the same names as in
        ' sp_LogEntry_Update, and only the procedure name differs.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_LogEntry_Insert", logGUIDParameter, jobGUIDParameter, logTypeParameter, logDateParameter, logTextParameter)
    End Function

    ''' <summary>
    ''' Returns every log entry as sp_LogEntry_SelectAll_Result rows. These are read from the
    ''' procedure's result columns, so changing those columns requires the result type to change
    ''' too.
    ''' </summary>
    Public Overridable Function sp_LogEntry_SelectAll() As ObjectResult(Of sp_LogEntry_SelectAll_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_LogEntry_SelectAll_Result)("sp_LogEntry_SelectAll")
    End Function

    ''' <summary>
    ''' Reads log entries matching one LogGUID. A Nothing argument is still sent, as a typed String
    ''' null.
    ''' </summary>
    Public Overridable Function sp_LogEntry_SelectRow(logGUID As String) As ObjectResult(Of sp_LogEntry_SelectRow_Result)
        Dim logGUIDParameter As ObjectParameter = If(logGUID IsNot Nothing, New ObjectParameter("LogGUID", logGUID), New ObjectParameter("LogGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_LogEntry_SelectRow_Result)("sp_LogEntry_SelectRow", logGUIDParameter)
    End Function

    ''' <summary>
    ''' Same five parameters as the insert. The caller must pass every field, because any argument
    ''' left as Nothing is sent as a null value and is not skipped.
    ''' </summary>
    Public Overridable Function sp_LogEntry_Update(logGUID As String, jobGUID As String, logType As Nullable(Of Integer), logDate As Nullable(Of Date), logText As String) As Integer
        Dim logGUIDParameter As ObjectParameter = If(logGUID IsNot Nothing, New ObjectParameter("LogGUID", logGUID), New ObjectParameter("LogGUID", GetType(String)))

        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim logTypeParameter As ObjectParameter = If(logType.HasValue, New ObjectParameter("LogType", logType), New ObjectParameter("LogType", GetType(Integer)))

        Dim logDateParameter As ObjectParameter = If(logDate.HasValue, New ObjectParameter("LogDate", logDate), New ObjectParameter("LogDate", GetType(Date)))

        Dim logTextParameter As ObjectParameter = If(logText IsNot Nothing, New ObjectParameter("LogText", logText), New ObjectParameter("LogText", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_LogEntry_Update", logGUIDParameter, jobGUIDParameter, logTypeParameter, logDateParameter, logTextParameter)
    End Function

    ''' <summary>
    ''' Sends only a JobGUID and returns the reported affected-row count. Which part records go is
    ''' decided inside the procedure.
    ''' </summary>
    Public Overridable Function sp_PartRecord_DeleteAllByJob(jobGUID As String) As Integer
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_PartRecord_DeleteAllByJob", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Same per-job shape as the part-record delete above, applied to the dynamic-variable
    ''' procedure.
    ''' </summary>
    Public Overridable Function sp_DynVars_DeleteAllByJob(jobGUID As String) As Integer
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_DynVars_DeleteAllByJob", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Despite the procedure's name, this method sends a JobGUID, so what the procedure removes is
    ''' scoped however the procedure uses that value.
    ''' </summary>
    Public Overridable Function sp_SysVarChangedEntries_DeleteAll(jobGUID As String) As Integer
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_SysVarChangedEntries_DeleteAll", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' The id parameter is named in lowercase, matching the text passed here. It is a Nullable(Of
    ''' Long) and becomes a typed Long null when empty.
    ''' </summary>
    Public Overridable Function sp_SysVarChangedEntries_DeleteRow(id As Nullable(Of Long)) As Integer
        Dim idParameter As ObjectParameter = If(id.HasValue, New ObjectParameter("id", id), New ObjectParameter("id", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_SysVarChangedEntries_DeleteRow", idParameter)
    End Function

    ''' <summary>
    ''' Status is passed as a Decimal and Color as text. Entry_Date_Time becomes a typed Date null
    ''' when the caller passes no value.
    ''' </summary>
    Public Overridable Function sp_SysVarChangedEntries_Insert(jobGUID As String, description As String, entry_Date_Time As Nullable(Of Date), status As Nullable(Of Decimal), color As String) As Integer
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim descriptionParameter As ObjectParameter = If(description IsNot Nothing, New ObjectParameter("Description", description), New ObjectParameter("Description", GetType(String)))

        Dim entry_Date_TimeParameter As ObjectParameter = If(entry_Date_Time.HasValue, New ObjectParameter("Entry_Date_Time", entry_Date_Time), New ObjectParameter("Entry_Date_Time", GetType(Date)))

        Dim statusParameter As ObjectParameter = If(status.HasValue, New ObjectParameter("Status", status), New ObjectParameter("Status", GetType(Decimal)))

        Dim colorParameter As ObjectParameter = If(color IsNot Nothing, New ObjectParameter("Color", color), New ObjectParameter("Color", GetType(String)))

        ' Parameter order follows the method's arguments. Each name string must keep matching the
        ' model's function import.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_SysVarChangedEntries_Insert", jobGUIDParameter, descriptionParameter, entry_Date_TimeParameter, statusParameter, colorParameter)
    End Function

    ''' <summary>
    ''' Returns every changed-system-variable entry with no filtering argument.
    ''' </summary>
    Public Overridable Function sp_SysVarChangedEntries_SelectAll() As ObjectResult(Of sp_SysVarChangedEntries_SelectAll_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_SysVarChangedEntries_SelectAll_Result)("sp_SysVarChangedEntries_SelectAll")
    End Function

    ''' <summary>
    ''' Looks up entries by the numeric id, which is the key also passed to the update and
    ''' delete-row methods.
    ''' </summary>
    Public Overridable Function sp_SysVarChangedEntries_SelectRow(id As Nullable(Of Long)) As ObjectResult(Of sp_SysVarChangedEntries_SelectRow_Result)
        Dim idParameter As ObjectParameter = If(id.HasValue, New ObjectParameter("id", id), New ObjectParameter("id", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_SysVarChangedEntries_SelectRow_Result)("sp_SysVarChangedEntries_SelectRow", idParameter)
    End Function

    ''' <summary>
    ''' Takes the id first, then the same five fields as the insert, so each field the caller leaves
    ''' empty is written as a typed null.
    ''' </summary>
    Public Overridable Function sp_SysVarChangedEntries_Update(id As Nullable(Of Long), jobGUID As String, description As String, entry_Date_Time As Nullable(Of Date), status As Nullable(Of Decimal), color As String) As Integer
        Dim idParameter As ObjectParameter = If(id.HasValue, New ObjectParameter("id", id), New ObjectParameter("id", GetType(Long)))

        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim descriptionParameter As ObjectParameter = If(description IsNot Nothing, New ObjectParameter("Description", description), New ObjectParameter("Description", GetType(String)))

        Dim entry_Date_TimeParameter As ObjectParameter = If(entry_Date_Time.HasValue, New ObjectParameter("Entry_Date_Time", entry_Date_Time), New ObjectParameter("Entry_Date_Time", GetType(Date)))

        Dim statusParameter As ObjectParameter = If(status.HasValue, New ObjectParameter("Status", status), New ObjectParameter("Status", GetType(Decimal)))

        Dim colorParameter As ObjectParameter = If(color IsNot Nothing, New ObjectParameter("Color", color), New ObjectParameter("Color", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_SysVarChangedEntries_Update", idParameter, jobGUIDParameter, descriptionParameter, entry_Date_TimeParameter, statusParameter, colorParameter)
    End Function

    ''' <summary>
    ''' Sends only the JobGUID. The status change itself happens inside the procedure, and no status
    ''' value is passed from here.
    ''' </summary>
    Public Overridable Function sp_SysVarChangedEntries_UpdateStatus(jobGUID As String) As Integer
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_SysVarChangedEntries_UpdateStatus", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Returns SysVarChangedEntry objects for one job. The default merge option keeps values
    ''' already tracked by this context.
    ''' </summary>
    Public Overridable Function sp_SysVarChangedEntries_SelectAllStatusOne(jobGUID As String) As ObjectResult(Of SysVarChangedEntry)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of SysVarChangedEntry)("sp_SysVarChangedEntries_SelectAllStatusOne", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Passing OverwriteChanges here refreshes tracked SysVarChangedEntry objects from the
    ''' database. This matters after a status-changing procedure, because those procedures bypass
    ''' the context's change tracker.
    ''' </summary>
    Public Overridable Function sp_SysVarChangedEntries_SelectAllStatusOne(jobGUID As String, mergeOption As MergeOption) As ObjectResult(Of SysVarChangedEntry)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of SysVarChangedEntry)("sp_SysVarChangedEntries_SelectAllStatusOne", mergeOption, jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Changes rows in the database directly. SysVarChangedEntry objects already loaded into this
    ''' context keep their old values until they are queried again with a merge option that
    ''' overwrites them.
    ''' </summary>
    Public Overridable Function sp_SysVarChangedEntries_UpdateStatusFromOneToTwo(jobGUID As String) As Integer
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_SysVarChangedEntries_UpdateStatusFromOneToTwo", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Removes by LimitGUID and returns the reported affected-row count.
    ''' </summary>
    Public Overridable Function sp_LimitCheckerResults_DeleteRow(limitGUID As String) As Integer
        Dim limitGUIDParameter As ObjectParameter = If(limitGUID IsNot Nothing, New ObjectParameter("LimitGUID", limitGUID), New ObjectParameter("LimitGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_LimitCheckerResults_DeleteRow", limitGUIDParameter)
    End Function

    ''' <summary>
    ''' Every field, including the line number, the effective value and both limits, is sent as a
    ''' string. Callers must format numbers to text first, and any conversion or comparison happens
    ''' in the procedure.
    ''' </summary>
    Public Overridable Function sp_LimitCheckerResults_Insert(limitGUID As String, codeFile As String, lineNum As String, axis As String, effectiveValue As String, lowerLimit As String, upperLimit As String) As Integer
        Dim limitGUIDParameter As ObjectParameter = If(limitGUID IsNot Nothing, New ObjectParameter("LimitGUID", limitGUID), New ObjectParameter("LimitGUID", GetType(String)))

        Dim codeFileParameter As ObjectParameter = If(codeFile IsNot Nothing, New ObjectParameter("CodeFile", codeFile), New ObjectParameter("CodeFile", GetType(String)))

        Dim lineNumParameter As ObjectParameter = If(lineNum IsNot Nothing, New ObjectParameter("LineNum", lineNum), New ObjectParameter("LineNum", GetType(String)))

        Dim axisParameter As ObjectParameter = If(axis IsNot Nothing, New ObjectParameter("Axis", axis), New ObjectParameter("Axis", GetType(String)))

        Dim effectiveValueParameter As ObjectParameter = If(effectiveValue IsNot Nothing, New ObjectParameter("EffectiveValue", effectiveValue), New ObjectParameter("EffectiveValue", GetType(String)))

        Dim lowerLimitParameter As ObjectParameter = If(lowerLimit IsNot Nothing, New ObjectParameter("LowerLimit", lowerLimit), New ObjectParameter("LowerLimit", GetType(String)))

        Dim upperLimitParameter As ObjectParameter = If(upperLimit IsNot Nothing, New ObjectParameter("UpperLimit", upperLimit), New ObjectParameter("UpperLimit", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_LimitCheckerResults_Insert", limitGUIDParameter, codeFileParameter, lineNumParameter, axisParameter, effectiveValueParameter, lowerLimitParameter, upperLimitParameter)
    End Function

    ''' <summary>
    ''' Returns all limit-checker rows as sp_LimitCheckerResults_SelectAll_Result objects. Like
    ''' every ObjectResult here, they can be enumerated only once.
    ''' </summary>
    Public Overridable Function sp_LimitCheckerResults_SelectAll() As ObjectResult(Of sp_LimitCheckerResults_SelectAll_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_LimitCheckerResults_SelectAll_Result)("sp_LimitCheckerResults_SelectAll")
    End Function

    ''' <summary>
    ''' Reads rows for one LimitGUID, which is the same key used by the delete-row and update
    ''' methods.
    ''' </summary>
    Public Overridable Function sp_LimitCheckerResults_SelectRow(limitGUID As String) As ObjectResult(Of sp_LimitCheckerResults_SelectRow_Result)
        Dim limitGUIDParameter As ObjectParameter = If(limitGUID IsNot Nothing, New ObjectParameter("LimitGUID", limitGUID), New ObjectParameter("LimitGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_LimitCheckerResults_SelectRow_Result)("sp_LimitCheckerResults_SelectRow", limitGUIDParameter)
    End Function

    ''' <summary>
    ''' Same seven string parameters, in the same order, as the insert. Only the procedure called
    ''' differs.
    ''' </summary>
    Public Overridable Function sp_LimitCheckerResults_Update(limitGUID As String, codeFile As String, lineNum As String, axis As String, effectiveValue As String, lowerLimit As String, upperLimit As String) As Integer
        Dim limitGUIDParameter As ObjectParameter = If(limitGUID IsNot Nothing, New ObjectParameter("LimitGUID", limitGUID), New ObjectParameter("LimitGUID", GetType(String)))

        Dim codeFileParameter As ObjectParameter = If(codeFile IsNot Nothing, New ObjectParameter("CodeFile", codeFile), New ObjectParameter("CodeFile", GetType(String)))

        Dim lineNumParameter As ObjectParameter = If(lineNum IsNot Nothing, New ObjectParameter("LineNum", lineNum), New ObjectParameter("LineNum", GetType(String)))

        Dim axisParameter As ObjectParameter = If(axis IsNot Nothing, New ObjectParameter("Axis", axis), New ObjectParameter("Axis", GetType(String)))

        Dim effectiveValueParameter As ObjectParameter = If(effectiveValue IsNot Nothing, New ObjectParameter("EffectiveValue", effectiveValue), New ObjectParameter("EffectiveValue", GetType(String)))

        Dim lowerLimitParameter As ObjectParameter = If(lowerLimit IsNot Nothing, New ObjectParameter("LowerLimit", lowerLimit), New ObjectParameter("LowerLimit", GetType(String)))

        Dim upperLimitParameter As ObjectParameter = If(upperLimit IsNot Nothing, New ObjectParameter("UpperLimit", upperLimit), New ObjectParameter("UpperLimit", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_LimitCheckerResults_Update", limitGUIDParameter, codeFileParameter, lineNumParameter, axisParameter, effectiveValueParameter, lowerLimitParameter, upperLimitParameter)
    End Function

    ''' <summary>
    ''' Takes no arguments, so nothing in this method narrows which limit-checker rows the procedure
    ''' deletes.
    ''' </summary>
    Public Overridable Function sp_LimitCheckerResults_DeleteAll() As Integer
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_LimitCheckerResults_DeleteAll")
    End Function

End Class
