' Sends the settings held in a JobRecord to a stored procedure named spUpdateJobRecord and returns
' the Integer that the call produces. The class has one method. It reads the properties of the
' record passed in, wraps each one in an Entity Framework ObjectParameter, and passes the whole
' set to ObjectAdapter.ExecuteFunction in the order the parameters are declared. A property that
' can be missing goes one of two ways. A present value is sent as it is, while Nothing or an empty
' nullable becomes a parameter that carries only a type, so the procedure still receives that
' argument as a typed null. Nothing is stored between calls, because the method builds all of its
' parameters as locals from the record it is given.
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
    Inherits System.Data.Entity.DbContext


    ''' <summary>
    ''' Builds one ObjectParameter per JobRecord property, runs the store function through
    ''' ObjectAdapter.ExecuteFunction, and returns that call's Integer to the caller unchanged.
    ''' psJobrecord must not be Nothing. The first statement reads psJobrecord.JobGUID, so a Nothing
    ''' record raises a NullReferenceException before any parameter exists. The method only reads
    ''' the record and never assigns to it. Because it is Overridable, a derived context can replace
    ''' the whole call.
    ''' </summary>
    Public Overridable Function spUpdateJobRecord(psJobrecord As JobRecord) As Integer
        ' Reference-typed properties all follow this pattern. When the value is not Nothing, New
        ' ObjectParameter(name, value) takes its type from the value. When it is Nothing, New
        ' ObjectParameter(name, GetType(String)) has a type and no value. For example, JobGUID =
        ' Nothing produces a String-typed "JobGUID" parameter holding no value, and the argument
        ' is still sent rather than left out.
        Dim JobGUIDParameter As ObjectParameter = If(psJobrecord.JobGUID IsNot Nothing, New ObjectParameter("JobGUID", psJobrecord.JobGUID), New ObjectParameter("JobGUID", GetType(String)))


        ' This uses the same null rule as JobGUID. The string literal is what names the value for
        ' the function, not the local variable name, so "FolderGUID" has to be kept exactly as
        ' spelled when editing this line.
        Dim FolderGUIDParameter As ObjectParameter = If(psJobrecord.FolderGUID IsNot Nothing, New ObjectParameter("FolderGUID", psJobrecord.FolderGUID), New ObjectParameter("FolderGUID", GetType(String)))


        ' JobName is passed through as given. This method does no trimming, length check or
        ' empty-string test, so "" is sent as a value and only Nothing takes the typed-null
        ' branch.
        Dim JobNameParameter As ObjectParameter = If(psJobrecord.JobName IsNot Nothing, New ObjectParameter("JobName", psJobrecord.JobName), New ObjectParameter("JobName", GetType(String)))


        Dim RowHeaderParameter As ObjectParameter = If(psJobrecord.RowHeader IsNot Nothing, New ObjectParameter("RowHeader", psJobrecord.RowHeader), New ObjectParameter("RowHeader", GetType(String)))


        ' Mac2CodeVersion is handled as a plain String with the usual Nothing fallback. Its
        ' contents are not parsed or compared here.
        Dim Mac2CodeVersionParameter As ObjectParameter = If(psJobrecord.Mac2CodeVersion IsNot Nothing, New ObjectParameter("Mac2CodeVersion", psJobrecord.Mac2CodeVersion), New ObjectParameter("Mac2CodeVersion", GetType(String)))


        ' Nullable value properties test HasValue instead of IsNot Nothing. With a value such as
        ' 3, the parameter is built from the nullable and carries 3. With no value, GetType(Long)
        ' gives a Long-typed parameter with no value. The fallback type has to match the
        ' property's underlying type, otherwise the set and unset cases would reach the procedure
        ' with different types.
        Dim NumOfDynamicVarsParameter As ObjectParameter = If(psJobrecord.NumOfDynamicVars.HasValue, New ObjectParameter("NumOfDynamicVars", psJobrecord.NumOfDynamicVars), New ObjectParameter("NumOfDynamicVars", GetType(Long)))


        ' PrimaryDrawing through DOITFile are five String properties, each with its own Nothing
        ' test. Any one of them can be sent as a typed null while the others carry values.
        Dim PrimaryDrawingParameter As ObjectParameter = If(psJobrecord.PrimaryDrawing IsNot Nothing, New ObjectParameter("PrimaryDrawing", psJobrecord.PrimaryDrawing), New ObjectParameter("PrimaryDrawing", GetType(String)))


        Dim PrimaryPostParameter As ObjectParameter = If(psJobrecord.PrimaryPost IsNot Nothing, New ObjectParameter("PrimaryPost", psJobrecord.PrimaryPost), New ObjectParameter("PrimaryPost", GetType(String)))


        Dim SecondaryDrawingParameter As ObjectParameter = If(psJobrecord.SecondaryDrawing IsNot Nothing, New ObjectParameter("SecondaryDrawing", psJobrecord.SecondaryDrawing), New ObjectParameter("SecondaryDrawing", GetType(String)))


        Dim SecondaryPostParameter As ObjectParameter = If(psJobrecord.SecondaryPost IsNot Nothing, New ObjectParameter("SecondaryPost", psJobrecord.SecondaryPost), New ObjectParameter("SecondaryPost", GetType(String)))


        Dim DOITFileParameter As ObjectParameter = If(psJobrecord.DOITFile IsNot Nothing, New ObjectParameter("DOITFile", psJobrecord.DOITFile), New ObjectParameter("DOITFile", GetType(String)))


        ' The property named empty is treated like every other String here. A value is sent as is,
        ' and Nothing becomes a String-typed parameter named "empty" with no value.
        Dim emptyParameter As ObjectParameter = If(psJobrecord.empty IsNot Nothing, New ObjectParameter("empty", psJobrecord.empty), New ObjectParameter("empty", GetType(String)))


        ' This line has no null branch, so the value is wrapped directly and the parameter's type
        ' comes from whatever PrintNest holds. This form relies on the property always having a
        ' value, because only the If(...) lines build a typed null.
        Dim PrintNestParameter As ObjectParameter = New ObjectParameter("PrintNest", psJobrecord.PrintNest)

        ' PrintSingleParts is wrapped directly like PrintNest, with no fallback type.
        Dim PrintSinglePartsParameter As ObjectParameter = New ObjectParameter("PrintSingleParts", psJobrecord.PrintSingleParts)

        ' PartNameRecNum is also wrapped without a HasValue or Nothing test, so its value is sent
        ' exactly as read.
        Dim PartNameRecNumParameter As ObjectParameter = New ObjectParameter("PartNameRecNum", psJobrecord.PartNameRecNum)

        ' The fallback here is Integer, not the Long used for NumOfDynamicVars. MeasurementSystem
        ' = 1 is sent as 1, and an empty value becomes an Integer-typed null.
        Dim MeasurementSystemParameter As ObjectParameter = If(psJobrecord.MeasurementSystem.HasValue, New ObjectParameter("MeasurementSystem", psJobrecord.MeasurementSystem), New ObjectParameter("MeasurementSystem", GetType(Integer)))


        ' NCCodeExtension is a String with the usual Nothing fallback. No leading dot or case is
        ' added or removed here.
        Dim NCCodeExtensionParameter As ObjectParameter = If(psJobrecord.NCCodeExtension IsNot Nothing, New ObjectParameter("NCCodeExtension", psJobrecord.NCCodeExtension), New ObjectParameter("NCCodeExtension", GetType(String)))


        ' PrimaryDrawingScrap and SecondaryDrawingScrap are wrapped directly, unlike
        ' PrimaryDrawing and SecondaryDrawing, which have Nothing tests.
        Dim PrimaryDrawingScrapParameter As ObjectParameter = New ObjectParameter("PrimaryDrawingScrap", psJobrecord.PrimaryDrawingScrap)

        Dim SecondaryDrawingScrapParameter As ObjectParameter = New ObjectParameter("SecondaryDrawingScrap", psJobrecord.SecondaryDrawingScrap)

        ' DefaultACADPrinter and DefaultMaterial are String values with typed-null fallbacks.
        ' Neither is checked against any list before it is sent.
        Dim DefaultACADPrinterParameter As ObjectParameter = If(psJobrecord.DefaultACADPrinter IsNot Nothing, New ObjectParameter("DefaultACADPrinter", psJobrecord.DefaultACADPrinter), New ObjectParameter("DefaultACADPrinter", GetType(String)))


        Dim DefaultMaterialParameter As ObjectParameter = If(psJobrecord.DefaultMaterial IsNot Nothing, New ObjectParameter("DefaultMaterial", psJobrecord.DefaultMaterial), New ObjectParameter("DefaultMaterial", GetType(String)))


        ' Dates use HasValue with a DateTime fallback. The value is forwarded as it stands, and
        ' this method does not convert its kind or time zone.
        Dim DateCreatedParameter As ObjectParameter = If(psJobrecord.DateCreated.HasValue, New ObjectParameter("DateCreated", psJobrecord.DateCreated), New ObjectParameter("DateCreated", GetType(DateTime)))


        ' DateUpdated is taken from the record as given. This method does not set it to the
        ' current time, so a caller that wants a fresh timestamp must set it before calling.
        Dim DateUpdatedParameter As ObjectParameter = If(psJobrecord.DateUpdated.HasValue, New ObjectParameter("DateUpdated", psJobrecord.DateUpdated), New ObjectParameter("DateUpdated", GetType(DateTime)))


        ' DefaultQty uses a Long fallback. A quantity of 5 is sent as 5, and an empty DefaultQty
        ' becomes a Long-typed null instead of 0, so zero and "not set" stay distinct.
        Dim DefaultQtyParameter As ObjectParameter = If(psJobrecord.DefaultQty.HasValue, New ObjectParameter("DefaultQty", psJobrecord.DefaultQty), New ObjectParameter("DefaultQty", GetType(Long)))


        ' NameSpace1 through NameSpace5 are five separate Long parameters, each with its own
        ' HasValue test. Any mix of set and empty values is passed through position by position.
        Dim NameSpace1Parameter As ObjectParameter = If(psJobrecord.NameSpace1.HasValue, New ObjectParameter("NameSpace1", psJobrecord.NameSpace1), New ObjectParameter("NameSpace1", GetType(Long)))


        Dim NameSpace2Parameter As ObjectParameter = If(psJobrecord.NameSpace2.HasValue, New ObjectParameter("NameSpace2", psJobrecord.NameSpace2), New ObjectParameter("NameSpace2", GetType(Long)))


        Dim NameSpace3Parameter As ObjectParameter = If(psJobrecord.NameSpace3.HasValue, New ObjectParameter("NameSpace3", psJobrecord.NameSpace3), New ObjectParameter("NameSpace3", GetType(Long)))


        Dim NameSpace4Parameter As ObjectParameter = If(psJobrecord.NameSpace4.HasValue, New ObjectParameter("NameSpace4", psJobrecord.NameSpace4), New ObjectParameter("NameSpace4", GetType(Long)))


        Dim NameSpace5Parameter As ObjectParameter = If(psJobrecord.NameSpace5.HasValue, New ObjectParameter("NameSpace5", psJobrecord.NameSpace5), New ObjectParameter("NameSpace5", GetType(Long)))


        ' Imported through SaveAnestParts are wrapped without a null test, in the same way as
        ' PrintNest.
        Dim ImportedParameter As ObjectParameter = New ObjectParameter("Imported", psJobrecord.Imported)

        Dim DXFLaserParameter As ObjectParameter = New ObjectParameter("DXFLaser", psJobrecord.DXFLaser)

        Dim DontInventoryScrapParameter As ObjectParameter = New ObjectParameter("DontInventoryScrap", psJobrecord.DontInventoryScrap)

        Dim SaveNestParameter As ObjectParameter = New ObjectParameter("SaveNest", psJobrecord.SaveNest)

        Dim SaveAnestPartsParameter As ObjectParameter = New ObjectParameter("SaveAnestParts", psJobrecord.SaveAnestParts)

        ' Delimiter2 through Delimiter5 are Strings. An empty string "" is not Nothing and is sent
        ' as a value, and only Nothing becomes a typed null.
        Dim Delimiter2Parameter As ObjectParameter = If(psJobrecord.Delimiter2 IsNot Nothing, New ObjectParameter("Delimiter2", psJobrecord.Delimiter2), New ObjectParameter("Delimiter2", GetType(String)))


        Dim Delimiter3Parameter As ObjectParameter = If(psJobrecord.Delimiter3 IsNot Nothing, New ObjectParameter("Delimiter3", psJobrecord.Delimiter3), New ObjectParameter("Delimiter3", GetType(String)))


        Dim Delimiter4Parameter As ObjectParameter = If(psJobrecord.Delimiter4 IsNot Nothing, New ObjectParameter("Delimiter4", psJobrecord.Delimiter4), New ObjectParameter("Delimiter4", GetType(String)))


        Dim Delimiter5Parameter As ObjectParameter = If(psJobrecord.Delimiter5 IsNot Nothing, New ObjectParameter("Delimiter5", psJobrecord.Delimiter5), New ObjectParameter("Delimiter5", GetType(String)))


        ' LabelInfo1 through LabelInfo4 each get their own Nothing test. LabelInfo5 to LabelInfo8
        ' and LabelInfo9 to LabelInfo16 are declared further down and keep those later positions
        ' in the argument list.
        Dim LabelInfo1Parameter As ObjectParameter = If(psJobrecord.LabelInfo1 IsNot Nothing, New ObjectParameter("LabelInfo1", psJobrecord.LabelInfo1), New ObjectParameter("LabelInfo1", GetType(String)))


        Dim LabelInfo2Parameter As ObjectParameter = If(psJobrecord.LabelInfo2 IsNot Nothing, New ObjectParameter("LabelInfo2", psJobrecord.LabelInfo2), New ObjectParameter("LabelInfo2", GetType(String)))


        Dim LabelInfo3Parameter As ObjectParameter = If(psJobrecord.LabelInfo3 IsNot Nothing, New ObjectParameter("LabelInfo3", psJobrecord.LabelInfo3), New ObjectParameter("LabelInfo3", GetType(String)))


        Dim LabelInfo4Parameter As ObjectParameter = If(psJobrecord.LabelInfo4 IsNot Nothing, New ObjectParameter("LabelInfo4", psJobrecord.LabelInfo4), New ObjectParameter("LabelInfo4", GetType(String)))


        ' CNCNameSpace1 through CNCNameSpace5 repeat the NameSpace pattern as five separate Long
        ' slots, each falling back to a Long-typed null on its own.
        Dim CNCNameSpace1Parameter As ObjectParameter = If(psJobrecord.CNCNameSpace1.HasValue, New ObjectParameter("CNCNameSpace1", psJobrecord.CNCNameSpace1), New ObjectParameter("CNCNameSpace1", GetType(Long)))


        Dim CNCNameSpace2Parameter As ObjectParameter = If(psJobrecord.CNCNameSpace2.HasValue, New ObjectParameter("CNCNameSpace2", psJobrecord.CNCNameSpace2), New ObjectParameter("CNCNameSpace2", GetType(Long)))


        Dim CNCNameSpace3Parameter As ObjectParameter = If(psJobrecord.CNCNameSpace3.HasValue, New ObjectParameter("CNCNameSpace3", psJobrecord.CNCNameSpace3), New ObjectParameter("CNCNameSpace3", GetType(Long)))


        Dim CNCNameSpace4Parameter As ObjectParameter = If(psJobrecord.CNCNameSpace4.HasValue, New ObjectParameter("CNCNameSpace4", psJobrecord.CNCNameSpace4), New ObjectParameter("CNCNameSpace4", GetType(Long)))


        Dim CNCNameSpace5Parameter As ObjectParameter = If(psJobrecord.CNCNameSpace5.HasValue, New ObjectParameter("CNCNameSpace5", psJobrecord.CNCNameSpace5), New ObjectParameter("CNCNameSpace5", GetType(Long)))


        ' JobDescription is a String with the standard Nothing fallback. Its length is not limited
        ' here.
        Dim JobDescriptionParameter As ObjectParameter = If(psJobrecord.JobDescription IsNot Nothing, New ObjectParameter("JobDescription", psJobrecord.JobDescription), New ObjectParameter("JobDescription", GetType(String)))


        ' SPCNCNameSpace1 through SPCNCNameSpace5 form a third set of five Long slots. Each one is
        ' tested for HasValue separately.
        Dim SPCNCNameSpace1Parameter As ObjectParameter = If(psJobrecord.SPCNCNameSpace1.HasValue, New ObjectParameter("SPCNCNameSpace1", psJobrecord.SPCNCNameSpace1), New ObjectParameter("SPCNCNameSpace1", GetType(Long)))


        Dim SPCNCNameSpace2Parameter As ObjectParameter = If(psJobrecord.SPCNCNameSpace2.HasValue, New ObjectParameter("SPCNCNameSpace2", psJobrecord.SPCNCNameSpace2), New ObjectParameter("SPCNCNameSpace2", GetType(Long)))


        Dim SPCNCNameSpace3Parameter As ObjectParameter = If(psJobrecord.SPCNCNameSpace3.HasValue, New ObjectParameter("SPCNCNameSpace3", psJobrecord.SPCNCNameSpace3), New ObjectParameter("SPCNCNameSpace3", GetType(Long)))


        Dim SPCNCNameSpace4Parameter As ObjectParameter = If(psJobrecord.SPCNCNameSpace4.HasValue, New ObjectParameter("SPCNCNameSpace4", psJobrecord.SPCNCNameSpace4), New ObjectParameter("SPCNCNameSpace4", GetType(Long)))


        Dim SPCNCNameSpace5Parameter As ObjectParameter = If(psJobrecord.SPCNCNameSpace5.HasValue, New ObjectParameter("SPCNCNameSpace5", psJobrecord.SPCNCNameSpace5), New ObjectParameter("SPCNCNameSpace5", GetType(Long)))


        ' UsePrimaryKnowDrawing through UseAnestDefaults are eight properties wrapped directly
        ' with no null test, so each must always hold a value when this method runs.
        Dim UsePrimaryKnowDrawingParameter As ObjectParameter = New ObjectParameter("UsePrimaryKnowDrawing", psJobrecord.UsePrimaryKnowDrawing)

        Dim UsePrimaryPostParameter As ObjectParameter = New ObjectParameter("UsePrimaryPost", psJobrecord.UsePrimaryPost)

        Dim TemplateParameter As ObjectParameter = New ObjectParameter("Template", psJobrecord.Template)

        Dim SaveGeometryParameter As ObjectParameter = New ObjectParameter("SaveGeometry", psJobrecord.SaveGeometry)

        Dim RepeatedLayoutParameter As ObjectParameter = New ObjectParameter("RepeatedLayout", psJobrecord.RepeatedLayout)

        Dim QtyPrintLabelParameter As ObjectParameter = New ObjectParameter("QtyPrintLabel", psJobrecord.QtyPrintLabel)

        Dim PrintSingleBarCodeParameter As ObjectParameter = New ObjectParameter("PrintSingleBarCode", psJobrecord.PrintSingleBarCode)

        Dim UseAnestDefaultsParameter As ObjectParameter = New ObjectParameter("UseAnestDefaults", psJobrecord.UseAnestDefaults)

        ' SecondShiftName is a String with the usual typed-null fallback.
        Dim SecondShiftNameParameter As ObjectParameter = If(psJobrecord.SecondShiftName IsNot Nothing, New ObjectParameter("SecondShiftName", psJobrecord.SecondShiftName), New ObjectParameter("SecondShiftName", GetType(String)))


        ' PackingDirection is a nullable with a Long fallback. No range check is applied here, so
        ' any value the record holds is forwarded.
        Dim PackingDirectionParameter As ObjectParameter = If(psJobrecord.PackingDirection.HasValue, New ObjectParameter("PackingDirection", psJobrecord.PackingDirection), New ObjectParameter("PackingDirection", GetType(Long)))


        ' NestingStart is sent as a String, and the fallback type is String, so the procedure
        ' receives text whether or not a value is present.
        Dim NestingStartParameter As ObjectParameter = If(psJobrecord.NestingStart IsNot Nothing, New ObjectParameter("NestingStart", psJobrecord.NestingStart), New ObjectParameter("NestingStart", GetType(String)))


        ' LabelParts and LabelRepParts are two separate directly wrapped values. Neither one
        ' depends on the other in this method.
        Dim LabelPartsParameter As ObjectParameter = New ObjectParameter("LabelParts", psJobrecord.LabelParts)

        Dim LabelRepPartsParameter As ObjectParameter = New ObjectParameter("LabelRepParts", psJobrecord.LabelRepParts)

        ' LabelTextSize is held as text. Both branches use String, and no numeric parsing or
        ' validation takes place before the value is sent.
        Dim LabelTextSizeParameter As ObjectParameter = If(psJobrecord.LabelTextSize IsNot Nothing, New ObjectParameter("LabelTextSize", psJobrecord.LabelTextSize), New ObjectParameter("LabelTextSize", GetType(String)))


        ' SummaryReport is wrapped directly, while SummaryTextSize on the next declaration keeps
        ' the String Nothing fallback.
        Dim SummaryReportParameter As ObjectParameter = New ObjectParameter("SummaryReport", psJobrecord.SummaryReport)

        Dim SummaryTextSizeParameter As ObjectParameter = If(psJobrecord.SummaryTextSize IsNot Nothing, New ObjectParameter("SummaryTextSize", psJobrecord.SummaryTextSize), New ObjectParameter("SummaryTextSize", GetType(String)))


        ' Accuracy uses a Long fallback. Further down, AccNDec is a separate Integer-typed value,
        ' and the two are passed independently.
        Dim AccuracyParameter As ObjectParameter = If(psJobrecord.Accuracy.HasValue, New ObjectParameter("Accuracy", psJobrecord.Accuracy), New ObjectParameter("Accuracy", GetType(Long)))


        ' FileFormat is a String with a typed-null fallback. It is not compared against any set of
        ' formats here.
        Dim FileFormatParameter As ObjectParameter = If(psJobrecord.FileFormat IsNot Nothing, New ObjectParameter("FileFormat", psJobrecord.FileFormat), New ObjectParameter("FileFormat", GetType(String)))


        Dim ShapeDoneParameter As ObjectParameter = New ObjectParameter("ShapeDone", psJobrecord.ShapeDone)

        ' SheetOrgin is spelled the same way in both the property and the parameter literal, and
        ' the literal must keep that spelling. The fallback type is Long.
        Dim SheetOrginParameter As ObjectParameter = If(psJobrecord.SheetOrgin.HasValue, New ObjectParameter("SheetOrgin", psJobrecord.SheetOrgin), New ObjectParameter("SheetOrgin", GetType(Long)))


        ' PartShapeDone through Bridge are directly wrapped values with no null handling.
        Dim PartShapeDoneParameter As ObjectParameter = New ObjectParameter("PartShapeDone", psJobrecord.PartShapeDone)

        Dim SheetNumberPersistParameter As ObjectParameter = New ObjectParameter("SheetNumberPersist", psJobrecord.SheetNumberPersist)

        Dim PrintJobReportsParameter As ObjectParameter = New ObjectParameter("PrintJobReports", psJobrecord.PrintJobReports)

        Dim StartPointLongParameter As ObjectParameter = New ObjectParameter("StartPointLong", psJobrecord.StartPointLong)

        Dim BridgeParameter As ObjectParameter = New ObjectParameter("Bridge", psJobrecord.Bridge)

        ' BridgeWidth uses a Decimal fallback. A width of 0.25 is sent as 0.25, and an empty value
        ' becomes a Decimal-typed null, which keeps 0 and "not set" apart.
        Dim BridgeWidthParameter As ObjectParameter = If(psJobrecord.BridgeWidth.HasValue, New ObjectParameter("BridgeWidth", psJobrecord.BridgeWidth), New ObjectParameter("BridgeWidth", GetType(Decimal)))


        ' MinCornerOffset and MinAngle are Decimal nullables. Neither is range-checked or
        ' converted here.
        Dim MinCornerOffsetParameter As ObjectParameter = If(psJobrecord.MinCornerOffset.HasValue, New ObjectParameter("MinCornerOffset", psJobrecord.MinCornerOffset), New ObjectParameter("MinCornerOffset", GetType(Decimal)))


        Dim MinAngleParameter As ObjectParameter = If(psJobrecord.MinAngle.HasValue, New ObjectParameter("MinAngle", psJobrecord.MinAngle), New ObjectParameter("MinAngle", GetType(Decimal)))


        ' MinBridgePerPart is a Long nullable. An empty value becomes a Long-typed null, not a
        ' minimum of zero.
        Dim MinBridgePerPartParameter As ObjectParameter = If(psJobrecord.MinBridgePerPart.HasValue, New ObjectParameter("MinBridgePerPart", psJobrecord.MinBridgePerPart), New ObjectParameter("MinBridgePerPart", GetType(Long)))


        ' CodeAsSinglePart through RenameLayers are five directly wrapped values. This method does
        ' not enforce any combination between them.
        Dim CodeAsSinglePartParameter As ObjectParameter = New ObjectParameter("CodeAsSinglePart", psJobrecord.CodeAsSinglePart)

        Dim NestPartParameter As ObjectParameter = New ObjectParameter("NestPart", psJobrecord.NestPart)

        Dim CommonLineParameter As ObjectParameter = New ObjectParameter("CommonLine", psJobrecord.CommonLine)

        Dim NestAndCodeSinglePartParameter As ObjectParameter = New ObjectParameter("NestAndCodeSinglePart", psJobrecord.NestAndCodeSinglePart)

        Dim RenameLayersParameter As ObjectParameter = New ObjectParameter("RenameLayers", psJobrecord.RenameLayers)

        ' SmallArea uses a Decimal fallback. Similar area and dimension values appear again later
        ' as SMXArea, SMXDimension and the ISML and ISMX values, and each is sent as its own
        ' parameter.
        Dim SmallAreaParameter As ObjectParameter = If(psJobrecord.SmallArea.HasValue, New ObjectParameter("SmallArea", psJobrecord.SmallArea), New ObjectParameter("SmallArea", GetType(Decimal)))


        ' SequenceSort is a Long nullable forwarded as read.
        Dim SequenceSortParameter As ObjectParameter = If(psJobrecord.SequenceSort.HasValue, New ObjectParameter("SequenceSort", psJobrecord.SequenceSort), New ObjectParameter("SequenceSort", GetType(Long)))


        Dim CreateSummaryReportParameter As ObjectParameter = New ObjectParameter("CreateSummaryReport", psJobrecord.CreateSummaryReport)

        ' DefaultFillerQty is a Long nullable handled separately from DefaultQty. Each falls back
        ' to its own typed null.
        Dim DefaultFillerQtyParameter As ObjectParameter = If(psJobrecord.DefaultFillerQty.HasValue, New ObjectParameter("DefaultFillerQty", psJobrecord.DefaultFillerQty), New ObjectParameter("DefaultFillerQty", GetType(Long)))


        ' IsIrregularPart and HasBacksidePart are wrapped directly. BacksideNesting, declared
        ' later, is a separate value and is not derived from HasBacksidePart here.
        Dim IsIrregularPartParameter As ObjectParameter = New ObjectParameter("IsIrregularPart", psJobrecord.IsIrregularPart)

        Dim HasBacksidePartParameter As ObjectParameter = New ObjectParameter("HasBacksidePart", psJobrecord.HasBacksidePart)

        ' LabelInfo5 through LabelInfo8 continue the LabelInfo series with the same String Nothing
        ' rule.
        Dim LabelInfo5Parameter As ObjectParameter = If(psJobrecord.LabelInfo5 IsNot Nothing, New ObjectParameter("LabelInfo5", psJobrecord.LabelInfo5), New ObjectParameter("LabelInfo5", GetType(String)))


        Dim LabelInfo6Parameter As ObjectParameter = If(psJobrecord.LabelInfo6 IsNot Nothing, New ObjectParameter("LabelInfo6", psJobrecord.LabelInfo6), New ObjectParameter("LabelInfo6", GetType(String)))


        Dim LabelInfo7Parameter As ObjectParameter = If(psJobrecord.LabelInfo7 IsNot Nothing, New ObjectParameter("LabelInfo7", psJobrecord.LabelInfo7), New ObjectParameter("LabelInfo7", GetType(String)))


        Dim LabelInfo8Parameter As ObjectParameter = If(psJobrecord.LabelInfo8 IsNot Nothing, New ObjectParameter("LabelInfo8", psJobrecord.LabelInfo8), New ObjectParameter("LabelInfo8", GetType(String)))


        ' AssemblyUseMasterSettings is wrapped directly. AssemblyLabelsInheritSetting further down
        ' is a separate nullable with a Long fallback.
        Dim AssemblyUseMasterSettingsParameter As ObjectParameter = New ObjectParameter("AssemblyUseMasterSettings", psJobrecord.AssemblyUseMasterSettings)

        ' NestHorzSpacing, NestVertSpacing, NestLayoutsPerRow, NestSummaryLocation and
        ' NestSummaryLength are all Strings, including the ones whose names suggest numbers. Both
        ' branches type them as String, so no conversion happens here.
        Dim NestHorzSpacingParameter As ObjectParameter = If(psJobrecord.NestHorzSpacing IsNot Nothing, New ObjectParameter("NestHorzSpacing", psJobrecord.NestHorzSpacing), New ObjectParameter("NestHorzSpacing", GetType(String)))


        Dim NestVertSpacingParameter As ObjectParameter = If(psJobrecord.NestVertSpacing IsNot Nothing, New ObjectParameter("NestVertSpacing", psJobrecord.NestVertSpacing), New ObjectParameter("NestVertSpacing", GetType(String)))


        Dim NestLayoutsPerRowParameter As ObjectParameter = If(psJobrecord.NestLayoutsPerRow IsNot Nothing, New ObjectParameter("NestLayoutsPerRow", psJobrecord.NestLayoutsPerRow), New ObjectParameter("NestLayoutsPerRow", GetType(String)))


        Dim NestSummaryLocationParameter As ObjectParameter = If(psJobrecord.NestSummaryLocation IsNot Nothing, New ObjectParameter("NestSummaryLocation", psJobrecord.NestSummaryLocation), New ObjectParameter("NestSummaryLocation", GetType(String)))


        Dim NestSummaryLengthParameter As ObjectParameter = If(psJobrecord.NestSummaryLength IsNot Nothing, New ObjectParameter("NestSummaryLength", psJobrecord.NestSummaryLength), New ObjectParameter("NestSummaryLength", GetType(String)))


        ' BacksideNesting is wrapped directly without a null test.
        Dim BacksideNestingParameter As ObjectParameter = New ObjectParameter("BacksideNesting", psJobrecord.BacksideNesting)

        ' OpenCartControlCBOKey is forwarded as a String with the standard fallback.
        Dim OpenCartControlCBOKeyParameter As ObjectParameter = If(psJobrecord.OpenCartControlCBOKey IsNot Nothing, New ObjectParameter("OpenCartControlCBOKey", psJobrecord.OpenCartControlCBOKey), New ObjectParameter("OpenCartControlCBOKey", GetType(String)))


        ' AssemblyLabelsInheritSetting is a Long nullable. An empty value becomes a Long-typed
        ' null.
        Dim AssemblyLabelsInheritSettingParameter As ObjectParameter = If(psJobrecord.AssemblyLabelsInheritSetting.HasValue, New ObjectParameter("AssemblyLabelsInheritSetting", psJobrecord.AssemblyLabelsInheritSetting), New ObjectParameter("AssemblyLabelsInheritSetting", GetType(Long)))


        ' IsPartMultiplierEnabled and PartMultiplier are sent as two independent parameters. This
        ' method does not check one against the other, so a multiplier is passed even when the
        ' flag is off.
        Dim IsPartMultiplierEnabledParameter As ObjectParameter = New ObjectParameter("IsPartMultiplierEnabled", psJobrecord.IsPartMultiplierEnabled)

        ' PartMultiplier falls back to an Integer-typed null. For example, PartMultiplier = 2 is
        ' sent as 2, and an empty value is not replaced by 1.
        Dim PartMultiplierParameter As ObjectParameter = If(psJobrecord.PartMultiplier.HasValue, New ObjectParameter("PartMultiplier", psJobrecord.PartMultiplier), New ObjectParameter("PartMultiplier", GetType(Integer)))


        ' DisplayPoint is an Integer nullable. The three IsTextDisplay values after it are wrapped
        ' directly.
        Dim DisplayPointParameter As ObjectParameter = If(psJobrecord.DisplayPoint.HasValue, New ObjectParameter("DisplayPoint", psJobrecord.DisplayPoint), New ObjectParameter("DisplayPoint", GetType(Integer)))


        Dim IsTextDisplayLongEdgeParameter As ObjectParameter = New ObjectParameter("IsTextDisplayLongEdge", psJobrecord.IsTextDisplayLongEdge)

        Dim IsTextDisplayPartRotationParameter As ObjectParameter = New ObjectParameter("IsTextDisplayPartRotation", psJobrecord.IsTextDisplayPartRotation)

        Dim IsTextDisplayReduceScaleParameter As ObjectParameter = New ObjectParameter("IsTextDisplayReduceScale", psJobrecord.IsTextDisplayReduceScale)

        ' ToleranceAngle is a Decimal nullable forwarded with no unit conversion.
        Dim ToleranceAngleParameter As ObjectParameter = If(psJobrecord.ToleranceAngle.HasValue, New ObjectParameter("ToleranceAngle", psJobrecord.ToleranceAngle), New ObjectParameter("ToleranceAngle", GetType(Decimal)))


        ' LengthScaleFactor, WidthScaleFactor and AutoScaleFactor are three separate Decimal
        ' nullables. An empty factor arrives as a typed null, not 1 or 0, because no default is
        ' substituted here.
        Dim LengthScaleFactorParameter As ObjectParameter = If(psJobrecord.LengthScaleFactor.HasValue, New ObjectParameter("LengthScaleFactor", psJobrecord.LengthScaleFactor), New ObjectParameter("LengthScaleFactor", GetType(Decimal)))


        Dim WidthScaleFactorParameter As ObjectParameter = If(psJobrecord.WidthScaleFactor.HasValue, New ObjectParameter("WidthScaleFactor", psJobrecord.WidthScaleFactor), New ObjectParameter("WidthScaleFactor", GetType(Decimal)))


        Dim AutoScaleFactorParameter As ObjectParameter = If(psJobrecord.AutoScaleFactor.HasValue, New ObjectParameter("AutoScaleFactor", psJobrecord.AutoScaleFactor), New ObjectParameter("AutoScaleFactor", GetType(Decimal)))


        ' HorizontalOnly is wrapped directly.
        Dim HorizontalOnlyParameter As ObjectParameter = New ObjectParameter("HorizontalOnly", psJobrecord.HorizontalOnly)

        ' ClusterName, ClusterLocationPoint, ClusterNormalVector and ClusterRotation are whole
        ' Strings. Any structure inside them is not split or validated in this method.
        Dim ClusterNameParameter As ObjectParameter = If(psJobrecord.ClusterName IsNot Nothing, New ObjectParameter("ClusterName", psJobrecord.ClusterName), New ObjectParameter("ClusterName", GetType(String)))


        Dim ClusterLocationPointParameter As ObjectParameter = If(psJobrecord.ClusterLocationPoint IsNot Nothing, New ObjectParameter("ClusterLocationPoint", psJobrecord.ClusterLocationPoint), New ObjectParameter("ClusterLocationPoint", GetType(String)))


        Dim ClusterNormalVectorParameter As ObjectParameter = If(psJobrecord.ClusterNormalVector IsNot Nothing, New ObjectParameter("ClusterNormalVector", psJobrecord.ClusterNormalVector), New ObjectParameter("ClusterNormalVector", GetType(String)))


        Dim ClusterRotationParameter As ObjectParameter = If(psJobrecord.ClusterRotation IsNot Nothing, New ObjectParameter("ClusterRotation", psJobrecord.ClusterRotation), New ObjectParameter("ClusterRotation", GetType(String)))


        ' ClusterExpansion1 and ClusterExpansion2 are String values, each with its own Nothing
        ' fallback.
        Dim ClusterExpansion1Parameter As ObjectParameter = If(psJobrecord.ClusterExpansion1 IsNot Nothing, New ObjectParameter("ClusterExpansion1", psJobrecord.ClusterExpansion1), New ObjectParameter("ClusterExpansion1", GetType(String)))


        Dim ClusterExpansion2Parameter As ObjectParameter = If(psJobrecord.ClusterExpansion2 IsNot Nothing, New ObjectParameter("ClusterExpansion2", psJobrecord.ClusterExpansion2), New ObjectParameter("ClusterExpansion2", GetType(String)))


        ' ClusterParts is a Long nullable, unlike the String cluster fields around it.
        Dim ClusterPartsParameter As ObjectParameter = If(psJobrecord.ClusterParts.HasValue, New ObjectParameter("ClusterParts", psJobrecord.ClusterParts), New ObjectParameter("ClusterParts", GetType(Long)))


        ' TNPOutputConfig is sent as a single String, and its contents are not parsed here.
        Dim TNPOutputConfigParameter As ObjectParameter = If(psJobrecord.TNPOutputConfig IsNot Nothing, New ObjectParameter("TNPOutputConfig", psJobrecord.TNPOutputConfig), New ObjectParameter("TNPOutputConfig", GetType(String)))


        ' SPCSmallPartZone uses a Long fallback, and SPCPercentExtension after it uses Decimal.
        ' Each is typed to match its own property.
        Dim SPCSmallPartZoneParameter As ObjectParameter = If(psJobrecord.SPCSmallPartZone.HasValue, New ObjectParameter("SPCSmallPartZone", psJobrecord.SPCSmallPartZone), New ObjectParameter("SPCSmallPartZone", GetType(Long)))


        Dim SPCPercentExtensionParameter As ObjectParameter = If(psJobrecord.SPCPercentExtension.HasValue, New ObjectParameter("SPCPercentExtension", psJobrecord.SPCPercentExtension), New ObjectParameter("SPCPercentExtension", GetType(Decimal)))


        ' AccNDec is an Integer nullable forwarded as read.
        Dim AccNDecParameter As ObjectParameter = If(psJobrecord.AccNDec.HasValue, New ObjectParameter("AccNDec", psJobrecord.AccNDec), New ObjectParameter("AccNDec", GetType(Integer)))


        ' BridgeOverride is a String, while ClusterBridge below is a Decimal nullable. Their
        ' fallback types differ accordingly.
        Dim BridgeOverrideParameter As ObjectParameter = If(psJobrecord.BridgeOverride IsNot Nothing, New ObjectParameter("BridgeOverride", psJobrecord.BridgeOverride), New ObjectParameter("BridgeOverride", GetType(String)))


        Dim ClusterBridgeParameter As ObjectParameter = If(psJobrecord.ClusterBridge.HasValue, New ObjectParameter("ClusterBridge", psJobrecord.ClusterBridge), New ObjectParameter("ClusterBridge", GetType(Decimal)))


        ' ForceSquare and FlattenSpline are Integer nullables, not Booleans, so any integer value
        ' the record holds is passed through unchanged.
        Dim ForceSquareParameter As ObjectParameter = If(psJobrecord.ForceSquare.HasValue, New ObjectParameter("ForceSquare", psJobrecord.ForceSquare), New ObjectParameter("ForceSquare", GetType(Integer)))


        Dim FlattenSplineParameter As ObjectParameter = If(psJobrecord.FlattenSpline.HasValue, New ObjectParameter("FlattenSpline", psJobrecord.FlattenSpline), New ObjectParameter("FlattenSpline", GetType(Integer)))


        ' PIPNoCutLayer is a String with the usual fallback, and NestHeaderTextHeight below is a
        ' Decimal nullable.
        Dim PIPNoCutLayerParameter As ObjectParameter = If(psJobrecord.PIPNoCutLayer IsNot Nothing, New ObjectParameter("PIPNoCutLayer", psJobrecord.PIPNoCutLayer), New ObjectParameter("PIPNoCutLayer", GetType(String)))


        Dim NestHeaderTextHeightParameter As ObjectParameter = If(psJobrecord.NestHeaderTextHeight.HasValue, New ObjectParameter("NestHeaderTextHeight", psJobrecord.NestHeaderTextHeight), New ObjectParameter("NestHeaderTextHeight", GetType(Decimal)))


        ' PrintNestPDF, PrintSinglePDF and PrintMaterialUsagePDF are wrapped directly. CombinePDFs
        ' after them is a nullable with an Integer fallback.
        Dim PrintNestPDFParameter As ObjectParameter = New ObjectParameter("PrintNestPDF", psJobrecord.PrintNestPDF)

        Dim PrintSinglePDFParameter As ObjectParameter = New ObjectParameter("PrintSinglePDF", psJobrecord.PrintSinglePDF)

        Dim PrintMaterialUsagePDFParameter As ObjectParameter = New ObjectParameter("PrintMaterialUsagePDF", psJobrecord.PrintMaterialUsagePDF)

        Dim CombinePDFsParameter As ObjectParameter = If(psJobrecord.CombinePDFs.HasValue, New ObjectParameter("CombinePDFs", psJobrecord.CombinePDFs), New ObjectParameter("CombinePDFs", GetType(Integer)))


        ' PinTrimAmount is a String. PinTrimAmountX, declared much later, is a separate String
        ' parameter and is not derived from this one.
        Dim PinTrimAmountParameter As ObjectParameter = If(psJobrecord.PinTrimAmount IsNot Nothing, New ObjectParameter("PinTrimAmount", psJobrecord.PinTrimAmount), New ObjectParameter("PinTrimAmount", GetType(String)))


        ' PIPEnabled is an Integer nullable. PIPArea, PIPXMin and PIPYMin are Decimal nullables,
        ' and PIPLayer is a String, each with its own fallback.
        Dim PIPEnabledParameter As ObjectParameter = If(psJobrecord.PIPEnabled.HasValue, New ObjectParameter("PIPEnabled", psJobrecord.PIPEnabled), New ObjectParameter("PIPEnabled", GetType(Integer)))


        Dim PIPAreaParameter As ObjectParameter = If(psJobrecord.PIPArea.HasValue, New ObjectParameter("PIPArea", psJobrecord.PIPArea), New ObjectParameter("PIPArea", GetType(Decimal)))


        Dim PIPLayerParameter As ObjectParameter = If(psJobrecord.PIPLayer IsNot Nothing, New ObjectParameter("PIPLayer", psJobrecord.PIPLayer), New ObjectParameter("PIPLayer", GetType(String)))


        Dim PIPXMinParameter As ObjectParameter = If(psJobrecord.PIPXMin.HasValue, New ObjectParameter("PIPXMin", psJobrecord.PIPXMin), New ObjectParameter("PIPXMin", GetType(Decimal)))


        Dim PIPYMinParameter As ObjectParameter = If(psJobrecord.PIPYMin.HasValue, New ObjectParameter("PIPYMin", psJobrecord.PIPYMin), New ObjectParameter("PIPYMin", GetType(Decimal)))


        ' PlotDirection is an Integer nullable, and GeometryScale below is a Decimal nullable.
        ' Neither is range-checked here.
        Dim PlotDirectionParameter As ObjectParameter = If(psJobrecord.PlotDirection.HasValue, New ObjectParameter("PlotDirection", psJobrecord.PlotDirection), New ObjectParameter("PlotDirection", GetType(Integer)))


        Dim GeometryScaleParameter As ObjectParameter = If(psJobrecord.GeometryScale.HasValue, New ObjectParameter("GeometryScale", psJobrecord.GeometryScale), New ObjectParameter("GeometryScale", GetType(Decimal)))


        ' SinglePrefix and SingleSuffix are separate Strings. No concatenation with a name happens
        ' in this method.
        Dim SinglePrefixParameter As ObjectParameter = If(psJobrecord.SinglePrefix IsNot Nothing, New ObjectParameter("SinglePrefix", psJobrecord.SinglePrefix), New ObjectParameter("SinglePrefix", GetType(String)))


        Dim SingleSuffixParameter As ObjectParameter = If(psJobrecord.SingleSuffix IsNot Nothing, New ObjectParameter("SingleSuffix", psJobrecord.SingleSuffix), New ObjectParameter("SingleSuffix", GetType(String)))


        ' SmallDimension is a Decimal nullable, and StartPointOverride is a String. Both are
        ' forwarded as read.
        Dim SmallDimensionParameter As ObjectParameter = If(psJobrecord.SmallDimension.HasValue, New ObjectParameter("SmallDimension", psJobrecord.SmallDimension), New ObjectParameter("SmallDimension", GetType(Decimal)))


        Dim StartPointOverrideParameter As ObjectParameter = If(psJobrecord.StartPointOverride IsNot Nothing, New ObjectParameter("StartPointOverride", psJobrecord.StartPointOverride), New ObjectParameter("StartPointOverride", GetType(String)))


        ' SingleEdgeAllowance uses an Integer fallback, while SmallPartEdgeOffset uses Decimal.
        ' Each matches its own property.
        Dim SingleEdgeAllowanceParameter As ObjectParameter = If(psJobrecord.SingleEdgeAllowance.HasValue, New ObjectParameter("SingleEdgeAllowance", psJobrecord.SingleEdgeAllowance), New ObjectParameter("SingleEdgeAllowance", GetType(Integer)))


        ' SingleSummaryReport is wrapped directly, separately from SummaryReport and
        ' CreateSummaryReport.
        Dim SingleSummaryReportParameter As ObjectParameter = New ObjectParameter("SingleSummaryReport", psJobrecord.SingleSummaryReport)

        Dim SmallPartEdgeOffsetParameter As ObjectParameter = If(psJobrecord.SmallPartEdgeOffset.HasValue, New ObjectParameter("SmallPartEdgeOffset", psJobrecord.SmallPartEdgeOffset), New ObjectParameter("SmallPartEdgeOffset", GetType(Decimal)))


        ' StaydownPIPBridging is an Integer nullable. EnableCutterBridge, on the next declaration,
        ' is wrapped directly.
        Dim StaydownPIPBridgingParameter As ObjectParameter = If(psJobrecord.StaydownPIPBridging.HasValue, New ObjectParameter("StaydownPIPBridging", psJobrecord.StaydownPIPBridging), New ObjectParameter("StaydownPIPBridging", GetType(Integer)))


        Dim EnableCutterBridgeParameter As ObjectParameter = New ObjectParameter("EnableCutterBridge", psJobrecord.EnableCutterBridge)

        ' SMXArea and SMXDimension are Decimal nullables, each falling back to a Decimal-typed
        ' null.
        Dim SMXAreaParameter As ObjectParameter = If(psJobrecord.SMXArea.HasValue, New ObjectParameter("SMXArea", psJobrecord.SMXArea), New ObjectParameter("SMXArea", GetType(Decimal)))


        Dim SMXDimensionParameter As ObjectParameter = If(psJobrecord.SMXDimension.HasValue, New ObjectParameter("SMXDimension", psJobrecord.SMXDimension), New ObjectParameter("SMXDimension", GetType(Decimal)))


        ' FillerPackingControl is wrapped directly. SKMinimumX and SKMinimumY after it are Decimal
        ' nullables.
        Dim FillerPackingControlParameter As ObjectParameter = New ObjectParameter("FillerPackingControl", psJobrecord.FillerPackingControl)

        Dim SKMinimumXParameter As ObjectParameter = If(psJobrecord.SKMinimumX.HasValue, New ObjectParameter("SKMinimumX", psJobrecord.SKMinimumX), New ObjectParameter("SKMinimumX", GetType(Decimal)))


        Dim SKMinimumYParameter As ObjectParameter = If(psJobrecord.SKMinimumY.HasValue, New ObjectParameter("SKMinimumY", psJobrecord.SKMinimumY), New ObjectParameter("SKMinimumY", GetType(Decimal)))


        ' SKCutoffControl and EnableMaterialTypeStacking are wrapped directly without null tests.
        Dim SKCutoffControlParameter As ObjectParameter = New ObjectParameter("SKCutoffControl", psJobrecord.SKCutoffControl)

        Dim PinTrimAmountXParameter As ObjectParameter = If(psJobrecord.PinTrimAmountX IsNot Nothing, New ObjectParameter("PinTrimAmountX", psJobrecord.PinTrimAmountX), New ObjectParameter("PinTrimAmountX", GetType(String)))


        Dim EnableMaterialTypeStackingParameter As ObjectParameter = New ObjectParameter("EnableMaterialTypeStacking", psJobrecord.EnableMaterialTypeStacking)

        ' BridgeRadius is wrapped directly, unlike BridgeWidth, which has a HasValue test and a
        ' Decimal fallback.
        Dim BridgeRadiusParameter As ObjectParameter = New ObjectParameter("BridgeRadius", psJobrecord.BridgeRadius)

        ' ISMLArea, ISMLDimension, ISMXArea and ISMXDimension are wrapped directly, unlike SMXArea
        ' and SMXDimension, which have typed-null fallbacks.
        Dim ISMLAreaParameter As ObjectParameter = New ObjectParameter("ISMLArea", psJobrecord.ISMLArea)

        Dim ISMLDimensionParameter As ObjectParameter = New ObjectParameter("ISMLDimension", psJobrecord.ISMLDimension)

        Dim ISMXAreaParameter As ObjectParameter = New ObjectParameter("ISMXArea", psJobrecord.ISMXArea)

        Dim ISMXDimensionParameter As ObjectParameter = New ObjectParameter("ISMXDimension", psJobrecord.ISMXDimension)

        ' RenameInsideLayers is wrapped directly, separately from RenameLayers.
        Dim RenameInsideLayersParameter As ObjectParameter = New ObjectParameter("RenameInsideLayers", psJobrecord.RenameInsideLayers)

        ' LabelInfo9 through LabelInfo16 finish the LabelInfo series. Each is a String with its
        ' own Nothing test.
        Dim LabelInfo9Parameter As ObjectParameter = If(psJobrecord.LabelInfo9 IsNot Nothing, New ObjectParameter("LabelInfo9", psJobrecord.LabelInfo9), New ObjectParameter("LabelInfo9", GetType(String)))


        Dim LabelInfo10Parameter As ObjectParameter = If(psJobrecord.LabelInfo10 IsNot Nothing, New ObjectParameter("LabelInfo10", psJobrecord.LabelInfo10), New ObjectParameter("LabelInfo10", GetType(String)))


        Dim LabelInfo11Parameter As ObjectParameter = If(psJobrecord.LabelInfo11 IsNot Nothing, New ObjectParameter("LabelInfo11", psJobrecord.LabelInfo11), New ObjectParameter("LabelInfo11", GetType(String)))


        Dim LabelInfo12Parameter As ObjectParameter = If(psJobrecord.LabelInfo12 IsNot Nothing, New ObjectParameter("LabelInfo12", psJobrecord.LabelInfo12), New ObjectParameter("LabelInfo12", GetType(String)))


        Dim LabelInfo13Parameter As ObjectParameter = If(psJobrecord.LabelInfo13 IsNot Nothing, New ObjectParameter("LabelInfo13", psJobrecord.LabelInfo13), New ObjectParameter("LabelInfo13", GetType(String)))


        Dim LabelInfo14Parameter As ObjectParameter = If(psJobrecord.LabelInfo14 IsNot Nothing, New ObjectParameter("LabelInfo14", psJobrecord.LabelInfo14), New ObjectParameter("LabelInfo14", GetType(String)))


        Dim LabelInfo15Parameter As ObjectParameter = If(psJobrecord.LabelInfo15 IsNot Nothing, New ObjectParameter("LabelInfo15", psJobrecord.LabelInfo15), New ObjectParameter("LabelInfo15", GetType(String)))


        Dim LabelInfo16Parameter As ObjectParameter = If(psJobrecord.LabelInfo16 IsNot Nothing, New ObjectParameter("LabelInfo16", psJobrecord.LabelInfo16), New ObjectParameter("LabelInfo16", GetType(String)))


        ' This is a nullable Boolean. True and False are sent as values, and only an empty value
        ' takes the Boolean-typed null branch, so False and "not set" reach the procedure
        ' differently.
        Dim CreateFMAFileParameter As ObjectParameter = If(psJobrecord.CreateFMAFile.HasValue, New ObjectParameter("CreateFMAFile", psJobrecord.CreateFMAFile), New ObjectParameter("CreateFMAFile", GetType(Boolean)))


        ' NestMode and StockDisplayFilter are Integer nullables forwarded without a range check.
        Dim NestModeParameter As ObjectParameter = If(psJobrecord.NestMode.HasValue, New ObjectParameter("NestMode", psJobrecord.NestMode), New ObjectParameter("NestMode", GetType(Integer)))


        Dim StockDisplayFilterParameter As ObjectParameter = If(psJobrecord.StockDisplayFilter.HasValue, New ObjectParameter("StockDisplayFilter", psJobrecord.StockDisplayFilter), New ObjectParameter("StockDisplayFilter", GetType(Integer)))


        ' EnableNestingTaskSummary follows the same three-way nullable Boolean rule as
        ' CreateFMAFile.
        Dim EnableNestingTaskSummaryParameter As ObjectParameter = If(psJobrecord.EnableNestingTaskSummary.HasValue, New ObjectParameter("EnableNestingTaskSummary", psJobrecord.EnableNestingTaskSummary), New ObjectParameter("EnableNestingTaskSummary", GetType(Boolean)))


        ' Passes the function name and the parameters built above to
        ' ObjectAdapter.ExecuteFunction, in the same order they are declared, and returns its
        ' Integer result unchanged. Adding a field takes three matching edits: a new parameter
        ' line, its place in this list, and the procedure's own parameter of that name. A variable
        ' that is built but left out of this list never reaches the database. There is no Try
        ' block, so any exception from the call goes straight to the caller.
        Return ObjectAdapter.ExecuteFunction("spUpdateJobRecord", JobGUIDParameter, FolderGUIDParameter, JobNameParameter, RowHeaderParameter, Mac2CodeVersionParameter, NumOfDynamicVarsParameter, PrimaryDrawingParameter, PrimaryPostParameter, SecondaryDrawingParameter, SecondaryPostParameter, DOITFileParameter, emptyParameter, PrintNestParameter, PrintSinglePartsParameter, PartNameRecNumParameter, MeasurementSystemParameter, NCCodeExtensionParameter, PrimaryDrawingScrapParameter, SecondaryDrawingScrapParameter, DefaultACADPrinterParameter, DefaultMaterialParameter, DateCreatedParameter, DateUpdatedParameter, DefaultQtyParameter, NameSpace1Parameter, NameSpace2Parameter, NameSpace3Parameter, NameSpace4Parameter, NameSpace5Parameter, ImportedParameter, DXFLaserParameter, DontInventoryScrapParameter, SaveNestParameter, SaveAnestPartsParameter, Delimiter2Parameter, Delimiter3Parameter, Delimiter4Parameter, Delimiter5Parameter, LabelInfo1Parameter, LabelInfo2Parameter, LabelInfo3Parameter, LabelInfo4Parameter, CNCNameSpace1Parameter, CNCNameSpace2Parameter, CNCNameSpace3Parameter, CNCNameSpace4Parameter, CNCNameSpace5Parameter, JobDescriptionParameter, SPCNCNameSpace1Parameter, SPCNCNameSpace2Parameter, SPCNCNameSpace3Parameter, SPCNCNameSpace4Parameter, SPCNCNameSpace5Parameter, UsePrimaryKnowDrawingParameter, UsePrimaryPostParameter, TemplateParameter, SaveGeometryParameter, RepeatedLayoutParameter, QtyPrintLabelParameter, PrintSingleBarCodeParameter, UseAnestDefaultsParameter, SecondShiftNameParameter, PackingDirectionParameter, NestingStartParameter, LabelPartsParameter, LabelRepPartsParameter, LabelTextSizeParameter, SummaryReportParameter, SummaryTextSizeParameter, AccuracyParameter, FileFormatParameter, ShapeDoneParameter, SheetOrginParameter, PartShapeDoneParameter, SheetNumberPersistParameter, PrintJobReportsParameter, StartPointLongParameter, BridgeParameter, BridgeWidthParameter, MinCornerOffsetParameter, MinAngleParameter, MinBridgePerPartParameter, CodeAsSinglePartParameter, NestPartParameter, CommonLineParameter, NestAndCodeSinglePartParameter, RenameLayersParameter, SmallAreaParameter, SequenceSortParameter, CreateSummaryReportParameter, DefaultFillerQtyParameter, IsIrregularPartParameter, HasBacksidePartParameter, LabelInfo5Parameter, LabelInfo6Parameter, LabelInfo7Parameter, LabelInfo8Parameter, AssemblyUseMasterSettingsParameter, NestHorzSpacingParameter, NestVertSpacingParameter, NestLayoutsPerRowParameter, NestSummaryLocationParameter, NestSummaryLengthParameter, BacksideNestingParameter, OpenCartControlCBOKeyParameter, AssemblyLabelsInheritSettingParameter, IsPartMultiplierEnabledParameter, PartMultiplierParameter, DisplayPointParameter, IsTextDisplayLongEdgeParameter, IsTextDisplayPartRotationParameter, IsTextDisplayReduceScaleParameter, ToleranceAngleParameter, LengthScaleFactorParameter, WidthScaleFactorParameter, AutoScaleFactorParameter, HorizontalOnlyParameter, ClusterNameParameter, ClusterLocationPointParameter, ClusterNormalVectorParameter, ClusterRotationParameter, ClusterExpansion1Parameter, ClusterExpansion2Parameter, ClusterPartsParameter, TNPOutputConfigParameter, SPCSmallPartZoneParameter, SPCPercentExtensionParameter, AccNDecParameter, BridgeOverrideParameter, ClusterBridgeParameter, ForceSquareParameter, FlattenSplineParameter, PIPNoCutLayerParameter, NestHeaderTextHeightParameter, PrintNestPDFParameter, PrintSinglePDFParameter, PrintMaterialUsagePDFParameter, CombinePDFsParameter, PinTrimAmountParameter, PIPEnabledParameter, PIPAreaParameter, PIPLayerParameter, PIPXMinParameter, PIPYMinParameter, PlotDirectionParameter, GeometryScaleParameter, SinglePrefixParameter, SingleSuffixParameter, SmallDimensionParameter, StartPointOverrideParameter, SingleEdgeAllowanceParameter, SingleSummaryReportParameter, SmallPartEdgeOffsetParameter, StaydownPIPBridgingParameter, EnableCutterBridgeParameter, SMXAreaParameter, SMXDimensionParameter, FillerPackingControlParameter, SKMinimumXParameter, SKMinimumYParameter, SKCutoffControlParameter, PinTrimAmountXParameter, EnableMaterialTypeStackingParameter, BridgeRadiusParameter, ISMLAreaParameter, ISMLDimensionParameter, ISMXAreaParameter, ISMXDimensionParameter, RenameInsideLayersParameter, LabelInfo9Parameter, LabelInfo10Parameter, LabelInfo11Parameter, LabelInfo12Parameter, LabelInfo13Parameter, LabelInfo14Parameter, LabelInfo15Parameter, LabelInfo16Parameter, CreateFMAFileParameter, NestModeParameter, StockDisplayFilterParameter, EnableNestingTaskSummaryParameter)
    End Function
End Class
