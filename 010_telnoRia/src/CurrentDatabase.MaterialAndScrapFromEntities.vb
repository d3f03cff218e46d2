Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Infrastructure
Imports System.Xml.Serialization

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Wraps a set of database stored procedures behind typed methods on the Entity Framework
    ''' context, one each for updating a material row and for inserting or updating a scrap row.
    ''' Each method copies the properties of a single entity object into named ObjectParameter
    ''' values and passes them to ObjectContext.ExecuteFunction under the procedure's name. The
    ''' material update reaches the ObjectContext by casting the context to IObjectContextAdapter.
    ''' The three scrap methods call through the ObjectAdapter field instead, so that field must
    ''' hold an ObjectContext before any of them runs, or the call fails with a null reference.
    ''' </summary>
    Dim ObjectAdapter As ObjectContext

    ''' <summary>
    ''' Builds one ObjectParameter per Material property and runs the sp_Materials_Update function
    ''' import, returning its rows as Long values. The string names given to each parameter must
    ''' match the parameter names of the function import in the model. The Material argument must
    ''' not be Nothing, because its properties are read with no guard.
    ''' </summary>
    Public Overridable Function sp_Materials_Update(psMaterialData As Material) As ObjectResult(Of Long)
        ' MaterialID is passed straight through with no null check, so the value's own type sets
        ' the parameter type. It is the one value here that names which material row the procedure
        ' works on.
        Dim materialIDParameter As ObjectParameter = New ObjectParameter("MaterialID", psMaterialData.MaterialID)

        ' Each optional property follows the same two-way pattern. If it has a value, the
        ' parameter takes that value and its type. If it is Nothing, the parameter is created from
        ' a type alone, which gives it no value, and Entity Framework sends a database null.
        Dim matDescParameter As ObjectParameter
        If psMaterialData.MatDesc IsNot Nothing Then
            matDescParameter = New ObjectParameter("MatDesc", psMaterialData.MatDesc)
        Else
            ' In the null branch the parameter is declared as String whatever the property's own
            ' type is. Only the name and the null value reach the procedure.
            matDescParameter = New ObjectParameter("MatDesc", GetType(String))
        End If

        Dim matCodeParameter As ObjectParameter
        If psMaterialData.MatCode IsNot Nothing Then
            matCodeParameter = New ObjectParameter("MatCode", psMaterialData.MatCode)
        Else
            matCodeParameter = New ObjectParameter("MatCode", GetType(String))
        End If

        ' Thickness and the sheet-size properties that follow (MinDropOff, YDim, XDim) use the
        ' same null test. A missing value therefore reaches the procedure as null, not as zero.
        Dim thicknessParameter As ObjectParameter
        If psMaterialData.Thickness IsNot Nothing Then
            thicknessParameter = New ObjectParameter("Thickness", psMaterialData.Thickness)
        Else
            thicknessParameter = New ObjectParameter("Thickness", GetType(String))
        End If

        Dim minDropOffParameter As ObjectParameter
        If psMaterialData.MinDropOff IsNot Nothing Then
            minDropOffParameter = New ObjectParameter("MinDropOff", psMaterialData.MinDropOff)
        Else
            minDropOffParameter = New ObjectParameter("MinDropOff", GetType(String))
        End If

        Dim yDimParameter As ObjectParameter
        If psMaterialData.YDim IsNot Nothing Then
            yDimParameter = New ObjectParameter("YDim", psMaterialData.YDim)
        Else
            yDimParameter = New ObjectParameter("YDim", GetType(String))
        End If

        Dim xDimParameter As ObjectParameter
        If psMaterialData.XDim IsNot Nothing Then
            xDimParameter = New ObjectParameter("XDim", psMaterialData.XDim)
        Else
            xDimParameter = New ObjectParameter("XDim", GetType(String))
        End If

        Dim bridgeWidthParameter As ObjectParameter
        If psMaterialData.BridgeWidth IsNot Nothing Then
            bridgeWidthParameter = New ObjectParameter("BridgeWidth", psMaterialData.BridgeWidth)
        Else
            bridgeWidthParameter = New ObjectParameter("BridgeWidth", GetType(String))
        End If

        ' The general EdgeAllowance is sent separately from the per-side L, R, T, B and Ir
        ' allowances further down. All of them go to the procedure, and any null stays null.
        Dim edgeAllowanceParameter As ObjectParameter
        If psMaterialData.EdgeAllowance IsNot Nothing Then
            edgeAllowanceParameter = New ObjectParameter("EdgeAllowance", psMaterialData.EdgeAllowance)
        Else
            edgeAllowanceParameter = New ObjectParameter("EdgeAllowance", GetType(String))
        End If

        Dim rotationParameter As ObjectParameter
        If psMaterialData.Rotation IsNot Nothing Then
            rotationParameter = New ObjectParameter("Rotation", psMaterialData.Rotation)
        Else
            rotationParameter = New ObjectParameter("Rotation", GetType(String))
        End If

        ' Attribute1 to Attribute5 are sent here. Attribute6 to Attribute10 are built much later,
        ' so a change to one group's handling has to be repeated in the other.
        Dim attribute1Parameter As ObjectParameter
        If psMaterialData.Attribute1 IsNot Nothing Then
            attribute1Parameter = New ObjectParameter("Attribute1", psMaterialData.Attribute1)
        Else
            attribute1Parameter = New ObjectParameter("Attribute1", GetType(String))
        End If

        Dim attribute2Parameter As ObjectParameter
        If psMaterialData.Attribute2 IsNot Nothing Then
            attribute2Parameter = New ObjectParameter("Attribute2", psMaterialData.Attribute2)
        Else
            attribute2Parameter = New ObjectParameter("Attribute2", GetType(String))
        End If

        Dim attribute3Parameter As ObjectParameter
        If psMaterialData.Attribute3 IsNot Nothing Then
            attribute3Parameter = New ObjectParameter("Attribute3", psMaterialData.Attribute3)
        Else
            attribute3Parameter = New ObjectParameter("Attribute3", GetType(String))
        End If

        Dim attribute4Parameter As ObjectParameter
        If psMaterialData.Attribute4 IsNot Nothing Then
            attribute4Parameter = New ObjectParameter("Attribute4", psMaterialData.Attribute4)
        Else
            attribute4Parameter = New ObjectParameter("Attribute4", GetType(String))
        End If

        Dim attribute5Parameter As ObjectParameter
        If psMaterialData.Attribute5 IsNot Nothing Then
            attribute5Parameter = New ObjectParameter("Attribute5", psMaterialData.Attribute5)
        Else
            attribute5Parameter = New ObjectParameter("Attribute5", GetType(String))
        End If

        ' DisableScrap is passed without a null check, like the other flag-style values (Deleted,
        ' CutScrap, UseScrap, InventoryScrap and so on). Whatever the property holds becomes the
        ' parameter value as it is.
        Dim disableScrapParameter As ObjectParameter = New ObjectParameter("DisableScrap", psMaterialData.DisableScrap)

        Dim materialHandlingCodeParameter As ObjectParameter
        If psMaterialData.MaterialHandlingCode IsNot Nothing Then
            materialHandlingCodeParameter = New ObjectParameter("MaterialHandlingCode", psMaterialData.MaterialHandlingCode)
        Else
            materialHandlingCodeParameter = New ObjectParameter("MaterialHandlingCode", GetType(String))
        End If

        ' Deleted is sent as an ordinary column value. The procedure only receives it, so a soft
        ' delete made through this method depends on the caller having set the property first.
        Dim deletedParameter As ObjectParameter = New ObjectParameter("Deleted", psMaterialData.Deleted)

        Dim lEdgeAllowanceParameter As ObjectParameter
        If psMaterialData.LEdgeAllowance IsNot Nothing Then
            lEdgeAllowanceParameter = New ObjectParameter("LEdgeAllowance", psMaterialData.LEdgeAllowance)
        Else
            lEdgeAllowanceParameter = New ObjectParameter("LEdgeAllowance", GetType(String))
        End If

        Dim rEdgeAllowanceParameter As ObjectParameter
        If psMaterialData.REdgeAllowance IsNot Nothing Then
            rEdgeAllowanceParameter = New ObjectParameter("REdgeAllowance", psMaterialData.REdgeAllowance)
        Else
            rEdgeAllowanceParameter = New ObjectParameter("REdgeAllowance", GetType(String))
        End If

        Dim tEdgeAllowanceParameter As ObjectParameter
        If psMaterialData.TEdgeAllowance IsNot Nothing Then
            tEdgeAllowanceParameter = New ObjectParameter("TEdgeAllowance", psMaterialData.TEdgeAllowance)
        Else
            tEdgeAllowanceParameter = New ObjectParameter("TEdgeAllowance", GetType(String))
        End If

        Dim bEdgeAllowanceParameter As ObjectParameter
        If psMaterialData.BEdgeAllowance IsNot Nothing Then
            bEdgeAllowanceParameter = New ObjectParameter("BEdgeAllowance", psMaterialData.BEdgeAllowance)
        Else
            bEdgeAllowanceParameter = New ObjectParameter("BEdgeAllowance", GetType(String))
        End If

        ' CutScrap, UseScrap and InventoryScrap are three separate values passed side by side with
        ' no null test. None of them is derived from the others here.
        Dim cutScrapParameter As ObjectParameter = New ObjectParameter("CutScrap", psMaterialData.CutScrap)

        Dim useScrapParameter As ObjectParameter = New ObjectParameter("UseScrap", psMaterialData.UseScrap)

        Dim inventoryScrapParameter As ObjectParameter = New ObjectParameter("InventoryScrap", psMaterialData.InventoryScrap)

        ' ScrapCutDistFromPart pairs with ScrapCutDistFromPartY further down. Each one is checked
        ' for null on its own, so one can be null while the other has a value.
        Dim scrapCutDistFromPartParameter As ObjectParameter
        If psMaterialData.ScrapCutDistFromPart IsNot Nothing Then
            scrapCutDistFromPartParameter = New ObjectParameter("ScrapCutDistFromPart", psMaterialData.ScrapCutDistFromPart)
        Else
            scrapCutDistFromPartParameter = New ObjectParameter("ScrapCutDistFromPart", GetType(String))
        End If

        ' Z0IsTop is passed directly, so its value is sent as it is with no null test.
        Dim z0IsTopParameter As ObjectParameter = New ObjectParameter("Z0IsTop", psMaterialData.Z0IsTop)

        ' Cost follows the optional pattern. A material with no cost reaches the procedure as a
        ' database null rather than a zero amount.
        Dim costParameter As ObjectParameter
        If psMaterialData.Cost IsNot Nothing Then
            costParameter = New ObjectParameter("Cost", psMaterialData.Cost)
        Else
            costParameter = New ObjectParameter("Cost", GetType(String))
        End If

        Dim nestTypeParameter As ObjectParameter
        If psMaterialData.NestType IsNot Nothing Then
            nestTypeParameter = New ObjectParameter("NestType", psMaterialData.NestType)
        Else
            nestTypeParameter = New ObjectParameter("NestType", GetType(String))
        End If

        Dim irEdgeAllowanceParameter As ObjectParameter
        If psMaterialData.IrEdgeAllowance IsNot Nothing Then
            irEdgeAllowanceParameter = New ObjectParameter("IrEdgeAllowance", psMaterialData.IrEdgeAllowance)
        Else
            irEdgeAllowanceParameter = New ObjectParameter("IrEdgeAllowance", GetType(String))
        End If

        ' JobsPerCart and OpenCartThreshold are separate optional values. When either is Nothing
        ' it is sent as null, on its own.
        Dim jobsPerCartParameter As ObjectParameter
        If psMaterialData.JobsPerCart IsNot Nothing Then
            jobsPerCartParameter = New ObjectParameter("JobsPerCart", psMaterialData.JobsPerCart)
        Else
            jobsPerCartParameter = New ObjectParameter("JobsPerCart", GetType(String))
        End If

        Dim openCartThresholdParameter As ObjectParameter
        If psMaterialData.OpenCartThreshold IsNot Nothing Then
            openCartThresholdParameter = New ObjectParameter("OpenCartThreshold", psMaterialData.OpenCartThreshold)
        Else
            openCartThresholdParameter = New ObjectParameter("OpenCartThreshold", GetType(String))
        End If

        Dim qtyParameter As ObjectParameter
        If psMaterialData.Qty IsNot Nothing Then
            qtyParameter = New ObjectParameter("Qty", psMaterialData.Qty)
        Else
            qtyParameter = New ObjectParameter("Qty", GetType(String))
        End If

        Dim priorityParameter As ObjectParameter
        If psMaterialData.Priority IsNot Nothing Then
            priorityParameter = New ObjectParameter("Priority", psMaterialData.Priority)
        Else
            priorityParameter = New ObjectParameter("Priority", GetType(String))
        End If

        ' AltMatDecreaseQty has no null guard, unlike Qty and Priority just above it.
        Dim altMatDecreaseQtyParameter As ObjectParameter = New ObjectParameter("AltMatDecreaseQty", psMaterialData.AltMatDecreaseQty)

        Dim scrapCutDistFromPartYParameter As ObjectParameter
        If psMaterialData.ScrapCutDistFromPartY IsNot Nothing Then
            scrapCutDistFromPartYParameter = New ObjectParameter("ScrapCutDistFromPartY", psMaterialData.ScrapCutDistFromPartY)
        Else
            scrapCutDistFromPartYParameter = New ObjectParameter("ScrapCutDistFromPartY", GetType(String))
        End If

        ' ScrapCutDefinition is the only Material property here tested with HasValue, which shows
        ' it is a nullable value type. Its empty case is declared as Integer rather than String.
        Dim scrapCutDefinitionParameter As ObjectParameter
        If psMaterialData.ScrapCutDefinition.HasValue Then
            scrapCutDefinitionParameter = New ObjectParameter("ScrapCutDefinition", psMaterialData.ScrapCutDefinition)
        Else
            scrapCutDefinitionParameter = New ObjectParameter("ScrapCutDefinition", GetType(Integer))
        End If

        Dim minDropOffYParameter As ObjectParameter
        If psMaterialData.MinDropOffY IsNot Nothing Then
            minDropOffYParameter = New ObjectParameter("MinDropOffY", psMaterialData.MinDropOffY)
        Else
            minDropOffYParameter = New ObjectParameter("MinDropOffY", GetType(String))
        End If

        ' The SK group sends offset and spacing values in two forms, the Real pair and the EQ
        ' pair, together with the SKEqualSpacing and SKEnable flags. All of them are sent
        ' whichever mode is chosen, so the procedure receives both pairs every time.
        Dim sKOffsetDistanceParameter As ObjectParameter
        If psMaterialData.SKOffsetDistance IsNot Nothing Then
            sKOffsetDistanceParameter = New ObjectParameter("SKOffsetDistance", psMaterialData.SKOffsetDistance)
        Else
            sKOffsetDistanceParameter = New ObjectParameter("SKOffsetDistance", GetType(String))
        End If

        Dim sKXSpacingRealParameter As ObjectParameter
        If psMaterialData.SKXSpacingReal IsNot Nothing Then
            sKXSpacingRealParameter = New ObjectParameter("SKXSpacingReal", psMaterialData.SKXSpacingReal)
        Else
            sKXSpacingRealParameter = New ObjectParameter("SKXSpacingReal", GetType(String))
        End If

        Dim sKYSpacingRealParameter As ObjectParameter
        If psMaterialData.SKYSpacingReal IsNot Nothing Then
            sKYSpacingRealParameter = New ObjectParameter("SKYSpacingReal", psMaterialData.SKYSpacingReal)
        Else
            sKYSpacingRealParameter = New ObjectParameter("SKYSpacingReal", GetType(String))
        End If

        Dim sKEqualSpacingParameter As ObjectParameter = New ObjectParameter("SKEqualSpacing", psMaterialData.SKEqualSpacing)

        Dim sKXSpacingEQParameter As ObjectParameter
        If psMaterialData.SKXSpacingEQ IsNot Nothing Then
            sKXSpacingEQParameter = New ObjectParameter("SKXSpacingEQ", psMaterialData.SKXSpacingEQ)
        Else
            sKXSpacingEQParameter = New ObjectParameter("SKXSpacingEQ", GetType(String))
        End If

        Dim sKYSpacingEQParameter As ObjectParameter
        If psMaterialData.SKYSpacingEQ IsNot Nothing Then
            sKYSpacingEQParameter = New ObjectParameter("SKYSpacingEQ", psMaterialData.SKYSpacingEQ)
        Else
            sKYSpacingEQParameter = New ObjectParameter("SKYSpacingEQ", GetType(String))
        End If

        Dim sKEnableParameter As ObjectParameter = New ObjectParameter("SKEnable", psMaterialData.SKEnable)

        ' The property and parameter name scrap_overcut keep their lower-case, underscored form.
        ' The string here must match the function import's parameter name exactly.
        Dim scrapOvercutParameter As ObjectParameter
        If psMaterialData.scrap_overcut IsNot Nothing Then
            scrapOvercutParameter = New ObjectParameter("scrap_overcut", psMaterialData.scrap_overcut)
        Else
            scrapOvercutParameter = New ObjectParameter("scrap_overcut", GetType(String))
        End If

        ' InventoryToDiffMat and its SwapAxis partner further down are passed without null checks.
        ' InventoryScrapDiffMat, between them, is optional.
        Dim inventoryToDiffMatParameter As ObjectParameter = New ObjectParameter("InventoryToDiffMat", psMaterialData.InventoryToDiffMat)

        Dim inventoryScrapDiffMatParameter As ObjectParameter
        If psMaterialData.InventoryScrapDiffMat IsNot Nothing Then
            inventoryScrapDiffMatParameter = New ObjectParameter("InventoryScrapDiffMat", psMaterialData.InventoryScrapDiffMat)
        Else
            inventoryScrapDiffMatParameter = New ObjectParameter("InventoryScrapDiffMat", GetType(String))
        End If

        ' MaterialGUID is sent as a parameter of the update alongside MaterialID. When it is
        ' Nothing the procedure receives a null GUID value.
        Dim materialGUIDParameter As ObjectParameter
        If psMaterialData.MaterialGUID IsNot Nothing Then
            materialGUIDParameter = New ObjectParameter("MaterialGUID", psMaterialData.MaterialGUID)
        Else
            materialGUIDParameter = New ObjectParameter("MaterialGUID", GetType(String))
        End If

        Dim inventoryToDiffMatSwapAxisParameter As ObjectParameter = New ObjectParameter("InventoryToDiffMat_SwapAxis", psMaterialData.InventoryToDiffMat_SwapAxis)

        ' TwoSidedMaterial is passed directly. SecondSideMaterial, just below, is optional and
        ' becomes null when missing.
        Dim twoSidedMaterialParameter As ObjectParameter = New ObjectParameter("TwoSidedMaterial", psMaterialData.TwoSidedMaterial)

        Dim secondSideMaterialParameter As ObjectParameter
        If psMaterialData.SecondSideMaterial IsNot Nothing Then
            secondSideMaterialParameter = New ObjectParameter("SecondSideMaterial", psMaterialData.SecondSideMaterial)
        Else
            secondSideMaterialParameter = New ObjectParameter("SecondSideMaterial", GetType(String))
        End If

        Dim veneerMatchParameter As ObjectParameter = New ObjectParameter("VeneerMatch", psMaterialData.VeneerMatch)

        Dim attribute6Parameter As ObjectParameter
        If psMaterialData.Attribute6 IsNot Nothing Then
            attribute6Parameter = New ObjectParameter("Attribute6", psMaterialData.Attribute6)
        Else
            attribute6Parameter = New ObjectParameter("Attribute6", GetType(String))
        End If

        Dim attribute7Parameter As ObjectParameter
        If psMaterialData.Attribute7 IsNot Nothing Then
            attribute7Parameter = New ObjectParameter("Attribute7", psMaterialData.Attribute7)
        Else
            attribute7Parameter = New ObjectParameter("Attribute7", GetType(String))
        End If

        Dim attribute8Parameter As ObjectParameter
        If psMaterialData.Attribute8 IsNot Nothing Then
            attribute8Parameter = New ObjectParameter("Attribute8", psMaterialData.Attribute8)
        Else
            attribute8Parameter = New ObjectParameter("Attribute8", GetType(String))
        End If

        Dim attribute9Parameter As ObjectParameter
        If psMaterialData.Attribute9 IsNot Nothing Then
            attribute9Parameter = New ObjectParameter("Attribute9", psMaterialData.Attribute9)
        Else
            attribute9Parameter = New ObjectParameter("Attribute9", GetType(String))
        End If

        Dim attribute10Parameter As ObjectParameter
        If psMaterialData.Attribute10 IsNot Nothing Then
            attribute10Parameter = New ObjectParameter("Attribute10", psMaterialData.Attribute10)
        Else
            attribute10Parameter = New ObjectParameter("Attribute10", GetType(String))
        End If

        ' YieldThreshold and MaterialType follow the optional pattern, so a missing value reaches
        ' the procedure as a database null.
        Dim yieldThresholdParameter As ObjectParameter
        If psMaterialData.YieldThreshold IsNot Nothing Then
            yieldThresholdParameter = New ObjectParameter("YieldThreshold", psMaterialData.YieldThreshold)
        Else
            yieldThresholdParameter = New ObjectParameter("YieldThreshold", GetType(String))
        End If

        Dim materialTypeParameter As ObjectParameter
        If psMaterialData.MaterialType IsNot Nothing Then
            materialTypeParameter = New ObjectParameter("MaterialType", psMaterialData.MaterialType)
        Else
            materialTypeParameter = New ObjectParameter("MaterialType", GetType(String))
        End If

        ' OverSizeScrapSplit is passed without a null check. It sits beside the MaxX, MaxY,
        ' MinXSplit and MinYSplit limits, which are each optional and sent as null when missing.
        Dim overSizeScrapSplitParameter As ObjectParameter = New ObjectParameter("OverSizeScrapSplit", psMaterialData.OverSizeScrapSplit)

        Dim maxXParameter As ObjectParameter
        If psMaterialData.MaxX IsNot Nothing Then
            maxXParameter = New ObjectParameter("MaxX", psMaterialData.MaxX)
        Else
            maxXParameter = New ObjectParameter("MaxX", GetType(String))
        End If

        Dim maxYParameter As ObjectParameter
        If psMaterialData.MaxY IsNot Nothing Then
            maxYParameter = New ObjectParameter("MaxY", psMaterialData.MaxY)
        Else
            maxYParameter = New ObjectParameter("MaxY", GetType(String))
        End If

        Dim minXSplitParameter As ObjectParameter
        If psMaterialData.MinXSplit IsNot Nothing Then
            minXSplitParameter = New ObjectParameter("MinXSplit", psMaterialData.MinXSplit)
        Else
            minXSplitParameter = New ObjectParameter("MinXSplit", GetType(String))
        End If

        Dim minYSplitParameter As ObjectParameter
        If psMaterialData.MinYSplit IsNot Nothing Then
            minYSplitParameter = New ObjectParameter("MinYSplit", psMaterialData.MinYSplit)
        Else
            minYSplitParameter = New ObjectParameter("MinYSplit", GetType(String))
        End If

        ' Runs the procedure with every parameter built above. The call goes through the
        ' IObjectContextAdapter cast rather than the ObjectAdapter field, so this method does not
        ' depend on that field being set. The ObjectResult it returns can be enumerated only once.
        ' A caller that needs the Long values twice must copy them, for example with ToList,
        ' first.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Long)("sp_Materials_Update", materialIDParameter, matDescParameter, matCodeParameter, thicknessParameter, minDropOffParameter, yDimParameter, xDimParameter, bridgeWidthParameter, edgeAllowanceParameter, rotationParameter, attribute1Parameter, attribute2Parameter, attribute3Parameter, attribute4Parameter, attribute5Parameter, disableScrapParameter, materialHandlingCodeParameter, deletedParameter, lEdgeAllowanceParameter, rEdgeAllowanceParameter, tEdgeAllowanceParameter, bEdgeAllowanceParameter, cutScrapParameter, useScrapParameter, inventoryScrapParameter, scrapCutDistFromPartParameter, z0IsTopParameter, costParameter, nestTypeParameter, irEdgeAllowanceParameter, jobsPerCartParameter, openCartThresholdParameter, qtyParameter, priorityParameter, altMatDecreaseQtyParameter, scrapCutDistFromPartYParameter, scrapCutDefinitionParameter, minDropOffYParameter, sKOffsetDistanceParameter, sKXSpacingRealParameter, sKYSpacingRealParameter, sKEqualSpacingParameter, sKXSpacingEQParameter, sKYSpacingEQParameter, sKEnableParameter, scrapOvercutParameter, inventoryToDiffMatParameter, inventoryScrapDiffMatParameter, materialGUIDParameter, inventoryToDiffMatSwapAxisParameter, twoSidedMaterialParameter, secondSideMaterialParameter, veneerMatchParameter, attribute6Parameter, attribute7Parameter, attribute8Parameter, attribute9Parameter, attribute10Parameter, yieldThresholdParameter, materialTypeParameter, overSizeScrapSplitParameter, maxXParameter, maxYParameter, minXSplitParameter, minYSplitParameter)
    End Function

    ''' <summary>
    ''' Sends one Scrap row to an insert procedure and returns its result set as nullable Long
    ''' values, one element per row the procedure selects. A null element means the procedure
    ''' produced a null for that row. The Scrap argument must not be Nothing.
    ''' </summary>
    Public Overridable Function sp_Scrap_Insert_Return_ScrapID(objScrapData As Scrap) As ObjectResult(Of System.Nullable(Of Long))
        Dim materialIDParameter As ObjectParameter
        ' MaterialID on Scrap is a nullable Long, as the HasValue test shows. A scrap with no
        ' material is sent as a Long-typed null, so the database column's type is kept.
        If objScrapData.MaterialID.HasValue Then
            materialIDParameter = New ObjectParameter("MaterialID", objScrapData.MaterialID)
        Else
            materialIDParameter = New ObjectParameter("MaterialID", GetType(Long))
        End If

        Dim yDimParameter As ObjectParameter
        ' YDim and XDim are reference-checked and fall back to a String-typed null. A scrap with
        ' one size unknown still reaches the procedure, with a null in that size.
        If objScrapData.YDim IsNot Nothing Then
            yDimParameter = New ObjectParameter("YDim", objScrapData.YDim)
        Else
            yDimParameter = New ObjectParameter("YDim", GetType(String))
        End If

        Dim xDimParameter As ObjectParameter
        If objScrapData.XDim IsNot Nothing Then
            xDimParameter = New ObjectParameter("XDim", objScrapData.XDim)
        Else
            xDimParameter = New ObjectParameter("XDim", GetType(String))
        End If

        Dim qtyParameter As ObjectParameter
        ' Qty and Priority are nullable Integers. Their empty case is declared as Integer, so the
        ' null keeps its numeric type.
        If objScrapData.Qty.HasValue Then
            qtyParameter = New ObjectParameter("Qty", objScrapData.Qty)
        Else
            qtyParameter = New ObjectParameter("Qty", GetType(Integer))
        End If

        Dim priorityParameter As ObjectParameter
        If objScrapData.Priority.HasValue Then
            priorityParameter = New ObjectParameter("Priority", objScrapData.Priority)
        Else
            priorityParameter = New ObjectParameter("Priority", GetType(Integer))
        End If

        Dim descriptionParameter As ObjectParameter
        If objScrapData.Description IsNot Nothing Then
            descriptionParameter = New ObjectParameter("Description", objScrapData.Description)
        Else
            descriptionParameter = New ObjectParameter("Description", GetType(String))
        End If

        Dim materialCodeParameter As ObjectParameter
        If objScrapData.MaterialCode IsNot Nothing Then
            materialCodeParameter = New ObjectParameter("MaterialCode", objScrapData.MaterialCode)
        Else
            materialCodeParameter = New ObjectParameter("MaterialCode", GetType(String))
        End If

        Dim stockTypeParameter As ObjectParameter
        If objScrapData.StockType IsNot Nothing Then
            stockTypeParameter = New ObjectParameter("StockType", objScrapData.StockType)
        Else
            stockTypeParameter = New ObjectParameter("StockType", GetType(String))
        End If

        ' Cost, Bin and CustomID are optional. Each becomes a database null when Nothing, so an
        ' empty string and Nothing reach the procedure differently.
        Dim costParameter As ObjectParameter
        If objScrapData.Cost IsNot Nothing Then
            costParameter = New ObjectParameter("Cost", objScrapData.Cost)
        Else
            costParameter = New ObjectParameter("Cost", GetType(String))
        End If

        ' RecordLocked is passed with no null test, so its current value is always part of the
        ' insert.
        Dim recordLockedParameter As ObjectParameter = New ObjectParameter("RecordLocked", objScrapData.RecordLocked)

        Dim binParameter As ObjectParameter
        If objScrapData.Bin IsNot Nothing Then
            binParameter = New ObjectParameter("Bin", objScrapData.Bin)
        Else
            binParameter = New ObjectParameter("Bin", GetType(String))
        End If

        Dim customIDParameter As ObjectParameter
        If objScrapData.CustomID IsNot Nothing Then
            customIDParameter = New ObjectParameter("CustomID", objScrapData.CustomID)
        Else
            customIDParameter = New ObjectParameter("CustomID", GetType(String))
        End If

        ' Runs the procedure through the ObjectAdapter field. If the field has not been assigned,
        ' this line throws a NullReferenceException before any database work is done.
        Return ObjectAdapter.ExecuteFunction(Of System.Nullable(Of Long))("sp_Scrap_Insert_Return_ScrapID", materialIDParameter, yDimParameter, xDimParameter, qtyParameter, priorityParameter, descriptionParameter, materialCodeParameter, stockTypeParameter, costParameter, recordLockedParameter, binParameter, customIDParameter)
    End Function

    ''' <summary>
    ''' Takes the same twelve values as sp_Scrap_Insert_Return_ScrapID but calls the non-generic
    ''' ExecuteFunction. That returns the number of rows affected, not a new ID, so any result set
    ''' the procedure selects is thrown away.
    ''' </summary>
    Public Overridable Function sp_Scrap_Insert(psScrap As Scrap) As Integer
        Dim materialIDParameter As ObjectParameter
        ' The null handling of each Scrap property is the same as in
        ' sp_Scrap_Insert_Return_ScrapID, so a change to one method's mapping usually needs the
        ' same change in the other.
        If psScrap.MaterialID.HasValue Then
            materialIDParameter = New ObjectParameter("MaterialID", psScrap.MaterialID)
        Else
            materialIDParameter = New ObjectParameter("MaterialID", GetType(Long))
        End If

        Dim yDimParameter As ObjectParameter
        If psScrap.YDim IsNot Nothing Then
            yDimParameter = New ObjectParameter("YDim", psScrap.YDim)
        Else
            yDimParameter = New ObjectParameter("YDim", GetType(String))
        End If

        Dim xDimParameter As ObjectParameter
        If psScrap.XDim IsNot Nothing Then
            xDimParameter = New ObjectParameter("XDim", psScrap.XDim)
        Else
            xDimParameter = New ObjectParameter("XDim", GetType(String))
        End If

        Dim qtyParameter As ObjectParameter
        If psScrap.Qty.HasValue Then
            qtyParameter = New ObjectParameter("Qty", psScrap.Qty)
        Else
            qtyParameter = New ObjectParameter("Qty", GetType(Integer))
        End If

        Dim priorityParameter As ObjectParameter
        If psScrap.Priority.HasValue Then
            priorityParameter = New ObjectParameter("Priority", psScrap.Priority)
        Else
            priorityParameter = New ObjectParameter("Priority", GetType(Integer))
        End If

        Dim descriptionParameter As ObjectParameter
        If psScrap.Description IsNot Nothing Then
            descriptionParameter = New ObjectParameter("Description", psScrap.Description)
        Else
            descriptionParameter = New ObjectParameter("Description", GetType(String))
        End If

        Dim materialCodeParameter As ObjectParameter
        If psScrap.MaterialCode IsNot Nothing Then
            materialCodeParameter = New ObjectParameter("MaterialCode", psScrap.MaterialCode)
        Else
            materialCodeParameter = New ObjectParameter("MaterialCode", GetType(String))
        End If

        Dim stockTypeParameter As ObjectParameter
        If psScrap.StockType IsNot Nothing Then
            stockTypeParameter = New ObjectParameter("StockType", psScrap.StockType)
        Else
            stockTypeParameter = New ObjectParameter("StockType", GetType(String))
        End If

        Dim costParameter As ObjectParameter
        If psScrap.Cost IsNot Nothing Then
            costParameter = New ObjectParameter("Cost", psScrap.Cost)
        Else
            costParameter = New ObjectParameter("Cost", GetType(String))
        End If

        ' RecordLocked is sent as it stands, with no null guard.
        Dim recordLockedParameter As ObjectParameter = New ObjectParameter("RecordLocked", psScrap.RecordLocked)

        Dim binParameter As ObjectParameter
        If psScrap.Bin IsNot Nothing Then
            binParameter = New ObjectParameter("Bin", psScrap.Bin)
        Else
            binParameter = New ObjectParameter("Bin", GetType(String))
        End If

        Dim customIDParameter As ObjectParameter
        If psScrap.CustomID IsNot Nothing Then
            customIDParameter = New ObjectParameter("CustomID", psScrap.CustomID)
        Else
            customIDParameter = New ObjectParameter("CustomID", GetType(String))
        End If

        ' The Integer returned is the row count that ADO.NET reports for the procedure. On SQL
        ' Server, a procedure that runs SET NOCOUNT ON yields -1 here even when the insert
        ' succeeds.
        Return ObjectAdapter.ExecuteFunction("sp_Scrap_Insert", materialIDParameter, yDimParameter, xDimParameter, qtyParameter, priorityParameter, descriptionParameter, materialCodeParameter, stockTypeParameter, costParameter, recordLockedParameter, binParameter, customIDParameter)
    End Function

    ''' <summary>
    ''' Sends an existing Scrap row's values to the update procedure and returns the affected-row
    ''' count from the non-generic ExecuteFunction. It runs through the ObjectAdapter field, which
    ''' must already be set.
    ''' </summary>
    Public Overridable Function sp_Scrap_Update(psScrap As Scrap) As Integer
        Dim materialIDParameter As ObjectParameter
        If psScrap.MaterialID.HasValue Then
            materialIDParameter = New ObjectParameter("MaterialID", psScrap.MaterialID)
        Else
            materialIDParameter = New ObjectParameter("MaterialID", GetType(Long))
        End If

        ' ScrapID is passed without a null check and names the row being updated. An unset ID
        ' matches whatever row the procedure finds for that value, so callers must load or set it
        ' first.
        Dim scrapIDParameter As ObjectParameter = New ObjectParameter("ScrapID", psScrap.ScrapID)

        Dim yDimParameter As ObjectParameter
        If psScrap.YDim IsNot Nothing Then
            yDimParameter = New ObjectParameter("YDim", psScrap.YDim)
        Else
            yDimParameter = New ObjectParameter("YDim", GetType(String))
        End If

        Dim xDimParameter As ObjectParameter
        If psScrap.XDim IsNot Nothing Then
            xDimParameter = New ObjectParameter("XDim", psScrap.XDim)
        Else
            xDimParameter = New ObjectParameter("XDim", GetType(String))
        End If

        ' Qty and Priority keep their Integer type when null, the same as in the insert methods.
        Dim qtyParameter As ObjectParameter
        If psScrap.Qty.HasValue Then
            qtyParameter = New ObjectParameter("Qty", psScrap.Qty)
        Else
            qtyParameter = New ObjectParameter("Qty", GetType(Integer))
        End If

        Dim priorityParameter As ObjectParameter
        If psScrap.Priority.HasValue Then
            priorityParameter = New ObjectParameter("Priority", psScrap.Priority)
        Else
            priorityParameter = New ObjectParameter("Priority", GetType(Integer))
        End If

        Dim descriptionParameter As ObjectParameter
        If psScrap.Description IsNot Nothing Then
            descriptionParameter = New ObjectParameter("Description", psScrap.Description)
        Else
            descriptionParameter = New ObjectParameter("Description", GetType(String))
        End If

        Dim materialCodeParameter As ObjectParameter
        If psScrap.MaterialCode IsNot Nothing Then
            materialCodeParameter = New ObjectParameter("MaterialCode", psScrap.MaterialCode)
        Else
            materialCodeParameter = New ObjectParameter("MaterialCode", GetType(String))
        End If

        Dim stockTypeParameter As ObjectParameter
        If psScrap.StockType IsNot Nothing Then
            stockTypeParameter = New ObjectParameter("StockType", psScrap.StockType)
        Else
            stockTypeParameter = New ObjectParameter("StockType", GetType(String))
        End If

        Dim costParameter As ObjectParameter
        If psScrap.Cost IsNot Nothing Then
            costParameter = New ObjectParameter("Cost", psScrap.Cost)
        Else
            costParameter = New ObjectParameter("Cost", GetType(String))
        End If

        ' Unlike the two insert methods, this update builds no RecordLocked parameter. The lock
        ' flag is therefore never sent from this method.
        Dim binParameter As ObjectParameter
        If psScrap.Bin IsNot Nothing Then
            binParameter = New ObjectParameter("Bin", psScrap.Bin)
        Else
            binParameter = New ObjectParameter("Bin", GetType(String))
        End If

        Dim customIDParameter As ObjectParameter
        If psScrap.CustomID IsNot Nothing Then
            customIDParameter = New ObjectParameter("CustomID", psScrap.CustomID)
        Else
            customIDParameter = New ObjectParameter("CustomID", GetType(String))
        End If

        ' ScrapID is listed first in the call even though it is built after MaterialID. The
        ' parameter set is the insert's set without RecordLocked and with ScrapID added. Each
        ' parameter's name, not its position in this list, is what the function import's
        ' parameters are matched against.
        Return ObjectAdapter.ExecuteFunction("sp_Scrap_Update", scrapIDParameter, materialIDParameter, yDimParameter, xDimParameter, qtyParameter, priorityParameter, descriptionParameter, materialCodeParameter, stockTypeParameter, costParameter, binParameter, customIDParameter)
    End Function

End Class
