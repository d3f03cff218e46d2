' Exposes the application's Entity Framework 6 context: one DbSet per mapped entity, plus typed
' wrappers that run the model's function imports (stored procedures) through the underlying
' ObjectContext. The context binds to the connection string named CurrentDatabase, and its model
' comes from that mapping rather than from Code First. Each procedure wrapper turns its arguments
' into ObjectParameter values, sending a typed NULL when an argument is Nothing, then runs the
' import by name. RejectModifiedChanges edits the same change tracker that SaveChanges reads, so
' it only affects a save that comes after it.
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Infrastructure

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Marks every tracked entity that is currently Modified as Unchanged, so a following
    ''' SaveChanges issues no UPDATE for it.
    ''' </summary>
    Public Sub RejectModifiedChanges()
        ' With automatic change detection on, Entries() runs DetectChanges first, so property
        ' edits made since the last detection are already reported as Modified here.
        For Each T As DbEntityEntry In ChangeTracker.Entries()
            ' Only Modified entries are touched; Added, Deleted and Unchanged entries pass
            ' through, so pending inserts and deletes are still saved.
            Select Case T.State
                Case EntityState.Modified
                    'and now we have to reject this modified change
                    T.State = EntityState.Unchanged
            End Select
        Next
    End Sub
    ''' <summary>
    ''' The "name=" form requires a matching entry in the configuration file's connection strings;
    ''' without it the context cannot be created.
    ''' </summary>
    Public Sub New()
        MyBase.New("name=CurrentDatabase")
    End Sub

    ''' <summary>
    ''' EF calls this only when it tries to build a Code First model, which means the connection
    ''' string did not carry the model metadata; failing here stops a model being guessed from these
    ''' classes.
    ''' </summary>
    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        Throw New UnintentionalCodeFirstException()
    End Sub

    ''' <summary>
    ''' DbContext assigns each public DbSet property during construction, so these are ready to
    ''' query right after New.
    ''' </summary>
    Public Overridable Property AuditTrails() As DbSet(Of AuditTrail)

    Public Overridable Property BatchedJobs() As DbSet(Of BatchedJob)

    Public Overridable Property BatchLists() As DbSet(Of BatchList)

    Public Overridable Property DefaultDynVars() As DbSet(Of DefaultDynVar)

    Public Overridable Property DynVars() As DbSet(Of DynVar)

    Public Overridable Property ExcLayers() As DbSet(Of ExcLayer)

    Public Overridable Property FolderStructures() As DbSet(Of FolderStructure)

    Public Overridable Property IncLayers() As DbSet(Of IncLayer)

    Public Overridable Property JobDefaults() As DbSet(Of JobDefault)

    Public Overridable Property JobRecords() As DbSet(Of JobRecord)

    Public Overridable Property LabelCaptions() As DbSet(Of LabelCaption)

    Public Overridable Property Labels() As DbSet(Of Label)

    Public Overridable Property LimitCheckerResults() As DbSet(Of LimitCheckerResult)

    Public Overridable Property LogEntries() As DbSet(Of LogEntry)

    Public Overridable Property MatCrossRefs() As DbSet(Of MatCrossRef)

    Public Overridable Property Materials() As DbSet(Of Material)

    Public Overridable Property MergedJobs() As DbSet(Of MergedJob)

    Public Overridable Property MergeLists() As DbSet(Of MergeList)

    Public Overridable Property OutsideLayers() As DbSet(Of OutsideLayer)

    Public Overridable Property PartRecords() As DbSet(Of PartRecord)

    Public Overridable Property ReservedWords() As DbSet(Of ReservedWord)

    Public Overridable Property Scraps() As DbSet(Of Scrap)

    Public Overridable Property SystemDefaults() As DbSet(Of SystemDefault)

    Public Overridable Property SysVarChangedEntries() As DbSet(Of SysVarChangedEntry)

    Public Overridable Property TagVars() As DbSet(Of TagVar)

    Public Overridable Property TagVarsTemps() As DbSet(Of TagVarsTemp)

    Public Overridable Property UserButtons() As DbSet(Of UserButton)

    Public Overridable Property WizFormats() As DbSet(Of WizFormat)

    Public Overridable Property LabelConfigurations() As DbSet(Of LabelConfiguration)

    ''' <summary>
    ''' The set shares its name with its entity type, so inside this class the name refers to the
    ''' property.
    ''' </summary>
    Public Overridable Property XREF_JobRecord_LabelConfiguration() As DbSet(Of XREF_JobRecord_LabelConfiguration)

    Public Overridable Property VersionRegistrations() As DbSet(Of VersionRegistration)

    Public Overridable Property MultiPostTemplates() As DbSet(Of MultiPostTemplate)

    Public Overridable Property InsideLayers() As DbSet(Of InsideLayer)

    Public Overridable Property MaterialTypes() As DbSet(Of MaterialType)

    ''' <summary>
    ''' The non-generic ExecuteFunction returns the row count the provider reports for the command,
    ''' not a result set.
    ''' </summary>
    Public Overridable Function f_spCreateStoredProcedures() As Integer
        Return DirectCast(Me, IObjectContextAdapter) _
                    .ObjectContext.ExecuteFunction("f_spCreateStoredProcedures")
    End Function

    Public Overridable Function f_spCreateTables() As Integer
        Return DirectCast(Me, IObjectContextAdapter) _
                    .ObjectContext.ExecuteFunction("f_spCreateTables")
    End Function

    ''' <summary>
    ''' Rows come back as FolderStructure entities tracked by this context under the default
    ''' AppendOnly merge; the ObjectResult streams from the reader and can be enumerated only once.
    ''' </summary>
    Public Overridable Function sp_Get_Folder_Navigation() As ObjectResult(Of FolderStructure)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of FolderStructure)("sp_Get_Folder_Navigation")
    End Function

    ''' <summary>
    ''' The merge option controls how returned rows meet already tracked entities, for example
    ''' NoTracking to leave the context untouched.
    ''' </summary>
    Public Overridable Function sp_Get_Folder_Navigation(mergeOption As MergeOption) As ObjectResult(Of FolderStructure)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of FolderStructure)("sp_Get_Folder_Navigation", mergeOption)
    End Function

    Public Overridable Function sp_JobRecord_SelectRow(jobGUID As String) As ObjectResult(Of JobRecord)
        ' A Nothing argument still yields a parameter named JobGUID, typed String with no value,
        ' so the procedure receives NULL instead of the parameter being missing.
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter) _
                    .ObjectContext.ExecuteFunction(Of JobRecord)("sp_JobRecord_SelectRow", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' ExecuteFunction takes the merge option before the parameter list, unlike the overload above.
    ''' </summary>
    Public Overridable Function sp_JobRecord_SelectRow(jobGUID As String, mergeOption As MergeOption) As ObjectResult(Of JobRecord)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter) _
                    .ObjectContext.ExecuteFunction(Of JobRecord)("sp_JobRecord_SelectRow", mergeOption, jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Returns a single string column per row; the sequence may be empty if the procedure returns
    ''' no rows.
    ''' </summary>
    Public Overridable Function sp_JobRecords_ReturnNCCodeExtension(jobGUID As String) As ObjectResult(Of String)
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter) _
                    .ObjectContext.ExecuteFunction(Of String)("sp_JobRecords_ReturnNCCodeExtension", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' The result is the affected-row count. Example: materialID = Nothing fails HasValue, so a
    ''' Long-typed parameter with no value is sent and the procedure sees MaterialID as NULL.
    ''' </summary>
    Public Overridable Function sp_Materials_DeleteRow(materialID As Nullable(Of Long)) As Integer
        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter) _
                    .ObjectContext.ExecuteFunction("sp_Materials_DeleteRow", materialIDParameter)
    End Function

    ''' <summary>
    ''' Elements are Nullable(Of Long) because the procedure's column can hold NULL, so callers must
    ''' check both for an empty sequence and for a null element.
    ''' </summary>
    Public Overridable Function sp_Materials_DoesMatExistFromCode(matCode As String) As ObjectResult(Of Nullable(Of Long))
        Dim matCodeParameter As ObjectParameter = If(matCode IsNot Nothing, New ObjectParameter("MatCode", matCode), New ObjectParameter("MatCode", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Long))("sp_Materials_DoesMatExistFromCode", matCodeParameter)
    End Function

    ''' <summary>
    ''' Same shape as the code lookup above, keyed on the description instead.
    ''' </summary>
    Public Overridable Function sp_Materials_DoesMatExistFromDesc(matDesc As String) As ObjectResult(Of Nullable(Of Long))
        Dim matDescParameter As ObjectParameter = If(matDesc IsNot Nothing, New ObjectParameter("MatDesc", matDesc), New ObjectParameter("MatDesc", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Long))("sp_Materials_DoesMatExistFromDesc", matDescParameter)
    End Function

    Public Overridable Function sp_Materials_GetCodeFromDesc(matDesc As String) As ObjectResult(Of String)
        Dim matDescParameter As ObjectParameter = If(matDesc IsNot Nothing, New ObjectParameter("MatDesc", matDesc), New ObjectParameter("MatDesc", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of String)("sp_Materials_GetCodeFromDesc", matDescParameter)
    End Function

    ''' <summary>
    ''' The rows map to a complex result type, which the context does not track, so no merge option
    ''' overload exists for it.
    ''' </summary>
    Public Overridable Function sp_Materials_GetDataFromGUID(materialGUID As String) As ObjectResult(Of sp_Materials_GetDataFromGUID_Result)
        Dim materialGUIDParameter As ObjectParameter = If(materialGUID IsNot Nothing, New ObjectParameter("MaterialGUID", materialGUID), New ObjectParameter("MaterialGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_Materials_GetDataFromGUID_Result)("sp_Materials_GetDataFromGUID", materialGUIDParameter)
    End Function

    ''' <summary>
    ''' The parameter name MatCode must match the function import's parameter name, or execution
    ''' fails.
    ''' </summary>
    Public Overridable Function sp_Materials_GetDescFromCode(matCode As String) As ObjectResult(Of String)
        Dim matCodeParameter As ObjectParameter = If(matCode IsNot Nothing, New ObjectParameter("MatCode", matCode), New ObjectParameter("MatCode", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of String)("sp_Materials_GetDescFromCode", matCodeParameter)
    End Function

    ''' <summary>
    ''' Returns the ID column for the given code; Nothing as matCode sends NULL as described for the
    ''' JobGUID wrappers.
    ''' </summary>
    Public Overridable Function sp_Materials_GetIDFromCode(matCode As String) As ObjectResult(Of Nullable(Of Long))
        Dim matCodeParameter As ObjectParameter = If(matCode IsNot Nothing, New ObjectParameter("MatCode", matCode), New ObjectParameter("MatCode", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Long))("sp_Materials_GetIDFromCode", matCodeParameter)
    End Function

    ''' <summary>
    ''' Mirrors the code-based ID lookup, passing the description as MatDesc.
    ''' </summary>
    Public Overridable Function sp_Materials_GetIDFromDesc(matDesc As String) As ObjectResult(Of Nullable(Of Long))
        Dim matDescParameter As ObjectParameter = If(matDesc IsNot Nothing, New ObjectParameter("MatDesc", matDesc), New ObjectParameter("MatDesc", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Long))("sp_Materials_GetIDFromDesc", matDescParameter)
    End Function

End Class
