' Wraps three database procedures exposed as function imports on this Entity Framework context:
' inserting a part record, a reserved word and a scrap entry. Each method turns every argument
' into a named ObjectParameter, reaches the underlying ObjectContext through IObjectContextAdapter
' and calls ExecuteFunction, returning the integer count it reports. An argument that is Nothing,
' or a Nullable with no value, becomes a typed parameter with no value, so the procedure receives
' NULL for it. The methods share no state beyond the context itself and need no particular order
' of calls.
Imports System
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Takes every column of a part row as a separate argument and hands them all to the
    ''' spInsertPartRecord procedure in one call. Most values, including sizes, quantities, origins
    ''' and GUIDs, are passed as strings, so this method does no parsing, range checks or GUID
    ''' validation. Whatever text the caller supplies reaches the procedure unchanged. Being
    ''' Overridable, a derived context can replace the whole call.
    ''' </summary>
    Public Overridable Function spInsertPartRecord(partGUID As String, jobGUID As String, partName As String, partMaterial As String, xDim As String, yDim As String, zDim As String, qty As String, description As String, ignorePanel As Nullable(Of Boolean), backside As String, labelInfo1 As String, labelInfo2 As String, labelInfo3 As String, labelInfo4 As String, cabVisOrCbware As String, manualOrgin As String, expansion3 As String, expansion4 As String, expansion5 As String, expansion6 As String, expansion7 As String, expansion8 As String, expansion9 As String, expansion10 As String, numberOfVars As Nullable(Of Long), partType As String, isAssembly As Nullable(Of Boolean), assemblyGUID As String, dOITFilePrimary As String, dOITFileSEcondary As String, knowDrawPrim As String, knowDrawSec As String, postPrim As String, postSec As String, rotatePart As Nullable(Of Boolean), rotateAngle As Nullable(Of Integer), passedPartName As String, partNum As Nullable(Of Long), orginX As String, orginY As String, orginZ As String, useSecKnow As Nullable(Of Boolean), useSecPost As Nullable(Of Boolean), useSecDOIT As Nullable(Of Boolean), inheritJobKnw As Nullable(Of Boolean), startPointLong As Nullable(Of Boolean), inheritLabelData As Nullable(Of Boolean), cNCFileNameComponent As String, inheritPrimDOIT As Nullable(Of Boolean), inheritPrimKnow As Nullable(Of Boolean), inheritPrimPost As Nullable(Of Boolean), inheritSecDOIT As Nullable(Of Boolean), inheritSecKnow As Nullable(Of Boolean), inheritSecPost As Nullable(Of Boolean), times As Nullable(Of DateTime), shapeDone As Nullable(Of Boolean), labelInfo5 As String, labelInfo6 As String, labelInfo7 As String, labelInfo8 As String, materialID As Nullable(Of Long), nestPartRotation As String, fillerQty As Nullable(Of Long), openCartControlKey As String, mirror As Nullable(Of Boolean), mirrorType As String, clusterName As String, clusterLocationPoint As String, clusterNormalVector As String, clusterRotation As String, clusterExpansion1 As String, clusterExpansion2 As String, outputToSaw As Nullable(Of Boolean), labelInfo9 As String, labelInfo10 As String, labelInfo11 As String, labelInfo12 As String, labelInfo13 As String, labelInfo14 As String, labelInfo15 As String, labelInfo16 As String) As Integer
        ' Each argument goes through this same pattern. With a value, the parameter takes its type
        ' from that value. With Nothing, no type can be read, so the type-only constructor is used
        ' with String to build a parameter that has no value, which is sent as NULL. The quoted
        ' name has to match the parameter name declared for the function import.
        Dim partGUIDParameter = If(partGUID IsNot Nothing, New ObjectParameter("PartGUID", partGUID), New ObjectParameter("PartGUID", GetType(String)))

        Dim jobGUIDParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim partNameParameter = If(partName IsNot Nothing, New ObjectParameter("PartName", partName), New ObjectParameter("PartName", GetType(String)))

        Dim partMaterialParameter = If(partMaterial IsNot Nothing, New ObjectParameter("PartMaterial", partMaterial), New ObjectParameter("PartMaterial", GetType(String)))

        ' Dimensions are strings, so a caller's "12.5" or "12,5" is passed exactly as given. Any
        ' conversion or rounding happens only in the procedure, not here.
        Dim xDimParameter = If(xDim IsNot Nothing, New ObjectParameter("XDim", xDim), New ObjectParameter("XDim", GetType(String)))

        Dim yDimParameter = If(yDim IsNot Nothing, New ObjectParameter("YDim", yDim), New ObjectParameter("YDim", GetType(String)))

        Dim zDimParameter = If(zDim IsNot Nothing, New ObjectParameter("ZDim", zDim), New ObjectParameter("ZDim", GetType(String)))

        ' Quantity is text in this procedure, whereas spInsertScrap below takes it as a Nullable
        ' Integer. Callers moving values between the two must convert it themselves.
        Dim qtyParameter = If(qty IsNot Nothing, New ObjectParameter("Qty", qty), New ObjectParameter("Qty", GetType(String)))

        Dim descriptionParameter = If(description IsNot Nothing, New ObjectParameter("Description", description), New ObjectParameter("Description", GetType(String)))

        ' Nullable flags are tested with HasValue rather than IsNot Nothing. For example,
        ' ignorePanel = False still has a value and is sent as False. Only an empty Nullable(Of
        ' Boolean) sends NULL, so False and "not given" stay distinct.
        Dim ignorePanelParameter = If(ignorePanel.HasValue, New ObjectParameter("IgnorePanel", ignorePanel), New ObjectParameter("IgnorePanel", GetType(Boolean)))

        Dim backsideParameter = If(backside IsNot Nothing, New ObjectParameter("Backside", backside), New ObjectParameter("Backside", GetType(String)))

        Dim labelInfo1Parameter = If(labelInfo1 IsNot Nothing, New ObjectParameter("LabelInfo1", labelInfo1), New ObjectParameter("LabelInfo1", GetType(String)))

        Dim labelInfo2Parameter = If(labelInfo2 IsNot Nothing, New ObjectParameter("LabelInfo2", labelInfo2), New ObjectParameter("LabelInfo2", GetType(String)))

        Dim labelInfo3Parameter = If(labelInfo3 IsNot Nothing, New ObjectParameter("LabelInfo3", labelInfo3), New ObjectParameter("LabelInfo3", GetType(String)))

        Dim labelInfo4Parameter = If(labelInfo4 IsNot Nothing, New ObjectParameter("LabelInfo4", labelInfo4), New ObjectParameter("LabelInfo4", GetType(String)))

        Dim cabVisOrCbwareParameter = If(cabVisOrCbware IsNot Nothing, New ObjectParameter("CabVisOrCbware", cabVisOrCbware), New ObjectParameter("CabVisOrCbware", GetType(String)))

        ' The spelling "ManualOrgin" is kept as it stands because it is the name bound to the
        ' procedure's parameter. Correcting it here alone would stop the two names from matching.
        Dim manualOrginParameter = If(manualOrgin IsNot Nothing, New ObjectParameter("ManualOrgin", manualOrgin), New ObjectParameter("ManualOrgin", GetType(String)))

        Dim expansion3Parameter = If(expansion3 IsNot Nothing, New ObjectParameter("Expansion3", expansion3), New ObjectParameter("Expansion3", GetType(String)))

        Dim expansion4Parameter = If(expansion4 IsNot Nothing, New ObjectParameter("Expansion4", expansion4), New ObjectParameter("Expansion4", GetType(String)))

        Dim expansion5Parameter = If(expansion5 IsNot Nothing, New ObjectParameter("Expansion5", expansion5), New ObjectParameter("Expansion5", GetType(String)))

        Dim expansion6Parameter = If(expansion6 IsNot Nothing, New ObjectParameter("Expansion6", expansion6), New ObjectParameter("Expansion6", GetType(String)))

        Dim expansion7Parameter = If(expansion7 IsNot Nothing, New ObjectParameter("Expansion7", expansion7), New ObjectParameter("Expansion7", GetType(String)))

        Dim expansion8Parameter = If(expansion8 IsNot Nothing, New ObjectParameter("Expansion8", expansion8), New ObjectParameter("Expansion8", GetType(String)))

        Dim expansion9Parameter = If(expansion9 IsNot Nothing, New ObjectParameter("Expansion9", expansion9), New ObjectParameter("Expansion9", GetType(String)))

        Dim expansion10Parameter = If(expansion10 IsNot Nothing, New ObjectParameter("Expansion10", expansion10), New ObjectParameter("Expansion10", GetType(String)))

        ' Long arguments are typed as Int64 parameters. With no value, GetType(Long) keeps the
        ' parameter typed as Int64 even though it is sent as NULL.
        Dim numberOfVarsParameter = If(numberOfVars.HasValue, New ObjectParameter("NumberOfVars", numberOfVars), New ObjectParameter("NumberOfVars", GetType(Long)))

        Dim partTypeParameter = If(partType IsNot Nothing, New ObjectParameter("PartType", partType), New ObjectParameter("PartType", GetType(String)))

        Dim isAssemblyParameter = If(isAssembly.HasValue, New ObjectParameter("IsAssembly", isAssembly), New ObjectParameter("IsAssembly", GetType(Boolean)))

        Dim assemblyGUIDParameter = If(assemblyGUID IsNot Nothing, New ObjectParameter("AssemblyGUID", assemblyGUID), New ObjectParameter("AssemblyGUID", GetType(String)))

        Dim dOITFilePrimaryParameter = If(dOITFilePrimary IsNot Nothing, New ObjectParameter("DOITFilePrimary", dOITFilePrimary), New ObjectParameter("DOITFilePrimary", GetType(String)))

        ' The mixed casing of "DOITFileSEcondary" is carried through exactly. The local name, the
        ' parameter name and the value all use the same spelling.
        Dim dOITFileSEcondaryParameter = If(dOITFileSEcondary IsNot Nothing, New ObjectParameter("DOITFileSEcondary", dOITFileSEcondary), New ObjectParameter("DOITFileSEcondary", GetType(String)))

        Dim knowDrawPrimParameter = If(knowDrawPrim IsNot Nothing, New ObjectParameter("KnowDrawPrim", knowDrawPrim), New ObjectParameter("KnowDrawPrim", GetType(String)))

        Dim knowDrawSecParameter = If(knowDrawSec IsNot Nothing, New ObjectParameter("KnowDrawSec", knowDrawSec), New ObjectParameter("KnowDrawSec", GetType(String)))

        Dim postPrimParameter = If(postPrim IsNot Nothing, New ObjectParameter("PostPrim", postPrim), New ObjectParameter("PostPrim", GetType(String)))

        Dim postSecParameter = If(postSec IsNot Nothing, New ObjectParameter("PostSec", postSec), New ObjectParameter("PostSec", GetType(String)))

        Dim rotatePartParameter = If(rotatePart.HasValue, New ObjectParameter("RotatePart", rotatePart), New ObjectParameter("RotatePart", GetType(Boolean)))

        ' The angle is an Integer parameter, separate from the RotatePart flag two lines above.
        ' This method does not enforce any link between them, so an angle can be sent with
        ' RotatePart False or NULL.
        Dim rotateAngleParameter = If(rotateAngle.HasValue, New ObjectParameter("RotateAngle", rotateAngle), New ObjectParameter("RotateAngle", GetType(Integer)))

        Dim passedPartNameParameter = If(passedPartName IsNot Nothing, New ObjectParameter("PassedPartName", passedPartName), New ObjectParameter("PassedPartName", GetType(String)))

        Dim partNumParameter = If(partNum.HasValue, New ObjectParameter("PartNum", partNum), New ObjectParameter("PartNum", GetType(Long)))

        ' The origin coordinates are sent as three separate strings. Nothing checks here that all
        ' three are supplied together; any of them may be NULL on its own.
        Dim orginXParameter = If(orginX IsNot Nothing, New ObjectParameter("OrginX", orginX), New ObjectParameter("OrginX", GetType(String)))

        Dim orginYParameter = If(orginY IsNot Nothing, New ObjectParameter("OrginY", orginY), New ObjectParameter("OrginY", GetType(String)))

        Dim orginZParameter = If(orginZ IsNot Nothing, New ObjectParameter("OrginZ", orginZ), New ObjectParameter("OrginZ", GetType(String)))

        ' The UseSec and Inherit flags that follow are independent Nullable Booleans. No
        ' combination of them is rejected before the call.
        Dim useSecKnowParameter = If(useSecKnow.HasValue, New ObjectParameter("UseSecKnow", useSecKnow), New ObjectParameter("UseSecKnow", GetType(Boolean)))

        Dim useSecPostParameter = If(useSecPost.HasValue, New ObjectParameter("UseSecPost", useSecPost), New ObjectParameter("UseSecPost", GetType(Boolean)))

        Dim useSecDOITParameter = If(useSecDOIT.HasValue, New ObjectParameter("UseSecDOIT", useSecDOIT), New ObjectParameter("UseSecDOIT", GetType(Boolean)))

        Dim inheritJobKnwParameter = If(inheritJobKnw.HasValue, New ObjectParameter("InheritJobKnw", inheritJobKnw), New ObjectParameter("InheritJobKnw", GetType(Boolean)))

        Dim startPointLongParameter = If(startPointLong.HasValue, New ObjectParameter("StartPointLong", startPointLong), New ObjectParameter("StartPointLong", GetType(Boolean)))

        Dim inheritLabelDataParameter = If(inheritLabelData.HasValue, New ObjectParameter("InheritLabelData", inheritLabelData), New ObjectParameter("InheritLabelData", GetType(Boolean)))

        Dim cNCFileNameComponentParameter = If(cNCFileNameComponent IsNot Nothing, New ObjectParameter("CNCFileNameComponent", cNCFileNameComponent), New ObjectParameter("CNCFileNameComponent", GetType(String)))

        Dim inheritPrimDOITParameter = If(inheritPrimDOIT.HasValue, New ObjectParameter("InheritPrimDOIT", inheritPrimDOIT), New ObjectParameter("InheritPrimDOIT", GetType(Boolean)))

        Dim inheritPrimKnowParameter = If(inheritPrimKnow.HasValue, New ObjectParameter("InheritPrimKnow", inheritPrimKnow), New ObjectParameter("InheritPrimKnow", GetType(Boolean)))

        Dim inheritPrimPostParameter = If(inheritPrimPost.HasValue, New ObjectParameter("InheritPrimPost", inheritPrimPost), New ObjectParameter("InheritPrimPost", GetType(Boolean)))

        Dim inheritSecDOITParameter = If(inheritSecDOIT.HasValue, New ObjectParameter("InheritSecDOIT", inheritSecDOIT), New ObjectParameter("InheritSecDOIT", GetType(Boolean)))

        Dim inheritSecKnowParameter = If(inheritSecKnow.HasValue, New ObjectParameter("InheritSecKnow", inheritSecKnow), New ObjectParameter("InheritSecKnow", GetType(Boolean)))

        Dim inheritSecPostParameter = If(inheritSecPost.HasValue, New ObjectParameter("InheritSecPost", inheritSecPost), New ObjectParameter("InheritSecPost", GetType(Boolean)))

        ' The only date argument is named "times" in lower case. When it has no value, NULL is
        ' sent; no current time is filled in by this method.
        Dim timesParameter = If(times.HasValue, New ObjectParameter("times", times), New ObjectParameter("times", GetType(DateTime)))

        Dim shapeDoneParameter = If(shapeDone.HasValue, New ObjectParameter("ShapeDone", shapeDone), New ObjectParameter("ShapeDone", GetType(Boolean)))

        Dim labelInfo5Parameter = If(labelInfo5 IsNot Nothing, New ObjectParameter("LabelInfo5", labelInfo5), New ObjectParameter("LabelInfo5", GetType(String)))

        Dim labelInfo6Parameter = If(labelInfo6 IsNot Nothing, New ObjectParameter("LabelInfo6", labelInfo6), New ObjectParameter("LabelInfo6", GetType(String)))

        Dim labelInfo7Parameter = If(labelInfo7 IsNot Nothing, New ObjectParameter("LabelInfo7", labelInfo7), New ObjectParameter("LabelInfo7", GetType(String)))

        Dim labelInfo8Parameter = If(labelInfo8 IsNot Nothing, New ObjectParameter("LabelInfo8", labelInfo8), New ObjectParameter("LabelInfo8", GetType(String)))

        ' MaterialID is numeric here, while partMaterial above is passed as text. Both are sent,
        ' and the two are not checked against each other.
        Dim materialIDParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Dim nestPartRotationParameter = If(nestPartRotation IsNot Nothing, New ObjectParameter("NestPartRotation", nestPartRotation), New ObjectParameter("NestPartRotation", GetType(String)))

        ' FillerQty is a Long, unlike the string Qty earlier in this method. Each quantity keeps
        ' its own type on the way to the procedure.
        Dim fillerQtyParameter = If(fillerQty.HasValue, New ObjectParameter("FillerQty", fillerQty), New ObjectParameter("FillerQty", GetType(Long)))

        Dim openCartControlKeyParameter = If(openCartControlKey IsNot Nothing, New ObjectParameter("OpenCartControlKey", openCartControlKey), New ObjectParameter("OpenCartControlKey", GetType(String)))

        Dim mirrorParameter = If(mirror.HasValue, New ObjectParameter("Mirror", mirror), New ObjectParameter("Mirror", GetType(Boolean)))

        Dim mirrorTypeParameter = If(mirrorType IsNot Nothing, New ObjectParameter("MirrorType", mirrorType), New ObjectParameter("MirrorType", GetType(String)))

        ' The cluster location, normal vector and rotation are all strings. Any point or vector
        ' format is passed through unparsed.
        Dim clusterNameParameter = If(clusterName IsNot Nothing, New ObjectParameter("ClusterName", clusterName), New ObjectParameter("ClusterName", GetType(String)))

        Dim clusterLocationPointParameter = If(clusterLocationPoint IsNot Nothing, New ObjectParameter("ClusterLocationPoint", clusterLocationPoint), New ObjectParameter("ClusterLocationPoint", GetType(String)))

        Dim clusterNormalVectorParameter = If(clusterNormalVector IsNot Nothing, New ObjectParameter("ClusterNormalVector", clusterNormalVector), New ObjectParameter("ClusterNormalVector", GetType(String)))

        Dim clusterRotationParameter = If(clusterRotation IsNot Nothing, New ObjectParameter("ClusterRotation", clusterRotation), New ObjectParameter("ClusterRotation", GetType(String)))

        Dim clusterExpansion1Parameter = If(clusterExpansion1 IsNot Nothing, New ObjectParameter("ClusterExpansion1", clusterExpansion1), New ObjectParameter("ClusterExpansion1", GetType(String)))

        Dim clusterExpansion2Parameter = If(clusterExpansion2 IsNot Nothing, New ObjectParameter("ClusterExpansion2", clusterExpansion2), New ObjectParameter("ClusterExpansion2", GetType(String)))

        ' OutputToSaw follows the same HasValue rule as the other flags: False is sent as False,
        ' and only an empty Nullable becomes NULL.
        Dim outputToSawParameter = If(outputToSaw.HasValue, New ObjectParameter("OutputToSaw", outputToSaw), New ObjectParameter("OutputToSaw", GetType(Boolean)))

        ' LabelInfo9 to LabelInfo16 come after the cluster fields in both the signature and the
        ' call. Positional callers must supply them last rather than beside LabelInfo1 to
        ' LabelInfo8.
        Dim labelInfo9Parameter = If(labelInfo9 IsNot Nothing, New ObjectParameter("LabelInfo9", labelInfo9), New ObjectParameter("LabelInfo9", GetType(String)))

        Dim labelInfo10Parameter = If(labelInfo10 IsNot Nothing, New ObjectParameter("LabelInfo10", labelInfo10), New ObjectParameter("LabelInfo10", GetType(String)))

        Dim labelInfo11Parameter = If(labelInfo11 IsNot Nothing, New ObjectParameter("LabelInfo11", labelInfo11), New ObjectParameter("LabelInfo11", GetType(String)))

        Dim labelInfo12Parameter = If(labelInfo12 IsNot Nothing, New ObjectParameter("LabelInfo12", labelInfo12), New ObjectParameter("LabelInfo12", GetType(String)))

        Dim labelInfo13Parameter = If(labelInfo13 IsNot Nothing, New ObjectParameter("LabelInfo13", labelInfo13), New ObjectParameter("LabelInfo13", GetType(String)))

        Dim labelInfo14Parameter = If(labelInfo14 IsNot Nothing, New ObjectParameter("LabelInfo14", labelInfo14), New ObjectParameter("LabelInfo14", GetType(String)))

        Dim labelInfo15Parameter = If(labelInfo15 IsNot Nothing, New ObjectParameter("LabelInfo15", labelInfo15), New ObjectParameter("LabelInfo15", GetType(String)))

        Dim labelInfo16Parameter = If(labelInfo16 IsNot Nothing, New ObjectParameter("LabelInfo16", labelInfo16), New ObjectParameter("LabelInfo16", GetType(String)))

        ' ExecuteFunction runs the function import named "spInsertPartRecord" in the model and
        ' returns the number of rows affected, as reported by the store. If the name or parameter
        ' names differ from the model's, the call fails instead of inserting. The argument list
        ' here must include every parameter built above for it to be sent.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertPartRecord", partGUIDParameter, jobGUIDParameter, partNameParameter, partMaterialParameter, xDimParameter, yDimParameter, zDimParameter, qtyParameter, descriptionParameter, ignorePanelParameter, backsideParameter, labelInfo1Parameter, labelInfo2Parameter, labelInfo3Parameter, labelInfo4Parameter, cabVisOrCbwareParameter, manualOrginParameter, expansion3Parameter, expansion4Parameter, expansion5Parameter, expansion6Parameter, expansion7Parameter, expansion8Parameter, expansion9Parameter, expansion10Parameter, numberOfVarsParameter, partTypeParameter, isAssemblyParameter, assemblyGUIDParameter, dOITFilePrimaryParameter, dOITFileSEcondaryParameter, knowDrawPrimParameter, knowDrawSecParameter, postPrimParameter, postSecParameter, rotatePartParameter, rotateAngleParameter, passedPartNameParameter, partNumParameter, orginXParameter, orginYParameter, orginZParameter, useSecKnowParameter, useSecPostParameter, useSecDOITParameter, inheritJobKnwParameter, startPointLongParameter, inheritLabelDataParameter, cNCFileNameComponentParameter, inheritPrimDOITParameter, inheritPrimKnowParameter, inheritPrimPostParameter, inheritSecDOITParameter, inheritSecKnowParameter, inheritSecPostParameter, timesParameter, shapeDoneParameter, labelInfo5Parameter, labelInfo6Parameter, labelInfo7Parameter, labelInfo8Parameter, materialIDParameter, nestPartRotationParameter, fillerQtyParameter, openCartControlKeyParameter, mirrorParameter, mirrorTypeParameter, clusterNameParameter, clusterLocationPointParameter, clusterNormalVectorParameter, clusterRotationParameter, clusterExpansion1Parameter, clusterExpansion2Parameter, outputToSawParameter, labelInfo9Parameter, labelInfo10Parameter, labelInfo11Parameter, labelInfo12Parameter, labelInfo13Parameter, labelInfo14Parameter, labelInfo15Parameter, labelInfo16Parameter)
    End Function

    ''' <summary>
    ''' Sends one word to spInsertReservedWords. This method does not check for duplicates or empty
    ''' text, and a Nothing word is sent as NULL. Any such rule is left to the procedure.
    ''' </summary>
    Public Overridable Function spInsertReservedWords(word As String) As Integer
        Dim wordParameter = If(word IsNot Nothing, New ObjectParameter("Word", word), New ObjectParameter("Word", GetType(String)))

        ' Returns the affected-row count that ExecuteFunction reports for this procedure.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertReservedWords", wordParameter)
    End Function

    ''' <summary>
    ''' Builds the parameters for spInsertScrap. Note that the signature takes yDim before xDim. A
    ''' positional call such as spInsertScrap(id, "24", "48", ...) therefore sends YDim "24" and
    ''' XDim "48", so callers must keep that order. Parameters are named, so the order inside the
    ''' ExecuteFunction call does not swap them.
    ''' </summary>
    Public Overridable Function spInsertScrap(materialID As Nullable(Of Long), yDim As String, xDim As String, qty As Nullable(Of Integer), priority As Nullable(Of Integer), description As String, materialCode As String, stockType As String, cost As String, recordLocked As Nullable(Of Boolean), bin As String) As Integer
        Dim materialIDParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Dim yDimParameter = If(yDim IsNot Nothing, New ObjectParameter("YDim", yDim), New ObjectParameter("YDim", GetType(String)))

        Dim xDimParameter = If(xDim IsNot Nothing, New ObjectParameter("XDim", xDim), New ObjectParameter("XDim", GetType(String)))

        ' Qty and Priority are Nullable Integers typed as Int32. For example, qty = 0 has a value
        ' and is sent as 0, while an empty Nullable is sent as NULL.
        Dim qtyParameter = If(qty.HasValue, New ObjectParameter("Qty", qty), New ObjectParameter("Qty", GetType(Integer)))

        Dim priorityParameter = If(priority.HasValue, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(Integer)))

        Dim descriptionParameter = If(description IsNot Nothing, New ObjectParameter("Description", description), New ObjectParameter("Description", GetType(String)))

        Dim materialCodeParameter = If(materialCode IsNot Nothing, New ObjectParameter("MaterialCode", materialCode), New ObjectParameter("MaterialCode", GetType(String)))

        Dim stockTypeParameter = If(stockType IsNot Nothing, New ObjectParameter("StockType", stockType), New ObjectParameter("StockType", GetType(String)))

        ' Cost is passed as a string, so any currency symbol or decimal separator in it reaches
        ' the procedure unchanged.
        Dim costParameter = If(cost IsNot Nothing, New ObjectParameter("Cost", cost), New ObjectParameter("Cost", GetType(String)))

        ' RecordLocked follows the HasValue rule: False is sent, and only an empty Nullable(Of
        ' Boolean) becomes NULL.
        Dim recordLockedParameter = If(recordLocked.HasValue, New ObjectParameter("RecordLocked", recordLocked), New ObjectParameter("RecordLocked", GetType(Boolean)))

        Dim binParameter = If(bin IsNot Nothing, New ObjectParameter("Bin", bin), New ObjectParameter("Bin", GetType(String)))

        ' Runs spInsertScrap with all eleven parameters and returns the number of rows affected
        ' that ExecuteFunction reports. A mismatch between these names and the function import's
        ' parameter names makes the call fail.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spInsertScrap", materialIDParameter, yDimParameter, xDimParameter, qtyParameter, priorityParameter, descriptionParameter, materialCodeParameter, stockTypeParameter, costParameter, recordLockedParameter, binParameter)
    End Function

End Class
