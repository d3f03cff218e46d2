' Wraps five stored procedures as methods on the Entity Framework context: one writes a full part
' record, one applies a single new root value to part records, and three delete scrap rows by ID,
' material code or material ID. Each method turns its arguments into named ObjectParameter
' objects, sending Nothing as a typed database NULL, then passes them to
' ObjectContext.ExecuteFunction, which runs the procedure at once and returns the integer it
' reports. The methods share no fields and need no call order, but they share the context's
' connection. Because these calls bypass change tracking, entities already loaded in this context
' do not see the database changes until they are queried again.
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Updates one part record by calling sp_PartRecord_Update with one named parameter per
    ''' argument. Values are not checked, converted or trimmed here: numbers, dimensions and
    ''' coordinates held as String go to the database as text, and any range or format rules live in
    ''' the procedure. A String argument becomes NULL only when it is Nothing, and a Nullable
    ''' argument only when it has no value. The method is Overridable, so a derived context can
    ''' replace the database call.
    ''' </summary>
    Public Overridable Function sp_PartRecord_Update(partGUID As String, jobGUID As String, partName As String, partMaterial As String, xDim As String, yDim As String, zDim As String, qty As String, description As String, ignorePanel As Nullable(Of Boolean), backside As String, labelInfo1 As String, labelInfo2 As String, labelInfo3 As String, labelInfo4 As String, cabVisOrCbware As String, manualOrgin As String, expansion3 As String, expansion4 As String, expansion5 As String, expansion6 As String, expansion7 As String, expansion8 As String, expansion9 As String, expansion10 As String, numberOfVars As Nullable(Of Long), partType As String, isAssembly As Nullable(Of Boolean), assemblyGUID As String, dOITFilePrimary As String, dOITFileSEcondary As String, knowDrawPrim As String, knowDrawSec As String, postPrim As String, postSec As String, rotatePart As Nullable(Of Boolean), rotateAngle As Nullable(Of Integer), passedPartName As String, partNum As Nullable(Of Long), orginX As String, orginY As String, orginZ As String, useSecKnow As Nullable(Of Boolean), useSecPost As Nullable(Of Boolean), useSecDOIT As Nullable(Of Boolean), inheritJobKnw As Nullable(Of Boolean), startPointLong As Nullable(Of Boolean), inheritLabelData As Nullable(Of Boolean), cNCFileNameComponent As String, inheritPrimDOIT As Nullable(Of Boolean), inheritPrimKnow As Nullable(Of Boolean), inheritPrimPost As Nullable(Of Boolean), inheritSecDOIT As Nullable(Of Boolean), inheritSecKnow As Nullable(Of Boolean), inheritSecPost As Nullable(Of Boolean), times As Nullable(Of Date), shapeDone As Nullable(Of Boolean), labelInfo5 As String, labelInfo6 As String, labelInfo7 As String, labelInfo8 As String, materialID As Nullable(Of Long), nestPartRotation As String, fillerQty As Nullable(Of Long), openCartControlKey As String, mirror As Nullable(Of Boolean), mirrorType As String, clusterName As String, clusterLocationPoint As String, clusterNormalVector As String, clusterRotation As String, clusterExpansion1 As String, clusterExpansion2 As String, outputToSaw As Nullable(Of Boolean), labelInfo9 As String, labelInfo10 As String, labelInfo11 As String, labelInfo12 As String, labelInfo13 As String, labelInfo14 As String, labelInfo15 As String, labelInfo16 As String) As Integer
        ' Each argument follows the same two-branch pattern: build the parameter with the value
        ' when one is present, otherwise build it with a type only. The parameter stays in the
        ' list either way, so the procedure always receives a PartGUID entry.
        Dim partGUIDParameter As ObjectParameter
        If partGUID IsNot Nothing Then
            ' The name string, not the local variable name, is what binds to the procedure's
            ' parameter, so renaming it here without changing the function import would break the
            ' mapping.
            partGUIDParameter = New ObjectParameter("PartGUID", partGUID)
        Else
            ' A parameter built from a type alone has no value, so it reaches the procedure as
            ' NULL. The String type still tells Entity Framework what kind of NULL to send, which
            ' it cannot work out from Nothing.
            partGUIDParameter = New ObjectParameter("PartGUID", GetType(String))
        End If

        Dim jobGUIDParameter As ObjectParameter
        If jobGUID IsNot Nothing Then
            ' JobGUID is handled exactly like PartGUID: a GUID held as text, forwarded unchanged.
            ' A malformed string is not rejected here and only fails, if at all, inside the
            ' procedure.
            jobGUIDParameter = New ObjectParameter("JobGUID", jobGUID)
        Else
            jobGUIDParameter = New ObjectParameter("JobGUID", GetType(String))
        End If

        Dim partNameParameter As ObjectParameter
        If partName IsNot Nothing Then
            partNameParameter = New ObjectParameter("PartName", partName)
        Else
            partNameParameter = New ObjectParameter("PartName", GetType(String))
        End If

        Dim partMaterialParameter As ObjectParameter
        If partMaterial IsNot Nothing Then
            partMaterialParameter = New ObjectParameter("PartMaterial", partMaterial)
        Else
            partMaterialParameter = New ObjectParameter("PartMaterial", GetType(String))
        End If

        ' The three dimensions are strings, so a caller passing "600.5" or "600,5" sends that
        ' exact text. Any parsing, and any culture-dependent decimal separator, is left to the
        ' procedure.
        Dim xDimParameter As ObjectParameter
        If xDim IsNot Nothing Then
            xDimParameter = New ObjectParameter("XDim", xDim)
        Else
            xDimParameter = New ObjectParameter("XDim", GetType(String))
        End If

        Dim yDimParameter As ObjectParameter
        If yDim IsNot Nothing Then
            yDimParameter = New ObjectParameter("YDim", yDim)
        Else
            yDimParameter = New ObjectParameter("YDim", GetType(String))
        End If

        Dim zDimParameter As ObjectParameter
        If zDim IsNot Nothing Then
            zDimParameter = New ObjectParameter("ZDim", zDim)
        Else
            zDimParameter = New ObjectParameter("ZDim", GetType(String))
        End If

        ' Qty is also text. An empty string is not Nothing, so it is sent as a value rather than
        ' NULL, and the procedure sees a different input in the two cases.
        Dim qtyParameter As ObjectParameter
        If qty IsNot Nothing Then
            qtyParameter = New ObjectParameter("Qty", qty)
        Else
            qtyParameter = New ObjectParameter("Qty", GetType(String))
        End If

        Dim descriptionParameter As ObjectParameter
        If description IsNot Nothing Then
            descriptionParameter = New ObjectParameter("Description", description)
        Else
            descriptionParameter = New ObjectParameter("Description", GetType(String))
        End If

        ' Nullable Boolean arguments are tested with HasValue instead of IsNot Nothing. False has
        ' a value, so False is sent as a real bit, while an argument with no value becomes NULL.
        Dim ignorePanelParameter As ObjectParameter
        If ignorePanel.HasValue Then
            ' Passing the Nullable itself works because, when HasValue is true, boxing it yields
            ' the underlying Boolean, so the parameter carries a plain True or False.
            ignorePanelParameter = New ObjectParameter("IgnorePanel", ignorePanel)
        Else
            ' GetType(Boolean), not a Nullable type, is given for the empty case; the parameter
            ' still holds no value and goes out as NULL.
            ignorePanelParameter = New ObjectParameter("IgnorePanel", GetType(Boolean))
        End If

        Dim backsideParameter As ObjectParameter
        If backside IsNot Nothing Then
            backsideParameter = New ObjectParameter("Backside", backside)
        Else
            backsideParameter = New ObjectParameter("Backside", GetType(String))
        End If

        ' LabelInfo1 to LabelInfo4 are handled here, and LabelInfo5 onward appear later in the
        ' same pattern. The order of these blocks does not affect binding, because ExecuteFunction
        ' matches parameters by their name strings.
        Dim labelInfo1Parameter As ObjectParameter
        If labelInfo1 IsNot Nothing Then
            labelInfo1Parameter = New ObjectParameter("LabelInfo1", labelInfo1)
        Else
            labelInfo1Parameter = New ObjectParameter("LabelInfo1", GetType(String))
        End If

        Dim labelInfo2Parameter As ObjectParameter
        If labelInfo2 IsNot Nothing Then
            labelInfo2Parameter = New ObjectParameter("LabelInfo2", labelInfo2)
        Else
            labelInfo2Parameter = New ObjectParameter("LabelInfo2", GetType(String))
        End If

        Dim labelInfo3Parameter As ObjectParameter
        If labelInfo3 IsNot Nothing Then
            labelInfo3Parameter = New ObjectParameter("LabelInfo3", labelInfo3)
        Else
            labelInfo3Parameter = New ObjectParameter("LabelInfo3", GetType(String))
        End If

        Dim labelInfo4Parameter As ObjectParameter
        If labelInfo4 IsNot Nothing Then
            labelInfo4Parameter = New ObjectParameter("LabelInfo4", labelInfo4)
        Else
            labelInfo4Parameter = New ObjectParameter("LabelInfo4", GetType(String))
        End If

        Dim cabVisOrCbwareParameter As ObjectParameter
        If cabVisOrCbware IsNot Nothing Then
            cabVisOrCbwareParameter = New ObjectParameter("CabVisOrCbware", cabVisOrCbware)
        Else
            cabVisOrCbwareParameter = New ObjectParameter("CabVisOrCbware", GetType(String))
        End If

        ' Parameter names such as ManualOrgin and OrginX must be kept exactly as written, because
        ' they have to match the names declared for the function import.
        Dim manualOrginParameter As ObjectParameter
        If manualOrgin IsNot Nothing Then
            manualOrginParameter = New ObjectParameter("ManualOrgin", manualOrgin)
        Else
            manualOrginParameter = New ObjectParameter("ManualOrgin", GetType(String))
        End If

        ' The expansion arguments are a run of independent strings, Expansion3 to Expansion10,
        ' each sent as its own parameter with its own NULL handling.
        Dim expansion3Parameter As ObjectParameter
        If expansion3 IsNot Nothing Then
            expansion3Parameter = New ObjectParameter("Expansion3", expansion3)
        Else
            expansion3Parameter = New ObjectParameter("Expansion3", GetType(String))
        End If

        Dim expansion4Parameter As ObjectParameter
        If expansion4 IsNot Nothing Then
            expansion4Parameter = New ObjectParameter("Expansion4", expansion4)
        Else
            expansion4Parameter = New ObjectParameter("Expansion4", GetType(String))
        End If

        Dim expansion5Parameter As ObjectParameter
        If expansion5 IsNot Nothing Then
            expansion5Parameter = New ObjectParameter("Expansion5", expansion5)
        Else
            expansion5Parameter = New ObjectParameter("Expansion5", GetType(String))
        End If

        Dim expansion6Parameter As ObjectParameter
        If expansion6 IsNot Nothing Then
            expansion6Parameter = New ObjectParameter("Expansion6", expansion6)
        Else
            expansion6Parameter = New ObjectParameter("Expansion6", GetType(String))
        End If

        Dim expansion7Parameter As ObjectParameter
        If expansion7 IsNot Nothing Then
            expansion7Parameter = New ObjectParameter("Expansion7", expansion7)
        Else
            expansion7Parameter = New ObjectParameter("Expansion7", GetType(String))
        End If

        Dim expansion8Parameter As ObjectParameter
        If expansion8 IsNot Nothing Then
            expansion8Parameter = New ObjectParameter("Expansion8", expansion8)
        Else
            expansion8Parameter = New ObjectParameter("Expansion8", GetType(String))
        End If

        Dim expansion9Parameter As ObjectParameter
        If expansion9 IsNot Nothing Then
            expansion9Parameter = New ObjectParameter("Expansion9", expansion9)
        Else
            expansion9Parameter = New ObjectParameter("Expansion9", GetType(String))
        End If

        Dim expansion10Parameter As ObjectParameter
        If expansion10 IsNot Nothing Then
            expansion10Parameter = New ObjectParameter("Expansion10", expansion10)
        Else
            expansion10Parameter = New ObjectParameter("Expansion10", GetType(String))
        End If

        ' NumberOfVars is a Long. A value of 0 has HasValue true and is sent as 0; only an
        ' argument with no value becomes NULL.
        Dim numberOfVarsParameter As ObjectParameter
        If numberOfVars.HasValue Then
            numberOfVarsParameter = New ObjectParameter("NumberOfVars", numberOfVars)
        Else
            numberOfVarsParameter = New ObjectParameter("NumberOfVars", GetType(Long))
        End If

        Dim partTypeParameter As ObjectParameter
        If partType IsNot Nothing Then
            partTypeParameter = New ObjectParameter("PartType", partType)
        Else
            partTypeParameter = New ObjectParameter("PartType", GetType(String))
        End If

        Dim isAssemblyParameter As ObjectParameter
        If isAssembly.HasValue Then
            isAssemblyParameter = New ObjectParameter("IsAssembly", isAssembly)
        Else
            isAssemblyParameter = New ObjectParameter("IsAssembly", GetType(Boolean))
        End If

        ' AssemblyGUID is sent whatever IsAssembly holds, since no pairing between the two is
        ' checked here. For example, IsAssembly False with an AssemblyGUID string sends both
        ' values as given.
        Dim assemblyGUIDParameter As ObjectParameter
        If assemblyGUID IsNot Nothing Then
            assemblyGUIDParameter = New ObjectParameter("AssemblyGUID", assemblyGUID)
        Else
            assemblyGUIDParameter = New ObjectParameter("AssemblyGUID", GetType(String))
        End If

        Dim dOITFilePrimaryParameter As ObjectParameter
        If dOITFilePrimary IsNot Nothing Then
            dOITFilePrimaryParameter = New ObjectParameter("DOITFilePrimary", dOITFilePrimary)
        Else
            dOITFilePrimaryParameter = New ObjectParameter("DOITFilePrimary", GetType(String))
        End If

        ' The mixed-case name DOITFileSEcondary is the parameter name that is sent, so it must
        ' stay spelled as it is to keep the binding.
        Dim dOITFileSEcondaryParameter As ObjectParameter
        If dOITFileSEcondary IsNot Nothing Then
            dOITFileSEcondaryParameter = New ObjectParameter("DOITFileSEcondary", dOITFileSEcondary)
        Else
            dOITFileSEcondaryParameter = New ObjectParameter("DOITFileSEcondary", GetType(String))
        End If

        Dim knowDrawPrimParameter As ObjectParameter
        If knowDrawPrim IsNot Nothing Then
            knowDrawPrimParameter = New ObjectParameter("KnowDrawPrim", knowDrawPrim)
        Else
            knowDrawPrimParameter = New ObjectParameter("KnowDrawPrim", GetType(String))
        End If

        Dim knowDrawSecParameter As ObjectParameter
        If knowDrawSec IsNot Nothing Then
            knowDrawSecParameter = New ObjectParameter("KnowDrawSec", knowDrawSec)
        Else
            knowDrawSecParameter = New ObjectParameter("KnowDrawSec", GetType(String))
        End If

        Dim postPrimParameter As ObjectParameter
        If postPrim IsNot Nothing Then
            postPrimParameter = New ObjectParameter("PostPrim", postPrim)
        Else
            postPrimParameter = New ObjectParameter("PostPrim", GetType(String))
        End If

        Dim postSecParameter As ObjectParameter
        If postSec IsNot Nothing Then
            postSecParameter = New ObjectParameter("PostSec", postSec)
        Else
            postSecParameter = New ObjectParameter("PostSec", GetType(String))
        End If

        Dim rotatePartParameter As ObjectParameter
        If rotatePart.HasValue Then
            rotatePartParameter = New ObjectParameter("RotatePart", rotatePart)
        Else
            rotatePartParameter = New ObjectParameter("RotatePart", GetType(Boolean))
        End If

        ' RotateAngle is an Integer and is not checked against any range. For example, 450 or -90
        ' is passed through unchanged, and a missing value becomes NULL.
        Dim rotateAngleParameter As ObjectParameter
        If rotateAngle.HasValue Then
            rotateAngleParameter = New ObjectParameter("RotateAngle", rotateAngle)
        Else
            rotateAngleParameter = New ObjectParameter("RotateAngle", GetType(Integer))
        End If

        Dim passedPartNameParameter As ObjectParameter
        If passedPartName IsNot Nothing Then
            passedPartNameParameter = New ObjectParameter("PassedPartName", passedPartName)
        Else
            passedPartNameParameter = New ObjectParameter("PassedPartName", GetType(String))
        End If

        ' PartNum and PassedPartName are separate parameters; nothing here derives one from the
        ' other or from PartName.
        Dim partNumParameter As ObjectParameter
        If partNum.HasValue Then
            partNumParameter = New ObjectParameter("PartNum", partNum)
        Else
            partNumParameter = New ObjectParameter("PartNum", GetType(Long))
        End If

        ' The three origin coordinates are strings, like the dimensions, so their number format is
        ' whatever the caller produced.
        Dim orginXParameter As ObjectParameter
        If orginX IsNot Nothing Then
            orginXParameter = New ObjectParameter("OrginX", orginX)
        Else
            orginXParameter = New ObjectParameter("OrginX", GetType(String))
        End If

        Dim orginYParameter As ObjectParameter
        If orginY IsNot Nothing Then
            orginYParameter = New ObjectParameter("OrginY", orginY)
        Else
            orginYParameter = New ObjectParameter("OrginY", GetType(String))
        End If

        Dim orginZParameter As ObjectParameter
        If orginZ IsNot Nothing Then
            orginZParameter = New ObjectParameter("OrginZ", orginZ)
        Else
            orginZParameter = New ObjectParameter("OrginZ", GetType(String))
        End If

        ' The UseSec and Inherit flags are each sent on their own. No rule between them, such as a
        ' primary and a secondary option excluding each other, is enforced here.
        Dim useSecKnowParameter As ObjectParameter
        If useSecKnow.HasValue Then
            useSecKnowParameter = New ObjectParameter("UseSecKnow", useSecKnow)
        Else
            useSecKnowParameter = New ObjectParameter("UseSecKnow", GetType(Boolean))
        End If

        Dim useSecPostParameter As ObjectParameter
        If useSecPost.HasValue Then
            useSecPostParameter = New ObjectParameter("UseSecPost", useSecPost)
        Else
            useSecPostParameter = New ObjectParameter("UseSecPost", GetType(Boolean))
        End If

        Dim useSecDOITParameter As ObjectParameter
        If useSecDOIT.HasValue Then
            useSecDOITParameter = New ObjectParameter("UseSecDOIT", useSecDOIT)
        Else
            useSecDOITParameter = New ObjectParameter("UseSecDOIT", GetType(Boolean))
        End If

        Dim inheritJobKnwParameter As ObjectParameter
        If inheritJobKnw.HasValue Then
            inheritJobKnwParameter = New ObjectParameter("InheritJobKnw", inheritJobKnw)
        Else
            inheritJobKnwParameter = New ObjectParameter("InheritJobKnw", GetType(Boolean))
        End If

        Dim startPointLongParameter As ObjectParameter
        If startPointLong.HasValue Then
            startPointLongParameter = New ObjectParameter("StartPointLong", startPointLong)
        Else
            startPointLongParameter = New ObjectParameter("StartPointLong", GetType(Boolean))
        End If

        Dim inheritLabelDataParameter As ObjectParameter
        If inheritLabelData.HasValue Then
            inheritLabelDataParameter = New ObjectParameter("InheritLabelData", inheritLabelData)
        Else
            inheritLabelDataParameter = New ObjectParameter("InheritLabelData", GetType(Boolean))
        End If

        Dim cNCFileNameComponentParameter As ObjectParameter
        If cNCFileNameComponent IsNot Nothing Then
            cNCFileNameComponentParameter = New ObjectParameter("CNCFileNameComponent", cNCFileNameComponent)
        Else
            cNCFileNameComponentParameter = New ObjectParameter("CNCFileNameComponent", GetType(String))
        End If

        Dim inheritPrimDOITParameter As ObjectParameter
        If inheritPrimDOIT.HasValue Then
            inheritPrimDOITParameter = New ObjectParameter("InheritPrimDOIT", inheritPrimDOIT)
        Else
            inheritPrimDOITParameter = New ObjectParameter("InheritPrimDOIT", GetType(Boolean))
        End If

        Dim inheritPrimKnowParameter As ObjectParameter
        If inheritPrimKnow.HasValue Then
            inheritPrimKnowParameter = New ObjectParameter("InheritPrimKnow", inheritPrimKnow)
        Else
            inheritPrimKnowParameter = New ObjectParameter("InheritPrimKnow", GetType(Boolean))
        End If

        Dim inheritPrimPostParameter As ObjectParameter
        If inheritPrimPost.HasValue Then
            inheritPrimPostParameter = New ObjectParameter("InheritPrimPost", inheritPrimPost)
        Else
            inheritPrimPostParameter = New ObjectParameter("InheritPrimPost", GetType(Boolean))
        End If

        Dim inheritSecDOITParameter As ObjectParameter
        If inheritSecDOIT.HasValue Then
            inheritSecDOITParameter = New ObjectParameter("InheritSecDOIT", inheritSecDOIT)
        Else
            inheritSecDOITParameter = New ObjectParameter("InheritSecDOIT", GetType(Boolean))
        End If

        Dim inheritSecKnowParameter As ObjectParameter
        If inheritSecKnow.HasValue Then
            inheritSecKnowParameter = New ObjectParameter("InheritSecKnow", inheritSecKnow)
        Else
            inheritSecKnowParameter = New ObjectParameter("InheritSecKnow", GetType(Boolean))
        End If

        Dim inheritSecPostParameter As ObjectParameter
        If inheritSecPost.HasValue Then
            inheritSecPostParameter = New ObjectParameter("InheritSecPost", inheritSecPost)
        Else
            inheritSecPostParameter = New ObjectParameter("InheritSecPost", GetType(Boolean))
        End If

        ' The parameter name here is lowercase "times", unlike the others, and it must stay that
        ' way to match the import. A Date with a value is sent as given, with no time zone
        ' conversion.
        Dim timesParameter As ObjectParameter
        If times.HasValue Then
            timesParameter = New ObjectParameter("times", times)
        Else
            timesParameter = New ObjectParameter("times", GetType(Date))
        End If

        Dim shapeDoneParameter As ObjectParameter
        If shapeDone.HasValue Then
            shapeDoneParameter = New ObjectParameter("ShapeDone", shapeDone)
        Else
            shapeDoneParameter = New ObjectParameter("ShapeDone", GetType(Boolean))
        End If

        Dim labelInfo5Parameter As ObjectParameter
        If labelInfo5 IsNot Nothing Then
            labelInfo5Parameter = New ObjectParameter("LabelInfo5", labelInfo5)
        Else
            labelInfo5Parameter = New ObjectParameter("LabelInfo5", GetType(String))
        End If

        Dim labelInfo6Parameter As ObjectParameter
        If labelInfo6 IsNot Nothing Then
            labelInfo6Parameter = New ObjectParameter("LabelInfo6", labelInfo6)
        Else
            labelInfo6Parameter = New ObjectParameter("LabelInfo6", GetType(String))
        End If

        Dim labelInfo7Parameter As ObjectParameter
        If labelInfo7 IsNot Nothing Then
            labelInfo7Parameter = New ObjectParameter("LabelInfo7", labelInfo7)
        Else
            labelInfo7Parameter = New ObjectParameter("LabelInfo7", GetType(String))
        End If

        Dim labelInfo8Parameter As ObjectParameter
        If labelInfo8 IsNot Nothing Then
            labelInfo8Parameter = New ObjectParameter("LabelInfo8", labelInfo8)
        Else
            labelInfo8Parameter = New ObjectParameter("LabelInfo8", GetType(String))
        End If

        ' MaterialID is a Long here, whereas PartMaterial earlier is a String. The two are sent
        ' independently and are not cross-checked.
        Dim materialIDParameter As ObjectParameter
        If materialID.HasValue Then
            materialIDParameter = New ObjectParameter("MaterialID", materialID)
        Else
            materialIDParameter = New ObjectParameter("MaterialID", GetType(Long))
        End If

        Dim nestPartRotationParameter As ObjectParameter
        If nestPartRotation IsNot Nothing Then
            nestPartRotationParameter = New ObjectParameter("NestPartRotation", nestPartRotation)
        Else
            nestPartRotationParameter = New ObjectParameter("NestPartRotation", GetType(String))
        End If

        ' FillerQty, like NumberOfVars, sends 0 as a real value. Only an argument with no value
        ' becomes NULL, which the procedure may treat differently from 0.
        Dim fillerQtyParameter As ObjectParameter
        If fillerQty.HasValue Then
            fillerQtyParameter = New ObjectParameter("FillerQty", fillerQty)
        Else
            fillerQtyParameter = New ObjectParameter("FillerQty", GetType(Long))
        End If

        Dim openCartControlKeyParameter As ObjectParameter
        If openCartControlKey IsNot Nothing Then
            openCartControlKeyParameter = New ObjectParameter("OpenCartControlKey", openCartControlKey)
        Else
            openCartControlKeyParameter = New ObjectParameter("OpenCartControlKey", GetType(String))
        End If

        ' Mirror False and Mirror with no value are different inputs to the procedure: the first
        ' sends a bit 0, the second sends NULL. MirrorType is sent regardless of Mirror.
        Dim mirrorParameter As ObjectParameter
        If mirror.HasValue Then
            mirrorParameter = New ObjectParameter("Mirror", mirror)
        Else
            mirrorParameter = New ObjectParameter("Mirror", GetType(Boolean))
        End If

        Dim mirrorTypeParameter As ObjectParameter
        If mirrorType IsNot Nothing Then
            mirrorTypeParameter = New ObjectParameter("MirrorType", mirrorType)
        Else
            mirrorTypeParameter = New ObjectParameter("MirrorType", GetType(String))
        End If

        Dim clusterNameParameter As ObjectParameter
        If clusterName IsNot Nothing Then
            clusterNameParameter = New ObjectParameter("ClusterName", clusterName)
        Else
            clusterNameParameter = New ObjectParameter("ClusterName", GetType(String))
        End If

        ' The cluster location, normal vector and rotation are passed as single strings, so any
        ' packing of several numbers into one value is decided by the caller and the procedure.
        Dim clusterLocationPointParameter As ObjectParameter
        If clusterLocationPoint IsNot Nothing Then
            clusterLocationPointParameter = New ObjectParameter("ClusterLocationPoint", clusterLocationPoint)
        Else
            clusterLocationPointParameter = New ObjectParameter("ClusterLocationPoint", GetType(String))
        End If

        Dim clusterNormalVectorParameter As ObjectParameter
        If clusterNormalVector IsNot Nothing Then
            clusterNormalVectorParameter = New ObjectParameter("ClusterNormalVector", clusterNormalVector)
        Else
            clusterNormalVectorParameter = New ObjectParameter("ClusterNormalVector", GetType(String))
        End If

        Dim clusterRotationParameter As ObjectParameter
        If clusterRotation IsNot Nothing Then
            clusterRotationParameter = New ObjectParameter("ClusterRotation", clusterRotation)
        Else
            clusterRotationParameter = New ObjectParameter("ClusterRotation", GetType(String))
        End If

        Dim clusterExpansion1Parameter As ObjectParameter
        If clusterExpansion1 IsNot Nothing Then
            clusterExpansion1Parameter = New ObjectParameter("ClusterExpansion1", clusterExpansion1)
        Else
            clusterExpansion1Parameter = New ObjectParameter("ClusterExpansion1", GetType(String))
        End If

        Dim clusterExpansion2Parameter As ObjectParameter
        If clusterExpansion2 IsNot Nothing Then
            clusterExpansion2Parameter = New ObjectParameter("ClusterExpansion2", clusterExpansion2)
        Else
            clusterExpansion2Parameter = New ObjectParameter("ClusterExpansion2", GetType(String))
        End If

        ' OutputToSaw follows the same Nullable Boolean rule as the other flags, and no other
        ' argument depends on it here.
        Dim outputToSawParameter As ObjectParameter
        If outputToSaw.HasValue Then
            outputToSawParameter = New ObjectParameter("OutputToSaw", outputToSaw)
        Else
            outputToSawParameter = New ObjectParameter("OutputToSaw", GetType(Boolean))
        End If

        ' LabelInfo9 to LabelInfo16 finish the label fields. Their position at the end of the list
        ' does not matter, since binding is by name.
        Dim labelInfo9Parameter As ObjectParameter
        If labelInfo9 IsNot Nothing Then
            labelInfo9Parameter = New ObjectParameter("LabelInfo9", labelInfo9)
        Else
            labelInfo9Parameter = New ObjectParameter("LabelInfo9", GetType(String))
        End If

        Dim labelInfo10Parameter As ObjectParameter
        If labelInfo10 IsNot Nothing Then
            labelInfo10Parameter = New ObjectParameter("LabelInfo10", labelInfo10)
        Else
            labelInfo10Parameter = New ObjectParameter("LabelInfo10", GetType(String))
        End If

        Dim labelInfo11Parameter As ObjectParameter
        If labelInfo11 IsNot Nothing Then
            labelInfo11Parameter = New ObjectParameter("LabelInfo11", labelInfo11)
        Else
            labelInfo11Parameter = New ObjectParameter("LabelInfo11", GetType(String))
        End If

        Dim labelInfo12Parameter As ObjectParameter
        If labelInfo12 IsNot Nothing Then
            labelInfo12Parameter = New ObjectParameter("LabelInfo12", labelInfo12)
        Else
            labelInfo12Parameter = New ObjectParameter("LabelInfo12", GetType(String))
        End If

        Dim labelInfo13Parameter As ObjectParameter
        If labelInfo13 IsNot Nothing Then
            labelInfo13Parameter = New ObjectParameter("LabelInfo13", labelInfo13)
        Else
            labelInfo13Parameter = New ObjectParameter("LabelInfo13", GetType(String))
        End If

        Dim labelInfo14Parameter As ObjectParameter
        If labelInfo14 IsNot Nothing Then
            labelInfo14Parameter = New ObjectParameter("LabelInfo14", labelInfo14)
        Else
            labelInfo14Parameter = New ObjectParameter("LabelInfo14", GetType(String))
        End If

        Dim labelInfo15Parameter As ObjectParameter
        If labelInfo15 IsNot Nothing Then
            labelInfo15Parameter = New ObjectParameter("LabelInfo15", labelInfo15)
        Else
            labelInfo15Parameter = New ObjectParameter("LabelInfo15", GetType(String))
        End If

        Dim labelInfo16Parameter As ObjectParameter
        If labelInfo16 IsNot Nothing Then
            labelInfo16Parameter = New ObjectParameter("LabelInfo16", labelInfo16)
        Else
            labelInfo16Parameter = New ObjectParameter("LabelInfo16", GetType(String))
        End If

        ' IObjectContextAdapter is implemented explicitly by DbContext, so the cast is needed to
        ' reach ObjectContext. ExecuteFunction runs the procedure immediately, outside
        ' SaveChanges, and returns the affected-row count reported by the database. If the
        ' procedure suppresses row counts, that value may not reflect the rows changed. The
        ' unqualified name is resolved in the context's default container, and database errors
        ' surface as exceptions from this call.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_PartRecord_Update", partGUIDParameter, jobGUIDParameter, partNameParameter, partMaterialParameter, xDimParameter, yDimParameter, zDimParameter, qtyParameter, descriptionParameter, ignorePanelParameter, backsideParameter, labelInfo1Parameter, labelInfo2Parameter, labelInfo3Parameter, labelInfo4Parameter, cabVisOrCbwareParameter, manualOrginParameter, expansion3Parameter, expansion4Parameter, expansion5Parameter, expansion6Parameter, expansion7Parameter, expansion8Parameter, expansion9Parameter, expansion10Parameter, numberOfVarsParameter, partTypeParameter, isAssemblyParameter, assemblyGUIDParameter, dOITFilePrimaryParameter, dOITFileSEcondaryParameter, knowDrawPrimParameter, knowDrawSecParameter, postPrimParameter, postSecParameter, rotatePartParameter, rotateAngleParameter, passedPartNameParameter, partNumParameter, orginXParameter, orginYParameter, orginZParameter, useSecKnowParameter, useSecPostParameter, useSecDOITParameter, inheritJobKnwParameter, startPointLongParameter, inheritLabelDataParameter, cNCFileNameComponentParameter, inheritPrimDOITParameter, inheritPrimKnowParameter, inheritPrimPostParameter, inheritSecDOITParameter, inheritSecKnowParameter, inheritSecPostParameter, timesParameter, shapeDoneParameter, labelInfo5Parameter, labelInfo6Parameter, labelInfo7Parameter, labelInfo8Parameter, materialIDParameter, nestPartRotationParameter, fillerQtyParameter, openCartControlKeyParameter, mirrorParameter, mirrorTypeParameter, clusterNameParameter, clusterLocationPointParameter, clusterNormalVectorParameter, clusterRotationParameter, clusterExpansion1Parameter, clusterExpansion2Parameter, outputToSawParameter, labelInfo9Parameter, labelInfo10Parameter, labelInfo11Parameter, labelInfo12Parameter, labelInfo13Parameter, labelInfo14Parameter, labelInfo15Parameter, labelInfo16Parameter)
    End Function

    ''' <summary>
    ''' Calls sp_PartRecord_UpdateDefault with a single text value. How that value is applied to
    ''' part records, and to which rows, is decided entirely by the procedure.
    ''' </summary>
    Public Overridable Function sp_PartRecord_UpdateDefault(newRoot As String) As Integer
        Dim newRootParameter As ObjectParameter
        If newRoot IsNot Nothing Then
            newRootParameter = New ObjectParameter("NewRoot", newRoot)
        Else
            ' When NewRoot is Nothing the procedure still runs, receiving NULL, so a caller that
            ' must not clear or overwrite data has to check the argument before calling.
            newRootParameter = New ObjectParameter("NewRoot", GetType(String))
        End If

        ' The returned integer is the row count reported by the database, which gives the caller
        ' the only sign here of how many records changed.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_PartRecord_UpdateDefault", newRootParameter)
    End Function

    ''' <summary>
    ''' Deletes scrap data through sp_Scrap_DeleteRow, keyed by a single ID. The delete runs
    ''' immediately and does not wait for SaveChanges, so it cannot be undone by discarding pending
    ''' changes in this context.
    ''' </summary>
    Public Overridable Function sp_Scrap_DeleteRow(scrapID As Nullable(Of Long)) As Integer
        Dim scrapIDParameter As ObjectParameter
        If scrapID.HasValue Then
            scrapIDParameter = New ObjectParameter("ScrapID", scrapID)
        Else
            ' An ID with no value still calls the procedure with NULL rather than skipping the
            ' call. What a NULL ID deletes, if anything, depends on the procedure.
            scrapIDParameter = New ObjectParameter("ScrapID", GetType(Long))
        End If

        ' A returned 0 would mean no row was reported as deleted, for example when the ID does not
        ' exist; this method does not treat that as an error.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_Scrap_DeleteRow", scrapIDParameter)
    End Function

    ''' <summary>
    ''' Deletes scrap rows matching a material code and a stock type. The two filters are sent
    ''' together, and either one may go out as NULL independently of the other.
    ''' </summary>
    Public Overridable Function sp_Scrap_DeleteRowByMatCode(materialCode As String, stockType As String) As Integer
        Dim materialCodeParameter As ObjectParameter
        If materialCode IsNot Nothing Then
            materialCodeParameter = New ObjectParameter("MaterialCode", materialCode)
        Else
            materialCodeParameter = New ObjectParameter("MaterialCode", GetType(String))
        End If

        ' StockType is passed as given. A stock type that differs only in case or surrounding
        ' spaces matches or not according to the database's comparison rules, not this code.
        Dim stockTypeParameter As ObjectParameter
        If stockType IsNot Nothing Then
            stockTypeParameter = New ObjectParameter("StockType", stockType)
        Else
            stockTypeParameter = New ObjectParameter("StockType", GetType(String))
        End If

        ' The count returned can exceed one when several scrap rows share the material code and
        ' stock type, since nothing here limits the delete to a single row.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_Scrap_DeleteRowByMatCode", materialCodeParameter, stockTypeParameter)
    End Function

    ''' <summary>
    ''' Same as the delete by material code, but filters on a numeric material ID. Here 0 is a real
    ''' value, while an ID with no value becomes NULL.
    ''' </summary>
    Public Overridable Function sp_Scrap_DeleteRowByMatID(materialID As Nullable(Of Long), stockType As String) As Integer
        Dim materialIDParameter As ObjectParameter
        If materialID.HasValue Then
            materialIDParameter = New ObjectParameter("MaterialID", materialID)
        Else
            materialIDParameter = New ObjectParameter("MaterialID", GetType(Long))
        End If

        Dim stockTypeParameter As ObjectParameter
        If stockType IsNot Nothing Then
            stockTypeParameter = New ObjectParameter("StockType", stockType)
        Else
            stockTypeParameter = New ObjectParameter("StockType", GetType(String))
        End If

        ' The call returns the row count reported by the database, and entities for the deleted
        ' rows that are already tracked by this context stay loaded until the context stops
        ' tracking them.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_Scrap_DeleteRowByMatID", materialIDParameter, stockTypeParameter)
    End Function

End Class
