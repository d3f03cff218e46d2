' Exposes four database stored-procedure imports as methods on the Entity Framework context, each
' turning its .NET arguments into named ObjectParameter objects and running the procedure through
' the underlying ObjectContext. Every method follows the same two steps: build one parameter per
' argument, substituting a typed empty parameter when the argument is Nothing or has no value,
' then pass them all to ExecuteFunction and return its integer result. The methods share no state
' beyond the context itself, and none depends on another having been called first. Any change to a
' procedure's signature in the model has to be mirrored here by hand, in both the parameter list
' and the ExecuteFunction call.
Option Strict Off
Imports System
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
    Inherits System.Data.Entity.DbContext

    ''' <summary>
    ''' Takes thirty-eight arguments that map one-to-one onto the spInsertMaterials procedure's
    ''' parameters. Most values, including dimensions, cost, quantity and priority, travel as
    ''' strings, so any numeric conversion is left to the database side. Only the flag arguments are
    ''' Nullable(Of Boolean). When adding or removing a parameter, update the argument list, its
    ''' ObjectParameter line and the ExecuteFunction call together, keeping the name string
    ''' identical to the one the model declares.
    ''' </summary>
    Public Overridable Function spInsertMaterials(matDesc As String, matCode As String, thickness As String, minDropOff As String, yDim As String, xDim As String, bridgeWidth As String, rotation As String, attribute1 As String, attribute2 As String, attribute3 As String, attribute4 As String, attribute5 As String, disableScrap As Nullable(Of Boolean), materialHandlingCode As String, deleted As Nullable(Of Boolean), lEdgeAllowance As String, rEdgeAllowance As String, tEdgeAllowance As String, bEdgeAllowance As String, cutScrap As Nullable(Of Boolean), useScrap As Nullable(Of Boolean), inventoryScrap As Nullable(Of Boolean), scrapCutDistFromPart As String, z0IsTop As Nullable(Of Boolean), cost As String, nestType As String, irEdgeAllowance As String, jobsPerCart As String, openCartThreshold As String, qty As String, priority As String, altMatDecreaseQty As Nullable(Of Boolean), recordLocked As Nullable(Of Boolean), lockedBy As String, sKMinimumX As String, sKMinimumY As String, sKCutoffControl As Nullable(Of Boolean)) As Integer
        ' Each string argument follows this pattern: a non-null value is sent as is, while Nothing
        ' produces a parameter that carries only the type String and no value, so the procedure
        ' receives a database null of that type. For example, matDesc = Nothing still yields a
        ' "MatDesc" parameter, and the procedure still gets its full set of named inputs.
        Dim matDescParameter As ObjectParameter = If(matDesc IsNot Nothing, New ObjectParameter("MatDesc", matDesc), New ObjectParameter("MatDesc", GetType(String)))

        Dim matCodeParameter As ObjectParameter = If(matCode IsNot Nothing, New ObjectParameter("MatCode", matCode), New ObjectParameter("MatCode", GetType(String)))

        Dim thicknessParameter As ObjectParameter = If(thickness IsNot Nothing, New ObjectParameter("Thickness", thickness), New ObjectParameter("Thickness", GetType(String)))

        Dim minDropOffParameter As ObjectParameter = If(minDropOff IsNot Nothing, New ObjectParameter("MinDropOff", minDropOff), New ObjectParameter("MinDropOff", GetType(String)))

        Dim yDimParameter As ObjectParameter = If(yDim IsNot Nothing, New ObjectParameter("YDim", yDim), New ObjectParameter("YDim", GetType(String)))

        Dim xDimParameter As ObjectParameter = If(xDim IsNot Nothing, New ObjectParameter("XDim", xDim), New ObjectParameter("XDim", GetType(String)))

        Dim bridgeWidthParameter As ObjectParameter = If(bridgeWidth IsNot Nothing, New ObjectParameter("BridgeWidth", bridgeWidth), New ObjectParameter("BridgeWidth", GetType(String)))

        Dim rotationParameter As ObjectParameter = If(rotation IsNot Nothing, New ObjectParameter("Rotation", rotation), New ObjectParameter("Rotation", GetType(String)))

        Dim attribute1Parameter As ObjectParameter = If(attribute1 IsNot Nothing, New ObjectParameter("Attribute1", attribute1), New ObjectParameter("Attribute1", GetType(String)))

        Dim attribute2Parameter As ObjectParameter = If(attribute2 IsNot Nothing, New ObjectParameter("Attribute2", attribute2), New ObjectParameter("Attribute2", GetType(String)))

        Dim attribute3Parameter As ObjectParameter = If(attribute3 IsNot Nothing, New ObjectParameter("Attribute3", attribute3), New ObjectParameter("Attribute3", GetType(String)))

        Dim attribute4Parameter As ObjectParameter = If(attribute4 IsNot Nothing, New ObjectParameter("Attribute4", attribute4), New ObjectParameter("Attribute4", GetType(String)))

        Dim attribute5Parameter As ObjectParameter = If(attribute5 IsNot Nothing, New ObjectParameter("Attribute5", attribute5), New ObjectParameter("Attribute5", GetType(String)))

        ' Nullable flags are tested with HasValue rather than IsNot Nothing. disableScrap = True
        ' sends a Boolean True, while an empty Nullable sends a parameter typed Boolean with no
        ' value, which is a database null rather than False.
        Dim disableScrapParameter As ObjectParameter = If(disableScrap.HasValue, New ObjectParameter("DisableScrap", disableScrap), New ObjectParameter("DisableScrap", GetType(Boolean)))

        Dim materialHandlingCodeParameter As ObjectParameter = If(materialHandlingCode IsNot Nothing, New ObjectParameter("MaterialHandlingCode", materialHandlingCode), New ObjectParameter("MaterialHandlingCode", GetType(String)))

        Dim deletedParameter As ObjectParameter = If(deleted.HasValue, New ObjectParameter("Deleted", deleted), New ObjectParameter("Deleted", GetType(Boolean)))

        Dim lEdgeAllowanceParameter As ObjectParameter = If(lEdgeAllowance IsNot Nothing, New ObjectParameter("LEdgeAllowance", lEdgeAllowance), New ObjectParameter("LEdgeAllowance", GetType(String)))

        Dim rEdgeAllowanceParameter As ObjectParameter = If(rEdgeAllowance IsNot Nothing, New ObjectParameter("REdgeAllowance", rEdgeAllowance), New ObjectParameter("REdgeAllowance", GetType(String)))

        Dim tEdgeAllowanceParameter As ObjectParameter = If(tEdgeAllowance IsNot Nothing, New ObjectParameter("TEdgeAllowance", tEdgeAllowance), New ObjectParameter("TEdgeAllowance", GetType(String)))

        Dim bEdgeAllowanceParameter As ObjectParameter = If(bEdgeAllowance IsNot Nothing, New ObjectParameter("BEdgeAllowance", bEdgeAllowance), New ObjectParameter("BEdgeAllowance", GetType(String)))

        Dim cutScrapParameter As ObjectParameter = If(cutScrap.HasValue, New ObjectParameter("CutScrap", cutScrap), New ObjectParameter("CutScrap", GetType(Boolean)))

        Dim useScrapParameter As ObjectParameter = If(useScrap.HasValue, New ObjectParameter("UseScrap", useScrap), New ObjectParameter("UseScrap", GetType(Boolean)))

        Dim inventoryScrapParameter As ObjectParameter = If(inventoryScrap.HasValue, New ObjectParameter("InventoryScrap", inventoryScrap), New ObjectParameter("InventoryScrap", GetType(Boolean)))

        Dim scrapCutDistFromPartParameter As ObjectParameter = If(scrapCutDistFromPart IsNot Nothing, New ObjectParameter("ScrapCutDistFromPart", scrapCutDistFromPart), New ObjectParameter("ScrapCutDistFromPart", GetType(String)))

        ' The name string here is "Z0IsTop", with a digit zero, as is SKMinimumX below. The
        ' strings must match the model's parameter names exactly, so copy them instead of retyping
        ' them.
        Dim z0IsTopParameter As ObjectParameter = If(z0IsTop.HasValue, New ObjectParameter("Z0IsTop", z0IsTop), New ObjectParameter("Z0IsTop", GetType(Boolean)))

        Dim costParameter As ObjectParameter = If(cost IsNot Nothing, New ObjectParameter("Cost", cost), New ObjectParameter("Cost", GetType(String)))

        Dim nestTypeParameter As ObjectParameter = If(nestType IsNot Nothing, New ObjectParameter("NestType", nestType), New ObjectParameter("NestType", GetType(String)))

        Dim irEdgeAllowanceParameter As ObjectParameter = If(irEdgeAllowance IsNot Nothing, New ObjectParameter("IrEdgeAllowance", irEdgeAllowance), New ObjectParameter("IrEdgeAllowance", GetType(String)))

        Dim jobsPerCartParameter As ObjectParameter = If(jobsPerCart IsNot Nothing, New ObjectParameter("JobsPerCart", jobsPerCart), New ObjectParameter("JobsPerCart", GetType(String)))

        Dim openCartThresholdParameter As ObjectParameter = If(openCartThreshold IsNot Nothing, New ObjectParameter("OpenCartThreshold", openCartThreshold), New ObjectParameter("OpenCartThreshold", GetType(String)))

        Dim qtyParameter As ObjectParameter = If(qty IsNot Nothing, New ObjectParameter("Qty", qty), New ObjectParameter("Qty", GetType(String)))

        ' Priority is a String in this procedure, unlike spInsertOutsideLayers, where the same
        ' parameter name takes a Nullable(Of Long). Callers must format the value to suit
        ' whichever procedure they call.
        Dim priorityParameter As ObjectParameter = If(priority IsNot Nothing, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(String)))

        Dim altMatDecreaseQtyParameter As ObjectParameter = If(altMatDecreaseQty.HasValue, New ObjectParameter("AltMatDecreaseQty", altMatDecreaseQty), New ObjectParameter("AltMatDecreaseQty", GetType(Boolean)))

        Dim recordLockedParameter As ObjectParameter = If(recordLocked.HasValue, New ObjectParameter("RecordLocked", recordLocked), New ObjectParameter("RecordLocked", GetType(Boolean)))

        Dim lockedByParameter As ObjectParameter = If(lockedBy IsNot Nothing, New ObjectParameter("LockedBy", lockedBy), New ObjectParameter("LockedBy", GetType(String)))

        Dim sKMinimumXParameter As ObjectParameter = If(sKMinimumX IsNot Nothing, New ObjectParameter("SKMinimumX", sKMinimumX), New ObjectParameter("SKMinimumX", GetType(String)))

        Dim sKMinimumYParameter As ObjectParameter = If(sKMinimumY IsNot Nothing, New ObjectParameter("SKMinimumY", sKMinimumY), New ObjectParameter("SKMinimumY", GetType(String)))

        Dim sKCutoffControlParameter As ObjectParameter = If(sKCutoffControl.HasValue, New ObjectParameter("SKCutoffControl", sKCutoffControl), New ObjectParameter("SKCutoffControl", GetType(Boolean)))

        ' Casting the DbContext to IObjectContextAdapter reaches the ObjectContext, whose
        ' ExecuteFunction runs the function import named "spInsertMaterials" with the parameters
        ' listed. The returned Integer is what ExecuteFunction reports as rows affected, not an
        ' identifier of the inserted row. If the name or a parameter does not match the model's
        ' function import, the failure appears here at call time, not when the code compiles.
        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertMaterials", matDescParameter, matCodeParameter, thicknessParameter, minDropOffParameter, yDimParameter, xDimParameter, bridgeWidthParameter, rotationParameter, attribute1Parameter, attribute2Parameter, attribute3Parameter, attribute4Parameter, attribute5Parameter, disableScrapParameter, materialHandlingCodeParameter, deletedParameter, lEdgeAllowanceParameter, rEdgeAllowanceParameter, tEdgeAllowanceParameter, bEdgeAllowanceParameter, cutScrapParameter, useScrapParameter, inventoryScrapParameter, scrapCutDistFromPartParameter, z0IsTopParameter, costParameter, nestTypeParameter, irEdgeAllowanceParameter, jobsPerCartParameter, openCartThresholdParameter, qtyParameter, priorityParameter, altMatDecreaseQtyParameter, recordLockedParameter, lockedByParameter, sKMinimumXParameter, sKMinimumYParameter, sKCutoffControlParameter)
    End Function

    ''' <summary>
    ''' Runs spInsertMergedJobs with two string inputs, MergeGUID and Mergename. Either one may be
    ''' Nothing and is then sent as a typed null. The method returns ExecuteFunction's integer
    ''' result.
    ''' </summary>
    Public Overridable Function spInsertMergedJobs(mergeGUID As String, mergename As String) As Integer
        Dim mergeGUIDParameter As ObjectParameter = If(mergeGUID IsNot Nothing, New ObjectParameter("MergeGUID", mergeGUID), New ObjectParameter("MergeGUID", GetType(String)))

        ' The parameter name is "Mergename", with a lower-case n, and must stay exactly as the
        ' model spells it.
        Dim mergenameParameter As ObjectParameter = If(mergename IsNot Nothing, New ObjectParameter("Mergename", mergename), New ObjectParameter("Mergename", GetType(String)))

        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertMergedJobs", mergeGUIDParameter, mergenameParameter)
    End Function

    ''' <summary>
    ''' Runs spInsertMergeList with a MergeGUID and a JobGUID, both passed as strings. The method
    ''' does not check their format, so any string, or Nothing as a null, reaches the procedure
    ''' unchanged. It uses the same MergeGUID parameter name as spInsertMergedJobs.
    ''' </summary>
    Public Overridable Function spInsertMergeList(mergeGUID As String, jobGUID As String) As Integer
        Dim mergeGUIDParameter As ObjectParameter = If(mergeGUID IsNot Nothing, New ObjectParameter("MergeGUID", mergeGUID), New ObjectParameter("MergeGUID", GetType(String)))

        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertMergeList", mergeGUIDParameter, jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Runs spInsertOutsideLayers with a GUID string, a layer name, a nullable Long priority and a
    ''' nullable lock flag. For example, (someGuid, "Top", Nothing, True) sends OutsideLayerGUID and
    ''' LayerName as strings, Priority as a Long-typed null and RecordLocked as True.
    ''' </summary>
    Public Overridable Function spInsertOutsideLayers(outsideLayerGUID As String, layerName As String, priority As Nullable(Of Long), recordLocked As Nullable(Of Boolean)) As Integer
        Dim outsideLayerGUIDParameter As ObjectParameter = If(outsideLayerGUID IsNot Nothing, New ObjectParameter("OutsideLayerGUID", outsideLayerGUID), New ObjectParameter("OutsideLayerGUID", GetType(String)))

        Dim layerNameParameter As ObjectParameter = If(layerName IsNot Nothing, New ObjectParameter("LayerName", layerName), New ObjectParameter("LayerName", GetType(String)))

        ' An empty priority becomes a Long-typed parameter with no value, so the procedure sees a
        ' null, not zero. Pass 0 explicitly if a zero priority is intended.
        Dim priorityParameter As ObjectParameter = If(priority.HasValue, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(Long)))

        Dim recordLockedParameter As ObjectParameter = If(recordLocked.HasValue, New ObjectParameter("RecordLocked", recordLocked), New ObjectParameter("RecordLocked", GetType(Boolean)))

        ' The four parameters are passed in the same order the arguments are declared. The integer
        ' result comes straight from ExecuteFunction, as in the other methods.
        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertOutsideLayers", outsideLayerGUIDParameter, layerNameParameter, priorityParameter, recordLockedParameter)
    End Function

End Class
