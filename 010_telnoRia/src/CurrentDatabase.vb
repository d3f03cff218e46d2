' Inserts one material record by calling the stored procedure sp_Materials_Insert through Entity
' Framework, with every field of a Material object sent as a named parameter. The method reads the
' Material's properties in turn, wraps each in an ObjectParameter, then hands all of them to the
' context's underlying ObjectContext in a single ExecuteFunction call and returns its integer
' result. Most properties are checked for Nothing first, and a missing value becomes a typed
' parameter with no value, which the procedure receives as a database null. A smaller group of
' flag-like properties is passed straight through without that check. No state is kept between
' calls: each call builds a fresh parameter set and runs one command.
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
    Inherits System.Data.Entity.DbContext

    ''' <summary>
    ''' Returns the integer that ObjectContext.ExecuteFunction gives back for the procedure call,
    ''' which Entity Framework reports as the number of rows affected. psMaterialData must not be
    ''' Nothing, because the first property read below would throw NullReferenceException before any
    ''' database work starts. Being Overridable, the whole insert can be replaced in a derived
    ''' context.
    ''' </summary>
    Public Overridable Function sp_Materials_Insert(psMaterialData As Material) As Integer
        ' Example of the null pattern used throughout: with MatDesc = "Oak" the parameter carries
        ' "Oak"; with MatDesc = Nothing it is built from a name and a type only, so it has no
        ' value and reaches the procedure as null.
        Dim MatDescParameter As ObjectParameter = If(psMaterialData.MatDesc IsNot Nothing, New ObjectParameter("MatDesc", psMaterialData.MatDesc), New ObjectParameter("MatDesc", GetType(String)))

        ' Parameter names are plain string literals and must match the parameter names of the
        ' sp_Materials_Insert function import. Renaming a Material property does not change them,
        ' and a mismatch only shows up when ExecuteFunction runs.
        Dim MatCodeParameter As ObjectParameter = If(psMaterialData.MatCode IsNot Nothing, New ObjectParameter("MatCode", psMaterialData.MatCode), New ObjectParameter("MatCode", GetType(String)))

        ' The null branch declares String as the parameter type here and in every other IsNot
        ' Nothing fallback in this method, whatever type the property itself has.
        Dim ThicknessParameter As ObjectParameter = If(psMaterialData.Thickness IsNot Nothing, New ObjectParameter("Thickness", psMaterialData.Thickness), New ObjectParameter("Thickness", GetType(String)))

        Dim MinDropOffParameter As ObjectParameter = If(psMaterialData.MinDropOff IsNot Nothing, New ObjectParameter("MinDropOff", psMaterialData.MinDropOff), New ObjectParameter("MinDropOff", GetType(String)))

        Dim YDimParameter As ObjectParameter = If(psMaterialData.YDim IsNot Nothing, New ObjectParameter("YDim", psMaterialData.YDim), New ObjectParameter("YDim", GetType(String)))

        Dim XDimParameter As ObjectParameter = If(psMaterialData.XDim IsNot Nothing, New ObjectParameter("XDim", psMaterialData.XDim), New ObjectParameter("XDim", GetType(String)))

        Dim BridgeWidthParameter As ObjectParameter = If(psMaterialData.BridgeWidth IsNot Nothing, New ObjectParameter("BridgeWidth", psMaterialData.BridgeWidth), New ObjectParameter("BridgeWidth", GetType(String)))

        Dim EdgeAllowanceParameter As ObjectParameter = If(psMaterialData.EdgeAllowance IsNot Nothing, New ObjectParameter("EdgeAllowance", psMaterialData.EdgeAllowance), New ObjectParameter("EdgeAllowance", GetType(String)))

        Dim RotationParameter As ObjectParameter = If(psMaterialData.Rotation IsNot Nothing, New ObjectParameter("Rotation", psMaterialData.Rotation), New ObjectParameter("Rotation", GetType(String)))

        Dim Attribute1Parameter As ObjectParameter = If(psMaterialData.Attribute1 IsNot Nothing, New ObjectParameter("Attribute1", psMaterialData.Attribute1), New ObjectParameter("Attribute1", GetType(String)))

        Dim Attribute2Parameter As ObjectParameter = If(psMaterialData.Attribute2 IsNot Nothing, New ObjectParameter("Attribute2", psMaterialData.Attribute2), New ObjectParameter("Attribute2", GetType(String)))

        Dim Attribute3Parameter As ObjectParameter = If(psMaterialData.Attribute3 IsNot Nothing, New ObjectParameter("Attribute3", psMaterialData.Attribute3), New ObjectParameter("Attribute3", GetType(String)))

        Dim Attribute4Parameter As ObjectParameter = If(psMaterialData.Attribute4 IsNot Nothing, New ObjectParameter("Attribute4", psMaterialData.Attribute4), New ObjectParameter("Attribute4", GetType(String)))

        Dim Attribute5Parameter As ObjectParameter = If(psMaterialData.Attribute5 IsNot Nothing, New ObjectParameter("Attribute5", psMaterialData.Attribute5), New ObjectParameter("Attribute5", GetType(String)))

        ' No null branch here, so the value and its type come straight from the property. The same
        ' holds for Deleted, CutScrap, UseScrap, InventoryScrap, Z0IsTop, AltMatDecreaseQty,
        ' SKEqualSpacing, SKEnable, InventoryToDiffMat, InventoryToDiffMat_SwapAxis,
        ' TwoSidedMaterial, VeneerMatch, RecordLocked and OverSizeScrapSplit.
        Dim DisableScrapParameter As ObjectParameter = New ObjectParameter("DisableScrap", psMaterialData.DisableScrap)

        Dim MaterialHandlingCodeParameter As ObjectParameter = If(psMaterialData.MaterialHandlingCode IsNot Nothing, New ObjectParameter("MaterialHandlingCode", psMaterialData.MaterialHandlingCode), New ObjectParameter("MaterialHandlingCode", GetType(String)))

        ' Deleted is copied from the caller's object and not forced to any value, so whatever the
        ' caller set is what the procedure receives on insert.
        Dim DeletedParameter As ObjectParameter = New ObjectParameter("Deleted", psMaterialData.Deleted)

        ' The four side allowances (L, R, T, B) are null-checked one by one. One missing side
        ' becomes null on its own without affecting the others or the general EdgeAllowance above.
        Dim LEdgeAllowanceParameter As ObjectParameter = If(psMaterialData.LEdgeAllowance IsNot Nothing, New ObjectParameter("LEdgeAllowance", psMaterialData.LEdgeAllowance), New ObjectParameter("LEdgeAllowance", GetType(String)))

        Dim REdgeAllowanceParameter As ObjectParameter = If(psMaterialData.REdgeAllowance IsNot Nothing, New ObjectParameter("REdgeAllowance", psMaterialData.REdgeAllowance), New ObjectParameter("REdgeAllowance", GetType(String)))

        Dim TEdgeAllowanceParameter As ObjectParameter = If(psMaterialData.TEdgeAllowance IsNot Nothing, New ObjectParameter("TEdgeAllowance", psMaterialData.TEdgeAllowance), New ObjectParameter("TEdgeAllowance", GetType(String)))

        Dim BEdgeAllowanceParameter As ObjectParameter = If(psMaterialData.BEdgeAllowance IsNot Nothing, New ObjectParameter("BEdgeAllowance", psMaterialData.BEdgeAllowance), New ObjectParameter("BEdgeAllowance", GetType(String)))

        Dim CutScrapParameter As ObjectParameter = New ObjectParameter("CutScrap", psMaterialData.CutScrap)

        Dim UseScrapParameter As ObjectParameter = New ObjectParameter("UseScrap", psMaterialData.UseScrap)

        Dim InventoryScrapParameter As ObjectParameter = New ObjectParameter("InventoryScrap", psMaterialData.InventoryScrap)

        ' This distance and the ScrapCutDistFromPartY value further down are independent
        ' parameters. Supplying one does not fill in the other.
        Dim ScrapCutDistFromPartParameter As ObjectParameter = If(psMaterialData.ScrapCutDistFromPart IsNot Nothing, New ObjectParameter("ScrapCutDistFromPart", psMaterialData.ScrapCutDistFromPart), New ObjectParameter("ScrapCutDistFromPart", GetType(String)))

        Dim Z0IsTopParameter As ObjectParameter = New ObjectParameter("Z0IsTop", psMaterialData.Z0IsTop)

        ' Cost follows the same rule: Nothing becomes a String-typed null, and any other value is
        ' passed as given.
        Dim CostParameter As ObjectParameter = If(psMaterialData.Cost IsNot Nothing, New ObjectParameter("Cost", psMaterialData.Cost), New ObjectParameter("Cost", GetType(String)))

        Dim NestTypeParameter As ObjectParameter = If(psMaterialData.NestType IsNot Nothing, New ObjectParameter("NestType", psMaterialData.NestType), New ObjectParameter("NestType", GetType(String)))

        Dim IrEdgeAllowanceParameter As ObjectParameter = If(psMaterialData.IrEdgeAllowance IsNot Nothing, New ObjectParameter("IrEdgeAllowance", psMaterialData.IrEdgeAllowance), New ObjectParameter("IrEdgeAllowance", GetType(String)))

        ' JobsPerCart and OpenCartThreshold are each null-checked separately. The method does not
        ' check them against each other or against Qty.
        Dim JobsPerCartParameter As ObjectParameter = If(psMaterialData.JobsPerCart IsNot Nothing, New ObjectParameter("JobsPerCart", psMaterialData.JobsPerCart), New ObjectParameter("JobsPerCart", GetType(String)))

        Dim OpenCartThresholdParameter As ObjectParameter = If(psMaterialData.OpenCartThreshold IsNot Nothing, New ObjectParameter("OpenCartThreshold", psMaterialData.OpenCartThreshold), New ObjectParameter("OpenCartThreshold", GetType(String)))

        Dim QtyParameter As ObjectParameter = If(psMaterialData.Qty IsNot Nothing, New ObjectParameter("Qty", psMaterialData.Qty), New ObjectParameter("Qty", GetType(String)))

        Dim PriorityParameter As ObjectParameter = If(psMaterialData.Priority IsNot Nothing, New ObjectParameter("Priority", psMaterialData.Priority), New ObjectParameter("Priority", GetType(String)))

        Dim AltMatDecreaseQtyParameter As ObjectParameter = New ObjectParameter("AltMatDecreaseQty", psMaterialData.AltMatDecreaseQty)

        Dim ScrapCutDistFromPartYParameter As ObjectParameter = If(psMaterialData.ScrapCutDistFromPartY IsNot Nothing, New ObjectParameter("ScrapCutDistFromPartY", psMaterialData.ScrapCutDistFromPartY), New ObjectParameter("ScrapCutDistFromPartY", GetType(String)))

        ' ScrapCutDefinition is the only property tested with HasValue, so it is a Nullable value,
        ' and its empty branch declares Integer rather than String. For example, 2 is passed as 2,
        ' while an empty value is sent as an Integer-typed null.
        Dim ScrapCutDefinitionParameter As ObjectParameter = If(psMaterialData.ScrapCutDefinition.HasValue, New ObjectParameter("ScrapCutDefinition", psMaterialData.ScrapCutDefinition), New ObjectParameter("ScrapCutDefinition", GetType(Integer)))

        Dim MinDropOffYParameter As ObjectParameter = If(psMaterialData.MinDropOffY IsNot Nothing, New ObjectParameter("MinDropOffY", psMaterialData.MinDropOffY), New ObjectParameter("MinDropOffY", GetType(String)))

        ' The SK offset and spacing values are each null-checked on their own. SKEqualSpacing and
        ' SKEnable, between them, are passed directly without a fallback.
        Dim SKOffsetDistanceParameter As ObjectParameter = If(psMaterialData.SKOffsetDistance IsNot Nothing, New ObjectParameter("SKOffsetDistance", psMaterialData.SKOffsetDistance), New ObjectParameter("SKOffsetDistance", GetType(String)))

        Dim SKXSpacingRealParameter As ObjectParameter = If(psMaterialData.SKXSpacingReal IsNot Nothing, New ObjectParameter("SKXSpacingReal", psMaterialData.SKXSpacingReal), New ObjectParameter("SKXSpacingReal", GetType(String)))

        Dim SKYSpacingRealParameter As ObjectParameter = If(psMaterialData.SKYSpacingReal IsNot Nothing, New ObjectParameter("SKYSpacingReal", psMaterialData.SKYSpacingReal), New ObjectParameter("SKYSpacingReal", GetType(String)))

        Dim SKEqualSpacingParameter As ObjectParameter = New ObjectParameter("SKEqualSpacing", psMaterialData.SKEqualSpacing)

        Dim SKXSpacingEQParameter As ObjectParameter = If(psMaterialData.SKXSpacingEQ IsNot Nothing, New ObjectParameter("SKXSpacingEQ", psMaterialData.SKXSpacingEQ), New ObjectParameter("SKXSpacingEQ", GetType(String)))

        Dim SKYSpacingEQParameter As ObjectParameter = If(psMaterialData.SKYSpacingEQ IsNot Nothing, New ObjectParameter("SKYSpacingEQ", psMaterialData.SKYSpacingEQ), New ObjectParameter("SKYSpacingEQ", GetType(String)))

        Dim SKEnableParameter As ObjectParameter = New ObjectParameter("SKEnable", psMaterialData.SKEnable)

        ' The literal keeps the property's lower-case, underscored spelling, and the function
        ' import must declare the parameter with exactly this name.
        Dim scrap_overcutParameter As ObjectParameter = If(psMaterialData.scrap_overcut IsNot Nothing, New ObjectParameter("scrap_overcut", psMaterialData.scrap_overcut), New ObjectParameter("scrap_overcut", GetType(String)))

        Dim InventoryToDiffMatParameter As ObjectParameter = New ObjectParameter("InventoryToDiffMat", psMaterialData.InventoryToDiffMat)

        Dim InventoryScrapDiffMatParameter As ObjectParameter = If(psMaterialData.InventoryScrapDiffMat IsNot Nothing, New ObjectParameter("InventoryScrapDiffMat", psMaterialData.InventoryScrapDiffMat), New ObjectParameter("InventoryScrapDiffMat", GetType(String)))

        ' MaterialGUID is taken from the object as is. The method does not generate one, so a
        ' Nothing here reaches the procedure as null.
        Dim MaterialGUIDParameter As ObjectParameter = If(psMaterialData.MaterialGUID IsNot Nothing, New ObjectParameter("MaterialGUID", psMaterialData.MaterialGUID), New ObjectParameter("MaterialGUID", GetType(String)))

        Dim InventoryToDiffMat_SwapAxisParameter As ObjectParameter = New ObjectParameter("InventoryToDiffMat_SwapAxis", psMaterialData.InventoryToDiffMat_SwapAxis)

        Dim TwoSidedMaterialParameter As ObjectParameter = New ObjectParameter("TwoSidedMaterial", psMaterialData.TwoSidedMaterial)

        ' SecondSideMaterial is sent regardless of the TwoSidedMaterial flag above. The method
        ' does not cross-check the two.
        Dim SecondSideMaterialParameter As ObjectParameter = If(psMaterialData.SecondSideMaterial IsNot Nothing, New ObjectParameter("SecondSideMaterial", psMaterialData.SecondSideMaterial), New ObjectParameter("SecondSideMaterial", GetType(String)))

        Dim VeneerMatchParameter As ObjectParameter = New ObjectParameter("VeneerMatch", psMaterialData.VeneerMatch)

        Dim RecordLockedParameter As ObjectParameter = New ObjectParameter("RecordLocked", psMaterialData.RecordLocked)

        ' Attribute6 to Attribute10 use the same null-to-typed-null rule as Attribute1 to
        ' Attribute5. In the argument list they follow RecordLocked rather than sitting next to
        ' the first five.
        Dim Attribute6Parameter As ObjectParameter = If(psMaterialData.Attribute6 IsNot Nothing, New ObjectParameter("Attribute6", psMaterialData.Attribute6), New ObjectParameter("Attribute6", GetType(String)))

        Dim Attribute7Parameter As ObjectParameter = If(psMaterialData.Attribute7 IsNot Nothing, New ObjectParameter("Attribute7", psMaterialData.Attribute7), New ObjectParameter("Attribute7", GetType(String)))

        Dim Attribute8Parameter As ObjectParameter = If(psMaterialData.Attribute8 IsNot Nothing, New ObjectParameter("Attribute8", psMaterialData.Attribute8), New ObjectParameter("Attribute8", GetType(String)))

        Dim Attribute9Parameter As ObjectParameter = If(psMaterialData.Attribute9 IsNot Nothing, New ObjectParameter("Attribute9", psMaterialData.Attribute9), New ObjectParameter("Attribute9", GetType(String)))

        Dim Attribute10Parameter As ObjectParameter = If(psMaterialData.Attribute10 IsNot Nothing, New ObjectParameter("Attribute10", psMaterialData.Attribute10), New ObjectParameter("Attribute10", GetType(String)))

        ' YieldThreshold and MaterialType are null-checked like the other optional values. The
        ' method applies no range check to the threshold.
        Dim YieldThresholdParameter As ObjectParameter = If(psMaterialData.YieldThreshold IsNot Nothing, New ObjectParameter("YieldThreshold", psMaterialData.YieldThreshold), New ObjectParameter("YieldThreshold", GetType(String)))

        Dim MaterialTypeParameter As ObjectParameter = If(psMaterialData.MaterialType IsNot Nothing, New ObjectParameter("MaterialType", psMaterialData.MaterialType), New ObjectParameter("MaterialType", GetType(String)))

        Dim OverSizeScrapSplitParameter As ObjectParameter = New ObjectParameter("OverSizeScrapSplit", psMaterialData.OverSizeScrapSplit)

        ' MaxX, MaxY, MinXSplit and MinYSplit are independent optional values. The method does not
        ' compare maximums with minimums or tie them to OverSizeScrapSplit.
        Dim MaxXParameter As ObjectParameter = If(psMaterialData.MaxX IsNot Nothing, New ObjectParameter("MaxX", psMaterialData.MaxX), New ObjectParameter("MaxX", GetType(String)))

        Dim MaxYParameter As ObjectParameter = If(psMaterialData.MaxY IsNot Nothing, New ObjectParameter("MaxY", psMaterialData.MaxY), New ObjectParameter("MaxY", GetType(String)))

        Dim MinXSplitParameter As ObjectParameter = If(psMaterialData.MinXSplit IsNot Nothing, New ObjectParameter("MinXSplit", psMaterialData.MinXSplit), New ObjectParameter("MinXSplit", GetType(String)))

        Dim MinYSplitParameter As ObjectParameter = If(psMaterialData.MinYSplit IsNot Nothing, New ObjectParameter("MinYSplit", psMaterialData.MinYSplit), New ObjectParameter("MinYSplit", GetType(String)))


        ' DbContext exposes its ObjectContext only through the IObjectContextAdapter interface, so
        ' the cast is needed to reach ExecuteFunction. All 65 parameters built above are passed in
        ' one ParamArray, in their declaration order. Any exception from the procedure or the
        ' connection propagates unchanged to the caller.
        Return DirectCast(Me, System.Data.Entity.Infrastructure.IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_Materials_Insert", MatDescParameter, MatCodeParameter, ThicknessParameter, MinDropOffParameter, YDimParameter, XDimParameter, BridgeWidthParameter, EdgeAllowanceParameter, RotationParameter, Attribute1Parameter, Attribute2Parameter, Attribute3Parameter, Attribute4Parameter, Attribute5Parameter, DisableScrapParameter, MaterialHandlingCodeParameter, DeletedParameter, LEdgeAllowanceParameter, REdgeAllowanceParameter, TEdgeAllowanceParameter, BEdgeAllowanceParameter, CutScrapParameter, UseScrapParameter, InventoryScrapParameter, ScrapCutDistFromPartParameter, Z0IsTopParameter, CostParameter, NestTypeParameter, IrEdgeAllowanceParameter, JobsPerCartParameter, OpenCartThresholdParameter, QtyParameter, PriorityParameter, AltMatDecreaseQtyParameter, ScrapCutDistFromPartYParameter, ScrapCutDefinitionParameter, MinDropOffYParameter, SKOffsetDistanceParameter, SKXSpacingRealParameter, SKYSpacingRealParameter, SKEqualSpacingParameter, SKXSpacingEQParameter, SKYSpacingEQParameter, SKEnableParameter, scrap_overcutParameter, InventoryToDiffMatParameter, InventoryScrapDiffMatParameter, MaterialGUIDParameter, InventoryToDiffMat_SwapAxisParameter, TwoSidedMaterialParameter, SecondSideMaterialParameter, VeneerMatchParameter, RecordLockedParameter, Attribute6Parameter, Attribute7Parameter, Attribute8Parameter, Attribute9Parameter, Attribute10Parameter, YieldThresholdParameter, MaterialTypeParameter, OverSizeScrapSplitParameter, MaxXParameter, MaxYParameter, MinXSplitParameter, MinYSplitParameter)

    End Function

End Class
