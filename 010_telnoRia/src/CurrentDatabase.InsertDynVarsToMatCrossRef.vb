' Runs database stored procedures through Entity Framework function imports. Each method turns its
' arguments into named ObjectParameter objects and hands them to ObjectContext.ExecuteFunction.
' Every method follows the same path: for each argument it builds a parameter from the value, or a
' typed parameter with no value when the argument is Nothing or an empty Nullable. It then runs
' the import named by its string literal and returns the integer that call yields. The methods
' share no state beyond the context instance, and no call depends on another having run first.
' Each one executes against the database as soon as it is called instead of waiting for
' SaveChanges.
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
    Inherits DbContext
    ''' <summary>
    ''' Runs the spInsertDynVars import with four string arguments, each mapped to the procedure
    ''' parameter of the same name. The Integer returned is whatever ExecuteFunction reports for the
    ''' command, which is the affected-row count when the procedure returns no result set.
    ''' </summary>
    Public Overridable Function spInsertDynVars(dynGUID As String, jobGUID As String, dynVarName As String, varValue As String) As Integer
        Dim dynGUIDParameter As ObjectParameter
        ' Only Nothing takes the typed-null branch. Any other string is sent exactly as the caller
        ' gave it.
        If dynGUID IsNot Nothing Then
            ' The name-and-value constructor takes the parameter's type from the runtime type of
            ' the value, so this branch is only reached when there is a real value to inspect.
            dynGUIDParameter = New ObjectParameter("DynGUID", dynGUID)
        Else
            ' With no value to infer from, the type is given explicitly and the value stays unset.
            ' The procedure receives NULL for DynGUID, while the parameter still declares a String
            ' type.
            dynGUIDParameter = New ObjectParameter("DynGUID", GetType(String))
        End If

        Dim jobGUIDParameter As ObjectParameter
        ' JobGUID follows the same Nothing-to-NULL rule, independently of DynGUID, so any mix of
        ' present and absent arguments is allowed in one call.
        If jobGUID IsNot Nothing Then
            jobGUIDParameter = New ObjectParameter("JobGUID", jobGUID)
        Else
            jobGUIDParameter = New ObjectParameter("JobGUID", GetType(String))
        End If

        Dim dynVarNameParameter As ObjectParameter
        If dynVarName IsNot Nothing Then
            dynVarNameParameter = New ObjectParameter("DynVarName", dynVarName)
        Else
            dynVarNameParameter = New ObjectParameter("DynVarName", GetType(String))
        End If

        Dim varValueParameter As ObjectParameter
        If varValue IsNot Nothing Then
            varValueParameter = New ObjectParameter("VarValue", varValue)
        Else
            varValueParameter = New ObjectParameter("VarValue", GetType(String))
        End If

        ' DbContext exposes its ObjectContext only through the IObjectContextAdapter interface,
        ' hence the cast. The literal must match a function import in this context's model for the
        ' lookup to succeed.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertDynVars", dynGUIDParameter, jobGUIDParameter, dynVarNameParameter, varValueParameter)
    End Function

    ''' <summary>
    ''' Sends two strings and a nullable Boolean to spInsertExcLayer. A Nullable(Of Boolean) is a
    ''' structure, so it is tested with HasValue rather than IsNot Nothing.
    ''' </summary>
    Public Overridable Function spInsertExcLayer(excLayerGUID As String, layerName As String, recordLocked As System.Nullable(Of Boolean)) As Integer
        Dim excLayerGUIDParameter As ObjectParameter
        If excLayerGUID IsNot Nothing Then
            excLayerGUIDParameter = New ObjectParameter("ExcLayerGUID", excLayerGUID)
        Else
            excLayerGUIDParameter = New ObjectParameter("ExcLayerGUID", GetType(String))
        End If

        Dim layerNameParameter As ObjectParameter
        If layerName IsNot Nothing Then
            layerNameParameter = New ObjectParameter("LayerName", layerName)
        Else
            layerNameParameter = New ObjectParameter("LayerName", GetType(String))
        End If

        Dim recordLockedParameter As ObjectParameter
        ' A missing value follows the same typed-NULL route as a Nothing string, with Boolean as
        ' the declared type.
        If recordLocked.HasValue Then
            ' Passing the Nullable itself boxes its underlying Boolean, so the parameter's type is
            ' Boolean, not Nullable. For recordLocked = True the procedure receives True.
            recordLockedParameter = New ObjectParameter("RecordLocked", recordLocked)
        Else
            ' GetType(Boolean) matches the type the value branch would infer, so both branches
            ' declare the same parameter type and only the value differs.
            recordLockedParameter = New ObjectParameter("RecordLocked", GetType(Boolean))
        End If

        ' The three parameters are passed in the order the method declares them: key, name, lock
        ' flag.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertExcLayer", excLayerGUIDParameter, layerNameParameter, recordLockedParameter)
    End Function

    ''' <summary>
    ''' Passes seven folder fields to spInsertFolderStructure, mixing strings with nullable Date,
    ''' Long and Boolean arguments. Each argument is handled on its own, so any subset of them can
    ''' be NULL in the same call.
    ''' </summary>
    Public Overridable Function spInsertFolderStructure(folderGUID As String, folderName As String, folderDesc As String, createDate As System.Nullable(Of Date), subordinateTo As String, level As System.Nullable(Of Long), recordLocked As System.Nullable(Of Boolean)) As Integer
        Dim folderGUIDParameter As ObjectParameter
        If folderGUID IsNot Nothing Then
            folderGUIDParameter = New ObjectParameter("FolderGUID", folderGUID)
        Else
            folderGUIDParameter = New ObjectParameter("FolderGUID", GetType(String))
        End If

        Dim folderNameParameter As ObjectParameter
        If folderName IsNot Nothing Then
            folderNameParameter = New ObjectParameter("FolderName", folderName)
        Else
            folderNameParameter = New ObjectParameter("FolderName", GetType(String))
        End If

        Dim folderDescParameter As ObjectParameter
        If folderDesc IsNot Nothing Then
            folderDescParameter = New ObjectParameter("FolderDesc", folderDesc)
        Else
            folderDescParameter = New ObjectParameter("FolderDesc", GetType(String))
        End If

        Dim createDateParameter As ObjectParameter
        ' HasValue separates an omitted date from a supplied one. An explicit Date, even the
        ' default Date value, counts as present and is sent as that date.
        If createDate.HasValue Then
            ' The boxed Nullable becomes a plain Date, so the parameter type here matches the
            ' GetType(Date) used in the empty branch.
            createDateParameter = New ObjectParameter("CreateDate", createDate)
        Else
            createDateParameter = New ObjectParameter("CreateDate", GetType(Date))
        End If

        Dim subordinateToParameter As ObjectParameter
        ' SubordinateTo is a plain string, so Nothing becomes NULL and any other text, including a
        ' key of another folder, is forwarded without any check in this method.
        If subordinateTo IsNot Nothing Then
            subordinateToParameter = New ObjectParameter("SubordinateTo", subordinateTo)
        Else
            subordinateToParameter = New ObjectParameter("SubordinateTo", GetType(String))
        End If

        Dim levelParameter As ObjectParameter
        ' Level is a nullable Long. For example, level = 3 boxes as the Long 3, while an empty
        ' level is declared with GetType(Long) and goes as NULL, so the parameter stays a 64-bit
        ' integer either way.
        If level.HasValue Then
            levelParameter = New ObjectParameter("Level", level)
        Else
            levelParameter = New ObjectParameter("Level", GetType(Long))
        End If

        Dim recordLockedParameter As ObjectParameter
        If recordLocked.HasValue Then
            ' RecordLocked is built exactly as in the layer methods, with Boolean as the declared
            ' type whether or not a value is present.
            recordLockedParameter = New ObjectParameter("RecordLocked", recordLocked)
        Else
            recordLockedParameter = New ObjectParameter("RecordLocked", GetType(Boolean))
        End If

        ' All seven parameters go in one call. ExecuteFunction runs the import immediately, and
        ' this method returns its integer result as it is.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertFolderStructure", folderGUIDParameter, folderNameParameter, folderDescParameter, createDateParameter, subordinateToParameter, levelParameter, recordLockedParameter)
    End Function

    ''' <summary>
    ''' Has the same shape as spInsertExcLayer, differing only in the import name and in the first
    ''' parameter name, IncLayerGUID. A change to one of the two methods is not carried into the
    ''' other.
    ''' </summary>
    Public Overridable Function spInsertIncLayer(incLayerGUID As String, layerName As String, recordLocked As System.Nullable(Of Boolean)) As Integer
        Dim incLayerGUIDParameter As ObjectParameter
        If incLayerGUID IsNot Nothing Then
            incLayerGUIDParameter = New ObjectParameter("IncLayerGUID", incLayerGUID)
        Else
            incLayerGUIDParameter = New ObjectParameter("IncLayerGUID", GetType(String))
        End If

        Dim layerNameParameter As ObjectParameter
        If layerName IsNot Nothing Then
            layerNameParameter = New ObjectParameter("LayerName", layerName)
        Else
            layerNameParameter = New ObjectParameter("LayerName", GetType(String))
        End If

        Dim recordLockedParameter As ObjectParameter
        ' The lock flag again uses HasValue. With recordLocked = Nothing, the parameter is
        ' declared Boolean with no value and the procedure sees NULL.
        If recordLocked.HasValue Then
            recordLockedParameter = New ObjectParameter("RecordLocked", recordLocked)
        Else
            recordLockedParameter = New ObjectParameter("RecordLocked", GetType(Boolean))
        End If

        ' ExecuteFunction looks up spInsertIncLayer by name, so renaming the import in the model
        ' requires changing this literal too.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertIncLayer", incLayerGUIDParameter, layerNameParameter, recordLockedParameter)
    End Function

    ''' <summary>
    ''' Sends twenty-three strings to spInsertLabelCaptions: part name, material, quantity, three
    ''' dimensions, description and sixteen job info fields. Quantity and the dimensions are strings
    ''' here, so the method does no numeric parsing and the procedure receives whatever text the
    ''' caller gives.
    ''' </summary>
    Public Overridable Function spInsertLabelCaptions(partName As String, partMaterial As String, quantity As String, xDIM As String, yDIM As String, zDIM As String, partDesc As String, jobInfo1 As String, jobInfo2 As String, jobInfo3 As String, jobInfo4 As String, jobInfo5 As String, jobInfo6 As String, jobInfo7 As String, jobInfo8 As String, jobInfo9 As String, jobInfo10 As String, jobInfo11 As String, jobInfo12 As String, jobInfo13 As String, jobInfo14 As String, jobInfo15 As String, jobInfo16 As String) As Integer
        Dim partNameParameter As ObjectParameter
        If partName IsNot Nothing Then
            partNameParameter = New ObjectParameter("PartName", partName)
        Else
            partNameParameter = New ObjectParameter("PartName", GetType(String))
        End If

        Dim partMaterialParameter As ObjectParameter
        If partMaterial IsNot Nothing Then
            partMaterialParameter = New ObjectParameter("PartMaterial", partMaterial)
        Else
            partMaterialParameter = New ObjectParameter("PartMaterial", GetType(String))
        End If

        Dim quantityParameter As ObjectParameter
        ' Quantity is tested only for Nothing. For example, "12" is sent as the text "12", not as
        ' a number.
        If quantity IsNot Nothing Then
            quantityParameter = New ObjectParameter("Quantity", quantity)
        Else
            quantityParameter = New ObjectParameter("Quantity", GetType(String))
        End If

        Dim xDIMParameter As ObjectParameter
        ' The parameter names are XDIM, YDIM and ZDIM in upper case, while the arguments are xDIM,
        ' yDIM and zDIM. The procedure sees the ObjectParameter name string, not the argument
        ' name.
        If xDIM IsNot Nothing Then
            xDIMParameter = New ObjectParameter("XDIM", xDIM)
        Else
            xDIMParameter = New ObjectParameter("XDIM", GetType(String))
        End If

        Dim yDIMParameter As ObjectParameter
        If yDIM IsNot Nothing Then
            yDIMParameter = New ObjectParameter("YDIM", yDIM)
        Else
            yDIMParameter = New ObjectParameter("YDIM", GetType(String))
        End If

        Dim zDIMParameter As ObjectParameter
        If zDIM IsNot Nothing Then
            zDIMParameter = New ObjectParameter("ZDIM", zDIM)
        Else
            zDIMParameter = New ObjectParameter("ZDIM", GetType(String))
        End If

        Dim partDescParameter As ObjectParameter
        If partDesc IsNot Nothing Then
            partDescParameter = New ObjectParameter("PartDesc", partDesc)
        Else
            partDescParameter = New ObjectParameter("PartDesc", GetType(String))
        End If

        ' JobInfo1 through JobInfo16 repeat the Nothing check one by one. A caller filling only
        ' the first few fields sends NULL for the rest: for example, jobInfo1 = "A" with all the
        ' others Nothing yields one value and fifteen NULLs.
        Dim jobInfo1Parameter As ObjectParameter
        If jobInfo1 IsNot Nothing Then
            jobInfo1Parameter = New ObjectParameter("JobInfo1", jobInfo1)
        Else
            jobInfo1Parameter = New ObjectParameter("JobInfo1", GetType(String))
        End If

        Dim jobInfo2Parameter As ObjectParameter
        If jobInfo2 IsNot Nothing Then
            jobInfo2Parameter = New ObjectParameter("JobInfo2", jobInfo2)
        Else
            jobInfo2Parameter = New ObjectParameter("JobInfo2", GetType(String))
        End If

        Dim jobInfo3Parameter As ObjectParameter
        If jobInfo3 IsNot Nothing Then
            jobInfo3Parameter = New ObjectParameter("JobInfo3", jobInfo3)
        Else
            jobInfo3Parameter = New ObjectParameter("JobInfo3", GetType(String))
        End If

        Dim jobInfo4Parameter As ObjectParameter
        If jobInfo4 IsNot Nothing Then
            jobInfo4Parameter = New ObjectParameter("JobInfo4", jobInfo4)
        Else
            jobInfo4Parameter = New ObjectParameter("JobInfo4", GetType(String))
        End If

        Dim jobInfo5Parameter As ObjectParameter
        If jobInfo5 IsNot Nothing Then
            jobInfo5Parameter = New ObjectParameter("JobInfo5", jobInfo5)
        Else
            jobInfo5Parameter = New ObjectParameter("JobInfo5", GetType(String))
        End If

        Dim jobInfo6Parameter As ObjectParameter
        If jobInfo6 IsNot Nothing Then
            jobInfo6Parameter = New ObjectParameter("JobInfo6", jobInfo6)
        Else
            jobInfo6Parameter = New ObjectParameter("JobInfo6", GetType(String))
        End If

        Dim jobInfo7Parameter As ObjectParameter
        If jobInfo7 IsNot Nothing Then
            jobInfo7Parameter = New ObjectParameter("JobInfo7", jobInfo7)
        Else
            jobInfo7Parameter = New ObjectParameter("JobInfo7", GetType(String))
        End If

        Dim jobInfo8Parameter As ObjectParameter
        If jobInfo8 IsNot Nothing Then
            jobInfo8Parameter = New ObjectParameter("JobInfo8", jobInfo8)
        Else
            jobInfo8Parameter = New ObjectParameter("JobInfo8", GetType(String))
        End If

        Dim jobInfo9Parameter As ObjectParameter
        If jobInfo9 IsNot Nothing Then
            jobInfo9Parameter = New ObjectParameter("JobInfo9", jobInfo9)
        Else
            jobInfo9Parameter = New ObjectParameter("JobInfo9", GetType(String))
        End If

        ' From JobInfo10 upward the names carry two digits. Each name string has to match its
        ' procedure parameter exactly, because nothing builds these names in a loop.
        Dim jobInfo10Parameter As ObjectParameter
        If jobInfo10 IsNot Nothing Then
            jobInfo10Parameter = New ObjectParameter("JobInfo10", jobInfo10)
        Else
            jobInfo10Parameter = New ObjectParameter("JobInfo10", GetType(String))
        End If

        Dim jobInfo11Parameter As ObjectParameter
        If jobInfo11 IsNot Nothing Then
            jobInfo11Parameter = New ObjectParameter("JobInfo11", jobInfo11)
        Else
            jobInfo11Parameter = New ObjectParameter("JobInfo11", GetType(String))
        End If

        Dim jobInfo12Parameter As ObjectParameter
        If jobInfo12 IsNot Nothing Then
            jobInfo12Parameter = New ObjectParameter("JobInfo12", jobInfo12)
        Else
            jobInfo12Parameter = New ObjectParameter("JobInfo12", GetType(String))
        End If

        Dim jobInfo13Parameter As ObjectParameter
        If jobInfo13 IsNot Nothing Then
            jobInfo13Parameter = New ObjectParameter("JobInfo13", jobInfo13)
        Else
            jobInfo13Parameter = New ObjectParameter("JobInfo13", GetType(String))
        End If

        Dim jobInfo14Parameter As ObjectParameter
        If jobInfo14 IsNot Nothing Then
            jobInfo14Parameter = New ObjectParameter("JobInfo14", jobInfo14)
        Else
            jobInfo14Parameter = New ObjectParameter("JobInfo14", GetType(String))
        End If

        Dim jobInfo15Parameter As ObjectParameter
        If jobInfo15 IsNot Nothing Then
            jobInfo15Parameter = New ObjectParameter("JobInfo15", jobInfo15)
        Else
            jobInfo15Parameter = New ObjectParameter("JobInfo15", GetType(String))
        End If

        Dim jobInfo16Parameter As ObjectParameter
        If jobInfo16 IsNot Nothing Then
            jobInfo16Parameter = New ObjectParameter("JobInfo16", jobInfo16)
        Else
            jobInfo16Parameter = New ObjectParameter("JobInfo16", GetType(String))
        End If

        ' The parameters are listed in the same order as the method's arguments: the seven part
        ' fields, then JobInfo1 to JobInfo16.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertLabelCaptions", partNameParameter, partMaterialParameter, quantityParameter, xDIMParameter, yDIMParameter, zDIMParameter, partDescParameter, jobInfo1Parameter, jobInfo2Parameter, jobInfo3Parameter, jobInfo4Parameter, jobInfo5Parameter, jobInfo6Parameter, jobInfo7Parameter, jobInfo8Parameter, jobInfo9Parameter, jobInfo10Parameter, jobInfo11Parameter, jobInfo12Parameter, jobInfo13Parameter, jobInfo14Parameter, jobInfo15Parameter, jobInfo16Parameter)
    End Function

    ''' <summary>
    ''' Sends a label key, a job key and ten label fields to spInsertLabels. All twelve arguments
    ''' are strings, so the GUID values arrive as text rather than as Guid-typed parameters.
    ''' </summary>
    Public Overridable Function spInsertLabels(labelGUID As String, jobGUID As String, labelField1 As String, labelField2 As String, labelField3 As String, labelField4 As String, labelField5 As String, labelField6 As String, labelField7 As String, labelField8 As String, labelField9 As String, labelField10 As String) As Integer
        Dim labelGUIDParameter As ObjectParameter
        If labelGUID IsNot Nothing Then
            labelGUIDParameter = New ObjectParameter("LabelGUID", labelGUID)
        Else
            labelGUIDParameter = New ObjectParameter("LabelGUID", GetType(String))
        End If

        Dim jobGUIDParameter As ObjectParameter
        If jobGUID IsNot Nothing Then
            jobGUIDParameter = New ObjectParameter("JobGUID", jobGUID)
        Else
            jobGUIDParameter = New ObjectParameter("JobGUID", GetType(String))
        End If

        ' LabelField1 through LabelField10 each get their own parameter. Fields left as Nothing go
        ' as NULL instead of being dropped from the call, so the call always carries twelve
        ' parameters.
        Dim labelField1Parameter As ObjectParameter
        If labelField1 IsNot Nothing Then
            labelField1Parameter = New ObjectParameter("LabelField1", labelField1)
        Else
            labelField1Parameter = New ObjectParameter("LabelField1", GetType(String))
        End If

        Dim labelField2Parameter As ObjectParameter
        If labelField2 IsNot Nothing Then
            labelField2Parameter = New ObjectParameter("LabelField2", labelField2)
        Else
            labelField2Parameter = New ObjectParameter("LabelField2", GetType(String))
        End If

        Dim labelField3Parameter As ObjectParameter
        If labelField3 IsNot Nothing Then
            labelField3Parameter = New ObjectParameter("LabelField3", labelField3)
        Else
            labelField3Parameter = New ObjectParameter("LabelField3", GetType(String))
        End If

        Dim labelField4Parameter As ObjectParameter
        If labelField4 IsNot Nothing Then
            labelField4Parameter = New ObjectParameter("LabelField4", labelField4)
        Else
            labelField4Parameter = New ObjectParameter("LabelField4", GetType(String))
        End If

        Dim labelField5Parameter As ObjectParameter
        If labelField5 IsNot Nothing Then
            labelField5Parameter = New ObjectParameter("LabelField5", labelField5)
        Else
            labelField5Parameter = New ObjectParameter("LabelField5", GetType(String))
        End If

        Dim labelField6Parameter As ObjectParameter
        If labelField6 IsNot Nothing Then
            labelField6Parameter = New ObjectParameter("LabelField6", labelField6)
        Else
            labelField6Parameter = New ObjectParameter("LabelField6", GetType(String))
        End If

        Dim labelField7Parameter As ObjectParameter
        If labelField7 IsNot Nothing Then
            labelField7Parameter = New ObjectParameter("LabelField7", labelField7)
        Else
            labelField7Parameter = New ObjectParameter("LabelField7", GetType(String))
        End If

        Dim labelField8Parameter As ObjectParameter
        If labelField8 IsNot Nothing Then
            labelField8Parameter = New ObjectParameter("LabelField8", labelField8)
        Else
            labelField8Parameter = New ObjectParameter("LabelField8", GetType(String))
        End If

        Dim labelField9Parameter As ObjectParameter
        If labelField9 IsNot Nothing Then
            labelField9Parameter = New ObjectParameter("LabelField9", labelField9)
        Else
            labelField9Parameter = New ObjectParameter("LabelField9", GetType(String))
        End If

        Dim labelField10Parameter As ObjectParameter
        If labelField10 IsNot Nothing Then
            labelField10Parameter = New ObjectParameter("LabelField10", labelField10)
        Else
            labelField10Parameter = New ObjectParameter("LabelField10", GetType(String))
        End If

        ' Both keys come first, then the ten fields in numeric order, matching the argument list.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertLabels", labelGUIDParameter, jobGUIDParameter, labelField1Parameter, labelField2Parameter, labelField3Parameter, labelField4Parameter, labelField5Parameter, labelField6Parameter, labelField7Parameter, labelField8Parameter, labelField9Parameter, labelField10Parameter)
    End Function

    ''' <summary>
    ''' Sends seven strings describing one limit check to spInsertLimitCheckerResults, including the
    ''' line number and the effective, lower and upper values, all as text. This method only
    ''' forwards those values and compares none of them.
    ''' </summary>
    Public Overridable Function spInsertLimitCheckerResults(limitGUID As String, codeFile As String, lineNum As String, axis As String, effectiveValue As String, lowerLimit As String, upperLimit As String) As Integer
        Dim limitGUIDParameter As ObjectParameter
        If limitGUID IsNot Nothing Then
            limitGUIDParameter = New ObjectParameter("LimitGUID", limitGUID)
        Else
            limitGUIDParameter = New ObjectParameter("LimitGUID", GetType(String))
        End If

        Dim codeFileParameter As ObjectParameter
        If codeFile IsNot Nothing Then
            codeFileParameter = New ObjectParameter("CodeFile", codeFile)
        Else
            codeFileParameter = New ObjectParameter("CodeFile", GetType(String))
        End If

        Dim lineNumParameter As ObjectParameter
        ' LineNum is a string, so a line number such as 120 must be passed as "120". The method
        ' does not convert it.
        If lineNum IsNot Nothing Then
            lineNumParameter = New ObjectParameter("LineNum", lineNum)
        Else
            lineNumParameter = New ObjectParameter("LineNum", GetType(String))
        End If

        Dim axisParameter As ObjectParameter
        If axis IsNot Nothing Then
            axisParameter = New ObjectParameter("Axis", axis)
        Else
            axisParameter = New ObjectParameter("Axis", GetType(String))
        End If

        Dim effectiveValueParameter As ObjectParameter
        ' EffectiveValue, LowerLimit and UpperLimit share the Nothing-to-NULL rule. A check with
        ' no lower bound can therefore pass Nothing for lowerLimit and still send the other two
        ' values.
        If effectiveValue IsNot Nothing Then
            effectiveValueParameter = New ObjectParameter("EffectiveValue", effectiveValue)
        Else
            effectiveValueParameter = New ObjectParameter("EffectiveValue", GetType(String))
        End If

        Dim lowerLimitParameter As ObjectParameter
        If lowerLimit IsNot Nothing Then
            lowerLimitParameter = New ObjectParameter("LowerLimit", lowerLimit)
        Else
            lowerLimitParameter = New ObjectParameter("LowerLimit", GetType(String))
        End If

        Dim upperLimitParameter As ObjectParameter
        If upperLimit IsNot Nothing Then
            upperLimitParameter = New ObjectParameter("UpperLimit", upperLimit)
        Else
            upperLimitParameter = New ObjectParameter("UpperLimit", GetType(String))
        End If

        ' The seven parameters follow the argument order, and the integer from ExecuteFunction is
        ' returned unchanged.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertLimitCheckerResults", limitGUIDParameter, codeFileParameter, lineNumParameter, axisParameter, effectiveValueParameter, lowerLimitParameter, upperLimitParameter)
    End Function

    ''' <summary>
    ''' Sends a log key, a job key, a nullable Integer log type, a nullable Date and the log text to
    ''' spInsertLogEntry.
    ''' </summary>
    Public Overridable Function spInsertLogEntry(logGUID As String, jobGUID As String, logType As System.Nullable(Of Integer), logDate As System.Nullable(Of Date), logText As String) As Integer
        Dim logGUIDParameter As ObjectParameter
        If logGUID IsNot Nothing Then
            logGUIDParameter = New ObjectParameter("LogGUID", logGUID)
        Else
            logGUIDParameter = New ObjectParameter("LogGUID", GetType(String))
        End If

        Dim jobGUIDParameter As ObjectParameter
        If jobGUID IsNot Nothing Then
            jobGUIDParameter = New ObjectParameter("JobGUID", jobGUID)
        Else
            jobGUIDParameter = New ObjectParameter("JobGUID", GetType(String))
        End If

        Dim logTypeParameter As ObjectParameter
        ' For example, logType = 2 boxes as the Integer 2. An empty logType is declared with
        ' GetType(Integer), the 32-bit counterpart of the Long used for Level and MaterialID.
        If logType.HasValue Then
            logTypeParameter = New ObjectParameter("LogType", logType)
        Else
            logTypeParameter = New ObjectParameter("LogType", GetType(Integer))
        End If

        Dim logDateParameter As ObjectParameter
        ' When logDate has no value, the parameter goes as NULL; this method supplies no current
        ' time of its own.
        If logDate.HasValue Then
            logDateParameter = New ObjectParameter("LogDate", logDate)
        Else
            logDateParameter = New ObjectParameter("LogDate", GetType(Date))
        End If

        Dim logTextParameter As ObjectParameter
        ' LogText uses the same string rule as the other text fields, so a message of any length
        ' is sent unchanged by this method.
        If logText IsNot Nothing Then
            logTextParameter = New ObjectParameter("LogText", logText)
        Else
            logTextParameter = New ObjectParameter("LogText", GetType(String))
        End If

        ' The five parameters are passed in the order key, job, type, date, text.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertLogEntry", logGUIDParameter, jobGUIDParameter, logTypeParameter, logDateParameter, logTextParameter)
    End Function

    ''' <summary>
    ''' Takes a nullable Long material ID and three strings. Unlike the other methods here, its
    ''' first parameter is numeric rather than a GUID string.
    ''' </summary>
    Public Overridable Function spInsertMatCrossRef(materialID As System.Nullable(Of Long), postFile As String, knowDrawing As String, matDesc As String) As Integer
        Dim materialIDParameter As ObjectParameter
        ' For example, materialID = 42 is sent as the Long 42. With no value, the parameter keeps
        ' the Long type and carries NULL.
        If materialID.HasValue Then
            materialIDParameter = New ObjectParameter("MaterialID", materialID)
        Else
            materialIDParameter = New ObjectParameter("MaterialID", GetType(Long))
        End If

        Dim postFileParameter As ObjectParameter
        If postFile IsNot Nothing Then
            postFileParameter = New ObjectParameter("PostFile", postFile)
        Else
            postFileParameter = New ObjectParameter("PostFile", GetType(String))
        End If

        Dim knowDrawingParameter As ObjectParameter
        ' KnowDrawing and the other two strings become NULL only when they are Nothing; any other
        ' text is passed through.
        If knowDrawing IsNot Nothing Then
            knowDrawingParameter = New ObjectParameter("KnowDrawing", knowDrawing)
        Else
            knowDrawingParameter = New ObjectParameter("KnowDrawing", GetType(String))
        End If

        Dim matDescParameter As ObjectParameter
        If matDesc IsNot Nothing Then
            matDescParameter = New ObjectParameter("MatDesc", matDesc)
        Else
            matDescParameter = New ObjectParameter("MatDesc", GetType(String))
        End If

        ' This import's result is returned as it is, just like in every other method in the class.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertMatCrossRef", materialIDParameter, postFileParameter, knowDrawingParameter, matDescParameter)
    End Function

End Class
