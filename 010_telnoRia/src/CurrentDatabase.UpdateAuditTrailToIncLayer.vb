' Wraps stored procedures exposed as function imports on the entity model so callers can run them
' as ordinary methods of the context. Each method turns its arguments into ObjectParameter
' instances, using a typed empty parameter when an argument is Nothing, and hands them to
' ObjectContext.ExecuteFunction by import name. The methods share no state beyond the context
' itself and need no particular call order. None of them returns result rows, only the count that
' ExecuteFunction reports.
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Infrastructure

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Runs the spUpdateAuditTrail import and returns the number of rows affected, as
    ''' ExecuteFunction reports it; Overridable lets a derived context replace the call.
    ''' </summary>
    Public Overridable Function spUpdateAuditTrail(auditTrailID As Long?, auditText As String, auditDate As Date?) As Integer
        ' A Nothing ID still needs a parameter of known type so the procedure receives a null
        ' Long; for example spUpdateAuditTrail(Nothing, "x", Nothing) sends a typed null ID, the
        ' text "x" and a typed null date.
        Dim auditTrailIDParameter As ObjectParameter = If(auditTrailID.HasValue, New ObjectParameter("AuditTrailID", auditTrailID), New ObjectParameter("AuditTrailID", GetType(Long)))

        ' Strings are reference types, so the test is IsNot Nothing rather than HasValue; an empty
        ' string is passed through as a value, not as null.
        Dim auditTextParameter As ObjectParameter = If(auditText IsNot Nothing, New ObjectParameter("AuditText", auditText), New ObjectParameter("AuditText", GetType(String)))

        Dim auditDateParameter As ObjectParameter = If(auditDate.HasValue, New ObjectParameter("AuditDate", auditDate), New ObjectParameter("AuditDate", GetType(Date)))

        ' The import name and the parameter names must match the function import in the model
        ' exactly, or ExecuteFunction fails at run time; the argument order here follows that
        ' import.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateAuditTrail", auditTrailIDParameter, auditTextParameter, auditDateParameter)
    End Function

    ''' <summary>
    ''' Same pattern with two string arguments; either may be Nothing and is then sent as a typed
    ''' null String.
    ''' </summary>
    Public Overridable Function spUpdateBatchedJobs(batchGUID As String, batchName As String) As Integer
        Dim batchGUIDParameter As ObjectParameter = If(batchGUID IsNot Nothing, New ObjectParameter("BatchGUID", batchGUID), New ObjectParameter("BatchGUID", GetType(String)))

        Dim batchNameParameter As ObjectParameter = If(batchName IsNot Nothing, New ObjectParameter("BatchName", batchName), New ObjectParameter("BatchName", GetType(String)))

        ' Both parameters go through the context's ObjectContext, so the call takes part in
        ' whatever connection and transaction that context holds.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateBatchedJobs", batchGUIDParameter, batchNameParameter)
    End Function

    ''' <summary>
    ''' Mixes a nullable Long with two strings; only BatchID is tested with HasValue.
    ''' </summary>
    Public Overridable Function spUpdateBatchList(batchID As Long?, batchGUID As String, jobGUID As String) As Integer
        Dim batchIDParameter As ObjectParameter = If(batchID.HasValue, New ObjectParameter("BatchID", batchID), New ObjectParameter("BatchID", GetType(Long)))

        Dim batchGUIDParameter As ObjectParameter = If(batchGUID IsNot Nothing, New ObjectParameter("BatchGUID", batchGUID), New ObjectParameter("BatchGUID", GetType(String)))

        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateBatchList", batchIDParameter, batchGUIDParameter, jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Takes an ID in addition to the four values that spUpdateDynVars sends; otherwise the
    ''' parameter building is identical.
    ''' </summary>
    Public Overridable Function spUpdateDefaultDynVars(iD As Long?, dynGUID As String, jobGUID As String, dynVarName As String, varValue As String) As Integer
        Dim iDParameter As ObjectParameter = If(iD.HasValue, New ObjectParameter("ID", iD), New ObjectParameter("ID", GetType(Long)))

        Dim dynGUIDParameter As ObjectParameter = If(dynGUID IsNot Nothing, New ObjectParameter("DynGUID", dynGUID), New ObjectParameter("DynGUID", GetType(String)))

        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim dynVarNameParameter As ObjectParameter = If(dynVarName IsNot Nothing, New ObjectParameter("DynVarName", dynVarName), New ObjectParameter("DynVarName", GetType(String)))

        Dim varValueParameter As ObjectParameter = If(varValue IsNot Nothing, New ObjectParameter("VarValue", varValue), New ObjectParameter("VarValue", GetType(String)))

        ' The five parameters are passed in the order the import declares them, ID first.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateDefaultDynVars", iDParameter, dynGUIDParameter, jobGUIDParameter, dynVarNameParameter, varValueParameter)
    End Function

    ''' <summary>
    ''' Four string arguments, each sent as a typed null String when Nothing.
    ''' </summary>
    Public Overridable Function spUpdateDynVars(dynGUID As String, jobGUID As String, dynVarName As String, varValue As String) As Integer
        Dim dynGUIDParameter As ObjectParameter = If(dynGUID IsNot Nothing, New ObjectParameter("DynGUID", dynGUID), New ObjectParameter("DynGUID", GetType(String)))

        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim dynVarNameParameter As ObjectParameter = If(dynVarName IsNot Nothing, New ObjectParameter("DynVarName", dynVarName), New ObjectParameter("DynVarName", GetType(String)))

        Dim varValueParameter As ObjectParameter = If(varValue IsNot Nothing, New ObjectParameter("VarValue", varValue), New ObjectParameter("VarValue", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateDynVars", dynGUIDParameter, jobGUIDParameter, dynVarNameParameter, varValueParameter)
    End Function

    ''' <summary>
    ''' Two string arguments built the same way as in spUpdateBatchedJobs.
    ''' </summary>
    Public Overridable Function spUpdateExcLayer(excLayerGUID As String, layerName As String) As Integer
        Dim excLayerGUIDParameter As ObjectParameter = If(excLayerGUID IsNot Nothing, New ObjectParameter("ExcLayerGUID", excLayerGUID), New ObjectParameter("ExcLayerGUID", GetType(String)))

        Dim layerNameParameter As ObjectParameter = If(layerName IsNot Nothing, New ObjectParameter("LayerName", layerName), New ObjectParameter("LayerName", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateExcLayer", excLayerGUIDParameter, layerNameParameter)
    End Function

    ''' <summary>
    ''' Six arguments: the nullable Date and Long use HasValue, the four strings use IsNot Nothing.
    ''' </summary>
    Public Overridable Function spUpdateFolderStructure(folderGUID As String, folderName As String, folderDesc As String, createDate As Date?, subordinateTo As String, level As Long?) As Integer
        Dim folderGUIDParameter As ObjectParameter = If(folderGUID IsNot Nothing, New ObjectParameter("FolderGUID", folderGUID), New ObjectParameter("FolderGUID", GetType(String)))

        Dim folderNameParameter As ObjectParameter = If(folderName IsNot Nothing, New ObjectParameter("FolderName", folderName), New ObjectParameter("FolderName", GetType(String)))

        Dim folderDescParameter As ObjectParameter = If(folderDesc IsNot Nothing, New ObjectParameter("FolderDesc", folderDesc), New ObjectParameter("FolderDesc", GetType(String)))

        ' A missing date becomes a typed null Date, not a default date value.
        Dim createDateParameter As ObjectParameter = If(createDate.HasValue, New ObjectParameter("CreateDate", createDate), New ObjectParameter("CreateDate", GetType(Date)))

        Dim subordinateToParameter As ObjectParameter = If(subordinateTo IsNot Nothing, New ObjectParameter("SubordinateTo", subordinateTo), New ObjectParameter("SubordinateTo", GetType(String)))

        ' Level is typed Long on both branches, so null and non-null calls bind to the same
        ' parameter type.
        Dim levelParameter As ObjectParameter = If(level.HasValue, New ObjectParameter("Level", level), New ObjectParameter("Level", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateFolderStructure", folderGUIDParameter, folderNameParameter, folderDescParameter, createDateParameter, subordinateToParameter, levelParameter)
    End Function

    ''' <summary>
    ''' Mirrors spUpdateExcLayer; the two differ only in the import name and the first parameter's
    ''' name.
    ''' </summary>
    Public Overridable Function spUpdateIncLayer(incLayerGUID As String, layerName As String) As Integer
        Dim incLayerGUIDParameter As ObjectParameter = If(incLayerGUID IsNot Nothing, New ObjectParameter("IncLayerGUID", incLayerGUID), New ObjectParameter("IncLayerGUID", GetType(String)))

        Dim layerNameParameter As ObjectParameter = If(layerName IsNot Nothing, New ObjectParameter("LayerName", layerName), New ObjectParameter("LayerName", GetType(String)))

        ' Returns the count ExecuteFunction reports; callers that need the changed data must query
        ' it separately.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateIncLayer", incLayerGUIDParameter, layerNameParameter)
    End Function

End Class
