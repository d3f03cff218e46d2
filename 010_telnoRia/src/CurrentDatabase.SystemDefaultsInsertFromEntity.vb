Imports telnoRia.Interfaces
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

Partial Public Class CurrentDatabase
    Inherits System.Data.Entity.DbContext


    ''' <summary>
    ''' Sends one SystemDefault to the sp_SystemDefaults_Insert function import as a flat list of
    ''' ObjectParameters and returns the Integer that ExecuteFunction reports. psSysDef must not be
    ''' Nothing, or the first property read throws before anything reaches the database. Nothing is
    ''' written back to psSysDef.
    ''' </summary>
    Public Overridable Function sp_SystemDefaults_Insert(psSysDef As SystemDefault) As Integer
        ' Every nullable reference setting follows this pattern. The ObjectParameter(name, value)
        ' constructor rejects a Nothing value, so a missing setting goes through the (name, type)
        ' constructor instead. That gives a parameter with no value but a declared type, and the
        ' procedure receives a database null. Parameter names are literal strings and must match
        ' the function import's parameter names exactly; renaming a property does not rename its
        ' parameter.
        Dim AcadLocParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' Only Nothing counts as missing. An empty string is a real value and reaches the
        ' procedure as an empty string, not as null.
        If Not psSysDef.AcadLoc Is Nothing Then
            ' A set AcadLoc gives a parameter whose type is taken from the value itself, so a
            ' String value declares the same String type as the fallback below. For example,
            ' AcadLoc = "abc" is sent as exactly "abc". No trimming, path check or length check
            ' happens here.
            AcadLocParameter = New System.Data.Entity.Core.Objects.ObjectParameter("AcadLoc", psSysDef.AcadLoc)
        Else
            ' The fallback type matches the property's type, here String, so the parameter has the
            ' same type whether or not a value is present.
            AcadLocParameter = New System.Data.Entity.Core.Objects.ObjectParameter("AcadLoc", GetType(String))
        End If

        ' Every call builds a fresh ObjectParameter for each of the 76 settings and caches none of
        ' them. Two calls therefore never share parameter objects or leftover values. ZalrelioLoc
        ' is the second argument handed to ExecuteFunction.
        Dim ZalrelioLocParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' A set value is read twice, once in this test and once in the constructor below, so the
        ' getter runs two times for a non-null setting.
        If Not psSysDef.ZalrelioLoc Is Nothing Then
            ' For example, ZalrelioLoc = "x" yields a String parameter named ZalrelioLoc that
            ' holds "x".
            ZalrelioLocParameter = New System.Data.Entity.Core.Objects.ObjectParameter("ZalrelioLoc", psSysDef.ZalrelioLoc)
        Else
            ' With ZalrelioLoc Nothing, this branch gives a String-typed parameter with no value,
            ' and the procedure sees null in that slot.
            ZalrelioLocParameter = New System.Data.Entity.Core.Objects.ObjectParameter("ZalrelioLoc", GetType(String))
        End If

        ' KnwDwgDir gets the same Is Nothing test. No folder existence or format check is made
        ' here, so any string goes to the procedure as stored, even one that names no real
        ' directory.
        Dim KnwDwgDirParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.KnwDwgDir Is Nothing Then
            ' KnwDwgDir is the third argument in the ExecuteFunction list. Parameters are built in
            ' the same order they are passed, which keeps the two lists easy to compare.
            KnwDwgDirParameter = New System.Data.Entity.Core.Objects.ObjectParameter("KnwDwgDir", psSysDef.KnwDwgDir)
        Else
            ' The GetType(String) fallback keeps KnwDwgDir String-typed whether the value is
            ' present or missing.
            KnwDwgDirParameter = New System.Data.Entity.Core.Objects.ObjectParameter("KnwDwgDir", GetType(String))
        End If

        ' DOITFileDir and the directory settings after it each run their own null test. Setting
        ' one never fills in another, so each missing one arrives as a separate null.
        Dim DOITFileDirParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.DOITFileDir Is Nothing Then
            ' For example, DOITFileDir = "" is sent as an empty string, because only Nothing takes
            ' the typed-null branch.
            DOITFileDirParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DOITFileDir", psSysDef.DOITFileDir)
        Else
            DOITFileDirParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DOITFileDir", GetType(String))
        End If

        ' GCodeFileDir, the fifth argument, is independent of GCodeExt further down. A directory
        ' can be sent with a null extension, or the reverse, and nothing here rejects either mix.
        Dim GCodeFileDirParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.GCodeFileDir Is Nothing Then
            ' The text is forwarded unchanged. A trailing separator or relative path is neither
            ' added nor removed.
            GCodeFileDirParameter = New System.Data.Entity.Core.Objects.ObjectParameter("GCodeFileDir", psSysDef.GCodeFileDir)
        Else
            GCodeFileDirParameter = New System.Data.Entity.Core.Objects.ObjectParameter("GCodeFileDir", GetType(String))
        End If

        ' DefaultSCNDir, DefaultDWGDir and DefaultDXFDir are three independent String parameters,
        ' arguments six to eight. Nothing in this method compares them or derives one from
        ' another.
        Dim DefaultSCNDirParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.DefaultSCNDir Is Nothing Then
            DefaultSCNDirParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultSCNDir", psSysDef.DefaultSCNDir)
        Else
            DefaultSCNDirParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultSCNDir", GetType(String))
        End If

        ' DefaultDWGDir follows the same rule: Nothing becomes a typed null and any other string,
        ' including an empty one, is sent as it stands.
        Dim DefaultDWGDirParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.DefaultDWGDir Is Nothing Then
            DefaultDWGDirParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultDWGDir", psSysDef.DefaultDWGDir)
        Else
            DefaultDWGDirParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultDWGDir", GetType(String))
        End If

        ' DefaultDXFDir is the last of the directory settings before the layer strings, so it is
        ' the eighth argument in the call.
        Dim DefaultDXFDirParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.DefaultDXFDir Is Nothing Then
            DefaultDXFDirParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultDXFDir", psSysDef.DefaultDXFDir)
        Else
            DefaultDXFDirParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultDXFDir", GetType(String))
        End If

        ' OutsideNestLayers is sent as one string. This method does not split it into layer names,
        ' check separators or drop duplicate names, so its content reaches the procedure exactly
        ' as stored.
        Dim OutsideNestLayersParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.OutsideNestLayers Is Nothing Then
            OutsideNestLayersParameter = New System.Data.Entity.Core.Objects.ObjectParameter("OutsideNestLayers", psSysDef.OutsideNestLayers)
        Else
            OutsideNestLayersParameter = New System.Data.Entity.Core.Objects.ObjectParameter("OutsideNestLayers", GetType(String))
        End If

        ' DOITLayers, the tenth argument, is handled like OutsideNestLayers. Its text is not
        ' parsed here, and only Nothing turns into null.
        Dim DOITLayersParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.DOITLayers Is Nothing Then
            DOITLayersParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DOITLayers", psSysDef.DOITLayers)
        Else
            DOITLayersParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DOITLayers", GetType(String))
        End If

        ' StartPointShiftLayers is another single layer string. It is independent of the two layer
        ' settings before it, so any of the three can be null while the others are set.
        Dim StartPointShiftLayersParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.StartPointShiftLayers Is Nothing Then
            StartPointShiftLayersParameter = New System.Data.Entity.Core.Objects.ObjectParameter("StartPointShiftLayers", psSysDef.StartPointShiftLayers)
        Else
            StartPointShiftLayersParameter = New System.Data.Entity.Core.Objects.ObjectParameter("StartPointShiftLayers", GetType(String))
        End If

        ' M2CPath, M2CVersion and M2CFullVersion are three separate String parameters, arguments
        ' 12 to 14. Nothing here derives one from another, so M2CVersion can be set while
        ' M2CFullVersion is null.
        Dim M2CPathParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.M2CPath Is Nothing Then
            M2CPathParameter = New System.Data.Entity.Core.Objects.ObjectParameter("M2CPath", psSysDef.M2CPath)
        Else
            M2CPathParameter = New System.Data.Entity.Core.Objects.ObjectParameter("M2CPath", GetType(String))
        End If

        ' The version text is sent as given. No format or comparison against M2CFullVersion is
        ' applied in this method.
        Dim M2CVersionParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.M2CVersion Is Nothing Then
            M2CVersionParameter = New System.Data.Entity.Core.Objects.ObjectParameter("M2CVersion", psSysDef.M2CVersion)
        Else
            M2CVersionParameter = New System.Data.Entity.Core.Objects.ObjectParameter("M2CVersion", GetType(String))
        End If

        ' M2CFullVersion gets its own typed-null fallback, so a missing full version does not
        ' affect how M2CVersion is sent.
        Dim M2CFullVersionParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.M2CFullVersion Is Nothing Then
            M2CFullVersionParameter = New System.Data.Entity.Core.Objects.ObjectParameter("M2CFullVersion", psSysDef.M2CFullVersion)
        Else
            M2CFullVersionParameter = New System.Data.Entity.Core.Objects.ObjectParameter("M2CFullVersion", GetType(String))
        End If

        ' DataBasePath is only sent as a parameter value. This method does not use it to open or
        ' pick a connection, because the call at the end always goes through ObjectAdapter.
        Dim DataBasePathParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.DataBasePath Is Nothing Then
            DataBasePathParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DataBasePath", psSysDef.DataBasePath)
        Else
            DataBasePathParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DataBasePath", GetType(String))
        End If

        ' LabelFile is the 16th argument. A file name that does not exist on disk is still sent,
        ' since no file check is made here.
        Dim LabelFileParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.LabelFile Is Nothing Then
            LabelFileParameter = New System.Data.Entity.Core.Objects.ObjectParameter("LabelFile", psSysDef.LabelFile)
        Else
            LabelFileParameter = New System.Data.Entity.Core.Objects.ObjectParameter("LabelFile", GetType(String))
        End If

        ' SmallArea falls back to GetType(String). For both branches to declare the same type, the
        ' property's runtime value must also be a String when it is set.
        Dim SmallAreaParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.SmallArea Is Nothing Then
            SmallAreaParameter = New System.Data.Entity.Core.Objects.ObjectParameter("SmallArea", psSysDef.SmallArea)
        Else
            SmallAreaParameter = New System.Data.Entity.Core.Objects.ObjectParameter("SmallArea", GetType(String))
        End If

        ' GCodeExt is the 18th and last of the leading string settings. After it, the next four
        ' parameters are built directly with no null test.
        Dim GCodeExtParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.GCodeExt Is Nothing Then
            GCodeExtParameter = New System.Data.Entity.Core.Objects.ObjectParameter("GCodeExt", psSysDef.GCodeExt)
        Else
            GCodeExtParameter = New System.Data.Entity.Core.Objects.ObjectParameter("GCodeExt", GetType(String))
        End If

        ' From here on, flag-style settings are passed as they stand, with no typed-null branch.
        ' Each of these properties must hold a value when this method runs: a Nothing value makes
        ' the constructor throw instead of sending a database null.
        Dim IsOldFormatParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' IsOldFormat has no fallback type, so this parameter's declared type comes only from the
        ' value the property holds at call time.
        IsOldFormatParameter = New System.Data.Entity.Core.Objects.ObjectParameter("IsOldFormat", psSysDef.IsOldFormat)


        Dim ScrapManagementParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' ScrapManagement is the 20th argument and is built the same direct way as IsOldFormat,
        ' with its value taken as it stands.
        ScrapManagementParameter = New System.Data.Entity.Core.Objects.ObjectParameter("ScrapManagement", psSysDef.ScrapManagement)


        ' WmfFile is built directly, so a value that is present is sent unchanged and there is no
        ' typed-null alternative for it.
        Dim WmfFileParameter As System.Data.Entity.Core.Objects.ObjectParameter
        WmfFileParameter = New System.Data.Entity.Core.Objects.ObjectParameter("WmfFile", psSysDef.WmfFile)

        ' IsOldFormat, ScrapManagement, WmfFile and RenameLayers together fill arguments 19 to 22
        ' of the call, in that order.
        Dim RenameLayersParameter As System.Data.Entity.Core.Objects.ObjectParameter
        RenameLayersParameter = New System.Data.Entity.Core.Objects.ObjectParameter("RenameLayers", psSysDef.RenameLayers)


        ' Nullable numeric settings are tested with HasValue rather than Is Nothing. When a value
        ' is present, the Nullable boxes to a plain Integer, so both branches give an
        ' Integer-typed parameter.
        Dim MeasurementSystemParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' For example, MeasurementSystem = 1 gives an Integer parameter holding 1, while
        ' MeasurementSystem = Nothing takes the Else branch.
        If psSysDef.MeasurementSystem.HasValue Then
            ' The Nullable is passed as Object here. Since HasValue was just checked, the boxed
            ' value is never Nothing, so the value constructor receives a real Integer.
            MeasurementSystemParameter = New System.Data.Entity.Core.Objects.ObjectParameter("MeasurementSystem", psSysDef.MeasurementSystem)
        Else
            ' With no value, the parameter is declared as Integer and the procedure receives a
            ' database null for MeasurementSystem.
            MeasurementSystemParameter = New System.Data.Entity.Core.Objects.ObjectParameter("MeasurementSystem", GetType(Integer))
        End If

        ' DefaultMaterial is a String setting placed between two Integer ones. It uses the Is
        ' Nothing test, not HasValue, because it is a reference value.
        Dim DefaultMaterialParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.DefaultMaterial Is Nothing Then
            DefaultMaterialParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultMaterial", psSysDef.DefaultMaterial)
        Else
            DefaultMaterialParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultMaterial", GetType(String))
        End If

        ' DefaultInQueue, DefaultOutQueue and DefaultStaticQueue are independent strings,
        ' arguments 25 to 27. The same text in two of them is not rejected here, since no value is
        ' compared with another.
        Dim DefaultInQueueParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.DefaultInQueue Is Nothing Then
            DefaultInQueueParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultInQueue", psSysDef.DefaultInQueue)
        Else
            DefaultInQueueParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultInQueue", GetType(String))
        End If

        ' DefaultOutQueue has its own typed-null fallback, so a missing out queue does not change
        ' how the in queue is sent.
        Dim DefaultOutQueueParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.DefaultOutQueue Is Nothing Then
            DefaultOutQueueParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultOutQueue", psSysDef.DefaultOutQueue)
        Else
            DefaultOutQueueParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultOutQueue", GetType(String))
        End If

        ' DefaultStaticQueue is the third queue string. Nothing marks it as required, and a
        ' missing value arrives as null.
        Dim DefaultStaticQueueParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.DefaultStaticQueue Is Nothing Then
            DefaultStaticQueueParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultStaticQueue", psSysDef.DefaultStaticQueue)
        Else
            DefaultStaticQueueParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultStaticQueue", GetType(String))
        End If

        ' A DefaultQty of zero still has HasValue True and is sent as 0. Only a missing quantity
        ' becomes a database null.
        Dim DefaultQtyParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' For example, DefaultQty = 5 sends Integer 5, DefaultQty = 0 sends 0, and only Nothing
        ' reaches the Else branch.
        If psSysDef.DefaultQty.HasValue Then
            DefaultQtyParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultQty", psSysDef.DefaultQty)
        Else
            ' The Integer fallback matches the boxed type of a present DefaultQty, so the
            ' parameter's type does not depend on whether a quantity is given.
            DefaultQtyParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultQty", GetType(Integer))
        End If

        ' NameSpace1 to NameSpace5 are five separate parameters with identical handling. Each one
        ' becomes null on its own when empty, so any mix of set and unset values can reach the
        ' procedure.
        Dim NameSpace1Parameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' For example, NameSpace1 = 2, NameSpace2 = Nothing and NameSpace3 = 7 send 2, null and 7
        ' as arguments 29, 30 and 31.
        If psSysDef.NameSpace1.HasValue Then
            NameSpace1Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace1", psSysDef.NameSpace1)
        Else
            NameSpace1Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace1", GetType(Integer))
        End If

        Dim NameSpace2Parameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' NameSpace2 is tested on its own HasValue. A missing NameSpace1 has no effect on it.
        If psSysDef.NameSpace2.HasValue Then
            NameSpace2Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace2", psSysDef.NameSpace2)
        Else
            NameSpace2Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace2", GetType(Integer))
        End If

        Dim NameSpace3Parameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' No range or uniqueness check is made across the NameSpace values. Two slots holding the
        ' same number are both sent as given.
        If psSysDef.NameSpace3.HasValue Then
            NameSpace3Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace3", psSysDef.NameSpace3)
        Else
            NameSpace3Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace3", GetType(Integer))
        End If

        Dim NameSpace4Parameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' NameSpace4 follows the same HasValue rule, with a GetType(Integer) fallback when empty.
        If psSysDef.NameSpace4.HasValue Then
            NameSpace4Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace4", psSysDef.NameSpace4)
        Else
            NameSpace4Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace4", GetType(Integer))
        End If

        Dim NameSpace5Parameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' NameSpace5 is the last of the five, argument 33 in the call.
        If psSysDef.NameSpace5.HasValue Then
            NameSpace5Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace5", psSysDef.NameSpace5)
        Else
            NameSpace5Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("NameSpace5", GetType(Integer))
        End If

        ' AxesIdentifier has no null branch, so it must hold a value when this method runs. It is
        ' passed directly as argument 34.
        Dim AxesIdentifierParameter As System.Data.Entity.Core.Objects.ObjectParameter
        AxesIdentifierParameter = New System.Data.Entity.Core.Objects.ObjectParameter("AxesIdentifier", psSysDef.AxesIdentifier)


        ' UseDelimiter is built directly like the flag settings, so its value at call time is sent
        ' without any fallback.
        Dim UseDelimiterParameter As System.Data.Entity.Core.Objects.ObjectParameter
        UseDelimiterParameter = New System.Data.Entity.Core.Objects.ObjectParameter("UseDelimiter", psSysDef.UseDelimiter)

        ' This method does not tie DelimiterStandard or DelimiterOther to UseDelimiter. Each is
        ' sent as given, so delimiter values can be sent while UseDelimiter is off.
        Dim DelimiterStandardParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' For example, DelimiterStandard = 1 with UseDelimiter off still sends 1. Only a missing
        ' DelimiterStandard becomes an Integer-typed null.
        If psSysDef.DelimiterStandard.HasValue Then
            DelimiterStandardParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DelimiterStandard", psSysDef.DelimiterStandard)
        Else
            DelimiterStandardParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DelimiterStandard", GetType(Integer))
        End If

        ' DelimiterOther is a String with its own null test. Setting both DelimiterStandard and
        ' DelimiterOther is accepted here, since neither is checked against the other.
        Dim DelimiterOtherParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.DelimiterOther Is Nothing Then
            DelimiterOtherParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DelimiterOther", psSysDef.DelimiterOther)
        Else
            DelimiterOtherParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DelimiterOther", GetType(String))
        End If

        ' MatAttrib1 to MatAttrib10 are handled one by one. An empty slot in the middle, for
        ' example MatAttrib3 missing while MatAttrib4 is set, is sent as a null in that position
        ' and is not closed up.
        Dim MatAttrib1Parameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' For example, MatAttrib1 = "A", MatAttrib2 = Nothing and MatAttrib3 = "C" send "A", null
        ' and "C" as arguments 38, 39 and 40.
        If Not psSysDef.MatAttrib1 Is Nothing Then
            MatAttrib1Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib1", psSysDef.MatAttrib1)
        Else
            MatAttrib1Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib1", GetType(String))
        End If

        Dim MatAttrib2Parameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' Each MatAttrib slot runs its own Is Nothing test, so an empty string in one slot is sent
        ' as empty text, not as null.
        If Not psSysDef.MatAttrib2 Is Nothing Then
            MatAttrib2Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib2", psSysDef.MatAttrib2)
        Else
            MatAttrib2Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib2", GetType(String))
        End If

        Dim MatAttrib3Parameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' MatAttrib3 does not depend on MatAttrib1 or MatAttrib2, and no value is moved from one
        ' slot to another.
        If Not psSysDef.MatAttrib3 Is Nothing Then
            MatAttrib3Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib3", psSysDef.MatAttrib3)
        Else
            MatAttrib3Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib3", GetType(String))
        End If

        Dim MatAttrib4Parameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' The ten MatAttrib parameters are all declared as String, whether filled or not.
        If Not psSysDef.MatAttrib4 Is Nothing Then
            MatAttrib4Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib4", psSysDef.MatAttrib4)
        Else
            MatAttrib4Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib4", GetType(String))
        End If

        Dim MatAttrib5Parameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' MatAttrib5 is the middle slot, argument 42, and gets the same null handling as the
        ' others.
        If Not psSysDef.MatAttrib5 Is Nothing Then
            MatAttrib5Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib5", psSysDef.MatAttrib5)
        Else
            MatAttrib5Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib5", GetType(String))
        End If

        Dim MatAttrib6Parameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' Duplicate text across MatAttrib slots is not checked here and is sent as given.
        If Not psSysDef.MatAttrib6 Is Nothing Then
            MatAttrib6Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib6", psSysDef.MatAttrib6)
        Else
            MatAttrib6Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib6", GetType(String))
        End If

        Dim MatAttrib7Parameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' MatAttrib7 follows the same pattern, with GetType(String) when the property is Nothing.
        If Not psSysDef.MatAttrib7 Is Nothing Then
            MatAttrib7Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib7", psSysDef.MatAttrib7)
        Else
            MatAttrib7Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib7", GetType(String))
        End If

        Dim MatAttrib8Parameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' MatAttrib8 is argument 45 in the call.
        If Not psSysDef.MatAttrib8 Is Nothing Then
            MatAttrib8Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib8", psSysDef.MatAttrib8)
        Else
            MatAttrib8Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib8", GetType(String))
        End If

        Dim MatAttrib9Parameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' MatAttrib9 keeps its own typed-null fallback, so a missing ninth attribute is still
        ' sent, as null, in its position.
        If Not psSysDef.MatAttrib9 Is Nothing Then
            MatAttrib9Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib9", psSysDef.MatAttrib9)
        Else
            MatAttrib9Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib9", GetType(String))
        End If

        Dim MatAttrib10Parameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' MatAttrib10 is the last attribute slot, argument 47.
        If Not psSysDef.MatAttrib10 Is Nothing Then
            MatAttrib10Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib10", psSysDef.MatAttrib10)
        Else
            MatAttrib10Parameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatAttrib10", GetType(String))
        End If

        ' TurnOffThoughtBubbleHelp is built directly, with no null test. Its value is sent as it
        ' stands at call time.
        Dim TurnOffThoughtBubbleHelpParameter As System.Data.Entity.Core.Objects.ObjectParameter
        TurnOffThoughtBubbleHelpParameter = New System.Data.Entity.Core.Objects.ObjectParameter("TurnOffThoughtBubbleHelp", psSysDef.TurnOffThoughtBubbleHelp)

        ' ShapeDoneFolder, a String, and ShapeDone, built directly, are independent. ShapeDone can
        ' be sent while ShapeDoneFolder is null, since neither is checked against the other.
        Dim ShapeDoneFolderParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.ShapeDoneFolder Is Nothing Then
            ShapeDoneFolderParameter = New System.Data.Entity.Core.Objects.ObjectParameter("ShapeDoneFolder", psSysDef.ShapeDoneFolder)
        Else
            ShapeDoneFolderParameter = New System.Data.Entity.Core.Objects.ObjectParameter("ShapeDoneFolder", GetType(String))
        End If

        Dim ShapeDoneParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' ShapeDone has no fallback type, so its parameter type comes from the value the property
        ' holds.
        ShapeDoneParameter = New System.Data.Entity.Core.Objects.ObjectParameter("ShapeDone", psSysDef.ShapeDone)

        ' AutoNestPartsPath uses the usual String null test. No path check is made, and the text
        ' is forwarded as stored.
        Dim AutoNestPartsPathParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.AutoNestPartsPath Is Nothing Then
            AutoNestPartsPathParameter = New System.Data.Entity.Core.Objects.ObjectParameter("AutoNestPartsPath", psSysDef.AutoNestPartsPath)
        Else
            AutoNestPartsPathParameter = New System.Data.Entity.Core.Objects.ObjectParameter("AutoNestPartsPath", GetType(String))
        End If

        Dim OutsideLayerPrefixParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' No typed-null branch here, unlike the path and layer strings around it.
        ' OutsideLayerPrefix must hold a value when this method runs.
        OutsideLayerPrefixParameter = New System.Data.Entity.Core.Objects.ObjectParameter("OutsideLayerPrefix", psSysDef.OutsideLayerPrefix)

        ' EnableTiaraSS, EnableMaterialHandling and EnableGCodeScanning are each built directly
        ' and fill arguments 53 to 55. Each is sent on its own, with no rule linking them.
        Dim EnableTiaraSSParameter As System.Data.Entity.Core.Objects.ObjectParameter
        EnableTiaraSSParameter = New System.Data.Entity.Core.Objects.ObjectParameter("EnableTiaraSS", psSysDef.EnableTiaraSS)

        Dim EnableMaterialHandlingParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' EnableMaterialHandling is not tied to any material setting above. For example, it can be
        ' sent while DefaultMaterial is null.
        EnableMaterialHandlingParameter = New System.Data.Entity.Core.Objects.ObjectParameter("EnableMaterialHandling", psSysDef.EnableMaterialHandling)

        Dim EnableGCodeScanningParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' EnableGCodeScanning is independent of GCodeFileDir and GCodeExt, so it can be sent while
        ' those are null.
        EnableGCodeScanningParameter = New System.Data.Entity.Core.Objects.ObjectParameter("EnableGCodeScanning", psSysDef.EnableGCodeScanning)

        ' DefaultPrinter is a String with a typed-null fallback. An empty string stays empty and
        ' does not become null.
        Dim DefaultPrinterParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.DefaultPrinter Is Nothing Then
            DefaultPrinterParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultPrinter", psSysDef.DefaultPrinter)
        Else
            DefaultPrinterParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultPrinter", GetType(String))
        End If

        Dim AutoPrintLimitCheckRptParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' AutoPrintLimitCheckRpt is built directly and is not checked against DefaultPrinter, so
        ' it can be sent while no printer is given.
        AutoPrintLimitCheckRptParameter = New System.Data.Entity.Core.Objects.ObjectParameter("AutoPrintLimitCheckRpt", psSysDef.AutoPrintLimitCheckRpt)

        Dim IncludeDynVarsParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' IncludeDynVars is passed directly as argument 58.
        IncludeDynVarsParameter = New System.Data.Entity.Core.Objects.ObjectParameter("IncludeDynVars", psSysDef.IncludeDynVars)

        Dim EnablePartPreviewParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' EnablePartPreview is the last direct value before the Long-backed settings, argument 59.
        EnablePartPreviewParameter = New System.Data.Entity.Core.Objects.ObjectParameter("EnablePartPreview", psSysDef.EnablePartPreview)

        ' MatDescCode, the window and panel sizes, and PAGMaterials fall back to GetType(Long), so
        ' these parameters are Int64 in both branches. If one of these properties changes type,
        ' its fallback type must change with it, or the null and non-null cases would declare
        ' different types.
        Dim MatDescCodeParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' For example, MatDescCode = 12 is boxed from the Nullable and sent as 12, and MatDescCode
        ' = Nothing takes the GetType(Long) branch.
        If psSysDef.MatDescCode.HasValue Then
            MatDescCodeParameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatDescCode", psSysDef.MatDescCode)
        Else
            MatDescCodeParameter = New System.Data.Entity.Core.Objects.ObjectParameter("MatDescCode", GetType(Long))
        End If

        ' Window, list and grid sizes and the split distance are sent as stored. No range check is
        ' made here, so zero or negative values go to the procedure unchanged.
        Dim WindowWidthParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' For example, WindowWidth = 0 sends 0 and WindowWidth = -1 sends -1. Only Nothing becomes
        ' null.
        If psSysDef.WindowWidth.HasValue Then
            WindowWidthParameter = New System.Data.Entity.Core.Objects.ObjectParameter("WindowWidth", psSysDef.WindowWidth)
        Else
            WindowWidthParameter = New System.Data.Entity.Core.Objects.ObjectParameter("WindowWidth", GetType(Long))
        End If

        Dim WindowHeightParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' WindowHeight is independent of WindowWidth, so one can be null while the other is set.
        If psSysDef.WindowHeight.HasValue Then
            WindowHeightParameter = New System.Data.Entity.Core.Objects.ObjectParameter("WindowHeight", psSysDef.WindowHeight)
        Else
            WindowHeightParameter = New System.Data.Entity.Core.Objects.ObjectParameter("WindowHeight", GetType(Long))
        End If

        Dim lvJobsHeightParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' lvJobsHeight and dgPartsHeight are used exactly as spelled here, lower-case start
        ' included, both as parameter names and as property names.
        If psSysDef.lvJobsHeight.HasValue Then
            lvJobsHeightParameter = New System.Data.Entity.Core.Objects.ObjectParameter("lvJobsHeight", psSysDef.lvJobsHeight)
        Else
            lvJobsHeightParameter = New System.Data.Entity.Core.Objects.ObjectParameter("lvJobsHeight", GetType(Long))
        End If

        Dim dgPartsHeightParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' dgPartsHeight follows the same HasValue rule, with a Long fallback.
        If psSysDef.dgPartsHeight.HasValue Then
            dgPartsHeightParameter = New System.Data.Entity.Core.Objects.ObjectParameter("dgPartsHeight", psSysDef.dgPartsHeight)
        Else
            dgPartsHeightParameter = New System.Data.Entity.Core.Objects.ObjectParameter("dgPartsHeight", GetType(Long))
        End If

        Dim SplitContainerDistanceParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' SplitContainerDistance is sent as stored. It is not compared with the window sizes, so a
        ' distance larger than WindowHeight or WindowWidth still goes through.
        If psSysDef.SplitContainerDistance.HasValue Then
            SplitContainerDistanceParameter = New System.Data.Entity.Core.Objects.ObjectParameter("SplitContainerDistance", psSysDef.SplitContainerDistance)
        Else
            SplitContainerDistanceParameter = New System.Data.Entity.Core.Objects.ObjectParameter("SplitContainerDistance", GetType(Long))
        End If

        Dim PAGMaterialsParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' PAGMaterials is the last Long-backed setting, argument 66.
        If psSysDef.PAGMaterials.HasValue Then
            PAGMaterialsParameter = New System.Data.Entity.Core.Objects.ObjectParameter("PAGMaterials", psSysDef.PAGMaterials)
        Else
            PAGMaterialsParameter = New System.Data.Entity.Core.Objects.ObjectParameter("PAGMaterials", GetType(Long))
        End If

        ' ContinuousJobId and the four Subfolder settings are passed as they stand. The no-null
        ' rule for the flags above applies to them too.
        Dim ContinuousJobIdParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' ContinuousJobId is passed directly as argument 67. It must hold a value, since there is
        ' no typed-null branch for it.
        ContinuousJobIdParameter = New System.Data.Entity.Core.Objects.ObjectParameter("ContinuousJobId", psSysDef.ContinuousJobId)

        Dim SubfolderCodeSingleDWGsParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' The four Subfolder parameters fill arguments 68 to 71. Each is sent independently, with
        ' no rule linking them.
        SubfolderCodeSingleDWGsParameter = New System.Data.Entity.Core.Objects.ObjectParameter("SubfolderCodeSingleDWGs", psSysDef.SubfolderCodeSingleDWGs)

        Dim SubfolderLabelsParameter As System.Data.Entity.Core.Objects.ObjectParameter
        SubfolderLabelsParameter = New System.Data.Entity.Core.Objects.ObjectParameter("SubfolderLabels", psSysDef.SubfolderLabels)

        Dim SubfolderNestedDWGSParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' SubfolderNestedDWGS ends in a capital S, and that exact spelling is used both as the
        ' parameter name and as the property read.
        SubfolderNestedDWGSParameter = New System.Data.Entity.Core.Objects.ObjectParameter("SubfolderNestedDWGS", psSysDef.SubfolderNestedDWGS)

        Dim SubfolderReportsParameter As System.Data.Entity.Core.Objects.ObjectParameter
        SubfolderReportsParameter = New System.Data.Entity.Core.Objects.ObjectParameter("SubfolderReports", psSysDef.SubfolderReports)

        Dim DefaultImpWizardParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' DefaultImpWizard is a String with the usual null test, so Nothing becomes a typed null.
        If Not psSysDef.DefaultImpWizard Is Nothing Then
            DefaultImpWizardParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultImpWizard", psSysDef.DefaultImpWizard)
        Else
            DefaultImpWizardParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefaultImpWizard", GetType(String))
        End If

        Dim ShowPartPropertiesParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' ShowPartProperties is built directly, with no fallback type.
        ShowPartPropertiesParameter = New System.Data.Entity.Core.Objects.ObjectParameter("ShowPartProperties", psSysDef.ShowPartProperties)

        Dim TouchNPrintLabelParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' TouchNPrintLabel is a String, and only Nothing turns it into null.
        If Not psSysDef.TouchNPrintLabel Is Nothing Then
            TouchNPrintLabelParameter = New System.Data.Entity.Core.Objects.ObjectParameter("TouchNPrintLabel", psSysDef.TouchNPrintLabel)
        Else
            TouchNPrintLabelParameter = New System.Data.Entity.Core.Objects.ObjectParameter("TouchNPrintLabel", GetType(String))
        End If

        ' DefMatNewMaterials, argument 75, is followed in the call list by a comma with no
        ' underscore. Visual Basic accepts this through implicit line continuation after a comma.
        Dim DefMatNewMaterialsParameter As System.Data.Entity.Core.Objects.ObjectParameter
        If Not psSysDef.DefMatNewMaterials Is Nothing Then
            DefMatNewMaterialsParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefMatNewMaterials", psSysDef.DefMatNewMaterials)
        Else
            DefMatNewMaterialsParameter = New System.Data.Entity.Core.Objects.ObjectParameter("DefMatNewMaterials", GetType(String))
        End If

        ' RecordLocked is built last and passed last, with no null branch.
        Dim RecordLockedParameter As System.Data.Entity.Core.Objects.ObjectParameter
        ' RecordLocked is only forwarded. This method neither reads nor changes any lock state
        ' itself. No exception handling surrounds the call below, so a database or mapping error
        ' from ExecuteFunction reaches the caller, and no result is returned.
        RecordLockedParameter = New System.Data.Entity.Core.Objects.ObjectParameter("RecordLocked", psSysDef.RecordLocked)


        ' Runs the function import named sp_SystemDefaults_Insert on ObjectAdapter with 76
        ' parameters; the name must match the import in the model. ExecuteFunction returns the
        ' affected-row count reported for the command, and this method returns it unchanged. A
        ' parameter built above but left out of this list is never sent, so a new setting needs
        ' its parameter both built above and added here.
        Return ObjectAdapter.ExecuteFunction("sp_SystemDefaults_Insert", _
            AcadLocParameter, _
            ZalrelioLocParameter, _
            KnwDwgDirParameter, _
            DOITFileDirParameter, _
            GCodeFileDirParameter, _
            DefaultSCNDirParameter, _
            DefaultDWGDirParameter, _
            DefaultDXFDirParameter, _
            OutsideNestLayersParameter, _
            DOITLayersParameter, _
            StartPointShiftLayersParameter, _
            M2CPathParameter, _
            M2CVersionParameter, _
            M2CFullVersionParameter, _
            DataBasePathParameter, _
            LabelFileParameter, _
            SmallAreaParameter, _
            GCodeExtParameter, _
        IsOldFormatParameter, _
        ScrapManagementParameter, _
            WmfFileParameter, _
            RenameLayersParameter, _
            MeasurementSystemParameter, _
            DefaultMaterialParameter, _
            DefaultInQueueParameter, _
            DefaultOutQueueParameter, _
            DefaultStaticQueueParameter, _
            DefaultQtyParameter, _
            NameSpace1Parameter, _
            NameSpace2Parameter, _
            NameSpace3Parameter, _
            NameSpace4Parameter, _
            NameSpace5Parameter, _
            AxesIdentifierParameter, _
            UseDelimiterParameter, _
            DelimiterStandardParameter, _
            DelimiterOtherParameter, _
            MatAttrib1Parameter, _
            MatAttrib2Parameter, _
            MatAttrib3Parameter, _
            MatAttrib4Parameter, _
            MatAttrib5Parameter, _
            MatAttrib6Parameter, _
            MatAttrib7Parameter, _
            MatAttrib8Parameter, _
            MatAttrib9Parameter, _
            MatAttrib10Parameter, _
            TurnOffThoughtBubbleHelpParameter, _
            ShapeDoneFolderParameter, _
            ShapeDoneParameter, _
            AutoNestPartsPathParameter, _
            OutsideLayerPrefixParameter, _
            EnableTiaraSSParameter, _
            EnableMaterialHandlingParameter, _
            EnableGCodeScanningParameter, _
            DefaultPrinterParameter, _
            AutoPrintLimitCheckRptParameter, _
            IncludeDynVarsParameter, _
            EnablePartPreviewParameter, _
            MatDescCodeParameter, _
            WindowWidthParameter, _
            WindowHeightParameter, _
            lvJobsHeightParameter, _
            dgPartsHeightParameter, _
            SplitContainerDistanceParameter, _
            PAGMaterialsParameter, _
            ContinuousJobIdParameter, _
            SubfolderCodeSingleDWGsParameter, _
            SubfolderLabelsParameter, _
            SubfolderNestedDWGSParameter, _
            SubfolderReportsParameter, _
            DefaultImpWizardParameter, _
            ShowPartPropertiesParameter, _
            TouchNPrintLabelParameter, _
            DefMatNewMaterialsParameter,
            RecordLockedParameter)
    End Function


End Class
