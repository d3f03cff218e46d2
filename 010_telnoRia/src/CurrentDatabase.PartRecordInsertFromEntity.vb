' Sends one part record to the database. It reads each property of a telnoRia.PartRecord, wraps it
' in a named ObjectParameter, and then runs the function import "sp_PartRecord_Insert" through
' ObjectAdapter.ExecuteFunction in a single call. The class is one partial piece of a DbContext
' subclass, so this method adds to the context's other members and reaches the database only
' through the context's ObjectAdapter. Control runs straight through: build every parameter, make
' one call, and return its integer result unchanged. Nothing is stored on the context between
' calls.
Imports System
Imports rcGlobalExceptionHandler.rcUnhandledException
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity


Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' The method returns whatever ExecuteFunction returns, with no checks or translation in
    ''' between. psPartRecord must not be Nothing, because the first property read below would throw
    ''' a NullReferenceException before any parameter exists or any database work starts. Overloads
    ''' lets this name sit beside other members of the same name, and Overridable lets a derived
    ''' context replace the whole insert.
    ''' </summary>
    Public Overloads Overridable Function sp_PartRecord_Insert(ByVal psPartRecord As telnoRia.PartRecord) As Integer

        ' Each nullable field follows the same two-branch pattern. VB's If operator evaluates only
        ' the chosen branch. A present value goes into the value constructor. A missing value goes
        ' into the name-and-type constructor, which leaves the parameter's Value empty, so the
        ' function receives a typed null. For example, a record whose PartGUID is Nothing produces
        ' ObjectParameter("PartGUID", GetType(String)) with no value.
        Dim PartGUIDParameter As ObjectParameter = If(psPartRecord.PartGUID IsNot Nothing, New ObjectParameter("PartGUID", psPartRecord.PartGUID), New ObjectParameter("PartGUID", GetType(String)))

        ' JobGUID uses the same fallback as PartGUID. The quoted name is what identifies the
        ' parameter to the function import, so it must stay spelled exactly as the import expects,
        ' whatever the property is called.
        Dim JobGUIDParameter As ObjectParameter = If(psPartRecord.JobGUID IsNot Nothing, New ObjectParameter("JobGUID", psPartRecord.JobGUID), New ObjectParameter("JobGUID", GetType(String)))

        Dim PartNameParameter As ObjectParameter = If(psPartRecord.PartName IsNot Nothing, New ObjectParameter("PartName", psPartRecord.PartName), New ObjectParameter("PartName", GetType(String)))

        Dim PartMaterialParameter As ObjectParameter = If(psPartRecord.PartMaterial IsNot Nothing, New ObjectParameter("PartMaterial", psPartRecord.PartMaterial), New ObjectParameter("PartMaterial", GetType(String)))

        ' XDim, YDim and ZDim fall back to a String-typed null, not a numeric type. If the
        ' function import changes the declared type of these parameters, the GetType in each
        ' fallback has to change with it, or a null dimension would be sent with the wrong type.
        Dim XDimParameter As ObjectParameter = If(psPartRecord.XDim IsNot Nothing, New ObjectParameter("XDim", psPartRecord.XDim), New ObjectParameter("XDim", GetType(String)))

        Dim YDimParameter As ObjectParameter = If(psPartRecord.YDim IsNot Nothing, New ObjectParameter("YDim", psPartRecord.YDim), New ObjectParameter("YDim", GetType(String)))

        Dim ZDimParameter As ObjectParameter = If(psPartRecord.ZDim IsNot Nothing, New ObjectParameter("ZDim", psPartRecord.ZDim), New ObjectParameter("ZDim", GetType(String)))

        ' Qty also falls back to String. FillerQty further down falls back to Long, so the
        ' fallback types here are chosen per field and are not uniform.
        Dim QtyParameter As ObjectParameter = If(psPartRecord.Qty IsNot Nothing, New ObjectParameter("Qty", psPartRecord.Qty), New ObjectParameter("Qty", GetType(String)))

        Dim DescriptionParameter As ObjectParameter = If(psPartRecord.Description IsNot Nothing, New ObjectParameter("Description", psPartRecord.Description), New ObjectParameter("Description", GetType(String)))

        ' IgnorePanel has no null branch. Its value goes straight into the value constructor, and
        ' the parameter's type is then taken from that value. The same holds for every line below
        ' that calls New ObjectParameter directly without If.
        Dim IgnorePanelParameter As ObjectParameter = New ObjectParameter("IgnorePanel", psPartRecord.IgnorePanel)

        Dim BacksideParameter As ObjectParameter = If(psPartRecord.Backside IsNot Nothing, New ObjectParameter("Backside", psPartRecord.Backside), New ObjectParameter("Backside", GetType(String)))

        Dim LabelInfo1Parameter As ObjectParameter = If(psPartRecord.LabelInfo1 IsNot Nothing, New ObjectParameter("LabelInfo1", psPartRecord.LabelInfo1), New ObjectParameter("LabelInfo1", GetType(String)))

        Dim LabelInfo2Parameter As ObjectParameter = If(psPartRecord.LabelInfo2 IsNot Nothing, New ObjectParameter("LabelInfo2", psPartRecord.LabelInfo2), New ObjectParameter("LabelInfo2", GetType(String)))

        Dim LabelInfo3Parameter As ObjectParameter = If(psPartRecord.LabelInfo3 IsNot Nothing, New ObjectParameter("LabelInfo3", psPartRecord.LabelInfo3), New ObjectParameter("LabelInfo3", GetType(String)))

        Dim LabelInfo4Parameter As ObjectParameter = If(psPartRecord.LabelInfo4 IsNot Nothing, New ObjectParameter("LabelInfo4", psPartRecord.LabelInfo4), New ObjectParameter("LabelInfo4", GetType(String)))

        ' The strings "CabVisOrCbware" and, on the next line, "ManualOrgin" are matched by name.
        ' They have to keep their current spelling and capitals even if the property names are
        ' ever tidied.
        Dim CabVisOrCbwareParameter As ObjectParameter = If(psPartRecord.CabVisOrCbware IsNot Nothing, New ObjectParameter("CabVisOrCbware", psPartRecord.CabVisOrCbware), New ObjectParameter("CabVisOrCbware", GetType(String)))

        Dim ManualOrginParameter As ObjectParameter = If(psPartRecord.ManualOrgin IsNot Nothing, New ObjectParameter("ManualOrgin", psPartRecord.ManualOrgin), New ObjectParameter("ManualOrgin", GetType(String)))

        ' Expansion3 to Expansion10 are sent one by one with String fallbacks. No Expansion1 or
        ' Expansion2 parameter is built here, so only these eight reach the call.
        Dim Expansion3Parameter As ObjectParameter = If(psPartRecord.Expansion3 IsNot Nothing, New ObjectParameter("Expansion3", psPartRecord.Expansion3), New ObjectParameter("Expansion3", GetType(String)))

        Dim Expansion4Parameter As ObjectParameter = If(psPartRecord.Expansion4 IsNot Nothing, New ObjectParameter("Expansion4", psPartRecord.Expansion4), New ObjectParameter("Expansion4", GetType(String)))

        Dim Expansion5Parameter As ObjectParameter = If(psPartRecord.Expansion5 IsNot Nothing, New ObjectParameter("Expansion5", psPartRecord.Expansion5), New ObjectParameter("Expansion5", GetType(String)))

        Dim Expansion6Parameter As ObjectParameter = If(psPartRecord.Expansion6 IsNot Nothing, New ObjectParameter("Expansion6", psPartRecord.Expansion6), New ObjectParameter("Expansion6", GetType(String)))

        Dim Expansion7Parameter As ObjectParameter = If(psPartRecord.Expansion7 IsNot Nothing, New ObjectParameter("Expansion7", psPartRecord.Expansion7), New ObjectParameter("Expansion7", GetType(String)))

        Dim Expansion8Parameter As ObjectParameter = If(psPartRecord.Expansion8 IsNot Nothing, New ObjectParameter("Expansion8", psPartRecord.Expansion8), New ObjectParameter("Expansion8", GetType(String)))

        Dim Expansion9Parameter As ObjectParameter = If(psPartRecord.Expansion9 IsNot Nothing, New ObjectParameter("Expansion9", psPartRecord.Expansion9), New ObjectParameter("Expansion9", GetType(String)))

        Dim Expansion10Parameter As ObjectParameter = If(psPartRecord.Expansion10 IsNot Nothing, New ObjectParameter("Expansion10", psPartRecord.Expansion10), New ObjectParameter("Expansion10", GetType(String)))

        ' NumberOfVars falls back to Long. Take a record whose NumberOfVars holds no value: IsNot
        ' Nothing is False, so the function gets an empty Long parameter rather than zero.
        Dim NumberOfVarsParameter As ObjectParameter = If(psPartRecord.NumberOfVars IsNot Nothing, New ObjectParameter("NumberOfVars", psPartRecord.NumberOfVars), New ObjectParameter("NumberOfVars", GetType(Long)))

        Dim PartTypeParameter As ObjectParameter = If(psPartRecord.PartType IsNot Nothing, New ObjectParameter("PartType", psPartRecord.PartType), New ObjectParameter("PartType", GetType(String)))

        ' IsAssembly is passed straight, like IgnorePanel. Whatever value the record holds,
        ' including its default, is sent as is.
        Dim IsAssemblyParameter As ObjectParameter = New ObjectParameter("IsAssembly", psPartRecord.IsAssembly)

        Dim AssemblyGUIDParameter As ObjectParameter = If(psPartRecord.AssemblyGUID IsNot Nothing, New ObjectParameter("AssemblyGUID", psPartRecord.AssemblyGUID), New ObjectParameter("AssemblyGUID", GetType(String)))

        Dim DOITFilePrimaryParameter As ObjectParameter = If(psPartRecord.DOITFilePrimary IsNot Nothing, New ObjectParameter("DOITFilePrimary", psPartRecord.DOITFilePrimary), New ObjectParameter("DOITFilePrimary", GetType(String)))

        ' The parameter name "DOITFileSEcondary" keeps its mixed capitals. It must match the name
        ' the function import declares.
        Dim DOITFileSEcondaryParameter As ObjectParameter = If(psPartRecord.DOITFileSEcondary IsNot Nothing, New ObjectParameter("DOITFileSEcondary", psPartRecord.DOITFileSEcondary), New ObjectParameter("DOITFileSEcondary", GetType(String)))

        Dim KnowDrawPrimParameter As ObjectParameter = If(psPartRecord.KnowDrawPrim IsNot Nothing, New ObjectParameter("KnowDrawPrim", psPartRecord.KnowDrawPrim), New ObjectParameter("KnowDrawPrim", GetType(String)))

        Dim KnowDrawSecParameter As ObjectParameter = If(psPartRecord.KnowDrawSec IsNot Nothing, New ObjectParameter("KnowDrawSec", psPartRecord.KnowDrawSec), New ObjectParameter("KnowDrawSec", GetType(String)))

        Dim PostPrimParameter As ObjectParameter = If(psPartRecord.PostPrim IsNot Nothing, New ObjectParameter("PostPrim", psPartRecord.PostPrim), New ObjectParameter("PostPrim", GetType(String)))

        Dim PostSecParameter As ObjectParameter = If(psPartRecord.PostSec IsNot Nothing, New ObjectParameter("PostSec", psPartRecord.PostSec), New ObjectParameter("PostSec", GetType(String)))

        ' RotatePart is passed straight. RotateAngle on the next line is separate and nullable,
        ' with an Integer fallback, so a part can carry a RotatePart value while its angle is sent
        ' as a typed null.
        Dim RotatePartParameter As ObjectParameter = New ObjectParameter("RotatePart", psPartRecord.RotatePart)

        Dim RotateAngleParameter As ObjectParameter = If(psPartRecord.RotateAngle IsNot Nothing, New ObjectParameter("RotateAngle", psPartRecord.RotateAngle), New ObjectParameter("RotateAngle", GetType(Integer)))

        Dim PassedPartNameParameter As ObjectParameter = If(psPartRecord.PassedPartName IsNot Nothing, New ObjectParameter("PassedPartName", psPartRecord.PassedPartName), New ObjectParameter("PassedPartName", GetType(String)))

        ' PartNum is passed straight with no null branch. Whatever the record holds at call time
        ' is sent.
        Dim PartNumParameter As ObjectParameter = New ObjectParameter("PartNum", psPartRecord.PartNum)

        ' OrginX, OrginY and OrginZ use String fallbacks like the dimensions above. The spelling
        ' "Orgin" is part of each parameter name and must be kept.
        Dim OrginXParameter As ObjectParameter = If(psPartRecord.OrginX IsNot Nothing, New ObjectParameter("OrginX", psPartRecord.OrginX), New ObjectParameter("OrginX", GetType(String)))

        Dim OrginYParameter As ObjectParameter = If(psPartRecord.OrginY IsNot Nothing, New ObjectParameter("OrginY", psPartRecord.OrginY), New ObjectParameter("OrginY", GetType(String)))

        Dim OrginZParameter As ObjectParameter = If(psPartRecord.OrginZ IsNot Nothing, New ObjectParameter("OrginZ", psPartRecord.OrginZ), New ObjectParameter("OrginZ", GetType(String)))

        ' UseSecKnow, UseSecPost, UseSecDOIT, InheritJobKnw, StartPointLong and InheritLabelData
        ' are each passed straight. None of them can produce a typed null here; each sends the
        ' record's current value.
        Dim UseSecKnowParameter As ObjectParameter = New ObjectParameter("UseSecKnow", psPartRecord.UseSecKnow)

        Dim UseSecPostParameter As ObjectParameter = New ObjectParameter("UseSecPost", psPartRecord.UseSecPost)

        Dim UseSecDOITParameter As ObjectParameter = New ObjectParameter("UseSecDOIT", psPartRecord.UseSecDOIT)

        Dim InheritJobKnwParameter As ObjectParameter = New ObjectParameter("InheritJobKnw", psPartRecord.InheritJobKnw)

        Dim StartPointLongParameter As ObjectParameter = New ObjectParameter("StartPointLong", psPartRecord.StartPointLong)

        Dim InheritLabelDataParameter As ObjectParameter = New ObjectParameter("InheritLabelData", psPartRecord.InheritLabelData)

        ' CNCFileNameComponent breaks the surrounding run of direct flags. It is nullable with a
        ' String fallback.
        Dim CNCFileNameComponentParameter As ObjectParameter = If(psPartRecord.CNCFileNameComponent IsNot Nothing, New ObjectParameter("CNCFileNameComponent", psPartRecord.CNCFileNameComponent), New ObjectParameter("CNCFileNameComponent", GetType(String)))

        ' The six InheritPrim and InheritSec parameters from here to InheritSecPost are all passed
        ' straight.
        Dim InheritPrimDOITParameter As ObjectParameter = New ObjectParameter("InheritPrimDOIT", psPartRecord.InheritPrimDOIT)

        Dim InheritPrimKnowParameter As ObjectParameter = New ObjectParameter("InheritPrimKnow", psPartRecord.InheritPrimKnow)

        Dim InheritPrimPostParameter As ObjectParameter = New ObjectParameter("InheritPrimPost", psPartRecord.InheritPrimPost)

        Dim InheritSecDOITParameter As ObjectParameter = New ObjectParameter("InheritSecDOIT", psPartRecord.InheritSecDOIT)

        Dim InheritSecKnowParameter As ObjectParameter = New ObjectParameter("InheritSecKnow", psPartRecord.InheritSecKnow)

        Dim InheritSecPostParameter As ObjectParameter = New ObjectParameter("InheritSecPost", psPartRecord.InheritSecPost)

        ' times falls back to a Date-typed null. A record without a time value therefore reaches
        ' the function as an empty Date parameter.
        Dim timesParameter As ObjectParameter = If(psPartRecord.times IsNot Nothing, New ObjectParameter("times", psPartRecord.times), New ObjectParameter("times", GetType(Date)))

        ' ShapeDone is passed straight. The next four lines continue the label fields at
        ' LabelInfo5. LabelInfo1 to 4 were built earlier and 9 to 16 come near the end, and the
        ' call below lists them in that same scattered order.
        Dim ShapeDoneParameter As ObjectParameter = New ObjectParameter("ShapeDone", psPartRecord.ShapeDone)

        Dim LabelInfo5Parameter As ObjectParameter = If(psPartRecord.LabelInfo5 IsNot Nothing, New ObjectParameter("LabelInfo5", psPartRecord.LabelInfo5), New ObjectParameter("LabelInfo5", GetType(String)))

        Dim LabelInfo6Parameter As ObjectParameter = If(psPartRecord.LabelInfo6 IsNot Nothing, New ObjectParameter("LabelInfo6", psPartRecord.LabelInfo6), New ObjectParameter("LabelInfo6", GetType(String)))

        Dim LabelInfo7Parameter As ObjectParameter = If(psPartRecord.LabelInfo7 IsNot Nothing, New ObjectParameter("LabelInfo7", psPartRecord.LabelInfo7), New ObjectParameter("LabelInfo7", GetType(String)))

        Dim LabelInfo8Parameter As ObjectParameter = If(psPartRecord.LabelInfo8 IsNot Nothing, New ObjectParameter("LabelInfo8", psPartRecord.LabelInfo8), New ObjectParameter("LabelInfo8", GetType(String)))

        ' MaterialID falls back to Long. A record with no material id sends an empty Long
        ' parameter, not a default number.
        Dim MaterialIDParameter As ObjectParameter = If(psPartRecord.MaterialID IsNot Nothing, New ObjectParameter("MaterialID", psPartRecord.MaterialID), New ObjectParameter("MaterialID", GetType(Long)))

        Dim NestPartRotationParameter As ObjectParameter = If(psPartRecord.NestPartRotation IsNot Nothing, New ObjectParameter("NestPartRotation", psPartRecord.NestPartRotation), New ObjectParameter("NestPartRotation", GetType(String)))

        ' FillerQty also falls back to Long, unlike Qty, which falls back to String.
        Dim FillerQtyParameter As ObjectParameter = If(psPartRecord.FillerQty IsNot Nothing, New ObjectParameter("FillerQty", psPartRecord.FillerQty), New ObjectParameter("FillerQty", GetType(Long)))

        Dim OpenCartControlKeyParameter As ObjectParameter = If(psPartRecord.OpenCartControlKey IsNot Nothing, New ObjectParameter("OpenCartControlKey", psPartRecord.OpenCartControlKey), New ObjectParameter("OpenCartControlKey", GetType(String)))

        ' Mirror is passed straight. MirrorType on the next line is nullable with a String
        ' fallback, so the two can be sent independently.
        Dim MirrorParameter As ObjectParameter = New ObjectParameter("Mirror", psPartRecord.Mirror)

        Dim MirrorTypeParameter As ObjectParameter = If(psPartRecord.MirrorType IsNot Nothing, New ObjectParameter("MirrorType", psPartRecord.MirrorType), New ObjectParameter("MirrorType", GetType(String)))

        ' The Cluster fields, from ClusterName to ClusterExpansion2, all use String fallbacks. A
        ' record with no cluster data sends six typed string nulls.
        Dim ClusterNameParameter As ObjectParameter = If(psPartRecord.ClusterName IsNot Nothing, New ObjectParameter("ClusterName", psPartRecord.ClusterName), New ObjectParameter("ClusterName", GetType(String)))

        Dim ClusterLocationPointParameter As ObjectParameter = If(psPartRecord.ClusterLocationPoint IsNot Nothing, New ObjectParameter("ClusterLocationPoint", psPartRecord.ClusterLocationPoint), New ObjectParameter("ClusterLocationPoint", GetType(String)))

        Dim ClusterNormalVectorParameter As ObjectParameter = If(psPartRecord.ClusterNormalVector IsNot Nothing, New ObjectParameter("ClusterNormalVector", psPartRecord.ClusterNormalVector), New ObjectParameter("ClusterNormalVector", GetType(String)))

        Dim ClusterRotationParameter As ObjectParameter = If(psPartRecord.ClusterRotation IsNot Nothing, New ObjectParameter("ClusterRotation", psPartRecord.ClusterRotation), New ObjectParameter("ClusterRotation", GetType(String)))

        Dim ClusterExpansion1Parameter As ObjectParameter = If(psPartRecord.ClusterExpansion1 IsNot Nothing, New ObjectParameter("ClusterExpansion1", psPartRecord.ClusterExpansion1), New ObjectParameter("ClusterExpansion1", GetType(String)))

        Dim ClusterExpansion2Parameter As ObjectParameter = If(psPartRecord.ClusterExpansion2 IsNot Nothing, New ObjectParameter("ClusterExpansion2", psPartRecord.ClusterExpansion2), New ObjectParameter("ClusterExpansion2", GetType(String)))

        ' OutputToSaw is the last field passed straight. Every remaining line is a nullable label
        ' field.
        Dim OutputToSawParameter As ObjectParameter = New ObjectParameter("OutputToSaw", psPartRecord.OutputToSaw)

        ' LabelInfo9 to LabelInfo16 each send a String-typed null when empty, matching LabelInfo1
        ' to 8.
        Dim LabelInfo9Parameter As ObjectParameter = If(psPartRecord.LabelInfo9 IsNot Nothing, New ObjectParameter("LabelInfo9", psPartRecord.LabelInfo9), New ObjectParameter("LabelInfo9", GetType(String)))

        Dim LabelInfo10Parameter As ObjectParameter = If(psPartRecord.LabelInfo10 IsNot Nothing, New ObjectParameter("LabelInfo10", psPartRecord.LabelInfo10), New ObjectParameter("LabelInfo10", GetType(String)))

        Dim LabelInfo11Parameter As ObjectParameter = If(psPartRecord.LabelInfo11 IsNot Nothing, New ObjectParameter("LabelInfo11", psPartRecord.LabelInfo11), New ObjectParameter("LabelInfo11", GetType(String)))

        Dim LabelInfo12Parameter As ObjectParameter = If(psPartRecord.LabelInfo12 IsNot Nothing, New ObjectParameter("LabelInfo12", psPartRecord.LabelInfo12), New ObjectParameter("LabelInfo12", GetType(String)))

        Dim LabelInfo13Parameter As ObjectParameter = If(psPartRecord.LabelInfo13 IsNot Nothing, New ObjectParameter("LabelInfo13", psPartRecord.LabelInfo13), New ObjectParameter("LabelInfo13", GetType(String)))

        Dim LabelInfo14Parameter As ObjectParameter = If(psPartRecord.LabelInfo14 IsNot Nothing, New ObjectParameter("LabelInfo14", psPartRecord.LabelInfo14), New ObjectParameter("LabelInfo14", GetType(String)))

        Dim LabelInfo15Parameter As ObjectParameter = If(psPartRecord.LabelInfo15 IsNot Nothing, New ObjectParameter("LabelInfo15", psPartRecord.LabelInfo15), New ObjectParameter("LabelInfo15", GetType(String)))

        Dim LabelInfo16Parameter As ObjectParameter = If(psPartRecord.LabelInfo16 IsNot Nothing, New ObjectParameter("LabelInfo16", psPartRecord.LabelInfo16), New ObjectParameter("LabelInfo16", GetType(String)))

        ' Every parameter built above appears in this argument list. Adding a field takes two
        ' steps: build its ObjectParameter, and add it to this list. A parameter that is built but
        ' left out here is never sent. The function name string must match the import declared for
        ' the context, and the integer result goes straight back to the caller.
        Return ObjectAdapter.ExecuteFunction("sp_PartRecord_Insert", PartGUIDParameter, JobGUIDParameter, PartNameParameter, PartMaterialParameter, XDimParameter, YDimParameter, ZDimParameter, QtyParameter, DescriptionParameter, IgnorePanelParameter, BacksideParameter, LabelInfo1Parameter, LabelInfo2Parameter, LabelInfo3Parameter, LabelInfo4Parameter, CabVisOrCbwareParameter, ManualOrginParameter, Expansion3Parameter, Expansion4Parameter, Expansion5Parameter, Expansion6Parameter, Expansion7Parameter, Expansion8Parameter, Expansion9Parameter, Expansion10Parameter, NumberOfVarsParameter, PartTypeParameter, IsAssemblyParameter, AssemblyGUIDParameter, DOITFilePrimaryParameter, DOITFileSEcondaryParameter, KnowDrawPrimParameter, KnowDrawSecParameter, PostPrimParameter, PostSecParameter, RotatePartParameter, RotateAngleParameter, PassedPartNameParameter, PartNumParameter, OrginXParameter, OrginYParameter, OrginZParameter, UseSecKnowParameter, UseSecPostParameter, UseSecDOITParameter, InheritJobKnwParameter, StartPointLongParameter, InheritLabelDataParameter, CNCFileNameComponentParameter, InheritPrimDOITParameter, InheritPrimKnowParameter, InheritPrimPostParameter, InheritSecDOITParameter, InheritSecKnowParameter, InheritSecPostParameter, timesParameter, ShapeDoneParameter, LabelInfo5Parameter, LabelInfo6Parameter, LabelInfo7Parameter, LabelInfo8Parameter, MaterialIDParameter, NestPartRotationParameter, FillerQtyParameter, OpenCartControlKeyParameter, MirrorParameter, MirrorTypeParameter, ClusterNameParameter, ClusterLocationPointParameter, ClusterNormalVectorParameter, ClusterRotationParameter, ClusterExpansion1Parameter, ClusterExpansion2Parameter, OutputToSawParameter, LabelInfo9Parameter, LabelInfo10Parameter, LabelInfo11Parameter, LabelInfo12Parameter, LabelInfo13Parameter, LabelInfo14Parameter, LabelInfo15Parameter, LabelInfo16Parameter)
    End Function
End Class
