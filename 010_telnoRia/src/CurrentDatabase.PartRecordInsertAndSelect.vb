' Wraps stored procedures for part records as methods on an Entity Framework 6 DbContext, and
' reaches the underlying ObjectContext through IObjectContextAdapter to run them. Each method that
' takes arguments maps every argument to a named ObjectParameter, then calls ExecuteFunction with
' the procedure name and those parameters. An argument that is Nothing, or a Nullable with no
' value, becomes a typed parameter with no value, so the procedure receives null for it. The
' insert returns the integer that ExecuteFunction reports, while the select methods return
' ObjectResult sequences of result rows, PartRecord entities or nullable Boolean values. The
' select overloads that take a MergeOption decide how returned PartRecord entities merge with ones
' this context already tracks; the others use the default.
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Infrastructure

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Sends one part record to sp_PartRecord_Insert. The method adds no defaults and no
    ''' validation, so whatever the caller passes, including Nothing, reaches the procedure
    ''' unchanged, and nothing here enforces required fields. The return value is the row count that
    ''' ExecuteFunction reports, not a key for the new row; the caller supplies PartGUID itself.
    ''' </summary>
    Public Overridable Overloads Function sp_PartRecord_Insert(partGUID As String, jobGUID As String, partName As String, partMaterial As String, xDim As String, yDim As String, zDim As String, qty As String, description As String, ignorePanel As Nullable(Of Boolean), backside As String, labelInfo1 As String, labelInfo2 As String, labelInfo3 As String, labelInfo4 As String, cabVisOrCbware As String, manualOrgin As String, expansion3 As String, expansion4 As String, expansion5 As String, expansion6 As String, expansion7 As String, expansion8 As String, expansion9 As String, expansion10 As String, numberOfVars As Nullable(Of Long), partType As String, isAssembly As Nullable(Of Boolean), assemblyGUID As String, dOITFilePrimary As String, dOITFileSEcondary As String, knowDrawPrim As String, knowDrawSec As String, postPrim As String, postSec As String, rotatePart As Nullable(Of Boolean), rotateAngle As Nullable(Of Integer), passedPartName As String, partNum As Nullable(Of Long), orginX As String, orginY As String, orginZ As String, useSecKnow As Nullable(Of Boolean), useSecPost As Nullable(Of Boolean), useSecDOIT As Nullable(Of Boolean), inheritJobKnw As Nullable(Of Boolean), startPointLong As Nullable(Of Boolean), inheritLabelData As Nullable(Of Boolean), cNCFileNameComponent As String, inheritPrimDOIT As Nullable(Of Boolean), inheritPrimKnow As Nullable(Of Boolean), inheritPrimPost As Nullable(Of Boolean), inheritSecDOIT As Nullable(Of Boolean), inheritSecKnow As Nullable(Of Boolean), inheritSecPost As Nullable(Of Boolean), times As Nullable(Of Date), shapeDone As Nullable(Of Boolean), labelInfo5 As String, labelInfo6 As String, labelInfo7 As String, labelInfo8 As String, materialID As Nullable(Of Long), nestPartRotation As String, fillerQty As Nullable(Of Long), openCartControlKey As String, mirror As Nullable(Of Boolean), mirrorType As String, clusterName As String, clusterLocationPoint As String, clusterNormalVector As String, clusterRotation As String, clusterExpansion1 As String, clusterExpansion2 As String, outputToSaw As Nullable(Of Boolean), labelInfo9 As String, labelInfo10 As String, labelInfo11 As String, labelInfo12 As String, labelInfo13 As String, labelInfo14 As String, labelInfo15 As String, labelInfo16 As String) As Integer
        ' A reference-type argument that is Nothing becomes a parameter built from its type alone,
        ' with no value, so the procedure still gets a PartGUID parameter and receives null for
        ' it. An empty string is not Nothing, so it is sent as an empty string rather than as
        ' null.
        Dim partGUIDParameter = If(partGUID IsNot Nothing, New ObjectParameter("PartGUID", partGUID), New ObjectParameter("PartGUID", GetType(String)))
        Dim jobGUIDParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))
        Dim partNameParameter = If(partName IsNot Nothing, New ObjectParameter("PartName", partName), New ObjectParameter("PartName", GetType(String)))
        Dim partMaterialParameter = If(partMaterial IsNot Nothing, New ObjectParameter("PartMaterial", partMaterial), New ObjectParameter("PartMaterial", GetType(String)))
        ' Dimensions and quantity travel as strings, and nothing here checks that they parse as
        ' numbers, so a value such as "12.5" or "abc" reaches the procedure exactly as given.
        Dim xDimParameter = If(xDim IsNot Nothing, New ObjectParameter("XDim", xDim), New ObjectParameter("XDim", GetType(String)))
        Dim yDimParameter = If(yDim IsNot Nothing, New ObjectParameter("YDim", yDim), New ObjectParameter("YDim", GetType(String)))
        Dim zDimParameter = If(zDim IsNot Nothing, New ObjectParameter("ZDim", zDim), New ObjectParameter("ZDim", GetType(String)))
        Dim qtyParameter = If(qty IsNot Nothing, New ObjectParameter("Qty", qty), New ObjectParameter("Qty", GetType(String)))
        Dim descriptionParameter = If(description IsNot Nothing, New ObjectParameter("Description", description), New ObjectParameter("Description", GetType(String)))
        ' Nullable value types are tested with HasValue instead of IsNot Nothing. For example,
        ' ignorePanel = True gives a parameter holding True, while an empty Nullable(Of Boolean)
        ' gives a typed Boolean parameter with no value, which the procedure sees as null rather
        ' than False.
        Dim ignorePanelParameter = If(ignorePanel.HasValue, New ObjectParameter("IgnorePanel", ignorePanel), New ObjectParameter("IgnorePanel", GetType(Boolean)))
        Dim backsideParameter = If(backside IsNot Nothing, New ObjectParameter("Backside", backside), New ObjectParameter("Backside", GetType(String)))
        ' The label fields are split across the signature: LabelInfo1 to LabelInfo4 here,
        ' LabelInfo5 to LabelInfo8 further down and LabelInfo9 to LabelInfo16 at the end. A new
        ' field has to be added in all three places, the argument list, a parameter line and the
        ' ExecuteFunction call, or it is never sent.
        Dim labelInfo1Parameter = If(labelInfo1 IsNot Nothing, New ObjectParameter("LabelInfo1", labelInfo1), New ObjectParameter("LabelInfo1", GetType(String)))
        Dim labelInfo2Parameter = If(labelInfo2 IsNot Nothing, New ObjectParameter("LabelInfo2", labelInfo2), New ObjectParameter("LabelInfo2", GetType(String)))
        Dim labelInfo3Parameter = If(labelInfo3 IsNot Nothing, New ObjectParameter("LabelInfo3", labelInfo3), New ObjectParameter("LabelInfo3", GetType(String)))
        Dim labelInfo4Parameter = If(labelInfo4 IsNot Nothing, New ObjectParameter("LabelInfo4", labelInfo4), New ObjectParameter("LabelInfo4", GetType(String)))
        Dim cabVisOrCbwareParameter = If(cabVisOrCbware IsNot Nothing, New ObjectParameter("CabVisOrCbware", cabVisOrCbware), New ObjectParameter("CabVisOrCbware", GetType(String)))
        Dim manualOrginParameter = If(manualOrgin IsNot Nothing, New ObjectParameter("ManualOrgin", manualOrgin), New ObjectParameter("ManualOrgin", GetType(String)))
        Dim expansion3Parameter = If(expansion3 IsNot Nothing, New ObjectParameter("Expansion3", expansion3), New ObjectParameter("Expansion3", GetType(String)))
        Dim expansion4Parameter = If(expansion4 IsNot Nothing, New ObjectParameter("Expansion4", expansion4), New ObjectParameter("Expansion4", GetType(String)))
        Dim expansion5Parameter = If(expansion5 IsNot Nothing, New ObjectParameter("Expansion5", expansion5), New ObjectParameter("Expansion5", GetType(String)))
        Dim expansion6Parameter = If(expansion6 IsNot Nothing, New ObjectParameter("Expansion6", expansion6), New ObjectParameter("Expansion6", GetType(String)))
        Dim expansion7Parameter = If(expansion7 IsNot Nothing, New ObjectParameter("Expansion7", expansion7), New ObjectParameter("Expansion7", GetType(String)))
        Dim expansion8Parameter = If(expansion8 IsNot Nothing, New ObjectParameter("Expansion8", expansion8), New ObjectParameter("Expansion8", GetType(String)))
        Dim expansion9Parameter = If(expansion9 IsNot Nothing, New ObjectParameter("Expansion9", expansion9), New ObjectParameter("Expansion9", GetType(String)))
        Dim expansion10Parameter = If(expansion10 IsNot Nothing, New ObjectParameter("Expansion10", expansion10), New ObjectParameter("Expansion10", GetType(String)))
        ' NumberOfVars, PartNum, MaterialID and FillerQty are typed as Long when empty. For these
        ' fields an empty Nullable sends null, not zero, so the procedure can tell a missing count
        ' from a count of 0.
        Dim numberOfVarsParameter = If(numberOfVars.HasValue, New ObjectParameter("NumberOfVars", numberOfVars), New ObjectParameter("NumberOfVars", GetType(Long)))
        Dim partTypeParameter = If(partType IsNot Nothing, New ObjectParameter("PartType", partType), New ObjectParameter("PartType", GetType(String)))
        Dim isAssemblyParameter = If(isAssembly.HasValue, New ObjectParameter("IsAssembly", isAssembly), New ObjectParameter("IsAssembly", GetType(Boolean)))
        Dim assemblyGUIDParameter = If(assemblyGUID IsNot Nothing, New ObjectParameter("AssemblyGUID", assemblyGUID), New ObjectParameter("AssemblyGUID", GetType(String)))
        Dim dOITFilePrimaryParameter = If(dOITFilePrimary IsNot Nothing, New ObjectParameter("DOITFilePrimary", dOITFilePrimary), New ObjectParameter("DOITFilePrimary", GetType(String)))
        ' The parameter name DOITFileSEcondary keeps its capitalization as written; the
        ' ObjectParameter name has to stay in step with the name the function import declares.
        Dim dOITFileSEcondaryParameter = If(dOITFileSEcondary IsNot Nothing, New ObjectParameter("DOITFileSEcondary", dOITFileSEcondary), New ObjectParameter("DOITFileSEcondary", GetType(String)))
        Dim knowDrawPrimParameter = If(knowDrawPrim IsNot Nothing, New ObjectParameter("KnowDrawPrim", knowDrawPrim), New ObjectParameter("KnowDrawPrim", GetType(String)))
        Dim knowDrawSecParameter = If(knowDrawSec IsNot Nothing, New ObjectParameter("KnowDrawSec", knowDrawSec), New ObjectParameter("KnowDrawSec", GetType(String)))
        Dim postPrimParameter = If(postPrim IsNot Nothing, New ObjectParameter("PostPrim", postPrim), New ObjectParameter("PostPrim", GetType(String)))
        Dim postSecParameter = If(postSec IsNot Nothing, New ObjectParameter("PostSec", postSec), New ObjectParameter("PostSec", GetType(String)))
        Dim rotatePartParameter = If(rotatePart.HasValue, New ObjectParameter("RotatePart", rotatePart), New ObjectParameter("RotatePart", GetType(Boolean)))
        ' RotateAngle is the only Integer parameter in this call. Its range is not checked here,
        ' so 450 or -90 pass straight through to the procedure.
        Dim rotateAngleParameter = If(rotateAngle.HasValue, New ObjectParameter("RotateAngle", rotateAngle), New ObjectParameter("RotateAngle", GetType(Integer)))
        Dim passedPartNameParameter = If(passedPartName IsNot Nothing, New ObjectParameter("PassedPartName", passedPartName), New ObjectParameter("PassedPartName", GetType(String)))
        Dim partNumParameter = If(partNum.HasValue, New ObjectParameter("PartNum", partNum), New ObjectParameter("PartNum", GetType(Long)))
        Dim orginXParameter = If(orginX IsNot Nothing, New ObjectParameter("OrginX", orginX), New ObjectParameter("OrginX", GetType(String)))
        Dim orginYParameter = If(orginY IsNot Nothing, New ObjectParameter("OrginY", orginY), New ObjectParameter("OrginY", GetType(String)))
        Dim orginZParameter = If(orginZ IsNot Nothing, New ObjectParameter("OrginZ", orginZ), New ObjectParameter("OrginZ", GetType(String)))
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
        ' The parameter name here is lower-case "times" and has to stay in step with the function
        ' import as written. An empty Date value is sent as null, not as a default date.
        Dim timesParameter = If(times.HasValue, New ObjectParameter("times", times), New ObjectParameter("times", GetType(Date)))
        Dim shapeDoneParameter = If(shapeDone.HasValue, New ObjectParameter("ShapeDone", shapeDone), New ObjectParameter("ShapeDone", GetType(Boolean)))
        Dim labelInfo5Parameter = If(labelInfo5 IsNot Nothing, New ObjectParameter("LabelInfo5", labelInfo5), New ObjectParameter("LabelInfo5", GetType(String)))
        Dim labelInfo6Parameter = If(labelInfo6 IsNot Nothing, New ObjectParameter("LabelInfo6", labelInfo6), New ObjectParameter("LabelInfo6", GetType(String)))
        Dim labelInfo7Parameter = If(labelInfo7 IsNot Nothing, New ObjectParameter("LabelInfo7", labelInfo7), New ObjectParameter("LabelInfo7", GetType(String)))
        Dim labelInfo8Parameter = If(labelInfo8 IsNot Nothing, New ObjectParameter("LabelInfo8", labelInfo8), New ObjectParameter("LabelInfo8", GetType(String)))
        Dim materialIDParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))
        Dim nestPartRotationParameter = If(nestPartRotation IsNot Nothing, New ObjectParameter("NestPartRotation", nestPartRotation), New ObjectParameter("NestPartRotation", GetType(String)))
        Dim fillerQtyParameter = If(fillerQty.HasValue, New ObjectParameter("FillerQty", fillerQty), New ObjectParameter("FillerQty", GetType(Long)))
        Dim openCartControlKeyParameter = If(openCartControlKey IsNot Nothing, New ObjectParameter("OpenCartControlKey", openCartControlKey), New ObjectParameter("OpenCartControlKey", GetType(String)))
        Dim mirrorParameter = If(mirror.HasValue, New ObjectParameter("Mirror", mirror), New ObjectParameter("Mirror", GetType(Boolean)))
        Dim mirrorTypeParameter = If(mirrorType IsNot Nothing, New ObjectParameter("MirrorType", mirrorType), New ObjectParameter("MirrorType", GetType(String)))
        ' Cluster location, normal vector and rotation are plain strings. This method does not
        ' split or check any coordinate format, so each string is passed on exactly as the caller
        ' formatted it.
        Dim clusterNameParameter = If(clusterName IsNot Nothing, New ObjectParameter("ClusterName", clusterName), New ObjectParameter("ClusterName", GetType(String)))
        Dim clusterLocationPointParameter = If(clusterLocationPoint IsNot Nothing, New ObjectParameter("ClusterLocationPoint", clusterLocationPoint), New ObjectParameter("ClusterLocationPoint", GetType(String)))
        Dim clusterNormalVectorParameter = If(clusterNormalVector IsNot Nothing, New ObjectParameter("ClusterNormalVector", clusterNormalVector), New ObjectParameter("ClusterNormalVector", GetType(String)))
        Dim clusterRotationParameter = If(clusterRotation IsNot Nothing, New ObjectParameter("ClusterRotation", clusterRotation), New ObjectParameter("ClusterRotation", GetType(String)))
        Dim clusterExpansion1Parameter = If(clusterExpansion1 IsNot Nothing, New ObjectParameter("ClusterExpansion1", clusterExpansion1), New ObjectParameter("ClusterExpansion1", GetType(String)))
        Dim clusterExpansion2Parameter = If(clusterExpansion2 IsNot Nothing, New ObjectParameter("ClusterExpansion2", clusterExpansion2), New ObjectParameter("ClusterExpansion2", GetType(String)))
        Dim outputToSawParameter = If(outputToSaw.HasValue, New ObjectParameter("OutputToSaw", outputToSaw), New ObjectParameter("OutputToSaw", GetType(Boolean)))
        Dim labelInfo9Parameter = If(labelInfo9 IsNot Nothing, New ObjectParameter("LabelInfo9", labelInfo9), New ObjectParameter("LabelInfo9", GetType(String)))
        Dim labelInfo10Parameter = If(labelInfo10 IsNot Nothing, New ObjectParameter("LabelInfo10", labelInfo10), New ObjectParameter("LabelInfo10", GetType(String)))
        Dim labelInfo11Parameter = If(labelInfo11 IsNot Nothing, New ObjectParameter("LabelInfo11", labelInfo11), New ObjectParameter("LabelInfo11", GetType(String)))
        Dim labelInfo12Parameter = If(labelInfo12 IsNot Nothing, New ObjectParameter("LabelInfo12", labelInfo12), New ObjectParameter("LabelInfo12", GetType(String)))
        Dim labelInfo13Parameter = If(labelInfo13 IsNot Nothing, New ObjectParameter("LabelInfo13", labelInfo13), New ObjectParameter("LabelInfo13", GetType(String)))
        Dim labelInfo14Parameter = If(labelInfo14 IsNot Nothing, New ObjectParameter("LabelInfo14", labelInfo14), New ObjectParameter("LabelInfo14", GetType(String)))
        Dim labelInfo15Parameter = If(labelInfo15 IsNot Nothing, New ObjectParameter("LabelInfo15", labelInfo15), New ObjectParameter("LabelInfo15", GetType(String)))
        Dim labelInfo16Parameter = If(labelInfo16 IsNot Nothing, New ObjectParameter("LabelInfo16", labelInfo16), New ObjectParameter("LabelInfo16", GetType(String)))

        ' The non-generic ExecuteFunction runs the procedure at once and returns the number of
        ' rows the procedure reports as affected. Adding a procedure parameter means adding an
        ' argument, a parameter line above and an entry in this list; a parameter that is built
        ' but left out of this call is never sent.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_PartRecord_Insert", partGUIDParameter, jobGUIDParameter, partNameParameter, partMaterialParameter, xDimParameter, yDimParameter, zDimParameter, qtyParameter, descriptionParameter, ignorePanelParameter, backsideParameter, labelInfo1Parameter, labelInfo2Parameter, labelInfo3Parameter, labelInfo4Parameter, cabVisOrCbwareParameter, manualOrginParameter, expansion3Parameter, expansion4Parameter, expansion5Parameter, expansion6Parameter, expansion7Parameter, expansion8Parameter, expansion9Parameter, expansion10Parameter, numberOfVarsParameter, partTypeParameter, isAssemblyParameter, assemblyGUIDParameter, dOITFilePrimaryParameter, dOITFileSEcondaryParameter, knowDrawPrimParameter, knowDrawSecParameter, postPrimParameter, postSecParameter, rotatePartParameter, rotateAngleParameter, passedPartNameParameter, partNumParameter, orginXParameter, orginYParameter, orginZParameter, useSecKnowParameter, useSecPostParameter, useSecDOITParameter, inheritJobKnwParameter, startPointLongParameter, inheritLabelDataParameter, cNCFileNameComponentParameter, inheritPrimDOITParameter, inheritPrimKnowParameter, inheritPrimPostParameter, inheritSecDOITParameter, inheritSecKnowParameter, inheritSecPostParameter, timesParameter, shapeDoneParameter, labelInfo5Parameter, labelInfo6Parameter, labelInfo7Parameter, labelInfo8Parameter, materialIDParameter, nestPartRotationParameter, fillerQtyParameter, openCartControlKeyParameter, mirrorParameter, mirrorTypeParameter, clusterNameParameter, clusterLocationPointParameter, clusterNormalVectorParameter, clusterRotationParameter, clusterExpansion1Parameter, clusterExpansion2Parameter, outputToSawParameter, labelInfo9Parameter, labelInfo10Parameter, labelInfo11Parameter, labelInfo12Parameter, labelInfo13Parameter, labelInfo14Parameter, labelInfo15Parameter, labelInfo16Parameter)
    End Function

    ''' <summary>
    ''' Runs sp_PartRecord_SelectAll with no parameters and materializes each returned row as
    ''' sp_PartRecord_SelectAll_Result. There is no MergeOption overload for this procedure.
    ''' </summary>
    Public Overridable Function sp_PartRecord_SelectAll() As ObjectResult(Of sp_PartRecord_SelectAll_Result)
        ' ExecuteFunction runs the procedure at the call, not when the result is enumerated. The
        ' returned ObjectResult can be enumerated only once, so a caller that needs the rows twice
        ' has to copy them into a list first.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of sp_PartRecord_SelectAll_Result)("sp_PartRecord_SelectAll")
    End Function

    ''' <summary>
    ''' Returns the PartRecord rows that the procedure yields for one JobGUID. With no MergeOption
    ''' given, ExecuteFunction uses AppendOnly, so a PartRecord already tracked by this context
    ''' keeps its in-memory values instead of being refreshed from the returned row.
    ''' </summary>
    Public Overridable Function sp_PartRecord_SelectAll_By_Job(jobGUID As String) As ObjectResult(Of PartRecord)
        ' A Nothing jobGUID is not rejected. It is sent as a null JobGUID, and the rows that come
        ' back then depend on the procedure.
        Dim jobGUIDParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of PartRecord)("sp_PartRecord_SelectAll_By_Job", jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Same call as the overload above, but the caller chooses how results merge with tracked
    ''' entities. For example, OverwriteChanges replaces the values of an already-tracked PartRecord
    ''' with the fetched ones, and NoTracking returns entities that the context does not attach.
    ''' </summary>
    Public Overridable Function sp_PartRecord_SelectAll_By_Job(jobGUID As String, mergeOption As MergeOption) As ObjectResult(Of PartRecord)
        Dim jobGUIDParameter = If(jobGUID IsNot Nothing, New ObjectParameter("JobGUID", jobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of PartRecord)("sp_PartRecord_SelectAll_By_Job", mergeOption, jobGUIDParameter)
    End Function

    ''' <summary>
    ''' Passes PartMaterial and reads the result as a sequence of nullable Boolean values, one per
    ''' returned row, rather than as PartRecord entities. A null in the result column arrives as an
    ''' empty Nullable(Of Boolean), so callers have to handle three states: True, False and no
    ''' value.
    ''' </summary>
    Public Overridable Function sp_PartRecord_SelectAllByMaterial(partMaterial As String) As ObjectResult(Of Nullable(Of Boolean))
        Dim partMaterialParameter = If(partMaterial IsNot Nothing, New ObjectParameter("PartMaterial", partMaterial), New ObjectParameter("PartMaterial", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Boolean))("sp_PartRecord_SelectAllByMaterial", partMaterialParameter)
    End Function

    ''' <summary>
    ''' Looks up rows by PartGUID using the default AppendOnly merge. The result is still a
    ''' sequence, so a caller expecting a single part has to take the first element and handle an
    ''' empty result when no row matches.
    ''' </summary>
    Public Overridable Function sp_PartRecord_SelectRow(partGUID As String) As ObjectResult(Of PartRecord)
        ' A Nothing partGUID is sent as a null PartGUID instead of raising an error here.
        Dim partGUIDParameter = If(partGUID IsNot Nothing, New ObjectParameter("PartGUID", partGUID), New ObjectParameter("PartGUID", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of PartRecord)("sp_PartRecord_SelectRow", partGUIDParameter)
    End Function

    ''' <summary>
    ''' MergeOption variant of the row lookup. Pass OverwriteChanges when the copy already tracked
    ''' in this context may be stale, because AppendOnly would leave that copy unchanged.
    ''' </summary>
    Public Overridable Function sp_PartRecord_SelectRow(partGUID As String, mergeOption As MergeOption) As ObjectResult(Of PartRecord)
        Dim partGUIDParameter = If(partGUID IsNot Nothing, New ObjectParameter("PartGUID", partGUID), New ObjectParameter("PartGUID", GetType(String)))

        ' The MergeOption goes before the parameters in this ExecuteFunction overload, and it
        ' applies only to PartRecord entities that this call materializes.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of PartRecord)("sp_PartRecord_SelectRow", mergeOption, partGUIDParameter)
    End Function

End Class
