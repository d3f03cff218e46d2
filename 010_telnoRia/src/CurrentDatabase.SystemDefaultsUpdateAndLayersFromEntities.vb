Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Infrastructure
Imports System.Data.SqlClient

Partial Public Class CurrentDatabase
    Inherits DbContext

#Region "Stores Procs - Updates"

    ''' <summary>
    ''' Writes the whole SystemDefault object in one procedure call, and each property goes to the
    ''' parameter of the same name. psSysDef must not be Nothing, because its properties are read
    ''' from the first statement on. Adding a setting takes three matching changes: the parameter
    ''' built here, its entry in the argument list below, and the parameter of the function import.
    ''' </summary>
    Public Overridable Function sp_SystemDefaults_Update(psSysDef As SystemDefault) As Integer
        ' SysPrefID is built with a type and no value, and nothing from psSysDef is copied into
        ' it. Whatever SysPrefID the caller's object holds, the procedure receives this parameter
        ' empty, so this method does not pick the target row.
        Dim sysPrefIDParameter As ObjectParameter = New ObjectParameter("SysPrefID", GetType(Long))

        ' Strings go through this test because the value form of ObjectParameter takes its type
        ' from the value, so it cannot be built from Nothing. The type-only form carries String
        ' with no value, and the procedure receives a database NULL. An empty string is not
        ' Nothing, so it is sent as an empty value, not as NULL.
        Dim acadLocParameter As ObjectParameter = If(psSysDef.AcadLoc IsNot Nothing,
                                                     New ObjectParameter("AcadLoc", psSysDef.AcadLoc),
                                                     New ObjectParameter("AcadLoc", GetType(String)))

        ' ZalrelioLoc takes the same Nothing test as AcadLoc. A Nothing value takes the second
        ' branch and reaches the procedure as a NULL String, and any text is passed on unchanged.
        Dim zalrelioLocParameter As ObjectParameter = If(psSysDef.ZalrelioLoc IsNot Nothing,
                                                     New ObjectParameter("ZalrelioLoc", psSysDef.ZalrelioLoc),
                                                     New ObjectParameter("ZalrelioLoc", GetType(String)))

        ' The function import matches this parameter by the literal "KnwDwgDir". Renaming the
        ' property alone does not rename the parameter, so the literal and the import would have
        ' to change together.
        Dim knwDwgDirParameter As ObjectParameter = If(psSysDef.KnwDwgDir IsNot Nothing,
                                                       New ObjectParameter("KnwDwgDir", psSysDef.KnwDwgDir),
                                                       New ObjectParameter("KnwDwgDir", GetType(String)))

        ' VB's If operator evaluates only the branch it picks. When DOITFileDir is Nothing, the
        ' value constructor is never reached, so it cannot raise an error from a missing value.
        Dim dOITFileDirParameter As ObjectParameter = If(psSysDef.DOITFileDir IsNot Nothing,
                                                         New ObjectParameter("DOITFileDir", psSysDef.DOITFileDir),
                                                         New ObjectParameter("DOITFileDir", GetType(String)))

        ' Both branches give a String-typed parameter, so the procedure sees the same type whether
        ' the folder is set or not. Only the value differs.
        Dim gCodeFileDirParameter As ObjectParameter = If(psSysDef.GCodeFileDir IsNot Nothing,
                                                          New ObjectParameter("GCodeFileDir", psSysDef.GCodeFileDir),
                                                          New ObjectParameter("GCodeFileDir", GetType(String)))

        ' The directory is sent as stored, with no trimming, separator handling or path check, so
        ' the procedure gets exactly what the caller set.
        Dim defaultSCNDirParameter As ObjectParameter = If(psSysDef.DefaultSCNDir IsNot Nothing,
                                                           New ObjectParameter("DefaultSCNDir", psSysDef.DefaultSCNDir),
                                                           New ObjectParameter("DefaultSCNDir", GetType(String)))

        ' Each directory setting is tested and sent on its own. Nothing here checks that
        ' DefaultDWGDir differs from DefaultSCNDir or DefaultDXFDir, so two settings may hold the
        ' same path.
        Dim defaultDWGDirParameter As ObjectParameter = If(psSysDef.DefaultDWGDir IsNot Nothing,
                                                           New ObjectParameter("DefaultDWGDir", psSysDef.DefaultDWGDir),
                                                           New ObjectParameter("DefaultDWGDir", GetType(String)))

        ' This is the last of the three default directories. Setting any one of them to Nothing
        ' sends NULL for that one only.
        Dim defaultDXFDirParameter As ObjectParameter = If(psSysDef.DefaultDXFDir IsNot Nothing,
                                                           New ObjectParameter("DefaultDXFDir", psSysDef.DefaultDXFDir),
                                                           New ObjectParameter("DefaultDXFDir", GetType(String)))

        ' The layer list travels as a single string. No splitting or joining happens in this
        ' method, so any separators inside it are kept exactly as written.
        Dim outsideNestLayersParameter As ObjectParameter = If(psSysDef.OutsideNestLayers IsNot Nothing,
                                                               New ObjectParameter("OutsideNestLayers", psSysDef.OutsideNestLayers),
                                                               New ObjectParameter("OutsideNestLayers", GetType(String)))

        ' Like OutsideNestLayers, DOITLayers is one string. The procedure receives the whole list
        ' as one value, and an unset list as one NULL.
        Dim dOITLayersParameter As ObjectParameter = If(psSysDef.DOITLayers IsNot Nothing,
                                                        New ObjectParameter("DOITLayers", psSysDef.DOITLayers),
                                                        New ObjectParameter("DOITLayers", GetType(String)))

        ' This third layer-list setting is guarded the same way. The three lists are independent,
        ' so a NULL in one does not change what is sent for the others.
        Dim startPointShiftLayersParameter As ObjectParameter = If(psSysDef.StartPointShiftLayers IsNot Nothing,
                                                                   New ObjectParameter("StartPointShiftLayers", psSysDef.StartPointShiftLayers),
                                                                   New ObjectParameter("StartPointShiftLayers", GetType(String)))

        ' The path is a String parameter with no format check. A Nothing path sends NULL rather
        ' than an empty path.
        Dim m2CPathParameter As ObjectParameter = If(psSysDef.M2CPath IsNot Nothing,
                                                     New ObjectParameter("M2CPath", psSysDef.M2CPath),
                                                     New ObjectParameter("M2CPath", GetType(String)))

        ' The version is held and sent as text. No numeric parse happens here, so an unusual
        ' version string cannot make this method fail.
        Dim m2CVersionParameter As ObjectParameter = If(psSysDef.M2CVersion IsNot Nothing,
                                                        New ObjectParameter("M2CVersion", psSysDef.M2CVersion),
                                                        New ObjectParameter("M2CVersion", GetType(String)))

        ' M2CFullVersion has its own test, apart from M2CVersion. One may be NULL while the other
        ' holds text, and nothing here keeps the two consistent.
        Dim m2CFullVersionParameter As ObjectParameter = If(psSysDef.M2CFullVersion IsNot Nothing,
                                                            New ObjectParameter("M2CFullVersion", psSysDef.M2CFullVersion),
                                                            New ObjectParameter("M2CFullVersion", GetType(String)))

        ' The database path is written as a setting like the others. This method only passes it to
        ' the procedure and does not use it to open anything.
        Dim dataBasePathParameter As ObjectParameter = If(psSysDef.DataBasePath IsNot Nothing,
                                                          New ObjectParameter("DataBasePath", psSysDef.DataBasePath),
                                                          New ObjectParameter("DataBasePath", GetType(String)))

        ' A set file name goes as its text, and an unset one goes as a NULL String.
        Dim labelFileParameter As ObjectParameter = If(psSysDef.LabelFile IsNot Nothing,
                                                       New ObjectParameter("LabelFile", psSysDef.LabelFile),
                                                       New ObjectParameter("LabelFile", GetType(String)))

        ' SmallArea is tested with IsNot Nothing and falls back to GetType(String), so it is
        ' handled as a string setting. If its property type became numeric, both the test and the
        ' fallback type would have to change.
        Dim smallAreaParameter As ObjectParameter = If(psSysDef.SmallArea IsNot Nothing,
                                                       New ObjectParameter("SmallArea", psSysDef.SmallArea),
                                                       New ObjectParameter("SmallArea", GetType(String)))

        ' The extension is sent as held. Nothing here adds or strips a leading dot.
        Dim gCodeExtParameter As ObjectParameter = If(psSysDef.GCodeExt IsNot Nothing,
                                                      New ObjectParameter("GCodeExt", psSysDef.GCodeExt),
                                                      New ObjectParameter("GCodeExt", GetType(String)))

        ' From here on, some fields go straight to the value form with no Nothing test. Each of
        ' them must hold a value when this runs, because the value form needs a value to take its
        ' type from. The string and nullable fields around them take the guarded path.
        Dim isOldFormatParameter As ObjectParameter = New ObjectParameter("IsOldFormat", psSysDef.IsOldFormat)

        ' Like IsOldFormat, ScrapManagement is built from its value with no test. The value
        ' constructor of ObjectParameter rejects Nothing, so a Nothing here would stop the method
        ' before any database call.
        Dim scrapManagementParameter As ObjectParameter = New ObjectParameter("ScrapManagement", psSysDef.ScrapManagement)

        ' With no Nothing test, this parameter's type comes from the runtime type of whatever the
        ' property returns at this moment.
        Dim wmfFileParameter As ObjectParameter = New ObjectParameter("WmfFile", psSysDef.WmfFile)

        ' RenameLayers is sent directly, so changing the property's type would also change the
        ' parameter type the procedure receives.
        Dim renameLayersParameter As ObjectParameter = New ObjectParameter("RenameLayers", psSysDef.RenameLayers)

        ' Nullable numbers are tested with HasValue. The fallback type must stay the property's
        ' underlying type: Integer here, and Long for MatDescCode and the layout sizes. That way
        ' the parameter has the same type whether the setting is set or not. For example,
        ' MeasurementSystem holding 2 is sent as Integer 2, and holding Nothing it is sent as a
        ' NULL Integer.
        Dim measurementSystemParameter As ObjectParameter = If(psSysDef.MeasurementSystem.HasValue,
                                                               New ObjectParameter("MeasurementSystem", psSysDef.MeasurementSystem),
                                                               New ObjectParameter("MeasurementSystem", GetType(Integer)))

        ' This is back to the guarded string form: a Nothing material goes as a NULL String.
        Dim defaultMaterialParameter As ObjectParameter = If(psSysDef.DefaultMaterial IsNot Nothing,
                                                             New ObjectParameter("DefaultMaterial", psSysDef.DefaultMaterial),
                                                             New ObjectParameter("DefaultMaterial", GetType(String)))

        ' Each of the three queue settings has its own test, so any of them can be NULL
        ' independently of the others.
        Dim defaultInQueueParameter As ObjectParameter = If(psSysDef.DefaultInQueue IsNot Nothing,
                                                            New ObjectParameter("DefaultInQueue", psSysDef.DefaultInQueue),
                                                            New ObjectParameter("DefaultInQueue", GetType(String)))

        ' Nothing here compares DefaultOutQueue with DefaultInQueue, so both may name the same
        ' queue.
        Dim defaultOutQueueParameter As ObjectParameter = If(psSysDef.DefaultOutQueue IsNot Nothing,
                                                             New ObjectParameter("DefaultOutQueue", psSysDef.DefaultOutQueue),
                                                             New ObjectParameter("DefaultOutQueue", GetType(String)))

        ' This completes the queue settings, with the same Nothing-to-NULL rule as the two above.
        Dim defaultStaticQueueParameter As ObjectParameter = If(psSysDef.DefaultStaticQueue IsNot Nothing,
                                                                New ObjectParameter("DefaultStaticQueue", psSysDef.DefaultStaticQueue),
                                                                New ObjectParameter("DefaultStaticQueue", GetType(String)))

        ' When HasValue is true, the nullable is boxed as its underlying Integer, so the value
        ' form is Integer-typed too. DefaultQty holding 5 becomes Integer 5; holding Nothing, it
        ' takes the GetType(Integer) branch and goes as NULL.
        Dim defaultQtyParameter As ObjectParameter = If(psSysDef.DefaultQty.HasValue,
                                                        New ObjectParameter("DefaultQty", psSysDef.DefaultQty),
                                                        New ObjectParameter("DefaultQty", GetType(Integer)))

        ' The five NameSpace slots are tested one by one, so any mix of set and unset values is
        ' sent as it stands.
        Dim nameSpace1Parameter As ObjectParameter = If(psSysDef.NameSpace1.HasValue,
                                                        New ObjectParameter("NameSpace1", psSysDef.NameSpace1),
                                                        New ObjectParameter("NameSpace1", GetType(Integer)))

        ' A zero in NameSpace2 has a value and is sent as 0, not as NULL. Only an unset slot
        ' becomes NULL.
        Dim nameSpace2Parameter As ObjectParameter = If(psSysDef.NameSpace2.HasValue,
                                                        New ObjectParameter("NameSpace2", psSysDef.NameSpace2),
                                                        New ObjectParameter("NameSpace2", GetType(Integer)))

        ' NameSpace3 is tested apart from the slots before it, so it can carry a value while
        ' NameSpace2 is NULL.
        Dim nameSpace3Parameter As ObjectParameter = If(psSysDef.NameSpace3.HasValue,
                                                        New ObjectParameter("NameSpace3", psSysDef.NameSpace3),
                                                        New ObjectParameter("NameSpace3", GetType(Integer)))

        ' NameSpace4 follows the same HasValue rule. A set slot goes as its Integer, and an unset
        ' one as a NULL Integer.
        Dim nameSpace4Parameter As ObjectParameter = If(psSysDef.NameSpace4.HasValue,
                                                        New ObjectParameter("NameSpace4", psSysDef.NameSpace4),
                                                        New ObjectParameter("NameSpace4", GetType(Integer)))

        ' Even with all five slots unset, each one is still passed to the procedure as a NULL
        ' Integer rather than being left out.
        Dim nameSpace5Parameter As ObjectParameter = If(psSysDef.NameSpace5.HasValue,
                                                        New ObjectParameter("NameSpace5", psSysDef.NameSpace5),
                                                        New ObjectParameter("NameSpace5", GetType(Integer)))

        ' AxesIdentifier has no Nothing test, unlike the nullable numbers around it, so its
        ' parameter type comes from the value it holds.
        Dim axesIdentifierParameter As ObjectParameter = New ObjectParameter("AxesIdentifier", psSysDef.AxesIdentifier)

        ' UseDelimiter is sent directly. Nothing here makes it, DelimiterStandard or
        ' DelimiterOther depend on one another, so all three are written as they stand.
        Dim useDelimiterParameter As ObjectParameter = New ObjectParameter("UseDelimiter", psSysDef.UseDelimiter)

        ' A set standard such as 1 goes as Integer 1, and an unset one goes as a NULL Integer. The
        ' fallback type matches the value type.
        Dim delimiterStandardParameter As ObjectParameter = If(psSysDef.DelimiterStandard.HasValue,
                                                               New ObjectParameter("DelimiterStandard", psSysDef.DelimiterStandard),
                                                               New ObjectParameter("DelimiterStandard", GetType(Integer)))

        ' DelimiterOther is sent even when DelimiterStandard holds a value, because neither test
        ' looks at the other.
        Dim delimiterOtherParameter As ObjectParameter = If(psSysDef.DelimiterOther IsNot Nothing,
                                                            New ObjectParameter("DelimiterOther", psSysDef.DelimiterOther),
                                                            New ObjectParameter("DelimiterOther", GetType(String)))

        ' The ten MatAttrib slots are sent separately. An unset slot reaches the procedure as
        ' NULL, so it stays distinct from a slot holding an empty string.
        Dim matAttrib1Parameter As ObjectParameter = If(psSysDef.MatAttrib1 IsNot Nothing,
                                                        New ObjectParameter("MatAttrib1", psSysDef.MatAttrib1),
                                                        New ObjectParameter("MatAttrib1", GetType(String)))

        ' MatAttrib2 is checked on its own, so it can be NULL while MatAttrib1 holds text.
        Dim matAttrib2Parameter As ObjectParameter = If(psSysDef.MatAttrib2 IsNot Nothing,
                                                        New ObjectParameter("MatAttrib2", psSysDef.MatAttrib2),
                                                        New ObjectParameter("MatAttrib2", GetType(String)))

        ' No slot shifts to fill a gap. An unset MatAttrib3 goes as NULL in its own place, and
        ' MatAttrib4 keeps its own value.
        Dim matAttrib3Parameter As ObjectParameter = If(psSysDef.MatAttrib3 IsNot Nothing,
                                                        New ObjectParameter("MatAttrib3", psSysDef.MatAttrib3),
                                                        New ObjectParameter("MatAttrib3", GetType(String)))

        ' The value is passed as held, with no trimming or case change.
        Dim matAttrib4Parameter As ObjectParameter = If(psSysDef.MatAttrib4 IsNot Nothing,
                                                        New ObjectParameter("MatAttrib4", psSysDef.MatAttrib4),
                                                        New ObjectParameter("MatAttrib4", GetType(String)))

        ' The text is sent whole, and nothing here shortens it to a length.
        Dim matAttrib5Parameter As ObjectParameter = If(psSysDef.MatAttrib5 IsNot Nothing,
                                                        New ObjectParameter("MatAttrib5", psSysDef.MatAttrib5),
                                                        New ObjectParameter("MatAttrib5", GetType(String)))

        ' MatAttrib6 follows the same rule: text is sent as it is, and Nothing is sent as NULL.
        Dim matAttrib6Parameter As ObjectParameter = If(psSysDef.MatAttrib6 IsNot Nothing,
                                                        New ObjectParameter("MatAttrib6", psSysDef.MatAttrib6),
                                                        New ObjectParameter("MatAttrib6", GetType(String)))

        ' Slot seven is independent of the others, as are all ten.
        Dim matAttrib7Parameter As ObjectParameter = If(psSysDef.MatAttrib7 IsNot Nothing,
                                                        New ObjectParameter("MatAttrib7", psSysDef.MatAttrib7),
                                                        New ObjectParameter("MatAttrib7", GetType(String)))

        ' Slot eight uses the same guarded String form as the rest.
        Dim matAttrib8Parameter As ObjectParameter = If(psSysDef.MatAttrib8 IsNot Nothing,
                                                        New ObjectParameter("MatAttrib8", psSysDef.MatAttrib8),
                                                        New ObjectParameter("MatAttrib8", GetType(String)))

        ' Slot nine uses the same guarded String form.
        Dim matAttrib9Parameter As ObjectParameter = If(psSysDef.MatAttrib9 IsNot Nothing,
                                                        New ObjectParameter("MatAttrib9", psSysDef.MatAttrib9),
                                                        New ObjectParameter("MatAttrib9", GetType(String)))

        ' This is the last of the ten. All ten are passed on every call, whether they hold text or
        ' NULL.
        Dim matAttrib10Parameter As ObjectParameter = If(psSysDef.MatAttrib10 IsNot Nothing,
                                                         New ObjectParameter("MatAttrib10", psSysDef.MatAttrib10),
                                                         New ObjectParameter("MatAttrib10", GetType(String)))

        ' TurnOffThoughtBubbleHelp has no test, so it must hold a value. It sits among guarded
        ' settings but follows the unguarded rule.
        Dim turnOffThoughtBubbleHelpParameter As ObjectParameter = New ObjectParameter("TurnOffThoughtBubbleHelp", psSysDef.TurnOffThoughtBubbleHelp)

        ' The folder has its own Nothing test, apart from ShapeDone. A NULL folder does not change
        ' what is sent for ShapeDone.
        Dim shapeDoneFolderParameter As ObjectParameter = If(psSysDef.ShapeDoneFolder IsNot Nothing,
                                                             New ObjectParameter("ShapeDoneFolder", psSysDef.ShapeDoneFolder),
                                                             New ObjectParameter("ShapeDoneFolder", GetType(String)))

        ' ShapeDone is sent directly from its value, whatever ShapeDoneFolder holds.
        Dim shapeDoneParameter As ObjectParameter = New ObjectParameter("ShapeDone", psSysDef.ShapeDone)

        ' A Nothing path goes as a NULL String, and a set path goes unchanged.
        Dim autoNestPartsPathParameter As ObjectParameter = If(psSysDef.AutoNestPartsPath IsNot Nothing,
                                                               New ObjectParameter("AutoNestPartsPath", psSysDef.AutoNestPartsPath),
                                                               New ObjectParameter("AutoNestPartsPath", GetType(String)))

        ' Unlike the layer lists, this prefix has no Nothing test. Its value's runtime type sets
        ' the parameter type, and a Nothing value would stop the method here.
        Dim outsideLayerPrefixParameter As ObjectParameter = New ObjectParameter("OutsideLayerPrefix", psSysDef.OutsideLayerPrefix)

        ' The Enable settings are built without tests, and each is sent as its own value.
        Dim enableTiaraSSParameter As ObjectParameter = New ObjectParameter("EnableTiaraSS", psSysDef.EnableTiaraSS)

        ' EnableMaterialHandling is sent directly, with no link to EnableTiaraSS or
        ' EnableGCodeScanning.
        Dim enableMaterialHandlingParameter As ObjectParameter = New ObjectParameter("EnableMaterialHandling", psSysDef.EnableMaterialHandling)

        ' EnableGCodeScanning is another direct value, so it must hold a value when the method
        ' runs.
        Dim enableGCodeScanningParameter As ObjectParameter = New ObjectParameter("EnableGCodeScanning", psSysDef.EnableGCodeScanning)

        ' DefaultPrinter takes the guarded string form, so an unset printer goes as a NULL String.
        Dim defaultPrinterParameter As ObjectParameter = If(psSysDef.DefaultPrinter IsNot Nothing,
                                                            New ObjectParameter("DefaultPrinter", psSysDef.DefaultPrinter),
                                                            New ObjectParameter("DefaultPrinter", GetType(String)))

        ' AutoPrintLimitCheckRpt is sent directly from its value.
        Dim autoPrintLimitCheckRptParameter As ObjectParameter = New ObjectParameter("AutoPrintLimitCheckRpt", psSysDef.AutoPrintLimitCheckRpt)

        ' IncludeDynVars is sent directly, so its parameter type follows the value it holds.
        Dim includeDynVarsParameter As ObjectParameter = New ObjectParameter("IncludeDynVars", psSysDef.IncludeDynVars)

        ' EnablePartPreview is another unguarded value, so it must not be Nothing.
        Dim enablePartPreviewParameter As ObjectParameter = New ObjectParameter("EnablePartPreview", psSysDef.EnablePartPreview)

        ' MatDescCode holding 12 is boxed as Long 12; holding Nothing, it takes the GetType(Long)
        ' branch. An Integer fallback here would make the parameter type differ between the two
        ' cases.
        Dim matDescCodeParameter As ObjectParameter = If(psSysDef.MatDescCode.HasValue,
                                                            New ObjectParameter("MatDescCode", psSysDef.MatDescCode),
                                                            New ObjectParameter("MatDescCode", GetType(Long)))

        ' An unset window or grid size is sent as a NULL Long, not as zero, so a stored zero still
        ' means a real size of zero.
        Dim windowWidthParameter As ObjectParameter = If(psSysDef.WindowWidth.HasValue,
                                                        New ObjectParameter("WindowWidth", psSysDef.WindowWidth),
                                                        New ObjectParameter("WindowWidth", GetType(Long)))

        ' Width and height are tested apart. A window with a width but no height sends one value
        ' and one NULL.
        Dim windowHeightParameter As ObjectParameter = If(psSysDef.WindowHeight.HasValue,
                                                         New ObjectParameter("WindowHeight", psSysDef.WindowHeight),
                                                         New ObjectParameter("WindowHeight", GetType(Long)))

        ' The literal keeps the lower-case spelling "lvJobsHeight", because the import parameter
        ' must be matched exactly.
        Dim lvJobsHeightParameter As ObjectParameter = If(psSysDef.lvJobsHeight.HasValue,
                                                         New ObjectParameter("lvJobsHeight", psSysDef.lvJobsHeight),
                                                         New ObjectParameter("lvJobsHeight", GetType(Long)))

        ' dgPartsHeight is also Long on both branches and follows the same NULL-for-unset rule.
        Dim dgPartsHeightParameter As ObjectParameter = If(psSysDef.dgPartsHeight.HasValue,
                                                          New ObjectParameter("dgPartsHeight", psSysDef.dgPartsHeight),
                                                          New ObjectParameter("dgPartsHeight", GetType(Long)))

        ' A distance of 0 has a value and is sent as 0. Only an unset distance becomes NULL.
        Dim splitContainerDistanceParameter As ObjectParameter = If(psSysDef.SplitContainerDistance.HasValue,
                                                                   New ObjectParameter("SplitContainerDistance", psSysDef.SplitContainerDistance),
                                                                   New ObjectParameter("SplitContainerDistance", GetType(Long)))

        ' PAGMaterials is Long on both branches like the layout sizes, and an unset value goes as
        ' a NULL Long.
        Dim pAGMaterialsParameter As ObjectParameter = If(psSysDef.PAGMaterials.HasValue,
                                                          New ObjectParameter("PAGMaterials", psSysDef.PAGMaterials),
                                                         New ObjectParameter("PAGMaterials", GetType(Long)))

        ' ContinuousJobId has no HasValue test, unlike the nullable Longs just above, so it must
        ' hold a value when the method runs.
        Dim continuousJobIdParameter As ObjectParameter = New ObjectParameter("ContinuousJobId", psSysDef.ContinuousJobId)

        ' Each of the four Subfolder settings is built straight from its value, under its own
        ' name.
        Dim subfolderCodeSingleDWGsParameter As ObjectParameter = New ObjectParameter("SubfolderCodeSingleDWGs", psSysDef.SubfolderCodeSingleDWGs)

        ' SubfolderLabels is sent directly, independent of the other subfolder settings.
        Dim subfolderLabelsParameter As ObjectParameter = New ObjectParameter("SubfolderLabels", psSysDef.SubfolderLabels)

        ' The literal is spelled "SubfolderNestedDWGS" and has to match the import exactly.
        Dim subfolderNestedDWGSParameter As ObjectParameter = New ObjectParameter("SubfolderNestedDWGS", psSysDef.SubfolderNestedDWGS)

        ' This is the last of the four Subfolder settings, sent directly.
        Dim subfolderReportsParameter As ObjectParameter = New ObjectParameter("SubfolderReports", psSysDef.SubfolderReports)

        ' An unset wizard goes as a NULL String.
        Dim defaultImpWizardParameter As ObjectParameter = If(psSysDef.DefaultImpWizard IsNot Nothing,
                                                             New ObjectParameter("DefaultImpWizard", psSysDef.DefaultImpWizard),
                                                             New ObjectParameter("DefaultImpWizard", GetType(String)))

        ' Only the string literal matters to the import. The capitalised variable name can change
        ' freely, as long as the argument list below changes with it.
        Dim ShowPartPropertiesParameter As ObjectParameter = New ObjectParameter("ShowPartProperties", psSysDef.ShowPartProperties)

        ' TouchNPrintLabel is guarded like the other text settings, so Nothing is sent as NULL.
        Dim touchNPrintLabelParameter As ObjectParameter = If(psSysDef.TouchNPrintLabel IsNot Nothing,
                                                              New ObjectParameter("TouchNPrintLabel", psSysDef.TouchNPrintLabel),
                                                              New ObjectParameter("TouchNPrintLabel", GetType(String)))

        ' This is the last parameter built before the call. A Nothing value goes as a NULL String.
        Dim defMatNewMaterialsParameter As ObjectParameter = If(psSysDef.DefMatNewMaterials IsNot Nothing,
                                                                New ObjectParameter("DefMatNewMaterials", psSysDef.DefMatNewMaterials),
                                                                New ObjectParameter("DefMatNewMaterials", GetType(String)))

        ' ExecuteFunction finds the function import by this name, so the string must match the
        ' model exactly. A parameter is sent only if it appears in this list, and each name may
        ' appear only once. The return value is the row count the database reports for the call. A
        ' procedure that turns off row counts makes it -1.
        Return ObjectAdapter.ExecuteFunction("sp_SystemDefaults_Update",
            sysPrefIDParameter, acadLocParameter, zalrelioLocParameter, knwDwgDirParameter, dOITFileDirParameter, gCodeFileDirParameter, defaultSCNDirParameter, defaultDWGDirParameter, defaultDXFDirParameter, outsideNestLayersParameter, dOITLayersParameter, startPointShiftLayersParameter,
            m2CPathParameter, m2CVersionParameter, m2CFullVersionParameter, dataBasePathParameter, labelFileParameter, smallAreaParameter, gCodeExtParameter, isOldFormatParameter, scrapManagementParameter, wmfFileParameter, renameLayersParameter,
            measurementSystemParameter, defaultMaterialParameter, defaultInQueueParameter, defaultOutQueueParameter, defaultStaticQueueParameter, defaultQtyParameter, nameSpace1Parameter, nameSpace2Parameter, nameSpace3Parameter, nameSpace4Parameter, nameSpace5Parameter, axesIdentifierParameter,
            useDelimiterParameter, delimiterStandardParameter, delimiterOtherParameter, matAttrib1Parameter, matAttrib2Parameter, matAttrib3Parameter, matAttrib4Parameter, matAttrib5Parameter, matAttrib6Parameter, matAttrib7Parameter, matAttrib8Parameter, matAttrib9Parameter, matAttrib10Parameter,
            turnOffThoughtBubbleHelpParameter, shapeDoneFolderParameter, shapeDoneParameter, autoNestPartsPathParameter, outsideLayerPrefixParameter, enableTiaraSSParameter, enableMaterialHandlingParameter,
            enableGCodeScanningParameter, defaultPrinterParameter, autoPrintLimitCheckRptParameter, includeDynVarsParameter, enablePartPreviewParameter, matDescCodeParameter, windowWidthParameter, windowHeightParameter,
            lvJobsHeightParameter, dgPartsHeightParameter, splitContainerDistanceParameter, pAGMaterialsParameter, continuousJobIdParameter, subfolderCodeSingleDWGsParameter, subfolderLabelsParameter, subfolderNestedDWGSParameter,
            subfolderReportsParameter, defaultImpWizardParameter, ShowPartPropertiesParameter, touchNPrintLabelParameter, defMatNewMaterialsParameter)
    End Function

#End Region

#Region "Stores Procs - Insert"
#End Region

#Region "Stores Procs - Delete"
#End Region

#Region "ExcLayer"
    ''' <summary>
    ''' Sends only the GUID and the layer name. RecordLocked is not passed, so this method cannot
    ''' change a layer's lock flag. In this file only spInsertExcLayer passes it.
    ''' </summary>
    Public Overridable Function spUpdateExcLayer(psExcludeLayer As ExcLayer) As Integer
        ' The GUID is a String in this model, not a Guid, so it is tested against Nothing and
        ' typed as String.
        Dim ExcLayerGUIDParameter As ObjectParameter = If(psExcludeLayer.ExcLayerGUID IsNot Nothing,
                                              New ObjectParameter("ExcLayerGUID", psExcludeLayer.ExcLayerGUID),
                                              New ObjectParameter("ExcLayerGUID", GetType(String)))

        ' The layer name is sent as held, with no trimming or case change.
        Dim excLayerNameParameter As ObjectParameter = If(psExcludeLayer.LayerName IsNot Nothing,
                                                              New ObjectParameter("LayerName", psExcludeLayer.LayerName),
                                                              New ObjectParameter("LayerName", GetType(String)))

        ' Only these two parameters reach spUpdateExcLayer, so the procedure receives the GUID and
        ' the new name, and the method returns the count from the call.
        Return ObjectAdapter.ExecuteFunction("spUpdateExcLayer",
            ExcLayerGUIDParameter, excLayerNameParameter)
    End Function

    ''' <summary>
    ''' Adds an exclude layer with the GUID the caller supplies. No GUID is generated here, so a
    ''' Nothing GUID is sent as a NULL String. RecordLocked is passed directly and needs a value.
    ''' </summary>
    Public Overridable Function spInsertExcLayer(psExcludeLayer As ExcLayer) As Integer
        ' The insert reuses the update's GUID test. A caller adding a record must fill
        ' ExcLayerGUID first, because this method creates none.
        Dim ExcLayerGUIDParameter As ObjectParameter = If(psExcludeLayer.ExcLayerGUID IsNot Nothing,
                                              New ObjectParameter("ExcLayerGUID", psExcludeLayer.ExcLayerGUID),
                                              New ObjectParameter("ExcLayerGUID", GetType(String)))

        ' The name is guarded the same way, so an unset name is sent as a NULL String.
        Dim excLayerNameParameter As ObjectParameter = If(psExcludeLayer.LayerName IsNot Nothing,
                                                              New ObjectParameter("LayerName", psExcludeLayer.LayerName),
                                                              New ObjectParameter("LayerName", GetType(String)))

        ' RecordLocked has no Nothing test, so it must hold a value. Of the ExcLayer methods, only
        ' this one sends the lock flag.
        Dim recordLockParameter As ObjectParameter = New ObjectParameter("RecordLocked", psExcludeLayer.RecordLocked)

        ' The insert passes three parameters where the update passes two; the extra one is
        ' RecordLocked.
        Return ObjectAdapter.ExecuteFunction("spInsertExcLayer",
            ExcLayerGUIDParameter, excLayerNameParameter, recordLockParameter)
    End Function
#End Region

#Region "IncLayer"
    ''' <summary>
    ''' Sends the same two fields as spUpdateExcLayer, to spUpdateIncLayer. RecordLocked is left out
    ''' here too, so the lock flag set on insert is not changed by this call.
    ''' </summary>
    Public Overridable Function spUpdateIncLayer(psIncludeLayer As IncLayer) As Integer
        ' The literal "IncLayerGUID" selects the include-layer parameter. The exclude-layer
        ' methods send "ExcLayerGUID" instead, so the imports differ in this name.
        Dim IncLayerGUIDParameter As ObjectParameter = If(psIncludeLayer.IncLayerGUID IsNot Nothing,
                                              New ObjectParameter("IncLayerGUID", psIncludeLayer.IncLayerGUID),
                                              New ObjectParameter("IncLayerGUID", GetType(String)))

        ' The variable keeps its exc prefix, but the value comes from psIncludeLayer, so it
        ' carries the include layer's name.
        Dim excLayerNameParameter As ObjectParameter = If(psIncludeLayer.LayerName IsNot Nothing,
                                                              New ObjectParameter("LayerName", psIncludeLayer.LayerName),
                                                              New ObjectParameter("LayerName", GetType(String)))

        ' Like spUpdateExcLayer, this passes two parameters, so the procedure gets only the GUID
        ' and the name.
        Return ObjectAdapter.ExecuteFunction("spUpdateIncLayer",
            IncLayerGUIDParameter, excLayerNameParameter)
    End Function

    ''' <summary>
    ''' Mirrors spInsertExcLayer for include layers. The GUID comes from the caller, and
    ''' RecordLocked is sent as it is.
    ''' </summary>
    Public Overridable Function spInsertIncLayer(psIncludeLayer As IncLayer) As Integer
        ' No GUID is made here. A Nothing IncLayerGUID is sent as a NULL String.
        Dim IncLayerGUIDParameter As ObjectParameter = If(psIncludeLayer.IncLayerGUID IsNot Nothing,
                                              New ObjectParameter("IncLayerGUID", psIncludeLayer.IncLayerGUID),
                                              New ObjectParameter("IncLayerGUID", GetType(String)))

        ' As in the update, the exc-prefixed variable holds the include layer's name.
        Dim excLayerNameParameter As ObjectParameter = If(psIncludeLayer.LayerName IsNot Nothing,
                                                              New ObjectParameter("LayerName", psIncludeLayer.LayerName),
                                                              New ObjectParameter("LayerName", GetType(String)))

        ' RecordLocked is built from its value with no test, so it must hold a value. Of the
        ' IncLayer methods, only this one sends the lock flag.
        Dim recordLockParameter As ObjectParameter = New ObjectParameter("RecordLocked", psIncludeLayer.RecordLocked)

        ' The three parameters have the same shape as spInsertExcLayer: GUID, name and lock flag.
        Return ObjectAdapter.ExecuteFunction("spInsertIncLayer",
            IncLayerGUIDParameter, excLayerNameParameter, recordLockParameter)
    End Function
#End Region

#Region "TagVar"
    ''' <summary>
    ''' Unlike the layer updates, this sends every field of the tag variable, including PartGUId.
    ''' The procedure receives the full record, not a subset.
    ''' </summary>
    Public Overridable Function spUpdateTagVars(psTaggedVar As TagVar) As Integer
        ' This guarded String GUID is sent with the other four fields, each under the name
        ' spUpdateTagVars expects.
        Dim TaggedVarGUIDParameter As ObjectParameter = If(psTaggedVar.TaggedVarGUID IsNot Nothing,
                                              New ObjectParameter("TaggedVarGUID", psTaggedVar.TaggedVarGUID),
                                              New ObjectParameter("TaggedVarGUID", GetType(String)))

        ' Here the literal is "PartGUId", which must match this import's parameter name exactly.
        Dim partGUIdParameter As ObjectParameter = If(psTaggedVar.PartGUId IsNot Nothing,
                                                              New ObjectParameter("PartGUId", psTaggedVar.PartGUId),
                                                              New ObjectParameter("PartGUId", GetType(String)))

        ' An unset variable name goes as a NULL String, and a set one goes as held.
        Dim varNameParameter As ObjectParameter = If(psTaggedVar.VarName IsNot Nothing,
                                                              New ObjectParameter("VarName", psTaggedVar.VarName),
                                                              New ObjectParameter("VarName", GetType(String)))

        ' The value is held and sent as a String, so a number stored here reaches the procedure as
        ' text, not as a numeric type.
        Dim varValueParameter As ObjectParameter = If(psTaggedVar.VarValue IsNot Nothing,
                                                              New ObjectParameter("VarValue", psTaggedVar.VarValue),
                                                              New ObjectParameter("VarValue", GetType(String)))

        ' VarFormula is tested apart from VarValue, so a record can carry a formula with a NULL
        ' value or the other way round. Nothing here computes one from the other.
        Dim varFormulaParameter As ObjectParameter = If(psTaggedVar.VarFormula IsNot Nothing,
                                                              New ObjectParameter("VarFormula", psTaggedVar.VarFormula),
                                                              New ObjectParameter("VarFormula", GetType(String)))

        ' All five are passed on every call, so a field left as Nothing is still sent as NULL
        ' rather than being left out.
        Return ObjectAdapter.ExecuteFunction("spUpdateTagVars",
            TaggedVarGUIDParameter, partGUIdParameter, varNameParameter, varValueParameter, varFormulaParameter)

    End Function

    ''' <summary>
    ''' Sends the same five fields as spUpdateTagVars. The caller supplies TaggedVarGUID, and any
    ''' field left as Nothing is sent as NULL.
    ''' </summary>
    Public Overridable Function spInsertTagVars(psTaggedVar As TagVar) As Integer
        ' This uses the same GUID test as the update, and no GUID is generated here.
        Dim TaggedVarGUIDParameter As ObjectParameter = If(psTaggedVar.TaggedVarGUID IsNot Nothing,
                                              New ObjectParameter("TaggedVarGUID", psTaggedVar.TaggedVarGUID),
                                              New ObjectParameter("TaggedVarGUID", GetType(String)))

        ' The name here is spelled "PartGUID", while spUpdateTagVars uses "PartGUId". Each name
        ' has to match the parameter of its own function import, so neither can be changed apart
        ' from the model.
        Dim partGUIdParameter As ObjectParameter = If(psTaggedVar.PartGUId IsNot Nothing,
                                                              New ObjectParameter("PartGUID", psTaggedVar.PartGUId),
                                                              New ObjectParameter("PartGUID", GetType(String)))

        ' VarName follows the same rule as in the update, with Nothing sent as a NULL String.
        Dim varNameParameter As ObjectParameter = If(psTaggedVar.VarName IsNot Nothing,
                                                              New ObjectParameter("VarName", psTaggedVar.VarName),
                                                              New ObjectParameter("VarName", GetType(String)))

        ' The value goes as text, exactly as held on the object.
        Dim varValueParameter As ObjectParameter = If(psTaggedVar.VarValue IsNot Nothing,
                                                              New ObjectParameter("VarValue", psTaggedVar.VarValue),
                                                              New ObjectParameter("VarValue", GetType(String)))

        ' The formula is sent on its own test, independent of VarValue.
        Dim varFormulaParameter As ObjectParameter = If(psTaggedVar.VarFormula IsNot Nothing,
                                                              New ObjectParameter("VarFormula", psTaggedVar.VarFormula),
                                                              New ObjectParameter("VarFormula", GetType(String)))

        ' Like the update, the insert passes all five parameters. The only difference in the list
        ' is the "PartGUID" spelling used for this import.
        Return ObjectAdapter.ExecuteFunction("spInsertTagVars",
            TaggedVarGUIDParameter, partGUIdParameter, varNameParameter, varValueParameter, varFormulaParameter)

    End Function
#End Region

End Class
