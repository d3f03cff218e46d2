Partial Public Class CurrentDatabase
    Inherits System.Data.Entity.DbContext


#Region "Custom Function Imports"

    ''' <summary>
    ''' Sends one wizard format to spUpdateWizFormat and returns what ExecuteFunction returns, the
    ''' rows-affected count reported for the call. psWizard must not be Nothing, since its members
    ''' are read without a check.
    ''' </summary>
    Public Overridable Function spUpdateWizFormat(ByVal psWizard As WizFormat) As Integer

        ' A negative FormatID is sent as a database NULL typed Long, not as the number. For
        ' example, -1 becomes NULL while 0 is sent as 0, so zero counts as a real ID here.
        Dim FormatIDParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psWizard.FormatID >= 0, New System.Data.Entity.Core.Objects.ObjectParameter("FormatID", psWizard.FormatID), New System.Data.Entity.Core.Objects.ObjectParameter("FormatID", GetType(Long)))

        ' A FormatName of Nothing becomes a NULL typed String. Any other value, whatever its
        ' content, is passed through unchanged.
        Dim FormatNameParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psWizard.FormatName IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("FormatName", psWizard.FormatName), New System.Data.Entity.Core.Objects.ObjectParameter("FormatName", GetType(String)))

        ' FormatSpec is tested only against Nothing, so its text is never checked, trimmed or
        ' parsed here. Whatever string the caller holds reaches the procedure as it stands, and
        ' only a missing value turns into a NULL typed String.
        Dim FormatSpecParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psWizard.FormatSpec IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("FormatSpec", psWizard.FormatSpec), New System.Data.Entity.Core.Objects.ObjectParameter("FormatSpec", GetType(String)))

        ' MaterialFormat is nullable. When it has no value, the parameter still carries the
        ' Boolean type so the provider can bind a typed NULL.
        Dim MaterialFormatParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psWizard.MaterialFormat.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("MaterialFormat", psWizard.MaterialFormat), New System.Data.Entity.Core.Objects.ObjectParameter("MaterialFormat", GetType(Boolean)))

        ' FormatType follows the same rule as FormatID: below zero goes as NULL, zero and up go as
        ' the value.
        Dim FormatTypeParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psWizard.FormatType >= 0, New System.Data.Entity.Core.Objects.ObjectParameter("FormatType", psWizard.FormatType), New System.Data.Entity.Core.Objects.ObjectParameter("FormatType", GetType(Long)))


        ' The procedure name and each ObjectParameter name must match the function import and its
        ' parameter names. Renaming one side alone breaks the call at run time, not at compile
        ' time.
        Return ObjectAdapter.ExecuteFunction("spUpdateWizFormat", FormatIDParameter, FormatNameParameter, FormatSpecParameter, MaterialFormatParameter, FormatTypeParameter)

    End Function

    ''' <summary>
    ''' Same NULL rules as spUpdateWizFormat, but no FormatID is passed. The caller supplies no key
    ''' for the new row.
    ''' </summary>
    Public Overridable Function spInsertWizFormat(ByVal psWizard As WizFormat) As Integer


        ' A FormatName of Nothing is sent as NULL, not as an empty string.
        Dim FormatNameParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psWizard.FormatName IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("FormatName", psWizard.FormatName), New System.Data.Entity.Core.Objects.ObjectParameter("FormatName", GetType(String)))

        ' FormatSpec uses the Nothing-only test, as in spUpdateWizFormat. A WizFormat that is
        ' first inserted and later updated therefore sends its spec the same way both times.
        Dim FormatSpecParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psWizard.FormatSpec IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("FormatSpec", psWizard.FormatSpec), New System.Data.Entity.Core.Objects.ObjectParameter("FormatSpec", GetType(String)))

        ' When MaterialFormat has a value, the nullable is boxed as the plain value it holds, so
        ' the parameter takes its type from that value. When it is empty, GetType(Boolean)
        ' supplies the type instead. For example, False has HasValue true and goes as False, while
        ' only an empty value goes as NULL.
        Dim MaterialFormatParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psWizard.MaterialFormat.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("MaterialFormat", psWizard.MaterialFormat), New System.Data.Entity.Core.Objects.ObjectParameter("MaterialFormat", GetType(Boolean)))

        ' A negative FormatType is sent as NULL. For example, -1 becomes NULL while 0 is sent as
        ' 0.
        Dim FormatTypeParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psWizard.FormatType >= 0, New System.Data.Entity.Core.Objects.ObjectParameter("FormatType", psWizard.FormatType), New System.Data.Entity.Core.Objects.ObjectParameter("FormatType", GetType(Long)))


        ' This returns the rows-affected count from ExecuteFunction, not a new FormatID.
        Return ObjectAdapter.ExecuteFunction("spInsertWizFormat", FormatNameParameter, FormatSpecParameter, MaterialFormatParameter, FormatTypeParameter)

    End Function

    ''' <summary>
    ''' Writes the whole set of system defaults in one call, with no key parameter. Every field is
    ''' sent each time: a property left Nothing or without a value goes as NULL rather than being
    ''' skipped. Callers changing one setting should start from the full current settings. psSysDef
    ''' must not be Nothing.
    ''' </summary>
    Public Overridable Function spUpdateSystemDefaults(ByVal psSysDef As SystemDefault) As Integer

        ' String settings (folders, layers, queues, paths, material attributes) use the same
        ' pattern: Nothing becomes a NULL typed String, and any other value is passed unchanged.
        Dim KnwDwgDirParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.KnwDwgDir IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("KnwDwgDir", psSysDef.KnwDwgDir), New System.Data.Entity.Core.Objects.ObjectParameter("KnwDwgDir", GetType(String)))

        ' The first ObjectParameter argument is the name sent to the procedure, and the property
        ' only supplies the value. Renaming the property leaves the sent name untouched, but
        ' editing the quoted name changes what the procedure receives.
        Dim DOITFileDirParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.DOITFileDir IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("DOITFileDir", psSysDef.DOITFileDir), New System.Data.Entity.Core.Objects.ObjectParameter("DOITFileDir", GetType(String)))

        ' The test is on Nothing only. A caller that never filled in GCodeFileDir sends NULL for
        ' it, exactly as a caller that deliberately left it empty would, because this method
        ' cannot tell the two apart.
        Dim GCodeFileDirParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.GCodeFileDir IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("GCodeFileDir", psSysDef.GCodeFileDir), New System.Data.Entity.Core.Objects.ObjectParameter("GCodeFileDir", GetType(String)))

        ' DefaultSCNDir is sent as a string. Nothing here checks that the folder exists or that
        ' the text is a well-formed path.
        Dim DefaultSCNDirParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.DefaultSCNDir IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("DefaultSCNDir", psSysDef.DefaultSCNDir), New System.Data.Entity.Core.Objects.ObjectParameter("DefaultSCNDir", GetType(String)))

        ' DefaultDWGDir and the DefaultDXFDir parameter below are built from separate properties.
        ' One can go as NULL while the other carries a path.
        Dim DefaultDWGDirParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.DefaultDWGDir IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("DefaultDWGDir", psSysDef.DefaultDWGDir), New System.Data.Entity.Core.Objects.ObjectParameter("DefaultDWGDir", GetType(String)))

        ' Only the If chooses between the value and a typed NULL. No fallback folder is filled in
        ' when DefaultDXFDir is Nothing, so the procedure sees NULL.
        Dim DefaultDXFDirParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.DefaultDXFDir IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("DefaultDXFDir", psSysDef.DefaultDXFDir), New System.Data.Entity.Core.Objects.ObjectParameter("DefaultDXFDir", GetType(String)))

        ' OutsideNestLayers is passed as one string. Any list or separator inside it is not split
        ' or checked here, so its format is whatever the caller stored.
        Dim OutsideNestLayersParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.OutsideNestLayers IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("OutsideNestLayers", psSysDef.OutsideNestLayers), New System.Data.Entity.Core.Objects.ObjectParameter("OutsideNestLayers", GetType(String)))

        ' The NULL case is built with GetType(String) because a parameter with no value has
        ' nothing to infer its type from. The declared type is what lets the provider bind the
        ' NULL.
        Dim DOITLayersParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.DOITLayers IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("DOITLayers", psSysDef.DOITLayers), New System.Data.Entity.Core.Objects.ObjectParameter("DOITLayers", GetType(String)))

        ' StartPointShiftLayers is one of three layer settings sent as plain strings. Each is
        ' checked on its own, so any of them may go as NULL without affecting the others.
        Dim StartPointShiftLayersParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.StartPointShiftLayers IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("StartPointShiftLayers", psSysDef.StartPointShiftLayers), New System.Data.Entity.Core.Objects.ObjectParameter("StartPointShiftLayers", GetType(String)))

        ' M2CPath, M2CVersion and M2CFullVersion are three separate parameters, and no check here
        ' ties them together. A path with no version, or a version with no path, is sent exactly
        ' as the properties hold it.
        Dim M2CPathParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.M2CPath IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("M2CPath", psSysDef.M2CPath), New System.Data.Entity.Core.Objects.ObjectParameter("M2CPath", GetType(String)))

        ' M2CVersion is sent as text, not parsed into a number, so its characters reach the
        ' procedure unchanged whenever it is not Nothing.
        Dim M2CVersionParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.M2CVersion IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("M2CVersion", psSysDef.M2CVersion), New System.Data.Entity.Core.Objects.ObjectParameter("M2CVersion", GetType(String)))

        ' M2CFullVersion is independent of M2CVersion above. Nothing here compares the two strings
        ' or derives one from the other.
        Dim M2CFullVersionParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.M2CFullVersion IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("M2CFullVersion", psSysDef.M2CFullVersion), New System.Data.Entity.Core.Objects.ObjectParameter("M2CFullVersion", GetType(String)))

        ' DataBasePath is written like any other string setting. This method only reads it to
        ' build a parameter and does not use it for the context's own connection.
        Dim DataBasePathParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.DataBasePath IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("DataBasePath", psSysDef.DataBasePath), New System.Data.Entity.Core.Objects.ObjectParameter("DataBasePath", GetType(String)))

        ' LabelFile follows the Nothing test. The file name is not opened or checked for existence
        ' before it is sent.
        Dim LabelFileParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.LabelFile IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("LabelFile", psSysDef.LabelFile), New System.Data.Entity.Core.Objects.ObjectParameter("LabelFile", GetType(String)))

        ' SmallArea's NULL branch is typed String, in line with the other text settings, so an
        ' empty SmallArea is bound as text rather than as a number.
        Dim SmallAreaParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.SmallArea IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("SmallArea", psSysDef.SmallArea), New System.Data.Entity.Core.Objects.ObjectParameter("SmallArea", GetType(String)))

        ' This and the other parameters built without an If are passed without the Nothing test
        ' used elsewhere, so the property value goes through as it stands. False and 0 are sent as
        ' values, not as NULL.
        Dim IsOldFormatParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("IsOldFormat", psSysDef.IsOldFormat)

        ' ScrapManagement has no If, so this line has no branch that could produce the typed NULL
        ' the nullable settings use. Its parameter type is inferred from whatever value the
        ' property returns.
        Dim ScrapManagementParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("ScrapManagement", psSysDef.ScrapManagement)

        ' WmfFile has no NULL branch of its own. The HasValue pattern used for MeasurementSystem
        ' below is what yields a typed NULL, and this line does not use it.
        Dim WmfFileParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("WmfFile", psSysDef.WmfFile)

        ' RenameLayers closes the run of four settings sent without a test. It is the last one
        ' before the first nullable Integer setting.
        Dim RenameLayersParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("RenameLayers", psSysDef.RenameLayers)

        ' Nullable numeric settings send a NULL typed Integer when empty. The declared type should
        ' stay in line with the procedure's parameter type.
        Dim MeasurementSystemParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.MeasurementSystem.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("MeasurementSystem", psSysDef.MeasurementSystem), New System.Data.Entity.Core.Objects.ObjectParameter("MeasurementSystem", GetType(Integer)))

        ' DefaultMaterial is sent as text. Nothing here checks it against any list of materials,
        ' so an unknown name reaches the procedure unchanged.
        Dim DefaultMaterialParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.DefaultMaterial IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("DefaultMaterial", psSysDef.DefaultMaterial), New System.Data.Entity.Core.Objects.ObjectParameter("DefaultMaterial", GetType(String)))

        ' DefaultInQueue, DefaultOutQueue and DefaultStaticQueue are three independent strings.
        ' Each becomes NULL only when its own property is Nothing.
        Dim DefaultInQueueParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.DefaultInQueue IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("DefaultInQueue", psSysDef.DefaultInQueue), New System.Data.Entity.Core.Objects.ObjectParameter("DefaultInQueue", GetType(String)))

        ' A queue set to the same text as another queue is still sent. Duplicates across the three
        ' queue settings are not detected here.
        Dim DefaultOutQueueParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.DefaultOutQueue IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("DefaultOutQueue", psSysDef.DefaultOutQueue), New System.Data.Entity.Core.Objects.ObjectParameter("DefaultOutQueue", GetType(String)))

        Dim DefaultStaticQueueParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.DefaultStaticQueue IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("DefaultStaticQueue", psSysDef.DefaultStaticQueue), New System.Data.Entity.Core.Objects.ObjectParameter("DefaultStaticQueue", GetType(String)))

        ' An empty DefaultQty is sent as NULL, not as 0, so zero and "not set" stay distinct.
        Dim DefaultQtyParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.DefaultQty.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("DefaultQty", psSysDef.DefaultQty), New System.Data.Entity.Core.Objects.ObjectParameter("DefaultQty", GetType(Integer)))

        ' NameSpace1 through NameSpace5 are each tested on their own. Any mix of set and empty
        ' slots is sent as given.
        Dim NameSpace1Parameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.NameSpace1.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace1", psSysDef.NameSpace1), New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace1", GetType(Integer)))

        ' NameSpace2 has its own HasValue test. For example, NameSpace1 = 3 with NameSpace2 empty
        ' sends 3 and then a NULL typed Integer, and no later value shifts into the empty slot.
        Dim NameSpace2Parameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.NameSpace2.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace2", psSysDef.NameSpace2), New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace2", GetType(Integer)))

        ' NameSpace3's NULL branch is typed Integer, like the other four slots, so an empty slot
        ' is bound with the same type whichever of the five it is.
        Dim NameSpace3Parameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.NameSpace3.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace3", psSysDef.NameSpace3), New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace3", GetType(Integer)))

        ' A NameSpace4 value of 0 has HasValue true and is sent as 0. Only an empty nullable
        ' becomes NULL.
        Dim NameSpace4Parameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.NameSpace4.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace4", psSysDef.NameSpace4), New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace4", GetType(Integer)))

        ' NameSpace5 is the last slot. The five are sent as separate parameters, not packed into
        ' one value, so the procedure receives each one individually.
        Dim NameSpace5Parameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.NameSpace5.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace5", psSysDef.NameSpace5), New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace5", GetType(Integer)))

        ' AxesIdentifier is bound as Boolean when empty. A value of False still has HasValue true,
        ' so it is sent as a value and not as NULL.
        Dim AxesIdentifierParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.AxesIdentifier.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("AxesIdentifier", psSysDef.AxesIdentifier), New System.Data.Entity.Core.Objects.ObjectParameter("AxesIdentifier", GetType(Boolean)))

        ' UseDelimiter and DelimiterStandard below are tested separately. UseDelimiter may be
        ' False while DelimiterStandard still carries a number, and nothing here clears one
        ' because of the other.
        Dim UseDelimiterParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.UseDelimiter.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("UseDelimiter", psSysDef.UseDelimiter), New System.Data.Entity.Core.Objects.ObjectParameter("UseDelimiter", GetType(Boolean)))

        ' DelimiterStandard goes as a NULL typed Integer when empty. That matches the NameSpace
        ' slots rather than the Long layout values further down.
        Dim DelimiterStandardParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.DelimiterStandard.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("DelimiterStandard", psSysDef.DelimiterStandard), New System.Data.Entity.Core.Objects.ObjectParameter("DelimiterStandard", GetType(Integer)))

        ' DelimiterOther is text with a Nothing test. It is sent alongside DelimiterStandard, and
        ' no rule here chooses one over the other.
        Dim DelimiterOtherParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.DelimiterOther IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("DelimiterOther", psSysDef.DelimiterOther), New System.Data.Entity.Core.Objects.ObjectParameter("DelimiterOther", GetType(String)))

        ' MatAttrib1 through MatAttrib10 are independent. An unset attribute in the middle still
        ' goes as its own NULL, so later ones keep their positions by name.
        Dim MatAttrib1Parameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.MatAttrib1 IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib1", psSysDef.MatAttrib1), New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib1", GetType(String)))

        ' MatAttrib2 through MatAttrib10 repeat the MatAttrib1 line with only the number changed.
        ' When copying one, the property, the variable and the quoted name must all carry the same
        ' number, or a value is sent under the wrong name.
        Dim MatAttrib2Parameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.MatAttrib2 IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib2", psSysDef.MatAttrib2), New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib2", GetType(String)))

        Dim MatAttrib3Parameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.MatAttrib3 IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib3", psSysDef.MatAttrib3), New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib3", GetType(String)))

        Dim MatAttrib4Parameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.MatAttrib4 IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib4", psSysDef.MatAttrib4), New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib4", GetType(String)))

        ' For example, with MatAttrib5 set to Nothing and MatAttrib6 set, MatAttrib5 goes as a
        ' NULL typed String and MatAttrib6 as its text, each under its own name.
        Dim MatAttrib5Parameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.MatAttrib5 IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib5", psSysDef.MatAttrib5), New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib5", GetType(String)))

        Dim MatAttrib6Parameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.MatAttrib6 IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib6", psSysDef.MatAttrib6), New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib6", GetType(String)))

        Dim MatAttrib7Parameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.MatAttrib7 IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib7", psSysDef.MatAttrib7), New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib7", GetType(String)))

        Dim MatAttrib8Parameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.MatAttrib8 IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib8", psSysDef.MatAttrib8), New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib8", GetType(String)))

        Dim MatAttrib9Parameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.MatAttrib9 IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib9", psSysDef.MatAttrib9), New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib9", GetType(String)))

        ' All ten attribute parameters are built even when every attribute is Nothing, so the call
        ' always carries ten of them.
        Dim MatAttrib10Parameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.MatAttrib10 IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib10", psSysDef.MatAttrib10), New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib10", GetType(String)))

        ' TurnOffThoughtBubbleHelp is sent directly. Its type is inferred from its value rather
        ' than given through GetType.
        Dim TurnOffThoughtBubbleHelpParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("TurnOffThoughtBubbleHelp", psSysDef.TurnOffThoughtBubbleHelp)

        ' ShapeDoneFolder and ShapeDone on the next line are separate settings. The folder is text
        ' with a Nothing test, while ShapeDone is passed straight through.
        Dim ShapeDoneFolderParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.ShapeDoneFolder IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("ShapeDoneFolder", psSysDef.ShapeDoneFolder), New System.Data.Entity.Core.Objects.ObjectParameter("ShapeDoneFolder", GetType(String)))

        ' ShapeDone is sent as it is even when ShapeDoneFolder above went as NULL. No check here
        ' links the two.
        Dim ShapeDoneParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("ShapeDone", psSysDef.ShapeDone)

        ' AutoNestPartsPath follows the string rule, so a path of Nothing goes as NULL. The path
        ' is not checked on disk.
        Dim AutoNestPartsPathParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.AutoNestPartsPath IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("AutoNestPartsPath", psSysDef.AutoNestPartsPath), New System.Data.Entity.Core.Objects.ObjectParameter("AutoNestPartsPath", GetType(String)))

        ' OutsideLayerPrefix is passed without a Nothing test, unlike the layer lists near the top
        ' of this method. It therefore never takes the typed String NULL branch that those use.
        Dim OutsideLayerPrefixParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("OutsideLayerPrefix", psSysDef.OutsideLayerPrefix)

        ' EnableTiaraSS, EnableMaterialHandling and EnableGCodeScanning are three untested
        ' parameters in a row. Each carries its property value as given.
        Dim EnableTiaraSSParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("EnableTiaraSS", psSysDef.EnableTiaraSS)

        Dim EnableMaterialHandlingParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("EnableMaterialHandling", psSysDef.EnableMaterialHandling)

        ' EnableGCodeScanning is independent of GCodeFileDir near the top. The method sends both
        ' as given, whether or not they agree.
        Dim EnableGCodeScanningParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("EnableGCodeScanning", psSysDef.EnableGCodeScanning)

        ' DefaultPrinter is text with a Nothing test. The printer name is not checked here against
        ' any printers.
        Dim DefaultPrinterParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.DefaultPrinter IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("DefaultPrinter", psSysDef.DefaultPrinter), New System.Data.Entity.Core.Objects.ObjectParameter("DefaultPrinter", GetType(String)))

        ' AutoPrintLimitCheckRpt is sent straight through. DefaultPrinter above may go as NULL
        ' while this is set, and nothing here prevents that pairing.
        Dim AutoPrintLimitCheckRptParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("AutoPrintLimitCheckRpt", psSysDef.AutoPrintLimitCheckRpt)

        ' IncludeDynVars and EnablePartPreview on the next line are untested. Each is sent with
        ' the type of its current value.
        Dim IncludeDynVarsParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("IncludeDynVars", psSysDef.IncludeDynVars)

        ' EnablePartPreview is the last untested setting before the nullable Long block.
        ' ShowPartProperties and CodeSingleOutput at the end use the untested pattern as well.
        Dim EnablePartPreviewParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("EnablePartPreview", psSysDef.EnablePartPreview)

        ' The layout and code values from here on are nullable Long. When empty, they go as NULL
        ' typed Long, so an unset window size is never sent as 0.
        Dim MatDescCodeParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.MatDescCode.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("MatDescCode", psSysDef.MatDescCode), New System.Data.Entity.Core.Objects.ObjectParameter("MatDescCode", GetType(Long)))

        ' WindowWidth and WindowHeight are tested separately. For example, WindowWidth = 800 with
        ' WindowHeight empty sends 800 and a NULL typed Long, so one size can be sent without the
        ' other.
        Dim WindowWidthParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.WindowWidth.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("WindowWidth", psSysDef.WindowWidth), New System.Data.Entity.Core.Objects.ObjectParameter("WindowWidth", GetType(Long)))

        ' A WindowHeight of 0 has a value and goes as 0, not NULL.
        Dim WindowHeightParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.WindowHeight.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("WindowHeight", psSysDef.WindowHeight), New System.Data.Entity.Core.Objects.ObjectParameter("WindowHeight", GetType(Long)))

        ' lvJobsHeight is bound as Long when empty, matching the window sizes rather than the
        ' Integer used for the NameSpace slots.
        Dim lvJobsHeightParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.lvJobsHeight.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("lvJobsHeight", psSysDef.lvJobsHeight), New System.Data.Entity.Core.Objects.ObjectParameter("lvJobsHeight", GetType(Long)))

        ' dgPartsHeight is independent of lvJobsHeight above. The two heights are not summed,
        ' compared with WindowHeight or limited here.
        Dim dgPartsHeightParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.dgPartsHeight.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("dgPartsHeight", psSysDef.dgPartsHeight), New System.Data.Entity.Core.Objects.ObjectParameter("dgPartsHeight", GetType(Long)))

        ' SplitContainerDistance is sent as stored, with no clamp to the window sizes. A value
        ' larger than WindowWidth or WindowHeight passes through unchanged.
        Dim SplitContainerDistanceParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.SplitContainerDistance.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("SplitContainerDistance", psSysDef.SplitContainerDistance), New System.Data.Entity.Core.Objects.ObjectParameter("SplitContainerDistance", GetType(Long)))

        ' PAGMaterials follows the nullable Long pattern: an empty value goes as NULL, and 0 goes
        ' as 0.
        Dim PAGMaterialsParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.PAGMaterials.HasValue, New System.Data.Entity.Core.Objects.ObjectParameter("PAGMaterials", psSysDef.PAGMaterials), New System.Data.Entity.Core.Objects.ObjectParameter("PAGMaterials", GetType(Long)))

        ' ContinuousJobId has no HasValue or Nothing test, unlike the Long values just above. It
        ' is sent as the property holds it, without a typed NULL branch.
        Dim ContinuousJobIdParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("ContinuousJobId", psSysDef.ContinuousJobId)

        ' SubfolderCodeSingleDWGs, SubfolderLabels, SubfolderNestedDWGS and SubfolderReports are
        ' four untested parameters. Each goes with the type of its own value.
        Dim SubfolderCodeSingleDWGsParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("SubfolderCodeSingleDWGs", psSysDef.SubfolderCodeSingleDWGs)

        Dim SubfolderLabelsParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("SubfolderLabels", psSysDef.SubfolderLabels)

        ' SubfolderNestedDWGS ends in a capital S in the property, the variable and the quoted
        ' name alike. Keep all three in step when editing this line.
        Dim SubfolderNestedDWGSParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("SubfolderNestedDWGS", psSysDef.SubfolderNestedDWGS)

        Dim SubfolderReportsParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("SubfolderReports", psSysDef.SubfolderReports)

        ' DefaultImpWizard is text with a Nothing test. Nothing here checks it against the
        ' WizFormat rows written by spUpdateWizFormat or spInsertWizFormat.
        Dim DefaultImpWizardParameter As System.Data.Entity.Core.Objects.ObjectParameter = If(psSysDef.DefaultImpWizard IsNot Nothing, New System.Data.Entity.Core.Objects.ObjectParameter("DefaultImpWizard", psSysDef.DefaultImpWizard), New System.Data.Entity.Core.Objects.ObjectParameter("DefaultImpWizard", GetType(String)))

        ' ShowPartProperties is sent straight through, with its type taken from its value.
        Dim ShowPartPropertiesParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("ShowPartProperties", psSysDef.ShowPartProperties)

        ' CodeSingleOutput is the last parameter built. Every parameter is created before the
        ' single ExecuteFunction call below, so no database work happens until that call.
        Dim CodeSingleOutputParameter As System.Data.Entity.Core.Objects.ObjectParameter = New System.Data.Entity.Core.Objects.ObjectParameter("CodeSingleOutput", psSysDef.CodeSingleOutput)

        ' Adding a setting needs both a parameter built above and its entry in this list. A
        ' parameter that is built but left out of this list never reaches the procedure. Parameter
        ' names must match the procedure's parameter names. The return value is the rows-affected
        ' count from ExecuteFunction.
        Return ObjectAdapter.ExecuteFunction("spUpdateSystemDefaults", KnwDwgDirParameter, DOITFileDirParameter, GCodeFileDirParameter, DefaultSCNDirParameter, DefaultDWGDirParameter, DefaultDXFDirParameter, OutsideNestLayersParameter, DOITLayersParameter, StartPointShiftLayersParameter, M2CPathParameter, M2CVersionParameter, M2CFullVersionParameter, DataBasePathParameter, LabelFileParameter, SmallAreaParameter, IsOldFormatParameter, ScrapManagementParameter, WmfFileParameter, RenameLayersParameter, MeasurementSystemParameter, DefaultMaterialParameter, DefaultInQueueParameter, DefaultOutQueueParameter, DefaultStaticQueueParameter, DefaultQtyParameter, NameSpace1Parameter, NameSpace2Parameter, NameSpace3Parameter, NameSpace4Parameter, NameSpace5Parameter, AxesIdentifierParameter, UseDelimiterParameter, DelimiterStandardParameter, DelimiterOtherParameter, MatAttrib1Parameter, MatAttrib2Parameter, MatAttrib3Parameter, MatAttrib4Parameter, MatAttrib5Parameter, MatAttrib6Parameter, MatAttrib7Parameter, MatAttrib8Parameter, MatAttrib9Parameter, MatAttrib10Parameter, TurnOffThoughtBubbleHelpParameter, ShapeDoneFolderParameter, ShapeDoneParameter, AutoNestPartsPathParameter, OutsideLayerPrefixParameter, EnableTiaraSSParameter, EnableMaterialHandlingParameter, EnableGCodeScanningParameter, DefaultPrinterParameter, AutoPrintLimitCheckRptParameter, IncludeDynVarsParameter, MatDescCodeParameter, WindowWidthParameter, WindowHeightParameter, lvJobsHeightParameter, dgPartsHeightParameter, SplitContainerDistanceParameter, PAGMaterialsParameter, ContinuousJobIdParameter, SubfolderCodeSingleDWGsParameter, SubfolderLabelsParameter, SubfolderNestedDWGSParameter, SubfolderReportsParameter, DefaultImpWizardParameter, ShowPartPropertiesParameter, CodeSingleOutputParameter)

    End Function

#End Region


End Class
