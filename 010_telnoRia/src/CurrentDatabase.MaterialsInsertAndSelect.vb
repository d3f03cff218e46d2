' Exposes stored procedures on the materials data as methods of the Entity Framework context: one
' insert and a group of reads. Every method follows the same path. It wraps each argument in an
' ObjectParameter, reaches the underlying ObjectContext through the IObjectContextAdapter cast,
' and hands the procedure name and parameters to ExecuteFunction. The insert returns the count
' ExecuteFunction reports, while the reads return rows as a single-pass ObjectResult. Most reads
' come in pairs, where the second overload lets the caller choose how returned entities merge with
' ones the context already tracks, and Option Strict Off lets implicit narrowing conversions
' compile in this file.
Option Strict Off
Option Explicit On

Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Sends one new material record to the insert procedure. Any argument may be Nothing, or an
    ''' empty Nullable, and it then becomes a database null rather than an error. No value is
    ''' parsed, checked or trimmed here, so dimensions, costs and quantities pass through exactly as
    ''' the strings the caller supplies. The returned Integer is ExecuteFunction's count of affected
    ''' rows, not a new key.
    ''' </summary>
    Public Overridable Function sp_Materials_Insert(matDesc As String, matCode As String, thickness As String, minDropOff As String, yDim As String, xDim As String, bridgeWidth As String, edgeAllowance As String, rotation As String, attribute1 As String, attribute2 As String, attribute3 As String, attribute4 As String, attribute5 As String, disableScrap As Nullable(Of Boolean), materialHandlingCode As String, deleted As Nullable(Of Boolean), lEdgeAllowance As String, rEdgeAllowance As String, tEdgeAllowance As String, bEdgeAllowance As String, cutScrap As Nullable(Of Boolean), useScrap As Nullable(Of Boolean), inventoryScrap As Nullable(Of Boolean), scrapCutDistFromPart As String, z0IsTop As Nullable(Of Boolean), cost As String, nestType As String, irEdgeAllowance As String, jobsPerCart As String, openCartThreshold As String, qty As String, priority As String, altMatDecreaseQty As Nullable(Of Boolean), scrapCutDistFromPartY As String, scrapCutDefinition As Nullable(Of Integer), minDropOffY As String, sKOffsetDistance As String, sKXSpacingReal As String, sKYSpacingReal As String, sKEqualSpacing As Nullable(Of Boolean), sKXSpacingEQ As String, sKYSpacingEQ As String, sKEnable As Nullable(Of Boolean), scrap_overcut As String, inventoryToDiffMat As Nullable(Of Boolean), inventoryScrapDiffMat As String, materialGUID As String, inventoryToDiffMat_SwapAxis As Nullable(Of Boolean), twoSidedMaterial As Nullable(Of Boolean), secondSideMaterial As String, veneerMatch As Nullable(Of Boolean), recordLocked As Nullable(Of Boolean), attribute6 As String, attribute7 As String, attribute8 As String, attribute9 As String, attribute10 As String, yieldThreshold As String, materialType As String, overSizeScrapSplit As Nullable(Of Boolean), maxX As String, maxY As String, minXSplit As String, minYSplit As String) As Integer
        ' Every parameter uses the same pattern: a present value becomes a valued ObjectParameter,
        ' while Nothing yields a parameter carrying only the CLR type, which is sent as null. For
        ' example, matDesc = "" is not Nothing, so an empty string reaches the procedure, whereas
        ' matDesc = Nothing sends null. The name string must match the function import's parameter
        ' name in the model.
        Dim matDescParameter = If(matDesc IsNot Nothing, New ObjectParameter("MatDesc", matDesc), New ObjectParameter("MatDesc", GetType(String)))

        ' MatCode is built here exactly as in sp_Materials_SelectRowByMatCode below, so both calls
        ' treat Nothing and empty strings alike.
        Dim matCodeParameter = If(matCode IsNot Nothing, New ObjectParameter("MatCode", matCode), New ObjectParameter("MatCode", GetType(String)))

        ' Thickness, like the measurement values that follow, is typed String, so a caller
        ' converting numbers chooses the text format itself; this method applies no culture,
        ' rounding or range check.
        Dim thicknessParameter = If(thickness IsNot Nothing, New ObjectParameter("Thickness", thickness), New ObjectParameter("Thickness", GetType(String)))

        Dim minDropOffParameter = If(minDropOff IsNot Nothing, New ObjectParameter("MinDropOff", minDropOff), New ObjectParameter("MinDropOff", GetType(String)))

        Dim yDimParameter = If(yDim IsNot Nothing, New ObjectParameter("YDim", yDim), New ObjectParameter("YDim", GetType(String)))

        Dim xDimParameter = If(xDim IsNot Nothing, New ObjectParameter("XDim", xDim), New ObjectParameter("XDim", GetType(String)))

        Dim bridgeWidthParameter = If(bridgeWidth IsNot Nothing, New ObjectParameter("BridgeWidth", bridgeWidth), New ObjectParameter("BridgeWidth", GetType(String)))

        Dim edgeAllowanceParameter = If(edgeAllowance IsNot Nothing, New ObjectParameter("EdgeAllowance", edgeAllowance), New ObjectParameter("EdgeAllowance", GetType(String)))

        Dim rotationParameter = If(rotation IsNot Nothing, New ObjectParameter("Rotation", rotation), New ObjectParameter("Rotation", GetType(String)))

        Dim attribute1Parameter = If(attribute1 IsNot Nothing, New ObjectParameter("Attribute1", attribute1), New ObjectParameter("Attribute1", GetType(String)))

        Dim attribute2Parameter = If(attribute2 IsNot Nothing, New ObjectParameter("Attribute2", attribute2), New ObjectParameter("Attribute2", GetType(String)))

        Dim attribute3Parameter = If(attribute3 IsNot Nothing, New ObjectParameter("Attribute3", attribute3), New ObjectParameter("Attribute3", GetType(String)))

        Dim attribute4Parameter = If(attribute4 IsNot Nothing, New ObjectParameter("Attribute4", attribute4), New ObjectParameter("Attribute4", GetType(String)))

        Dim attribute5Parameter = If(attribute5 IsNot Nothing, New ObjectParameter("Attribute5", attribute5), New ObjectParameter("Attribute5", GetType(String)))

        ' Nullable Boolean arguments test HasValue instead of IsNot Nothing; when empty, the
        ' parameter is typed Boolean with no value, so the procedure sees null rather than False.
        ' Passing False explicitly is therefore different from leaving the flag unset.
        Dim disableScrapParameter = If(disableScrap.HasValue, New ObjectParameter("DisableScrap", disableScrap), New ObjectParameter("DisableScrap", GetType(Boolean)))

        Dim materialHandlingCodeParameter = If(materialHandlingCode IsNot Nothing, New ObjectParameter("MaterialHandlingCode", materialHandlingCode), New ObjectParameter("MaterialHandlingCode", GetType(String)))

        ' Deleted is an ordinary input flag; this method sends whatever the caller passes,
        ' including null, and does not default it to False.
        Dim deletedParameter = If(deleted.HasValue, New ObjectParameter("Deleted", deleted), New ObjectParameter("Deleted", GetType(Boolean)))

        Dim lEdgeAllowanceParameter = If(lEdgeAllowance IsNot Nothing, New ObjectParameter("LEdgeAllowance", lEdgeAllowance), New ObjectParameter("LEdgeAllowance", GetType(String)))

        Dim rEdgeAllowanceParameter = If(rEdgeAllowance IsNot Nothing, New ObjectParameter("REdgeAllowance", rEdgeAllowance), New ObjectParameter("REdgeAllowance", GetType(String)))

        Dim tEdgeAllowanceParameter = If(tEdgeAllowance IsNot Nothing, New ObjectParameter("TEdgeAllowance", tEdgeAllowance), New ObjectParameter("TEdgeAllowance", GetType(String)))

        Dim bEdgeAllowanceParameter = If(bEdgeAllowance IsNot Nothing, New ObjectParameter("BEdgeAllowance", bEdgeAllowance), New ObjectParameter("BEdgeAllowance", GetType(String)))

        Dim cutScrapParameter = If(cutScrap.HasValue, New ObjectParameter("CutScrap", cutScrap), New ObjectParameter("CutScrap", GetType(Boolean)))

        Dim useScrapParameter = If(useScrap.HasValue, New ObjectParameter("UseScrap", useScrap), New ObjectParameter("UseScrap", GetType(Boolean)))

        Dim inventoryScrapParameter = If(inventoryScrap.HasValue, New ObjectParameter("InventoryScrap", inventoryScrap), New ObjectParameter("InventoryScrap", GetType(Boolean)))

        Dim scrapCutDistFromPartParameter = If(scrapCutDistFromPart IsNot Nothing, New ObjectParameter("ScrapCutDistFromPart", scrapCutDistFromPart), New ObjectParameter("ScrapCutDistFromPart", GetType(String)))

        Dim z0IsTopParameter = If(z0IsTop.HasValue, New ObjectParameter("Z0IsTop", z0IsTop), New ObjectParameter("Z0IsTop", GetType(Boolean)))

        Dim costParameter = If(cost IsNot Nothing, New ObjectParameter("Cost", cost), New ObjectParameter("Cost", GetType(String)))

        Dim nestTypeParameter = If(nestType IsNot Nothing, New ObjectParameter("NestType", nestType), New ObjectParameter("NestType", GetType(String)))

        Dim irEdgeAllowanceParameter = If(irEdgeAllowance IsNot Nothing, New ObjectParameter("IrEdgeAllowance", irEdgeAllowance), New ObjectParameter("IrEdgeAllowance", GetType(String)))

        Dim jobsPerCartParameter = If(jobsPerCart IsNot Nothing, New ObjectParameter("JobsPerCart", jobsPerCart), New ObjectParameter("JobsPerCart", GetType(String)))

        Dim openCartThresholdParameter = If(openCartThreshold IsNot Nothing, New ObjectParameter("OpenCartThreshold", openCartThreshold), New ObjectParameter("OpenCartThreshold", GetType(String)))

        Dim qtyParameter = If(qty IsNot Nothing, New ObjectParameter("Qty", qty), New ObjectParameter("Qty", GetType(String)))

        Dim priorityParameter = If(priority IsNot Nothing, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(String)))

        Dim altMatDecreaseQtyParameter = If(altMatDecreaseQty.HasValue, New ObjectParameter("AltMatDecreaseQty", altMatDecreaseQty), New ObjectParameter("AltMatDecreaseQty", GetType(Boolean)))

        Dim scrapCutDistFromPartYParameter = If(scrapCutDistFromPartY IsNot Nothing, New ObjectParameter("ScrapCutDistFromPartY", scrapCutDistFromPartY), New ObjectParameter("ScrapCutDistFromPartY", GetType(String)))

        ' ScrapCutDefinition is the only integer input of the insert; an empty Nullable becomes an
        ' Integer-typed null, never 0.
        Dim scrapCutDefinitionParameter = If(scrapCutDefinition.HasValue, New ObjectParameter("ScrapCutDefinition", scrapCutDefinition), New ObjectParameter("ScrapCutDefinition", GetType(Integer)))

        Dim minDropOffYParameter = If(minDropOffY IsNot Nothing, New ObjectParameter("MinDropOffY", minDropOffY), New ObjectParameter("MinDropOffY", GetType(String)))

        Dim sKOffsetDistanceParameter = If(sKOffsetDistance IsNot Nothing, New ObjectParameter("SKOffsetDistance", sKOffsetDistance), New ObjectParameter("SKOffsetDistance", GetType(String)))

        Dim sKXSpacingRealParameter = If(sKXSpacingReal IsNot Nothing, New ObjectParameter("SKXSpacingReal", sKXSpacingReal), New ObjectParameter("SKXSpacingReal", GetType(String)))

        Dim sKYSpacingRealParameter = If(sKYSpacingReal IsNot Nothing, New ObjectParameter("SKYSpacingReal", sKYSpacingReal), New ObjectParameter("SKYSpacingReal", GetType(String)))

        ' SKEqualSpacing and SKEnable follow the Boolean rule above; the X and Y spacing strings
        ' around them are sent independently, and nothing here makes one depend on another.
        Dim sKEqualSpacingParameter = If(sKEqualSpacing.HasValue, New ObjectParameter("SKEqualSpacing", sKEqualSpacing), New ObjectParameter("SKEqualSpacing", GetType(Boolean)))

        Dim sKXSpacingEQParameter = If(sKXSpacingEQ IsNot Nothing, New ObjectParameter("SKXSpacingEQ", sKXSpacingEQ), New ObjectParameter("SKXSpacingEQ", GetType(String)))

        Dim sKYSpacingEQParameter = If(sKYSpacingEQ IsNot Nothing, New ObjectParameter("SKYSpacingEQ", sKYSpacingEQ), New ObjectParameter("SKYSpacingEQ", GetType(String)))

        Dim sKEnableParameter = If(sKEnable.HasValue, New ObjectParameter("SKEnable", sKEnable), New ObjectParameter("SKEnable", GetType(Boolean)))

        Dim scrap_overcutParameter = If(scrap_overcut IsNot Nothing, New ObjectParameter("scrap_overcut", scrap_overcut), New ObjectParameter("scrap_overcut", GetType(String)))

        Dim inventoryToDiffMatParameter = If(inventoryToDiffMat.HasValue, New ObjectParameter("InventoryToDiffMat", inventoryToDiffMat), New ObjectParameter("InventoryToDiffMat", GetType(Boolean)))

        Dim inventoryScrapDiffMatParameter = If(inventoryScrapDiffMat IsNot Nothing, New ObjectParameter("InventoryScrapDiffMat", inventoryScrapDiffMat), New ObjectParameter("InventoryScrapDiffMat", GetType(String)))

        ' MaterialGUID travels as a String, so the caller supplies the text form of the
        ' identifier; Nothing sends null and no identifier is generated here.
        Dim materialGUIDParameter = If(materialGUID IsNot Nothing, New ObjectParameter("MaterialGUID", materialGUID), New ObjectParameter("MaterialGUID", GetType(String)))

        Dim inventoryToDiffMat_SwapAxisParameter = If(inventoryToDiffMat_SwapAxis.HasValue, New ObjectParameter("InventoryToDiffMat_SwapAxis", inventoryToDiffMat_SwapAxis), New ObjectParameter("InventoryToDiffMat_SwapAxis", GetType(Boolean)))

        Dim twoSidedMaterialParameter = If(twoSidedMaterial.HasValue, New ObjectParameter("TwoSidedMaterial", twoSidedMaterial), New ObjectParameter("TwoSidedMaterial", GetType(Boolean)))

        Dim secondSideMaterialParameter = If(secondSideMaterial IsNot Nothing, New ObjectParameter("SecondSideMaterial", secondSideMaterial), New ObjectParameter("SecondSideMaterial", GetType(String)))

        Dim veneerMatchParameter = If(veneerMatch.HasValue, New ObjectParameter("VeneerMatch", veneerMatch), New ObjectParameter("VeneerMatch", GetType(Boolean)))

        Dim recordLockedParameter = If(recordLocked.HasValue, New ObjectParameter("RecordLocked", recordLocked), New ObjectParameter("RecordLocked", GetType(Boolean)))

        Dim attribute6Parameter = If(attribute6 IsNot Nothing, New ObjectParameter("Attribute6", attribute6), New ObjectParameter("Attribute6", GetType(String)))

        Dim attribute7Parameter = If(attribute7 IsNot Nothing, New ObjectParameter("Attribute7", attribute7), New ObjectParameter("Attribute7", GetType(String)))

        Dim attribute8Parameter = If(attribute8 IsNot Nothing, New ObjectParameter("Attribute8", attribute8), New ObjectParameter("Attribute8", GetType(String)))

        Dim attribute9Parameter = If(attribute9 IsNot Nothing, New ObjectParameter("Attribute9", attribute9), New ObjectParameter("Attribute9", GetType(String)))

        Dim attribute10Parameter = If(attribute10 IsNot Nothing, New ObjectParameter("Attribute10", attribute10), New ObjectParameter("Attribute10", GetType(String)))

        Dim yieldThresholdParameter = If(yieldThreshold IsNot Nothing, New ObjectParameter("YieldThreshold", yieldThreshold), New ObjectParameter("YieldThreshold", GetType(String)))

        Dim materialTypeParameter = If(materialType IsNot Nothing, New ObjectParameter("MaterialType", materialType), New ObjectParameter("MaterialType", GetType(String)))

        Dim overSizeScrapSplitParameter = If(overSizeScrapSplit.HasValue, New ObjectParameter("OverSizeScrapSplit", overSizeScrapSplit), New ObjectParameter("OverSizeScrapSplit", GetType(Boolean)))

        Dim maxXParameter = If(maxX IsNot Nothing, New ObjectParameter("MaxX", maxX), New ObjectParameter("MaxX", GetType(String)))

        Dim maxYParameter = If(maxY IsNot Nothing, New ObjectParameter("MaxY", maxY), New ObjectParameter("MaxY", GetType(String)))

        Dim minXSplitParameter = If(minXSplit IsNot Nothing, New ObjectParameter("MinXSplit", minXSplit), New ObjectParameter("MinXSplit", GetType(String)))

        Dim minYSplitParameter = If(minYSplit IsNot Nothing, New ObjectParameter("MinYSplit", minYSplit), New ObjectParameter("MinYSplit", GetType(String)))

        ' DbContext exposes its ObjectContext only through the IObjectContextAdapter interface,
        ' hence the cast. ExecuteFunction runs the procedure at once and returns its affected-row
        ' count, and any database error surfaces as an exception from this call. The non-generic
        ' overload materializes nothing, so no entity enters the change tracker, and pending
        ' changes in the context are not saved by it.
        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_Materials_Insert", matDescParameter, matCodeParameter, thicknessParameter, minDropOffParameter, yDimParameter, xDimParameter, bridgeWidthParameter, edgeAllowanceParameter, rotationParameter, attribute1Parameter, attribute2Parameter, attribute3Parameter, attribute4Parameter, attribute5Parameter, disableScrapParameter, materialHandlingCodeParameter, deletedParameter, lEdgeAllowanceParameter, rEdgeAllowanceParameter, tEdgeAllowanceParameter, bEdgeAllowanceParameter, cutScrapParameter, useScrapParameter, inventoryScrapParameter, scrapCutDistFromPartParameter, z0IsTopParameter, costParameter, nestTypeParameter, irEdgeAllowanceParameter, jobsPerCartParameter, openCartThresholdParameter, qtyParameter, priorityParameter, altMatDecreaseQtyParameter, scrapCutDistFromPartYParameter, scrapCutDefinitionParameter, minDropOffYParameter, sKOffsetDistanceParameter, sKXSpacingRealParameter, sKYSpacingRealParameter, sKEqualSpacingParameter, sKXSpacingEQParameter, sKYSpacingEQParameter, sKEnableParameter, scrap_overcutParameter, inventoryToDiffMatParameter, inventoryScrapDiffMatParameter, materialGUIDParameter, inventoryToDiffMat_SwapAxisParameter, twoSidedMaterialParameter, secondSideMaterialParameter, veneerMatchParameter, recordLockedParameter, attribute6Parameter, attribute7Parameter, attribute8Parameter, attribute9Parameter, attribute10Parameter, yieldThresholdParameter, materialTypeParameter, overSizeScrapSplitParameter, maxXParameter, maxYParameter, minXSplitParameter, minYSplitParameter)
    End Function

    ''' <summary>
    ''' Runs the select-all procedure and maps its rows to Material entities. Without a merge
    ''' option, ExecuteFunction uses AppendOnly, so rows already tracked keep their in-memory values
    ''' and new rows are attached. An ObjectResult can be enumerated only once and a second pass
    ''' throws, so callers needing two passes should copy it to a list first.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectAll() As ObjectResult(Of Material)
        ' The procedure runs when ExecuteFunction is called, but rows are read from the open
        ' reader as the result is enumerated, so the context must not be disposed before
        ' enumeration ends.
        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectAll")
    End Function

    ''' <summary>
    ''' Same as the overload above, with the caller choosing the MergeOption. For example,
    ''' NoTracking returns detached Material objects that SaveChanges ignores, while
    ''' OverwriteChanges replaces the values of already tracked entities with the database row.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectAll(mergeOption As System.Data.Entity.Core.Objects.MergeOption) As ObjectResult(Of Material)
        ' ExecuteFunction takes the merge option before any parameters; this procedure takes none.
        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectAll", mergeOption)
    End Function

    ''' <summary>
    ''' Reads through the NoGUID variant of the select-all procedure; which rows or columns differ
    ''' is decided by the procedure, and the result maps to Material like the other reads.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectAllNoGUID() As ObjectResult(Of Material)
        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectAllNoGUID")
    End Function

    ''' <summary>
    ''' Merge-option form of the NoGUID read; the same tracking rules as sp_Materials_SelectAll
    ''' apply.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectAllNoGUID(mergeOption As System.Data.Entity.Core.Objects.MergeOption) As ObjectResult(Of Material)
        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectAllNoGUID", mergeOption)
    End Function

    ''' <summary>
    ''' Row order comes from the procedure; the method adds no sorting, so enumerating the
    ''' ObjectResult keeps whatever order the database returns.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectAllOrderByMatCode() As ObjectResult(Of Material)
        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectAllOrderByMatCode")
    End Function

    Public Overridable Function sp_Materials_SelectAllOrderByMatCode(mergeOption As System.Data.Entity.Core.Objects.MergeOption) As ObjectResult(Of Material)
        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectAllOrderByMatCode", mergeOption)
    End Function

    ''' <summary>
    ''' Same shape as the MatCode-ordered read; only the procedure name, and so the ordering the
    ''' procedure applies, differs.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectAllOrderByMatID() As ObjectResult(Of Material)
        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectAllOrderByMatID")
    End Function

    Public Overridable Function sp_Materials_SelectAllOrderByMatID(mergeOption As System.Data.Entity.Core.Objects.MergeOption) As ObjectResult(Of Material)
        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectAllOrderByMatID", mergeOption)
    End Function

    ''' <summary>
    ''' Maps rows to sp_Materials_SelectAllShortListGUID_Result instead of Material and is the only
    ''' read here without a merge-option overload. The result is still a single-pass ObjectResult.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectAllShortListGUID() As ObjectResult(Of sp_Materials_SelectAllShortListGUID_Result)
        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_Materials_SelectAllShortListGUID_Result)("sp_Materials_SelectAllShortListGUID")
    End Function

    ''' <summary>
    ''' Returns whatever rows the procedure yields as a sequence, which can be empty, so callers
    ''' should use FirstOrDefault or an equivalent and handle Nothing rather than assume a row
    ''' exists.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectFirstMaterial() As ObjectResult(Of Material)
        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectFirstMaterial")
    End Function

    Public Overridable Function sp_Materials_SelectFirstMaterial(mergeOption As System.Data.Entity.Core.Objects.MergeOption) As ObjectResult(Of Material)
        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectFirstMaterial", mergeOption)
    End Function

    ''' <summary>
    ''' Looks up materials by ID. A Nothing ID builds a Long-typed parameter without a value, so the
    ''' procedure receives null; sp_Materials_SelectRow(42) sends 42. The result is a sequence
    ''' rather than a single Material and is empty when the procedure returns no row.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectRow(materialID As Nullable(Of Long)) As ObjectResult(Of Material)
        Dim materialIDParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectRow", materialIDParameter)
    End Function

    ''' <summary>
    ''' Merge-option form of the ID lookup; ExecuteFunction takes the merge option before the
    ''' parameter list, the reverse of this method's argument order.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectRow(materialID As Nullable(Of Long), mergeOption As System.Data.Entity.Core.Objects.MergeOption) As ObjectResult(Of Material)
        Dim materialIDParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectRow", mergeOption, materialIDParameter)
    End Function

    ''' <summary>
    ''' Looks up by material code. Only Nothing maps to null, so an empty string is sent as an empty
    ''' value, not null.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectRowByMatCode(matCode As String) As ObjectResult(Of Material)
        Dim matCodeParameter = If(matCode IsNot Nothing, New ObjectParameter("MatCode", matCode), New ObjectParameter("MatCode", GetType(String)))

        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectRowByMatCode", matCodeParameter)
    End Function

    ''' <summary>
    ''' Merge-option form of the code lookup. With AppendOnly, or with the one-argument overload, a
    ''' Material already tracked by this context comes back with its in-memory values rather than
    ''' the values just read.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectRowByMatCode(matCode As String, mergeOption As System.Data.Entity.Core.Objects.MergeOption) As ObjectResult(Of Material)
        Dim matCodeParameter = If(matCode IsNot Nothing, New ObjectParameter("MatCode", matCode), New ObjectParameter("MatCode", GetType(String)))

        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectRowByMatCode", mergeOption, matCodeParameter)
    End Function

    ''' <summary>
    ''' Looks up by description with the same null rule; nothing here limits the result to one row,
    ''' so every row the procedure returns for a shared description is enumerated.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectRowByMatDesc(matDesc As String) As ObjectResult(Of Material)
        Dim matDescParameter = If(matDesc IsNot Nothing, New ObjectParameter("MatDesc", matDesc), New ObjectParameter("MatDesc", GetType(String)))

        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectRowByMatDesc", matDescParameter)
    End Function

    ''' <summary>
    ''' Merge-option form of the description lookup; passing NoTracking keeps the returned entities
    ''' out of this context's change tracker.
    ''' </summary>
    Public Overridable Function sp_Materials_SelectRowByMatDesc(matDesc As String, mergeOption As System.Data.Entity.Core.Objects.MergeOption) As ObjectResult(Of Material)
        Dim matDescParameter = If(matDesc IsNot Nothing, New ObjectParameter("MatDesc", matDesc), New ObjectParameter("MatDesc", GetType(String)))

        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Material)("sp_Materials_SelectRowByMatDesc", mergeOption, matDescParameter)
    End Function

End Class
