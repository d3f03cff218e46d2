Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Partial Public Class CurrentDatabase
    Inherits DbContext
    '-------------------------------
    '--------------------------------------
    Public Overridable Function sp_PartRecord_Update(psPartRecord As PartRecord) As Integer

        ' Sends every field of one part record to the stored procedure "sp_PartRecord_Update", one
        ' ObjectParameter per field. psPartRecord must not be Nothing, because its first property
        ' is read here. Only Nothing counts as missing. An empty string is not Nothing, so it goes
        ' through as an empty string, not as a database null.
        Dim PartGUIDParameter As ObjectParameter
        ' Field order here matches the argument order of sp_PartRecord_Insert exactly, from
        ' PartGUID through LabelInfo16. The names also match, so the same field can be traced from
        ' one method to the other. Keeping the order aligned makes it easy to check that a field
        ' added to one method appears in the other.
        If psPartRecord.PartGUID IsNot Nothing Then
            ' Whatever PartGUID holds is passed unchanged. This method checks neither its format
            ' nor whether a part with that identifier exists, so the procedure alone decides what
            ' happens when nothing matches.
            PartGUIDParameter = New ObjectParameter("PartGUID", psPartRecord.PartGUID)
        Else
            ' The (name, Type) overload makes a parameter with no value, so the procedure receives
            ' a null of that type. The (name, value) overload takes its type from the value, so it
            ' cannot build a parameter from Nothing. That is why each nullable field has this
            ' two-way branch.
            PartGUIDParameter = New ObjectParameter("PartGUID", GetType(String))
        End If

        Dim JobGUIDParameter As ObjectParameter
        ' JobGUID is sent on every update along with PartGUID. Nothing here compares it with the
        ' job under which the part was loaded, so the record object's current JobGUID is what the
        ' procedure receives.
        If psPartRecord.JobGUID IsNot Nothing Then
            JobGUIDParameter = New ObjectParameter("JobGUID", psPartRecord.JobGUID)
        Else
            ' A record whose JobGUID is Nothing reaches the procedure as a String-typed null named
            ' JobGUID, not as an empty string and not as a missing parameter.
            JobGUIDParameter = New ObjectParameter("JobGUID", GetType(String))
        End If

        Dim PartNameParameter As ObjectParameter
        ' PartName and PassedPartName, further down, are read from separate properties and sent as
        ' separate parameters. This method never copies one into the other or checks that they
        ' agree.
        If psPartRecord.PartName IsNot Nothing Then
            PartNameParameter = New ObjectParameter("PartName", psPartRecord.PartName)
        Else
            PartNameParameter = New ObjectParameter("PartName", GetType(String))
        End If

        Dim PartMaterialParameter As ObjectParameter
        ' PartMaterial is tested on its own. It can be sent as null while MaterialID carries a
        ' value, or the reverse.
        If psPartRecord.PartMaterial IsNot Nothing Then
            PartMaterialParameter = New ObjectParameter("PartMaterial", psPartRecord.PartMaterial)
        Else
            PartMaterialParameter = New ObjectParameter("PartMaterial", GetType(String))
        End If

        Dim XDimParameter As ObjectParameter
        ' In sp_PartRecord_Insert, xDim is declared As String, so there a present dimension and a
        ' missing one are both String parameters. Here the present branch takes the property's
        ' runtime type instead.
        If psPartRecord.XDim IsNot Nothing Then
            XDimParameter = New ObjectParameter("XDim", psPartRecord.XDim)
        Else
            ' Each null fallback declares String, the same as the text fields, whatever type the
            ' dimension has when it is present.
            XDimParameter = New ObjectParameter("XDim", GetType(String))
        End If

        Dim YDimParameter As ObjectParameter
        ' YDim and ZDim follow the same rule as XDim, but each is tested separately. A record with
        ' XDim set and ZDim Nothing is sent with a real XDim and a typed null ZDim.
        If psPartRecord.YDim IsNot Nothing Then
            YDimParameter = New ObjectParameter("YDim", psPartRecord.YDim)
        Else
            YDimParameter = New ObjectParameter("YDim", GetType(String))
        End If

        Dim ZDimParameter As ObjectParameter
        If psPartRecord.ZDim IsNot Nothing Then
            ZDimParameter = New ObjectParameter("ZDim", psPartRecord.ZDim)
        Else
            ZDimParameter = New ObjectParameter("ZDim", GetType(String))
        End If

        Dim QtyParameter As ObjectParameter
        ' Qty is tested with IsNot Nothing, as a reference value, while FillerQty later is tested
        ' with HasValue. In sp_PartRecord_Insert, qty is a String, so a count such as "4" travels
        ' as text there.
        If psPartRecord.Qty IsNot Nothing Then
            QtyParameter = New ObjectParameter("Qty", psPartRecord.Qty)
        Else
            ' Qty falls back to a String null, unlike FillerQty, which uses Long.
            QtyParameter = New ObjectParameter("Qty", GetType(String))
        End If

        Dim DescriptionParameter As ObjectParameter
        ' Description gets no length or content check here. Text longer than the procedure's
        ' parameter allows is only rejected, or cut, on the database side.
        If psPartRecord.Description IsNot Nothing Then
            DescriptionParameter = New ObjectParameter("Description", psPartRecord.Description)
        Else
            DescriptionParameter = New ObjectParameter("Description", GetType(String))
        End If

        ' sp_PartRecord_Insert takes ignorePanel as Nullable(Of Boolean) and falls back to a typed
        ' Boolean null. This method has no such fallback, so this parameter and the other flags
        ' sent directly are built from the property as it stands.
        Dim IgnorePanelParameter As ObjectParameter
        ' There is no null branch here. The parameter's type comes from IgnorePanel's value
        ' itself, so this field is always passed as it stands.
        IgnorePanelParameter = New ObjectParameter("IgnorePanel", psPartRecord.IgnorePanel)

        Dim BacksideParameter As ObjectParameter
        If psPartRecord.Backside IsNot Nothing Then
            ' Only the string "Backside" ties this value to the procedure's parameter.
            BacksideParameter = New ObjectParameter("Backside", psPartRecord.Backside)
        Else
            BacksideParameter = New ObjectParameter("Backside", GetType(String))
        End If

        Dim LabelInfo1Parameter As ObjectParameter
        ' LabelInfo1 to LabelInfo4 are independent strings. A Nothing in one does not affect the
        ' others, so any mix of null and text can be sent, for example LabelInfo1 set and
        ' LabelInfo2 to LabelInfo4 all null.
        If psPartRecord.LabelInfo1 IsNot Nothing Then
            LabelInfo1Parameter = New ObjectParameter("LabelInfo1", psPartRecord.LabelInfo1)
        Else
            LabelInfo1Parameter = New ObjectParameter("LabelInfo1", GetType(String))
        End If

        Dim LabelInfo2Parameter As ObjectParameter
        If psPartRecord.LabelInfo2 IsNot Nothing Then
            LabelInfo2Parameter = New ObjectParameter("LabelInfo2", psPartRecord.LabelInfo2)
        Else
            LabelInfo2Parameter = New ObjectParameter("LabelInfo2", GetType(String))
        End If

        Dim LabelInfo3Parameter As ObjectParameter
        If psPartRecord.LabelInfo3 IsNot Nothing Then
            LabelInfo3Parameter = New ObjectParameter("LabelInfo3", psPartRecord.LabelInfo3)
        Else
            LabelInfo3Parameter = New ObjectParameter("LabelInfo3", GetType(String))
        End If

        Dim LabelInfo4Parameter As ObjectParameter
        If psPartRecord.LabelInfo4 IsNot Nothing Then
            LabelInfo4Parameter = New ObjectParameter("LabelInfo4", psPartRecord.LabelInfo4)
        Else
            LabelInfo4Parameter = New ObjectParameter("LabelInfo4", GetType(String))
        End If

        Dim CabVisOrCbwareParameter As ObjectParameter
        ' CabVisOrCbware is passed through with the same string null rule as the fields around it.
        ' This method does not restrict its value to any fixed set.
        If psPartRecord.CabVisOrCbware IsNot Nothing Then
            CabVisOrCbwareParameter = New ObjectParameter("CabVisOrCbware", psPartRecord.CabVisOrCbware)
        Else
            CabVisOrCbwareParameter = New ObjectParameter("CabVisOrCbware", GetType(String))
        End If

        Dim ManualOrginParameter As ObjectParameter
        If psPartRecord.ManualOrgin IsNot Nothing Then
            ManualOrginParameter = New ObjectParameter("ManualOrgin", psPartRecord.ManualOrgin)
        Else
            ManualOrginParameter = New ObjectParameter("ManualOrgin", GetType(String))
        End If

        Dim Expansion3Parameter As ObjectParameter
        ' The expansion fields start at 3. There is no Expansion1 or Expansion2 parameter in this
        ' call, and ClusterExpansion1 and ClusterExpansion2 later on are separate names with their
        ' own blocks.
        If psPartRecord.Expansion3 IsNot Nothing Then
            Expansion3Parameter = New ObjectParameter("Expansion3", psPartRecord.Expansion3)
        Else
            Expansion3Parameter = New ObjectParameter("Expansion3", GetType(String))
        End If

        Dim Expansion4Parameter As ObjectParameter
        If psPartRecord.Expansion4 IsNot Nothing Then
            Expansion4Parameter = New ObjectParameter("Expansion4", psPartRecord.Expansion4)
        Else
            Expansion4Parameter = New ObjectParameter("Expansion4", GetType(String))
        End If

        Dim Expansion5Parameter As ObjectParameter
        If psPartRecord.Expansion5 IsNot Nothing Then
            Expansion5Parameter = New ObjectParameter("Expansion5", psPartRecord.Expansion5)
        Else
            Expansion5Parameter = New ObjectParameter("Expansion5", GetType(String))
        End If

        Dim Expansion6Parameter As ObjectParameter
        If psPartRecord.Expansion6 IsNot Nothing Then
            Expansion6Parameter = New ObjectParameter("Expansion6", psPartRecord.Expansion6)
        Else
            Expansion6Parameter = New ObjectParameter("Expansion6", GetType(String))
        End If

        Dim Expansion7Parameter As ObjectParameter
        If psPartRecord.Expansion7 IsNot Nothing Then
            Expansion7Parameter = New ObjectParameter("Expansion7", psPartRecord.Expansion7)
        Else
            Expansion7Parameter = New ObjectParameter("Expansion7", GetType(String))
        End If

        Dim Expansion8Parameter As ObjectParameter
        If psPartRecord.Expansion8 IsNot Nothing Then
            Expansion8Parameter = New ObjectParameter("Expansion8", psPartRecord.Expansion8)
        Else
            Expansion8Parameter = New ObjectParameter("Expansion8", GetType(String))
        End If

        Dim Expansion9Parameter As ObjectParameter
        If psPartRecord.Expansion9 IsNot Nothing Then
            Expansion9Parameter = New ObjectParameter("Expansion9", psPartRecord.Expansion9)
        Else
            Expansion9Parameter = New ObjectParameter("Expansion9", GetType(String))
        End If

        Dim Expansion10Parameter As ObjectParameter
        If psPartRecord.Expansion10 IsNot Nothing Then
            Expansion10Parameter = New ObjectParameter("Expansion10", psPartRecord.Expansion10)
        Else
            Expansion10Parameter = New ObjectParameter("Expansion10", GetType(String))
        End If

        Dim NumberOfVarsParameter As ObjectParameter
        ' NumberOfVars is tested with HasValue, so it is a nullable value. Its null is typed Long,
        ' not String.
        If psPartRecord.NumberOfVars.HasValue Then
            ' With NumberOfVars = 5, the boxed value is a Long 5, so this branch and the typed
            ' Long null below agree on type. A value of 0 still has a value, so 0 is sent as 0 and
            ' not as null.
            NumberOfVarsParameter = New ObjectParameter("NumberOfVars", psPartRecord.NumberOfVars)
        Else
            NumberOfVarsParameter = New ObjectParameter("NumberOfVars", GetType(Long))
        End If

        Dim PartTypeParameter As ObjectParameter
        If psPartRecord.PartType IsNot Nothing Then
            PartTypeParameter = New ObjectParameter("PartType", psPartRecord.PartType)
        Else
            PartTypeParameter = New ObjectParameter("PartType", GetType(String))
        End If

        Dim IsAssemblyParameter As ObjectParameter
        ' Like the other flags, IsAssembly is always sent with the type of its current value.
        IsAssemblyParameter = New ObjectParameter("IsAssembly", psPartRecord.IsAssembly)

        Dim AssemblyGUIDParameter As ObjectParameter
        ' IsAssembly and AssemblyGUID are sent independently. This method does not require an
        ' AssemblyGUID when IsAssembly is set, and it does not clear AssemblyGUID when IsAssembly
        ' is off.
        If psPartRecord.AssemblyGUID IsNot Nothing Then
            AssemblyGUIDParameter = New ObjectParameter("AssemblyGUID", psPartRecord.AssemblyGUID)
        Else
            AssemblyGUIDParameter = New ObjectParameter("AssemblyGUID", GetType(String))
        End If

        Dim DOITFilePrimaryParameter As ObjectParameter
        ' The DOIT file, KnowDraw and Post fields each come as a primary and secondary pair of
        ' independent strings. The UseSec and Inherit flags sent later are not checked against
        ' them here, so a flag can be on while its matching string is null.
        If psPartRecord.DOITFilePrimary IsNot Nothing Then
            DOITFilePrimaryParameter = New ObjectParameter("DOITFilePrimary", psPartRecord.DOITFilePrimary)
        Else
            DOITFilePrimaryParameter = New ObjectParameter("DOITFilePrimary", GetType(String))
        End If

        ' The parameter name keeps the mixed-case spelling "DOITFileSEcondary" exactly as the
        ' procedure expects it. Changing the case in the string changes the name that is sent.
        Dim DOITFileSEcondaryParameter As ObjectParameter
        If psPartRecord.DOITFileSEcondary IsNot Nothing Then
            DOITFileSEcondaryParameter = New ObjectParameter("DOITFileSEcondary", psPartRecord.DOITFileSEcondary)
        Else
            DOITFileSEcondaryParameter = New ObjectParameter("DOITFileSEcondary", GetType(String))
        End If

        Dim KnowDrawPrimParameter As ObjectParameter
        If psPartRecord.KnowDrawPrim IsNot Nothing Then
            KnowDrawPrimParameter = New ObjectParameter("KnowDrawPrim", psPartRecord.KnowDrawPrim)
        Else
            KnowDrawPrimParameter = New ObjectParameter("KnowDrawPrim", GetType(String))
        End If

        Dim KnowDrawSecParameter As ObjectParameter
        If psPartRecord.KnowDrawSec IsNot Nothing Then
            KnowDrawSecParameter = New ObjectParameter("KnowDrawSec", psPartRecord.KnowDrawSec)
        Else
            KnowDrawSecParameter = New ObjectParameter("KnowDrawSec", GetType(String))
        End If

        Dim PostPrimParameter As ObjectParameter
        If psPartRecord.PostPrim IsNot Nothing Then
            PostPrimParameter = New ObjectParameter("PostPrim", psPartRecord.PostPrim)
        Else
            PostPrimParameter = New ObjectParameter("PostPrim", GetType(String))
        End If

        Dim PostSecParameter As ObjectParameter
        If psPartRecord.PostSec IsNot Nothing Then
            PostSecParameter = New ObjectParameter("PostSec", psPartRecord.PostSec)
        Else
            PostSecParameter = New ObjectParameter("PostSec", GetType(String))
        End If

        Dim RotatePartParameter As ObjectParameter
        ' RotatePart is always sent. RotateAngle below can still be null, so the flag can be on
        ' while no angle is stored.
        RotatePartParameter = New ObjectParameter("RotatePart", psPartRecord.RotatePart)

        Dim RotateAngleParameter As ObjectParameter
        If psPartRecord.RotateAngle.HasValue Then
            ' An angle of 90 boxes to an Integer 90, the same type as the null fallback, so the
            ' procedure sees an Integer parameter either way. An angle of 0 has a value and is
            ' sent as 0, not as null.
            RotateAngleParameter = New ObjectParameter("RotateAngle", psPartRecord.RotateAngle)
        Else
            ' The null angle is typed Integer, so a missing angle reaches the procedure as an
            ' integer null.
            RotateAngleParameter = New ObjectParameter("RotateAngle", GetType(Integer))
        End If

        Dim PassedPartNameParameter As ObjectParameter
        If psPartRecord.PassedPartName IsNot Nothing Then
            PassedPartNameParameter = New ObjectParameter("PassedPartName", psPartRecord.PassedPartName)
        Else
            PassedPartNameParameter = New ObjectParameter("PassedPartName", GetType(String))
        End If

        ' In sp_PartRecord_Insert, partNum is Nullable(Of Long) with a Long null fallback. Here
        ' PartNum is read straight from the property, with no HasValue test.
        Dim PartNumParameter As ObjectParameter
        ' PartNum has no null branch, so its type always comes from its value.
        PartNumParameter = New ObjectParameter("PartNum", psPartRecord.PartNum)

        Dim OrginXParameter As ObjectParameter
        ' "OrginX", "OrginY" and "OrginZ" are spelled this way in the parameter names as well.
        ' Correcting the spelling in the strings changes the names that are sent.
        If psPartRecord.OrginX IsNot Nothing Then
            OrginXParameter = New ObjectParameter("OrginX", psPartRecord.OrginX)
        Else
            OrginXParameter = New ObjectParameter("OrginX", GetType(String))
        End If

        Dim OrginYParameter As ObjectParameter
        ' Each origin coordinate is tested on its own, so any one of OrginX, OrginY and OrginZ can
        ' be sent as null while the others carry values. No numeric check is made on them here.
        If psPartRecord.OrginY IsNot Nothing Then
            OrginYParameter = New ObjectParameter("OrginY", psPartRecord.OrginY)
        Else
            OrginYParameter = New ObjectParameter("OrginY", GetType(String))
        End If

        Dim OrginZParameter As ObjectParameter
        If psPartRecord.OrginZ IsNot Nothing Then
            OrginZParameter = New ObjectParameter("OrginZ", psPartRecord.OrginZ)
        Else
            OrginZParameter = New ObjectParameter("OrginZ", GetType(String))
        End If

        ' The three UseSec flags come right after the origin fields and before the Inherit flags.
        ' In sp_PartRecord_Insert each of them gets a typed Boolean null when it has no value, and
        ' here each is read straight from the property.
        Dim UseSecKnowParameter As ObjectParameter
        UseSecKnowParameter = New ObjectParameter("UseSecKnow", psPartRecord.UseSecKnow)

        Dim UseSecPostParameter As ObjectParameter
        UseSecPostParameter = New ObjectParameter("UseSecPost", psPartRecord.UseSecPost)

        Dim UseSecDOITParameter As ObjectParameter
        UseSecDOITParameter = New ObjectParameter("UseSecDOIT", psPartRecord.UseSecDOIT)

        ' InheritJobKnw is passed as its own parameter, next to the Inherit flags. This method
        ' does not relate it to KnowDrawPrim or KnowDrawSec.
        Dim InheritJobKnwParameter As ObjectParameter
        InheritJobKnwParameter = New ObjectParameter("InheritJobKnw", psPartRecord.InheritJobKnw)

        Dim StartPointLongParameter As ObjectParameter
        ' StartPointLong is always sent with the type of its current value. There is no null
        ' fallback.
        StartPointLongParameter = New ObjectParameter("StartPointLong", psPartRecord.StartPointLong)

        ' InheritLabelData is sent with no link to the LabelInfo fields. A record can carry both
        ' label text and this flag, and the method passes both unchanged.
        Dim InheritLabelDataParameter As ObjectParameter
        InheritLabelDataParameter = New ObjectParameter("InheritLabelData", psPartRecord.InheritLabelData)

        Dim CNCFileNameComponentParameter As ObjectParameter
        ' CNCFileNameComponent sits between two groups of flags in the call and follows the usual
        ' string null rule. Its text is not checked for characters that may be invalid in file
        ' names.
        If psPartRecord.CNCFileNameComponent IsNot Nothing Then
            CNCFileNameComponentParameter = New ObjectParameter("CNCFileNameComponent", psPartRecord.CNCFileNameComponent)
        Else
            CNCFileNameComponentParameter = New ObjectParameter("CNCFileNameComponent", GetType(String))
        End If

        Dim InheritPrimDOITParameter As ObjectParameter
        ' The six Inherit flags and the three UseSec flags are all sent directly, without null
        ' handling.
        InheritPrimDOITParameter = New ObjectParameter("InheritPrimDOIT", psPartRecord.InheritPrimDOIT)

        Dim InheritPrimKnowParameter As ObjectParameter
        InheritPrimKnowParameter = New ObjectParameter("InheritPrimKnow", psPartRecord.InheritPrimKnow)

        Dim InheritPrimPostParameter As ObjectParameter
        InheritPrimPostParameter = New ObjectParameter("InheritPrimPost", psPartRecord.InheritPrimPost)

        Dim InheritSecDOITParameter As ObjectParameter
        InheritSecDOITParameter = New ObjectParameter("InheritSecDOIT", psPartRecord.InheritSecDOIT)

        Dim InheritSecKnowParameter As ObjectParameter
        InheritSecKnowParameter = New ObjectParameter("InheritSecKnow", psPartRecord.InheritSecKnow)

        Dim InheritSecPostParameter As ObjectParameter
        InheritSecPostParameter = New ObjectParameter("InheritSecPost", psPartRecord.InheritSecPost)

        Dim timesParameter As ObjectParameter
        ' times is a nullable DateTime. When it is empty, the procedure gets a DateTime null.
        If psPartRecord.times.HasValue Then
            ' The stored time is passed exactly as the record holds it. This method never sets
            ' times itself, so an update leaves it at whatever value the caller put on the record.
            timesParameter = New ObjectParameter("times", psPartRecord.times)
        Else
            ' GetType(System.DateTime) here and GetType(Date) in sp_PartRecord_Insert name the
            ' same type, because Date is the Visual Basic keyword for System.DateTime. Both
            ' methods therefore send the same kind of null.
            timesParameter = New ObjectParameter("times", GetType(System.DateTime))
        End If

        Dim ShapeDoneParameter As ObjectParameter
        ' ShapeDone is read straight from the property, like the other flags without a null
        ' branch, and sits between times and LabelInfo5 in the call.
        ShapeDoneParameter = New ObjectParameter("ShapeDone", psPartRecord.ShapeDone)

        Dim LabelInfo5Parameter As ObjectParameter
        ' LabelInfo5 to LabelInfo8 follow times and ShapeDone in the call rather than LabelInfo4.
        ' Each keeps the same string null rule: Nothing becomes a String-typed null.
        If psPartRecord.LabelInfo5 IsNot Nothing Then
            LabelInfo5Parameter = New ObjectParameter("LabelInfo5", psPartRecord.LabelInfo5)
        Else
            LabelInfo5Parameter = New ObjectParameter("LabelInfo5", GetType(String))
        End If

        Dim LabelInfo6Parameter As ObjectParameter
        If psPartRecord.LabelInfo6 IsNot Nothing Then
            LabelInfo6Parameter = New ObjectParameter("LabelInfo6", psPartRecord.LabelInfo6)
        Else
            LabelInfo6Parameter = New ObjectParameter("LabelInfo6", GetType(String))
        End If

        Dim LabelInfo7Parameter As ObjectParameter
        If psPartRecord.LabelInfo7 IsNot Nothing Then
            LabelInfo7Parameter = New ObjectParameter("LabelInfo7", psPartRecord.LabelInfo7)
        Else
            LabelInfo7Parameter = New ObjectParameter("LabelInfo7", GetType(String))
        End If

        Dim LabelInfo8Parameter As ObjectParameter
        If psPartRecord.LabelInfo8 IsNot Nothing Then
            LabelInfo8Parameter = New ObjectParameter("LabelInfo8", psPartRecord.LabelInfo8)
        Else
            LabelInfo8Parameter = New ObjectParameter("LabelInfo8", GetType(String))
        End If

        Dim MaterialIDParameter As ObjectParameter
        ' MaterialID is sent alongside the text PartMaterial set earlier. This method does not
        ' compare the two.
        If psPartRecord.MaterialID.HasValue Then
            ' A MaterialID of 42 boxes to a Long 42, which matches the Long-typed null used when
            ' there is no value. A MaterialID of 0 is a value and is sent as 0.
            MaterialIDParameter = New ObjectParameter("MaterialID", psPartRecord.MaterialID)
        Else
            MaterialIDParameter = New ObjectParameter("MaterialID", GetType(Long))
        End If

        Dim NestPartRotationParameter As ObjectParameter
        If psPartRecord.NestPartRotation IsNot Nothing Then
            ' NestPartRotation is handled as text with a String null, unlike RotateAngle, which is
            ' an Integer. The method neither converts between the two nor checks either one
            ' against RotatePart.
            NestPartRotationParameter = New ObjectParameter("NestPartRotation", psPartRecord.NestPartRotation)
        Else
            NestPartRotationParameter = New ObjectParameter("NestPartRotation", GetType(String))
        End If

        Dim FillerQtyParameter As ObjectParameter
        ' FillerQty's null is typed Long, while Qty above falls back to a String null.
        If psPartRecord.FillerQty.HasValue Then
            ' FillerQty = 3 is sent as a Long 3, and a missing FillerQty as a Long-typed null, so
            ' the procedure sees one type in both cases. A FillerQty of 0 has a value and is sent
            ' as 0.
            FillerQtyParameter = New ObjectParameter("FillerQty", psPartRecord.FillerQty)
        Else
            FillerQtyParameter = New ObjectParameter("FillerQty", GetType(Long))
        End If

        Dim OpenCartControlKeyParameter As ObjectParameter
        If psPartRecord.OpenCartControlKey IsNot Nothing Then
            ' OpenCartControlKey is passed as the record holds it. Like the other string fields,
            ' it becomes a String-typed null only when it is Nothing.
            OpenCartControlKeyParameter = New ObjectParameter("OpenCartControlKey", psPartRecord.OpenCartControlKey)
        Else
            OpenCartControlKeyParameter = New ObjectParameter("OpenCartControlKey", GetType(String))
        End If

        Dim MirrorParameter As ObjectParameter
        ' Mirror is always sent. MirrorType just below can be null independently of it.
        MirrorParameter = New ObjectParameter("Mirror", psPartRecord.Mirror)

        Dim MirrorTypeParameter As ObjectParameter
        If psPartRecord.MirrorType IsNot Nothing Then
            MirrorTypeParameter = New ObjectParameter("MirrorType", psPartRecord.MirrorType)
        Else
            MirrorTypeParameter = New ObjectParameter("MirrorType", GetType(String))
        End If

        Dim ClusterNameParameter As ObjectParameter
        ' The six cluster fields are tested one by one. A cluster name can be sent with a null
        ' location point, normal vector or rotation, and point or vector values travel as whatever
        ' single value the record holds, without being split or parsed here.
        If psPartRecord.ClusterName IsNot Nothing Then
            ClusterNameParameter = New ObjectParameter("ClusterName", psPartRecord.ClusterName)
        Else
            ClusterNameParameter = New ObjectParameter("ClusterName", GetType(String))
        End If

        Dim ClusterLocationPointParameter As ObjectParameter
        If psPartRecord.ClusterLocationPoint IsNot Nothing Then
            ClusterLocationPointParameter = New ObjectParameter("ClusterLocationPoint", psPartRecord.ClusterLocationPoint)
        Else
            ClusterLocationPointParameter = New ObjectParameter("ClusterLocationPoint", GetType(String))
        End If

        Dim ClusterNormalVectorParameter As ObjectParameter
        If psPartRecord.ClusterNormalVector IsNot Nothing Then
            ClusterNormalVectorParameter = New ObjectParameter("ClusterNormalVector", psPartRecord.ClusterNormalVector)
        Else
            ClusterNormalVectorParameter = New ObjectParameter("ClusterNormalVector", GetType(String))
        End If

        Dim ClusterRotationParameter As ObjectParameter
        If psPartRecord.ClusterRotation IsNot Nothing Then
            ClusterRotationParameter = New ObjectParameter("ClusterRotation", psPartRecord.ClusterRotation)
        Else
            ClusterRotationParameter = New ObjectParameter("ClusterRotation", GetType(String))
        End If

        Dim ClusterExpansion1Parameter As ObjectParameter
        If psPartRecord.ClusterExpansion1 IsNot Nothing Then
            ClusterExpansion1Parameter = New ObjectParameter("ClusterExpansion1", psPartRecord.ClusterExpansion1)
        Else
            ClusterExpansion1Parameter = New ObjectParameter("ClusterExpansion1", GetType(String))
        End If

        Dim ClusterExpansion2Parameter As ObjectParameter
        ' ClusterExpansion2 closes the cluster group. OutputToSaw follows it directly, ahead of
        ' the second block of label fields.
        If psPartRecord.ClusterExpansion2 IsNot Nothing Then
            ClusterExpansion2Parameter = New ObjectParameter("ClusterExpansion2", psPartRecord.ClusterExpansion2)
        Else
            ClusterExpansion2Parameter = New ObjectParameter("ClusterExpansion2", GetType(String))
        End If

        Dim OutputToSawParameter As ObjectParameter
        ' OutputToSaw has no null branch, so its value always decides the parameter type.
        OutputToSawParameter = New ObjectParameter("OutputToSaw", psPartRecord.OutputToSaw)

        Dim LabelInfo9Parameter As ObjectParameter
        If psPartRecord.LabelInfo9 IsNot Nothing Then
            LabelInfo9Parameter = New ObjectParameter("LabelInfo9", psPartRecord.LabelInfo9)
        Else
            LabelInfo9Parameter = New ObjectParameter("LabelInfo9", GetType(String))
        End If

        Dim LabelInfo10Parameter As ObjectParameter
        If psPartRecord.LabelInfo10 IsNot Nothing Then
            LabelInfo10Parameter = New ObjectParameter("LabelInfo10", psPartRecord.LabelInfo10)
        Else
            LabelInfo10Parameter = New ObjectParameter("LabelInfo10", GetType(String))
        End If

        Dim LabelInfo11Parameter As ObjectParameter
        ' LabelInfo11 is tested on its own, like the rest of LabelInfo9 to LabelInfo16. Setting it
        ' does not require LabelInfo9 or LabelInfo10 to have text.
        If psPartRecord.LabelInfo11 IsNot Nothing Then
            LabelInfo11Parameter = New ObjectParameter("LabelInfo11", psPartRecord.LabelInfo11)
        Else
            LabelInfo11Parameter = New ObjectParameter("LabelInfo11", GetType(String))
        End If


        ' LabelInfo9 to LabelInfo16 follow the same null pattern as LabelInfo1 to LabelInfo8. They
        ' come last in the call, after the cluster and saw fields, not next to the other label
        ' fields.
        Dim LabelInfo12Parameter As ObjectParameter
        If psPartRecord.LabelInfo12 IsNot Nothing Then
            LabelInfo12Parameter = New ObjectParameter("LabelInfo12", psPartRecord.LabelInfo12)
        Else
            LabelInfo12Parameter = New ObjectParameter("LabelInfo12", GetType(String))
        End If

        Dim LabelInfo13Parameter As ObjectParameter
        If psPartRecord.LabelInfo13 IsNot Nothing Then
            LabelInfo13Parameter = New ObjectParameter("LabelInfo13", psPartRecord.LabelInfo13)
        Else
            LabelInfo13Parameter = New ObjectParameter("LabelInfo13", GetType(String))
        End If

        Dim LabelInfo14Parameter As ObjectParameter
        If psPartRecord.LabelInfo14 IsNot Nothing Then
            LabelInfo14Parameter = New ObjectParameter("LabelInfo14", psPartRecord.LabelInfo14)
        Else
            LabelInfo14Parameter = New ObjectParameter("LabelInfo14", GetType(String))
        End If

        Dim LabelInfo15Parameter As ObjectParameter
        If psPartRecord.LabelInfo15 IsNot Nothing Then
            LabelInfo15Parameter = New ObjectParameter("LabelInfo15", psPartRecord.LabelInfo15)
        Else
            LabelInfo15Parameter = New ObjectParameter("LabelInfo15", GetType(String))
        End If

        Dim LabelInfo16Parameter As ObjectParameter
        ' LabelInfo16 is the last of the 82 blocks and also the last argument of
        ' sp_PartRecord_Insert, so both methods end on the same field.
        If psPartRecord.LabelInfo16 IsNot Nothing Then
            LabelInfo16Parameter = New ObjectParameter("LabelInfo16", psPartRecord.LabelInfo16)
        Else
            ' Once this branch runs, each of the 82 variables has been assigned on one path or the
            ' other, so none of them reaches the call list still holding Nothing.
            LabelInfo16Parameter = New ObjectParameter("LabelInfo16", GetType(String))
        End If

        ' ObjectAdapter must be set before this runs, or this line throws. All 82 parameters go
        ' out on every call; none is left out because it is unchanged. A parameter declared above
        ' but missing from this list is never sent, so a new field needs both a declaration and an
        ' entry here. The returned Integer is the row count that ExecuteFunction reports for the
        ' procedure.
        Return ObjectAdapter.ExecuteFunction("sp_PartRecord_Update",
            PartGUIDParameter,
            JobGUIDParameter,
            PartNameParameter,
            PartMaterialParameter,
            XDimParameter,
            YDimParameter,
            ZDimParameter,
            QtyParameter,
            DescriptionParameter,
            IgnorePanelParameter,
            BacksideParameter,
            LabelInfo1Parameter,
            LabelInfo2Parameter,
            LabelInfo3Parameter,
            LabelInfo4Parameter,
            CabVisOrCbwareParameter,
            ManualOrginParameter,
            Expansion3Parameter,
            Expansion4Parameter,
            Expansion5Parameter,
            Expansion6Parameter,
            Expansion7Parameter,
            Expansion8Parameter,
            Expansion9Parameter,
            Expansion10Parameter,
            NumberOfVarsParameter,
            PartTypeParameter,
            IsAssemblyParameter,
            AssemblyGUIDParameter,
            DOITFilePrimaryParameter,
            DOITFileSEcondaryParameter,
            KnowDrawPrimParameter,
            KnowDrawSecParameter,
            PostPrimParameter,
            PostSecParameter,
            RotatePartParameter,
            RotateAngleParameter,
            PassedPartNameParameter,
            PartNumParameter,
            OrginXParameter,
            OrginYParameter,
            OrginZParameter,
            UseSecKnowParameter,
            UseSecPostParameter,
            UseSecDOITParameter,
            InheritJobKnwParameter,
            StartPointLongParameter,
            InheritLabelDataParameter,
            CNCFileNameComponentParameter,
            InheritPrimDOITParameter,
            InheritPrimKnowParameter,
            InheritPrimPostParameter,
            InheritSecDOITParameter,
            InheritSecKnowParameter,
            InheritSecPostParameter,
            timesParameter,
            ShapeDoneParameter,
            LabelInfo5Parameter,
            LabelInfo6Parameter,
            LabelInfo7Parameter,
            LabelInfo8Parameter,
            MaterialIDParameter,
            NestPartRotationParameter,
            FillerQtyParameter,
            OpenCartControlKeyParameter,
            MirrorParameter,
            MirrorTypeParameter,
            ClusterNameParameter,
            ClusterLocationPointParameter,
            ClusterNormalVectorParameter,
            ClusterRotationParameter,
            ClusterExpansion1Parameter,
            ClusterExpansion2Parameter,
            OutputToSawParameter,
            LabelInfo9Parameter,
            LabelInfo10Parameter,
            LabelInfo11Parameter,
            LabelInfo12Parameter,
            LabelInfo13Parameter,
            LabelInfo14Parameter,
            LabelInfo15Parameter,
            LabelInfo16Parameter
            )
    End Function
    '--------------------------------------
End Class
