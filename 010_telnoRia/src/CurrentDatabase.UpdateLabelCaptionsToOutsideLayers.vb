' Exposes a set of database stored procedures as methods on the Entity Framework context, one
' method per procedure, each returning the integer that ObjectContext.ExecuteFunction gives back.
' Every method follows the same path: each argument becomes a named ObjectParameter, and all of
' them are handed to the context's underlying ObjectContext in a single call. A missing argument,
' meaning a Nothing string or a Nullable with no value, becomes a parameter that has a declared
' type but a null value. The methods keep no state of their own, so they can be called in any
' order. The procedure names and parameter names are plain strings, so they must match the
' function imports in the entity model; nothing here checks them at compile time.
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Sends one ID and twenty-three text fields to spUpdateLabelCaptions. Being Overridable, a
    ''' derived context can replace the call. The result is whatever row count ExecuteFunction
    ''' reports, and this method does not interpret it.
    ''' </summary>
    Public Overridable Function spUpdateLabelCaptions(iD As Long?, partName As String, partMaterial As String, quantity As String, xDIM As String, yDIM As String, zDIM As String, partDesc As String, jobInfo1 As String, jobInfo2 As String, jobInfo3 As String, jobInfo4 As String, jobInfo5 As String, jobInfo6 As String, jobInfo7 As String, jobInfo8 As String, jobInfo9 As String, jobInfo10 As String, jobInfo11 As String, jobInfo12 As String, jobInfo13 As String, jobInfo14 As String, jobInfo15 As String, jobInfo16 As String) As Integer
        ' A Long? that has a value boxes as a plain Long, so the parameter type is taken from the
        ' value. Without a value, the type has to be given explicitly. For example, iD = 42 yields
        ' ID typed Int64 with value 42, while iD = Nothing yields ID typed Int64 with a null
        ' value.
        Dim iDParameter As ObjectParameter = If(iD.HasValue, New ObjectParameter("ID", iD), New ObjectParameter("ID", GetType(Long)))

        ' Only Nothing is sent as NULL. An empty string is not Nothing, so "" goes through as an
        ' empty string. The type-only constructor is used because no parameter type can be
        ' inferred from a Nothing value.
        Dim partNameParameter As ObjectParameter = If(partName IsNot Nothing, New ObjectParameter("PartName", partName), New ObjectParameter("PartName", GetType(String)))

        Dim partMaterialParameter As ObjectParameter = If(partMaterial IsNot Nothing, New ObjectParameter("PartMaterial", partMaterial), New ObjectParameter("PartMaterial", GetType(String)))

        ' Quantity and the three dimension values after it arrive as text and are forwarded
        ' unchanged. No numeric parsing or range check happens in this method.
        Dim quantityParameter As ObjectParameter = If(quantity IsNot Nothing, New ObjectParameter("Quantity", quantity), New ObjectParameter("Quantity", GetType(String)))

        Dim xDIMParameter As ObjectParameter = If(xDIM IsNot Nothing, New ObjectParameter("XDIM", xDIM), New ObjectParameter("XDIM", GetType(String)))

        Dim yDIMParameter As ObjectParameter = If(yDIM IsNot Nothing, New ObjectParameter("YDIM", yDIM), New ObjectParameter("YDIM", GetType(String)))

        Dim zDIMParameter As ObjectParameter = If(zDIM IsNot Nothing, New ObjectParameter("ZDIM", zDIM), New ObjectParameter("ZDIM", GetType(String)))

        Dim partDescParameter As ObjectParameter = If(partDesc IsNot Nothing, New ObjectParameter("PartDesc", partDesc), New ObjectParameter("PartDesc", GetType(String)))

        ' JobInfo1 through JobInfo16 map one to one onto the sixteen jobInfo arguments. Adding or
        ' dropping one means changing the signature, this block and the ExecuteFunction argument
        ' list together, and keeping them in step with the function import.
        Dim jobInfo1Parameter As ObjectParameter = If(jobInfo1 IsNot Nothing, New ObjectParameter("JobInfo1", jobInfo1), New ObjectParameter("JobInfo1", GetType(String)))

        Dim jobInfo2Parameter As ObjectParameter = If(jobInfo2 IsNot Nothing, New ObjectParameter("JobInfo2", jobInfo2), New ObjectParameter("JobInfo2", GetType(String)))

        Dim jobInfo3Parameter As ObjectParameter = If(jobInfo3 IsNot Nothing, New ObjectParameter("JobInfo3", jobInfo3), New ObjectParameter("JobInfo3", GetType(String)))

        Dim jobInfo4Parameter As ObjectParameter = If(jobInfo4 IsNot Nothing, New ObjectParameter("JobInfo4", jobInfo4), New ObjectParameter("JobInfo4", GetType(String)))

        Dim jobInfo5Parameter As ObjectParameter = If(jobInfo5 IsNot Nothing, New ObjectParameter("JobInfo5", jobInfo5), New ObjectParameter("JobInfo5", GetType(String)))

        Dim jobInfo6Parameter As ObjectParameter = If(jobInfo6 IsNot Nothing, New ObjectParameter("JobInfo6", jobInfo6), New ObjectParameter("JobInfo6", GetType(String)))

        Dim jobInfo7Parameter As ObjectParameter = If(jobInfo7 IsNot Nothing, New ObjectParameter("JobInfo7", jobInfo7), New ObjectParameter("JobInfo7", GetType(String)))

        Dim jobInfo8Parameter As ObjectParameter = If(jobInfo8 IsNot Nothing, New ObjectParameter("JobInfo8", jobInfo8), New ObjectParameter("JobInfo8", GetType(String)))

        Dim jobInfo9Parameter As ObjectParameter = If(jobInfo9 IsNot Nothing, New ObjectParameter("JobInfo9", jobInfo9), New ObjectParameter("JobInfo9", GetType(String)))

        Dim jobInfo10Parameter As ObjectParameter = If(jobInfo10 IsNot Nothing, New ObjectParameter("JobInfo10", jobInfo10), New ObjectParameter("JobInfo10", GetType(String)))

        Dim jobInfo11Parameter As ObjectParameter = If(jobInfo11 IsNot Nothing, New ObjectParameter("JobInfo11", jobInfo11), New ObjectParameter("JobInfo11", GetType(String)))

        Dim jobInfo12Parameter As ObjectParameter = If(jobInfo12 IsNot Nothing, New ObjectParameter("JobInfo12", jobInfo12), New ObjectParameter("JobInfo12", GetType(String)))

        Dim jobInfo13Parameter As ObjectParameter = If(jobInfo13 IsNot Nothing, New ObjectParameter("JobInfo13", jobInfo13), New ObjectParameter("JobInfo13", GetType(String)))

        Dim jobInfo14Parameter As ObjectParameter = If(jobInfo14 IsNot Nothing, New ObjectParameter("JobInfo14", jobInfo14), New ObjectParameter("JobInfo14", GetType(String)))

        Dim jobInfo15Parameter As ObjectParameter = If(jobInfo15 IsNot Nothing, New ObjectParameter("JobInfo15", jobInfo15), New ObjectParameter("JobInfo15", GetType(String)))

        Dim jobInfo16Parameter As ObjectParameter = If(jobInfo16 IsNot Nothing, New ObjectParameter("JobInfo16", jobInfo16), New ObjectParameter("JobInfo16", GetType(String)))

        ' DbContext implements IObjectContextAdapter explicitly, so the cast is needed to reach
        ' ObjectContext. ExecuteFunction without a result type runs the named function import and
        ' returns the row count the database reports for it. No entity results are materialized.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateLabelCaptions", iDParameter, partNameParameter, partMaterialParameter, quantityParameter, xDIMParameter, yDIMParameter, zDIMParameter, partDescParameter, jobInfo1Parameter, jobInfo2Parameter, jobInfo3Parameter, jobInfo4Parameter, jobInfo5Parameter, jobInfo6Parameter, jobInfo7Parameter, jobInfo8Parameter, jobInfo9Parameter, jobInfo10Parameter, jobInfo11Parameter, jobInfo12Parameter, jobInfo13Parameter, jobInfo14Parameter, jobInfo15Parameter, jobInfo16Parameter)
    End Function

    ''' <summary>
    ''' Sends a label GUID, a job GUID and ten generic label fields to spUpdateLabels. All twelve
    ''' arguments are strings, so any of them may be Nothing, which sends NULL.
    ''' </summary>
    Public Overridable Function spUpdateLabels(labelGUID As String, jobGUID As String, labelField1 As String, labelField2 As String, labelField3 As String, labelField4 As String, labelField5 As String, labelField6 As String, labelField7 As String, labelField8 As String, labelField9 As String, labelField10 As String) As Integer
        ' GUIDs travel as strings, not Guid values, so their format is not checked before the
        ' call.
        Dim labelGUIDParameter As ObjectParameter = If(labelGUID IsNot Nothing, New ObjectParameter("LabelGUID", labelGUID), New ObjectParameter("LabelGUID", GetType(String)))

        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        ' The ten label fields follow the same null rule. Their position in the final call is
        ' fixed by the ExecuteFunction argument list, not by the order they are built in.
        Dim labelField1Parameter As ObjectParameter = If(labelField1 IsNot Nothing, New ObjectParameter("LabelField1", labelField1), New ObjectParameter("LabelField1", GetType(String)))

        Dim labelField2Parameter As ObjectParameter = If(labelField2 IsNot Nothing, New ObjectParameter("LabelField2", labelField2), New ObjectParameter("LabelField2", GetType(String)))

        Dim labelField3Parameter As ObjectParameter = If(labelField3 IsNot Nothing, New ObjectParameter("LabelField3", labelField3), New ObjectParameter("LabelField3", GetType(String)))

        Dim labelField4Parameter As ObjectParameter = If(labelField4 IsNot Nothing, New ObjectParameter("LabelField4", labelField4), New ObjectParameter("LabelField4", GetType(String)))

        Dim labelField5Parameter As ObjectParameter = If(labelField5 IsNot Nothing, New ObjectParameter("LabelField5", labelField5), New ObjectParameter("LabelField5", GetType(String)))

        Dim labelField6Parameter As ObjectParameter = If(labelField6 IsNot Nothing, New ObjectParameter("LabelField6", labelField6), New ObjectParameter("LabelField6", GetType(String)))

        Dim labelField7Parameter As ObjectParameter = If(labelField7 IsNot Nothing, New ObjectParameter("LabelField7", labelField7), New ObjectParameter("LabelField7", GetType(String)))

        Dim labelField8Parameter As ObjectParameter = If(labelField8 IsNot Nothing, New ObjectParameter("LabelField8", labelField8), New ObjectParameter("LabelField8", GetType(String)))

        Dim labelField9Parameter As ObjectParameter = If(labelField9 IsNot Nothing, New ObjectParameter("LabelField9", labelField9), New ObjectParameter("LabelField9", GetType(String)))

        Dim labelField10Parameter As ObjectParameter = If(labelField10 IsNot Nothing, New ObjectParameter("LabelField10", labelField10), New ObjectParameter("LabelField10", GetType(String)))

        ' Returns the reported row count for the spUpdateLabels call.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateLabels", labelGUIDParameter, jobGUIDParameter, labelField1Parameter, labelField2Parameter, labelField3Parameter, labelField4Parameter, labelField5Parameter, labelField6Parameter, labelField7Parameter, labelField8Parameter, labelField9Parameter, labelField10Parameter)
    End Function

    ''' <summary>
    ''' Sends one limit checker result row to spUpdateLimitCheckerResults. All seven arguments are
    ''' strings, so Nothing in any of them becomes a NULL parameter.
    ''' </summary>
    Public Overridable Function spUpdateLimitCheckerResults(limitGUID As String, codeFile As String, lineNum As String, axis As String, effectiveValue As String, lowerLimit As String, upperLimit As String) As Integer
        Dim limitGUIDParameter As ObjectParameter = If(limitGUID IsNot Nothing, New ObjectParameter("LimitGUID", limitGUID), New ObjectParameter("LimitGUID", GetType(String)))

        Dim codeFileParameter As ObjectParameter = If(codeFile IsNot Nothing, New ObjectParameter("CodeFile", codeFile), New ObjectParameter("CodeFile", GetType(String)))

        ' LineNum is a string even though it names a line number, so "12" and "012" reach the
        ' procedure as different text.
        Dim lineNumParameter As ObjectParameter = If(lineNum IsNot Nothing, New ObjectParameter("LineNum", lineNum), New ObjectParameter("LineNum", GetType(String)))

        Dim axisParameter As ObjectParameter = If(axis IsNot Nothing, New ObjectParameter("Axis", axis), New ObjectParameter("Axis", GetType(String)))

        Dim effectiveValueParameter As ObjectParameter = If(effectiveValue IsNot Nothing, New ObjectParameter("EffectiveValue", effectiveValue), New ObjectParameter("EffectiveValue", GetType(String)))

        ' The lower and upper limits are forwarded as text. This method does not compare
        ' EffectiveValue against them or check that LowerLimit is below UpperLimit.
        Dim lowerLimitParameter As ObjectParameter = If(lowerLimit IsNot Nothing, New ObjectParameter("LowerLimit", lowerLimit), New ObjectParameter("LowerLimit", GetType(String)))

        Dim upperLimitParameter As ObjectParameter = If(upperLimit IsNot Nothing, New ObjectParameter("UpperLimit", upperLimit), New ObjectParameter("UpperLimit", GetType(String)))

        ' Returns the reported row count for the spUpdateLimitCheckerResults call.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateLimitCheckerResults", limitGUIDParameter, codeFileParameter, lineNumParameter, axisParameter, effectiveValueParameter, lowerLimitParameter, upperLimitParameter)
    End Function

    ''' <summary>
    ''' Sends one log entry to spUpdateLogEntry. It mixes string GUIDs and text with a nullable
    ''' integer type and a nullable date, each handled by its own null rule below.
    ''' </summary>
    Public Overridable Function spUpdateLogEntry(logGUID As String, jobGUID As String, logType As Integer?, logDate As DateTime?, logText As String) As Integer
        Dim logGUIDParameter As ObjectParameter = If(logGUID IsNot Nothing, New ObjectParameter("LogGUID", logGUID), New ObjectParameter("LogGUID", GetType(String)))

        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        ' An Integer? without a value becomes a typed Integer parameter with a null value, not
        ' zero. For example, logType = 3 sends 3, and logType = Nothing sends NULL.
        Dim logTypeParameter As ObjectParameter = If(logType.HasValue, New ObjectParameter("LogType", logType), New ObjectParameter("LogType", GetType(Integer)))

        ' The date is passed as a DateTime, not formatted into text, so its time part reaches the
        ' database as given. Nothing yields NULL rather than DateTime.MinValue.
        Dim logDateParameter As ObjectParameter = If(logDate.HasValue, New ObjectParameter("LogDate", logDate), New ObjectParameter("LogDate", GetType(DateTime)))

        Dim logTextParameter As ObjectParameter = If(logText IsNot Nothing, New ObjectParameter("LogText", logText), New ObjectParameter("LogText", GetType(String)))

        ' Returns the reported row count for the spUpdateLogEntry call.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateLogEntry", logGUIDParameter, jobGUIDParameter, logTypeParameter, logDateParameter, logTextParameter)
    End Function

    ''' <summary>
    ''' Sends a material cross reference to spUpdateMatCrossRef. It takes two nullable Long IDs
    ''' followed by three text fields.
    ''' </summary>
    Public Overridable Function spUpdateMatCrossRef(crossRefID As Long?, materialID As Long?, postFile As String, knowDrawing As String, matDesc As String) As Integer
        ' Both IDs use the Long? pattern, so an absent CrossRefID or MaterialID is sent as a NULL
        ' typed Int64 instead of 0.
        Dim crossRefIDParameter As ObjectParameter = If(crossRefID.HasValue, New ObjectParameter("CrossRefID", crossRefID), New ObjectParameter("CrossRefID", GetType(Long)))

        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Dim postFileParameter As ObjectParameter = If(postFile IsNot Nothing, New ObjectParameter("PostFile", postFile), New ObjectParameter("PostFile", GetType(String)))

        Dim knowDrawingParameter As ObjectParameter = If(knowDrawing IsNot Nothing, New ObjectParameter("KnowDrawing", knowDrawing), New ObjectParameter("KnowDrawing", GetType(String)))

        Dim matDescParameter As ObjectParameter = If(matDesc IsNot Nothing, New ObjectParameter("MatDesc", matDesc), New ObjectParameter("MatDesc", GetType(String)))

        ' Returns the reported row count for the spUpdateMatCrossRef call.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateMatCrossRef", crossRefIDParameter, materialIDParameter, postFileParameter, knowDrawingParameter, matDescParameter)
    End Function

    ''' <summary>
    ''' Sends a full material record of thirty-four arguments to spUpdateMaterials. Of these, one is
    ''' a Long? ID, seven are Boolean? flags and twenty-six are strings. Because the arguments are
    ''' positional, callers passing them without names must match this exact order.
    ''' </summary>
    Public Overridable Function spUpdateMaterials(materialID As Long?, matDesc As String, matCode As String, thickness As String, minDropOff As String, yDim As String, xDim As String, bridgeWidth As String, rotation As String, attribute1 As String, attribute2 As String, attribute3 As String, attribute4 As String, attribute5 As String, disableScrap As Boolean?, materialHandlingCode As String, deleted As Boolean?, lEdgeAllowance As String, rEdgeAllowance As String, tEdgeAllowance As String, bEdgeAllowance As String, cutScrap As Boolean?, useScrap As Boolean?, inventoryScrap As Boolean?, scrapCutDistFromPart As String, z0IsTop As Boolean?, nestType As String, cost As String, irEdgeAllowance As String, jobsPerCart As String, openCartThreshold As String, qty As String, priority As String, altMatDecreaseQty As Boolean?) As Integer
        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Dim matDescParameter As ObjectParameter = If(matDesc IsNot Nothing, New ObjectParameter("MatDesc", matDesc), New ObjectParameter("MatDesc", GetType(String)))

        Dim matCodeParameter As ObjectParameter = If(matCode IsNot Nothing, New ObjectParameter("MatCode", matCode), New ObjectParameter("MatCode", GetType(String)))

        Dim thicknessParameter As ObjectParameter = If(thickness IsNot Nothing, New ObjectParameter("Thickness", thickness), New ObjectParameter("Thickness", GetType(String)))

        Dim minDropOffParameter As ObjectParameter = If(minDropOff IsNot Nothing, New ObjectParameter("MinDropOff", minDropOff), New ObjectParameter("MinDropOff", GetType(String)))

        ' The signature takes YDim before XDim. Positional callers that swap them would silently
        ' send the values to the wrong parameters, since both are strings.
        Dim yDimParameter As ObjectParameter = If(yDim IsNot Nothing, New ObjectParameter("YDim", yDim), New ObjectParameter("YDim", GetType(String)))

        Dim xDimParameter As ObjectParameter = If(xDim IsNot Nothing, New ObjectParameter("XDim", xDim), New ObjectParameter("XDim", GetType(String)))

        Dim bridgeWidthParameter As ObjectParameter = If(bridgeWidth IsNot Nothing, New ObjectParameter("BridgeWidth", bridgeWidth), New ObjectParameter("BridgeWidth", GetType(String)))

        Dim rotationParameter As ObjectParameter = If(rotation IsNot Nothing, New ObjectParameter("Rotation", rotation), New ObjectParameter("Rotation", GetType(String)))

        Dim attribute1Parameter As ObjectParameter = If(attribute1 IsNot Nothing, New ObjectParameter("Attribute1", attribute1), New ObjectParameter("Attribute1", GetType(String)))

        Dim attribute2Parameter As ObjectParameter = If(attribute2 IsNot Nothing, New ObjectParameter("Attribute2", attribute2), New ObjectParameter("Attribute2", GetType(String)))

        Dim attribute3Parameter As ObjectParameter = If(attribute3 IsNot Nothing, New ObjectParameter("Attribute3", attribute3), New ObjectParameter("Attribute3", GetType(String)))

        Dim attribute4Parameter As ObjectParameter = If(attribute4 IsNot Nothing, New ObjectParameter("Attribute4", attribute4), New ObjectParameter("Attribute4", GetType(String)))

        Dim attribute5Parameter As ObjectParameter = If(attribute5 IsNot Nothing, New ObjectParameter("Attribute5", attribute5), New ObjectParameter("Attribute5", GetType(String)))

        ' A Boolean? with no value becomes a typed Boolean parameter with a null value, which is
        ' distinct from False. DisableScrap, Deleted, CutScrap, UseScrap, InventoryScrap, Z0IsTop
        ' and AltMatDecreaseQty all follow this rule.
        Dim disableScrapParameter As ObjectParameter = If(disableScrap.HasValue, New ObjectParameter("DisableScrap", disableScrap), New ObjectParameter("DisableScrap", GetType(Boolean)))

        Dim materialHandlingCodeParameter As ObjectParameter = If(materialHandlingCode IsNot Nothing, New ObjectParameter("MaterialHandlingCode", materialHandlingCode), New ObjectParameter("MaterialHandlingCode", GetType(String)))

        Dim deletedParameter As ObjectParameter = If(deleted.HasValue, New ObjectParameter("Deleted", deleted), New ObjectParameter("Deleted", GetType(Boolean)))

        ' The four edge allowances, like the other measurements in this method, are strings passed
        ' through without parsing.
        Dim lEdgeAllowanceParameter As ObjectParameter = If(lEdgeAllowance IsNot Nothing, New ObjectParameter("LEdgeAllowance", lEdgeAllowance), New ObjectParameter("LEdgeAllowance", GetType(String)))

        Dim rEdgeAllowanceParameter As ObjectParameter = If(rEdgeAllowance IsNot Nothing, New ObjectParameter("REdgeAllowance", rEdgeAllowance), New ObjectParameter("REdgeAllowance", GetType(String)))

        Dim tEdgeAllowanceParameter As ObjectParameter = If(tEdgeAllowance IsNot Nothing, New ObjectParameter("TEdgeAllowance", tEdgeAllowance), New ObjectParameter("TEdgeAllowance", GetType(String)))

        Dim bEdgeAllowanceParameter As ObjectParameter = If(bEdgeAllowance IsNot Nothing, New ObjectParameter("BEdgeAllowance", bEdgeAllowance), New ObjectParameter("BEdgeAllowance", GetType(String)))

        Dim cutScrapParameter As ObjectParameter = If(cutScrap.HasValue, New ObjectParameter("CutScrap", cutScrap), New ObjectParameter("CutScrap", GetType(Boolean)))

        Dim useScrapParameter As ObjectParameter = If(useScrap.HasValue, New ObjectParameter("UseScrap", useScrap), New ObjectParameter("UseScrap", GetType(Boolean)))

        Dim inventoryScrapParameter As ObjectParameter = If(inventoryScrap.HasValue, New ObjectParameter("InventoryScrap", inventoryScrap), New ObjectParameter("InventoryScrap", GetType(Boolean)))

        Dim scrapCutDistFromPartParameter As ObjectParameter = If(scrapCutDistFromPart IsNot Nothing, New ObjectParameter("ScrapCutDistFromPart", scrapCutDistFromPart), New ObjectParameter("ScrapCutDistFromPart", GetType(String)))

        Dim z0IsTopParameter As ObjectParameter = If(z0IsTop.HasValue, New ObjectParameter("Z0IsTop", z0IsTop), New ObjectParameter("Z0IsTop", GetType(Boolean)))

        Dim nestTypeParameter As ObjectParameter = If(nestType IsNot Nothing, New ObjectParameter("NestType", nestType), New ObjectParameter("NestType", GetType(String)))

        Dim costParameter As ObjectParameter = If(cost IsNot Nothing, New ObjectParameter("Cost", cost), New ObjectParameter("Cost", GetType(String)))

        ' The parameter is named IrEdgeAllowance exactly as the string here spells it, and that
        ' spelling must match the function import.
        Dim irEdgeAllowanceParameter As ObjectParameter = If(irEdgeAllowance IsNot Nothing, New ObjectParameter("IrEdgeAllowance", irEdgeAllowance), New ObjectParameter("IrEdgeAllowance", GetType(String)))

        Dim jobsPerCartParameter As ObjectParameter = If(jobsPerCart IsNot Nothing, New ObjectParameter("JobsPerCart", jobsPerCart), New ObjectParameter("JobsPerCart", GetType(String)))

        Dim openCartThresholdParameter As ObjectParameter = If(openCartThreshold IsNot Nothing, New ObjectParameter("OpenCartThreshold", openCartThreshold), New ObjectParameter("OpenCartThreshold", GetType(String)))

        Dim qtyParameter As ObjectParameter = If(qty IsNot Nothing, New ObjectParameter("Qty", qty), New ObjectParameter("Qty", GetType(String)))

        Dim priorityParameter As ObjectParameter = If(priority IsNot Nothing, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(String)))

        Dim altMatDecreaseQtyParameter As ObjectParameter = If(altMatDecreaseQty.HasValue, New ObjectParameter("AltMatDecreaseQty", altMatDecreaseQty), New ObjectParameter("AltMatDecreaseQty", GetType(Boolean)))

        ' The thirty-four parameters are listed in the same order as the method signature. Returns
        ' the reported row count for the spUpdateMaterials call.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateMaterials", materialIDParameter, matDescParameter, matCodeParameter, thicknessParameter, minDropOffParameter, yDimParameter, xDimParameter, bridgeWidthParameter, rotationParameter, attribute1Parameter, attribute2Parameter, attribute3Parameter, attribute4Parameter, attribute5Parameter, disableScrapParameter, materialHandlingCodeParameter, deletedParameter, lEdgeAllowanceParameter, rEdgeAllowanceParameter, tEdgeAllowanceParameter, bEdgeAllowanceParameter, cutScrapParameter, useScrapParameter, inventoryScrapParameter, scrapCutDistFromPartParameter, z0IsTopParameter, nestTypeParameter, costParameter, irEdgeAllowanceParameter, jobsPerCartParameter, openCartThresholdParameter, qtyParameter, priorityParameter, altMatDecreaseQtyParameter)
    End Function

    ''' <summary>
    ''' Sends a merge GUID and name to spUpdateMergedJobs. Either argument may be Nothing, which
    ''' sends NULL.
    ''' </summary>
    Public Overridable Function spUpdateMergedJobs(mergeGUID As String, mergename As String) As Integer
        Dim mergeGUIDParameter As ObjectParameter = If(mergeGUID IsNot Nothing, New ObjectParameter("MergeGUID", mergeGUID), New ObjectParameter("MergeGUID", GetType(String)))

        ' The parameter name is spelled Mergename, with a lowercase n. It is kept in that exact
        ' form so that it matches the function import.
        Dim mergenameParameter As ObjectParameter = If(mergename IsNot Nothing, New ObjectParameter("Mergename", mergename), New ObjectParameter("Mergename", GetType(String)))

        ' Returns the reported row count for the spUpdateMergedJobs call.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateMergedJobs", mergeGUIDParameter, mergenameParameter)
    End Function

    ''' <summary>
    ''' Sends one merge list entry to spUpdateMergeList. The entry links a merge GUID and a job GUID
    ''' under a nullable list ID.
    ''' </summary>
    Public Overridable Function spUpdateMergeList(listID As Long?, mergeGUID As String, jobGUID As String) As Integer
        Dim listIDParameter As ObjectParameter = If(listID.HasValue, New ObjectParameter("ListID", listID), New ObjectParameter("ListID", GetType(Long)))

        Dim mergeGUIDParameter As ObjectParameter = If(mergeGUID IsNot Nothing, New ObjectParameter("MergeGUID", mergeGUID), New ObjectParameter("MergeGUID", GetType(String)))

        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        ' An absent ListID is sent as a NULL typed Int64. Returns the reported row count.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateMergeList", listIDParameter, mergeGUIDParameter, jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Sends an outside layer's GUID, name and priority to spUpdateOutsideLayers.
    ''' </summary>
    Public Overridable Function spUpdateOutsideLayers(outsideLayerGUID As String, layerName As String, priority As Long?) As Integer
        Dim outsideLayerGUIDParameter As ObjectParameter = If(outsideLayerGUID IsNot Nothing, New ObjectParameter("OutsideLayerGUID", outsideLayerGUID), New ObjectParameter("OutsideLayerGUID", GetType(String)))

        Dim layerNameParameter As ObjectParameter = If(layerName IsNot Nothing, New ObjectParameter("LayerName", layerName), New ObjectParameter("LayerName", GetType(String)))

        ' Priority here is a Long?, unlike the string Priority taken by spUpdateMaterials, so a
        ' value that has no number sends a typed Int64 NULL.
        Dim priorityParameter As ObjectParameter = If(priority.HasValue, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(Long)))

        ' Returns the reported row count for the spUpdateOutsideLayers call.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateOutsideLayers", outsideLayerGUIDParameter, layerNameParameter, priorityParameter)
    End Function

End Class
