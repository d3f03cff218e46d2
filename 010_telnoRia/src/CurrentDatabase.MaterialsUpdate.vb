' Wraps three stored procedures as typed methods on the Entity Framework context, so callers
' update a material row, set a material's GUID, or delete a part record without building commands
' themselves. Each method turns every argument into a named ObjectParameter, using a typed null
' when the argument is missing, and then hands the whole set to the underlying ObjectContext via
' IObjectContextAdapter. The methods share no state beyond the context and its connection, and
' none depends on another being called first. Option Strict Off relaxes implicit narrowing and
' late binding for this file only.
Option Strict Off

Imports System
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Sends the full set of material columns to sp_Materials_Update in one call, so a caller that
    ''' wants to change one field must still supply every other field, since an omitted argument
    ''' arrives at the procedure as null rather than as "leave unchanged" (whether the procedure
    ''' treats null that way is its own affair). Most measures such as thickness, cost and the edge
    ''' allowances are taken as String and passed on as text with no parsing here. It is
    ''' Overridable, so a derived context can replace it.
    ''' </summary>
    Public Overridable Function sp_Materials_Update(materialID As Nullable(Of Long), matDesc As String, matCode As String, thickness As String, minDropOff As String, yDim As String, xDim As String, bridgeWidth As String, edgeAllowance As String, rotation As String, attribute1 As String, attribute2 As String, attribute3 As String, attribute4 As String, attribute5 As String, disableScrap As Nullable(Of Boolean), materialHandlingCode As String, deleted As Nullable(Of Boolean), lEdgeAllowance As String, rEdgeAllowance As String, tEdgeAllowance As String, bEdgeAllowance As String, cutScrap As Nullable(Of Boolean), useScrap As Nullable(Of Boolean), inventoryScrap As Nullable(Of Boolean), scrapCutDistFromPart As String, z0IsTop As Nullable(Of Boolean), cost As String, nestType As String, irEdgeAllowance As String, jobsPerCart As String, openCartThreshold As String, qty As String, priority As String, altMatDecreaseQty As Nullable(Of Boolean), scrapCutDistFromPartY As String, scrapCutDefinition As Nullable(Of Integer), minDropOffY As String, sKOffsetDistance As String, sKXSpacingReal As String, sKYSpacingReal As String, sKEqualSpacing As Nullable(Of Boolean), sKXSpacingEQ As String, sKYSpacingEQ As String, sKEnable As Nullable(Of Boolean), scrap_overcut As String, inventoryToDiffMat As Nullable(Of Boolean), inventoryScrapDiffMat As String, materialGUID As String, inventoryToDiffMat_SwapAxis As Nullable(Of Boolean), twoSidedMaterial As Nullable(Of Boolean), secondSideMaterial As String, veneerMatch As Nullable(Of Boolean), attribute6 As String, attribute7 As String, attribute8 As String, attribute9 As String, attribute10 As String, yieldThreshold As String, materialType As String, overSizeScrapSplit As Nullable(Of Boolean), maxX As String, maxY As String, minXSplit As String, minYSplit As String) As ObjectResult(Of Nullable(Of Long))
        ' Every parameter below follows this pattern: a present value goes in with its value, and
        ' a missing one is built from its CLR type alone, which leaves Value as Nothing so it
        ' reaches the database as null while still carrying a known type. Example: materialID = 42
        ' gives a Long parameter holding 42; materialID = Nothing gives a Long parameter with no
        ' value.
        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        ' For String arguments the test is IsNot Nothing rather than HasValue. A zero-length
        ' string is not Nothing, so it is passed through as a value and is not converted to null.
        Dim matDescParameter As ObjectParameter = If(matDesc IsNot Nothing, New ObjectParameter("MatDesc", matDesc), New ObjectParameter("MatDesc", GetType(String)))

        Dim matCodeParameter As ObjectParameter = If(matCode IsNot Nothing, New ObjectParameter("MatCode", matCode), New ObjectParameter("MatCode", GetType(String)))

        Dim thicknessParameter As ObjectParameter = If(thickness IsNot Nothing, New ObjectParameter("Thickness", thickness), New ObjectParameter("Thickness", GetType(String)))

        Dim minDropOffParameter As ObjectParameter = If(minDropOff IsNot Nothing, New ObjectParameter("MinDropOff", minDropOff), New ObjectParameter("MinDropOff", GetType(String)))

        Dim yDimParameter As ObjectParameter = If(yDim IsNot Nothing, New ObjectParameter("YDim", yDim), New ObjectParameter("YDim", GetType(String)))

        Dim xDimParameter As ObjectParameter = If(xDim IsNot Nothing, New ObjectParameter("XDim", xDim), New ObjectParameter("XDim", GetType(String)))

        Dim bridgeWidthParameter As ObjectParameter = If(bridgeWidth IsNot Nothing, New ObjectParameter("BridgeWidth", bridgeWidth), New ObjectParameter("BridgeWidth", GetType(String)))

        ' The general edge allowance is passed alongside the four per-side allowances (left,
        ' right, top, bottom) further down; this method does not reconcile them, and each goes
        ' through as a separate parameter.
        Dim edgeAllowanceParameter As ObjectParameter = If(edgeAllowance IsNot Nothing, New ObjectParameter("EdgeAllowance", edgeAllowance), New ObjectParameter("EdgeAllowance", GetType(String)))

        Dim rotationParameter As ObjectParameter = If(rotation IsNot Nothing, New ObjectParameter("Rotation", rotation), New ObjectParameter("Rotation", GetType(String)))

        Dim attribute1Parameter As ObjectParameter = If(attribute1 IsNot Nothing, New ObjectParameter("Attribute1", attribute1), New ObjectParameter("Attribute1", GetType(String)))

        Dim attribute2Parameter As ObjectParameter = If(attribute2 IsNot Nothing, New ObjectParameter("Attribute2", attribute2), New ObjectParameter("Attribute2", GetType(String)))

        Dim attribute3Parameter As ObjectParameter = If(attribute3 IsNot Nothing, New ObjectParameter("Attribute3", attribute3), New ObjectParameter("Attribute3", GetType(String)))

        Dim attribute4Parameter As ObjectParameter = If(attribute4 IsNot Nothing, New ObjectParameter("Attribute4", attribute4), New ObjectParameter("Attribute4", GetType(String)))

        Dim attribute5Parameter As ObjectParameter = If(attribute5 IsNot Nothing, New ObjectParameter("Attribute5", attribute5), New ObjectParameter("Attribute5", GetType(String)))

        ' Nullable(Of Boolean) flags use HasValue, so False is sent as a real false value and only
        ' Nothing becomes null; callers must not pass False to mean "not set".
        Dim disableScrapParameter As ObjectParameter = If(disableScrap.HasValue, New ObjectParameter("DisableScrap", disableScrap), New ObjectParameter("DisableScrap", GetType(Boolean)))

        Dim materialHandlingCodeParameter As ObjectParameter = If(materialHandlingCode IsNot Nothing, New ObjectParameter("MaterialHandlingCode", materialHandlingCode), New ObjectParameter("MaterialHandlingCode", GetType(String)))

        ' The Deleted flag is just another column value here, so marking a material deleted goes
        ' through this same update call rather than a separate delete method.
        Dim deletedParameter As ObjectParameter = If(deleted.HasValue, New ObjectParameter("Deleted", deleted), New ObjectParameter("Deleted", GetType(Boolean)))

        Dim lEdgeAllowanceParameter As ObjectParameter = If(lEdgeAllowance IsNot Nothing, New ObjectParameter("LEdgeAllowance", lEdgeAllowance), New ObjectParameter("LEdgeAllowance", GetType(String)))

        Dim rEdgeAllowanceParameter As ObjectParameter = If(rEdgeAllowance IsNot Nothing, New ObjectParameter("REdgeAllowance", rEdgeAllowance), New ObjectParameter("REdgeAllowance", GetType(String)))

        Dim tEdgeAllowanceParameter As ObjectParameter = If(tEdgeAllowance IsNot Nothing, New ObjectParameter("TEdgeAllowance", tEdgeAllowance), New ObjectParameter("TEdgeAllowance", GetType(String)))

        Dim bEdgeAllowanceParameter As ObjectParameter = If(bEdgeAllowance IsNot Nothing, New ObjectParameter("BEdgeAllowance", bEdgeAllowance), New ObjectParameter("BEdgeAllowance", GetType(String)))

        Dim cutScrapParameter As ObjectParameter = If(cutScrap.HasValue, New ObjectParameter("CutScrap", cutScrap), New ObjectParameter("CutScrap", GetType(Boolean)))

        Dim useScrapParameter As ObjectParameter = If(useScrap.HasValue, New ObjectParameter("UseScrap", useScrap), New ObjectParameter("UseScrap", GetType(Boolean)))

        Dim inventoryScrapParameter As ObjectParameter = If(inventoryScrap.HasValue, New ObjectParameter("InventoryScrap", inventoryScrap), New ObjectParameter("InventoryScrap", GetType(Boolean)))

        Dim scrapCutDistFromPartParameter As ObjectParameter = If(scrapCutDistFromPart IsNot Nothing, New ObjectParameter("ScrapCutDistFromPart", scrapCutDistFromPart), New ObjectParameter("ScrapCutDistFromPart", GetType(String)))

        Dim z0IsTopParameter As ObjectParameter = If(z0IsTop.HasValue, New ObjectParameter("Z0IsTop", z0IsTop), New ObjectParameter("Z0IsTop", GetType(Boolean)))

        Dim costParameter As ObjectParameter = If(cost IsNot Nothing, New ObjectParameter("Cost", cost), New ObjectParameter("Cost", GetType(String)))

        Dim nestTypeParameter As ObjectParameter = If(nestType IsNot Nothing, New ObjectParameter("NestType", nestType), New ObjectParameter("NestType", GetType(String)))

        Dim irEdgeAllowanceParameter As ObjectParameter = If(irEdgeAllowance IsNot Nothing, New ObjectParameter("IrEdgeAllowance", irEdgeAllowance), New ObjectParameter("IrEdgeAllowance", GetType(String)))

        Dim jobsPerCartParameter As ObjectParameter = If(jobsPerCart IsNot Nothing, New ObjectParameter("JobsPerCart", jobsPerCart), New ObjectParameter("JobsPerCart", GetType(String)))

        Dim openCartThresholdParameter As ObjectParameter = If(openCartThreshold IsNot Nothing, New ObjectParameter("OpenCartThreshold", openCartThreshold), New ObjectParameter("OpenCartThreshold", GetType(String)))

        Dim qtyParameter As ObjectParameter = If(qty IsNot Nothing, New ObjectParameter("Qty", qty), New ObjectParameter("Qty", GetType(String)))

        Dim priorityParameter As ObjectParameter = If(priority IsNot Nothing, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(String)))

        Dim altMatDecreaseQtyParameter As ObjectParameter = If(altMatDecreaseQty.HasValue, New ObjectParameter("AltMatDecreaseQty", altMatDecreaseQty), New ObjectParameter("AltMatDecreaseQty", GetType(Boolean)))

        Dim scrapCutDistFromPartYParameter As ObjectParameter = If(scrapCutDistFromPartY IsNot Nothing, New ObjectParameter("ScrapCutDistFromPartY", scrapCutDistFromPartY), New ObjectParameter("ScrapCutDistFromPartY", GetType(String)))

        ' ScrapCutDefinition is the only Integer-typed argument; its null fallback uses
        ' GetType(Integer) so the parameter type still matches when no value is given.
        Dim scrapCutDefinitionParameter As ObjectParameter = If(scrapCutDefinition.HasValue, New ObjectParameter("ScrapCutDefinition", scrapCutDefinition), New ObjectParameter("ScrapCutDefinition", GetType(Integer)))

        Dim minDropOffYParameter As ObjectParameter = If(minDropOffY IsNot Nothing, New ObjectParameter("MinDropOffY", minDropOffY), New ObjectParameter("MinDropOffY", GetType(String)))

        Dim sKOffsetDistanceParameter As ObjectParameter = If(sKOffsetDistance IsNot Nothing, New ObjectParameter("SKOffsetDistance", sKOffsetDistance), New ObjectParameter("SKOffsetDistance", GetType(String)))

        Dim sKXSpacingRealParameter As ObjectParameter = If(sKXSpacingReal IsNot Nothing, New ObjectParameter("SKXSpacingReal", sKXSpacingReal), New ObjectParameter("SKXSpacingReal", GetType(String)))

        Dim sKYSpacingRealParameter As ObjectParameter = If(sKYSpacingReal IsNot Nothing, New ObjectParameter("SKYSpacingReal", sKYSpacingReal), New ObjectParameter("SKYSpacingReal", GetType(String)))

        Dim sKEqualSpacingParameter As ObjectParameter = If(sKEqualSpacing.HasValue, New ObjectParameter("SKEqualSpacing", sKEqualSpacing), New ObjectParameter("SKEqualSpacing", GetType(Boolean)))

        Dim sKXSpacingEQParameter As ObjectParameter = If(sKXSpacingEQ IsNot Nothing, New ObjectParameter("SKXSpacingEQ", sKXSpacingEQ), New ObjectParameter("SKXSpacingEQ", GetType(String)))

        Dim sKYSpacingEQParameter As ObjectParameter = If(sKYSpacingEQ IsNot Nothing, New ObjectParameter("SKYSpacingEQ", sKYSpacingEQ), New ObjectParameter("SKYSpacingEQ", GetType(String)))

        Dim sKEnableParameter As ObjectParameter = If(sKEnable.HasValue, New ObjectParameter("SKEnable", sKEnable), New ObjectParameter("SKEnable", GetType(Boolean)))

        ' The parameter name keeps the lowercase and underscore exactly as written, because each
        ' name must match a parameter of the sp_Materials_Update function import; renaming the
        ' string here without changing the model breaks the call at run time.
        Dim scrap_overcutParameter As ObjectParameter = If(scrap_overcut IsNot Nothing, New ObjectParameter("scrap_overcut", scrap_overcut), New ObjectParameter("scrap_overcut", GetType(String)))

        Dim inventoryToDiffMatParameter As ObjectParameter = If(inventoryToDiffMat.HasValue, New ObjectParameter("InventoryToDiffMat", inventoryToDiffMat), New ObjectParameter("InventoryToDiffMat", GetType(Boolean)))

        Dim inventoryScrapDiffMatParameter As ObjectParameter = If(inventoryScrapDiffMat IsNot Nothing, New ObjectParameter("InventoryScrapDiffMat", inventoryScrapDiffMat), New ObjectParameter("InventoryScrapDiffMat", GetType(String)))

        ' The GUID is handled as plain text, not as System.Guid, so no format check is made before
        ' it is sent.
        Dim materialGUIDParameter As ObjectParameter = If(materialGUID IsNot Nothing, New ObjectParameter("MaterialGUID", materialGUID), New ObjectParameter("MaterialGUID", GetType(String)))

        ' As with the other names, the underscore in InventoryToDiffMat_SwapAxis is part of the
        ' parameter name the function import expects and must be kept.
        Dim inventoryToDiffMat_SwapAxisParameter As ObjectParameter = If(inventoryToDiffMat_SwapAxis.HasValue, New ObjectParameter("InventoryToDiffMat_SwapAxis", inventoryToDiffMat_SwapAxis), New ObjectParameter("InventoryToDiffMat_SwapAxis", GetType(Boolean)))

        Dim twoSidedMaterialParameter As ObjectParameter = If(twoSidedMaterial.HasValue, New ObjectParameter("TwoSidedMaterial", twoSidedMaterial), New ObjectParameter("TwoSidedMaterial", GetType(Boolean)))

        Dim secondSideMaterialParameter As ObjectParameter = If(secondSideMaterial IsNot Nothing, New ObjectParameter("SecondSideMaterial", secondSideMaterial), New ObjectParameter("SecondSideMaterial", GetType(String)))

        Dim veneerMatchParameter As ObjectParameter = If(veneerMatch.HasValue, New ObjectParameter("VeneerMatch", veneerMatch), New ObjectParameter("VeneerMatch", GetType(Boolean)))

        Dim attribute6Parameter As ObjectParameter = If(attribute6 IsNot Nothing, New ObjectParameter("Attribute6", attribute6), New ObjectParameter("Attribute6", GetType(String)))

        Dim attribute7Parameter As ObjectParameter = If(attribute7 IsNot Nothing, New ObjectParameter("Attribute7", attribute7), New ObjectParameter("Attribute7", GetType(String)))

        Dim attribute8Parameter As ObjectParameter = If(attribute8 IsNot Nothing, New ObjectParameter("Attribute8", attribute8), New ObjectParameter("Attribute8", GetType(String)))

        Dim attribute9Parameter As ObjectParameter = If(attribute9 IsNot Nothing, New ObjectParameter("Attribute9", attribute9), New ObjectParameter("Attribute9", GetType(String)))

        Dim attribute10Parameter As ObjectParameter = If(attribute10 IsNot Nothing, New ObjectParameter("Attribute10", attribute10), New ObjectParameter("Attribute10", GetType(String)))

        Dim yieldThresholdParameter As ObjectParameter = If(yieldThreshold IsNot Nothing, New ObjectParameter("YieldThreshold", yieldThreshold), New ObjectParameter("YieldThreshold", GetType(String)))

        Dim materialTypeParameter As ObjectParameter = If(materialType IsNot Nothing, New ObjectParameter("MaterialType", materialType), New ObjectParameter("MaterialType", GetType(String)))

        ' The oversize scrap split flag is sent together with the MaxX, MaxY, MinXSplit and
        ' MinYSplit values that follow; this method does not check that they agree with one
        ' another.
        Dim overSizeScrapSplitParameter As ObjectParameter = If(overSizeScrapSplit.HasValue, New ObjectParameter("OverSizeScrapSplit", overSizeScrapSplit), New ObjectParameter("OverSizeScrapSplit", GetType(Boolean)))

        Dim maxXParameter As ObjectParameter = If(maxX IsNot Nothing, New ObjectParameter("MaxX", maxX), New ObjectParameter("MaxX", GetType(String)))

        Dim maxYParameter As ObjectParameter = If(maxY IsNot Nothing, New ObjectParameter("MaxY", maxY), New ObjectParameter("MaxY", GetType(String)))

        Dim minXSplitParameter As ObjectParameter = If(minXSplit IsNot Nothing, New ObjectParameter("MinXSplit", minXSplit), New ObjectParameter("MinXSplit", GetType(String)))

        Dim minYSplitParameter As ObjectParameter = If(minYSplit IsNot Nothing, New ObjectParameter("MinYSplit", minYSplit), New ObjectParameter("MinYSplit", GetType(String)))

        ' Runs the procedure through the ObjectContext behind this DbContext, passing all
        ' sixty-five parameters. The generic ExecuteFunction returns an ObjectResult of nullable
        ' Long built from what the procedure selects, and an ObjectResult can be enumerated only
        ' once, so callers should read it once, for example with FirstOrDefault, and keep the
        ' value rather than enumerate it again. A null entry in the result comes through as
        ' Nothing, not as an error.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Long))("sp_Materials_Update", materialIDParameter, matDescParameter, matCodeParameter, thicknessParameter, minDropOffParameter, yDimParameter, xDimParameter, bridgeWidthParameter, edgeAllowanceParameter, rotationParameter, attribute1Parameter, attribute2Parameter, attribute3Parameter, attribute4Parameter, attribute5Parameter, disableScrapParameter, materialHandlingCodeParameter, deletedParameter, lEdgeAllowanceParameter, rEdgeAllowanceParameter, tEdgeAllowanceParameter, bEdgeAllowanceParameter, cutScrapParameter, useScrapParameter, inventoryScrapParameter, scrapCutDistFromPartParameter, z0IsTopParameter, costParameter, nestTypeParameter, irEdgeAllowanceParameter, jobsPerCartParameter, openCartThresholdParameter, qtyParameter, priorityParameter, altMatDecreaseQtyParameter, scrapCutDistFromPartYParameter, scrapCutDefinitionParameter, minDropOffYParameter, sKOffsetDistanceParameter, sKXSpacingRealParameter, sKYSpacingRealParameter, sKEqualSpacingParameter, sKXSpacingEQParameter, sKYSpacingEQParameter, sKEnableParameter, scrap_overcutParameter, inventoryToDiffMatParameter, inventoryScrapDiffMatParameter, materialGUIDParameter, inventoryToDiffMat_SwapAxisParameter, twoSidedMaterialParameter, secondSideMaterialParameter, veneerMatchParameter, attribute6Parameter, attribute7Parameter, attribute8Parameter, attribute9Parameter, attribute10Parameter, yieldThresholdParameter, materialTypeParameter, overSizeScrapSplitParameter, maxXParameter, maxYParameter, minXSplitParameter, minYSplitParameter)
    End Function

    ''' <summary>
    ''' Updates only a material's GUID, keyed by MaterialID, for callers that do not want to resend
    ''' every column through sp_Materials_Update. It returns the Integer that the non-generic
    ''' ExecuteFunction reports as rows affected rather than a result set.
    ''' </summary>
    Public Overridable Function sp_Materials_UpdateGUID(materialID As Nullable(Of Long), materialGUID As String) As Integer
        ' A missing materialID becomes a typed Long null, just as in the full update, so calling
        ' with Nothing does not fail here; what the procedure then matches is up to the procedure.
        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        ' A Nothing GUID is sent as a typed String null, so this call can also be used to clear
        ' the stored GUID if the procedure writes the value as given.
        Dim materialGUIDParameter As ObjectParameter = If(materialGUID IsNot Nothing, New ObjectParameter("MaterialGUID", materialGUID), New ObjectParameter("MaterialGUID", GetType(String)))

        ' Uses the non-generic ExecuteFunction, which runs the procedure immediately and returns
        ' the affected-row count as an Integer, so there is no result object to enumerate or
        ' dispose.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_Materials_UpdateGUID", materialIDParameter, materialGUIDParameter)
    End Function

    ''' <summary>
    ''' Deletes a part record identified by its GUID string alone, with no numeric key, and returns
    ''' the affected-row count reported by ExecuteFunction. A caller can compare that count with
    ''' zero to tell whether any row matched.
    ''' </summary>
    Public Overridable Function sp_PartRecord_DeleteRow(partGUID As String) As Integer
        ' A Nothing partGUID is still sent, as a typed String null, so the call goes ahead and any
        ' handling of the missing key is left to the procedure; callers wanting to avoid that
        ' round trip should check for Nothing before calling.
        Dim partGUIDParameter As ObjectParameter = If(partGUID IsNot Nothing, New ObjectParameter("PartGUID", partGUID), New ObjectParameter("PartGUID", GetType(String)))

        ' Executes immediately and does not go through SaveChanges, so the delete is not part of
        ' any pending change tracking on this context; entities already loaded for that part stay
        ' in memory until they are reloaded or detached.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_PartRecord_DeleteRow", partGUIDParameter)
    End Function

End Class
