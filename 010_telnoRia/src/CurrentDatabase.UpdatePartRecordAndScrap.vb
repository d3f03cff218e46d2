' Wraps three database stored procedures as methods on the Entity Framework context, so callers
' can update a part record, a reserved word or a scrap entry with one call each. Every method
' turns each argument into a named ObjectParameter, then hands the whole set to the underlying
' ObjectContext, which runs the function import whose name is passed as the first string. No
' method validates, trims or converts values; what the caller passes is what the procedure
' receives, except that Nothing becomes a typed database null. The methods share no state beyond
' the context itself, and they can be called in any order.
Imports System
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Infrastructure

Partial Public Class CurrentDatabase
    Inherits DbContext


    ''' <summary>
    ''' Updates one part row through the spUpdatePartRecord function import and returns the Integer
    ''' that ObjectContext.ExecuteFunction reports, which is the provider's count of affected rows.
    ''' No argument is required on this side: any of them may be Nothing, and that parameter then
    ''' reaches the procedure as a database null rather than being left out. Overridable lets a
    ''' derived context replace the whole call, for example to record the arguments instead of
    ''' touching the database. The argument list is long and purely positional, so callers should
    ''' use named arguments to avoid shifting values into the wrong slot.
    ''' </summary>
    Public Overridable Function spUpdatePartRecord(partGUID As String, jobGUID As String, partName As String, partMaterial As String, xDim As String, yDim As String, zDim As String, qty As String, description As String, ignorePanel As Nullable(Of Boolean), backside As String, labelInfo1 As String, labelInfo2 As String, labelInfo3 As String, labelInfo4 As String, cabVisOrCbware As String, manualOrgin As String, expansion3 As String, expansion4 As String, expansion5 As String, expansion6 As String, expansion7 As String, expansion8 As String, expansion9 As String, expansion10 As String, numberOfVars As Nullable(Of Long), partType As String, isAssembly As Nullable(Of Boolean), assemblyGUID As String, dOITFilePrimary As String, dOITFileSEcondary As String, knowDrawPrim As String, knowDrawSec As String, postPrim As String, postSec As String, rotatePart As Nullable(Of Boolean), rotateAngle As Nullable(Of Integer), passedPartName As String, partNum As Nullable(Of Long), orginX As String, orginY As String, orginZ As String, useSecKnow As Nullable(Of Boolean), useSecPost As Nullable(Of Boolean), useSecDOIT As Nullable(Of Boolean), inheritJobKnw As Nullable(Of Boolean), startPointLong As Nullable(Of Boolean), inheritLabelData As Nullable(Of Boolean), cNCFileNameComponent As String, inheritPrimDOIT As Nullable(Of Boolean), inheritPrimKnow As Nullable(Of Boolean), inheritPrimPost As Nullable(Of Boolean), inheritSecDOIT As Nullable(Of Boolean), inheritSecKnow As Nullable(Of Boolean), inheritSecPost As Nullable(Of Boolean), times As Nullable(Of Date), shapeDone As Nullable(Of Boolean), labelInfo5 As String, labelInfo6 As String, labelInfo7 As String, labelInfo8 As String, materialID As Nullable(Of Long), nestPartRotation As String, fillerQty As Nullable(Of Long), openCartControlKey As String, mirror As Nullable(Of Boolean), mirrorType As String, clusterName As String, clusterLocationPoint As String, clusterNormalVector As String, clusterRotation As String, clusterExpansion1 As String, clusterExpansion2 As String, outputToSaw As Nullable(Of Boolean), labelInfo9 As String, labelInfo10 As String, labelInfo11 As String, labelInfo12 As String, labelInfo13 As String, labelInfo14 As String, labelInfo15 As String, labelInfo16 As String) As Integer
        ' Each argument in every method follows one pattern. A value is wrapped together with it.
        ' Nothing instead produces a parameter that carries only a CLR type, so ObjectContext
        ' still knows the parameter's type and sends a null. For example, partGUID "A1" yields
        ' PartGUID = "A1", while partGUID Nothing yields PartGUID typed String with no value. An
        ' empty string is not Nothing, so it is sent as an empty string, not a null.
        Dim partGUIDParameter As ObjectParameter = If(partGUID IsNot Nothing, New ObjectParameter("PartGUID", partGUID), New ObjectParameter("PartGUID", GetType(String)))

        ' The string given to ObjectParameter, not the VB argument name, is what binds the value
        ' to the function import's parameter. Renaming the VB argument is harmless, but the quoted
        ' name must keep matching the import exactly.
        Dim jobGUIDParameter As ObjectParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim partNameParameter As ObjectParameter = If(partName IsNot Nothing, New ObjectParameter("PartName", partName), New ObjectParameter("PartName", GetType(String)))

        Dim partMaterialParameter As ObjectParameter = If(partMaterial IsNot Nothing, New ObjectParameter("PartMaterial", partMaterial), New ObjectParameter("PartMaterial", GetType(String)))

        ' The dimensions are passed as raw strings with no numeric parsing here. A caller value
        ' such as "48.5" arrives unchanged, and any conversion or rejection of malformed text
        ' happens on the database side or not at all.
        Dim xDimParameter As ObjectParameter = If(xDim IsNot Nothing, New ObjectParameter("XDim", xDim), New ObjectParameter("XDim", GetType(String)))

        Dim yDimParameter As ObjectParameter = If(yDim IsNot Nothing, New ObjectParameter("YDim", yDim), New ObjectParameter("YDim", GetType(String)))

        Dim zDimParameter As ObjectParameter = If(zDim IsNot Nothing, New ObjectParameter("ZDim", zDim), New ObjectParameter("ZDim", GetType(String)))

        ' In this procedure Qty is a String, unlike spUpdateScrap, where Qty is a nullable
        ' Integer. The two must not be fed from the same typed source without conversion.
        Dim qtyParameter As ObjectParameter = If(qty IsNot Nothing, New ObjectParameter("Qty", qty), New ObjectParameter("Qty", GetType(String)))

        Dim descriptionParameter As ObjectParameter = If(description IsNot Nothing, New ObjectParameter("Description", description), New ObjectParameter("Description", GetType(String)))

        ' Nullable value types are tested with HasValue rather than IsNot Nothing. When
        ' IgnorePanel is True or False the boxed Boolean is sent. When it has no value, the
        ' parameter is typed Boolean and sent as null, so a null here is distinct from False.
        Dim ignorePanelParameter As ObjectParameter = If(ignorePanel.HasValue, New ObjectParameter("IgnorePanel", ignorePanel), New ObjectParameter("IgnorePanel", GetType(Boolean)))

        Dim backsideParameter As ObjectParameter = If(backside IsNot Nothing, New ObjectParameter("Backside", backside), New ObjectParameter("Backside", GetType(String)))

        ' LabelInfo fields come in three separate runs in the signature and in the call: 1–4 here,
        ' 5–8 after ShapeDone, and 9–16 at the very end. Their position in the argument list does
        ' not follow their number.
        Dim labelInfo1Parameter As ObjectParameter = If(labelInfo1 IsNot Nothing, New ObjectParameter("LabelInfo1", labelInfo1), New ObjectParameter("LabelInfo1", GetType(String)))

        Dim labelInfo2Parameter As ObjectParameter = If(labelInfo2 IsNot Nothing, New ObjectParameter("LabelInfo2", labelInfo2), New ObjectParameter("LabelInfo2", GetType(String)))

        Dim labelInfo3Parameter As ObjectParameter = If(labelInfo3 IsNot Nothing, New ObjectParameter("LabelInfo3", labelInfo3), New ObjectParameter("LabelInfo3", GetType(String)))

        Dim labelInfo4Parameter As ObjectParameter = If(labelInfo4 IsNot Nothing, New ObjectParameter("LabelInfo4", labelInfo4), New ObjectParameter("LabelInfo4", GetType(String)))

        Dim cabVisOrCbwareParameter As ObjectParameter = If(cabVisOrCbware IsNot Nothing, New ObjectParameter("CabVisOrCbware", cabVisOrCbware), New ObjectParameter("CabVisOrCbware", GetType(String)))

        Dim manualOrginParameter As ObjectParameter = If(manualOrgin IsNot Nothing, New ObjectParameter("ManualOrgin", manualOrgin), New ObjectParameter("ManualOrgin", GetType(String)))

        ' The expansion arguments start at 3; no Expansion1 or Expansion2 parameter exists in this
        ' method, so a caller counting from 1 would misalign them.
        Dim expansion3Parameter As ObjectParameter = If(expansion3 IsNot Nothing, New ObjectParameter("Expansion3", expansion3), New ObjectParameter("Expansion3", GetType(String)))

        Dim expansion4Parameter As ObjectParameter = If(expansion4 IsNot Nothing, New ObjectParameter("Expansion4", expansion4), New ObjectParameter("Expansion4", GetType(String)))

        Dim expansion5Parameter As ObjectParameter = If(expansion5 IsNot Nothing, New ObjectParameter("Expansion5", expansion5), New ObjectParameter("Expansion5", GetType(String)))

        Dim expansion6Parameter As ObjectParameter = If(expansion6 IsNot Nothing, New ObjectParameter("Expansion6", expansion6), New ObjectParameter("Expansion6", GetType(String)))

        Dim expansion7Parameter As ObjectParameter = If(expansion7 IsNot Nothing, New ObjectParameter("Expansion7", expansion7), New ObjectParameter("Expansion7", GetType(String)))

        Dim expansion8Parameter As ObjectParameter = If(expansion8 IsNot Nothing, New ObjectParameter("Expansion8", expansion8), New ObjectParameter("Expansion8", GetType(String)))

        Dim expansion9Parameter As ObjectParameter = If(expansion9 IsNot Nothing, New ObjectParameter("Expansion9", expansion9), New ObjectParameter("Expansion9", GetType(String)))

        Dim expansion10Parameter As ObjectParameter = If(expansion10 IsNot Nothing, New ObjectParameter("Expansion10", expansion10), New ObjectParameter("Expansion10", GetType(String)))

        ' NumberOfVars is a nullable Long, so its null fallback is typed Long. Changing the .NET
        ' type here without changing the function import's parameter type would make the mapping
        ' fail at execution time.
        Dim numberOfVarsParameter As ObjectParameter = If(numberOfVars.HasValue, New ObjectParameter("NumberOfVars", numberOfVars), New ObjectParameter("NumberOfVars", GetType(Long)))

        Dim partTypeParameter As ObjectParameter = If(partType IsNot Nothing, New ObjectParameter("PartType", partType), New ObjectParameter("PartType", GetType(String)))

        Dim isAssemblyParameter As ObjectParameter = If(isAssembly.HasValue, New ObjectParameter("IsAssembly", isAssembly), New ObjectParameter("IsAssembly", GetType(Boolean)))

        Dim assemblyGUIDParameter As ObjectParameter = If(assemblyGUID IsNot Nothing, New ObjectParameter("AssemblyGUID", assemblyGUID), New ObjectParameter("AssemblyGUID", GetType(String)))

        Dim dOITFilePrimaryParameter As ObjectParameter = If(dOITFilePrimary IsNot Nothing, New ObjectParameter("DOITFilePrimary", dOITFilePrimary), New ObjectParameter("DOITFilePrimary", GetType(String)))

        Dim dOITFileSEcondaryParameter As ObjectParameter = If(dOITFileSEcondary IsNot Nothing, New ObjectParameter("DOITFileSEcondary", dOITFileSEcondary), New ObjectParameter("DOITFileSEcondary", GetType(String)))

        Dim knowDrawPrimParameter As ObjectParameter = If(knowDrawPrim IsNot Nothing, New ObjectParameter("KnowDrawPrim", knowDrawPrim), New ObjectParameter("KnowDrawPrim", GetType(String)))

        Dim knowDrawSecParameter As ObjectParameter = If(knowDrawSec IsNot Nothing, New ObjectParameter("KnowDrawSec", knowDrawSec), New ObjectParameter("KnowDrawSec", GetType(String)))

        Dim postPrimParameter As ObjectParameter = If(postPrim IsNot Nothing, New ObjectParameter("PostPrim", postPrim), New ObjectParameter("PostPrim", GetType(String)))

        Dim postSecParameter As ObjectParameter = If(postSec IsNot Nothing, New ObjectParameter("PostSec", postSec), New ObjectParameter("PostSec", GetType(String)))

        Dim rotatePartParameter As ObjectParameter = If(rotatePart.HasValue, New ObjectParameter("RotatePart", rotatePart), New ObjectParameter("RotatePart", GetType(Boolean)))

        ' RotateAngle is a nullable Integer and is sent as given, with no range check. A value
        ' such as 450 or -90 is passed through unchanged.
        Dim rotateAngleParameter As ObjectParameter = If(rotateAngle.HasValue, New ObjectParameter("RotateAngle", rotateAngle), New ObjectParameter("RotateAngle", GetType(Integer)))

        ' PassedPartName is a separate parameter from PartName, and both are sent. Filling one
        ' does not populate the other.
        Dim passedPartNameParameter As ObjectParameter = If(passedPartName IsNot Nothing, New ObjectParameter("PassedPartName", passedPartName), New ObjectParameter("PassedPartName", GetType(String)))

        ' PartNum is a nullable Long, while the part is identified by the string PartGUID. Leaving
        ' PartNum as Nothing sends a null for that column rather than skipping it.
        Dim partNumParameter As ObjectParameter = If(partNum.HasValue, New ObjectParameter("PartNum", partNum), New ObjectParameter("PartNum", GetType(Long)))

        ' The origin coordinates are strings like the dimensions. A blank coordinate such as "" is
        ' sent as an empty string, while Nothing is sent as null.
        Dim orginXParameter As ObjectParameter = If(orginX IsNot Nothing, New ObjectParameter("OrginX", orginX), New ObjectParameter("OrginX", GetType(String)))

        Dim orginYParameter As ObjectParameter = If(orginY IsNot Nothing, New ObjectParameter("OrginY", orginY), New ObjectParameter("OrginY", GetType(String)))

        Dim orginZParameter As ObjectParameter = If(orginZ IsNot Nothing, New ObjectParameter("OrginZ", orginZ), New ObjectParameter("OrginZ", GetType(String)))

        ' The UseSec and Inherit flags are each an independent nullable Boolean. This method
        ' applies no rule between them, such as requiring a secondary file when a UseSec flag is
        ' True; any such rule lives in the procedure.
        Dim useSecKnowParameter As ObjectParameter = If(useSecKnow.HasValue, New ObjectParameter("UseSecKnow", useSecKnow), New ObjectParameter("UseSecKnow", GetType(Boolean)))

        Dim useSecPostParameter As ObjectParameter = If(useSecPost.HasValue, New ObjectParameter("UseSecPost", useSecPost), New ObjectParameter("UseSecPost", GetType(Boolean)))

        Dim useSecDOITParameter As ObjectParameter = If(useSecDOIT.HasValue, New ObjectParameter("UseSecDOIT", useSecDOIT), New ObjectParameter("UseSecDOIT", GetType(Boolean)))

        Dim inheritJobKnwParameter As ObjectParameter = If(inheritJobKnw.HasValue, New ObjectParameter("InheritJobKnw", inheritJobKnw), New ObjectParameter("InheritJobKnw", GetType(Boolean)))

        Dim startPointLongParameter As ObjectParameter = If(startPointLong.HasValue, New ObjectParameter("StartPointLong", startPointLong), New ObjectParameter("StartPointLong", GetType(Boolean)))

        Dim inheritLabelDataParameter As ObjectParameter = If(inheritLabelData.HasValue, New ObjectParameter("InheritLabelData", inheritLabelData), New ObjectParameter("InheritLabelData", GetType(Boolean)))

        Dim cNCFileNameComponentParameter As ObjectParameter = If(cNCFileNameComponent IsNot Nothing, New ObjectParameter("CNCFileNameComponent", cNCFileNameComponent), New ObjectParameter("CNCFileNameComponent", GetType(String)))

        Dim inheritPrimDOITParameter As ObjectParameter = If(inheritPrimDOIT.HasValue, New ObjectParameter("InheritPrimDOIT", inheritPrimDOIT), New ObjectParameter("InheritPrimDOIT", GetType(Boolean)))

        Dim inheritPrimKnowParameter As ObjectParameter = If(inheritPrimKnow.HasValue, New ObjectParameter("InheritPrimKnow", inheritPrimKnow), New ObjectParameter("InheritPrimKnow", GetType(Boolean)))

        Dim inheritPrimPostParameter As ObjectParameter = If(inheritPrimPost.HasValue, New ObjectParameter("InheritPrimPost", inheritPrimPost), New ObjectParameter("InheritPrimPost", GetType(Boolean)))

        Dim inheritSecDOITParameter As ObjectParameter = If(inheritSecDOIT.HasValue, New ObjectParameter("InheritSecDOIT", inheritSecDOIT), New ObjectParameter("InheritSecDOIT", GetType(Boolean)))

        Dim inheritSecKnowParameter As ObjectParameter = If(inheritSecKnow.HasValue, New ObjectParameter("InheritSecKnow", inheritSecKnow), New ObjectParameter("InheritSecKnow", GetType(Boolean)))

        Dim inheritSecPostParameter As ObjectParameter = If(inheritSecPost.HasValue, New ObjectParameter("InheritSecPost", inheritSecPost), New ObjectParameter("InheritSecPost", GetType(Boolean)))

        ' This parameter name is lowercase "times", unlike its neighbours, and it must stay
        ' exactly as written to match the import. The fallback type is Date, so a missing
        ' timestamp is sent as a typed date null.
        Dim timesParameter As ObjectParameter = If(times.HasValue, New ObjectParameter("times", times), New ObjectParameter("times", GetType(Date)))

        Dim shapeDoneParameter As ObjectParameter = If(shapeDone.HasValue, New ObjectParameter("ShapeDone", shapeDone), New ObjectParameter("ShapeDone", GetType(Boolean)))

        Dim labelInfo5Parameter As ObjectParameter = If(labelInfo5 IsNot Nothing, New ObjectParameter("LabelInfo5", labelInfo5), New ObjectParameter("LabelInfo5", GetType(String)))

        Dim labelInfo6Parameter As ObjectParameter = If(labelInfo6 IsNot Nothing, New ObjectParameter("LabelInfo6", labelInfo6), New ObjectParameter("LabelInfo6", GetType(String)))

        Dim labelInfo7Parameter As ObjectParameter = If(labelInfo7 IsNot Nothing, New ObjectParameter("LabelInfo7", labelInfo7), New ObjectParameter("LabelInfo7", GetType(String)))

        Dim labelInfo8Parameter As ObjectParameter = If(labelInfo8 IsNot Nothing, New ObjectParameter("LabelInfo8", labelInfo8), New ObjectParameter("LabelInfo8", GetType(String)))

        ' MaterialID is a nullable Long here and also in spUpdateScrap. It is passed straight
        ' through with no check that the ID exists.
        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Dim nestPartRotationParameter As ObjectParameter = If(nestPartRotation IsNot Nothing, New ObjectParameter("NestPartRotation", nestPartRotation), New ObjectParameter("NestPartRotation", GetType(String)))

        ' FillerQty is a nullable Long, while Qty above is a String. A filler quantity of 0 has a
        ' value and is sent as 0, not as null.
        Dim fillerQtyParameter As ObjectParameter = If(fillerQty.HasValue, New ObjectParameter("FillerQty", fillerQty), New ObjectParameter("FillerQty", GetType(Long)))

        Dim openCartControlKeyParameter As ObjectParameter = If(openCartControlKey IsNot Nothing, New ObjectParameter("OpenCartControlKey", openCartControlKey), New ObjectParameter("OpenCartControlKey", GetType(String)))

        ' Mirror and MirrorType are sent independently. Mirror False with a non-empty MirrorType
        ' is passed as is.
        Dim mirrorParameter As ObjectParameter = If(mirror.HasValue, New ObjectParameter("Mirror", mirror), New ObjectParameter("Mirror", GetType(Boolean)))

        Dim mirrorTypeParameter As ObjectParameter = If(mirrorType IsNot Nothing, New ObjectParameter("MirrorType", mirrorType), New ObjectParameter("MirrorType", GetType(String)))

        ' The cluster location, normal vector and rotation are sent as opaque strings. No parsing
        ' into points or vectors happens here, so any format rules belong to whatever reads them
        ' later.
        Dim clusterNameParameter As ObjectParameter = If(clusterName IsNot Nothing, New ObjectParameter("ClusterName", clusterName), New ObjectParameter("ClusterName", GetType(String)))

        Dim clusterLocationPointParameter As ObjectParameter = If(clusterLocationPoint IsNot Nothing, New ObjectParameter("ClusterLocationPoint", clusterLocationPoint), New ObjectParameter("ClusterLocationPoint", GetType(String)))

        Dim clusterNormalVectorParameter As ObjectParameter = If(clusterNormalVector IsNot Nothing, New ObjectParameter("ClusterNormalVector", clusterNormalVector), New ObjectParameter("ClusterNormalVector", GetType(String)))

        Dim clusterRotationParameter As ObjectParameter = If(clusterRotation IsNot Nothing, New ObjectParameter("ClusterRotation", clusterRotation), New ObjectParameter("ClusterRotation", GetType(String)))

        Dim clusterExpansion1Parameter As ObjectParameter = If(clusterExpansion1 IsNot Nothing, New ObjectParameter("ClusterExpansion1", clusterExpansion1), New ObjectParameter("ClusterExpansion1", GetType(String)))

        Dim clusterExpansion2Parameter As ObjectParameter = If(clusterExpansion2 IsNot Nothing, New ObjectParameter("ClusterExpansion2", clusterExpansion2), New ObjectParameter("ClusterExpansion2", GetType(String)))

        ' OutputToSaw follows the same Boolean null rule: Nothing sends a typed null, distinct
        ' from False.
        Dim outputToSawParameter As ObjectParameter = If(outputToSaw.HasValue, New ObjectParameter("OutputToSaw", outputToSaw), New ObjectParameter("OutputToSaw", GetType(Boolean)))

        Dim labelInfo9Parameter As ObjectParameter = If(labelInfo9 IsNot Nothing, New ObjectParameter("LabelInfo9", labelInfo9), New ObjectParameter("LabelInfo9", GetType(String)))

        Dim labelInfo10Parameter As ObjectParameter = If(labelInfo10 IsNot Nothing, New ObjectParameter("LabelInfo10", labelInfo10), New ObjectParameter("LabelInfo10", GetType(String)))

        Dim labelInfo11Parameter As ObjectParameter = If(labelInfo11 IsNot Nothing, New ObjectParameter("LabelInfo11", labelInfo11), New ObjectParameter("LabelInfo11", GetType(String)))

        Dim labelInfo12Parameter As ObjectParameter = If(labelInfo12 IsNot Nothing, New ObjectParameter("LabelInfo12", labelInfo12), New ObjectParameter("LabelInfo12", GetType(String)))

        Dim labelInfo13Parameter As ObjectParameter = If(labelInfo13 IsNot Nothing, New ObjectParameter("LabelInfo13", labelInfo13), New ObjectParameter("LabelInfo13", GetType(String)))

        Dim labelInfo14Parameter As ObjectParameter = If(labelInfo14 IsNot Nothing, New ObjectParameter("LabelInfo14", labelInfo14), New ObjectParameter("LabelInfo14", GetType(String)))

        Dim labelInfo15Parameter As ObjectParameter = If(labelInfo15 IsNot Nothing, New ObjectParameter("LabelInfo15", labelInfo15), New ObjectParameter("LabelInfo15", GetType(String)))

        Dim labelInfo16Parameter As ObjectParameter = If(labelInfo16 IsNot Nothing, New ObjectParameter("LabelInfo16", labelInfo16), New ObjectParameter("LabelInfo16", GetType(String)))

        ' DbContext exposes its ObjectContext only through the IObjectContextAdapter interface,
        ' which is why Me is cast first. ExecuteFunction receives the parameters in the same order
        ' as the method signature. A parameter with the wrong type, or a function name the model
        ' does not import, raises an exception here rather than returning a value.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdatePartRecord", partGUIDParameter, jobGUIDParameter, partNameParameter, partMaterialParameter, xDimParameter, yDimParameter, zDimParameter, qtyParameter, descriptionParameter, ignorePanelParameter, backsideParameter, labelInfo1Parameter, labelInfo2Parameter, labelInfo3Parameter, labelInfo4Parameter, cabVisOrCbwareParameter, manualOrginParameter, expansion3Parameter, expansion4Parameter, expansion5Parameter, expansion6Parameter, expansion7Parameter, expansion8Parameter, expansion9Parameter, expansion10Parameter, numberOfVarsParameter, partTypeParameter, isAssemblyParameter, assemblyGUIDParameter, dOITFilePrimaryParameter, dOITFileSEcondaryParameter, knowDrawPrimParameter, knowDrawSecParameter, postPrimParameter, postSecParameter, rotatePartParameter, rotateAngleParameter, passedPartNameParameter, partNumParameter, orginXParameter, orginYParameter, orginZParameter, useSecKnowParameter, useSecPostParameter, useSecDOITParameter, inheritJobKnwParameter, startPointLongParameter, inheritLabelDataParameter, cNCFileNameComponentParameter, inheritPrimDOITParameter, inheritPrimKnowParameter, inheritPrimPostParameter, inheritSecDOITParameter, inheritSecKnowParameter, inheritSecPostParameter, timesParameter, shapeDoneParameter, labelInfo5Parameter, labelInfo6Parameter, labelInfo7Parameter, labelInfo8Parameter, materialIDParameter, nestPartRotationParameter, fillerQtyParameter, openCartControlKeyParameter, mirrorParameter, mirrorTypeParameter, clusterNameParameter, clusterLocationPointParameter, clusterNormalVectorParameter, clusterRotationParameter, clusterExpansion1Parameter, clusterExpansion2Parameter, outputToSawParameter, labelInfo9Parameter, labelInfo10Parameter, labelInfo11Parameter, labelInfo12Parameter, labelInfo13Parameter, labelInfo14Parameter, labelInfo15Parameter, labelInfo16Parameter)
    End Function

    ''' <summary>
    ''' Updates one reserved-word row through the spUpdateReservedWords import and returns the
    ''' affected-row count from ExecuteFunction. Either argument may be Nothing and is then sent as
    ''' a typed null.
    ''' </summary>
    Public Overridable Function spUpdateReservedWords(iD As Nullable(Of Long), word As String) As Integer
        ' The ID is a nullable Long. Passing Nothing sends a null identifier, so what row, if any,
        ' is updated then depends entirely on the procedure.
        Dim iDParameter As ObjectParameter = If(iD.HasValue, New ObjectParameter("ID", iD), New ObjectParameter("ID", GetType(Long)))

        ' The word is sent exactly as given. Case, surrounding spaces and an empty string are not
        ' normalized here, so " Select" and "select" reach the procedure as different values.
        Dim wordParameter As ObjectParameter = If(word IsNot Nothing, New ObjectParameter("Word", word), New ObjectParameter("Word", GetType(String)))

        ' The same cast-and-execute step as the part update, with only two parameters in the order
        ' ID then Word.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateReservedWords", iDParameter, wordParameter)
    End Function

    ''' <summary>
    ''' Updates one scrap row through the spUpdateScrap import and returns the affected-row count
    ''' from ExecuteFunction. The argument order puts yDim before xDim, the reverse of
    ''' spUpdatePartRecord, so a call that passes (…, "24", "48", …) positionally sends YDim = "24"
    ''' and XDim = "48".
    ''' </summary>
    Public Overridable Function spUpdateScrap(scrapID As Nullable(Of Long), materialID As Nullable(Of Long), yDim As String, xDim As String, qty As Nullable(Of Integer), priority As Nullable(Of Integer), description As String, materialCode As String, stockType As String, cost As String, bin As String) As Integer
        ' ScrapID and MaterialID are nullable Longs. A missing ScrapID is sent as a typed Long
        ' null, not as 0.
        Dim scrapIDParameter As ObjectParameter = If(scrapID.HasValue, New ObjectParameter("ScrapID", scrapID), New ObjectParameter("ScrapID", GetType(Long)))

        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        ' Both dimensions are sent as unparsed strings, in the same order as the signature: Y
        ' first, then X.
        Dim yDimParameter As ObjectParameter = If(yDim IsNot Nothing, New ObjectParameter("YDim", yDim), New ObjectParameter("YDim", GetType(String)))

        Dim xDimParameter As ObjectParameter = If(xDim IsNot Nothing, New ObjectParameter("XDim", xDim), New ObjectParameter("XDim", GetType(String)))

        ' Qty and Priority are nullable Integers here. A quantity of 0 is a real value and is sent
        ' as 0, while Nothing is sent as null; negative numbers pass through unchanged.
        Dim qtyParameter As ObjectParameter = If(qty.HasValue, New ObjectParameter("Qty", qty), New ObjectParameter("Qty", GetType(Integer)))

        Dim priorityParameter As ObjectParameter = If(priority.HasValue, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(Integer)))

        ' Description, MaterialCode, StockType and Bin are free text. Nothing becomes a typed
        ' String null, and any other value, including "", is sent verbatim.
        Dim descriptionParameter As ObjectParameter = If(description IsNot Nothing, New ObjectParameter("Description", description), New ObjectParameter("Description", GetType(String)))

        Dim materialCodeParameter As ObjectParameter = If(materialCode IsNot Nothing, New ObjectParameter("MaterialCode", materialCode), New ObjectParameter("MaterialCode", GetType(String)))

        Dim stockTypeParameter As ObjectParameter = If(stockType IsNot Nothing, New ObjectParameter("StockType", stockType), New ObjectParameter("StockType", GetType(String)))

        ' Cost is a String rather than a numeric type, so a value such as "12.50" reaches the
        ' procedure as text. Any decimal separator or currency formatting is whatever the caller
        ' supplied.
        Dim costParameter As ObjectParameter = If(cost IsNot Nothing, New ObjectParameter("Cost", cost), New ObjectParameter("Cost", GetType(String)))

        Dim binParameter As ObjectParameter = If(bin IsNot Nothing, New ObjectParameter("Bin", bin), New ObjectParameter("Bin", GetType(String)))

        ' The call passes the eleven scrap parameters in signature order, with the Y dimension
        ' before the X dimension. If the function import declares a different type for any of
        ' them, the mismatch surfaces as an exception at this call.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateScrap", scrapIDParameter, materialIDParameter, yDimParameter, xDimParameter, qtyParameter, priorityParameter, descriptionParameter, materialCodeParameter, stockTypeParameter, costParameter, binParameter)
    End Function

End Class
